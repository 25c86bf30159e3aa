''' <summary>
''' Each stand-in is checked against the Visual Basic function it stands in for.
''' </summary>
Public Class SubstitudesTests
    <Fact>
    Public Sub ConstantsMatchControlChars()
        Assert.Equal(vbLf, XMPD.MSVB.modConst.Lf)
        Assert.Equal(vbCr, XMPD.MSVB.modConst.Cr)
        Assert.Equal(vbCrLf, XMPD.MSVB.modConst.CrLf)
        Assert.Equal(vbTab, XMPD.MSVB.modConst.Tab)
        Assert.Equal(vbNullChar, XMPD.MSVB.modConst.NullChar)
        Assert.Equal(vbNewLine, XMPD.MSVB.modConst.NewLine)
        Assert.Equal(vbBack, XMPD.MSVB.modConst.Back)
    End Sub

    <Fact>
    Public Sub RenameMovesFile()
        ' GetTempFileName creates an empty file, so the source really exists. The target is in the
        ' same folder, with ".dat" appended.
        Dim strSource As String = Path.GetTempFileName()
        Dim strTarget As String = strSource & ".dat"
        XMPD.MSVB.Substitudes.Rename(strSource, strTarget)
        Assert.False(File.Exists(strSource))
        Assert.True(File.Exists(strTarget))
        File.Delete(strTarget)
    End Sub

    <Fact>
    Public Sub ChrWGivesCharacter()
        ' ChrW returns a Char, so it is turned into a String before the comparison.
        Assert.Equal(ChrW(&H263A).ToString, XMPD.MSVB.Substitudes.ChrW(&H263A))
    End Sub

    <Fact>
    Public Sub IsDateAcceptsDatesOnly()
        Assert.True(XMPD.MSVB.Substitudes.IsDate("2024-01-15"))
        ' A string that looks like a file name must not count as a date, and Nothing must give
        ' False instead of an exception.
        Assert.False(XMPD.MSVB.Substitudes.IsDate("3001.dat"))
        Assert.False(XMPD.MSVB.Substitudes.IsDate(Nothing))
    End Sub

    <Fact>
    Public Sub UCaseUppercases()
        Assert.Equal(UCase("3001p01.dat"), XMPD.MSVB.Substitudes.UCase("3001p01.dat"))
    End Sub

    <Fact>
    Public Sub UBoundsGivesUpperBound()
        Dim strItems() As String = {"a", "b", "c"}
        Assert.Equal(UBound(strItems), XMPD.MSVB.Substitudes.UBounds(strItems))
        ' For an empty array, UBound gives -1, and the substitute must give the same.
        Assert.Equal(UBound(New String() {}), XMPD.MSVB.Substitudes.UBounds(New String() {}))
    End Sub

    <Fact>
    Public Sub IsNothingTellsNothing()
        Assert.True(XMPD.MSVB.Substitudes.IsNothing(Nothing))
        ' An empty string is a real value, so it must not be reported as Nothing.
        Assert.False(XMPD.MSVB.Substitudes.IsNothing(""))
    End Sub

    <Theory>
    <InlineData(2)>
    <InlineData(3)>
    <InlineData(5)>
    Public Sub LeftAndRightLikeVisualBasic(intLength As Integer)
        ' The lengths 2, 3 and 5 are shorter than, equal to and longer than "abc". With 5, both
        ' functions must return all of "abc" without an error.
        Assert.Equal(Strings.Left("abc", intLength), XMPD.MSVB.Substitudes.Left("abc", intLength))
        Assert.Equal(Strings.Right("abc", intLength), XMPD.MSVB.Substitudes.Right("abc", intLength))
    End Sub

    <Fact>
    Public Sub IsNumericUsesPointAsDecimal()
        ' A comma is accepted as a thousands separator and a point as the decimal mark. A trailing
        ' unit, as in "12mm", makes the string not numeric.
        Assert.True(XMPD.MSVB.Substitudes.IsNumeric("1,234.5"))
        Assert.True(XMPD.MSVB.Substitudes.IsNumeric("-0.5"))
        Assert.False(XMPD.MSVB.Substitudes.IsNumeric("12mm"))
        Assert.False(XMPD.MSVB.Substitudes.IsNumeric(Nothing))
    End Sub

    <Fact>
    Public Sub GetNumberFromFrontOfStringReadsLeadingNumber()
        ' Leading spaces are skipped and the number is read up to the first character that isn't
        ' part of it, giving 12.5.
        Assert.Equal(12.5, XMPD.MSVB.Substitudes.GetNumberFromFrontOfString(" 12.5mm"))
        Assert.Equal(0.0, XMPD.MSVB.Substitudes.GetNumberFromFrontOfString("mm"))
        ' A second point makes the whole front part invalid, so the result is 0.0 rather than 1.2.
        Assert.Equal(0.0, XMPD.MSVB.Substitudes.GetNumberFromFrontOfString("1.2.3"))
    End Sub
End Class
