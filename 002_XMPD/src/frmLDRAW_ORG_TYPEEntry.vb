''' <summary>
''' A dialog whose OK and Cancel buttons set DialogResult to the matching value before closing, so
''' the caller can tell which button ended it.
''' </summary>
Public Class frmLDRAW_ORG_TYPEEntry

    Private Sub BT_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_OK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub BT_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Cancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
End Class
