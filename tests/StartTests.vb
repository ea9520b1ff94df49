''' <summary>
''' Tests the main mod-builder window on its UI. One test checks the window is shown, the version
''' label matches g_version, and each of the three mod lists holds the same three mods. The other
''' sets every build and run control on the form and calls save_settings. It then changes each
''' control, calls load_settings, and checks that the saved values come back. Last, it reads the
''' files written to disk.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowComesUpWithVersionAndMods()
        OnUi(Sub()
                 Assert.True(frmMODBuilder.Visible)
                 Assert.Equal(g_version, frmMODBuilder.Label1.Text)
                 For Each list In {frmMODBuilder.mod_dir_list, frmMODBuilder.CC_mod_dir_list, frmMODBuilder.run_game_mod_list}
                     ' Sorting first makes the check ignore list order; Assert.Equal then compares
                     ' the sequences element by element.
                     Assert.Equal({"alpha", "beta", "my mod"}, list.Items.Cast(Of String)().OrderBy(Function(m) m))
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAndLoadedBack()
        MakeMod("alpha")
        MakeMod("beta")
        WriteFile("Mods/beta/second.csv", "rawfile,maps/mp/beta.gsc")
        OnUi(Sub()
                 With frmMODBuilder
                     Choose(.mod_dir_list, "beta")
                     Choose(.ff_csv_list, "second.csv")
                     ' IndexOf gives -1 if "beta.csv" is not listed, and SetItemChecked then
                     ' throws, so the item must already be present.
                     .iwd_list.SetItemChecked(.iwd_list.Items.IndexOf("beta.csv"), True)
                     .build_ff_chkbox.Checked = True
                     .build_verbose_chkbox.Checked = False
                     .build_iwd_chkbox.Checked = True
                     .build_then_run_game.Checked = True
                     Choose(.CC_mod_dir_list, "alpha")
                     .run_game_sp_radial.Checked = True
                     Choose(.run_game_mod_list, "beta")
                     RunOption("developer").SelectedItem = "2"
                     .run_game_custom_params.Text = "+map mp_beta"
                     save_settings()

                     ' Every control gets a value different from the saved one, so each later
                     ' assertion can only pass if load_settings restored it.
                     Choose(.mod_dir_list, "alpha")
                     .build_ff_chkbox.Checked = False
                     .build_verbose_chkbox.Checked = True
                     .build_iwd_chkbox.Checked = False
                     .build_then_run_game.Checked = False
                     Choose(.CC_mod_dir_list, "beta")
                     .run_game_mp_radial.Checked = True
                     Choose(.run_game_mod_list, "alpha")
                     RunOption("developer").SelectedItem = ""
                     .run_game_custom_params.Text = ""

                     Assert.True(load_settings())
                     Assert.Equal("beta", .mod_dir_list.Text)
                     Assert.Equal("second.csv", g_ff_csv_file)
                     Assert.Equal("second.csv", .ff_csv_list.Text)
                     ' The order is ff, verbose, iwd, then run, matching the values set before
                     ' saving.
                     Assert.Equal({True, False, True, True}, {.build_ff_chkbox.Checked, .build_verbose_chkbox.Checked, .build_iwd_chkbox.Checked, .build_then_run_game.Checked})
                     Assert.Equal("alpha", .CC_mod_dir_list.Text)
                     Assert.True(.run_game_sp_radial.Checked)
                     Assert.Equal("beta", .run_game_mod_list.Text)
                     Assert.Equal("2", RunOption("developer").Text)
                     Assert.Equal("+map mp_beta", .run_game_custom_params.Text)
                 End With
             End Sub)
        Assert.Contains("mb_selected_files,beta.csv", ReadFile("bin/modbuilder.cfg"))
        ' Trim allows for surrounding whitespace, but otherwise the per-mod file must hold exactly
        ' this one line.
        Assert.Equal("ff_csv_file,second.csv", ReadFile("bin/beta.settings").Trim())
    End Sub

End Class
