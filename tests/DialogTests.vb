''' <summary>
''' Drives the library's modal dialogs through Answer, which runs a call that opens one or more
''' forms and answers each form from a timer on the UI thread. Helpers such as History and Keywords
''' wrap that call for one dialog, so each test only states what it checks and which buttons it
''' clicks. Some tests change module state of the library, such as the keyword table, the LDraw base
''' path or the colour picker flag. Those tests set it back in Finally.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' Holds the exception a timer step raised, set inside the Tick handler and checked by Answer
    ''' once the call has returned.
    ''' </summary>
    Private objFault As Exception

    ''' <summary>
    ''' Answers the dialogs a call opens as a user would: each timer tick hands the topmost visible
    ''' form to the next step once it is not the form of the step before. A failing step, or 20 s
    ''' without an answer, closes every open form so the call returns; the fault is rethrown after.
    ''' </summary>
    Private Function Answer(Of T)(ByVal fnCall As Func(Of T), ByVal ParamArray steps() As Action(Of Form)) As T
        ' A Forms timer ticks on the UI thread, so its handler runs inside the modal message loop
        ' of whatever dialog fnCall is showing.
        Dim tmr As New Timer With {.Interval = 100}
        Dim intStep As Integer = 0
        Dim intTicks As Integer = 0
        ' The form handed to the previous step; a step runs only once a different form is on top,
        ' so a dialog that is still closing is not answered twice.
        Dim frmLast As Form = Nothing
        Dim result As T
        objFault = Nothing
        AddHandler tmr.Tick, Sub()
                                 intTicks += 1
                                 ' Only visible forms count, and the last one in OpenForms is
                                 ' taken as the topmost, newest dialog.
                                 Dim colForms = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
                                 Try
                                     ' 200 ticks at 100 ms each gives the 20 s limit.
                                     If intTicks > 200 Then Throw New TimeoutException("dialog not answered")
                                     ' Wait while all steps have run, while no form is shown yet,
                                     ' or while the form on top is still the one answered last.
                                     If intStep = steps.Length OrElse colForms.Count = 0 OrElse colForms.Last() Is frmLast Then Return
                                     frmLast = colForms.Last()
                                     ' The counter moves on before the step runs, so a step that
                                     ' throws is not tried again on a later tick.
                                     intStep += 1
                                     steps(intStep - 1)(frmLast)
                                 Catch ex As Exception
                                     ' The timer stops first so that no further ticks run steps
                                     ' while the forms close.
                                     tmr.Stop()
                                     objFault = ex
                                     ' Closes from the newest form to the oldest so that each
                                     ' nested modal loop returns before the form beneath it
                                     ' closes.
                                     For Each frm In Enumerable.Reverse(colForms)
                                         frm.Close()
                                     Next
                                 End Try
                             End Sub
        tmr.Start()
        Try
            ' Blocks in the dialog's modal loop while the ticks answer it.
            result = fnCall()
        Finally
            ' Disposed even when the call throws, so this timer cannot tick into a later test.
            tmr.Dispose()
        End Try
        ' A step's failure is caught inside the Tick handler, so it is raised again here, on the
        ' test's own call, once every form is closed.
        If objFault IsNot Nothing Then Throw New Exception("dialog step failed", objFault)
        Return result
    End Function

    ''' <summary>
    ''' Runs HistoryBox with one step, which receives the dialog already cast to frmHistoryEntry;
    ''' the result is the history line the box returns.
    ''' </summary>
    Private Function History(ByVal strEntry As String, ByVal strUser As String, ByVal stepAnswer As Action(Of XMPD.frmHistoryEntry)) As String
        Return Answer(Function() New XMPD.HistoryEntry.Functions().HistoryBox(strEntry, strUser),
                      Sub(f) stepAnswer(CType(f, XMPD.frmHistoryEntry)))
    End Function

    <Fact>
    Public Sub HistoryBoxEditsEntry()
        ' An entry of the form "date [author] change" is split into the date picker, the author
        ' and the change text; OK builds the line again with the edited change.
        Dim strOut = History("2002-05-07 [user] text", "", Sub(dlg)
                                                             Assert.Equal("2002-05-07", dlg.DateTimePicker1.Text)
                                                             Assert.Equal("user", dlg.txAuthor.Text)
                                                             Assert.Equal("text", dlg.txChange.Text)
                                                             dlg.txChange.Text = "fixed seam"
                                                             dlg.cmdOK.PerformClick()
                                                         End Sub)
        Assert.Equal("2002-05-07 [user] fixed seam", strOut)
        ' Cancel returns an empty string instead of the original entry.
        Assert.Equal("", History("2002-05-07 [user] text", "", Sub(dlg) dlg.cmdCancel.PerformClick()))
    End Sub

    <Fact>
    Public Sub HistoryEntryParsing()
        Dim strToday = Date.Today.ToString("yyyy-MM-dd")
        ' An author in braces is shown without them and written back with the braces.
        Assert.Equal("2002-05-07 {Real Name} text", History("2002-05-07 {Real Name} text", "", Sub(dlg)
                                                                                                   Assert.Equal("Real Name", dlg.txAuthor.Text)
                                                                                                   dlg.cmdOK.PerformClick()
                                                                                               End Sub))
        ' Without brackets, the word after the date is taken as the author; the box shows "two
        ' words" with one space, but the text typed back with two spaces is written as typed.
        Assert.Equal("2002-05-07 [user] two  words", History("2002-05-07  user two  words", "", Sub(dlg)
                                                                                                   Assert.Equal("user", dlg.txAuthor.Text)
                                                                                                   Assert.Equal("two words", dlg.txChange.Text)
                                                                                                   dlg.txChange.Text = "two  words"
                                                                                                   dlg.cmdOK.PerformClick()
                                                                                               End Sub))
        ' An empty entry starts with today's date and the user passed in as the author.
        Assert.Equal(strToday & " [me] new", History("", "me", Sub(dlg)
                                                                   dlg.txChange.Text = "new"
                                                                   dlg.cmdOK.PerformClick()
                                                               End Sub))
        ' An author typed with its own brackets is written as it stands.
        Assert.Equal("2002-05-07 {Real Name} text", History("2002-05-07 [user] text", "", Sub(dlg)
                                                                                             dlg.txAuthor.Text = "{Real Name}"
                                                                                             dlg.cmdOK.PerformClick()
                                                                                         End Sub))
    End Sub

    <Fact>
    Public Sub HistoryShortcutsTakeTodaysDate()
        Dim strToday = Date.Today.ToString("yyyy-MM-dd")
        Const strOld As String = "2002-05-07 [user] text"
        ' Each shortcut button replaces the whole entry with today's date, a fixed author and a
        ' fixed change; only the preparation entry uses the user passed in, in square brackets.
        Assert.Equal(strToday & " {The LEGO Universe Team} Original part shape", History(strOld, "", Sub(dlg) dlg.btnAddUniverseTeam.PerformClick()))
        Assert.Equal(strToday & " {LEGO Digital Designer} Original part shape", History(strOld, "", Sub(dlg) dlg.btnAddLDDLines.PerformClick()))
        Assert.Equal(strToday & " [me] File preparation for LDraw Parts Tracker", History(strOld, "me", Sub(dlg) dlg.btnAddPreparation.PerformClick()))
    End Sub

    ''' <summary>
    ''' The second argument of KeywordsBox is passed as Nothing, and the steps are passed through so
    ''' that a test can also answer a message box that the keyword form opens.
    ''' </summary>
    Private Function Keywords(ByVal strDefault As String, ByVal boolLocalised As Boolean, ByVal ParamArray steps() As Action(Of Form)) As String
        Return Answer(Function() New XMPD.KeywordEntry.Functions().KeywordsBox(strDefault, Nothing, boolLocalised), steps)
    End Function

    <Fact>
    Public Sub KeywordsBoxAddsKeyword()
        Dim strOut = Keywords("Brick", False, Sub(f)
                                                  Dim dlg = CType(f, XMPD.frmKeywordEntry)
                                                  ' The label counts the entries in the shipped
                                                  ' keyword table.
                                                  Assert.Equal(XMPD.Localisation.gKeywords.Table.Length & " keywords", dlg.lblNumberOfKeywords.Text)
                                                  dlg.lbOfficialKeywords.SelectedItem = "Plate"
                                                  dlg.btnAddSelected.PerformClick()
                                                  dlg.btnOK.PerformClick()
                                              End Sub)
        ' A selected keyword is added after the default text, separated by ", ".
        Assert.Equal("Brick, Plate", strOut)
        Assert.Equal("", Keywords("Brick", False, Sub(f) CType(f, XMPD.frmKeywordEntry).btnCancel.PerformClick()))
    End Sub

    <Fact>
    Public Sub KeywordsBoxListsTranslationsAndAddsNativeNames()
        ' The shipped table is kept so that Finally can put it back, even when an assertion fails,
        ' before any other test reads it.
        Dim tblShipped = XMPD.Localisation.gKeywords.Table
        Try
            XMPD.Localisation.gKeywords.Table = {New XMPD.Localisation.TranslationEntry("Platte", "Plate", "1")}
            Dim strOut = Keywords("", True, Sub(f)
                                                Dim dlg = CType(f, XMPD.frmKeywordEntry)
                                                ' In the localised view the list shows the
                                                ' translated name, while the text receives the
                                                ' neutral name "Plate".
                                                Assert.Equal({"Platte"}, dlg.lbOfficialKeywords.Items.Cast(Of String)())
                                                dlg.lbOfficialKeywords.SelectedIndex = 0
                                                dlg.btnAddSelected.PerformClick()
                                                dlg.btnOK.PerformClick()
                                            End Sub)
            Assert.Equal("Plate", strOut)
        Finally
            XMPD.Localisation.gKeywords.Table = tblShipped
        End Try
    End Sub

    <Fact>
    Public Sub KeywordLineLimitIs80()
        Dim dlg As XMPD.frmKeywordEntry = Nothing
        Dim strFits = New String("x"c, 75)
        ' 75 characters plus ", Bar" makes exactly 80, so this add is accepted.
        Assert.Equal(strFits & ", Bar", Keywords(strFits, False, Sub(f)
                                                                     dlg = CType(f, XMPD.frmKeywordEntry)
                                                                     dlg.lbOfficialKeywords.SelectedItem = "Bar"
                                                                     dlg.btnAddSelected.PerformClick()
                                                                     dlg.btnOK.PerformClick()
                                                                 End Sub))
        ' One more character: the add is refused with a message and the text stays.
        Dim strFull = New String("x"c, 76)
        Assert.Equal(strFull, Keywords(strFull, False, Sub(f)
                                                           dlg = CType(f, XMPD.frmKeywordEntry)
                                                           dlg.lbOfficialKeywords.SelectedItem = "Bar"
                                                           ' The click is posted instead of made directly, so
                                                           ' this step returns before the message box opens; a
                                                           ' direct click would block inside the Tick handler,
                                                           ' and Answer could not pass the message box to the
                                                           ' next step.
                                                           dlg.BeginInvoke(New Action(AddressOf dlg.btnAddSelected.PerformClick))
                                                       End Sub,
                                                       Sub(msg)
                                                           ' The message form's Text is its caption, which
                                                           ' names the line-length rule.
                                                           Assert.Equal("KEYWORDS line length", msg.Text)
                                                           msg.Close()
                                                       End Sub,
                                                       Sub(f) dlg.btnOK.PerformClick()))
    End Sub

    <Fact>
    Public Sub ThemeBoxChoosesTheme()
        ' Theme_Box reads themes.txt from the LDraw base path, so the test points that path at an
        ' empty temporary folder and restores it in Finally.
        Dim strOldBase = XMPD.Ldraw_Function.xmpd_LdrawBasePath
        Dim strDir = Path.Combine(Path.GetTempPath(), "themes_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDir)
        Try
            XMPD.Ldraw_Function.xmpd_LdrawBasePath = strDir
            ' With no themes.txt present, the list is empty and Cancel returns an empty string.
            Assert.Equal("", Answer(Function() New XMPD.THEME.Functions().Theme_Box(),
                                    Sub(f)
                                        Assert.Equal(0, CType(f, XMPD.frmThemeEntry).ComboBoxTHEME.Items.Count)
                                        CType(f, XMPD.frmThemeEntry).btnCancel.PerformClick()
                                    End Sub))
            File.WriteAllLines(Path.Combine(strDir, "themes.txt"), {"Castle", "Space", "", "Town"})
            ' The blank line in the file is not listed, and the argument "space" selects "Space"
            ' regardless of case; picking index 2 returns "Town".
            Assert.Equal("Town", Answer(Function() New XMPD.THEME.Functions().Theme_Box("space"),
                                        Sub(f)
                                            Dim dlg = CType(f, XMPD.frmThemeEntry)
                                            Assert.Equal({"Castle", "Space", "Town"}, dlg.ComboBoxTHEME.Items.Cast(Of String)())
                                            Assert.Equal("Space", dlg.ComboBoxTHEME.SelectedItem)
                                            dlg.ComboBoxTHEME.SelectedIndex = 2
                                            dlg.btnOK.PerformClick()
                                        End Sub))
        Finally
            XMPD.Ldraw_Function.xmpd_LdrawBasePath = strOldBase
            Directory.Delete(strDir, True)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the control tree depth first for a button captioned "OK", for a form whose buttons
    ''' the test has no field for.
    ''' </summary>
    Private Function OkButton(ByVal ctl As Control) As Button
        For Each ctlChild As Control In ctl.Controls
            If TypeOf ctlChild Is Button AndAlso ctlChild.Text = "OK" Then Return ctlChild
            If OkButton(ctlChild) IsNot Nothing Then Return OkButton(ctlChild)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ColorPickerShowsRowAndCustomColour()
        Using dlg As New XMPD.frmLDConfigColorPicker
            ' Filled as its caller does: the flag is set while the rows go in.
            XMPD.Ldraw_Function.boolColorPickerIsLoading = True
            For Each strHeader In {"Code", "Name", "Value", "Colour"}
                dlg.DGWColors.Columns.Add(strHeader, strHeader)
            Next
            ' Columns are code, name, value and a colour cell whose BackColor holds the swatch.
            dlg.DGWColors.Rows.Add("0", "Black", "#1B2A34", "")
            dlg.DGWColors.Rows(0).Cells(3).Style.BackColor = Drawing.Color.FromArgb(&H1B, &H2A, &H34)
            dlg.DGWColors.Rows.Add("4", "Red", "#C91A09", "")
            dlg.DGWColors.Rows(1).Cells(3).Style.BackColor = Drawing.Color.FromArgb(&HC9, &H1A, &H9)
            Dim result = Answer(Function() dlg.ShowDialog(),
                                Sub(f)
                                    dlg.Refresh()
                                    ' By the time the dialog is shown, the flag has been cleared
                                    ' again.
                                    Assert.False(XMPD.Ldraw_Function.boolColorPickerIsLoading)
                                    ' Moving the current cell to row 1 fills the name, value and
                                    ' code boxes from that row and the preview from its colour
                                    ' cell.
                                    dlg.DGWColors.CurrentCell = dlg.DGWColors.Rows(1).Cells(0)
                                    Assert.Equal({"Red", "#C91A09", "4"}, {dlg.TxColorName.Text, dlg.TxColorValue.Text, dlg.TxColorCode.Text})
                                    Assert.Equal(Drawing.Color.FromArgb(&HC9, &H1A, &H9).ToArgb(), dlg.PictureBoxColorPreview.BackColor.ToArgb())
                                    ' Button1 opens another form modally; posting the click lets
                                    ' this step return so that Answer can pass that form to the
                                    ' next step.
                                    dlg.BeginInvoke(New Action(AddressOf dlg.Button1.PerformClick))
                                End Sub,
                                Sub(colorForm) OkButton(colorForm).PerformClick(),
                                Sub(f)
                                    ' A colour taken from that form instead of the table is named
                                    ' "undefined" and gets the LDraw direct-colour code 0x2
                                    ' followed by its RGB hex digits, so #C91A09 gives 0x2C91A09.
                                    Assert.Equal({"undefined", "#C91A09", "0x2C91A09"}, {dlg.TxColorName.Text, dlg.TxColorValue.Text, dlg.TxColorCode.Text})
                                    dlg.BtnOK.PerformClick()
                                End Sub)
            Assert.Equal(DialogResult.OK, result)
            ' OK leaves the chosen code in Tag, where the caller reads it.
            Assert.Equal("0x2C91A09", dlg.Tag)
        End Using
    End Sub

    <Fact>
    Public Sub LDrawOrgTypeEntryAnswers()
        ' The same dialog instance is shown twice; the selection made in the first run is still
        ' there after it closes.
        Using dlg As New XMPD.frmLDRAW_ORG_TYPEEntry
            dlg.ComboBox_Ldraw_Org_Type.Items.AddRange({"Part", "Subpart"})
            Assert.Equal(DialogResult.OK, Answer(Function() dlg.ShowDialog(), Sub(f)
                                                                                   dlg.ComboBox_Ldraw_Org_Type.SelectedIndex = 1
                                                                                   dlg.BT_OK.PerformClick()
                                                                               End Sub))
            Assert.Equal("Subpart", dlg.ComboBox_Ldraw_Org_Type.SelectedItem)
            ' The second ShowDialog of the same form returns Cancel from BT_Cancel.
            Assert.Equal(DialogResult.Cancel, Answer(Function() dlg.ShowDialog(), Sub(f) dlg.BT_Cancel.PerformClick()))
        End Using
    End Sub

End Class
