''' <summary>
''' Drives the primitive generator window through its controls and checks the LDraw text it
''' previews, saves and hands to a viewer, then calls the generator directly to check names,
''' standard-rules flags and geometry. Window tests create and show the form through OpenWindow so
''' Load has run, change combo boxes and numeric boxes, and read the result box line by line. Modal
''' dialogs are answered by a timer that WithDialog starts, which keeps ticking inside the dialog's
''' message loop while the click that opened it waits. Generator tests build a file with
''' BuildTextFile, split it on CRLF and compare header lines, line types and coordinates, and the
''' torus and negative-disc tests check winding by cross products of the vertices.
''' </summary>
Public Class PrimGenTests

    ''' <summary>
    ''' The window as its start opens it: created and shown, so Load has run.
    ''' </summary>
    Private Function OpenWindow() As XMPD.PrimGen.MainWindow
        Dim frm As New XMPD.PrimGen.MainWindow
        frm.Show()
        ' Processing pending messages lets events queued by Load and Show run before the test
        ' reads controls.
        Application.DoEvents()
        Return frm
    End Function

    Private Function PreviewLine(ByVal frm As XMPD.PrimGen.MainWindow, ByVal strStart As String) As String
        ' Nothing when no line starts with the prefix, so Assert.NotNull checks that such a line
        ' exists.
        Return frm.txResult.Lines.FirstOrDefault(Function(s) s.StartsWith(strStart))
    End Function

    ''' <summary>
    ''' Runs objAction while a timer calls objOnTick with each open form of the given type, as a
    ''' user would answer a modal dialog.
    ''' </summary>
    Private Sub WithDialog(ByVal strFormType As String, ByVal objOnTick As Action(Of Form), ByVal objAction As Action)
        Dim tmr As New Timer With {.Interval = 100}
        ' The handler runs on the UI thread inside the modal dialog's message loop, so it can
        ' press buttons while objAction is blocked.
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                     ' Matched by a substring of the full type name; the handler
                                     ' is called on every tick while a matching form stays open,
                                     ' so it should close that form.
                                     If f.GetType.FullName.Contains(strFormType) Then objOnTick(f)
                                 Next
                             End Sub
        tmr.Start()
        Try
            objAction()
        Finally
            tmr.Stop()
            tmr.Dispose()
        End Try
    End Sub

    Private Function Temp(ByVal strName As String) As String
        ' A unique directory for each call; the test that made it deletes it.
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "PrimGenTests_" & strName & "_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        Return strDir
    End Function

    <Fact>
    Public Sub EachTypeGeneratesIntoThePreviewFor16And48AndCustomDivisions()
        ' Indexed by the position in the type combo; index 3 has no fraction kind because its name
        ' follows the torus pattern.
        Dim strKinds() As String = {"edge", "ring1", "con1", "", "cyli", "disc", "ndis", "chrd"}
        ' Start of a body line expected for each type: edges are type 2 with colour 24, the others
        ' quads (4) or triangles (3) with colour 16.
        Dim strGeometry() As String = {"2 24 ", "4 16 ", "4 16 ", "4 16 ", "4 16 ", "3 16 ", "3 16 ", "3 16 "}
        Using frm = OpenWindow()
            For intType = 0 To 7
                frm.cboxPrimitiveType.SelectedIndex = intType
                frm.cboxDivisions.SelectedIndex = 0
                ' With 16 divisions and preset 0, the torus is named t04i5000 and every other type
                ' 1-4 followed by its kind.
                Dim strKind As String = If(intType = 3, "t04i5000", "1-4" & strKinds(intType))
                For intPreset = 0 To 3
                    frm.cboxSegments.SelectedIndex = intPreset
                    ' Presets 0 to 3 give 4, 8, 12 and 16 segments of 16, e.g. preset 2 gives 4·3
                    ' = 12.
                    Assert.Equal(4 * (intPreset + 1), CInt(frm.NumericUpDownSegments.Value))
                Next
                frm.cboxSegments.SelectedIndex = 0
                Assert.Equal("0 Name: " & strKind & ".dat", PreviewLine(frm, "0 Name:"))
                Assert.NotNull(PreviewLine(frm, strGeometry(intType)))

                ' 16 divisions at 1-4, then 48 keeps the preset: 12 segments.
                frm.cboxDivisions.SelectedIndex = 1
                Assert.Equal(12, CInt(frm.NumericUpDownSegments.Value))
                Assert.Equal(0, frm.cboxSegments.SelectedIndex)
                ' The 48-division name lives in the 48 subfolder, and its description starts with
                ' "Hi-Res".
                Assert.Equal("0 Name: 48\" & strKind & ".dat", PreviewLine(frm, "0 Name:"))
                Assert.StartsWith("0 Hi-Res ", frm.txResult.Lines(0))

                ' 20 is neither 16 nor 48, so the divisions combo moves to its third entry, index
                ' 2.
                frm.NumericUpDownDivisions.Value = 20
                Assert.Equal(2, frm.cboxDivisions.SelectedIndex)
                frm.cboxSegments.SelectedIndex = 1
                ' Preset 1 stands for half a circle: 20 · 2/4 = 10 segments.
                Assert.Equal(10, CInt(frm.NumericUpDownSegments.Value))
                ' A segment count that no preset gives selects index 4 of the segments combo.
                frm.NumericUpDownSegments.Value = 7
                Assert.Equal(4, frm.cboxSegments.SelectedIndex)
                ' A fraction that does not reduce keeps its numbers: 7 of 20 gives 7-20, and the
                ' torus t7-20i5000.
                Assert.Equal(If(intType = 3, "0 Name: t7-20i5000.dat", "0 Name: 7-20" & strKinds(intType) & ".dat"), PreviewLine(frm, "0 Name:"))
                Assert.NotNull(PreviewLine(frm, strGeometry(intType)))
            Next
            frm.cboxDivisions.SelectedIndex = 0
            ' BFC index 0 writes CERTIFY CW, which the status bar marks as non-standard; index 1
            ' is standard.
            frm.cboxBFC.SelectedIndex = 0
            Assert.Equal("0 BFC CERTIFY CW", PreviewLine(frm, "0 BFC"))
            Assert.Equal("NON-STANDARD", frm.ToolStripStatusLabelOFFICIAL.Text)
            frm.cboxBFC.SelectedIndex = 1
            Assert.Equal("STANDARD", frm.ToolStripStatusLabelOFFICIAL.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsWritesThePreviewUnderTheStandardNameInTheLastFolder()
        Dim strDir As String = Temp("save")
        Using frm = OpenWindow()
            frm.strLastLowResPath = strDir
            ' Index 5 is the disc, so with the default 4 of 16 segments the standard name is
            ' 1-4disc.dat.
            frm.cboxPrimitiveType.SelectedIndex = 5
            ' The dialog opens in strDir with the standard name; the user presses Save.
            WithDialog("DialogForm", Sub(f)
                                         For Each c As Control In f.Controls
                                             If TypeOf c Is Button AndAlso c.Text = "Save" Then CType(c, Button).PerformClick()
                                         Next
                                     End Sub, Sub() frm.btnSaveAs.PerformClick())
            ' The saved file holds exactly the preview text.
            Assert.Equal(frm.txResult.Text, File.ReadAllText(Path.Combine(strDir, "1-4disc.dat")))
            ' The last folder stays the one the file was saved in.
            Assert.Equal(strDir, frm.strLastLowResPath)
        End Using
        Directory.Delete(strDir, True)
    End Sub

    <Fact>
    Public Sub ViewStartsTheViewerWithTheTempFileAndSaysSoWithoutOne()
        Dim strDir As String = Temp("view")
        Dim strViewer As String = Path.Combine(strDir, "viewer.sh")
        Dim strCopy As String = Path.Combine(strDir, "seen.dat")
        ' A shell script used as viewer copies the file it is given to seen.dat, so the test can
        ' read what View passed.
        File.WriteAllText(strViewer, "#!/bin/sh" & vbLf & "cp ""$1"" """ & strCopy & """" & vbLf)
        ' chmod makes the script executable so it can be started as a program.
        Process.Start("chmod", "+x """ & strViewer & """").WaitForExit()
        Using frm = OpenWindow()
            ' Preset 1 with the default edge type and 16 divisions names the file 2-4edge.dat.
            frm.cboxSegments.SelectedIndex = 1
            frm.strViewer = strViewer
            frm.btnView.PerformClick()
            ' The viewer runs as its own process: poll up to 10 seconds for the copy, then wait
            ' 200 ms more so cp can finish writing.
            Dim dtmEnd As Date = Now.AddSeconds(10)
            Do While Not File.Exists(strCopy) And Now < dtmEnd
                Threading.Thread.Sleep(100)
            Loop
            Threading.Thread.Sleep(200)
            Assert.Contains("0 Name: 2-4edge.dat", File.ReadAllText(strCopy))

            Dim strTitle As String = ""
            frm.strViewer = ""
            ' With no viewer set, View reports this in a message box whose caption is read before
            ' the box is closed.
            WithDialog("MessageBoxForm", Sub(f)
                                             strTitle = f.Text
                                             f.Close()
                                         End Sub, Sub() frm.btnView.PerformClick())
            Assert.Equal("NO VIEWER", strTitle)
        End Using
        Directory.Delete(strDir, True)
    End Sub

    <Fact>
    Public Sub OptionsSetTheNamesOfTheNextGeneration()
        Using frm = OpenWindow()
            ' The options dialog is filled and saved by the timer while the menu click waits on
            ' it.
            WithDialog("frmPrimGenOptions", Sub(f)
                                                Dim frmOptions = CType(f, XMPD.frmPrimGenOptions)
                                                frmOptions.txRealName.Text = "Jane Doe"
                                                frmOptions.txUserName.Text = "jdoe"
                                                frmOptions.txViewerPath.Text = "/bin/true"
                                                frmOptions.btnSave.PerformClick()
                                            End Sub, Sub() frm.SetOptionsToolStripMenuItem.PerformClick())
            ' After Save the window uses the new viewer path at once.
            Assert.Equal("/bin/true", frm.strViewer)
            ' The author line is built from the real name, then the user name in brackets, and the
            ' preview is regenerated with it.
            Assert.Equal("0 Author: Jane Doe [jdoe]", PreviewLine(frm, "0 Author:"))
        End Using
    End Sub

    <Fact>
    Public Sub AboutBoxOpens()
        Using frm = OpenWindow()
            frm.ToolStripMenuItem1.PerformClick()
            ' Looked up right after the click, so the about box is shown without blocking.
            Dim frmAbout = Application.OpenForms.OfType(Of XMPD.frmPrimGenAboutBox).Single
            Assert.NotNull(frmAbout.LogoPictureBox.Image)
            frmAbout.OKButton.PerformClick()
            ' OK closes the box and removes it from OpenForms.
            Assert.Empty(Application.OpenForms.OfType(Of XMPD.frmPrimGenAboutBox))
        End Using
    End Sub

    <Fact>
    Public Sub NewResetsTheWindow()
        Using frm = OpenWindow()
            frm.cboxPrimitiveType.SelectedIndex = 2
            frm.cboxDivisions.SelectedIndex = 1
            frm.cboxSegments.SelectedIndex = 2
            frm.cboxBFC.SelectedIndex = 0
            ' New returns each combo and number to its start value and clears the preview.
            frm.NeToolStripMenuItem.PerformClick()
            Assert.Equal({0, 0, 0, 1}, {frm.cboxPrimitiveType.SelectedIndex, frm.cboxDivisions.SelectedIndex, frm.cboxSegments.SelectedIndex, frm.cboxBFC.SelectedIndex})
            Assert.Equal({16, 4}, {CInt(frm.NumericUpDownDivisions.Value), CInt(frm.NumericUpDownSegments.Value)})
            Assert.Equal("", frm.txResult.Text)
            ' Save As stays disabled while there is no preview.
            Assert.False(frm.btnSaveAs.Enabled)
            ' Changing a combo after New generates the preview again.
            frm.cboxSegments.SelectedIndex = 1
            Assert.Equal("0 Name: 2-4edge.dat", PreviewLine(frm, "0 Name:"))
        End Using
    End Sub

    <Fact>
    Public Sub EditMenuWorksOnThePreview()
        Using frm = OpenWindow()
            frm.cboxSegments.SelectedIndex = 1
            Dim strText As String = frm.txResult.Text
            frm.SelectAllToolStripMenuItem.PerformClick()
            Assert.Equal(strText, frm.txResult.SelectedText)
            ' Cutting the whole selection empties the preview and puts its text on the clipboard,
            ' which Paste then restores.
            frm.CutToolStripMenuItem.PerformClick()
            Assert.Equal("", frm.txResult.Text)
            frm.PasteToolStripMenuItem.PerformClick()
            Assert.Equal(strText, frm.txResult.Text)
            frm.SelectAllToolStripMenuItem.PerformClick()
            frm.CopyToolStripMenuItem.PerformClick()
            ' Copy leaves the preview as it is and places the same text on the clipboard.
            Assert.Equal(strText, Clipboard.GetText)
        End Using
    End Sub

    <Fact>
    Public Sub ExitCloses()
        Dim boolClosed As Boolean = False
        Using frm = OpenWindow()
            ' FormClosed is raised within the menu click, so the flag is already set when the
            ' assert runs.
            AddHandler frm.FormClosed, Sub() boolClosed = True
            frm.ExitToolStripMenuItem.PerformClick()
            Assert.True(boolClosed)
        End Using
    End Sub

    <Fact>
    Public Sub OneQuarterEdgeAndDiscBodiesMatchTheNotes()
        Dim objGen As New XMPD.PrimGen.Generator
        ' Called directly with 16 divisions, 4 segments and counter-clockwise winding; the text is
        ' split on CRLF to compare whole lines.
        Dim strEdge() As String = objGen.Circle(16, 4, XMPD.PrimGen.Generator.Winding.CCW, "jdoe", "Jane Doe").BuildTextFile(False, 4, 4, False, Nothing).Split({vbCrLf}, StringSplitOptions.None)
        ' Edges join unit-circle points in XZ that are 22.5° apart, e.g. cos 22.5° = 0.92388 gives
        ' 0.9239 and sin 22.5° = 0.38268 gives 0.3827; seven header and blank lines come first.
        Assert.Equal({"0 Circle 0.25", "0 Name: 1-4edge.dat", "0 Author: Jane Doe [jdoe]", "0 !LDRAW_ORG Primitive", "", "0 BFC CERTIFY CCW", "",
                      "2 24 1 0 0 0.9239 0 0.3827",
                      "2 24 0.9239 0 0.3827 0.7071 0 0.7071",
                      "2 24 0.7071 0 0.7071 0.3827 0 0.9239",
                      "2 24 0.3827 0 0.9239 0 0 1"}, strEdge)

        ' With empty author names the disc body still starts at element 7, with triangles from the
        ' origin to consecutive circle points.
        Dim strDisc() As String = objGen.Disc(16, 4, XMPD.PrimGen.Generator.Winding.CCW, "", "").BuildTextFile(False, 4, 4, False, Nothing).Split({vbCrLf}, StringSplitOptions.None)
        Assert.Equal("0 Disc 0.25", strDisc(0))
        Assert.Equal({"3 16 0 0 0 1 0 0 0.9239 0 0.3827", "3 16 0 0 0 0.9239 0 0.3827 0.7071 0 0.7071"}, strDisc.Skip(7).Take(2))
        ' Seven header lines plus four triangles give 11 elements.
        Assert.Equal(11, strDisc.Length)
    End Sub

    <Fact>
    Public Sub CwFileReversesTheCcwFile()
        Dim objGen As New XMPD.PrimGen.Generator
        For Each eType In {XMPD.PrimGen.Generator.PrimitiveType.Cylinder, XMPD.PrimGen.Generator.PrimitiveType.DiscNegative}
            ' Same type and sizes in both windings, so the files can be compared line by line.
            Dim strCcw() As String = Generate(objGen, eType, XMPD.PrimGen.Generator.Winding.CCW)
            Dim strCw() As String = Generate(objGen, eType, XMPD.PrimGen.Generator.Winding.CW)
            ' Element 5 is the BFC line, as in the edge test.
            Assert.Equal("0 BFC CERTIFY CW", strCw(5))
            Assert.Equal(strCcw.Length, strCw.Length)
            For i = 7 To strCcw.Length - 1
                Dim strWords() As String = strCcw(i).Split(" "c)
                If strWords(0) = "3" Or strWords(0) = "4" Then
                    ' Takes the point triples at words 2, 5, 8 and 11 and reverses their order;
                    ' the CW line keeps the type and colour 16 and lists the same corners
                    ' backwards.
                    Dim strPoints = Enumerable.Range(0, CInt(strWords(0))).Select(Function(p) String.Join(" ", strWords, 2 + 3 * p, 3)).Reverse
                    Assert.Equal(strWords(0) & " 16 " & String.Join(" ", strPoints), strCw(i))
                Else
                    ' Other lines, such as edges and conditional lines, are the same in both
                    ' windings.
                    Assert.Equal(strCcw(i), strCw(i))
                End If
            Next
        Next
    End Sub

    Private Function Generate(ByVal objGen As XMPD.PrimGen.Generator, ByVal eType As XMPD.PrimGen.Generator.PrimitiveType, ByVal eWinding As XMPD.PrimGen.Generator.Winding) As String()
        Dim objFile As XMPD.cls_LDraw_DATFile2
        ' A 6 of 16 cylinder or a 5 of 6 negative disc, so a division count other than 16 is
        ' covered too.
        If eType = XMPD.PrimGen.Generator.PrimitiveType.Cylinder Then
            objFile = objGen.Cylinder(16, 6, eWinding, "", "")
        Else
            objFile = objGen.DiscNegative(6, 5, eWinding, "", "")
        End If
        Return objFile.BuildTextFile(False, 4, 4, False, Nothing).Split({vbCrLf}, StringSplitOptions.None)
    End Function

    <Fact>
    Public Sub GenerateNameAndOfficialRulesOfEachFamily()
        Dim objGen As New XMPD.PrimGen.Generator
        Dim CCW = XMPD.PrimGen.Generator.Winding.CCW
        Dim Inner = XMPD.PrimGen.Generator.Torustype.Inner
        Dim Outer = XMPD.PrimGen.Generator.Torustype.Outer
        Dim Tube = XMPD.PrimGen.Generator.Torustype.Tube
        ' type, divisions, segments, size, minor, major, torus type, name, standard
        Dim objCases(,) As Object = {
            {XMPD.PrimGen.Generator.PrimitiveType.Circle, 16, 4, 1, 1, 2, Inner, "1-4edge.dat", True},
            {XMPD.PrimGen.Generator.PrimitiveType.Circle, 16, 15, 1, 1, 2, Inner, "15-16edge.dat", False},
            {XMPD.PrimGen.Generator.PrimitiveType.Circle, 48, 19, 1, 1, 2, Inner, "48\19-48edge.dat", True},
            {XMPD.PrimGen.Generator.PrimitiveType.Cylinder, 48, 19, 1, 1, 2, Inner, "48\19-48cyli.dat", False},
            {XMPD.PrimGen.Generator.PrimitiveType.Cylinder, 48, 42, 1, 1, 2, Inner, "48\7-8cyli.dat", True},
            {XMPD.PrimGen.Generator.PrimitiveType.Disc, 16, 8, 1, 1, 2, Inner, "2-4disc.dat", True},
            {XMPD.PrimGen.Generator.PrimitiveType.Disc, 12, 3, 1, 1, 2, Inner, "1-4disc.dat", False},
            {XMPD.PrimGen.Generator.PrimitiveType.DiscNegative, 16, 16, 1, 1, 2, Inner, "4-4ndis.dat", True},
            {XMPD.PrimGen.Generator.PrimitiveType.Chord, 48, 16, 1, 1, 2, Inner, "48\1-3chrd.dat", True},
            {XMPD.PrimGen.Generator.PrimitiveType.Ring, 48, 12, 3, 1, 2, Inner, "48\1-4ring3.dat", True},
            {XMPD.PrimGen.Generator.PrimitiveType.Ring, 16, 8, 2.5, 1, 2, Inner, "2-4ring2.5.dat", False},
            {XMPD.PrimGen.Generator.PrimitiveType.Ring, 16, 8, 2, 0.5, 2, Inner, "2-4ring2.dat", False},
            {XMPD.PrimGen.Generator.PrimitiveType.Cone, 16, 16, 2, 1, 2, Inner, "4-4con2.dat", True},
            {XMPD.PrimGen.Generator.PrimitiveType.Cone, 20, 20, 2, 1, 2, Inner, "4-4con2.dat", False},
            {XMPD.PrimGen.Generator.PrimitiveType.Torus, 16, 4, 1 / 3, 1, 3, Inner, "t04i3333.dat", True},
            {XMPD.PrimGen.Generator.PrimitiveType.Torus, 48, 24, 1, 1, 1, Outer, "48\r02o1000.dat", True},
            {XMPD.PrimGen.Generator.PrimitiveType.Torus, 16, 3, 0.5, 1, 2, Tube, "t3-16q5000.dat", False}}
        ' Each row gives the inputs, the expected file name and whether the rules are met; e.g. 42
        ' of 48 reduces to 7-8 and is standard, 15 of 16 is not, and a 12-division disc gets the
        ' 1-4 name but is not standard.
        For i = 0 To objCases.GetUpperBound(0)
            Assert.Equal(objCases(i, 7), objGen.GenerateName(objCases(i, 0), objCases(i, 1), objCases(i, 2), objCases(i, 3), objCases(i, 4), objCases(i, 5), objCases(i, 6)))
            ' IsOfficialRules takes its arguments in another order than GenerateName: type, size,
            ' divisions, segments, torus type, major, minor, then winding; the message names the
            ' failing row.
            Assert.True(objCases(i, 8) = objGen.IsOfficialRules(objCases(i, 0), objCases(i, 3), objCases(i, 1), objCases(i, 2), objCases(i, 6), objCases(i, 5), objCases(i, 4), CCW), "standard: " & objCases(i, 7))
        Next
        ' The standard 1-4 circle stops being standard when wound clockwise.
        Assert.False(objGen.IsOfficialRules(XMPD.PrimGen.Generator.PrimitiveType.Circle, 1, 16, 4, Inner, 2, 1, XMPD.PrimGen.Generator.Winding.CW))
    End Sub

    <Fact>
    Public Sub TorusOfEachTypeLiesOnTheTubeAndFacesOutward()
        Dim objGen As New XMPD.PrimGen.Generator
        ' Indexed by the enum value, as is the letter taken from "ioq", so Inner, Outer and Tube
        ' map to positions 0, 1 and 2.
        Dim strNames() As String = {"Inside", "Outside", "Tube"}
        For Each eType In {XMPD.PrimGen.Generator.Torustype.Inner, XMPD.PrimGen.Generator.Torustype.Outer, XMPD.PrimGen.Generator.Torustype.Tube}
            ' Major radius 3 and minor 1 give a tube radius of 1/3 around a centre circle of
            ' radius 1, as the distance check below expects.
            Dim objFile = objGen.Torus(16, 4, eType, 3, 1, XMPD.PrimGen.Generator.Winding.CCW, "", "", Nothing)
            Dim strText() As String = objFile.BuildTextFile(False, 4, 4, False, Nothing).Split({vbCrLf}, StringSplitOptions.None)
            ' The description ends with 1 x 0.3333 x 0.25, where 4 of 16 segments is a quarter.
            Assert.Equal("0 Torus " & strNames(eType) & "  1 x 0.3333 x 0.25", strText(0))
            Assert.Equal("0 Name: t04" & "ioq"(eType) & "3333.dat", strText(1))
            Dim objQuads = objFile.Lines.Item.Where(Function(l) l.LineType = XMPD.LDraw_DatLineType.Quad).ToList
            ' With 4 segments, inner and outer give 16 quads each and the full tube 64.
            Assert.Equal(If(eType = XMPD.PrimGen.Generator.Torustype.Tube, 64, 16), objQuads.Count)
            For Each objLine In objQuads
                Dim objPoints = {objLine.LinePoint1, objLine.LinePoint2, objLine.LinePoint3, objLine.LinePoint4}
                For Each objPoint In objPoints
                    ' Distance from the Y axis; the distance from the centre circle then combines
                    ' radial − 1 with Y.
                    Dim dblRadial As Double = Math.Sqrt(objPoint.X ^ 2 + objPoint.Z ^ 2)
                    ' Every vertex lies on the tube, within 0.001 of 1/3 from the centre circle.
                    Assert.InRange(Math.Sqrt((dblRadial - 1) ^ 2 + objPoint.Y ^ 2), 1 / 3 - 0.001, 1 / 3 + 0.001)
                    ' Inner keeps inside the centre circle and outer outside it, both with Y ≥ 0.
                    If eType = XMPD.PrimGen.Generator.Torustype.Inner Then Assert.True(dblRadial <= 1.0001 And objPoint.Y >= 0)
                    If eType = XMPD.PrimGen.Generator.Torustype.Outer Then Assert.True(dblRadial >= 0.9999 And objPoint.Y >= 0)
                Next
                ' The normal points away from the tube's centre circle.
                Dim objNormal = objPoints(1).Subtraction(objPoints(0)).CrossProduct(objPoints(2).Subtraction(objPoints(0)))
                ' The nearest point of the unit centre circle to the first vertex: its XZ
                ' direction scaled to length 1, with Y 0.
                Dim objCentre As New XMPD.cls_LDraw_Point
                Dim dblLength As Double = Math.Sqrt(objPoints(0).X ^ 2 + objPoints(0).Z ^ 2)
                objCentre.X = objPoints(0).X / dblLength
                objCentre.Z = objPoints(0).Z / dblLength
                ' A positive dot product with the vector from that centre point to the vertex
                ' means the face points away from the tube's axis.
                Assert.True(objNormal.ScalarProduct(objPoints(0).Subtraction(objCentre)) > 0)
            Next
        Next
    End Sub

    <Fact>
    Public Sub DiscNegativeFillsTheSquareUpFacingForAnyDivisions()
        Dim objGen As New XMPD.PrimGen.Generator
        ' Division counts of 16, 6 and 3 are all checked.
        For Each intDivisions In {16, 6, 3}
            Dim objFile = objGen.DiscNegative(intDivisions, intDivisions, XMPD.PrimGen.Generator.Winding.CCW, "", "")
            ' A space is appended so that a "-0" at the very end of the text is caught as well.
            Assert.DoesNotContain(" -0 ", objFile.BuildTextFile(False, 4, 4, False, Nothing) & " ")
            Dim dblArea As Double = 0
            For Each objLine In objFile.Lines.Item.Where(Function(l) l.LineType = XMPD.LDraw_DatLineType.Triangle)
                ' The triangles lie in Y = 0, so the cross product of two edges is (0, ±2·area,
                ' 0).
                Dim objNormal = objLine.LinePoint2.Subtraction(objLine.LinePoint1).CrossProduct(objLine.LinePoint3.Subtraction(objLine.LinePoint1))
                ' Negative Y is up in LDraw, so every triangle must face up.
                Assert.True(objNormal.Y < 0)
                dblArea += -objNormal.Y / 2
            Next
            ' The square minus the polygon of the circle.
            Dim dblPolygon As Double = intDivisions / 2 * Math.Sin(2 * Math.PI / intDivisions)
            ' For 16: 16/2 · sin 22.5° = 3.0615, so the expected area is 4 − 3.0615 = 0.9385,
            ' within 0.001.
            Assert.InRange(dblArea, 4 - dblPolygon - 0.001, 4 - dblPolygon + 0.001)
        Next
    End Sub

    <Fact>
    Public Sub PartCylinderEndsUseTangentControlPoints()
        Dim objGen As New XMPD.PrimGen.Generator
        Dim strText() As String = objGen.Cylinder(16, 4, XMPD.PrimGen.Generator.Winding.CCW, "", "").BuildTextFile(False, 4, 4, False, Nothing).Split({vbCrLf}, StringSplitOptions.None)
        ' Conditional lines are the lines of type 5.
        Dim strCond = strText.Where(Function(s) s.StartsWith("5 ")).ToList
        ' A 4-segment part cylinder has 5 vertical edges, one more than its segments, each a
        ' conditional line.
        Assert.Equal(5, strCond.Count)
        ' The first edge runs from (1,0,0) to (1,1,0); its control points are (1,0,-1), one unit
        ' along the tangent past the open end, and the next circle point.
        Assert.Equal("5 24 1 0 0 1 1 0 1 0 -1 0.9239 0 0.3827", strCond(0))
        ' The last edge mirrors this at (0,0,1): the previous circle point and (-1,0,1) along the
        ' tangent.
        Assert.Equal("5 24 0 0 1 0 1 1 0.3827 0 0.9239 -1 0 1", strCond(4))
        ' A closed 16 of 16 cylinder has no open end: 16 conditional lines, one per vertex.
        Assert.Equal(16, objGen.Cylinder(16, 16, XMPD.PrimGen.Generator.Winding.CCW, "", "").Lines.Item.Count(Function(l) l.LineType = XMPD.LDraw_DatLineType.OptLine))
    End Sub

    <Fact>
    Public Sub IsIntegerTellsWholeNumbers()
        Assert.True(XMPD.IsInteger("4"))
        ' The 2.5 string is made with the current culture, so the check holds whatever decimal
        ' separator that culture uses.
        Assert.False(XMPD.IsInteger((2.5D).ToString))
        Assert.False(XMPD.IsInteger("abc"))
    End Sub

End Class
