Imports XMPD

Public Class FileModelTests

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

        Assert.Equal(13, objFile.Lines.Count)
        Dim intTypes() As Integer = {0, 0, 0, 0, 0, 0, 0, 0, 1, 2, 3, 4, 5}
        Assert.Equal(intTypes, Enumerable.Range(1, 13).Select(Function(i) CInt(objFile.Lines.Item(i).LineType)).ToArray)
        Assert.Equal("BFC", objFile.Lines.Item(5).MetaCommand.Command)
        Assert.Equal("", objFile.Lines.Item(8).MetaCommand.Command)
        Assert.Equal("stud 2.dat", objFile.Lines.Item(9).Subfile)
        Assert.Equal(-1.0, objFile.Lines.Item(9).TransformMatrix.TransY.Y)

        Assert.Equal("Brick  1 x  2 with Hole", objFile.FileDescription)
        Assert.Equal("3700.dat", objFile.NameEntry)
        Assert.Equal("Jane Doe [jdoe]", objFile.Author)
        Assert.Equal("Part", objFile.GetLDraw_Org_PartType())
        Assert.Equal("Technic, axle hole, pin", objFile.GetKeywords())
        Assert.Equal("Brick", objFile.GetCategory())
        Assert.Equal("CW", objFile.BFC)

        Dim strText As String = objFile.BuildTextFile(False, 2, 1, False, Nothing)
        Assert.Equal(strPart.Replace("1.23456", "1.23"), strText)
        Assert.Contains("1 16 0 -4 .5", objFile.BuildTextFile(False, 2, 1, True, Nothing))
    End Sub

    <Fact>
    Public Sub WriteTextFileAndParseLoad()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "xmpd_filemodel_" & Guid.NewGuid.ToString & ".dat")
        Assert.True(LDraw_WriteTextFileContent(strFile, strPart & vbCrLf & "0 !CATEGORY Hinge"))
        Dim objFile As New cls_LDraw_DATFile2
        objFile.ParseLoad(strFile)
        Assert.Equal(strFile, objFile.Path)
        Assert.Equal("Hinge", objFile.GetCategory())
        File.Delete(strFile)

        Assert.False(LDraw_WriteTextFileContent(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString, "x.dat"), "0"))
    End Sub

    <Fact>
    Public Sub EmptyFileHasEmptyHeader()
        Dim objFile As cls_LDraw_DATFile2 = LDraw_DATFile_Parse("", Nothing, Nothing, "")
        Assert.Equal("", objFile.FileDescription)
        Assert.Equal("", objFile.GetCategory())
        Assert.Equal("", objFile.GetKeywords())
        Assert.Equal("", objFile.GetLDraw_Org_PartType())
        Assert.Equal("", objFile.BuildTextFile(False, 4, 4, False, Nothing))
    End Sub
End Class
