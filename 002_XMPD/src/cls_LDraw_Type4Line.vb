''' <summary>
''' Holds one four-point polygon record (LDraw type 4 quad) with its colour, BFC winding tag and
''' source line number, and checks its geometry. Inline moves the four points into a parent's space
''' using a cls_LDraw_Type1Line's matrix rows and offset, resolves colour 16 from that line, and can
''' then call ReverseWinding, so outside code flips faces through Inline's reverse flag rather than
''' the protected method. The Philo_ vector helpers feed IsBadVertexSequenz and IsConvex, which vote
''' on the signs of the corner normals; IsConvex first rejects quads that IsCoLinearVertices flags,
''' and the Convex property exposes that result. Equals and IsIdenticalVertices compare points only
''' through cls_LDraw_Point.Equals, with a second argument of 0.
''' </summary>
Public Class cls_LDraw_Type4Line

    ''' <summary>
    ''' LineType returns Quad as a constant rather than reading this field.
    ''' </summary>
    Private varDatLineType As LDraw_DatLineType
    ''' <summary>
    ''' Colour code kept as text; the literal "16" is treated specially by Inline and replaced with
    ''' the parent line's colour.
    ''' </summary>
    Private varDatLineColor As String
    Private varDatLinePoint1 As cls_LDraw_Point
    Private varDatLinePoint2 As cls_LDraw_Point
    Private varDatLinePoint3 As cls_LDraw_Point
    Private varDatLinePoint4 As cls_LDraw_Point
    ''' <summary>
    ''' Winding tag; ReverseWinding writes only "CW" or "CCW" here, and it stays Nothing until a
    ''' caller sets BFC.
    ''' </summary>
    Private varDatLineBFC As String
    Private varDatLineNumber As Integer

    ''' <summary>
    ''' just a number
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
    ''' Returns True when obj holds the same four points in any order. The 24 blocks below test
    ''' every permutation of this quad's points against obj.LinePoint1..4, so vertex order and
    ''' winding are ignored. And, not AndAlso, is used, so all four comparisons run in each block. A
    ''' Nothing obj throws on the first property access. Example: a quad listed 1-2-3-4 equals one
    ''' listing the same points as 3-4-1-2, which the '3412' block catches.
    ''' </summary>
    Public Function Equals(ByVal obj As XMPD.cls_LDraw_Type4Line) As Boolean
        '1234 - o
        If obj.LinePoint1.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint4, 0) Then
            Return True
        End If

        '1243 - o
        If obj.LinePoint1.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint3, 0) Then
            Return True
        End If

        '1342 - o
        If obj.LinePoint1.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint2, 0) Then
            Return True
        End If

        '1324
        If obj.LinePoint1.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint4, 0) Then
            Return True
        End If

        '1432
        If obj.LinePoint1.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint2, 0) Then
            Return True
        End If

        '1423
        If obj.LinePoint1.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint3, 0) Then
            Return True
        End If

        '2134 - o
        If obj.LinePoint1.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint4, 0) Then
            Return True
        End If

        '2143 - o
        If obj.LinePoint1.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint3, 0) Then
            Return True
        End If

        '2314
        If obj.LinePoint1.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint4, 0) Then
            Return True
        End If

        '2341 - o
        If obj.LinePoint1.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint1, 0) Then
            Return True
        End If

        '2431
        If obj.LinePoint1.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint1, 0) Then
            Return True
        End If

        '2413
        If obj.LinePoint1.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint3, 0) Then
            Return True
        End If

        '3214
        If obj.LinePoint1.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint4, 0) Then
            Return True
        End If

        '3241 - o
        If obj.LinePoint1.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint1, 0) Then
            Return True
        End If

        '3124
        If obj.LinePoint1.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint4, 0) Then
            Return True
        End If

        '3142
        If obj.LinePoint1.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint2, 0) Then
            Return True
        End If

        '3412
        If obj.LinePoint1.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint2, 0) Then
            Return True
        End If

        '3421 - o
        If obj.LinePoint1.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint1, 0) Then
            Return True
        End If

        '4231
        If obj.LinePoint1.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint1, 0) Then
            Return True
        End If

        '4213
        If obj.LinePoint1.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint3, 0) Then
            Return True
        End If

        '4321
        If obj.LinePoint1.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint1, 0) Then
            Return True
        End If

        '4312
        If obj.LinePoint1.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint2, 0) Then
            Return True
        End If

        '4132
        If obj.LinePoint1.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint3, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint2, 0) Then
            Return True
        End If

        '4123
        If obj.LinePoint1.Equals(varDatLinePoint4, 0) And _
        obj.LinePoint2.Equals(varDatLinePoint1, 0) And _
        obj.LinePoint3.Equals(varDatLinePoint2, 0) And _
        obj.LinePoint4.Equals(varDatLinePoint3, 0) Then
            Return True
        End If

        ' Reached only after every permutation has failed.
        Return False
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
    ''' Reverses vertex order, so 1,2,3,4 becomes 4,3,2,1, and toggles the BFC tag. All twelve
    ''' coordinates are copied into locals first because the points are overwritten in place. The
    ''' values are written into the existing point objects rather than swapping references, so
    ''' anyone holding those cls_LDraw_Point instances sees the new coordinates.
    ''' </summary>
    Protected Sub ReverseWinding()
        Dim pointX1 As Double = Me.varDatLinePoint1.X
        Dim pointY1 As Double = Me.varDatLinePoint1.Y
        Dim pointZ1 As Double = Me.varDatLinePoint1.Z
        Dim pointX2 As Double = Me.varDatLinePoint2.X
        Dim pointY2 As Double = Me.varDatLinePoint2.Y
        Dim pointZ2 As Double = Me.varDatLinePoint2.Z
        Dim pointX3 As Double = Me.varDatLinePoint3.X
        Dim pointY3 As Double = Me.varDatLinePoint3.Y
        Dim pointZ3 As Double = Me.varDatLinePoint3.Z
        Dim pointX4 As Double = Me.varDatLinePoint4.X
        Dim pointY4 As Double = Me.varDatLinePoint4.Y
        Dim pointZ4 As Double = Me.varDatLinePoint4.Z

        ' Any value other than "CW" becomes "CW", including "CCW", an empty string or Nothing.
        If Me.varDatLineBFC = "CW" Then
            Me.varDatLineBFC = "CCW"
        Else
            Me.varDatLineBFC = "CW"
        End If

        ' Point 1 takes point 4's old values, point 2 takes point 3's, and so on; only coordinates
        ' move between the objects.
        Me.varDatLinePoint1.X = pointX4
        Me.varDatLinePoint1.Y = pointY4
        Me.varDatLinePoint1.Z = pointZ4
        Me.varDatLinePoint2.X = pointX3
        Me.varDatLinePoint2.Y = pointY3
        Me.varDatLinePoint2.Z = pointZ3
        Me.varDatLinePoint3.X = pointX2
        Me.varDatLinePoint3.Y = pointY2
        Me.varDatLinePoint3.Z = pointZ2
        Me.varDatLinePoint4.X = pointX1
        Me.varDatLinePoint4.Y = pointY1
        Me.varDatLinePoint4.Z = pointZ1
    End Sub

    ''' <summary>
    ''' Applies the referencing type 1 line's transform to each point: new X = X·TransX.X +
    ''' Y·TransX.Y + Z·TransX.Z + Coordinate.X, and likewise TransY for Y and TransZ for Z, so the
    ''' three act as matrix rows. Example: with TransX (0,-1,0), TransY (1,0,0), TransZ (0,0,1) and
    ''' Coordinate (0,0,0), point (1,2,3) becomes (-2,1,3). Points change in place, so calling
    ''' Inline twice applies the transform twice.
    ''' </summary>
    Public Sub Inline(ByVal objOriginalLine As XMPD.cls_LDraw_Type1Line, Optional ByVal reverse As Boolean = False)
        ' X and Y are saved before any writes because each point's X is replaced first and its Y
        ' next, while the later rows still need the untransformed values. Z is written last in
        ' each group, so it needs no copy.
        Dim valX1 As Double = Me.varDatLinePoint1.X
        Dim valX2 As Double = Me.varDatLinePoint2.X
        Dim valX3 As Double = Me.varDatLinePoint3.X
        Dim valX4 As Double = Me.varDatLinePoint4.X
        Dim valY1 As Double = Me.varDatLinePoint1.Y
        Dim valY2 As Double = Me.varDatLinePoint2.Y
        Dim valY3 As Double = Me.varDatLinePoint3.Y
        Dim valY4 As Double = Me.varDatLinePoint4.Y

        Me.varDatLinePoint1.X = Me.varDatLinePoint1.X * objOriginalLine.TransformMatrix.TransX.X + Me.varDatLinePoint1.Y * objOriginalLine.TransformMatrix.TransX.Y + Me.varDatLinePoint1.Z * objOriginalLine.TransformMatrix.TransX.Z + objOriginalLine.Coordinate.X
        Me.varDatLinePoint1.Y = valX1 * objOriginalLine.TransformMatrix.TransY.X + Me.varDatLinePoint1.Y * objOriginalLine.TransformMatrix.TransY.Y + Me.varDatLinePoint1.Z * objOriginalLine.TransformMatrix.TransY.Z + objOriginalLine.Coordinate.Y
        Me.varDatLinePoint1.Z = valX1 * objOriginalLine.TransformMatrix.TransZ.X + valY1 * objOriginalLine.TransformMatrix.TransZ.Y + Me.varDatLinePoint1.Z * objOriginalLine.TransformMatrix.TransZ.Z + objOriginalLine.Coordinate.Z

        Me.varDatLinePoint2.X = Me.varDatLinePoint2.X * objOriginalLine.TransformMatrix.TransX.X + Me.varDatLinePoint2.Y * objOriginalLine.TransformMatrix.TransX.Y + Me.varDatLinePoint2.Z * objOriginalLine.TransformMatrix.TransX.Z + objOriginalLine.Coordinate.X
        Me.varDatLinePoint2.Y = valX2 * objOriginalLine.TransformMatrix.TransY.X + Me.varDatLinePoint2.Y * objOriginalLine.TransformMatrix.TransY.Y + Me.varDatLinePoint2.Z * objOriginalLine.TransformMatrix.TransY.Z + objOriginalLine.Coordinate.Y
        Me.varDatLinePoint2.Z = valX2 * objOriginalLine.TransformMatrix.TransZ.X + valY2 * objOriginalLine.TransformMatrix.TransZ.Y + Me.varDatLinePoint2.Z * objOriginalLine.TransformMatrix.TransZ.Z + objOriginalLine.Coordinate.Z

        Me.varDatLinePoint3.X = Me.varDatLinePoint3.X * objOriginalLine.TransformMatrix.TransX.X + Me.varDatLinePoint3.Y * objOriginalLine.TransformMatrix.TransX.Y + Me.varDatLinePoint3.Z * objOriginalLine.TransformMatrix.TransX.Z + objOriginalLine.Coordinate.X
        Me.varDatLinePoint3.Y = valX3 * objOriginalLine.TransformMatrix.TransY.X + Me.varDatLinePoint3.Y * objOriginalLine.TransformMatrix.TransY.Y + Me.varDatLinePoint3.Z * objOriginalLine.TransformMatrix.TransY.Z + objOriginalLine.Coordinate.Y
        Me.varDatLinePoint3.Z = valX3 * objOriginalLine.TransformMatrix.TransZ.X + valY3 * objOriginalLine.TransformMatrix.TransZ.Y + Me.varDatLinePoint3.Z * objOriginalLine.TransformMatrix.TransZ.Z + objOriginalLine.Coordinate.Z

        Me.varDatLinePoint4.X = Me.varDatLinePoint4.X * objOriginalLine.TransformMatrix.TransX.X + Me.varDatLinePoint4.Y * objOriginalLine.TransformMatrix.TransX.Y + Me.varDatLinePoint4.Z * objOriginalLine.TransformMatrix.TransX.Z + objOriginalLine.Coordinate.X
        Me.varDatLinePoint4.Y = valX4 * objOriginalLine.TransformMatrix.TransY.X + Me.varDatLinePoint4.Y * objOriginalLine.TransformMatrix.TransY.Y + Me.varDatLinePoint4.Z * objOriginalLine.TransformMatrix.TransY.Z + objOriginalLine.Coordinate.Y
        Me.varDatLinePoint4.Z = valX4 * objOriginalLine.TransformMatrix.TransZ.X + valY4 * objOriginalLine.TransformMatrix.TransZ.Y + Me.varDatLinePoint4.Z * objOriginalLine.TransformMatrix.TransZ.Z + objOriginalLine.Coordinate.Z

        ' In LDraw, colour 16 means the parent's colour, so it takes the type 1 line's colour. Any
        ' other code, including "", is left alone.
        If Me.varDatLineColor = "16" Then
            Me.varDatLineColor = objOriginalLine.LineColor
        End If


        ' The reversal runs after the transform and changes only point order and the BFC tag, not
        ' the transformed coordinates.
        If reverse Then
            Me.ReverseWinding()
        End If
    End Sub

    ''' <summary>
    ''' Always Quad.
    ''' </summary>
    Public ReadOnly Property LineType() As XMPD.LDraw_DatLineType
        Get
            Return LDraw_DatLineType.Quad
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
    ''' The getter returns the stored point object itself, so changing its X, Y or Z changes this
    ''' quad. The setter stores the given reference without copying it.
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
    ''' Recomputed from the current points on every read; nothing is cached.
    ''' </summary>
    Public ReadOnly Property Convex() As Boolean
        Get
            Return Me.IsConvex()
        End Get
    End Property

    ''' <summary>
    ''' True if any of the six point pairs compares equal, which means the quad has a repeated
    ''' vertex; stops at the first match. Example: points (0,0,0),(1,0,0),(1,0,0),(0,1,0) return
    ''' True at the 2-3 test.
    ''' </summary>
    Public Function IsIdenticalVertices() As Boolean
        If varDatLinePoint1.Equals(varDatLinePoint2, 0) Then Return True
        If varDatLinePoint1.Equals(varDatLinePoint3, 0) Then Return True
        If varDatLinePoint1.Equals(varDatLinePoint4, 0) Then Return True

        If varDatLinePoint2.Equals(varDatLinePoint3, 0) Then Return True
        If varDatLinePoint2.Equals(varDatLinePoint4, 0) Then Return True

        If varDatLinePoint3.Equals(varDatLinePoint4, 0) Then Return True

        Return False
    End Function


    ''' <summary>
    ''' Dot product of the two points taken as vectors.
    ''' </summary>
    Private Function Philo_DOT(ByVal v1 As XMPD.cls_LDraw_Point, ByVal v2 As XMPD.cls_LDraw_Point) As Double
        Return v1.X * v2.X + v1.Y * v2.Y + v1.Z * v2.Z
    End Function

    ''' <summary>
    ''' Cross product v1 × v2 in a new point. Argument order matters: swapping the arguments negates
    ''' the result.
    ''' </summary>
    Private Function Philo_CROSS(ByVal v1 As XMPD.cls_LDraw_Point, ByVal v2 As XMPD.cls_LDraw_Point) As XMPD.cls_LDraw_Point
        Philo_CROSS = New cls_LDraw_Point()
        Philo_CROSS.X = v1.Y * v2.Z - v1.Z * v2.Y
        Philo_CROSS.Y = v1.Z * v2.X - v1.X * v2.Z
        Philo_CROSS.Z = v1.X * v2.Y - v1.Y * v2.X
    End Function

    ''' <summary>
    ''' Component-wise v1 − v2, the vector from v2 to v1, in a new point.
    ''' </summary>
    Private Function Philo_SUB(ByVal v1 As XMPD.cls_LDraw_Point, ByVal v2 As XMPD.cls_LDraw_Point) As XMPD.cls_LDraw_Point
        Philo_SUB = New cls_LDraw_Point()
        Philo_SUB.X = v1.X - v2.X
        Philo_SUB.Y = v1.Y - v2.Y
        Philo_SUB.Z = v1.Z - v2.Z
    End Function

    ''' <summary>
    ''' Scales each component by factor into a new point.
    ''' </summary>
    Private Function Philo_MULTs(ByVal v As XMPD.cls_LDraw_Point, ByVal factor As Double) As XMPD.cls_LDraw_Point
        Philo_MULTs = New cls_LDraw_Point()
        Philo_MULTs.X = factor * v.X
        Philo_MULTs.Y = factor * v.Y
        Philo_MULTs.Z = factor * v.Z
    End Function

    ''' <summary>
    ''' Euclidean length, the square root of v·v.
    ''' </summary>
    Private Function Philo_NORMs(ByVal v1 As XMPD.cls_LDraw_Point) As Double
        Return Math.Sqrt(Philo_DOT(v1, v1))
    End Function

    ''' <summary>
    ''' Computes Philo_Angle for each consecutive triple around the loop (1-2-3, 2-3-4, 3-4-1,
    ''' 4-1-2) and keeps the largest and smallest results. Returns True if the largest exceeds 179.9
    ''' or the smallest falls below 0.025. Both limits are strict, so values exactly equal to them
    ''' pass.
    ''' </summary>
    Public Function IsCoLinearVertices() As Boolean

        Dim max As Double, min As Double
        Dim tmpAngle As Double

        Dim MAXIMUM_VALUE As Double = 179.9
        Dim MINIMUM_VALUE As Double = 0.025


        ' The first result seeds both min and max, so the three later comparisons need no sentinel
        ' start values.
        min = Philo_Angle(Me.varDatLinePoint1, Me.varDatLinePoint2, Me.varDatLinePoint3)
        max = min

        tmpAngle = Philo_Angle(Me.varDatLinePoint2, Me.varDatLinePoint3, Me.varDatLinePoint4)
        If tmpAngle > max Then max = tmpAngle
        If tmpAngle < min Then min = tmpAngle

        tmpAngle = Philo_Angle(Me.varDatLinePoint3, Me.varDatLinePoint4, Me.varDatLinePoint1)
        If tmpAngle > max Then max = tmpAngle
        If tmpAngle < min Then min = tmpAngle

        tmpAngle = Philo_Angle(Me.varDatLinePoint4, Me.varDatLinePoint1, Me.varDatLinePoint2)
        If tmpAngle > max Then max = tmpAngle
        If tmpAngle < min Then min = tmpAngle

        If max > MAXIMUM_VALUE Then Return True
        If min < MINIMUM_VALUE Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Builds edge vectors v1..v4 around the loop and a corner normal at each point: c1 at point 1
    ''' from v4×v1, c2 at point 2 from v1×v2, and so on. Each neighbouring pair of normals adds 1
    ''' when their dot product is positive and subtracts 1 otherwise, including exactly 0, so a zero
    ''' normal from a straight corner counts against. Example: square
    ''' (0,0,0),(1,0,0),(1,1,0),(0,1,0) gives every normal (0,0,1) and tmp = 4, so False. Swapping
    ''' points 3 and 4 into a bow-tie gives +z,+z,−z,−z, so tmp = 0 and the result is True.
    ''' </summary>
    Public Function IsBadVertexSequenz() As Boolean
        Dim tmp As Integer = 0
        Dim SMALL_NUM As Double = 0.00001
        Dim c1 As XMPD.cls_LDraw_Point
        Dim c2 As XMPD.cls_LDraw_Point
        Dim c3 As XMPD.cls_LDraw_Point
        Dim c4 As XMPD.cls_LDraw_Point
        Dim v1 As XMPD.cls_LDraw_Point = Philo_SUB(varDatLinePoint2, varDatLinePoint1)
        Dim v2 As XMPD.cls_LDraw_Point = Philo_SUB(varDatLinePoint3, varDatLinePoint2)
        Dim v3 As XMPD.cls_LDraw_Point = Philo_SUB(varDatLinePoint4, varDatLinePoint3)
        Dim v4 As XMPD.cls_LDraw_Point = Philo_SUB(varDatLinePoint1, varDatLinePoint4)
        c1 = Philo_CROSS(v4, v1)
        c2 = Philo_CROSS(v1, v2)
        c3 = Philo_CROSS(v2, v3)
        c4 = Philo_CROSS(v3, v4)

        If Philo_DOT(c1, c2) > 0.0 Then
            tmp += 1
        Else
            tmp -= 1
        End If

        If Philo_DOT(c2, c3) > 0.0 Then
            tmp += 1
        Else
            tmp -= 1
        End If

        If Philo_DOT(c3, c4) > 0.0 Then
            tmp += 1
        Else
            tmp -= 1
        End If

        If Philo_DOT(c4, c1) > 0.0 Then
            tmp += 1
        Else
            tmp -= 1
        End If


        ' Both +4 and −4 count as a good sequence; any mixed vote is reported as bad.
        If Math.Abs(tmp) = 4 Then
            'Is Convex
            Return False
        Else
            'IsConcave
            Return True
        End If

    End Function


    ''' <summary>
    ''' Runs the same corner-normal vote as IsBadVertexSequenz with the result inverted, except that
    ''' a quad flagged by IsCoLinearVertices returns False before the vote.
    ''' </summary>
    Private Function IsConvex() As Boolean

        Dim tmp As Integer = 0
        Dim SMALL_NUM As Double = 0.00001

        Dim c1 As XMPD.cls_LDraw_Point
        Dim c2 As XMPD.cls_LDraw_Point
        Dim c3 As XMPD.cls_LDraw_Point
        Dim c4 As XMPD.cls_LDraw_Point

        Dim v1 As XMPD.cls_LDraw_Point = Philo_SUB(varDatLinePoint2, varDatLinePoint1)
        Dim v2 As XMPD.cls_LDraw_Point = Philo_SUB(varDatLinePoint3, varDatLinePoint2)
        Dim v3 As XMPD.cls_LDraw_Point = Philo_SUB(varDatLinePoint4, varDatLinePoint3)
        Dim v4 As XMPD.cls_LDraw_Point = Philo_SUB(varDatLinePoint1, varDatLinePoint4)

        c1 = Philo_CROSS(v4, v1)
        c2 = Philo_CROSS(v1, v2)
        c3 = Philo_CROSS(v2, v3)
        c4 = Philo_CROSS(v3, v4)

        ' Quads flagged here are reported as not convex, even when all four normals would agree.
        If IsCoLinearVertices() Then Return False


        If Philo_DOT(c1, c2) > 0.0 Then
            tmp += 1
        Else
            tmp -= 1
        End If

        If Philo_DOT(c2, c3) > 0.0 Then
            tmp += 1
        Else
            tmp -= 1
        End If

        If Philo_DOT(c3, c4) > 0.0 Then
            tmp += 1
        Else
            tmp -= 1
        End If

        If Philo_DOT(c4, c1) > 0.0 Then
            tmp += 1
        Else
            tmp -= 1
        End If

        ' Only a unanimous vote of +4 or −4 counts as convex; a mix, such as the bow-tie's 0, does
        ' not.
        If Math.Abs(tmp) = 4 Then
            'Is Convex
            Return True
        Else
            'IsConcave
            Return False
        End If

    End Function

    ''' <summary>
    ''' Each point is a fresh cls_LDraw_Point, so the quad shares no point objects until a LinePoint
    ''' setter stores one. BFC is left Nothing, which ReverseWinding turns into "CW".
    ''' </summary>
    Public Sub New()
        varDatLineType = LDraw_DatLineType.Quad
        varDatLineColor = ""
        varDatLinePoint1 = New cls_LDraw_Point
        varDatLinePoint2 = New cls_LDraw_Point
        varDatLinePoint3 = New cls_LDraw_Point
        varDatLinePoint4 = New cls_LDraw_Point
        varDatLineNumber = 0
    End Sub

End Class
