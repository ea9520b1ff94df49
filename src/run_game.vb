' Builds a game command line from the mod builder form's controls and then launches it. Changes to
' the mod list or to any option call update_run_game_parameters. That method writes the full
' executable path followed by the arguments into run_game_params. run_the_game later splits that
' same text back into an executable and its arguments.
Imports System.IO

Module run_game
    Public Sub update_run_game_mod_list()
        frmMODBuilder.run_game_mod_list.Items.Clear()
        For i = 0 To g_mods_list.Count() - 1
            frmMODBuilder.run_game_mod_list.Items.Add(g_mods_list(i))

        Next i

        update_run_game_parameters()
    End Sub

    Public Sub update_run_game_parameters()
        ' With no working folder chosen there is nothing to build, so run_game_params keeps its
        ' old text.
        If g_working_dir Is Nothing Then
            Exit Sub
        End If

        ' The game executables sit in the parent of g_working_dir, and FullName resolves the "..".
        Dim rootdir As String = g_working_dir + "..\"
        Dim dirInfo As DirectoryInfo = New DirectoryInfo(rootdir)

        Dim exe As String
        Dim ret As String = dirInfo.FullName

        If (frmMODBuilder.run_game_mp_radial.Checked) Then
            exe = "iw3mp.exe"
        Else
            exe = "iw3sp.exe"
        End If

        ret = ret + exe

        ' Mod list
        If Not frmMODBuilder.run_game_mod_list.Text = "" Then
            ' The +set fs_game argument points the game at the selected folder under mods.
            ret = ret + " +set fs_game mods/" + frmMODBuilder.run_game_mod_list.Text
        End If

        Dim value As String
        Dim variable As String
        Dim cb As ComboBox
        Dim lb As Label
        Dim new_panel As Panel

        Dim i As Integer
        ' The loop bound is inclusive. In each child panel of the groupbox, the combo box is at
        ' index 0 and its label is at index 1.
        For i = 0 To g_run_options_count

            new_panel = frmMODBuilder.run_game_options_groupbox.Controls(i)
            cb = new_panel.Controls(0)

            If cb.Text = "" Then
                Continue For
            End If

            lb = new_panel.Controls(1)

            ' The label reads "name (description)"; the variable is the name.
            variable = lb.Text.Split(" ")(0)
            value = cb.Text
            ret = ret + " +set " + variable + " " + value

        Next i

        If Not frmMODBuilder.run_game_custom_params.Text = "" Then
            ret = ret + " " + frmMODBuilder.run_game_custom_params.Text
        End If

        frmMODBuilder.run_game_params.Text = ret
    End Sub

    Public Sub run_game_option_changed(ByVal sender As System.Object, ByVal e As EventArgs)
        update_run_game_parameters()
    End Sub

    Public Sub run_the_game()

        Dim params As String
        params = frmMODBuilder.run_game_params.Text


        ' Example: for "C:\g\iw3mp.exe +set a b", InStr gives the 1-based position p of ".exe".
        ' Substring(0, p+3) then ends right after "exe", and Substring(p+3) keeps " +set a b".
        Dim ind As Integer = InStr(params, ".exe")

        Dim exe_full_path As String = params.Substring(0, ind + 3)

        ' This recomputes the same root folder that update_run_game_parameters used and passes it
        ' to runProcess.
        Dim rootdir As String = g_working_dir + "..\"
        Dim dirInfo As DirectoryInfo = New DirectoryInfo(rootdir)
        rootdir = dirInfo.FullName()


        Dim game_args As String = params.Substring(ind + 3)
        runProcess(exe_full_path, rootdir, game_args, False, "Normal", False, "Running Game: " + vbCrLf + _
        params)
      End Sub
End Module
