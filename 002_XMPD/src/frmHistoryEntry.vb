' Collects one history entry (author, change text and date) in a dialog that returns OK or Cancel
' through DialogResult. The caller sets the two public fields before showing the form, and three
' preset buttons fill every field with fixed values, then close the form as OK.
Option Strict Off
Option Explicit On
Public Class frmHistoryEntry
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Date text the first preset writes into the date picker; if it is left empty, that preset
    ''' uses the current formatted date.
    ''' </summary>
    Public strDateLUTParts As String = ""
    ''' <summary>
    ''' Author text the preparation preset copies into the author box.
    ''' </summary>
    Public strdefAuthorUserName As String = ""

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnAddUniverseTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUniverseTeam.Click
        txAuthor.Text = "{The LEGO Universe Team}"
        txChange.Text = "Original part shape"
        ' A non-empty stored date wins, so the date picker shows the caller's value instead of
        ' today's.
        If strDateLUTParts.Length > 0 Then
            DateTimePicker1.Text = strDateLUTParts
        Else
            DateTimePicker1.Text = LDraw_GetFormatDateCurrent()
        End If
        ' Reusing the OK handler closes the form with an OK result, so the caller takes the preset
        ' fields as an accepted entry.
        cmdOK_Click(sender, e)

    End Sub

    Private Sub btnAddPreparation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPreparation.Click
        txAuthor.Text = strdefAuthorUserName
        txChange.Text = "File preparation for LDraw Parts Tracker"
        DateTimePicker1.Text = LDraw_GetFormatDateCurrent()
        cmdOK_Click(sender, e)
    End Sub

    Private Sub btnAddLDDLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddLDDLines.Click
        txAuthor.Text = "{LEGO Digital Designer}"
        txChange.Text = "Original part shape"
        DateTimePicker1.Text = LDraw_GetFormatDateCurrent()
        cmdOK_Click(sender, e)
    End Sub
End Class
