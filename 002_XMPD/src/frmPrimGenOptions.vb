' Lets the user browse for a viewer program and, on OK, puts the chosen file's path into the
' viewer path box, leaving it unchanged on cancel.
Imports System.IO

Partial Public Class frmPrimGenOptions

    Private Sub btnSearchViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchViewer.Click
        With OpenFileDialog1
            .Filter = "All Files(*.*)|*.*"
            .FilterIndex = 0
            If txViewerPath.Text.Trim.Length = 0 Then
                .InitialDirectory = Directory.GetCurrentDirectory
            Else
                ' GetFullPath resolves a relative entry against the current directory, so the
                ' dialog opens in the folder of the entered file.
                .InitialDirectory = Path.GetDirectoryName(Path.GetFullPath(txViewerPath.Text))
            End If
            .Multiselect = False
            .RestoreDirectory = True
            .CheckFileExists = True
            .CheckPathExists = True
            ' Prefills the current entry as the selected file.
            .FileName = txViewerPath.Text
            Select Case .ShowDialog
                Case System.Windows.Forms.DialogResult.OK
                    txViewerPath.Text = .FileName
                Case System.Windows.Forms.DialogResult.Cancel
                    'nothing to do
            End Select
        End With
    End Sub

End Class
