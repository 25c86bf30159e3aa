''' <summary>
''' Represents an LDraw subfile reference: a subfile name, a color, a position and a 3x3 orientation
''' matrix, plus a line number and BFC text. The matrix rows are mirrored in LinePoint2 to
''' LinePoint4, so setting either the matrix or one of those points updates the other side. Inline
''' folds a parent reference into this one, re-expressing this line's position and orientation in
''' the coordinate space the parent itself lives in. Equals compares two references by file,
''' position and matrix. cls_LDraw_Type2Line.Inline applies the same position transform to plain
''' two-point lines.
''' </summary>
Public Class cls_LDraw_Type1Line
    Private varDatLineNumber As Integer
    Public Property LineNumber() As Integer
        Get
            Return varDatLineNumber
        End Get
        Set(ByVal value As Integer)
            varDatLineNumber = value
        End Set
    End Property
    Private varDatLineType As LDraw_DatLineType = LDraw_DatLineType.Subpart

    ''' <summary>
    ''' The subfile name is compared without regard to case, and the position and matrix are checked
    ''' through their own Equals with a second argument of 0. Line number, color and BFC are not
    ''' compared. A Nothing argument throws as soon as its Subfile is read.
    ''' </summary>
    Public Function Equals(obj As cls_LDraw_Type1Line) As Boolean
        If obj.Subfile.ToUpper = varDatLineFile.ToUpper Then
            If obj.LinePoint1.Equals(varDatLinePoint1, 0) Then
                If obj.TransformMatrix.Equals(varDatMatrix, 0) Then
                    Return True
                Else
                    Return False
                End If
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
    ''' Coordinate and LinePoint1 read and write the same field, so both names address the
    ''' reference's position.
    ''' </summary>
    Public Property Coordinate() As cls_LDraw_Point
        Get
            Return varDatLinePoint1
        End Get
        Set(ByVal value As cls_LDraw_Point)
            varDatLinePoint1 = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the matrix also points LinePoint2, LinePoint3 and LinePoint4 at its three rows,
    ''' which keeps the two views of the orientation in step.
    ''' </summary>
    Public Property TransformMatrix() As cls_LDraw_Matrix
        Get
            Return varDatMatrix
        End Get
        Set(ByVal value As cls_LDraw_Matrix)
            varDatMatrix = value
            varDatLinePoint2 = varDatMatrix.TransX
            varDatLinePoint3 = varDatMatrix.TransY
            varDatLinePoint4 = varDatMatrix.TransZ
        End Set
    End Property
    ''' <summary>
    ''' Rewrites this reference in place, as seen from objOriginalLine's space. The position becomes
    ''' parentMatrix * P + parentOrigin, and the orientation becomes parentMatrix * thisMatrix.
    ''' Example: with an identity parent matrix, a parent origin of (10,0,0) and P = (1,2,3), the
    ''' result is (11,2,3).
    ''' </summary>
    Public Sub Inline(ByVal objOriginalLine As cls_LDraw_Type1Line, Optional ByVal reverse As Boolean = False)
        ' Point1 and Matrix2 are element-by-element snapshots. The fields below are overwritten
        ' one component at a time, and later formulas must still read the values from before the
        ' transform.
        Dim Point1 As New cls_LDraw_Point()
        Dim Matrix2 As New cls_LDraw_Matrix

        '移動向量 V=P*M+O
        'Point1:P
        'Matrix2:M
        'ObjOriginalLine:O

        '先備份原始位移
        Point1.X = Me.varDatLinePoint1.X
        Point1.Y = Me.varDatLinePoint1.Y
        Point1.Z = Me.varDatLinePoint1.Z

        '先備份原始旋轉
        Matrix2.TransX.X = Me.varDatMatrix.TransX.X
        Matrix2.TransX.Y = Me.varDatMatrix.TransX.Y
        Matrix2.TransX.Z = Me.varDatMatrix.TransX.Z
        Matrix2.TransY.X = Me.varDatMatrix.TransY.X
        Matrix2.TransY.Y = Me.varDatMatrix.TransY.Y
        Matrix2.TransY.Z = Me.varDatMatrix.TransY.Z
        Matrix2.TransZ.X = Me.varDatMatrix.TransZ.X
        Matrix2.TransZ.Y = Me.varDatMatrix.TransZ.Y
        Matrix2.TransZ.Z = Me.varDatMatrix.TransZ.Z

        '先算位移
        Me.varDatLinePoint1.X = Point1.X * objOriginalLine.TransformMatrix.TransX.X + Point1.Y * objOriginalLine.TransformMatrix.TransX.Y + Point1.Z * objOriginalLine.TransformMatrix.TransX.Z + ( _
                   1 * objOriginalLine.Coordinate.X)
        ' Each component is one row of the parent matrix dotted with the old position, plus the
        ' matching component of the parent origin. The X row is computed just above.
        Me.varDatLinePoint1.Y = Point1.X * objOriginalLine.TransformMatrix.TransY.X + Point1.Y * objOriginalLine.TransformMatrix.TransY.Y + Point1.Z * objOriginalLine.TransformMatrix.TransY.Z + ( _
                   1 * objOriginalLine.Coordinate.Y)
        Me.varDatLinePoint1.Z = Point1.X * objOriginalLine.TransformMatrix.TransZ.X + Point1.Y * objOriginalLine.TransformMatrix.TransZ.Y + Point1.Z * objOriginalLine.TransformMatrix.TransZ.Z + ( _
                   1 * objOriginalLine.Coordinate.Z)

        '再算三個轉向量
        '直方向
        Me.varDatMatrix.TransX.X = Matrix2.TransX.X * objOriginalLine.TransformMatrix.TransX.X + Matrix2.TransY.X * objOriginalLine.TransformMatrix.TransX.Y + Matrix2.TransZ.X * objOriginalLine.TransformMatrix.TransX.Z + ( _
                   0 * objOriginalLine.Coordinate.X)
        ' Entry (X, c) of the new matrix is row X of the parent times column c of the old matrix,
        ' so new = parent × old. The 0 * Coordinate terms add nothing, because directions are not
        ' shifted by the parent's origin.
        Me.varDatMatrix.TransX.Y = Matrix2.TransX.Y * objOriginalLine.TransformMatrix.TransX.X + Matrix2.TransY.Y * objOriginalLine.TransformMatrix.TransX.Y + Matrix2.TransZ.Y * objOriginalLine.TransformMatrix.TransX.Z + ( _
                   0 * objOriginalLine.Coordinate.X)
        Me.varDatMatrix.TransX.Z = Matrix2.TransX.Z * objOriginalLine.TransformMatrix.TransX.X + Matrix2.TransY.Z * objOriginalLine.TransformMatrix.TransX.Y + Matrix2.TransZ.Z * objOriginalLine.TransformMatrix.TransX.Z + ( _
                   0 * objOriginalLine.Coordinate.X)
        ' Re-syncs LinePoint2 with the rewritten first row, matching what the TransformMatrix
        ' setter does. LinePoint3 and LinePoint4 are re-synced the same way below.
        Me.varDatLinePoint2 = Me.varDatMatrix.TransX

        '橫方向
        Me.varDatMatrix.TransY.X = Matrix2.TransX.X * objOriginalLine.TransformMatrix.TransY.X + Matrix2.TransY.X * objOriginalLine.TransformMatrix.TransY.Y + Matrix2.TransZ.X * objOriginalLine.TransformMatrix.TransY.Z + ( _
                   0 * objOriginalLine.Coordinate.Y)
        Me.varDatMatrix.TransY.Y = Matrix2.TransX.Y * objOriginalLine.TransformMatrix.TransY.X + Matrix2.TransY.Y * objOriginalLine.TransformMatrix.TransY.Y + Matrix2.TransZ.Y * objOriginalLine.TransformMatrix.TransY.Z + ( _
                   0 * objOriginalLine.Coordinate.Y)
        Me.varDatMatrix.TransY.Z = Matrix2.TransX.Z * objOriginalLine.TransformMatrix.TransY.X + Matrix2.TransY.Z * objOriginalLine.TransformMatrix.TransY.Y + Matrix2.TransZ.Z * objOriginalLine.TransformMatrix.TransY.Z + ( _
                   0 * objOriginalLine.Coordinate.Y)
        Me.varDatLinePoint3 = Me.varDatMatrix.TransY

        '深度
        Me.varDatMatrix.TransZ.X = Matrix2.TransX.X * objOriginalLine.TransformMatrix.TransZ.X + Matrix2.TransY.X * objOriginalLine.TransformMatrix.TransZ.Y + Matrix2.TransZ.X * objOriginalLine.TransformMatrix.TransZ.Z + ( _
                   0 * objOriginalLine.Coordinate.Z)
        Me.varDatMatrix.TransZ.Y = Matrix2.TransX.Y * objOriginalLine.TransformMatrix.TransZ.X + Matrix2.TransY.Y * objOriginalLine.TransformMatrix.TransZ.Y + Matrix2.TransZ.Y * objOriginalLine.TransformMatrix.TransZ.Z + ( _
                   0 * objOriginalLine.Coordinate.Z)
        Me.varDatMatrix.TransZ.Z = Matrix2.TransX.Z * objOriginalLine.TransformMatrix.TransZ.X + Matrix2.TransY.Z * objOriginalLine.TransformMatrix.TransZ.Y + Matrix2.TransZ.Z * objOriginalLine.TransformMatrix.TransZ.Z + ( _
                   0 * objOriginalLine.Coordinate.Z)
        ' After the last row is stored, the color is resolved. Code "16" takes the parent's
        ' LineColor, which may itself still be "16" if the parent has not been resolved yet.
        Me.varDatLinePoint4 = Me.varDatMatrix.TransZ

        '顏色繼承
        If Me.varDatLineColor = "16" Then Me.varDatLineColor = objOriginalLine.LineColor
    End Sub

    ''' <summary>
    ''' Always returns Subpart, regardless of varDatLineType.
    ''' </summary>
    Public ReadOnly Property LineType() As LDraw_DatLineType
        Get
            Return LDraw_DatLineType.Subpart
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
    Private varDatLinePoint3 As New cls_LDraw_Point
    Private varDatLinePoint4 As New cls_LDraw_Point
    Public Property LinePoint1() As cls_LDraw_Point
        Get
            Return varDatLinePoint1
        End Get
        Set(ByVal value As cls_LDraw_Point)
            varDatLinePoint1 = value
        End Set
    End Property
    ''' <summary>
    ''' Writing LinePoint2 also replaces the matrix's first row. LinePoint3 and LinePoint4 do the
    ''' same for the second and third rows.
    ''' </summary>
    Public Property LinePoint2() As cls_LDraw_Point
        Get
            Return varDatLinePoint2
        End Get
        Set(ByVal value As cls_LDraw_Point)
            varDatLinePoint2 = value
            varDatMatrix.TransX = varDatLinePoint2
        End Set
    End Property
    Public Property LinePoint3() As cls_LDraw_Point
        Get
            Return varDatLinePoint3
        End Get
        Set(ByVal value As cls_LDraw_Point)
            varDatLinePoint3 = value
            varDatMatrix.TransY = varDatLinePoint3
        End Set
    End Property
    Public Property LinePoint4() As cls_LDraw_Point
        Get
            Return varDatLinePoint4
        End Get
        Set(ByVal value As cls_LDraw_Point)
            varDatLinePoint4 = value
            varDatMatrix.TransZ = varDatLinePoint4
        End Set
    End Property

    Private varDatMatrix As New cls_LDraw_Matrix
    Private varDatLineFile As String

    Public Property Subfile() As String
        Get
            Return varDatLineFile
        End Get
        Set(ByVal value As String)
            varDatLineFile = value
        End Set
    End Property
    ''' <summary>
    ''' The name and color start as empty strings, so Equals can call ToUpper on this side without a
    ''' Nothing check, and Inline finds no "16" to inherit. BFC is left unset.
    ''' </summary>
    Public Sub New()
        varDatLineType = LDraw_DatLineType.Subpart
        varDatLineColor = ""
        varDatMatrix = New cls_LDraw_Matrix
        varDatLinePoint1 = New cls_LDraw_Point
        varDatLinePoint2 = New cls_LDraw_Point
        varDatLinePoint3 = New cls_LDraw_Point
        varDatLinePoint4 = New cls_LDraw_Point
        varDatLineFile = ""
        varDatLineNumber = 0
    End Sub
End Class
