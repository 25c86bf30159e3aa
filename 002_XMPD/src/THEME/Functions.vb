' Theme_Box fills a modal frmThemeEntry combo box with the names Ldraw_Function.LoadThemes returns
' for the base path. It preselects the name equal to the given theme, ignoring case. It returns
' the chosen name when the dialog closes with OK and an empty string otherwise, and disposes the
' form on both paths.
Imports System.Collections.Specialized
Imports System.Xml.XPath

Namespace THEME
Public Class Functions


    Function Theme_Box(Optional Theme As String = "") As String
        Dim i As Integer
        Dim col As System.Collections.Specialized.StringCollection
        Dim Ausgabe As String

        Dim MYwnd As New frmThemeEntry
        MYwnd.Text = "Theme"

        col = Ldraw_Function.LoadThemes(Ldraw_Function.xmpd_LdrawBasePath)

        MYwnd.ComboBoxTHEME.Items.Clear()
        For i = 0 To col.Count - 1
            MYwnd.ComboBoxTHEME.Items.Add(col.Item(i))
        Next

        For i = 0 To MYwnd.ComboBoxTHEME.Items.Count - 1
            ' The loop does not stop at a match, so when several names match, the last one stays
            ' selected.
            If MYwnd.ComboBoxTHEME.Items(i).ToString.ToUpper = Theme.ToUpper Then
                MYwnd.ComboBoxTHEME.SelectedIndex = i
            End If
        Next

        MYwnd.ShowDialog()
        If MYwnd.DialogResult = Windows.Forms.DialogResult.OK Then
            Ausgabe = MYwnd.ComboBoxTHEME.Items.Item(MYwnd.ComboBoxTHEME.SelectedIndex).ToString

            MYwnd.Dispose()
            Return Ausgabe
        Else
            MYwnd.Dispose()
            Return ""
        End If

    End Function

End Class
End Namespace
