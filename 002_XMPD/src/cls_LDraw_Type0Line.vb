''' <summary>
''' Holds one comment or meta-command line of an LDraw file: its line number, BFC text, raw content
''' and a parsed cls_LDraw_MetaLine. The constructor resets the content to an empty string and the
''' line number to 0, and creates a fresh meta object.
''' </summary>
Public Class cls_LDraw_Type0Line
    Private varDatLineNumber As Integer
    Public Property LineNumber() As Integer
        Get
            Return varDatLineNumber
        End Get
        Set(ByVal value As Integer)
            varDatLineNumber = value
        End Set
    End Property
    Private varDatLineType As LDraw_DatLineType = LDraw_DatLineType.Comment
    ''' <summary>
    ''' BFC starts as "CW" here, while the type 1 and type 2 line classes leave it unset.
    ''' </summary>
    Private varDatLineBFC As String = "CW"
    Public Property BFC() As String
        Get
            Return varDatLineBFC
        End Get
        Set(ByVal value As String)
            varDatLineBFC = value
        End Set
    End Property
    Private varobjMetaCommand As New cls_LDraw_MetaLine
    Public Property MetaCommand() As cls_LDraw_MetaLine
        Get
            Return varobjMetaCommand
        End Get
        Set(ByVal value As cls_LDraw_MetaLine)
            varobjMetaCommand = value
        End Set
    End Property
    ''' <summary>
    ''' Always reports Comment, whatever varDatLineType holds.
    ''' </summary>
    Public ReadOnly Property LineType() As LDraw_DatLineType
        Get
            Return LDraw_DatLineType.Comment
        End Get
    End Property
    Private varstrContent As String
    Public Property Content() As String
        Get
            Return varstrContent
        End Get
        Set(ByVal value As String)
            varstrContent = value
        End Set
    End Property

    Public Sub New()
        varDatLineType = LDraw_DatLineType.Comment
        varstrContent = ""
        varobjMetaCommand = New cls_LDraw_MetaLine
        varDatLineNumber = 0
    End Sub
End Class
