''' <summary>
''' Checks the About and Preferences menu items. The About box is opened without being modal: the
''' step goes on after the click, finds the box in Application.OpenForms and clicks OK on it
''' directly. Preferences is modal, so it is answered by a handler queued in Dialogs. That handler
''' keeps the form, so its DialogResult and visibility can be read after OnUi returns.
''' </summary>
Public Class MenuTests

    <Fact>
    Public Sub HelpAboutShowsTitleAndVersionAndOkClosesIt()
        OnUi(Sub()
                 frmMODBuilder.AboutToolStripMenuItem1.PerformClick()
                 Dim about = Application.OpenForms.OfType(Of AboutBox1)().Single()
                 Assert.True(about.Visible)
                 Assert.Equal(frmMODBuilder.Text, about.LabelProductName.Text)
                 Assert.Equal(frmMODBuilder.Label1.Text, about.LabelVersion.Text)
                 Click(about, "OK")
                 Assert.Empty(Application.OpenForms.OfType(Of AboutBox1)())
             End Sub)
    End Sub

    <Theory>
    <InlineData("OK", DialogResult.OK)>
    <InlineData("Cancel", DialogResult.Cancel)>
    Public Sub EditPreferencesOpensTheDialogThatItsButtonsClose(ByVal button As String, ByVal result As DialogResult)
        Dim dialog As Form = Nothing
        OnUi(Sub()
                 Dialogs.Enqueue(Sub(f)
                                     dialog = f
                                     Click(f, button)
                                 End Sub)
                 frmMODBuilder.PreferencesToolStripMenuItem.PerformClick()
             End Sub)
        Assert.IsType(Of Preferences)(dialog)
        Assert.False(dialog.Visible)
        Assert.Equal(result, dialog.DialogResult)
    End Sub

End Class
