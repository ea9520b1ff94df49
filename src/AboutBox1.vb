Public Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The same version text that the main window's Label1 shows.
        Me.Text = "About " & Application.ProductName
        Me.LabelProductName.Text = Application.ProductName
        Me.LabelVersion.Text = init.g_version
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

End Class
