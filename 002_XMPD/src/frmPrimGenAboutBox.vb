Public NotInheritable Class frmPrimGenAboutBox

    Private Sub frmPrimGenAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        ' The caption always shows the fixed product name, whatever the assembly title holds.
        Me.Text = String.Format("Info about {0}", "PrimGen2")
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("{0}.{1}.{2}.{3}", My.Application.Info.Version.Major.ToString("0"), My.Application.Info.Version.Minor.ToString("0"), My.Application.Info.Version.Build.ToString("0"), My.Application.Info.Version.Revision.ToString("0"))
        Me.LabelCopyright.Text = "copyright 2010 by Jonas Feldmark"
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = "Tool for generating primitives for the LDraw System of Tools." & vbNewLine _
                                    & "Based on Primitive Generator (PrimGen) from Oskar Brenning." & vbNewLine _
                                    & "With a helping hand from Ben Carver, Lena Ostrow and Tim Wallace."
    End Sub

    ''' <summary>
    ''' OKButton returns Cancel and is also the form's CancelButton, so Escape and this click both
    ''' close the dialog with the same result.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
