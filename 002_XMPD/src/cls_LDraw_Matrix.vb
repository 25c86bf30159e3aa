''' <summary>
''' A 3×3 matrix stored as three points. ToString writes TransX, TransY and TransZ in that order,
''' nine numbers in all.
''' </summary>
Public Class cls_LDraw_Matrix
    Private mvarobjPointMatrixX As New cls_LDraw_Point
    Private mvarobjPointMatrixY As New cls_LDraw_Point
    Private mvarobjPointMatrixZ As New cls_LDraw_Point

    ''' <summary>
    ''' erzeugt eine Matrix
    ''' </summary>
    Public Sub New()
        ' A new matrix is all zeros, not the identity, so IsMatrixAllZero is True for it.
        Me.mvarobjPointMatrixX = New cls_LDraw_Point
        Me.mvarobjPointMatrixY = New cls_LDraw_Point
        Me.mvarobjPointMatrixZ = New cls_LDraw_Point
    End Sub

    ''' <summary>
    ''' erzeugt eine exakte Kopie einer Matrix
    ''' </summary>
    ''' <returns>cls_LDraw_Matrix</returns>
    Public Function Clone() As cls_LDraw_Matrix
        Dim objReturn As New cls_LDraw_Matrix

        ' Clone copies each point, so changing the copy never affects this matrix.
        objReturn.mvarobjPointMatrixX = Me.mvarobjPointMatrixX.Clone
        objReturn.mvarobjPointMatrixY = Me.mvarobjPointMatrixY.Clone
        objReturn.mvarobjPointMatrixZ = Me.mvarobjPointMatrixZ.Clone

        Clone = objReturn
    End Function

    ''' <summary>
    ''' eine Einheitsmatrix als Kopie liefern
    ''' </summary>
    Public Function GetIdentityMatrix() As cls_LDraw_Matrix
        ' Does not read Me; it always returns a fresh identity matrix.
        Dim objMatrix As New cls_LDraw_Matrix

        With objMatrix
            .TransX.X = 1
            .TransX.Y = 0
            .TransX.Z = 0

            .TransY.X = 0
            .TransY.Y = 1
            .TransY.Z = 0

            .TransZ.X = 0
            .TransZ.Y = 0
            .TransZ.Z = 1
        End With

        GetIdentityMatrix = objMatrix.Clone
    End Function


    ''' <summary>
    ''' w, w1 and w2 read TransX; x, x1 and x2 read TransY; y, y1 and y2 read TransZ. Multiply and
    ''' IsScaleYOnly work on these aliases.
    ''' </summary>
    Private ReadOnly Property w() As Double
        Get
            w = Me.TransX.X
        End Get
    End Property
    Private ReadOnly Property w1() As Double
        Get
            w1 = Me.TransX.Y
        End Get
    End Property
    Private ReadOnly Property w2() As Double
        Get
            w2 = Me.TransX.Z
        End Get
    End Property


    Private ReadOnly Property x() As Double
        Get
            x = Me.TransY.X
        End Get
    End Property
    Private ReadOnly Property x1() As Double
        Get
            x1 = Me.TransY.Y
        End Get
    End Property
    Private ReadOnly Property x2() As Double
        Get
            x2 = Me.TransY.Z
        End Get
    End Property


    Private ReadOnly Property y() As Double
        Get
            y = Me.TransZ.X
        End Get
    End Property
    Private ReadOnly Property y1() As Double
        Get
            y1 = Me.TransZ.Y
        End Get
    End Property
    Private ReadOnly Property y2() As Double
        Get
            y2 = Me.TransZ.Z
        End Get
    End Property


    ''' <summary> gibt die erste Spalte der Matrix zurück oder setzt diese als Daten.</summary>
    ''' <value>cls_LDraw_Point</value>
    ''' <returns>cls_LDraw_Point</returns>
    Public Property TransX() As cls_LDraw_Point
        Get
            TransX = mvarobjPointMatrixX
        End Get

        Set(ByVal objPointMatrix As cls_LDraw_Point)
            ' Stores the given instance itself, so later changes to that point also change this
            ' matrix. The TransY and TransZ setters behave the same way.
            mvarobjPointMatrixX = objPointMatrix
        End Set
    End Property

    ''' <summary> gibt die zweite Spalte der Matrix zurück oder setzt diese als Daten.</summary>
    ''' <value>cls_LDraw_Point</value>
    ''' <returns>cls_LDraw_Point</returns>
    Public Property TransY() As cls_LDraw_Point
        Get
            TransY = mvarobjPointMatrixY
        End Get

        Set(ByVal objPointMatrix As cls_LDraw_Point)
            mvarobjPointMatrixY = objPointMatrix
        End Set
    End Property


    ''' <summary> gibt die dritte Spalte der Matrix zurück oder setzt diese als Daten.</summary>
    ''' <value>cls_LDraw_Point</value>
    ''' <returns>cls_LDraw_Point</returns>
    Public Property TransZ() As cls_LDraw_Point
        Get
            TransZ = mvarobjPointMatrixZ
        End Get
        Set(ByVal objPointMatrix As cls_LDraw_Point)
            mvarobjPointMatrixZ = objPointMatrix
        End Set
    End Property

    ''' <summary>
    ''' Ausgabe der Matrix als String
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim strResult As String

        strResult = Me.TransX.GetStringPoint()
        strResult = strResult & " " & Me.TransY.GetStringPoint()
        strResult = strResult & " " & Me.TransZ.GetStringPoint()

        ToString = strResult
    End Function

    ''' <summary>
    ''' Matrixmultiplikation mit zwei Matrizen
    ''' </summary>
    ''' <param name="m">cls_LDraw_Matrix</param>
    ''' <returns>cls_LDraw_Matrix</returns>
    ''' <remarks>eine Multiplikation einer Matrix mit einem Vector ist nicht durch Multiplikation durchführbar,
    ''' da die Naturgesetze der Addition und Multiplikation für Matrizen und Zeilenvektoren nicht identisch sind</remarks>
    Public Function Multiply(m As cls_LDraw_Matrix) As cls_LDraw_Matrix
        Dim objMatrix As New cls_LDraw_Matrix

        With objMatrix
            ' Entry (i, j) is TransI of Me combined with the j-th components of m. The order
            ' matters: A.Multiply(B) generally differs from B.Multiply(A), while the identity
            ' multiplied by m gives m.
            .TransX.X = Me.w * m.w + Me.w1 * m.x + Me.w2 * m.y
            .TransX.Y = Me.w * m.w1 + Me.w1 * m.x1 + Me.w2 * m.y1
            .TransX.Z = Me.w * m.w2 + Me.w1 * m.x2 + Me.w2 * m.y2

            .TransY.X = Me.x * m.w + Me.x1 * m.x + Me.x2 * m.y
            .TransY.Y = Me.x * m.w1 + Me.x1 * m.x1 + Me.x2 * m.y1
            .TransY.Z = Me.x * m.w2 + Me.x1 * m.x2 + Me.x2 * m.y2

            .TransZ.X = Me.y * m.w + Me.y1 * m.x + Me.y2 * m.y
            .TransZ.Y = Me.y * m.w1 + Me.y1 * m.x1 + Me.y2 * m.y1
            .TransZ.Z = Me.y * m.w2 + Me.y1 * m.x2 + Me.y2 * m.y2
        End With

        Multiply = objMatrix.Clone
    End Function

    ''' <summary>
    '''Check if Matrix is only scale along the y-Axis and keeps x-Axis as z-Axis and has no rotation
    ''' </summary>
    ''' <param name="Tolerance">only scaling 0.05% +/-</param>
    Public Function IsScaleYOnly(Optional Tolerance As Double = 0.0005) As Boolean
        Dim Scale_W As Double
        Dim Scale_X As Double
        Dim Scale_Y As Double

        ' Lengths of the X, Y and Z components taken across the three points. For example, a Z
        ' scale of 2 with the other axes unchanged gives Scale_Y = 2.
        Scale_W = System.Math.Sqrt(Me.w * Me.w + Me.x * Me.x + Me.y * Me.y)
        Scale_X = System.Math.Sqrt(Me.w1 * Me.w1 + Me.x1 * Me.x1 + Me.y1 * Me.y1)
        Scale_Y = System.Math.Sqrt(Me.w2 * Me.w2 + Me.x2 * Me.x2 + Me.y2 * Me.y2)

        ' Only Scale_W and Scale_Y must lie in 1 ± Tolerance, which is 0.9995 to 1.0005 by
        ' default. The other entries are not checked.
        If Scale_W <= (1.0 + Tolerance) And _
                        Scale_W >= (1.0 - Tolerance) And _
                        Scale_Y >= (1.0 - Tolerance) And _
                        Scale_Y <= (1.0 + Tolerance) Then
            IsScaleYOnly = True
        Else
            IsScaleYOnly = False
        End If

    End Function

    ''' <summary>
    '''transponieren einer Matrix
    ''' </summary>
    ''' <returns>cls_LDraw_Matrix</returns>
    Public Function GetTransposeMatrix() As cls_LDraw_Matrix
        Dim objMatrix As New cls_LDraw_Matrix

        With objMatrix
            ' Off-diagonal entries swap places and the diagonal stays. For a pure rotation the
            ' transpose is also its inverse.
            .TransX.X = Me.TransX.X
            .TransX.Y = Me.TransY.X
            .TransX.Z = Me.TransZ.X
            .TransY.X = Me.TransX.Y
            .TransY.Y = Me.TransY.Y
            .TransY.Z = Me.TransZ.Y
            .TransZ.X = Me.TransX.Z
            .TransZ.Y = Me.TransY.Z
            .TransZ.Z = Me.TransZ.Z
        End With

        GetTransposeMatrix = objMatrix.Clone
    End Function

    ''' <summary>
    ''' vergleicht eine Matrix mit einer bestehenden Matrix im Toleranzrahmen
    ''' </summary>
    ''' <param name="obj">cls_LDraw_Matrix</param>
    ''' <param name="Tolerance">Double</param>
    ''' <returns>Boolean</returns>
    Public Function Equals(obj As cls_LDraw_Matrix, Optional Tolerance As Double = 0.0) As Boolean
        With obj
            ' Compares obj's points against Me's. Because the tolerance interval is symmetric,
            ' swapping the two matrices gives the same result. A Nothing obj throws.
            If (.TransX.Equals(Me.mvarobjPointMatrixX, Tolerance)) Then
                If (.TransY.Equals(Me.mvarobjPointMatrixY, Tolerance)) Then
                    If (.TransZ.Equals(Me.mvarobjPointMatrixZ, Tolerance)) Then
                        Equals = True
                    Else
                        Equals = False
                    End If
                Else
                    Equals = False
                End If
            Else
                Equals = False
            End If
        End With
    End Function

    ''' <summary>
    ''' Implementation der Sarrus - Regel ohne Bedingung | Determinante *
    ''' </summary>
    ''' <returns>Double</returns>
    Public Function Determinante() As Double
        Dim Result As Double

        ' Sarrus rule. The identity gives 1 and a uniform scale of 2 gives 8. A negative value
        ' means the matrix mirrors, and 0 means it collapses space. Transposing does not change
        ' the value.
        Result = mvarobjPointMatrixX.X * mvarobjPointMatrixY.Y * mvarobjPointMatrixZ.Z _
               + mvarobjPointMatrixY.X * mvarobjPointMatrixZ.Y * mvarobjPointMatrixX.Z _
               + mvarobjPointMatrixZ.X * mvarobjPointMatrixX.Y * mvarobjPointMatrixY.Z _
               - mvarobjPointMatrixX.X * mvarobjPointMatrixZ.Y * mvarobjPointMatrixY.Z _
               - mvarobjPointMatrixY.X * mvarobjPointMatrixX.Y * mvarobjPointMatrixZ.Z _
               - mvarobjPointMatrixZ.X * mvarobjPointMatrixY.Y * mvarobjPointMatrixX.Z

        Determinante = Result
    End Function

    ''' <summary>
    ''' prüft, ob eine Komponente (X, Y oder Z) in allen drei Spalten 0 ist, und liefert entweder true oder false.
    ''' </summary>
    ''' <returns>Is Matrix all zero</returns>
    Public Function IsMatrixAllZero() As Boolean
        ' True as soon as any one component is 0 in all three points, not only for an all-zero
        ' matrix. Such a matrix always has a determinant of 0.
        If (Me.mvarobjPointMatrixX.X = 0 AndAlso Me.mvarobjPointMatrixY.X = 0 AndAlso Me.mvarobjPointMatrixZ.X = 0) Then
            Return True
        ElseIf (Me.mvarobjPointMatrixX.Y = 0 AndAlso Me.mvarobjPointMatrixY.Y = 0 AndAlso Me.mvarobjPointMatrixZ.Y = 0) Then
            Return True
        ElseIf (Me.mvarobjPointMatrixX.Z = 0 AndAlso Me.mvarobjPointMatrixY.Z = 0 AndAlso Me.mvarobjPointMatrixZ.Z = 0) Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
