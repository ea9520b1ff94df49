''' <summary>
''' On load, opens the main window through modbuilder_init, then minimizes, disables and hides
''' itself.
''' </summary>
Public Class fakeform

    Private Sub fakefrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        modbuilder_init()
        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Me.Enabled = False
        Me.Opacity = 0
        Me.Visible = False
    End Sub

End Class
