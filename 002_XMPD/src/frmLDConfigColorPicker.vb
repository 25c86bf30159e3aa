''' <summary>
''' Lets the user choose a color either from the predefined rows of the DGWColors grid or from a
''' custom color dialog, filling the name, value and code boxes plus a preview swatch. OK puts the
''' chosen code into Tag and hides the form, while Cancel closes it and leaves Tag untouched. The
''' shared boolColorPickerIsLoading flag blocks grid selection handling until the form first paints.
''' </summary>
Public Class frmLDConfigColorPicker

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        ' Tag carries the code back; the form is hidden rather than closed.
        Tag = Me.TxColorCode.Text
        Me.Hide()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub DGWColors_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGWColors.SelectionChanged
        ' Selection changes raised while the grid is still loading are ignored, since the flag is
        ' only cleared by the first Paint.
        If boolColorPickerIsLoading Then Exit Sub

        ' Grid columns are read as: 0 code, 1 name, 2 value, and 3 a cell whose background color
        ' serves as the swatch.
        Me.TxColorName.Text = DGWColors.CurrentRow.Cells(1).Value.ToString
        TxColorValue.Text = DGWColors.CurrentRow.Cells(2).Value.ToString
        TxColorCode.Text = DGWColors.CurrentRow.Cells(0).Value.ToString
        PictureBoxColorPreview.BackColor = DGWColors.CurrentRow.Cells(3).Style.BackColor
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim colRed, colGreen, colBlue As Integer

        With ColorDialog1
            .AllowFullOpen = True
            .AnyColor = True
            .FullOpen = True
            ' The dialog opens on the color currently shown in the preview.
            .Color = Me.PictureBoxColorPreview.BackColor
        End With
        ' Update the text boxes and the preview if the user clicks OK 
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            colRed = ColorDialog1.Color.R
            colGreen = ColorDialog1.Color.G
            colBlue = ColorDialog1.Color.B
            ' A custom color matches no grid row, so its name is set to "undefined".
            Me.TxColorName.Text = "undefined"
            Me.TxColorValue.Text = "#" + LDraw_GetStringHex2Long(colRed) + LDraw_GetStringHex2Long(colGreen) + LDraw_GetStringHex2Long(colBlue)
            ' The code uses the same three channel strings as the value, but with the prefix "0x2"
            ' instead of "#".
            Me.TxColorCode.Text = "0x2" + LDraw_GetStringHex2Long(colRed) + LDraw_GetStringHex2Long(colGreen) + LDraw_GetStringHex2Long(colBlue)
            Me.PictureBoxColorPreview.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub frmLDConfigColorPicker_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The first Paint ends the loading phase, so later grid selections update the fields.
        boolColorPickerIsLoading = False
    End Sub


End Class
