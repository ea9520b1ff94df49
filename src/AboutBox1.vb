Public Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The main window's title and the version text that its Label1 shows.
        Me.Text = "About " & init.frmMODBuilder.Text
        Me.LabelProductName.Text = init.frmMODBuilder.Text
        Me.LabelVersion.Text = init.g_version
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub

End Class
