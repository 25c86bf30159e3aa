''' <summary>
''' Represents an LDraw line segment between two points, with a color, a line number and BFC text.
''' Equals treats two segments as the same regardless of which endpoint is listed first. Inline
''' moves both endpoints from a subfile's local space into the space of the referencing
''' cls_LDraw_Type1Line and resolves inherited color.
''' </summary>
Public Class cls_LDraw_Type2Line
    Private varDatLineNumber As Integer
    Public Property LineNumber() As Integer
        Get
            Return varDatLineNumber
        End Get
        Set(ByVal value As Integer)
            varDatLineNumber = value
        End Set
    End Property
    Private varDatLineType As LDraw_DatLineType = LDraw_DatLineType.Line
    ''' <summary>
    ''' Matches when the endpoints agree in the same order or swapped, so A-B equals B-A. Each point
    ''' comparison passes 0 as the second argument to cls_LDraw_Point.Equals. Color, BFC and line
    ''' number are ignored.
    ''' </summary>
    Public Function Equals(obj As cls_LDraw_Type2Line) As Boolean
        If obj.LinePoint1.Equals(varDatLinePoint1, 0) Then
            If obj.LinePoint2.Equals(varDatLinePoint2, 0) Then
                Return True
            Else
                Return False
            End If
        ElseIf obj.LinePoint1.Equals(varDatLinePoint2, 0) Then
            If obj.LinePoint2.Equals(varDatLinePoint1, 0) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    Private varDatLineBFC As String
    Public Property BFC() As String
        Get
            Return varDatLineBFC
        End Get
        Set(ByVal value As String)
            varDatLineBFC = value
        End Set
    End Property

    ''' <summary>
    ''' Always returns Line, regardless of varDatLineType.
    ''' </summary>
    Public ReadOnly Property LineType() As LDraw_DatLineType
        Get
            Return LDraw_DatLineType.Line
        End Get
    End Property
    Private varDatLineColor As String
    Public Property LineColor() As String
        Get
            Return varDatLineColor
        End Get
        Set(ByVal value As String)
            varDatLineColor = value
        End Set
    End Property
    Private varDatLinePoint1 As New cls_LDraw_Point
    Private varDatLinePoint2 As New cls_LDraw_Point
    Public Property LinePoint1() As cls_LDraw_Point
        Get
            Return varDatLinePoint1
        End Get
        Set(ByVal value As cls_LDraw_Point)
            varDatLinePoint1 = value
        End Set
    End Property
    Public Property LinePoint2() As cls_LDraw_Point
        Get
            Return varDatLinePoint2
        End Get
        Set(ByVal value As cls_LDraw_Point)
            varDatLinePoint2 = value
        End Set
    End Property

    ''' <summary>
    ''' Applies the parent reference's transform to each endpoint: new = parentMatrix * P +
    ''' parentOrigin, with one matrix row per output component. Example: with rows (0,-1,0),
    ''' (1,0,0), (0,0,1), an origin of (0,0,5) and an endpoint of (2,0,0), the result is X = 0, Y =
    ''' 2, Z = 5, giving (0,2,5).
    ''' </summary>
    Public Sub Inline(ByVal objOriginalLine As cls_LDraw_Type1Line, Optional ByVal reverse As Boolean = False)

        Dim pointX1 As Double
        Dim pointY1 As Double
        Dim pointZ1 As Double
        Dim pointX2 As Double
        Dim pointY2 As Double
        Dim pointZ2 As Double

        ' The coordinates are copied to locals first because each point's X is overwritten before
        ' its Y and Z are computed, and those formulas need the old X.
        pointX1 = Me.varDatLinePoint1.X
        pointX2 = Me.varDatLinePoint2.X
        pointY1 = Me.varDatLinePoint1.Y
        pointY2 = Me.varDatLinePoint2.Y
        pointZ1 = Me.varDatLinePoint1.Z
        pointZ2 = Me.varDatLinePoint2.Z

        Me.varDatLinePoint1.X = pointX1 * objOriginalLine.TransformMatrix.TransX.X + pointY1 * objOriginalLine.TransformMatrix.TransX.Y + pointZ1 * objOriginalLine.TransformMatrix.TransX.Z + ( _
                   objOriginalLine.Coordinate.X)
        Me.varDatLinePoint1.Y = pointX1 * objOriginalLine.TransformMatrix.TransY.X + pointY1 * objOriginalLine.TransformMatrix.TransY.Y + pointZ1 * objOriginalLine.TransformMatrix.TransY.Z + ( _
                   objOriginalLine.Coordinate.Y)
        Me.varDatLinePoint1.Z = pointX1 * objOriginalLine.TransformMatrix.TransZ.X + pointY1 * objOriginalLine.TransformMatrix.TransZ.Y + pointZ1 * objOriginalLine.TransformMatrix.TransZ.Z + ( _
                   objOriginalLine.Coordinate.Z)
        ' The second endpoint uses the same rows and origin as the first, so both ends move under
        ' one transform.
        Me.varDatLinePoint2.X = pointX2 * objOriginalLine.TransformMatrix.TransX.X + pointY2 * objOriginalLine.TransformMatrix.TransX.Y + pointZ2 * objOriginalLine.TransformMatrix.TransX.Z + ( _
                   objOriginalLine.Coordinate.X)
        Me.varDatLinePoint2.Y = pointX2 * objOriginalLine.TransformMatrix.TransY.X + pointY2 * objOriginalLine.TransformMatrix.TransY.Y + pointZ2 * objOriginalLine.TransformMatrix.TransY.Z + ( _
                   objOriginalLine.Coordinate.Y)
        ' After the last coordinate is set, color "16" is replaced with the parent's LineColor, as
        ' in cls_LDraw_Type1Line.Inline.
        Me.varDatLinePoint2.Z = pointX2 * objOriginalLine.TransformMatrix.TransZ.X + pointY2 * objOriginalLine.TransformMatrix.TransZ.Y + pointZ2 * objOriginalLine.TransformMatrix.TransZ.Z + ( _
                   objOriginalLine.Coordinate.Z)
        '顏色繼承
        If Me.varDatLineColor = "16" Then Me.varDatLineColor = objOriginalLine.LineColor
    End Sub
    ''' <summary>
    ''' The color starts empty rather than "16", so a line whose color was never set stays empty
    ''' through Inline.
    ''' </summary>
    Public Sub New()
        varDatLineType = LDraw_DatLineType.Line
        varDatLineColor = ""
        varDatLinePoint1 = New cls_LDraw_Point
        varDatLinePoint2 = New cls_LDraw_Point
        varDatLineNumber = 0
    End Sub
End Class
