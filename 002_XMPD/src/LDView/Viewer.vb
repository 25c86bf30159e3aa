' Wraps a native 3D viewer library, LDVLib.dll, in a .NET class so the rest of the program can
' drive it through ordinary methods and properties. Init passes a window handle to the library and
' keeps the native handle it gets back in pLDV; every instance call after that forwards pLDV to
' the matching native function, and DeInit releases it and sets the field back to zero. Apart from
' the constructor, Init and DeInit, each instance member checks pLDV first and throws "LDVlib not
' initialized" while it is zero, so the expected order is Init, then loading, sizing and settings,
' then DeInit. SetLDrawDir and SetRegistryApplicationName are shared and take no handle, so they
' can run before any instance exists. Most properties keep no managed copy and read straight from
' the library; BackgroundRGB is the one that also caches a value locally.
Namespace LDView
Public Class Viewer

#Region "IMPORTED DLL FUNCTIONS"

    'Imported dll interface functions
    Private Declare Function LDVInit Lib "LDVLib.dll" (ByVal HandlePanel As IntPtr) As IntPtr

    ''' <summary>
    ''' Second stage of startup: it takes the handle LDVInit returned, and Init calls it only when
    ''' that handle is nonzero, so the library is never asked to set up graphics on a zero handle.
    ''' </summary>
    Private Declare Function LDVGLInit Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    ''' <summary>
    ''' Releases the native viewer behind the handle; DeInit zeroes pLDV right after this call so
    ''' the same handle is never passed here twice.
    ''' </summary>
    Private Declare Sub LDVDeInit Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr)

    ''' <summary>
    ''' Takes no file name; the name has to be handed over beforehand through LDVSetFilename.
    ''' LoadModel always passes True for resetViewport.
    ''' </summary>
    Private Declare Function LDVLoadModel Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal resetViewport As Boolean) As Boolean

    Private Declare Sub LDVUpdate Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr)

    ''' <summary>
    ''' A Declare with no Ansi, Unicode or Auto modifier marshals its String arguments as ANSI, and
    ''' the same holds for every string-taking import in this class.
    ''' </summary>
    Private Declare Sub LDVSetFilename Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal filename As String)

    Private Declare Sub LDVSetSize Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal width As Integer, ByVal height As Integer)

    ''' <summary>
    ''' Takes no viewer handle, so the setting is global to the library rather than tied to one
    ''' Viewer instance; exposed through the shared SetRegistryApplicationName.
    ''' </summary>
    Private Declare Sub SetRegistryAppName Lib "LDVLib.dll" (ByVal ApplicationName As String)

    ''' <summary>
    ''' Also global to the library rather than per handle; exposed through the shared SetLDrawDir,
    ''' which needs no Init first.
    ''' </summary>
    Private Declare Sub LDVSetLDrawDir Lib "LDVLib.dll" (ByVal LDrawDir As String)

    ''' <summary>
    ''' Channels go over as Integer; the BackgroundRGB setter feeds it the byte channels of a
    ''' Drawing.Color, so the values it sends stay within 0 to 255.
    ''' </summary>
    Private Declare Sub LDVSetBackgroundRGB Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal red As Integer, ByVal green As Integer, ByVal blue As Integer)

    ''' <summary>
    ''' The explicit numbers are what LDVResetView receives, because an enum argument is marshalled
    ''' as its underlying Integer; changing a value changes which view the library is asked for.
    ''' </summary>
    Public Enum LDVAngle
        Standard = 0
        Front = 1
        Back = 2
        Left = 3
        Right = 4
        Top = 5
        Bottom = 6
        Iso = 7
    End Enum

    ''' <summary>
    ''' ResetView hands its LDVAngle argument to this import without any range check, so any Integer
    ''' cast to the enum reaches the library unchanged.
    ''' </summary>
    Private Declare Sub LDVResetView Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal viewingAngle As LDVAngle) 'typeLDVAngles

    ''' <summary>
    ''' Paired with LDVIsInputEnabled; together they back the EnableInput property, which has no
    ''' managed copy of the flag.
    ''' </summary>
    Private Declare Sub LDVEnableInput Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal enable As Boolean)

    Private Declare Function LDVIsInputEnabled Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVZoomToFit Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr)

    ''' <summary>
    ''' Width and height are read back from the library, not from the arguments last given to
    ''' LDVSetSize.
    ''' </summary>
    Private Declare Function LDVGetWidth Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Integer

    Private Declare Function LDVGetHeight Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Integer

    ''' <summary>
    ''' The three ByRef parameters are filled in by the library; the BackgroundRGB getter seeds them
    ''' with its cached channels before the call.
    ''' </summary>
    Private Declare Sub LDVGetBackgroundRGB Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer)

    ''' <summary>
    ''' The transparency flag travels with the colour in one call; SetDefaultRGB passes False for it
    ''' when the caller leaves it out.
    ''' </summary>
    Private Declare Sub LDVSetDefaultRGB Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal transparent As Boolean)

    ''' <summary>
    ''' All four parameters are ByRef outputs; GetDefaultRGB passes its caller's own variables
    ''' straight through, so the library writes into them directly.
    ''' </summary>
    Private Declare Sub LDVGetDefaultRGB Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer, ByRef transparent As Boolean)

    Private Declare Function LDVHasFocus Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Function LDVGetUsesSpecular Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetUsesSpecular Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetSeamWidth Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Single

    Private Declare Sub LDVSetSeamWidth Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Single)

    Private Declare Function LDVGetShowsEdges Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetShowsEdges Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetBlackEdges Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetBlackEdges Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetShowsConditionalEdges Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetShowsConditionalEdges Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetLowQualityStuds Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetLowQualityStuds Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetLighting Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetLighting Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetSubduedLighting Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetSubduedLighting Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetTextureStuds Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetTextureStuds Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    ''' <summary>
    ''' No values are given, so the members take 0, 1 and 2 in the order written; that numbering is
    ''' what reaches the library, so reordering the members changes which filter is selected.
    ''' </summary>
    Public Enum LDVTextureFilterType
        LDVTFTNearest 'v0 = GL_NEAREST;
        LDVTFTBilinear 'v0 = GL_LINEAR;
        LDVTFTTrilinear 'v0 = GL_LINEAR_MIPMAP_LINEAR;
    End Enum

    ''' <summary>
    ''' The result is used as an LDVTextureFilterType with no check, and since VB enums accept any
    ''' underlying Integer, a value outside 0 to 2 would pass through TextureFilterType unchanged.
    ''' </summary>
    Private Declare Function LDVGetTextureFilterType Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As LDVTextureFilterType

    Private Declare Sub LDVSetTextureFilterType Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As LDVTextureFilterType)

    Private Declare Function LDVGetAnisoLevel Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Single

    Private Declare Sub LDVSetAnisoLevel Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Single)

    ''' <summary>
    ''' The only getter declared here without a handle parameter; MaxAnisoLevel still demands Init
    ''' before calling it.
    ''' </summary>
    Private Declare Function LDVGetMaxAnisoLevel Lib "LDVLib.dll" () As Single

    Private Declare Function LDVGetDrawWireframe Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetDrawWireframe Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetWireframeFog Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetWireframeFog Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetRemoveHiddenLines Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetRemoveHiddenLines Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetPrimitiveSubstitution Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetPrimitiveSubstitution Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetSmoothing Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetSmoothing Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetLineSmoothing Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetLineSmoothing Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetEdgesOnly Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetEdgesOnly Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetBFC Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetBFC Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetRedBackFaces Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetRedBackFaces Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetGreenFrontFaces Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetGreenFrontFaces Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetBlueNeutralFaces Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetBlueNeutralFaces Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetCheckPartsTracker Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetCheckPartsTracker Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetShowsAxes Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetShowsAxes Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetShowsBoundingBox Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetShowsBoundingBox Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetBoundingBoxesOnly Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetBoundingBoxesOnly Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetOBI Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetOBI Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetRandomColors Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetRandomColors Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetTexmaps Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetTexmaps Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

    Private Declare Function LDVGetFOV Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Single

    Private Declare Sub LDVSetFOV Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Single)

    Private Declare Function LDVGetShowsAllConditionalEdges Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr) As Boolean

    Private Declare Sub LDVSetShowsAllConditionalEdges Lib "LDVLib.dll" (ByVal LDVHandle As IntPtr, ByVal value As Boolean)

