Public Class AboutBox
    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The same title and version that FormMain_Load puts in the main window's title.
        Me.Text = "About " & My.Application.Info.Title
        LabelProductName.Text = My.Application.Info.Title
        LabelVersion.Text = "Ver. " & My.Application.Info.Version.ToString()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub
End Class
