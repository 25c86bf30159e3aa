''' <summary>
''' Checks the comparers and the Section equality the library uses for sorting. KeyComparer and
''' SectionComparer order items by name without regard to case. Section.Equals compares the name,
''' with case, and the second constructor flag, and ignores added entries. SortedBy sorts one fixed
''' set of three translation entries with each Localisation comparer and reads back the field under
''' test. The number comparers sort counters as numbers, not as strings.
''' </summary>
Public Class ComparerTests
    ''' <summary>
    ''' A bare holder of a Name field, so KeyComparer is shown working on an object that is not one
    ''' of the library's types.
    ''' </summary>
    Private Class Named
        Public Name As String
    End Class

    <Fact>
    Public Sub KeyComparerSortsByNameIgnoringCase()
        Dim colItems As New ArrayList From {New Named With {.Name = "b"}, New Named With {.Name = "C"}, New Named With {.Name = "A"}}
        colItems.Sort(New XMPD.KeyComparer)
        ' Ignoring case puts "b" between "A" and "C"; an ordinal sort would put both capitals
        ' ahead of it.
        Assert.Equal({"A", "b", "C"}, colItems.Cast(Of Named).Select(Function(n) n.Name))
    End Sub

    <Fact>
    Public Sub SectionComparerSortsByNameIgnoringCase()
        Dim colSections As New ArrayList From {New XMPD.Section("parts"), New XMPD.Section("P"), New XMPD.Section("Models")}
        colSections.Sort(New XMPD.SectionComparer)
        ' "P" comes before "parts" because a prefix sorts ahead of the longer name.
        Assert.Equal({"Models", "P", "parts"}, colSections.Cast(Of XMPD.Section).Select(Function(s) s.Name))
    End Sub

    <Fact>
    Public Sub SectionEqualsByNameAndComment()
        ' The entry added here does not affect equality; only the name and the flag passed to the
        ' constructor are compared.
        Dim objSection As New XMPD.Section("parts", True)
        objSection.Add("3001.dat")
        Assert.True(objSection.Equals(New XMPD.Section("parts", True)))
        ' A Section made without the second argument differs from one made with True, so the
        ' flag's default is not True.
        Assert.False(objSection.Equals(New XMPD.Section("parts")))
        Assert.False(objSection.Equals(New XMPD.Section("Parts", True)))
        ' Comparing with a string or with Nothing returns False rather than throwing.
        Assert.False(objSection.Equals("parts"))
        Assert.False(objSection.Equals(Nothing))
    End Sub

    ''' <summary>
    ''' The constructor takes the translation, the neutral name and the counter in that order, as
    ''' the three tests below read them back.
    ''' </summary>
    Private Function SortedBy(objSorter As IComparer, fnValue As Func(Of XMPD.Localisation.TranslationEntry, String)) As String()
        Dim objEntries() As XMPD.Localisation.TranslationEntry = {
            New XMPD.Localisation.TranslationEntry("Stein", "Brick", "9"),
            New XMPD.Localisation.TranslationEntry("Achse", "Axle", "10"),
            New XMPD.Localisation.TranslationEntry("Platte", "Plate", "1")}
        Array.Sort(objEntries, objSorter)
        Return objEntries.Select(fnValue).ToArray
    End Function

    <Fact>
    Public Sub TranslationEntriesSortByNativeName()
        ' The native comparers order by NeutralName: Axle, Brick, Plate going up, and the reverse
        ' going down.
        Assert.Equal({"Axle", "Brick", "Plate"}, SortedBy(New XMPD.Localisation.sortNativeASC, Function(t) t.NeutralName))
        Assert.Equal({"Plate", "Brick", "Axle"}, SortedBy(New XMPD.Localisation.sortNativeDESC, Function(t) t.NeutralName))
    End Sub

    <Fact>
    Public Sub TranslationEntriesSortByTranslation()
        Assert.Equal({"Achse", "Platte", "Stein"}, SortedBy(New XMPD.Localisation.sortTranslationASC, Function(t) t.TranslationName))
        Assert.Equal({"Stein", "Platte", "Achse"}, SortedBy(New XMPD.Localisation.sortTranslationDESC, Function(t) t.TranslationName))
    End Sub

    <Fact>
    Public Sub TranslationEntriesSortByNumber()
        ' Counters compare as numbers, so "10" follows "9"; in string order it would fall between
        ' "1" and "9".
        Assert.Equal({"1", "9", "10"}, SortedBy(New XMPD.Localisation.sortNumberASC, Function(t) t.OriginalCounter))
        Assert.Equal({"10", "9", "1"}, SortedBy(New XMPD.Localisation.sortNumberDESC, Function(t) t.OriginalCounter))
    End Sub
End Class
