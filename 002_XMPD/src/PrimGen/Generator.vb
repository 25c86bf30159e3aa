Namespace PrimGen

    ''' <summary>
    ''' Generates LDraw circular primitives. Vertex k of a circle of N divisions lies at k*360/N
    ''' degrees in the XZ plane, starting on +X toward +Z; unit values are rounded to 4 decimals
    ''' before a radius multiplies them. A CW file holds the CCW faces with their points reversed.
    ''' </summary>
    Public Class Generator

        Public Enum PrimitiveType
            Circle
            Ring
            Cone
            Torus
            Cylinder
            Disc
            DiscNegative
            Chord
        End Enum

        Public Enum Torustype
            Inner
            Outer
            Tube
        End Enum

        Public Enum Winding
            CW
            CCW
        End Enum

        ''' <summary>
        ''' Fractions of the official library, as GenerateName writes them. The edge lists also
        ''' serve discs, chords, rings and cones; tori come as quarter, half and full.
        ''' </summary>
        Private Const strEdge16 As String = " 1-16 1-8 3-16 1-4 5-16 3-8 7-16 2-4 9-16 5-8 11-16 3-4 13-16 7-8 4-4 "
        Private Const strEdge48 As String = " 1-48 1-24 1-16 1-12 5-48 1-8 7-48 1-6 3-16 5-24 11-48 1-4 7-24 5-16 1-3 3-8 19-48 5-12 7-16 11-24 2-4 5-8 2-3 3-4 4-4 "
        Private Const strCyli48 As String = " 1-48 1-24 1-16 1-12 5-48 1-8 7-48 1-6 3-16 5-24 11-48 1-4 7-24 5-16 1-3 3-8 5-12 7-16 11-24 2-4 5-8 2-3 3-4 7-8 4-4 "
        Private Const strTorus As String = " 1-4 2-4 4-4 "

        ''' <summary>
        ''' The tube of a torus is a circle of this many segments, whatever the divisions.
        ''' </summary>
        Private Const intTubeDivisions As Integer = 16

        Public Function Circle(ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal eWinding As Winding, ByVal strUserName As String, ByVal strRealName As String) As cls_LDraw_DATFile2
            Dim objFile As cls_LDraw_DATFile2 = NewFile(PrimitiveType.Circle, intDivisions, intSegments, 1, 1, 1, Torustype.Inner, eWinding, strUserName, strRealName)
            Dim k As Integer

            For k = 0 To intSegments - 1
                AddLine(objFile, LDraw_DatLineType.Line, "24", eWinding, P(intDivisions, k, 1, 0), P(intDivisions, k + 1, 1, 0))
            Next
            Return objFile
        End Function

        ''' <summary>
        ''' A flat ring at y=0 from radius dblSize out to dblSize + dblWidth.
        ''' </summary>
        Public Function Ring(ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal dblSize As Double, ByVal eWinding As Winding, ByVal strUserName As String, ByVal strRealName As String, ByVal dblWidth As Double) As cls_LDraw_DATFile2
            Dim objFile As cls_LDraw_DATFile2 = NewFile(PrimitiveType.Ring, intDivisions, intSegments, dblSize, dblWidth, 1, Torustype.Inner, eWinding, strUserName, strRealName)
            Dim k As Integer

            For k = 0 To intSegments - 1
                AddLine(objFile, LDraw_DatLineType.Quad, "16", eWinding, P(intDivisions, k, dblSize + dblWidth, 0), P(intDivisions, k + 1, dblSize + dblWidth, 0), P(intDivisions, k + 1, dblSize, 0), P(intDivisions, k, dblSize, 0))
            Next
            Return objFile
        End Function

        ''' <summary>
        ''' A cone from radius dblSize + dblWidth at y=0 up to radius dblSize at y=1.
        ''' </summary>
        Public Function Cone(ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal dblSize As Double, ByVal eWinding As Winding, ByVal strUserName As String, ByVal strRealName As String, ByVal dblWidth As Double) As cls_LDraw_DATFile2
            Dim objFile As cls_LDraw_DATFile2 = NewFile(PrimitiveType.Cone, intDivisions, intSegments, dblSize, dblWidth, 1, Torustype.Inner, eWinding, strUserName, strRealName)
            Dim k As Integer

            For k = 0 To intSegments - 1
                AddLine(objFile, LDraw_DatLineType.Quad, "16", eWinding, P(intDivisions, k, dblSize, 1), P(intDivisions, k + 1, dblSize, 1), P(intDivisions, k + 1, dblSize + dblWidth, 0), P(intDivisions, k, dblSize + dblWidth, 0))
            Next
            AddWallConditionalLines(objFile, intDivisions, intSegments, dblSize + dblWidth, dblSize)
            Return objFile
        End Function

        ''' <summary>
        ''' A torus of major radius 1 and tube radius intMinor / intMajor. Tube angle 0 is the
        ''' point nearest the axis and 90 degrees the lowest point (+Y): Inner draws 0 to 90,
        ''' Outer 90 to 180, Tube the whole cross-section.
        ''' </summary>
        Public Function Torus(ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal eTorusType As Torustype, ByVal intMajor As Integer, ByVal intMinor As Integer, ByVal eWinding As Winding, ByVal strUserName As String, ByVal strRealName As String, ByVal objToolStripProgressBar As ToolStripProgressBar) As cls_LDraw_DATFile2
            Dim objFile As cls_LDraw_DATFile2 = NewFile(PrimitiveType.Torus, intDivisions, intSegments, intMinor / intMajor, intMinor, intMajor, eTorusType, eWinding, strUserName, strRealName)
            Dim dblRatio As Double = intMinor / intMajor
            Dim intFirst, intLast, intLastEdge, intLastRing, k, i As Integer

            Select Case eTorusType
                Case Torustype.Inner
                    intFirst = 0
                    intLast = intTubeDivisions \ 4
                Case Torustype.Outer
                    intFirst = intTubeDivisions \ 4
                    intLast = intTubeDivisions \ 2
                Case Else
                    intFirst = 0
                    intLast = intTubeDivisions
            End Select
            ' A closed circle has no last edge of its own: it is the first one again.
            intLastEdge = intSegments
            If intSegments = intDivisions Then intLastEdge = intSegments - 1
            intLastRing = intLast
            If eTorusType = Torustype.Tube Then intLastRing = intLast - 1

            For k = 0 To intSegments - 1
                For i = intFirst To intLast - 1
                    AddLine(objFile, LDraw_DatLineType.Quad, "16", eWinding, T(intDivisions, k, i, dblRatio), T(intDivisions, k + 1, i, dblRatio), T(intDivisions, k + 1, i + 1, dblRatio), T(intDivisions, k, i + 1, dblRatio))
                Next
            Next
            ' Conditional lines on the edges across the tube, then on the edges around the axis;
            ' the control points are the neighbouring vertices, also beyond the part drawn.
            For k = 0 To intLastEdge
                For i = intFirst To intLast - 1
                    AddLine(objFile, LDraw_DatLineType.OptLine, "24", eWinding, T(intDivisions, k, i, dblRatio), T(intDivisions, k, i + 1, dblRatio), T(intDivisions, k - 1, i, dblRatio), T(intDivisions, k + 1, i, dblRatio))
                Next
            Next
            For k = 0 To intSegments - 1
                For i = intFirst To intLastRing
                    AddLine(objFile, LDraw_DatLineType.OptLine, "24", eWinding, T(intDivisions, k, i, dblRatio), T(intDivisions, k + 1, i, dblRatio), T(intDivisions, k, i - 1, dblRatio), T(intDivisions, k, i + 1, dblRatio))
                Next
            Next
            Return objFile
        End Function

        ''' <summary>
        ''' The outward wall of radius 1 from y=0 down to y=1.
        ''' </summary>
        Public Function Cylinder(ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal eWinding As Winding, ByVal strUserName As String, ByVal strRealName As String) As cls_LDraw_DATFile2
            Dim objFile As cls_LDraw_DATFile2 = NewFile(PrimitiveType.Cylinder, intDivisions, intSegments, 1, 1, 1, Torustype.Inner, eWinding, strUserName, strRealName)
            Dim k As Integer

            For k = 0 To intSegments - 1
                AddLine(objFile, LDraw_DatLineType.Quad, "16", eWinding, P(intDivisions, k, 1, 1), P(intDivisions, k + 1, 1, 1), P(intDivisions, k + 1, 1, 0), P(intDivisions, k, 1, 0))
            Next
            AddWallConditionalLines(objFile, intDivisions, intSegments, 1, 1)
            Return objFile
        End Function

        Public Function Disc(ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal eWinding As Winding, ByVal strUserName As String, ByVal strRealName As String) As cls_LDraw_DATFile2
            Dim objFile As cls_LDraw_DATFile2 = NewFile(PrimitiveType.Disc, intDivisions, intSegments, 1, 1, 1, Torustype.Inner, eWinding, strUserName, strRealName)
            Dim k As Integer

            For k = 0 To intSegments - 1
                AddLine(objFile, LDraw_DatLineType.Triangle, "16", eWinding, New cls_LDraw_Point, P(intDivisions, k, 1, 0), P(intDivisions, k + 1, 1, 0))
            Next
            Return objFile
        End Function

        ''' <summary>
        ''' Fills between the arc and the square [-1,1]x[-1,1]: each segment with the square's
        ''' corner of the quadrant that holds its middle, and where that corner changes, the
        ''' corners passed with the segments' shared vertex.
        ''' </summary>
        Public Function DiscNegative(ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal eWinding As Winding, ByVal strUserName As String, ByVal strRealName As String) As cls_LDraw_DATFile2
            Dim objFile As cls_LDraw_DATFile2 = NewFile(PrimitiveType.DiscNegative, intDivisions, intSegments, 1, 1, 1, Torustype.Inner, eWinding, strUserName, strRealName)
            Dim k, q As Integer
            Dim intQuadrant As Integer = 0
            Dim intLastQuadrant As Integer = 0

            For k = 0 To intSegments - 1
                intQuadrant = ((2 * k + 1) * 2) \ intDivisions
                For q = intLastQuadrant To intQuadrant - 1
                    ' A vertex on the square's side between the two corners would give no area.
                    If k * 4 <> intDivisions * (q + 1) Then
                        AddLine(objFile, LDraw_DatLineType.Triangle, "16", eWinding, P(intDivisions, k, 1, 0), Corner(q), Corner(q + 1))
                    End If
                Next
                AddLine(objFile, LDraw_DatLineType.Triangle, "16", eWinding, P(intDivisions, k + 1, 1, 0), P(intDivisions, k, 1, 0), Corner(intQuadrant))
                intLastQuadrant = intQuadrant
            Next
            Return objFile
        End Function

        ''' <summary>
        ''' Fills between the arc and the chord from vertex 0 to vertex intSegments with a fan
        ''' from vertex 0.
        ''' </summary>
        Public Function Chord(ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal eWinding As Winding, ByVal strUserName As String, ByVal strRealName As String) As cls_LDraw_DATFile2
            Dim objFile As cls_LDraw_DATFile2 = NewFile(PrimitiveType.Chord, intDivisions, intSegments, 1, 1, 1, Torustype.Inner, eWinding, strUserName, strRealName)
            Dim k As Integer

            ' In a full circle the last vertex is vertex 0 again, which would close an empty
            ' triangle.
            For k = 1 To Math.Min(intSegments, intDivisions - 1) - 1
                AddLine(objFile, LDraw_DatLineType.Triangle, "16", eWinding, P(intDivisions, 0, 1, 0), P(intDivisions, k, 1, 0), P(intDivisions, k + 1, 1, 0))
            Next
            Return objFile
        End Function

        ''' <summary>
        ''' True for what the official library holds: 16 or 48 divisions, a fraction it has for
        ''' that kind, CCW, whole radii from 1 and width 1 for rings and cones, quarter, half or
        ''' full tori.
        ''' </summary>
        Public Function IsOfficialRules(ByVal ePrimitiveType As PrimitiveType, ByVal dblSize As Double, ByVal dblDivisions As Double, ByVal dblSegments As Double, ByVal eTorusType As Torustype, ByVal dblMajor As Double, ByVal dblMinor As Double, ByVal eWinding As Winding) As Boolean
            Dim strFractions As String

            If eWinding <> Winding.CCW Then Return False
            Select Case dblDivisions
                Case 16
                    strFractions = strEdge16
                Case 48
                    strFractions = strEdge48
                    If ePrimitiveType = PrimitiveType.Cylinder Then strFractions = strCyli48
                Case Else
                    Return False
            End Select
            If ePrimitiveType = PrimitiveType.Torus Then strFractions = strTorus
            If Not strFractions.Contains(" " & FractionName(CInt(dblSegments), CInt(dblDivisions)) & " ") Then Return False

            Select Case ePrimitiveType
                Case PrimitiveType.Ring, PrimitiveType.Cone
                    Return dblSize >= 1 And dblSize = Math.Floor(dblSize) And dblMinor = 1
            End Select
            Return True
        End Function

        ''' <summary>
        ''' The library's file name, with 48\ or 8\ before hi-res and lo-res names: n-dedge.dat,
        ''' n-dringR.dat, or for tori tDDxRRRR.dat with the sweep 1/DD, x = i, o or q and RRRR =
        ''' 10000 * dblMinor / dblMajor; from a ratio of 1 on, r replaces t and RRRR is 1000 times
        ''' the ratio.
        ''' </summary>
        Public Function GenerateName(ByVal ePrimitiveType As PrimitiveType, ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal dblSize As Double, ByVal dblMinor As Double, ByVal dblMajor As Double, ByVal eTorusType As Torustype) As String
            Dim strFolder As String = ""
            Dim strSize As String = dblSize.ToString("0.####", Globalization.CultureInfo.InvariantCulture)
            Dim intGcd As Integer = Gcd(intSegments, intDivisions)
            Dim dblRatio As Double

            Select Case intDivisions
                Case 48 : strFolder = "48\"
                Case 8 : strFolder = "8\"
            End Select

            Select Case ePrimitiveType
                Case PrimitiveType.Circle : Return strFolder & FractionName(intSegments, intDivisions) & "edge.dat"
                Case PrimitiveType.Cylinder : Return strFolder & FractionName(intSegments, intDivisions) & "cyli.dat"
                Case PrimitiveType.Disc : Return strFolder & FractionName(intSegments, intDivisions) & "disc.dat"
                Case PrimitiveType.DiscNegative : Return strFolder & FractionName(intSegments, intDivisions) & "ndis.dat"
                Case PrimitiveType.Chord : Return strFolder & FractionName(intSegments, intDivisions) & "chrd.dat"
                Case PrimitiveType.Ring : Return strFolder & FractionName(intSegments, intDivisions) & "ring" & strSize & ".dat"
                Case PrimitiveType.Cone : Return strFolder & FractionName(intSegments, intDivisions) & "con" & strSize & ".dat"
            End Select

            Dim strName As String = "t"
            ' A sweep that is not 1/DD of a turn keeps its reduced fraction.
            If intGcd = intSegments Then
                strName = strName & (intDivisions \ intGcd).ToString("00")
            Else
                strName = strName & (intSegments \ intGcd) & "-" & (intDivisions \ intGcd)
            End If
            Select Case eTorusType
                Case Torustype.Inner : strName = strName & "i"
                Case Torustype.Outer : strName = strName & "o"
                Case Torustype.Tube : strName = strName & "q"
            End Select
            dblRatio = dblMinor / dblMajor
            If dblRatio < 1 Then
                strName = strName & CInt(Math.Round(dblRatio * 10000)).ToString("0000")
            Else
                strName = "r" & strName.Substring(1) & CInt(Math.Round(dblRatio * 1000)).ToString("0000")
            End If
            Return strFolder & strName & ".dat"
        End Function

        ''' <summary>
        ''' A file with the header: description, name, author, type and BFC, each group followed by
        ''' a blank line.
        ''' </summary>
        Private Function NewFile(ByVal ePrimitiveType As PrimitiveType, ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal dblSize As Double, ByVal dblMinor As Double, ByVal dblMajor As Double, ByVal eTorusType As Torustype, ByVal eWinding As Winding, ByVal strUserName As String, ByVal strRealName As String) As cls_LDraw_DATFile2
            Dim objFile As New cls_LDraw_DATFile2
            Dim objInvariant As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Dim strFraction As String = (intSegments / intDivisions).ToString("0.0####", objInvariant)
            Dim strDescription As String = ""
            Dim strType As String = "Primitive"

            Select Case ePrimitiveType
                Case PrimitiveType.Circle : strDescription = "Circle " & strFraction
                Case PrimitiveType.Cylinder : strDescription = "Cylinder " & strFraction
                Case PrimitiveType.Disc : strDescription = "Disc " & strFraction
                Case PrimitiveType.DiscNegative : strDescription = "Disc Negative " & strFraction
                Case PrimitiveType.Chord : strDescription = "Chord " & strFraction
                Case PrimitiveType.Ring : strDescription = "Ring " & dblSize.ToString("0.####", objInvariant).PadLeft(2) & " x " & strFraction
                Case PrimitiveType.Cone : strDescription = "Cone " & dblSize.ToString("0.####", objInvariant).PadLeft(2) & " x " & strFraction
                Case PrimitiveType.Torus
                    Select Case eTorusType
                        Case Torustype.Inner : strDescription = "Torus Inside "
                        Case Torustype.Outer : strDescription = "Torus Outside "
                        Case Torustype.Tube : strDescription = "Torus Tube "
                    End Select
                    strDescription = strDescription & " 1 x " & (dblMinor / dblMajor).ToString("0.0000", objInvariant) & " x " & (intSegments / intDivisions).ToString("0.####", objInvariant)
            End Select
            Select Case intDivisions
                Case 48
                    strDescription = "Hi-Res " & strDescription
                    strType = "48_Primitive"
                Case 8
                    strType = "8_Primitive"
            End Select

            objFile.FileDescription = strDescription
            objFile.NameEntry = GenerateName(ePrimitiveType, intDivisions, intSegments, dblSize, dblMinor, dblMajor, eTorusType)
            objFile.Author = Trim(strRealName)
            If Trim(strUserName) <> "" Then objFile.Author = Trim(objFile.Author & " [" & Trim(strUserName) & "]")
            objFile.BFC = eWinding.ToString

            AddComment(objFile, "0 " & objFile.FileDescription)
            AddComment(objFile, "0 Name: " & objFile.NameEntry)
            AddComment(objFile, RTrim("0 Author: " & objFile.Author))
            AddComment(objFile, "0 !LDRAW_ORG " & strType)
            AddComment(objFile, "")
            AddComment(objFile, "0 BFC CERTIFY " & objFile.BFC)
            AddComment(objFile, "")
            Return objFile
        End Function

        Private Sub AddComment(ByVal objFile As cls_LDraw_DATFile2, ByVal strContent As String)
            Dim objLine As New cls_LDraw_Line

            objLine.LineType = LDraw_DatLineType.Comment
            objLine.Content = strContent
            objFile.Lines.Add(objLine)
        End Sub

        ''' <summary>
        ''' Adds a line of type 2 to 5; under CW the points of triangles and quads are reversed.
        ''' </summary>
        Private Sub AddLine(ByVal objFile As cls_LDraw_DATFile2, ByVal eLineType As LDraw_DatLineType, ByVal strColor As String, ByVal eWinding As Winding, ByVal ParamArray objPoints() As cls_LDraw_Point)
            Dim objLine As New cls_LDraw_Line

            If eWinding = Winding.CW And (eLineType = LDraw_DatLineType.Triangle Or eLineType = LDraw_DatLineType.Quad) Then Array.Reverse(objPoints)
            objLine.LineType = eLineType
            objLine.LineColor = strColor
            objLine.LinePoint1 = objPoints(0)
            objLine.LinePoint2 = objPoints(1)
            If objPoints.Length > 2 Then objLine.LinePoint3 = objPoints(2)
            If objPoints.Length > 3 Then objLine.LinePoint4 = objPoints(3)
            objFile.Lines.Add(objLine)
        End Sub

        ''' <summary>
        ''' Vertex k of a circle of dblRadius at height dblY; k may lie outside 0 to intDivisions.
        ''' </summary>
        Private Function P(ByVal intDivisions As Integer, ByVal k As Integer, ByVal dblRadius As Double, ByVal dblY As Double) As cls_LDraw_Point
            Dim objPoint As New cls_LDraw_Point
            Dim dblAngle As Double = 2 * Math.PI * k / intDivisions

            objPoint.X = Clean(dblRadius * Math.Round(Math.Cos(dblAngle), 4))
            objPoint.Y = Clean(dblY)
            objPoint.Z = Clean(dblRadius * Math.Round(Math.Sin(dblAngle), 4))
            Return objPoint
        End Function

        ''' <summary>
        ''' Point i of the tube circle at vertex k of a torus with tube radius dblRatio.
        ''' </summary>
        Private Function T(ByVal intDivisions As Integer, ByVal k As Integer, ByVal i As Integer, ByVal dblRatio As Double) As cls_LDraw_Point
            Dim dblAngle As Double = 2 * Math.PI * i / intTubeDivisions

            Return P(intDivisions, k, 1 - dblRatio * Math.Cos(dblAngle), dblRatio * Math.Sin(dblAngle))
        End Function

        ''' <summary>
        ''' Corner of the square [-1,1]x[-1,1] in quadrant q, counted from +X toward +Z.
        ''' </summary>
        Private Function Corner(ByVal q As Integer) As cls_LDraw_Point
            Dim objPoint As New cls_LDraw_Point

            objPoint.X = If(q Mod 4 = 0 Or q Mod 4 = 3, 1, -1)
            objPoint.Z = If(q Mod 4 < 2, 1, -1)
            Return objPoint
        End Function

        ''' <summary>
        ''' Conditional lines on the vertical edges of a wall from dblBottom at y=0 to dblTop at y=1.
        ''' At the open ends of a part circle the outer control point lies on the tangent.
        ''' </summary>
        Private Sub AddWallConditionalLines(ByVal objFile As cls_LDraw_DATFile2, ByVal intDivisions As Integer, ByVal intSegments As Integer, ByVal dblBottom As Double, ByVal dblTop As Double)
            Dim j As Integer
            Dim intLast As Integer = intSegments
            Dim objBase, objControl1, objControl2 As cls_LDraw_Point

            If intSegments = intDivisions Then intLast = intSegments - 1
            For j = 0 To intLast
                objBase = P(intDivisions, j, dblBottom, 0)
                objControl1 = P(intDivisions, j - 1, dblBottom, 0)
                objControl2 = P(intDivisions, j + 1, dblBottom, 0)
                If intSegments < intDivisions And j = 0 Then
                    objControl1.X = Clean(objBase.X + objBase.Z)
                    objControl1.Z = Clean(objBase.Z - objBase.X)
                End If
                If intSegments < intDivisions And j = intSegments Then
                    objControl2.X = Clean(objBase.X - objBase.Z)
                    objControl2.Z = Clean(objBase.Z + objBase.X)
                End If
                AddLine(objFile, LDraw_DatLineType.OptLine, "24", Winding.CCW, objBase, P(intDivisions, j, dblTop, 1), objControl1, objControl2)
            Next
        End Sub

        ''' <summary>
        ''' The reduced fraction intSegments/intDivisions as the library names it: 1/2 is 2-4 and
        ''' a full circle 4-4.
        ''' </summary>
        Private Function FractionName(ByVal intSegments As Integer, ByVal intDivisions As Integer) As String
            Dim intGcd As Integer = Gcd(intSegments, intDivisions)

            If intSegments = intDivisions Then Return "4-4"
            If intDivisions \ intGcd = 2 Then Return "2-4"
            Return (intSegments \ intGcd) & "-" & (intDivisions \ intGcd)
        End Function

        Private Function Gcd(ByVal a As Integer, ByVal b As Integer) As Integer
            Do While b <> 0
                Dim intRest As Integer = a Mod b
                a = b
                b = intRest
            Loop
            Return a
        End Function

        ''' <summary>
        ''' Rounds to 4 decimals and turns -0 into 0.
        ''' </summary>
        Private Function Clean(ByVal dblValue As Double) As Double
            dblValue = Math.Round(dblValue, 4)
            If dblValue = 0 Then dblValue = 0
            Return dblValue
        End Function

    End Class

End Namespace
