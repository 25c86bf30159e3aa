Imports XMPD

Public Class GeometryTests

    Private Function Pt(ByVal x As Double, ByVal y As Double, ByVal z As Double) As cls_LDraw_Point
        Pt = New cls_LDraw_Point
        Pt.X = x
        Pt.Y = y
        Pt.Z = z
    End Function

    Private Function Quad(ByVal p1 As cls_LDraw_Point, ByVal p2 As cls_LDraw_Point, ByVal p3 As cls_LDraw_Point, ByVal p4 As cls_LDraw_Point) As cls_LDraw_Type4Line
        Quad = New cls_LDraw_Type4Line
        Quad.LinePoint1 = p1
        Quad.LinePoint2 = p2
        Quad.LinePoint3 = p3
        Quad.LinePoint4 = p4
    End Function

    <Fact>
    Public Sub QuadAndConditionalLineChecks()
        ' A unit square in the XZ plane, listed in order round its edge, is convex, has no
        ' collinear vertices and passes the sequence check.
        Dim objSquare As cls_LDraw_Type4Line = Quad(Pt(0, 0, 0), Pt(1, 0, 0), Pt(1, 0, 1), Pt(0, 0, 1))
        Assert.True(objSquare.Convex)
        Assert.False(objSquare.IsCoLinearVertices)
        Assert.False(objSquare.IsBadVertexSequenz)
        ' Philo_Angle measures the angle at the middle point; the arms run along X and Z, so the
        ' result is 90 degrees, compared to 6 decimals.
        Assert.Equal(90.0, Philo_Angle(Pt(1, 0, 0), Pt(0, 0, 0), Pt(0, 0, 1)), 6)

        ' The first three vertices lie on the X axis, so this quad counts as having collinear
        ' vertices.
        Assert.True(Quad(Pt(0, 0, 0), Pt(1, 0, 0), Pt(2, 0, 0), Pt(1, 0, 1)).IsCoLinearVertices)
        ' Swapping the second and third corners of the square makes two edges cross, which fails
        ' both the convexity and the sequence check.
        Dim objBowtie As cls_LDraw_Type4Line = Quad(Pt(0, 0, 0), Pt(1, 0, 1), Pt(1, 0, 0), Pt(0, 0, 1))
        Assert.False(objBowtie.Convex)
        Assert.True(objBowtie.IsBadVertexSequenz)

        Dim objOptLine As New cls_LDraw_Type5Line
        objOptLine.LinePoint1 = Pt(5, 0, 0)
        objOptLine.LinePoint2 = Pt(6, 0, 0)
        objOptLine.LinePoint3 = Pt(1, 1, 0)
        objOptLine.LinePoint4 = Pt(2, -1, 0)
        Assert.True(objOptLine.ShowLine)
        ' The line runs along X at y 0 and the control points stay at y 1 and y -1; only moving
        ' the fourth from x 2 to x 8 turns ShowLine from true to false.
        objOptLine.LinePoint4 = Pt(8, -1, 0)
        Assert.False(objOptLine.ShowLine)

        ' Identity with -4 in TransY.Y has determinant -4, and the product with itself holds
        ' (-4)·(-4) = 16 in that cell.
        Dim objMirror As cls_LDraw_Matrix = New cls_LDraw_Matrix().GetIdentityMatrix
        objMirror.TransY.Y = -4
        Assert.Equal(-4.0, objMirror.Determinante)
        Assert.Equal(16.0, objMirror.Multiply(objMirror).TransY.Y)
    End Sub

    <Fact>
    Public Sub MaxNumberOfDigitsUsedCountsDecimalsOnly()
        ' Only digits after the decimal point count: whole numbers give 0, and 0.0345 with four
        ' decimals outweighs -0.5 with one.
        Assert.Equal(0, Pt(100, -20, 8).MaxNumberOfDigitsUsed)
        Assert.Equal(4, Pt(100, 0.0345, -0.5).MaxNumberOfDigitsUsed)
    End Sub
End Class
