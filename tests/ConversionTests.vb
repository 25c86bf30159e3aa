''' <summary>
''' Checks the line-ending helpers in XMPD.Unix.Conversion. LDraw_UNIX2DOS rewrites a file in place
''' with CRLF endings. LDraw_IsUnixLineEnd reports on text or, when a path is given, on the file.
''' The Force functions map every ending to a single style, and convertUNIXtoDOS returns a new
''' string.
''' </summary>
Public Class ConversionTests
    <Fact>
    Public Sub UNIX2DOSRewritesFileWithCrLf()
        Dim strFile As String = Path.GetTempFileName()
        File.WriteAllText(strFile, "0 a" & vbLf & "0 b")
        XMPD.Unix.Conversion.LDraw_UNIX2DOS(strFile)
        ' A file with no final break gains one, so "0 a" LF "0 b" comes back as two lines, each
        ' ending in CRLF.
        Assert.Equal("0 a" & vbCrLf & "0 b" & vbCrLf, File.ReadAllText(strFile))
        ' A final line break stays a single one, and letters beyond ASCII keep their bytes.
        File.WriteAllText(strFile, "0 // Müller" & vbLf & "0 b" & vbLf)
        XMPD.Unix.Conversion.LDraw_UNIX2DOS(strFile)
        Assert.Equal("0 // Müller" & vbCrLf & "0 b" & vbCrLf, File.ReadAllText(strFile))
        File.Delete(strFile)
    End Sub

    <Theory>
    <InlineData("0 a" & vbCrLf & "0 b" & vbCrLf, False)>
    <InlineData("0 a" & vbLf & "0 b" & vbLf, True)>
    <InlineData("0 a" & vbCr & "0 b" & vbCr, True)>
    <InlineData("", False)>
    Public Sub IsUnixLineEndOfText(strText As String, boolUnix As Boolean)
        ' The path argument is left out, so only the text decides; both LF-only and CR-only text
        ' count as Unix, while CRLF and empty text do not.
        Assert.Equal(boolUnix, XMPD.Unix.Conversion.LDraw_IsUnixLineEnd(, strText))
    End Sub

    <Fact>
    Public Sub IsUnixLineEndOfFileBeforeText()
        Dim strFile As String = Path.GetTempFileName()
        File.WriteAllText(strFile, "0 a" & vbLf)
        ' With a path, the file's LF ending decides the answer even though the text passed in uses
        ' CRLF.
        Assert.True(XMPD.Unix.Conversion.LDraw_IsUnixLineEnd(strFile, "0 a" & vbCrLf))
        File.WriteAllText(strFile, "0 a" & vbCrLf)
        Assert.False(XMPD.Unix.Conversion.LDraw_IsUnixLineEnd(strFile))
        File.Delete(strFile)
    End Sub

    <Fact>
    Public Sub ForceCRLFLineEndingsKeepsPairs()
        ' The lone CR after "b" becomes CRLF, while the existing CRLF is kept as it is and not
        ' doubled.
        Assert.Equal("a" & vbCrLf & "b" & vbCrLf & "c", XMPD.Unix.Conversion.ForceCRLFLineEndings("a" & vbCrLf & "b" & vbCr & "c"))
    End Sub

    <Fact>
    Public Sub ForceLFLineEndingsConvertsPairsAndCr()
        Assert.Equal("a" & vbLf & "b" & vbLf & "c", XMPD.Unix.Conversion.ForceLFLineEndings("a" & vbCrLf & "b" & vbCr & "c"))
    End Sub

    <Fact>
    Public Sub ForceCRLineEndingsConvertsPairsAndLf()
        ' The CRLF pair collapses to one CR instead of becoming two.
        Assert.Equal("a" & vbCr & "b" & vbCr & "c", XMPD.Unix.Conversion.ForceCRLineEndings("a" & vbCrLf & "b" & vbLf & "c"))
    End Sub

    <Fact>
    Public Sub ConvertUNIXtoDOSAddsMissingCr()
        Dim strText As String = "a" & vbLf & "b" & vbCr & vbCr & vbLf
        ' The CR CR LF at the end collapses into a single CRLF.
        Assert.Equal("a" & vbCrLf & "b" & vbCrLf, XMPD.Unix.Conversion.convertUNIXtoDOS(strText))
        ' The input string is left as it was; the converted text is a new string.
        Assert.Equal("a" & vbLf & "b" & vbCr & vbCr & vbLf, strText)
    End Sub
End Class
