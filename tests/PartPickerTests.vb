''' <summary>
''' LDFind's jobs, run through the picker the program starts (the default instance that frmOptions
''' reaches by its type name), on a small LDraw folder made in a temp dir. A timer answers the
''' dialogs the picker opens, as a user would, and records their captions.
''' </summary>
Public Class PartPickerTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own root under the temp folder, so tests share no settings or
    ''' database files; Dispose deletes it.
    ''' </summary>
    Private strRoot As String = Path.Combine(Path.GetTempPath(), "ldfind-" & Guid.NewGuid().ToString("N"))
    Private strLDraw As String = Path.Combine(strRoot, "ldraw")
    Private strSettings As String = Path.Combine(strRoot, "settings")
    Private strUnofficial As String = Path.Combine(strRoot, "unofficial")
    ''' <summary>
    ''' Captured by field initialisers before the constructor changes them, and put back in Dispose.
    ''' </summary>
    Private strOldLDrawDir As String = Environment.GetEnvironmentVariable("LDRAWDIR")
    Private strOldBasePath As String = XMPD.Ldraw_Function.xmpd_LdrawBasePath
    ''' <summary>
    ''' Pending dialog steps, each the type name of the expected modal form and what to do with it,
    ''' taken front first by the timer.
    ''' </summary>
    Private colSteps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    ''' <summary>
    ''' Captions of the dialogs seen, in order, plus "unexpected: " entries; most tests assert on
    ''' this list.
    ''' </summary>
    Private colCaptions As New List(Of String)
    ''' <summary>
    ''' The modal form whose step is running, so later ticks do not handle it again while it stays
    ''' visible.
    ''' </summary>
    Private objHandled As Form
    ''' <summary>
    ''' WithEvents, so the Handles clause follows whichever Timer this field holds.
    ''' </summary>
    Private WithEvents tmrDialogs As New Timer With {.Interval = 50}

    Public Sub New()
        ' Ten .dat files go under the LDraw folder: five plain parts, a "~" and a "_" part, a
        ' subpart and two primitives, which is why a fresh build reports 10 parts.
        WriteDat("parts\3001.dat", "Brick  2 x  4", "3001.dat", "Part")
        WriteDat("parts\3023.dat", "Plate  1 x  2", "3023.dat", "Part")
        WriteDat("parts\4477.dat", "Plate  1 x 10", "4477.dat", "Part")
        WriteDat("parts\6111.dat", "Brick  1 x 10", "6111.dat", "Part")
        WriteDat("parts\2780.dat", "Technic Pin with Friction", "2780.dat", "Part", "0 !CATEGORY Technic", "0 !KEYWORDS Connector, Friction Pin")
        WriteDat("parts\70.dat", "~Moved to 3001", "70.dat", "Part")
        WriteDat("parts\3001p01.dat", "_Brick  2 x  4 Red", "3001p01.dat", "Part")
        WriteDat("parts\s\3001s01.dat", "~Brick  2 x  4 Side", "s\3001s01.dat", "Subpart")
        WriteDat("p\4-4edge.dat", "Circle 1.0", "4-4edge.dat", "Primitive")
        ' Same file name as the primitive above but under p\48; its Name line carries the 48\
        ' prefix and the description differs, so both are listed.
        WriteDat("p\48\4-4edge.dat", "Hi-Res Circle 1.0", "48\4-4edge.dat", "48_Primitive")
        Directory.CreateDirectory(strUnofficial)
        ' The unofficial folder holds one part and a text file; only the .dat is taken in, so
        ' adding the folder raises the count from 10 to 11.
        File.WriteAllText(Path.Combine(strUnofficial, "99001.dat"), "0 Brick  1 x  1 Special" & vbLf & "0 Name: 99001.dat" & vbLf & "0 Author: Test Author [tester]" & vbLf & "0 !LDRAW_ORG Unofficial_Part" & vbLf)
        File.WriteAllText(Path.Combine(strUnofficial, "readme.txt"), "not a part")
        Directory.CreateDirectory(strSettings)
        ' Makes the temp library the base path the picker starts with, which the Options test
        ' reads back from TxLdrawBasePath.
        Environment.SetEnvironmentVariable("LDRAWDIR", strLDraw)
        ' xUnit creates a new instance for each test, so each registers its own handler and
        ' Dispose removes it again.
        AddHandler Application.ThreadException, AddressOf RecordThreadException
    End Sub

    ''' <summary>
    ''' Without a handler an exception in a form event ends the message loops and closes the forms.
    ''' </summary>
    Private Sub RecordThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        ' The exception lands among the captions, so tests that compare exact caption lists or
        ' look for "unexpected" fail on it.
        colCaptions.Add("unexpected: " & e.Exception.ToString())
    End Sub

    Private Sub WriteDat(ByVal strFile As String, ByVal strDescription As String, ByVal strName As String, ByVal strType As String, ByVal ParamArray strMore() As String)
        ' Names are written with backslashes as in LDraw; converting to the platform separator
        ' lets them work where the separator is "/".
        Dim strPath As String = Path.Combine(strLDraw, strFile.Replace("\", Path.DirectorySeparatorChar))
        Directory.CreateDirectory(Path.GetDirectoryName(strPath))
        ' Each file gets the header lines the picker reads: description, Name, Author, !LDRAW_ORG
        ' type, any extra meta lines, then one edge line as body; with no extras String.Join
        ' yields an empty line.
        File.WriteAllText(strPath, "0 " & strDescription & vbLf & "0 Name: " & strName & vbLf & "0 Author: Test Author [tester]" & vbLf & "0 !LDRAW_ORG " & strType & " UPDATE 2020-01" & vbLf & String.Join(vbLf, strMore) & vbLf & "2 24 0 0 0 1 0 0" & vbLf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Snapshot with ToList, because closing a form removes it from OpenForms while the loop
        ' runs.
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            frm.Close()
        Next
        tmrDialogs.Stop()
        RemoveHandler Application.ThreadException, AddressOf RecordThreadException
        ' Restores the process-wide state the tests change; the Close test clears LDRAWDIR and
        ' sets the shared base path through saved settings.
        Environment.SetEnvironmentVariable("LDRAWDIR", strOldLDrawDir)
        XMPD.Ldraw_Function.xmpd_LdrawBasePath = strOldBasePath
        ' Recursive delete of the temp library, settings and database files.
        Directory.Delete(strRoot, True)
    End Sub

    ''' <summary>
    ''' Queues what to do when a modal form of the given type shows. A modal form without a queued
    ''' step is closed, so no test hangs; its caption is recorded with "unexpected: ".
    ''' </summary>
    Private Sub OnDialog(ByVal strFormType As String, ByVal objAction As Action(Of Form))
        colSteps.Enqueue(New KeyValuePair(Of String, Action(Of Form))(strFormType, objAction))
        ' Starting the timer is what makes dialogs handled at all; once the queue is empty every
        ' further modal form counts as unexpected.
        tmrDialogs.Start()
    End Sub

    Private Sub Answer(ByVal result As DialogResult)
        ' Finds the button whose text, with "&" mnemonic markers removed, equals the DialogResult
        ' name, e.g. Yes gives "Yes"; First throws if none matches, and the tick handler records
        ' that as unexpected.
        OnDialog("MessageBoxForm", Sub(frm) frm.Controls.OfType(Of Button)().First(Function(btn) btn.Text.Replace("&", "") = result.ToString()).PerformClick())
    End Sub

    Private Sub tmrDialogs_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDialogs.Tick
        ' Once the handled form has closed it is forgotten, so a new dialog of the same type can
        ' be picked up.
        If objHandled IsNot Nothing AndAlso Not objHandled.Visible Then
            objHandled = Nothing
        End If
        ' The last visible modal form is the topmost dialog; the one whose step is already running
        ' is skipped.
        Dim frm As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f IsNot objHandled)
        If frm Is Nothing Then
            Exit Sub
        End If
        ' Marked before the step runs, because the step may open nested dialogs whose ticks must
        ' not pick this form again.
        objHandled = frm
        ' A fresh timer answers the dialogs this step may open while it runs.
        tmrDialogs.Stop()
        ' Because tmrDialogs is WithEvents, assigning it rebinds tmrDialogs_Tick to the new timer,
        ' while the old one was stopped above.
        tmrDialogs = New Timer With {.Interval = 50}
        tmrDialogs.Start()
        ' Only the head of the queue is compared, by the form's type name; a form that does not
        ' match is closed and the step stays queued for the next dialog.
        If colSteps.Count > 0 AndAlso colSteps.Peek().Key = frm.GetType().Name Then
            ' Recorded before the step runs, so captions of dialogs the step opens follow this
            ' one.
            colCaptions.Add(frm.Text)
            Try
                colSteps.Dequeue().Value.Invoke(frm)
            Catch ex As Exception
                colCaptions.Add("unexpected: " & ex.Message)
                frm.Close()
            End Try
        Else
            colCaptions.Add("unexpected: " & frm.Text)
            frm.Close()
        End If
    End Sub

    ''' <summary>
    ''' Starts the picker as the program does, with its settings folder in the temp dir.
    ''' </summary>
    Private Function StartPicker(ByVal ParamArray answers() As DialogResult) As LDFind.frmPartPicker
        ' Answers are queued before Show, because the startup dialogs open during Show and block
        ' it until answered.
        For Each result As DialogResult In answers
            Answer(result)
        Next
        ' The default instance the program itself uses; once the previous one is closed, the next
        ' access creates a new form.
        Dim frm As LDFind.frmPartPicker = LDFind.My.MyProject.Forms.frmPartPicker
        ' Set before Show so that loading reads and writes settings and database in the temp
        ' folder.
        frm.gstrFolder = strSettings
        frm.Show()
        Return frm
    End Function

    Private Sub RaiseProtected(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
        ' Reflection finds the non-public instance method of Control by name, e.g. OnClick or
        ' OnKeyDown, and calls it on ctl with e, raising the event through the control's own code.
        GetType(Control).GetMethod(strMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    Private Function Listed(ByVal frm As LDFind.frmPartPicker) As List(Of String)
        ' Items are shown by their ToString text, the part descriptions, so tests compare
        ' descriptions, not file names.
        Return frm.LboxLibrary.Items.Cast(Of Object)().Select(Function(objItem) objItem.ToString()).ToList()
    End Function

    ''' <summary>
    ''' Runs Options, adds the unofficial folder through the folder dialog and saves.
    ''' </summary>
    Private Sub AddUnofficialFolderInOptions(ByVal frm As LDFind.frmPartPicker)
        ' Three steps queued in the order the dialogs appear: Options, then the dialog its add
        ' button opens, then the message shown after Save, which the tests expect to be "Rebuild".
        OnDialog("frmOptions", Sub(frmDialog)
                                   Dim frmOpt As LDFind.frmOptions = CType(frmDialog, LDFind.frmOptions)
                                   ' Set before the add button is pressed, so accepting the folder
                                   ' dialog returns the unofficial folder.
                                   frmOpt.FolderBrowserDialog1.SelectedPath = strUnofficial
                                   frmOpt.btnSearchAdd.PerformClick()
                                   frmOpt.btnSave.PerformClick()
                               End Sub)
        OnDialog("DialogForm", Sub(frmDialog) frmDialog.AcceptButton.PerformClick())
        Answer(DialogResult.OK)
        ' Blocks until Options and everything it opens have been answered.
        frm.btnOption.PerformClick()
    End Sub

    <Fact>
    Public Sub Start_FirstStartYesBuildsDatabaseAndListsDescriptions()
        ' Yes on the first-start "Build database" question builds the index, and the two XML files
        ' appear in the settings folder.
        Dim frm = StartPicker(DialogResult.Yes)
        Assert.Equal({"Build database"}, colCaptions)
        Assert.True(File.Exists(Path.Combine(strSettings, "LDrawLibraryPartHeaderData.xml")))
        Assert.True(File.Exists(Path.Combine(strSettings, "LdrawLibrarySearchWords.xml")))
        Assert.Contains("Brick  2 x  4", Listed(frm))
        Assert.Contains("Hi-Res Circle 1.0", Listed(frm))
        ' All ten files under the LDraw folder are counted, subpart and primitives included.
        Assert.Equal("number of entries: 10 parts", frm.lblNumberOfEntries.Text)
    End Sub

    <Fact>
    Public Sub Start_NoShowsMessageAndEmptyList()
        ' No declines the build, and the "Search cancelled" message that follows is answered with
        ' OK.
        Dim frm = StartPicker(DialogResult.No, DialogResult.OK)
        Assert.Equal({"Build database", "Search cancelled"}, colCaptions)
        Assert.Empty(Listed(frm))
        ' A search that finds nothing before any preview clears the preview without an error box.
        frm.TxSearchWords.Text = "brick"
        Assert.Empty(Listed(frm))
        ' OK with nothing selected closes the picker like Cancel.
        RaiseProtected(frm.btnOK, "OnClick", EventArgs.Empty)
        ' Lets the pending close run before IsDisposed is checked.
        Application.DoEvents()
        Assert.True(frm.IsDisposed)
        ' No further dialog appeared for the empty search or for the close.
        Assert.Equal({"Build database", "Search cancelled"}, colCaptions)
    End Sub

    <Fact>
    Public Sub Start_LaterStartReadsTheDatabaseWithoutAsking()
        ' The first start builds the database; closing leaves its files for the next start.
        StartPicker(DialogResult.Yes).Close()
        colCaptions.Clear()
        Dim frm = StartPicker()
        Assert.Empty(colCaptions)
        ' With no dialog shown, the ten entries come from the database the first start wrote.
        Assert.Equal(10, frm.LboxLibrary.Items.Count)
        ' An index that cannot be read is reported, and the build is offered again.
        frm.Close()
        File.WriteAllText(Path.Combine(strSettings, "LDrawLibraryPartHeaderData.xml"), "<Library><FileEntry Partnumber=""x"" IsOfficial=""maybe"" /></Library>")
        ' OK answers the "Error" message and Yes accepts the offer to build again.
        frm = StartPicker(DialogResult.OK, DialogResult.Yes)
        Assert.Equal({"Error", "Build database"}, colCaptions)
        Assert.Equal(10, frm.LboxLibrary.Items.Count)
        ' The index was rewritten from the library, replacing the unreadable content.
        Assert.Contains("Brick  2 x  4", File.ReadAllText(Path.Combine(strSettings, "LDrawLibraryPartHeaderData.xml")))
    End Sub

    <Fact>
    Public Sub Search_WordsAlternativesPatternsAndEnter()
        Dim frm = StartPicker(DialogResult.Yes)
        ' Setting Text alone runs the search; the list changes without any button press.
        frm.TxSearchWords.Text = "plate"
        Assert.Equal({"Plate  1 x  2", "Plate  1 x 10"}, Listed(frm))
        Assert.Equal("number of entries: 2 parts", frm.lblNumberOfEntries.Text)
        ' Words separated by spaces must all match: "brick" and "10" leave only the 1 x 10 brick.
        frm.TxSearchWords.Text = "brick 10"
        Assert.Equal({"Brick  1 x 10"}, Listed(frm))
        ' A comma separates alternatives; the hits of each side are listed together.
        frm.TxSearchWords.Text = "plate 2, technic"
        Assert.Equal({"Plate  1 x  2", "Technic Pin with Friction"}, Listed(frm))
        ' Both words occur in this part's description and KEYWORDS line, and in no other file.
        frm.TxSearchWords.Text = "friction pin"
        Assert.Equal({"Technic Pin with Friction"}, Listed(frm))
        ' A word with "?" is taken as a pattern and here matches the file name rather than the
        ' description.
        frm.TxSearchWords.Text = "4477.d?t"
        Assert.Equal({"Plate  1 x 10"}, Listed(frm))
        ' A pattern word counts each file once, however many keys it matches (1 and 10).
        frm.TxSearchWords.Text = "plate 1*"
        Assert.Equal({"Plate  1 x  2", "Plate  1 x 10"}, Listed(frm))
        frm.LboxLibrary.Items.Clear()
        ' The list was emptied first, so two entries coming back shows that Return reruns the
        ' current search.
        RaiseProtected(frm.TxSearchWords, "OnKeyDown", New KeyEventArgs(Keys.Return))
        Assert.Equal(2, frm.LboxLibrary.Items.Count)
        ' Skip(1) passes over the "Build database" caption; nothing else may have been shown.
        Assert.Empty(colCaptions.Skip(1))
    End Sub

    <Fact>
    Public Sub Hide_CheckboxesFilterTheListAndTheResults()
        Dim frm = StartPicker(DialogResult.Yes)
        ' Hide primitives removes both circles, the plain one and the one under 48.
        frm.chkBoxHidePrimitives.Checked = True
        Assert.DoesNotContain("Circle 1.0", Listed(frm))
        Assert.DoesNotContain("Hi-Res Circle 1.0", Listed(frm))
        frm.chkBoxHideSubparts.Checked = True
        Assert.DoesNotContain("~Brick  2 x  4 Side", Listed(frm))
        frm.TxSearchWords.Text = "brick"
        ' With the search active, the "~" and "_" boxes filter its results too, leaving only the
        ' two plain bricks.
        frm.chkBoxHideTildeParts.Checked = True
        frm.chkBoxHideUnderlineParts.Checked = True
        Assert.Equal({"Brick  1 x 10", "Brick  2 x  4"}, Listed(frm))
        ' The remaining hits come from the LDraw folder and are official, so hiding official parts
        ' empties the list.
        frm.chkBoxHideOfficial.Checked = True
        Assert.Empty(Listed(frm))
        Assert.Empty(colCaptions.Skip(1))
    End Sub

    <Fact>
    Public Sub Select_ShowsDetailsAndLoadsThePreview()
        Dim frm = StartPicker(DialogResult.Yes)
        ' Selecting by description fills the details box with the file's header lines and full
        ' path.
        frm.LboxLibrary.SelectedIndex = frm.LboxLibrary.FindStringExact("Technic Pin with Friction")
        Dim strDetails As String = frm.TxPartDetails.Text
        Assert.Contains("Name: 2780.dat", strDetails)
        Assert.Contains("Author: Test Author [tester]", strDetails)
        Assert.Contains("!LDRAW_ORG Part", strDetails)
        Assert.Contains("!KEYWORDS Connector, Friction Pin", strDetails)
        Assert.Contains("!CATEGORY Technic", strDetails)
        Assert.Contains(Path.Combine(strLDraw, "parts", "2780.dat"), strDetails)
        ' PPviewer is private and read by reflection; a non-zero pLDV is taken as the sign that
        ' the preview loaded the part.
        Dim objViewer As XMPD.LDView.Viewer = GetType(LDFind.frmPartPicker).GetField("PPviewer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm)
        Assert.NotEqual(IntPtr.Zero, objViewer.pLDV)
        Assert.Empty(colCaptions.Skip(1))
    End Sub

    <Fact>
    Public Sub Options_SaveKeepsFoldersAndCancelKeepsNothing()
        Dim frm = StartPicker(DialogResult.Yes)
        ' After Save the added folder is in gPathes and the picker marks the library for a
        ' rebuild.
        AddUnofficialFolderInOptions(frm)
        Assert.Equal({strUnofficial}, frm.gPathes)
        Assert.True(frm.boolLibraryNeedsRebuild)
        Assert.Equal("Rebuild", colCaptions.Last())
        ' Filled inside the dialog step, which runs during the click below; -1 would show that the
        ' step never ran.
        Dim strShownBasePath As String = ""
        Dim intPathesAfterRemove As Integer = -1
        ' Removing the only folder and then cancelling must leave the picker's folders as they
        ' were.
        OnDialog("frmOptions", Sub(frmDialog)
                                   Dim frmOpt As LDFind.frmOptions = CType(frmDialog, LDFind.frmOptions)
                                   strShownBasePath = frmOpt.TxLdrawBasePath.Text
                                   frmOpt.LBoxPathes.SelectedIndex = 0
                                   frmOpt.btnDelete.PerformClick()
                                   intPathesAfterRemove = frmOpt.LBoxPathes.Items.Count
                                   frmOpt.btnCancel.PerformClick()
                               End Sub)
        ' The rebuild flag is still set, so the "Rebuild" message follows the cancelled Options
        ' and is answered with OK.
        Answer(DialogResult.OK)
        frm.btnOption.PerformClick()
        ' Options shows the LDRAWDIR folder set by the constructor as base path.
        Assert.Equal(strLDraw, strShownBasePath)
        Assert.Equal(0, intPathesAfterRemove)
        Assert.Equal({strUnofficial}, frm.gPathes)
        Assert.DoesNotContain(colCaptions, Function(strCaption) strCaption.StartsWith("unexpected"))
    End Sub

    <Fact>
    Public Sub Rebuild_BuildsFromTheCurrentFoldersAndClearsTheRebuildFlag()
        Dim frm = StartPicker(DialogResult.Yes)
        AddUnofficialFolderInOptions(frm)
        ' Rebuild reads the LDraw folder and the added folder: 10 + 1 = 11 entries, with
        ' readme.txt not counted.
        frm.btnRebuild.PerformClick()
        Assert.Contains("Brick  1 x  1 Special", Listed(frm))
        Assert.Equal("number of entries: 11 parts", frm.lblNumberOfEntries.Text)
        ' After the rebuild, Options closed with Cancel no longer says a rebuild is due.
        OnDialog("frmOptions", Sub(frmDialog) CType(frmDialog, LDFind.frmOptions).btnCancel.PerformClick())
        frm.btnOption.PerformClick()
        Assert.False(frm.boolLibraryNeedsRebuild)
        ' The last caption is now the Options form itself, not a rebuild message.
        Assert.NotEqual("Rebuild", colCaptions.Last())
        Assert.DoesNotContain(colCaptions, Function(strCaption) strCaption.StartsWith("unexpected"))
    End Sub

    <Fact>
    Public Sub Close_OKAndCancelWriteSettingsThatTheNextStartRestores()
        ' Folders and hide box are changed directly on the picker and written out by closing with
        ' OK.
        Dim frm = StartPicker(DialogResult.Yes)
        frm.gPathes.Add(strUnofficial)
        frm.chkBoxHideTildeParts.Checked = True
        ' The designer hides OK and Cancel, so their Click is raised directly.
        RaiseProtected(frm.btnOK, "OnClick", EventArgs.Empty)
        Application.DoEvents()
        Assert.True(frm.IsDisposed)
        ' With LDRAWDIR cleared, the base path found by the next start can only come from the
        ' saved settings.
        Environment.SetEnvironmentVariable("LDRAWDIR", Nothing)
        frm = StartPicker()
        Assert.Equal(strLDraw, XMPD.Ldraw_Function.xmpd_LdrawBasePath)
        Assert.Equal({strUnofficial}, frm.gPathes)
        ' The added folder's file is not in the database yet and is listed by its description.
        Assert.Contains("Brick  1 x  1 Special", Listed(frm))
        Assert.True(frm.chkBoxHideTildeParts.Checked)
        ' The restored hide box filters the list as soon as the picker loads.
        Assert.DoesNotContain("~Moved to 3001", Listed(frm))
        frm.chkBoxHideTildeParts.Checked = False
        ' Button1 also closes the picker; the next start shows the box unchecked, so that close
        ' saved the settings too.
        RaiseProtected(frm.Button1, "OnClick", EventArgs.Empty)
        Application.DoEvents()
        frm = StartPicker()
        Assert.False(frm.chkBoxHideTildeParts.Checked)
        ' Only the very first start asked to build the database; every later start read it.
        Assert.Equal({"Build database"}, colCaptions)
    End Sub

    ''' <summary>
    ''' Paths under the LDraw folder are stored as %LDRAWDIR% paths and read back as full paths.
    ''' </summary>
    <Fact>
    Public Sub Rule_PathsUnderTheLDrawFolderAreStoredAsLDRAWDIR()
        Dim frm = StartPicker(DialogResult.Yes)
        Dim strPart As String = Path.Combine(strLDraw, "parts", "3001.dat")
        ' The saved index stores LDraw-folder files as %LDRAWDIR% followed by the path below that
        ' folder.
        Assert.Contains("FilenameWithPath=""%LDRAWDIR%" & Path.DirectorySeparatorChar & "parts", File.ReadAllText(Path.Combine(strSettings, "LDrawLibraryPartHeaderData.xml")))
        ' MakeBasedPath and GetBasedPath round-trip a path under the library.
        Assert.Equal(strPart, frm.GetBasedPath(frm.MakeBasedPath(strPart)))
        ' A path outside the LDraw folder comes back unchanged.
        Assert.Equal(Path.Combine(strUnofficial, "99001.dat"), frm.MakeBasedPath(Path.Combine(strUnofficial, "99001.dat")))
    End Sub

    ''' <summary>
    ''' Files of the LDraw folder are official and named as in their Name line; the .dat files of
    ''' an additional folder are unofficial.
    ''' </summary>
    <Fact>
    Public Sub Rule_LDrawFolderIsOfficialAndAdditionalFoldersAreNot()
        Dim objList As New XMPD.cls_LDraw_Partslst
        ' The LDraw folder alone gives the ten official entries.
        objList.CreatePartsListWithPrimitives(strLDraw, False, False)
        Dim objAdditional As New XMPD.cls_LDraw_Partslst
        ' The additional list reads the unofficial folder and the library's p folder a second
        ' time.
        objAdditional.CreatePartsList(New List(Of String) From {strUnofficial, Path.Combine(strLDraw, "p")}, False, False)
        ' The merged list has 11 entries, 10 of them official, so primitives read again from p add
        ' nothing and the unofficial part is the only new entry.
        objList.Add(objAdditional, True)
        Dim colEntries = Enumerable.Range(0, objList.Count).Select(Function(i) objList(i)).ToList()
        Assert.Equal(11, colEntries.Count)
        Assert.Equal(10, colEntries.Where(Function(objEntry) objEntry.IsOfficial).Count())
        Assert.False(colEntries.Single(Function(objEntry) objEntry.PartNumber = "99001.dat").IsOfficial)
        ' Part numbers keep the subfolder prefix of the Name line, with a backslash on every
        ' platform.
        Assert.Contains(colEntries, Function(objEntry) objEntry.PartNumber = "s\3001s01.dat")
        Assert.Contains(colEntries, Function(objEntry) objEntry.PartNumber = "48\4-4edge.dat")
        ' Building again into the same object yields 10, so the earlier 11 entries are replaced,
        ' not extended.
        objList.CreatePartsListWithPrimitives(strLDraw, False, True)
        Assert.Equal(10, objList.Count)
    End Sub

    ''' <summary>
    ''' Hide parts leaves "~" and "_" parts to their own boxes; the "~" box spares subparts.
    ''' </summary>
    <Fact>
    Public Sub Rule_TildeAndUnderlineDescriptions()
        Dim frm = StartPicker(DialogResult.Yes)
        ' Hide parts removes the five plain parts; the "_" and "~" parts, the subpart and both
        ' primitives remain.
        frm.chkBoxHideParts.Checked = True
        Assert.Equal({"_Brick  2 x  4 Red", "~Brick  2 x  4 Side", "~Moved to 3001", "Circle 1.0", "Hi-Res Circle 1.0"}.OrderBy(Function(s) s), Listed(frm).OrderBy(Function(s) s))
        frm.chkBoxHideTildeParts.Checked = True
        Assert.Contains("~Brick  2 x  4 Side", Listed(frm))
        Assert.DoesNotContain("~Moved to 3001", Listed(frm))
        frm.chkBoxHideUnderlineParts.Checked = True
        Assert.DoesNotContain("_Brick  2 x  4 Red", Listed(frm))
    End Sub
End Class