#End Region

    ' Members
    Protected Friend pLDV As IntPtr = IntPtr.Zero

    ' Constructor
    Sub New()
        ' The constructor does nothing with the native library; pLDV keeps its zero default until
        ' Init succeeds, so every guarded member throws until then.
        MyBase.New()
    End Sub

#Region "Init & deinit"

    ''' <summary>
    ''' Returns False without touching graphics setup when LDVInit gives back zero. When LDVInit
    ''' succeeds but LDVGLInit fails, the result is False yet pLDV stays nonzero, so the guarded
    ''' members no longer throw and DeInit will still release that handle. HandlePanel is declared
    ''' ByRef but is only read here.
    ''' </summary>
    Public Function Init(ByRef HandlePanel As IntPtr) As Boolean
        ' The assignment replaces any handle kept from an earlier Init; nothing in this method
        ' passes the old one to LDVDeInit.
        pLDV = LDVInit(HandlePanel)
        If pLDV <> IntPtr.Zero Then
            Return LDVGLInit(pLDV)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Does nothing while pLDV is zero, so a second DeInit, or DeInit without a successful LDVInit,
    ''' returns quietly.
    ''' </summary>
    Public Sub DeInit()
        If pLDV <> IntPtr.Zero Then
            Try
                LDVDeInit(pLDV)
            Catch ex As Exception
                ' Rethrows as a plain Exception carrying only the message, so the original
                ' exception type and stack trace are lost. Because this leaves the method, the
                ' line that zeroes pLDV is skipped and the field still holds the handle.
                Throw New Exception(ex.Message())
            End Try
            pLDV = IntPtr.Zero
        End If
    End Sub

