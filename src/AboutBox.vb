''' <summary>
''' Fills the caption and Label1 from the application's assembly information, the title and the
''' product name with its version, and closes on OK.
''' </summary>
Public Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " + My.Application.Info.Title
        Label1.Text = My.Application.Info.ProductName + " v" + My.Application.Info.Version.ToString
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
