''' <summary>
''' Mutable 3D point or vector with Double coordinates, all 0 until set. Each method returns a new
''' point and leaves Me unchanged.
''' </summary>
Public Class cls_LDraw_Point
#Region "Private Members"

    ''' <summary>
    ''' interner Wert für die X-Koordinate
    ''' </summary>
    Private varX As Double = 0.0

    ''' <summary>
    ''' interner Wert für die Y-Koordinate
    ''' </summary>
    Private varY As Double = 0.0

    ''' <summary>
    ''' interner Wert für die Z-Koordinate
    ''' </summary>
    Private varZ As Double = 0.0

#End Region

    ''' <summary>
    ''' gibt die X-Koordinate eines Punktes zurück oder setzt diese.
    ''' </summary>
    ''' <value>Double</value>
    ''' <returns>Double</returns>
    Public Property X As Double
        Get
            X = varX
        End Get
        Set(value As Double)
            varX = value
        End Set
    End Property

    ''' <summary>
    ''' gibt die Y-Koordinate eines Punktes zurück oder setzt diese.
    ''' </summary>
    ''' <value>Double</value>
    ''' <returns>Double</returns>
    Public Property Y As Double
        Get
            Y = varY
        End Get
        Set(value As Double)
            varY = value
        End Set
    End Property

    ''' <summary>
    ''' gibt die Z-Koordinate eines Punktes zurück oder setzt diese.
    ''' </summary>
    ''' <value>Double</value>
    ''' <returns>Double</returns>
    Public Property Z As Double
        Get
            Z = varZ
        End Get
        Set(value As Double)
            varZ = value
        End Set
    End Property


    ''' <summary>
    ''' erzeugt eine identische Kopie eines Punktes.
    ''' </summary>
    ''' <returns>cls_LDraw_Point</returns>
    Public Function Clone() As cls_LDraw_Point
        Dim objResult As New cls_LDraw_Point

        objResult.X = Me.varX
        objResult.Y = Me.varY
        objResult.Z = Me.varZ

        Clone = objResult
    End Function

    ''' <summary>
    ''' berechnet die Norm eines Punktes
    ''' </summary>
    Public Function Philo_NORM() As Double
        ' Length of the vector, the square root of its dot product with itself. For example, (3,
        ' 4, 0) gives 5.
        Philo_NORM = Math.Sqrt(ScalarProduct(Me))
    End Function

    ''' <summary>
    ''' vektorprodukt aus zwei Vektoren berechnen
    ''' </summary>
    ''' <param name="v2">muss vom gleichen Typ sein</param>
    ''' <returns>muss vom gleichen Typ sein</returns>
    Public Function CrossProduct(ByVal v2 As cls_LDraw_Point) As cls_LDraw_Point
        Dim objResult As New cls_LDraw_Point

        ' Computes Me × v2, so swapping the operands negates the result. For example, (1,0,0) ×
        ' (0,1,0) = (0,0,1).
        objResult.X = Me.Y * v2.Z - Me.Z * v2.Y
        objResult.Y = Me.Z * v2.X - Me.X * v2.Z
        objResult.Z = Me.X * v2.Y - Me.Y * v2.X

        CrossProduct = objResult
    End Function

    ''' <summary>
    ''' eine Punkt-Subtraktion von einem anderen Punkt ausführen
    ''' </summary>
    ''' <param name="v2">muss vom gleichen Typ sein</param>
    ''' <returns>Ergebnis ist vom gleichen Typ</returns>
    Public Function Subtraction(ByVal v2 As cls_LDraw_Point) As cls_LDraw_Point
        Dim objResult As New cls_LDraw_Point

        objResult.X = Me.X - v2.X
        objResult.Y = Me.Y - v2.Y
        objResult.Z = Me.Z - v2.Z

        Subtraction = objResult
    End Function

    ''' <summary>
    ''' Ist der Punkt Nullpunkt x=0,y=0,z=0 ?
    ''' </summary>
    Public Function IsAllZero() As Boolean
        ' Exact comparison with no tolerance, so a coordinate of 1E-12 already makes this False.
        If (Me.varX = 0 And Me.varY = 0 And Me.varZ = 0) Then
            IsAllZero = True
        Else
            IsAllZero = False
        End If
    End Function

    ''' <summary>
    ''' Punkt Skalarprodukt ausführen
    ''' </summary>
    Public Function ScalarProduct(ByVal v2 As cls_LDraw_Point) As Double
        Dim dblResult As Double

        dblResult = Me.X * v2.X + Me.Y * v2.Y + Me.Z * v2.Z

        ScalarProduct = dblResult
    End Function

    ''' <summary>
    ''' vergleicht Punktekoordinaten mit den Koordinaten eines bestehenden Punktes im Rahmen der Toleranz
    ''' </summary>
    ''' <param name="Tolerance">Double -- Standardwert ist 0</param>
    Public Function Equals(obj As cls_LDraw_Point, Optional Tolerance As Double = 0.0) As Boolean
        ' Bounds are inclusive, and a Tolerance of 0 means exact equality. A negative Tolerance
        ' empties every interval, so the result is always False. A Nothing obj throws when .X is
        ' read.
        With obj
            If (.X >= (varX - Tolerance) And .X <= (varX + Tolerance)) Then
                If (.Y >= (varY - Tolerance) And .Y <= (varY + Tolerance)) Then
                    If (.Z >= (varZ - Tolerance) And .Z <= (varZ + Tolerance)) Then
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
    ''' erzeugt einen String eines Punktes zum Schreiben in LDraw-Dateien.
    ''' Die Anzahl der Nachkommastellen ist höchstens intNachkomma, nachfolgende Nullen entfallen.
    ''' 0.5 -> 0.5
    ''' 1 -> 1
    ''' 0 -> 0
    ''' Ein Komma als Dezimaltrennzeichen wird durch einen Punkt ersetzt.
    ''' </summary>
    ''' <param name="boolCondensed">false = Standard; bei true entfällt die führende 0 bei Werten
    ''' ungleich 0 (0.5 -> .5), um Zeichen zu sparen</param>
    ''' <param name="intNachkomma">integer, maximale Nachkommastellen</param>
    ''' <remarks>in LDraw ist es egal, ob der Punkt steht oder nicht, auch ist es egal, ob eine Parameter
    ''' vom ganzzahligen Wert auf ein Komma-Wert verfügt oder nicht</remarks>
    Public Function GetStringPoint(Optional ByVal boolCondensed As Boolean = False, Optional intNachkomma As Integer = 6) As String
        Dim strResult As String
        Dim strFormatP As String
        Dim strFormatN As String
        Dim strReturn As String
        Dim strX As String
        Dim strY As String
        Dim strZ As String
        Try
            ' The "#." format drops the leading zero, so 0.5 gives ".5" and -0.5 gives "-.5". Zero
            ' never uses it, because "#." would turn 0 into an empty string and the output would
            ' lose a field.
            If boolCondensed = True Then
                ' Digits past intNachkomma are rounded away, and a trailing decimal point is
                ' dropped. With 3 digits, 1.23456 gives "1.235" and 2.0 gives "2". An intNachkomma
                ' of 0 or less leaves no decimals at all.
                strFormatP = "#." & Me.StringBuilder("#", intNachkomma)
            Else
                strFormatP = "0." & Me.StringBuilder("#", intNachkomma)
            End If
            strFormatN = "0." & Me.StringBuilder("#", intNachkomma)

            ' Negative and positive values share one format; only exactly 0 is treated separately.
            If varX < 0.0 Then
                strX = varX.ToString(strFormatP)
            ElseIf varX = 0.0 Then
                strX = varX.ToString(strFormatN)
            Else
                strX = varX.ToString(strFormatP)
            End If

            If varY < 0.0 Then
                strY = varY.ToString(strFormatP)
            ElseIf varY = 0.0 Then
                strY = varY.ToString(strFormatN)
            Else
                strY = varY.ToString(strFormatP)
            End If

            If varZ < 0.0 Then
                strZ = varZ.ToString(strFormatP)
            ElseIf varZ = 0.0 Then
                strZ = varZ.ToString(strFormatN)
            Else
                strZ = varZ.ToString(strFormatP)
            End If

            strReturn = strX & " " & strY & " " & strZ

            ' ToString uses the current culture, which may write a comma as the decimal separator.
            ' The formats contain no group separator, so every comma here is a decimal one.
            strResult = strReturn.Replace(",", ".")
        Catch ex As Exception
            ' On any error the user sees a message box and the caller gets an empty string instead
            ' of an exception.
            MessageBox.Show("Error in cls_LDraw_Point in GetStringPoint" & vbCrLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            strResult = ""
        End Try
        GetStringPoint = strResult
    End Function

    ''' <summary>
    ''' Es wird ermittelt, wie viele Nachkommastellen die drei Koordinaten höchstens besitzen,
    ''' und dieser Wert wird zurückgeliefert.
    ''' </summary>
    ''' <returns>Integer</returns>
    ''' <remarks>0.3 / 0.30 / 0.300 = 1 ; 0.0345 = 4</remarks>
    Public Function MaxNumberOfDigitsUsed() As Integer
        Dim lngMaxDigits As Integer
        lngMaxDigits = 0
        ' The value is formatted with up to 21 optional decimals, and a culture comma is turned
        ' into a point so IndexOf(".") finds the separator.
        Dim tmpStringX As String = varX.ToString("0.#####################").Replace(",", ".").Trim
        Dim tmpStringY As String = varY.ToString("0.#####################").Replace(",", ".").Trim
        Dim tmpStringZ As String = varZ.ToString("0.#####################").Replace(",", ".").Trim
        ' The decimal count is the characters after the point. For example, "0.0345" has length 6
        ' and its point at index 1, so 6 - 1 - 1 = 4. A whole number has no point; the one appended
        ' for the search stands at its end, so "100" counts 0.
        If lngMaxDigits < tmpStringX.Length - (tmpStringX & ".").IndexOf(".") Then lngMaxDigits = tmpStringX.Length - (tmpStringX & ".").IndexOf(".") - 1
        If lngMaxDigits < tmpStringY.Length - (tmpStringY & ".").IndexOf(".") Then lngMaxDigits = tmpStringY.Length - (tmpStringY & ".").IndexOf(".") - 1
        If lngMaxDigits < tmpStringZ.Length - (tmpStringZ & ".").IndexOf(".") Then lngMaxDigits = tmpStringZ.Length - (tmpStringZ & ".").IndexOf(".") - 1
        Return lngMaxDigits
    End Function

    ''' <summary>
    ''' setzt ein Zeichen intAnzahl-mal hintereinander zu einem String zusammen
    ''' </summary>
    ''' <param name="strZeichen">zu wiederholendes Zeichen</param>
    ''' <param name="intAnzahl">Anzahl der Wiederholungen</param>
    Private Function StringBuilder(strZeichen As String, intAnzahl As Integer) As String
        Dim objSTB As New System.Text.StringBuilder()
        Dim index As Integer
        ' When intAnzahl is 0 or negative, the loop does not run and the result is an empty
        ' string.
        For index = 1 To intAnzahl
            objSTB.Append(strZeichen)
        Next
        StringBuilder = objSTB.ToString
    End Function

    ''' <summary>
    ''' transformiert einen Punkt mit einer Matrix und verschiebt ihn um die angegebene Koordinate.
    ''' </summary>
    ''' <param name="coordinate">cls_LDraw_Point</param>
    ''' <param name="punkt">cls_LDraw_Point</param>
    ''' <param name="matrix">cls_LDraw_Matrix</param>
    ''' <returns>cls_LDraw_Point</returns>
    Public Function ShiftPoint(coordinate As cls_LDraw_Point, punkt As cls_LDraw_Point, matrix As cls_LDraw_Matrix) _
        As cls_LDraw_Point
        ' Me is not read here; the result depends only on the three arguments.
        Dim ReturnV As New cls_LDraw_Point

        ' Each component is the dot product of the point with TransX, TransY and TransZ in turn,
        ' plus the offset. For example, the identity matrix with coordinate (10,0,0) moves (1,2,3)
        ' to (11,2,3).
        ReturnV.X = (punkt.X * matrix.TransX.X) + (punkt.Y * matrix.TransX.Y) + (punkt.Z * matrix.TransX.Z) + coordinate.X
        ReturnV.Y = (punkt.X * matrix.TransY.X) + (punkt.Y * matrix.TransY.Y) + (punkt.Z * matrix.TransY.Z) + coordinate.Y
        ReturnV.Z = (punkt.X * matrix.TransZ.X) + (punkt.Y * matrix.TransZ.Y) + (punkt.Z * matrix.TransZ.Z) + coordinate.Z

        Return ReturnV
    End Function
End Class
