Imports XMPD

''' <summary>
''' Checks the LDraw file model, from text built in memory or small library folders written under
''' the temp path. Parsing fills cls_LDraw_DATFile2 lines and header fields, and BuildTextFile
''' writes them back. Inlining looks up referenced files under xmpd_LdrawBasePath, which MakeLibrary
''' sets. The inlined lines are moved by the reference's position and matrix and turned over for
''' INVERTNEXT, a mirrored matrix or an opposite winding. The remaining tests split MPD and XMPD
''' text into parts, read LDConfig colours and read colours from single lines.
''' </summary>
Public Class FileModelTests

    ''' <summary>
    ''' Holds one line of each type from 0 to 5, two KEYWORDS lines, double spaces in the
    ''' description and one long decimal to show rounding on output.
    ''' </summary>
    Private Const strPart As String =
        "0 Brick  1 x  2 with Hole" & vbCrLf &
        "0 Name: 3700.dat" & vbCrLf &
        "0 Author: Jane Doe [jdoe]" & vbCrLf &
        "0 !LDRAW_ORG Part UPDATE 2004-01" & vbCrLf &
        "0 BFC CERTIFY CW" & vbCrLf &
        "0 !KEYWORDS Technic, axle hole" & vbCrLf &
        "0 !KEYWORDS pin" & vbCrLf &
        "0 // a comment" & vbCrLf &
        "1 16 0 -4 0.5 1 0 0 0 -1 0 0 0 1 stud 2.dat" & vbCrLf &
        "2 24 0 0 0 1.23456 0 0" & vbCrLf &
        "3 16 0 0 0 1 0 0 0 0 1" & vbCrLf &
        "4 16 0 0 0 1 0 0 1 0 1 0 0 1" & vbCrLf &
        "5 24 0 0 0 0 1 0 1 0 0 -1 0 0"

    <Fact>
    Public Sub ParseGivesLinesHeaderAndTextBack()
        Dim objFile As cls_LDraw_DATFile2 = LDraw_DATFile_Parse(strPart, Nothing, Nothing, "")

        ' Lines is 1-based, so Item(1) through Item(13) cover the 13 lines.
        Assert.Equal(13, objFile.Lines.Count)
        Dim intTypes() As Integer = {0, 0, 0, 0, 0, 0, 0, 0, 1, 2, 3, 4, 5}
        Assert.Equal(intTypes, Enumerable.Range(1, 13).Select(Function(i) CInt(objFile.Lines.Item(i).LineType)).ToArray)
        Assert.Equal("BFC", objFile.Lines.Item(5).MetaCommand.Command)
        ' A "0 //" comment carries no meta command.
        Assert.Equal("", objFile.Lines.Item(8).MetaCommand.Command)
        Assert.Equal("stud 2.dat", objFile.Lines.Item(9).Subfile)
        ' The fifth of the nine matrix numbers, -1 in "1 0 0 0 -1 0 0 0 1", is read back as
        ' TransY.Y.
        Assert.Equal(-1.0, objFile.Lines.Item(9).TransformMatrix.TransY.Y)

        ' The inner double spaces of the description are kept.
        Assert.Equal("Brick  1 x  2 with Hole", objFile.FileDescription)
        Assert.Equal("3700.dat", objFile.NameEntry)
        Assert.Equal("Jane Doe [jdoe]", objFile.Author)
        Assert.Equal("Part", objFile.GetLDraw_Org_PartType())
        ' Both KEYWORDS lines are joined with ", ".
        Assert.Equal("Technic, axle hole, pin", objFile.GetKeywords())
        ' Without a !CATEGORY line, the category is the first word of the description.
        Assert.Equal("Brick", objFile.GetCategory())
        Assert.Equal("CW", objFile.BFC)

        Dim strText As String = objFile.BuildTextFile(False, 2, 1, False, Nothing)
        ' The text comes back as parsed, with no break after the last line, except that 1.23456 is
        ' cut to 1.23 by the decimal settings passed.
        Assert.Equal(strPart.Replace("1.23456", "1.23"), strText)
        ' With the fourth argument True, the leading zero is dropped, so 0.5 is written as .5.
        Assert.Contains("1 16 0 -4 .5", objFile.BuildTextFile(False, 2, 1, True, Nothing))
    End Sub

    <Fact>
    Public Sub WriteTextFileAndParseLoad()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "xmpd_filemodel_" & Guid.NewGuid.ToString & ".dat")
        ' The added !CATEGORY line is what the later GetCategory must find.
        Assert.True(LDraw_WriteTextFileContent(strFile, strPart & vbCrLf & "0 !CATEGORY Hinge"))
        Dim objFile As New cls_LDraw_DATFile2
        objFile.ParseLoad(strFile)
        Assert.Equal(strFile, objFile.Path)
        ' An explicit !CATEGORY line takes precedence over the first word of the description.
        Assert.Equal("Hinge", objFile.GetCategory())
        File.Delete(strFile)

        ' A folder that does not exist makes the write return False rather than throw.
        Assert.False(LDraw_WriteTextFileContent(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString, "x.dat"), "0"))
    End Sub

    <Fact>
    Public Sub EmptyFileHasEmptyHeader()
        Dim objFile As cls_LDraw_DATFile2 = LDraw_DATFile_Parse("", Nothing, Nothing, "")
        Assert.Equal("", objFile.FileDescription)
        Assert.Equal("", objFile.GetCategory())
        Assert.Equal("", objFile.GetKeywords())
        Assert.Equal("", objFile.GetLDraw_Org_PartType())
        ' Empty text gives empty header fields and an empty rebuild.
        Assert.Equal("", objFile.BuildTextFile(False, 4, 4, False, Nothing))
    End Sub

    <Fact>
    Public Sub EmptyAndClearedLinesCollection()
        Dim colLines As New cls_LDraw_Collection
        Assert.Equal(0, colLines.Count)
        Assert.Equal(0, colLines.Clone.Count)
        colLines.Add(New cls_LDraw_Line)
        ' Remove takes a 1-based index; the emptied collection still accepts lines afterwards.
        colLines.Remove(1)
        colLines.Add(New cls_LDraw_Line)
        Assert.Equal(1, colLines.Count)
    End Sub

    ''' <summary>
    ''' A library folder under the temp path with the given files, each "name|text".
    ''' </summary>
    Private Function MakeLibrary(ByVal ParamArray strFiles() As String) As String
        ' Both PARTS and P exist, so a file named "PARTS/x.dat" or "P/x.dat" lands in one of them.
        Dim strBase As String = Path.Combine(Path.GetTempPath(), "xmpd_lib_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(strBase, "PARTS"))
        Directory.CreateDirectory(Path.Combine(strBase, "P"))
        For Each strFile As String In strFiles
            File.WriteAllText(Path.Combine(strBase, strFile.Split("|"c)(0)), strFile.Split("|"c)(1))
        Next
        ' The base path is module state; it is not restored, so each inline test builds its own
        ' library first.
        xmpd_LdrawBasePath = strBase
        Return strBase
    End Function

    Private Function InlineText(ByVal strText As String, ByVal boolwriteComments As Boolean) As String
        ' With boolwriteComments True, each inlined block is wrapped in "XMPD Inline" marker
        ' comments and the original reference line is kept as a comment.
        Dim objFile As cls_LDraw_DATFile2 = LDraw_Inline(LDraw_DATFile_Parse(strText, Nothing, Nothing, ""), , 20, boolwriteComments, False)
        Return objFile.BuildTextFile(False, 3, 3, False, Nothing)
    End Function

    ''' <summary>
    ''' sub.dat holds one of each geometry line type and a reference to nested.dat placed 5 up the y
    ''' axis.
    ''' </summary>
    Private Const strSub As String = "PARTS/sub.dat|0 Sub" & vbCrLf & "0 BFC CERTIFY CCW" & vbCrLf &
        "3 16 0 0 0 1 0 0 0 0 1" & vbCrLf & "2 24 0 0 0 1 0 0" & vbCrLf &
        "4 16 0 0 0 1 0 0 1 0 1 0 0 1" & vbCrLf & "5 16 0 0 0 1 0 0 0 1 0 0 -1 0" & vbCrLf &
        "1 16 0 5 0 1 0 0 0 1 0 0 0 1 nested.dat"
    Private Const strNested As String = "P/nested.dat|0 Nested" & vbCrLf & "0 BFC CERTIFY CCW" & vbCrLf & "3 16 0 0 0 0 1 0 0 0 1"

    <Fact>
    Public Sub InlineReplacesReferencesWithMovedLines()
        Dim strBase As String = MakeLibrary(strSub, strNested)
        ' With the identity matrix at (10,0,0), the triangle "0 0 0 1 0 0 0 0 1" becomes "10 0 0
        ' 11 0 0 10 0 1", and colour 16 takes the parent's 4, while the edge colour 24 stays;
        ' nested.dat lands at (10,5,0).
        Dim strText As String = InlineText("0 Parent" & vbCrLf & "0 BFC CERTIFY CCW" & vbCrLf & "0 STEP" & vbCrLf & "1 4 10 0 0 1 0 0 0 1 0 0 0 1 sub.dat", True)
        ' LDraw_GetTextFileContent ends a file with two line breaks, so each inlined file brings two
        ' blank lines.
        Dim strExpected As String = String.Join(vbCrLf, {"0 Parent", "0 BFC CERTIFY CCW", "0 STEP",
            "0 // XMPD Inline Beginn", "0 // Original Line 1 4 10 0 0 1 0 0 0 1 0 0 0 1 sub.dat",
            "0 Sub", "0 BFC CERTIFY CCW", "3 4 10 0 0 11 0 0 10 0 1", "2 24 10 0 0 11 0 0",
            "4 4 10 0 0 11 0 0 11 0 1 10 0 1", "5 4 10 0 0 11 0 0 10 1 0 10 -1 0",
            "0 // XMPD Inline Beginn", "0 // Original Line 1 4 10 5 0 1 0 0 0 1 0 0 0 1 nested.dat",
            "0 Nested", "0 BFC CERTIFY CCW", "3 4 10 5 0 10 6 0 10 5 1", "", "",
            "0 // XMPD Inline End", "", "", "", "0 // XMPD Inline End", ""})
        Assert.Equal(strExpected, strText)
        Directory.Delete(strBase, True)
    End Sub

    <Fact>
    Public Sub MissingSubfileIsKeptOnce()
        Dim strBase As String = MakeLibrary(strSub, strNested)
        ' missing.dat is not in the library, so its reference is kept as it stands between
        ' markers, while sub.dat and nested.dat are inlined.
        Dim strText As String = InlineText("1 16 0 0 0 1 0 0 0 1 0 0 0 1 missing.dat" & vbCrLf & "1 4 10 0 0 1 0 0 0 1 0 0 0 1 sub.dat", True)
        Dim strLines() As String = strText.Split(New String() {vbCrLf}, StringSplitOptions.None)
        Assert.Equal("0 // XMPD Inline Beginn", strLines(0))
        ' Index 1 is the "Original Line" comment, so the kept reference sits at index 2.
        Assert.Equal("1 16 0 0 0 1 0 0 0 1 0 0 0 1 missing.dat", strLines(2))
        Assert.Equal("0 // XMPD Inline End", strLines(3))
        Assert.Equal(1, strLines.Count(Function(s) s.StartsWith("1 ")))
        ' Three Beginn markers: one each for missing.dat, sub.dat and nested.dat.
        Assert.Equal(3, strLines.Count(Function(s) s = "0 // XMPD Inline Beginn"))
        Directory.Delete(strBase, True)
    End Sub

    ''' <summary>
    ''' The first triangle after inlining the parent line strRef (and strBefore in front of it)
    ''' over a sub-file with the winding strSubBFC.
    ''' </summary>
    Private Function InlinedTriangle(ByVal strBefore As String, ByVal strRef As String, ByVal strSubBFC As String) As String
        ' tri.dat holds a single triangle (0,0,0), (1,0,0), (0,0,1) under the winding given.
        Dim strBase As String = MakeLibrary("PARTS/tri.dat|0 Tri" & vbCrLf & "0 BFC CERTIFY " & strSubBFC & vbCrLf & "3 16 0 0 0 1 0 0 0 0 1", strNested)
        Dim strText As String = InlineText("0 Parent" & vbCrLf & "0 BFC CERTIFY CCW" & vbCrLf & strBefore & strRef, False)
        Directory.Delete(strBase, True)
        Return strText.Split(New String() {vbCrLf}, StringSplitOptions.None).First(Function(s) s.StartsWith("3 "))
    End Function

    <Fact>
    Public Sub InlineInvertsByInvertnextDeterminantAndWinding()
        Const strPlain As String = "1 4 0 0 0 1 0 0 0 1 0 0 0 1 tri.dat"
        Const strMirror As String = "1 4 0 0 0 -1 0 0 0 1 0 0 0 1 tri.dat"
        Const strInvert As String = "0 BFC INVERTNEXT" & vbCrLf
        ' A plain reference under the same winding leaves the vertex order unchanged.
        Assert.Equal("3 4 0 0 0 1 0 0 0 0 1", InlinedTriangle("", strPlain, "CCW"))
        ' INVERTNEXT swaps the second and third vertices.
        Assert.Equal("3 4 0 0 0 0 0 1 1 0 0", InlinedTriangle(strInvert, strPlain, "CCW"))
        ' The -1 mirrors x, giving (-1,0,0), and the negative determinant also swaps the last two
        ' vertices.
        Assert.Equal("3 4 0 0 0 0 0 1 -1 0 0", InlinedTriangle("", strMirror, "CCW"))
        ' INVERTNEXT and the mirror cancel, so only the x mirroring shows.
        Assert.Equal("3 4 0 0 0 -1 0 0 0 0 1", InlinedTriangle(strInvert, strMirror, "CCW"))
        ' A CW sub-file under a CCW parent is swapped just as INVERTNEXT does.
        Assert.Equal("3 4 0 0 0 0 0 1 1 0 0", InlinedTriangle("", strPlain, "CW"))

        ' An INVERTNEXT is carried down to a nested reference, which ends up inverted once.
        Dim strBase As String = MakeLibrary(strSub, strNested)
        Dim strText As String = InlineText("0 Parent" & vbCrLf & "0 BFC CERTIFY CCW" & vbCrLf & "0 BFC INVERTNEXT" & vbCrLf & "1 4 0 0 0 1 0 0 0 1 0 0 0 1 sub.dat", False)
        ' The nested triangle (0,5,0), (0,6,0), (0,5,1) comes out with its last two vertices
        ' swapped.
        Assert.EndsWith("3 4 0 5 0 0 5 1 0 6 0" & vbCrLf & vbCrLf & vbCrLf & vbCrLf, strText)
        Directory.Delete(strBase, True)
    End Sub

    <Fact>
    Public Sub ParseMPDFileGivesOneFilePerPart()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "xmpd_" & Guid.NewGuid.ToString("N") & ".mpd")
        ' Two FILE sections: main.ldr references sub.ldr, and only sub.ldr has a Name line.
        File.WriteAllText(strFile, "0 FILE main.ldr" & vbCrLf & "0 Main model" & vbCrLf & "1 16 0 0 0 1 0 0 0 1 0 0 0 1 sub.ldr" & vbCrLf &
                                   "0 FILE sub.ldr" & vbCrLf & "0 Sub model" & vbCrLf & "0 Name: sub.ldr" & vbCrLf & "3 16 0 0 0 1 0 0 0 0 1")
        Dim objMPD As cls_LDraw_MPD = LDraw_ParseMPDFile(strFile)
        File.Delete(strFile)

        ' FileName is the bare file name, while Path keeps the full path.
        Assert.Equal(Path.GetFileName(strFile), objMPD.FileName)
        Assert.Equal(strFile, objMPD.Path)
        ' FileContent keeps the whole raw text.
        Assert.StartsWith("0 FILE main.ldr", objMPD.FileContent)
        Assert.Equal(2, objMPD.Datfiles.Count)
        Assert.Equal("Main model", objMPD.Datfiles(1).FileDescription)
        ' The "0 FILE" line is not one of the part's lines: Item(2) is already the reference.
        Assert.Equal("sub.ldr", objMPD.Datfiles(1).Lines.Item(2).Subfile)
        Assert.Equal("Sub model", objMPD.Datfiles(2).FileDescription)
        ' Each part carries the path of the MPD it came from.
        Assert.Equal(strFile, objMPD.Datfiles(2).Path)
        ' Contains finds the part named in "0 Name: sub.ldr" in any case, but not main.ldr, which
        ' has no Name line.
        Assert.True(objMPD.Datfiles.Contains("SUB.LDR"))
        Assert.False(objMPD.Datfiles.Contains("main.ldr"))
    End Sub

    <Fact>
    Public Sub ParseXMPDFileGroupsFilesByMPDName()
        ' Each FILE line names "mpd&&part"; parts go to the MPD before "&&" in order of first
        ' appearance.
        Dim objXMPD As cls_LDraw_XMPD2 = LDraw_ParseXMPDFile("C:\models\set.xmpd",
            "0 FILE a.mpd&&main.ldr" & vbCrLf & "0 A main" & vbCrLf &
            "0 FILE a.mpd&&sub.ldr" & vbCrLf & "0 A sub" & vbCrLf &
            "0 FILE b.mpd&&main.ldr" & vbCrLf & "0 B main" & vbCrLf)

        Assert.Equal("set.xmpd", objXMPD.FileName)
        ' MPDs and Datfiles are both 1-based.
        Assert.Equal(2, objXMPD.MPDs.Count)
        Assert.Equal("a.mpd", objXMPD.MPDs(1).FileName)
        Assert.Equal(2, objXMPD.MPDs(1).Datfiles.Count)
        Assert.Equal("A sub", objXMPD.MPDs(1).Datfiles(2).FileDescription)
        Assert.Equal("b.mpd", objXMPD.MPDs(2).FileName)
        Assert.Equal("B main", objXMPD.MPDs(2).Datfiles(1).FileDescription)
    End Sub

    <Fact>
    Public Sub LDConfigParseReadsColours()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "xmpd_" & Guid.NewGuid.ToString("N") & ".ldr")
        ' Four !COLOUR lines with uneven spacing and optional ALPHA, LUMINANCE, RUBBER, CHROME and
        ' MATERIAL parts, after two header lines and a comment.
        File.WriteAllText(strFile, "0 LDraw.org Configuration File" & vbCrLf & "0 Name: LDConfig.ldr" & vbCrLf & "0 // Black" & vbCrLf &
            "0 !COLOUR Black CODE 0 VALUE #1B2A34 EDGE #808080" & vbCrLf &
            "0 !COLOUR Chrome_Gold    CODE 334   VALUE #DFC176   EDGE #C2C0BF   CHROME" & vbCrLf &
            "0 !COLOUR Trans_Clear CODE 47 VALUE #FCFCFC EDGE #C3C3C3 ALPHA 128 LUMINANCE 20 RUBBER" & vbCrLf &
            "0 !COLOUR Glitter_Trans_Clear CODE 117 VALUE #FFFFFF EDGE 47 ALPHA 128 MATERIAL GLITTER VALUE #FFFFFF FRACTION 0.08 SIZE 1")
        Dim colColors As cls_LDraw_Colors = LDraw_LDConfigParse(strFile)
        File.Delete(strFile)

        ' Only the !COLOUR lines become colours.
        Assert.Equal(4, colColors.Count)
        ' Sorting by code makes indexes 0 to 3 hold codes 0, 47, 117 and 334; this list is
        ' 0-based.
        colColors.Sort(New cls_LDraw_Color_ColorCodeComparer)
        Assert.Equal({0, 47, 117, 334}, colColors.Select(Function(c) c.ColorCode).ToArray)
        Assert.Equal({"Black", "#1B2A34", "#808080"}, {colColors(0).ColorName, colColors(0).ColorValue, colColors(0).ColorEdge})
        Assert.False(colColors(0).IsALPHA)
        ' Without ALPHA, alpha is 255 and IsALPHA is False.
        Assert.Equal(255S, colColors(0).ALPHA)
        Assert.True(colColors(1).IsALPHA And colColors(1).RUBBER And Not colColors(1).CHROME)
        Assert.Equal(128S, colColors(1).ALPHA)
        ' MATERIAL keeps everything after the MATERIAL keyword.
        Assert.Equal("GLITTER VALUE #FFFFFF FRACTION 0.08 SIZE 1", colColors(2).MATERIAL)
        Assert.True(colColors(2).IsMATERIAL)
        Assert.True(colColors(3).CHROME)
    End Sub

    <Fact>
    Public Sub GetColorFromDATLineReadsBothFormsOnly()
        ' The old "0 COLOR" form gives code and name, and its RGB 255, 220, 0 becomes #FFDC00.
        Dim objColor As cls_LDraw_Color = LDraw_GetColorFromDATLine("0 COLOR 14 Yellow 0 255 220 0 255 255 220 0 255")
        Assert.Equal({"14", "Yellow", "#FFDC00"}, {CStr(objColor.ColorCode), objColor.ColorName, objColor.ColorValue})
        Assert.Equal(255S, objColor.ALPHA)
        Assert.Equal("Red", LDraw_GetColorFromDATLine("0 !COLOUR Red CODE 4 VALUE #C91A09 EDGE #333333").ColorName)
        ' A comment line, a type 1 line, blank text and a bare "0" each give Nothing.
        Assert.Null(LDraw_GetColorFromDATLine("0 // COLOUR"))
        Assert.Null(LDraw_GetColorFromDATLine("1 16 0 0 0 1 0 0 0 1 0 0 0 1 x.dat"))
        Assert.Null(LDraw_GetColorFromDATLine("  "))
        Assert.Null(LDraw_GetColorFromDATLine("0"))
    End Sub
End Class