#End Region

#Region "Loading, filename & dimension"

    ''' <summary>
    ''' Throws while uninitialized, but otherwise reports failure as False. The file name is set
    ''' first because LDVLoadModel reads it from the viewer state, and any managed exception raised
    ''' during loading is turned into a False result instead of escaping.
    ''' </summary>
    Public Function LoadModel(ByVal filename As String) As Boolean
        If pLDV = IntPtr.Zero Then
            Throw New Exception("LDVlib not initialized")
        End If

        LDVSetFilename(pLDV, filename)
        Dim ReValue As Boolean
        Try
            ' True asks the library to reset the viewport on every load, so each model opens with
            ' a fresh view and the previous camera is not kept.
            ReValue = LDVLoadModel(pLDV, True)
        Catch ex As Exception
            ReValue = False
        End Try
        Return ReValue
    End Function

    ''' <summary>
    ''' Forwards the size with no range check; zero or negative values reach the library unchanged.
    ''' </summary>
    Public Sub SetSize(ByVal Width As Integer, ByVal Height As Integer)
        If pLDV = IntPtr.Zero Then
            Throw New Exception("LDVlib not initialized")
        End If

        LDVSetSize(pLDV, Width, Height)
    End Sub

    ''' <summary>
    ''' Shared, with no handle check: it changes library-wide state and can be called before any
    ''' Viewer is initialized.
    ''' </summary>
    Public Shared Sub SetLDrawDir(ByVal path As String)
        LDVSetLDrawDir(path)
    End Sub

    ''' <summary>
    ''' Shared and unguarded like SetLDrawDir; it only forwards the name to SetRegistryAppName.
    ''' </summary>
    Public Shared Sub SetRegistryApplicationName(ByVal ApplicationName As String)
        SetRegistryAppName(ApplicationName)
    End Sub

#End Region

#Region "Viewing"
    ''' <summary>
    ''' Gets or sets background RGB
    ''' </summary>
    ''' <value>
    ''' BackgroundColor as system.drawing.color
    ''' </value>
    ''' <returns>
    ''' Background color as a system.drawing.color
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Protected Friend _BackgroundColor As Drawing.Color
    ''' <summary>
    ''' The getter seeds three locals with the cached colour, lets the library overwrite them ByRef,
    ''' then rebuilds and re-caches the colour, so any channel the library leaves unwritten comes
    ''' back as the cached value. The setter drops alpha: setting Color.FromArgb(128, 10, 20, 30)
    ''' sends 10, 20, 30, and a later read returns an opaque colour with those channels if the
    ''' library reports them back.
    ''' </summary>
    Public Property BackgroundRGB() As Drawing.Color
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Dim red As Integer = _BackgroundColor.R
            Dim green As Integer = _BackgroundColor.G
            Dim blue As Integer = _BackgroundColor.B
            LDVGetBackgroundRGB(pLDV, red, green, blue)
            ' The three-argument FromArgb always yields alpha 255 and throws ArgumentException if
            ' the library returns any channel outside 0 to 255.
            _BackgroundColor = Drawing.Color.FromArgb(red, green, blue)
            Return _BackgroundColor
        End Get
        Set(ByVal Value As Drawing.Color)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            ' The cache is updated before the native call, so a later read seeds its locals with
            ' this colour.
            _BackgroundColor = Value
            LDVSetBackgroundRGB(pLDV, _BackgroundColor.R, _BackgroundColor.G, _BackgroundColor.B)
        End Set
    End Property

    ''' <summary>
    ''' Takes one of the fixed LDVAngle views; the library receives its numeric value.
    ''' </summary>
    Public Sub ResetView(ByVal viewingAngle As LDVAngle)
        If pLDV = IntPtr.Zero Then
            Throw New Exception("LDVlib not initialized")
        End If

        LDVResetView(pLDV, viewingAngle)
    End Sub

    ''' <summary>
    ''' No managed copy of the flag exists; the getter asks the library each time, so it reflects
    ''' changes made on the native side as well.
    ''' </summary>
    Public Property EnableInput() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVIsInputEnabled(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVEnableInput(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the library without arguments; the fit is worked out there, not in this class.
    ''' </summary>
    Public Sub ZoomToFit()
        If pLDV = IntPtr.Zero Then
            Throw New Exception("LDVlib not initialized")
        End If

        LDVZoomToFit(pLDV)
    End Sub

    ''' <summary>
    ''' Only forwards the request to the library; no managed state changes here.
    ''' </summary>
    Public Sub Update()
        If pLDV = IntPtr.Zero Then
            Throw New Exception("LDVlib not initialized")
        End If

        LDVUpdate(pLDV)
    End Sub

    ''' <summary>
    ''' Named like a method but declared as a read-only property, so callers read it without
    ''' parentheses; the value comes from the library at each read.
    ''' </summary>
    Public ReadOnly Property GetWidth() As Integer
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetWidth(pLDV)
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as GetWidth: read-only, guarded, and read from the library at each access.
    ''' </summary>
    Public ReadOnly Property GetHeight() As Integer
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetHeight(pLDV)
        End Get
    End Property

    ''' <summary>
    ''' Asks the library about focus at each read; the class keeps no focus state of its own.
    ''' </summary>
    Public ReadOnly Property HasFocus() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVHasFocus(pLDV)
        End Get
    End Property

#End Region

#Region "Default RGB"

    ''' <summary>
    ''' The channels are Integers with no range check, so values outside 0 to 255 reach the library
    ''' unchanged. Transparent defaults to False when omitted.
    ''' </summary>
    Public Sub SetDefaultRGB(ByVal R As Integer, ByVal G As Integer, ByVal B As Integer, Optional ByVal Transparent As Boolean = False)
        If pLDV = IntPtr.Zero Then
            Throw New Exception("LDVlib not initialized")
        End If

        LDVSetDefaultRGB(pLDV, R, G, B, Transparent)
    End Sub

    ''' <summary>
    ''' Works like an out-parameter method: the caller's four variables are passed ByRef into
    ''' LDVGetDefaultRGB, so their values after the call are whatever the library writes.
    ''' </summary>
    Public Sub GetDefaultRGB(ByRef R As Integer, ByRef G As Integer, ByRef B As Integer, ByRef Transparent As Boolean)
        If pLDV = IntPtr.Zero Then
            Throw New Exception("LDVlib not initialized")
        End If

        LDVGetDefaultRGB(pLDV, R, G, B, Transparent)
    End Sub

#End Region

#Region "3D lines, 2D lines and colors"

    ''' <summary>
    ''' Like every toggle below, this property guards against an uninitialized handle, then forwards
    ''' to its getter or setter import; nothing is cached, so a read always returns the library's
    ''' current setting.
    ''' </summary>
    Public Property UsesSpecular() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetUsesSpecular(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetUsesSpecular(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' A Single with no range check in either direction; the library receives whatever width is
    ''' assigned.
    ''' </summary>
    Public Property SeamWidth() As Single
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetSeamWidth(pLDV)
        End Get
        Set(ByVal Value As Single)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetSeamWidth(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Backed directly by the library flag; see the pattern described at UsesSpecular.
    ''' </summary>
    Public Property ShowsEdges() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetShowsEdges(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetShowsEdges(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through; reading after a write returns whatever the library stored.
    ''' </summary>
    Public Property BlackEdges() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetBlackEdges(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetBlackEdges(pLDV, Value)
        End Set
    End Property

    Public Property ShowsConditionalEdges() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetShowsConditionalEdges(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetShowsConditionalEdges(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the library flag of the same name.
    ''' </summary>
    Public Property LowQualityStuds() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetLowQualityStuds(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetLowQualityStuds(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' SubduedLighting below is a separate library flag; this property reads and writes only this
    ''' one.
    ''' </summary>
    Public Property Lighting() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetLighting(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetLighting(pLDV, Value)
        End Set
    End Property

    Public Property SubduedLighting() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetSubduedLighting(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetSubduedLighting(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through; no managed copy of the flag is kept.
    ''' </summary>
    Public Property TextureStuds() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetTextureStuds(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetTextureStuds(pLDV, Value)
        End Set
    End Property
#End Region

#Region "3D"

    ''' <summary>
    ''' Assigning casts nothing: the enum value goes to the library as its Integer, so the member
    ''' order of LDVTextureFilterType decides what is selected.
    ''' </summary>
    Public Property TextureFilterType() As LDVTextureFilterType
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetTextureFilterType(pLDV)
        End Get
        Set(ByVal Value As LDVTextureFilterType)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetTextureFilterType(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Values are not clamped to MaxAnisoLevel here; any Single assigned is forwarded as is.
    ''' </summary>
    Public Property AnisoLevel() As Single
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetAnisoLevel(pLDV)
        End Get
        Set(ByVal Value As Single)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetAnisoLevel(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' The native call takes no handle, yet this property still throws until Init has set pLDV.
    ''' </summary>
    Public ReadOnly Property MaxAnisoLevel() As Single
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetMaxAnisoLevel()
        End Get
    End Property

#End Region

#Region "2D"

    ''' <summary>
    ''' Guarded pass-through; WireframeFog and RemoveHiddenLines below follow the same pattern.
    ''' </summary>
    Public Property DrawWireframe() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetDrawWireframe(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetDrawWireframe(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the matching library flag.
    ''' </summary>
    Public Property WireframeFog() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetWireframeFog(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetWireframeFog(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the matching library flag.
    ''' </summary>
    Public Property RemoveHiddenLines() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetRemoveHiddenLines(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetRemoveHiddenLines(pLDV, Value)
        End Set
    End Property

#End Region

#Region "3D lines, 2D lines and colors"

    ''' <summary>
    ''' Guarded pass-through; as with every toggle here, the getter returns the library's current
    ''' value rather than the last value this class set.
    ''' </summary>
    Public Property PrimitiveSubstitution() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetPrimitiveSubstitution(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetPrimitiveSubstitution(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the library flag of the same name.
    ''' </summary>
    Public Property Smoothing() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetSmoothing(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetSmoothing(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the library flag of the same name.
    ''' </summary>
    Public Property LineSmoothing() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetLineSmoothing(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetLineSmoothing(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the library flag of the same name.
    ''' </summary>
    Public Property EdgesOnly() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetEdgesOnly(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetEdgesOnly(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the library flag of the same name.
    ''' </summary>
    Public Property BFC() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetBFC(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetBFC(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' RedBackFaces, GreenFrontFaces and BlueNeutralFaces are three independent properties, each
    ''' mapped to its own native getter and setter.
    ''' </summary>
    Public Property RedBackFaces() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetRedBackFaces(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetRedBackFaces(pLDV, Value)
        End Set
    End Property

    Public Property GreenFrontFaces() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetGreenFrontFaces(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetGreenFrontFaces(pLDV, Value)
        End Set
    End Property

    Public Property BlueNeutralFaces() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetBlueNeutralFaces(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetBlueNeutralFaces(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the library flag of the same name.
    ''' </summary>
    Public Property CheckPartsTracker() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetCheckPartsTracker(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetCheckPartsTracker(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the library flag of the same name.
    ''' </summary>
    Public Property ShowsAxes() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetShowsAxes(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetShowsAxes(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' ShowsBoundingBox and BoundingBoxesOnly are separate library flags; setting one does not
    ''' change the other from this side.
    ''' </summary>
    Public Property ShowsBoundingBox() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetShowsBoundingBox(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetShowsBoundingBox(pLDV, Value)
        End Set
    End Property

    Public Property BoundingBoxesOnly() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetBoundingBoxesOnly(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetBoundingBoxesOnly(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the library flag of the same name.
    ''' </summary>
    Public Property OBI() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetOBI(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetOBI(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the library flag of the same name.
    ''' </summary>
    Public Property RandomColors() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetRandomColors(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetRandomColors(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' Guarded pass-through to the library flag of the same name.
    ''' </summary>
    Public Property Texmaps() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetTexmaps(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetTexmaps(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' A Single with no range check; any value assigned, including zero or negative, is forwarded
    ''' to the library.
    ''' </summary>
    Public Property FOV() As Single
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetFOV(pLDV)
        End Get
        Set(ByVal Value As Single)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetFOV(pLDV, Value)
        End Set
    End Property

    ''' <summary>
    ''' The property name drops the "s" that the native functions carry, so callers must use
    ''' ShowAllConditionalEdges; it is independent of ShowsConditionalEdges, which maps to other
    ''' imports.
    ''' </summary>
    Public Property ShowAllConditionalEdges() As Boolean
        Get
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            Return LDVGetShowsAllConditionalEdges(pLDV)
        End Get
        Set(ByVal Value As Boolean)
            If pLDV = IntPtr.Zero Then
                Throw New Exception("LDVlib not initialized")
            End If

            LDVSetShowsAllConditionalEdges(pLDV, Value)
        End Set
    End Property

#End Region

End Class
End Namespace
