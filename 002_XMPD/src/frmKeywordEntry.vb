''' <summary>
''' A dialog for editing a keyword line: the user types into txKeywords or adds entries picked from
''' lbOfficialKeywords, which are joined with ", " and kept to 80 characters. Adding works through
''' btnAddSelected_Click, which a double-click on the list also calls. OK and Cancel set
''' DialogResult before closing, so the code that shows the dialog can read the outcome and then the
''' text.
''' </summary>
Public Class frmKeywordEntry
    ''' <summary>
    ''' When True, each added entry is first passed through GetKeywordsNative. Nothing in this form
    ''' assigns it, so it stays False unless set from outside.
    ''' </summary>
    Friend boollocalisedkeywords As Boolean

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmKeywords_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Selecting all existing text lets new typing replace it at once.
        Me.txKeywords.SelectAll()
    End Sub

    Private Sub btnAddSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSelected.Click
        Dim strOutput As String
        ' A SelectedIndex of -1 means nothing is selected, so the click does nothing.
        If Not Me.lbOfficialKeywords.SelectedIndex = -1 Then
            If Me.txKeywords.Text.Length > 0 Then 'We already do have keywords entered in the box
                If boollocalisedkeywords Then
                    ' The line is built in full first so its length can be checked before the text
                    ' box changes. For example, 75 characters plus ", " plus a 4-character keyword
                    ' gives 81, which is rejected and leaves the text unchanged.
                    strOutput = Me.txKeywords.Text & ", " & Localisation.LDraw_Localisation.GetKeywordsNative(Me.lbOfficialKeywords.SelectedItem.ToString)
                    If strOutput.Length > 80 Then
                        MessageBox.Show("Can not add this entry as the line would exceed the limit of 80 characters.", "KEYWORDS line length")
                    Else
                        Me.txKeywords.Text &= ", " & Localisation.LDraw_Localisation.GetKeywordsNative(Me.lbOfficialKeywords.SelectedItem.ToString)
                    End If
                Else
                    strOutput = Me.txKeywords.Text & ", " & Me.lbOfficialKeywords.SelectedItem.ToString
                    If strOutput.Length > 80 Then
                        MessageBox.Show("Can not add this entry as the line would exceed the limit of 80 characters.", "KEYWORDS line length")
                    Else
                        Me.txKeywords.Text &= ", " & Me.lbOfficialKeywords.SelectedItem.ToString
                    End If
                End If
            Else 'First keyword entry for this part
                If boollocalisedkeywords Then
                    ' A first entry has no separator, so only the keyword itself counts toward the
                    ' limit.
                    strOutput = Localisation.LDraw_Localisation.GetKeywordsNative(Me.lbOfficialKeywords.SelectedItem.ToString)
                    If strOutput.Length > 80 Then
                        MessageBox.Show("Can not add this entry as the line would exceed the limit of 80 characters.", "KEYWORDS line length")
                    Else
                        Me.txKeywords.Text = Localisation.LDraw_Localisation.GetKeywordsNative(Me.lbOfficialKeywords.SelectedItem.ToString)
                    End If
                Else
                    strOutput = Me.lbOfficialKeywords.SelectedItem.ToString
                    If strOutput.Length > 80 Then
                        MessageBox.Show("Can not add this entry as the line would exceed the limit of 80 characters.", "KEYWORDS line length")
                    Else
                        Me.txKeywords.Text = Me.lbOfficialKeywords.SelectedItem.ToString
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub lbOfficialKeywords_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbOfficialKeywords.DoubleClick
        ' The same selection and length rules apply as for the button.
        Call btnAddSelected_Click(sender, e)

    End Sub

End Class
