''' <summary>
''' Opens the about box and the history entry form and checks that their logo image and icon load.
''' </summary>
Public Class FormResourceTests
    <Fact>
    Public Sub FormsWithResourcesOpen()
        Using frm As New XMPD.frmPrimGenAboutBox
            frm.Show()
            Assert.NotNull(frm.LogoPictureBox.Image)
        End Using
        Using frm As New XMPD.frmHistoryEntry
            Assert.NotNull(frm.Icon)
        End Using
    End Sub
End Class
