''' <summary>
''' Orders colours by the digit count of ColorCode, then by its value. Nothing sorts before every
''' colour.
''' </summary>
Public Class cls_LDraw_Color_ColorCodeComparer
    Implements IComparer(Of cls_LDraw_Color)

    Public Function Compare(x As cls_LDraw_Color, y As cls_LDraw_Color) As Integer Implements System.Collections.Generic.IComparer(Of cls_LDraw_Color).Compare
        If (x Is Nothing) Then
            If (y Is Nothing) Then
                'Beide Werte sind null / gleich -> 0 zurückgeben
                Return 0
            Else
                'X ist null und y ist nicht null / y ist größer -> negativen Wert zurückgeben
                Return -1
            End If
        Else
            If (y Is Nothing) Then
                'X ist nicht null, y ist null / x ist größer -> positiven Wert zurückgeben
                Return 1
            End If
        End If

        Dim retval As Integer

        'Beide Werte sind nicht null, zuerst die Anzahl der Stellen vergleichen
        retval = x.ColorCode.ToString.Length.CompareTo(y.ColorCode.ToString.Length)
        If (Not retval = 0) Then
            Return retval
        End If
        'Gleiche Stellenanzahl, den Wert selbst vergleichen
        Return x.ColorCode.CompareTo(y.ColorCode)
    End Function
End Class
