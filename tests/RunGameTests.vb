''' <summary>
''' Checks the Run Game tab. SetChoices picks single or multi player, the mod name, the developer
''' option (with developer_script and logfile left blank) and custom parameters. Tests then read
''' either the command line the tab builds in run_game_params or the command lines of running games
''' from Games. StopGames runs before and in Finally, so each test starts and ends with no game
''' running. A game already running makes the run button ask "Game Running", which Harness.Answer
''' answers.
''' </summary>
Public Class RunGameTests

    ''' <summary>Sets the Run Game tab's choices: exe, mod, the developer option and custom parameters.</summary>
    Private Shared Sub SetChoices(ByVal sp As Boolean, ByVal modName As String, ByVal developer As String, ByVal custom As String)
        With frmMODBuilder
            .main_tab.SelectedTab = .run_game_tab
            .run_game_sp_radial.Checked = sp
            .run_game_mp_radial.Checked = Not sp
            .run_game_mod_list.Text = modName
            For Each name In {"developer", "developer_script", "logfile"}
                RunOption(name).SelectedItem = If(name = "developer", developer, "")
            Next
            .run_game_custom_params.Text = custom
        End With
    End Sub

    <Fact>
    Public Sub CommandLineIsMadeFromTheChoices()
        OnUi(Sub()
                 SetChoices(True, "alpha", "1", "+map mp_arena")
                 ' Order is the exe path, then +set fs_game mods/<mod>, then +set developer, then
                 ' the custom text, separated by single spaces.
                 Assert.Equal(Path.Combine(Game, "iw3sp.exe") & " +set fs_game mods/alpha +set developer 1 +map mp_arena", frmMODBuilder.run_game_params.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub BlankChoicesAddNothingAndMpPicksItsExe()
        OnUi(Sub()
                 SetChoices(False, "", "", "")
                 ' Blank choices add nothing, not even a trailing space, and multi player picks
                 ' iw3mp.exe.
                 Assert.Equal(Path.Combine(Game, "iw3mp.exe"), frmMODBuilder.run_game_params.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub RunGameStartsTheGameWithTheCommandLine()
        StopGames()
        Try
            OnUi(Sub()
                     SetChoices(False, "beta", "2", "")
                     frmMODBuilder.run_game_btn.PerformClick()
                 End Sub)
            Assert.Equal({Path.Combine(Game, "iw3mp.exe") & " +set fs_game mods/beta +set developer 2"}, Games().Values)
        Finally
            StopGames()
        End Try
    End Sub

    <Theory>
    <InlineData("Yes")>
    <InlineData("No")>
    Public Sub ARunningGameIsStoppedFirstOnlyWhenTheUserAgrees(ByVal answer As String)
        StopGames()
        Dim old = StartGame()
        Try
            OnUi(Sub()
                     SetChoices(True, "alpha", "", "")
                     Harness.Answer(answer)
                     frmMODBuilder.run_game_btn.PerformClick()
                 End Sub)
            Assert.Equal("Game Running", Shown.Last())
            If answer = "Yes" Then
                Assert.Equal({Path.Combine(Game, "iw3sp.exe") & " +set fs_game mods/alpha"}, Games().Values)
            Else
                ' No must leave the old game as the only one and start none.
                Assert.Equal({old}, Games().Keys)
            End If
        Finally
            StopGames()
        End Try
    End Sub

End Class
