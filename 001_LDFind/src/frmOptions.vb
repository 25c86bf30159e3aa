''' <summary>
''' Lets the user edit the LDraw base path and a list of extra search folders. On load it copies the
''' current base path and frmPartPicker.gPathes into its controls. The user can browse to add
''' folders, which skips any already listed, or remove the selected one. Save writes the base path
''' back only if that directory exists, replaces gPathes with the list box contents, and marks the
''' picker's library for rebuild; Cancel drops every edit.
''' </summary>
Public Class frmOptions
    Private Sub btnSearchLDrawBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchLDrawBase.Click
        Dim frmOpenPath As FolderBrowserDialog = New FolderBrowserDialog
        frmOpenPath.Description = "LDraw Base Path"
        frmOpenPath.ShowNewFolderButton = False
        ' Only an OK result changes the text box, so cancelling the dialog keeps the earlier path.
        If frmOpenPath.ShowDialog() = Windows.Forms.DialogResult.OK Then TxLdrawBasePath.Text = frmOpenPath.SelectedPath
    End Sub

    Private Sub btnSearchAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchAdd.Click
        With FolderBrowserDialog1
            .Description = "Additional pathes"
            .ShowNewFolderButton = False
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' A folder is skipped only when exactly the same path string is already listed.
                If Not LBoxPathes.Items.Contains(FolderBrowserDialog1.SelectedPath) Then LBoxPathes.Items.Add(FolderBrowserDialog1.SelectedPath)
            End If
        End With
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' SelectedIndex is -1 when nothing is selected, so the click then does nothing.
        If LBoxPathes.SelectedIndex <> -1 Then
            LBoxPathes.Items.RemoveAt(LBoxPathes.SelectedIndex)
        End If
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Get Values from base form
        If XMPD.Ldraw_Function.xmpd_LdrawBasePath.Length > 0 Then TxLdrawBasePath.Text = XMPD.Ldraw_Function.xmpd_LdrawBasePath
        For c As Integer = 0 To frmPartPicker.gPathes.Count - 1
            LBoxPathes.Items.Add(frmPartPicker.gPathes.Item(c))
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing anything back; list edits are discarded. Close ends ShowDialog
        ' first: under Mono, Dispose alone leaves the picker disabled.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'Send values to base form
        If IO.Directory.Exists(TxLdrawBasePath.Text) Then
            XMPD.Ldraw_Function.xmpd_LdrawBasePath = TxLdrawBasePath.Text
        End If
        ' Clearing first makes removals and the list's order carry over.
        frmPartPicker.gPathes.Clear()
        For c As Integer = 0 To LBoxPathes.Items.Count - 1
            frmPartPicker.gPathes.Add(LBoxPathes.Items(c).ToString)
        Next
        ' A rebuild is requested on every save, even an unchanged one.
        frmPartPicker.boolLibraryNeedsRebuild = True
        Me.Close()
        Me.Dispose()
    End Sub
End Class
