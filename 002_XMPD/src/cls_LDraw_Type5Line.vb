''' <summary>
''' Holds one LDraw type 5 optional-line record: two line endpoints (points 1 and 2), two control
''' points (3 and 4), a colour, a BFC tag and a source line number. Inline moves all four points
''' into a parent's space through a cls_LDraw_Type1Line and resolves colour 16 from it. Equals
''' compares records with each pair taken in either order. ShowLine gives a test built only from X
''' and Y comparisons between the two pairs. Unlike the quad class, it has no winding or convexity
''' logic.
''' </summary>
Public Class cls_LDraw_Type5Line

    ''' <summary>
    ''' LineType returns OptLine as a constant rather than reading this field.
    ''' </summary>
    Private varDatLineType As LDraw_DatLineType
    Private varDatLineColor As String
    Private varDatLinePoint1 As cls_LDraw_Point
    Private varDatLinePoint2 As cls_LDraw_Point
    Private varDatLinePoint3 As cls_LDraw_Point
    Private varDatLinePoint4 As cls_LDraw_Point
    ''' <summary>
    ''' Stored and exposed only through BFC; nothing else in this class reads or changes it.
    ''' </summary>
    Private varDatLineBFC As String
    Private varDatLineNumber As Integer

    ''' <summary>
    ''' Just a Number
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LineNumber() As Integer
        Get
            Return varDatLineNumber
        End Get
        Set(ByVal value As Integer)
            varDatLineNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Treats points 1–2 and points 3–4 as two unordered pairs. obj matches if its first pair
    ''' equals this line's first pair in either order and its second pair equals the second pair in
    ''' either order, so four of the 24 orderings are accepted. obj.LinePoint1 picks the branch: if
    ''' it matches point 1, obj.LinePoint2 must match point 2, and if it matches point 2,
    ''' obj.LinePoint2 must match point 1. Points are never compared across the two pairs.
    ''' </summary>
    Public Function Equals(ByVal obj As XMPD.cls_LDraw_Type5Line) As Boolean
        If obj.LinePoint1.Equals(varDatLinePoint1, 0) Then
            If obj.LinePoint2.Equals(varDatLinePoint2, 0) Then
                If obj.LinePoint3.Equals(varDatLinePoint3, 0) Then
                    If obj.LinePoint4.Equals(varDatLinePoint4, 0) Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    ' The control points may also appear swapped.
                    If obj.LinePoint3.Equals(varDatLinePoint4, 0) Then
                        If obj.LinePoint4.Equals(varDatLinePoint3, 0) Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                End If
            Else
                Return False
            End If
        ElseIf obj.LinePoint1.Equals(varDatLinePoint2, 0) Then
            If obj.LinePoint2.Equals(varDatLinePoint1, 0) Then
                If obj.LinePoint3.Equals(varDatLinePoint3, 0) Then
                    If obj.LinePoint4.Equals(varDatLinePoint4, 0) Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    If obj.LinePoint3.Equals(varDatLinePoint4, 0) Then
                        If obj.LinePoint4.Equals(varDatLinePoint3, 0) Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                End If
            Else
                Return False
            End If

        Else
            Return False
        End If
    End Function

    Public Property BFC() As String
        Get
            Return varDatLineBFC
        End Get
        Set(ByVal value As String)
            varDatLineBFC = value
        End Set
    End Property


    ''' <summary>
    ''' Returns True when, along X, both endpoints lie strictly on the same side of both control
    ''' points, or when the same holds along Y; Z is never examined. Any zero difference, such as an
    ''' endpoint sharing an X with a control point, fails both branches for that axis. Example:
    ''' endpoints (5,0,0),(6,1,0) and control points (1,3,0),(2,4,0) give X differences 4,3,5,4, all
    ''' positive, so the result is True whatever Y gives.
    ''' </summary>
    Public Function ShowLine() As Boolean
        Dim boolApartInX As Boolean
        Dim diffX1 As Double = Me.varDatLinePoint1.X - Me.varDatLinePoint3.X
        Dim diffX2 As Double = Me.varDatLinePoint1.X - Me.varDatLinePoint4.X
        Dim diffX3 As Double = Me.varDatLinePoint2.X - Me.varDatLinePoint3.X
        Dim diffX4 As Double = Me.varDatLinePoint2.X - Me.varDatLinePoint4.X

        ' The four differences compare every endpoint with every control point, and And evaluates
        ' all of them.
        If diffX1 > 0 And diffX2 > 0 And diffX3 > 0 And diffX4 > 0 Then
            boolApartInX = True
        ElseIf diffX1 < 0 And diffX2 < 0 And diffX3 < 0 And diffX4 < 0 Then
            boolApartInX = True
        Else
            boolApartInX = False
        End If

        Dim boolApartInY As Boolean
        Dim diffY1 As Double = Me.varDatLinePoint1.Y - Me.varDatLinePoint3.Y
        Dim diffY2 As Double = Me.varDatLinePoint1.Y - Me.varDatLinePoint4.Y
        Dim diffY3 As Double = Me.varDatLinePoint2.Y - Me.varDatLinePoint3.Y
        Dim diffY4 As Double = Me.varDatLinePoint2.Y - Me.varDatLinePoint4.Y

        If diffY1 > 0 And diffY2 > 0 And diffY3 > 0 And diffY4 > 0 Then
            boolApartInY = True
        ElseIf diffY1 < 0 And diffY2 < 0 And diffY3 < 0 And diffY4 < 0 Then
            boolApartInY = True
        Else
            boolApartInY = False
        End If

        ' Either axis alone is enough; if both fail, the result is False.
        If boolApartInX Then
            Return True
        ElseIf boolApartInY Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Applies the same row-by-row transform as the quad's Inline: each point becomes TransX·p +
    ''' Coordinate.X, TransY·p + Coordinate.Y and TransZ·p + Coordinate.Z, written in place.
    ''' Example: with identity rows and Coordinate (10,0,0), point (1,2,3) becomes (11,2,3). Point
    ''' order is kept, so the endpoint and control-point roles survive the move.
    ''' </summary>
    Public Sub Inline(ByVal objOriginalLine As XMPD.cls_LDraw_Type1Line, Optional ByVal reverse As Boolean = False)
        ' The original X and Y are copied because each point's X and Y are overwritten before its
        ' Z is computed; Z is written last, so it is read directly.
        Dim valX1 As Double = Me.varDatLinePoint1.X
        Dim valX2 As Double = Me.varDatLinePoint2.X
        Dim valX3 As Double = Me.varDatLinePoint3.X
        Dim valX4 As Double = Me.varDatLinePoint4.X
        Dim valY1 As Double = Me.varDatLinePoint1.Y
        Dim valY2 As Double = Me.varDatLinePoint2.Y
        Dim valY3 As Double = Me.varDatLinePoint3.Y
        Dim valY4 As Double = Me.varDatLinePoint4.Y

        Me.varDatLinePoint1.X = valX1 * objOriginalLine.TransformMatrix.TransX.X + valY1 * objOriginalLine.TransformMatrix.TransX.Y + Me.varDatLinePoint1.Z * objOriginalLine.TransformMatrix.TransX.Z + objOriginalLine.Coordinate.X
        Me.varDatLinePoint1.Y = valX1 * objOriginalLine.TransformMatrix.TransY.X + valY1 * objOriginalLine.TransformMatrix.TransY.Y + Me.varDatLinePoint1.Z * objOriginalLine.TransformMatrix.TransY.Z + objOriginalLine.Coordinate.Y
        Me.varDatLinePoint1.Z = valX1 * objOriginalLine.TransformMatrix.TransZ.X + valY1 * objOriginalLine.TransformMatrix.TransZ.Y + Me.varDatLinePoint1.Z * objOriginalLine.TransformMatrix.TransZ.Z + objOriginalLine.Coordinate.Z

        Me.varDatLinePoint2.X = Me.varDatLinePoint2.X * objOriginalLine.TransformMatrix.TransX.X + valY2 * objOriginalLine.TransformMatrix.TransX.Y + Me.varDatLinePoint2.Z * objOriginalLine.TransformMatrix.TransX.Z + objOriginalLine.Coordinate.X
        Me.varDatLinePoint2.Y = valX2 * objOriginalLine.TransformMatrix.TransY.X + valY2 * objOriginalLine.TransformMatrix.TransY.Y + Me.varDatLinePoint2.Z * objOriginalLine.TransformMatrix.TransY.Z + objOriginalLine.Coordinate.Y
        Me.varDatLinePoint2.Z = valX2 * objOriginalLine.TransformMatrix.TransZ.X + valY2 * objOriginalLine.TransformMatrix.TransZ.Y + Me.varDatLinePoint2.Z * objOriginalLine.TransformMatrix.TransZ.Z + objOriginalLine.Coordinate.Z

        Me.varDatLinePoint3.X = Me.varDatLinePoint3.X * objOriginalLine.TransformMatrix.TransX.X + valY3 * objOriginalLine.TransformMatrix.TransX.Y + Me.varDatLinePoint3.Z * objOriginalLine.TransformMatrix.TransX.Z + objOriginalLine.Coordinate.X
        Me.varDatLinePoint3.Y = valX3 * objOriginalLine.TransformMatrix.TransY.X + valY3 * objOriginalLine.TransformMatrix.TransY.Y + Me.varDatLinePoint3.Z * objOriginalLine.TransformMatrix.TransY.Z + objOriginalLine.Coordinate.Y
        Me.varDatLinePoint3.Z = valX3 * objOriginalLine.TransformMatrix.TransZ.X + valY3 * objOriginalLine.TransformMatrix.TransZ.Y + Me.varDatLinePoint3.Z * objOriginalLine.TransformMatrix.TransZ.Z + objOriginalLine.Coordinate.Z

        Me.varDatLinePoint4.X = Me.varDatLinePoint4.X * objOriginalLine.TransformMatrix.TransX.X + valY4 * objOriginalLine.TransformMatrix.TransX.Y + Me.varDatLinePoint4.Z * objOriginalLine.TransformMatrix.TransX.Z + objOriginalLine.Coordinate.X
        Me.varDatLinePoint4.Y = valX4 * objOriginalLine.TransformMatrix.TransY.X + valY4 * objOriginalLine.TransformMatrix.TransY.Y + Me.varDatLinePoint4.Z * objOriginalLine.TransformMatrix.TransY.Z + objOriginalLine.Coordinate.Y
        Me.varDatLinePoint4.Z = valX4 * objOriginalLine.TransformMatrix.TransZ.X + valY4 * objOriginalLine.TransformMatrix.TransZ.Y + Me.varDatLinePoint4.Z * objOriginalLine.TransformMatrix.TransZ.Z + objOriginalLine.Coordinate.Z

        ' Colour 16 takes the parent line's colour; any other code stays as it is.
        If Me.varDatLineColor = "16" Then
            Me.varDatLineColor = objOriginalLine.LineColor
        End If
    End Sub

    ''' <summary>
    ''' Always OptLine.
    ''' </summary>
    Public ReadOnly Property LineType() As XMPD.LDraw_DatLineType
        Get
            Return LDraw_DatLineType.OptLine
        End Get
    End Property

    Public Property LineColor() As String
        Get
            Return Me.varDatLineColor
        End Get
        Set(ByVal value As String)
            Me.varDatLineColor = value
        End Set
    End Property

    ''' <summary>
    ''' Returns and stores the point reference itself, so edits made through it change this line.
    ''' </summary>
    Public Property LinePoint1() As XMPD.cls_LDraw_Point
        Get
            Return varDatLinePoint1
        End Get
        Set(ByVal value As XMPD.cls_LDraw_Point)
            varDatLinePoint1 = value
        End Set
    End Property

    Public Property LinePoint2() As XMPD.cls_LDraw_Point
        Get
            Return varDatLinePoint2
        End Get
        Set(ByVal value As XMPD.cls_LDraw_Point)
            varDatLinePoint2 = value
        End Set
    End Property

    Public Property LinePoint3() As XMPD.cls_LDraw_Point
        Get
            Return varDatLinePoint3
        End Get
        Set(ByVal value As XMPD.cls_LDraw_Point)
            varDatLinePoint3 = value
        End Set
    End Property

    Public Property LinePoint4() As XMPD.cls_LDraw_Point
        Get
            Return varDatLinePoint4
        End Get
        Set(ByVal value As XMPD.cls_LDraw_Point)
            varDatLinePoint4 = value
        End Set
    End Property

    ''' <summary>
    ''' Each instance gets fresh point objects; the colour starts empty and BFC stays Nothing.
    ''' </summary>
    Public Sub New()
        varDatLineType = LDraw_DatLineType.OptLine
        varDatLineColor = ""
        varDatLinePoint1 = New cls_LDraw_Point
        varDatLinePoint2 = New cls_LDraw_Point
        varDatLinePoint3 = New cls_LDraw_Point
        varDatLinePoint4 = New cls_LDraw_Point
        varDatLineNumber = 0


    End Sub

End Class
