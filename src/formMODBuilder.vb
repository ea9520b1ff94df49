''' <summary>
''' Main window of a mod-building tool, which points its working and mods folders at the startup
''' path and wires the controls on each tab to module-level routines and g_-prefixed globals that it
''' reads and sets. The Load handler is empty, so the window is filled only when initMainWindow is
''' called. Selection and click handlers refresh lists and then re-derive which buttons are enabled.
''' Every context-menu item goes to one click handler, which acts on the item's caption text or its
''' Name. Closing the form always runs closeApp first.
''' </summary>
Public Class formMODBuilder

    ''' <summary>
    ''' The panels are added in init_statusbar, which also adds this control to the form.
    ''' </summary>
    Public StatusBar As New ProgressStatus()

    'Context Menu constants
    Public Const context_select_all As String = "&Select All"
    Public Const context_select_none As String = "&Select None"
    Public Const context_iwd_clear As String = "&Clear"

    ''' <summary>
    ''' Reused for the iWD file list, and its items are rebuilt on each right click.
    ''' </summary>
    Dim context_iwd_list As New ContextMenu()

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Public Sub initMainWindow()
        ' The trailing backslash matters, because g_mods_dir is built by plain concatenation onto
        ' this value.
        g_working_dir = Application.StartupPath & "\"

        ' Resolves to a Mods folder beside the startup folder, e.g. C:\Tool\bin\ gives
        ' C:\Tool\bin\..\Mods.
        g_mods_dir = g_working_dir & "..\Mods"

        'Load Default Settings Into Memory
        load_def()
        'Load Previous Settings From File
        load_settings()

        'Create the statusbar, pretty planes
        init_statusbar()

        'Load IWD file list and display
        update_mod_dir_list(True)

        'Load available maps for the selected mod
        update_CC_mod_dir_list()

        'Initially update the mod list for the run_game tab
        update_run_game_mod_list()

        'update FF CSV list
        update_ff_csv_list()

        'Initialize the CSV Creator files filter menu
        init_cc_creator()

        'Init CC context menus
        init_cc_context_menus()
    End Sub
   

    Private Sub modbuilder_closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The CancelEventArgs is left alone, so the close always goes ahead after closeApp
        ' returns.
        closeApp()
    End Sub

    Private Sub init_statusbar()
        Dim statusbar_main_panel As New StatusBarPanel
        Dim statusbar_progressbar_panel As New StatusBarPanel

        statusbar_main_panel.Text = "Ready"
        ' The text panel has a fixed width of 500, and the Spring panel below takes whatever width
        ' is left.
        statusbar_main_panel.Width = 500

        statusbar_progressbar_panel.AutoSize = StatusBarPanelAutoSize.Spring

        With StatusBar
            .Panels.Add(statusbar_main_panel)
            .Panels.Add(statusbar_progressbar_panel)
            .ShowPanels = True
            .setProgressBar = 1
            ' ProgressBar throws ArgumentOutOfRangeException for values outside Minimum and
            ' Maximum, so any progress given to this bar must stay within 0 to 100.
            .progressBar.Minimum = 0
            .progressBar.Maximum = 100
            .progressBar.Style = ProgressBarStyle.Continuous
        End With

        Controls.Add(StatusBar)
    End Sub

    Private Sub mod_dir_list_changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mod_dir_list.SelectedIndexChanged
        ' The IWD and CSV lists for the newly selected mod are refreshed first, and the current
        ' CSV file name is cleared before the editor reloads.
        update_iwd_list(False)
        update_ff_csv_list()
        g_ff_csv_file = ""
        update_ff_csv()
        'update text used to monitor change from the default
        g_csv_text = frmMODBuilder.ff_csv.Text
    End Sub

    Private Sub ff_csv_refresh_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ff_csv_refresh_btn.Click
        ' A non-empty label marks unsaved edits, and the CSV is reloaded whether the user saves or
        ' answers No, so No discards the edits.
        If frmMODBuilder.csv_changed_label.Text <> "" Then
            Dim ret = MsgBox("CSV has changed, would you like to save it first?", vbYesNo, "CSV has Changed")
            If ret = vbYes Then
                mb_save_csv()
            End If
        End If

        update_ff_csv()
    End Sub

    Private Sub ff_csv_save_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ff_csv_save_btn.Click
        mb_save_csv()
    End Sub

    'Build Mod Button
    Private Sub build_mod_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles build_mod_btn.Click
        build_mod()
    End Sub

    'Initialize the context menu for the iWD file list
    Private Sub iwd_list_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles iwd_list.MouseDown
        ' The menu is rebuilt on every right click with the two selection items only, and it is
        ' shown at the click point relative to the list.
        If e.Button = MouseButtons.Right Then
            Dim ContextSelections As New ArrayList
            ContextSelections.Add(context_select_all)
            ContextSelections.Add(context_select_none)

            ' set_ContextHandler clears the menu before adding, so repeated right clicks don't
            ' pile up duplicate entries.
            set_ContextHandler(iwd_list, context_iwd_list, ContextSelections)

            iwd_list.ContextMenu = context_iwd_list
            iwd_list.ContextMenu.Show(iwd_list, New Point(e.X, e.Y))
        End If
    End Sub

    'Add the cc_filters to the context menu on the cc list
    Private Sub init_cc_context_menus()
        Dim menu_items As New ArrayList

        ' Each configured filter becomes a menu item that starts checked and is named cc_filters,
        ' so clicks on it reach the filter branch of context_menu_click.
        For i = 0 To g_cc_filters.Count - 1
            menu_items.Add(g_cc_filters(i))
        Next

        ' context_cc_files_list is built once here and not on each right click, so the check marks
        ' the user toggles persist between openings.
        set_ContextHandler(CC_files_list, context_cc_files_list, menu_items, True, "cc_filters")
    End Sub
    Private Sub cc_files_list_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CC_files_list.MouseDown
        If e.Button = MouseButtons.Right Then
            ' Only shows the prebuilt menu and doesn't rebuild it.
            CC_files_list.ContextMenu = context_cc_files_list
            CC_files_list.ContextMenu.Show(CC_files_list, New Point(e.X, e.Y))
        End If
    End Sub

    'Fill a context menu with the given selections
    Private Sub set_ContextHandler(ByVal sender As Object, ByVal context_menu As ContextMenu, ByVal menu_selections As ArrayList, Optional ByVal use_checks As Boolean = False, Optional ByVal name As String = "")
        ' Clearing first means the menu holds exactly the given selections afterwards, in list
        ' order.
        context_menu.MenuItems.Clear()

        Dim selection As String
        For Each selection In menu_selections
            AddContextMenu(context_menu, selection, use_checks, name)
        Next
    End Sub

    Private Sub AddContextMenu(ByVal context_menu As ContextMenu, ByVal Caption As String, Optional ByVal use_checks As Boolean = False, Optional ByVal name As String = "")
        Dim menu_item As New MenuItem
        menu_item.Text = Caption

        ' The check mark and the Name are set only in checkbox mode, and an empty name leaves the
        ' Name unset, so such an item can't match the filter branch.
        If use_checks Then
            menu_item.Checked = True
            If name <> "" Then
                menu_item.Name = name
            End If
        End If

        context_menu.MenuItems.Add(menu_item)
        ' Each newly created item gets its own handler, and every one points to the shared
        ' dispatcher.
        AddHandler menu_item.Click, AddressOf context_menu_click
    End Sub

    Private Sub context_menu_click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Caption text picks the list actions and the Name picks filter toggling; both checks run,
        ' so one item could trigger both.
        With CType(sender, MenuItem)
            If .Text = context_select_all Then
                iwd_list_select_all()
            ElseIf .Text = context_select_none Then
                iwd_list_select_none()
            ElseIf .Text = context_iwd_clear Then
                clear_iwd_list()
            End If

            ' The check is flipped before cc_refresh_filters runs, so the refresh sees the new
            ' state.
            If .Name = "cc_filters" Then
                If .Checked Then
                    .Checked = False
                Else
                    .Checked = True
                End If
                cc_refresh_filters()
            End If
        End With
    End Sub

    Private Sub build_ff_chkbox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles build_ff_chkbox.CheckedChanged
        enable_build()
    End Sub

    Private Sub build_iwd_chkbox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles build_iwd_chkbox.CheckedChanged
        enable_build()
    End Sub

    Private Sub enable_build()
        ' The build button is enabled when at least one checkbox is checked, e.g. FF checked with
        ' IWD unchecked enables it, and both unchecked disables it.
        Dim enabled As Boolean = False
        If build_ff_chkbox.Checked = True Then
            enabled = True
        End If

        If build_iwd_chkbox.Checked = True Then
            enabled = True
        End If

        If enabled = True Then
            build_mod_btn.Enabled = True
        Else
            build_mod_btn.Enabled = False
        End If
    End Sub

    'console related functions
    Private Sub clear_console_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clear_console_btn.Click
        clear_console()
    End Sub

    Private Sub AboutToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem1.Click
        AboutBox1.Show()
    End Sub

    Private Sub PreferencesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreferencesToolStripMenuItem.Click
        Preferences.ShowDialog()
    End Sub

    Private Sub BeginTutoralToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        start_tutorial()
    End Sub

    Private Sub ff_csv_list_changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ff_csv_list.SelectedIndexChanged
        ' The chosen file name is stored globally before update_ff_csv, which then loads that
        ' file.
        g_ff_csv_file = frmMODBuilder.ff_csv_list.Text
        update_ff_csv()
    End Sub

    Private Sub ff_csv_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ff_csv.TextChanged
        'to monitor changes of the csv
        update_csv_changed_status()
    End Sub

    Private Sub CC_mod_dir_list_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CC_mod_dir_list.SelectedIndexChanged
        'update CSV and Files list as needed
        update_CC_csv_list()
        ' The CSV list is refreshed before the files list for the newly selected mod.
        update_CC_files_list()

        'enable the new button
        frmMODBuilder.cc_new_csv.Enabled = True
    End Sub

    Private Sub CC_add_to_csv_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CC_add_to_csv_btn.Click
        'get files list, selected index
        Dim add_me As String = frmMODBuilder.CC_files_list.SelectedItem

        'call add function
        cc_add_to_csv(add_me)
    End Sub

    Private Sub CC_rem_from_csv_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CC_rem_from_csv_btn.Click
        'get selected index
        Dim rem_me As Integer = frmMODBuilder.CC_csv.SelectedIndex

        'call rem function
        cc_rem_from_csv(rem_me)
    End Sub

    'enable / disable add to csv button
    Private Sub CC_files_list_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CC_files_list.SelectedIndexChanged
        ' The add button tracks whether a file is currently selected.
        If CC_files_list.Text = "" Then
            CC_add_to_csv_btn.Enabled = False
        Else
            CC_add_to_csv_btn.Enabled = True
        End If
    End Sub

    Private Sub cc_new_csv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cc_new_csv.Click
        'launch new csv dialog and create
        If cc_new_csv_dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The CSV is created only when the dialog returns OK, and a cancel does nothing.
            create_new_csv()
        End If
    End Sub

    Private Sub CC_csv_list_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CC_csv_list.SelectedIndexChanged
        ' The selected CSV is loaded before Save is enabled or disabled, and an empty selection
        ' disables Save.
        cc_load_selected_csv()

        'If not csv files, disable buttons
        If CC_csv_list.Text = "" Then
            cc_save_csv.Enabled = False
        Else
            cc_save_csv.Enabled = True
        End If
    End Sub

    Private Sub CC_csv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CC_csv.SelectedIndexChanged
        'enable or disable buttons as needed
        If frmMODBuilder.CC_csv.Items.Count > 0 Then
            CC_rem_from_csv_btn.Enabled = True
        Else
            CC_rem_from_csv_btn.Enabled = False
        End If
    End Sub

    Private Sub cc_save_csv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cc_save_csv.Click
        ' The Boolean result picks the console message, and both messages show the path made from
        ' the mods folder, mod folder and CSV name.
        If cc_save_csv_file("save_current") = True Then
            consolePrint("^2Saved """ & g_mods_dir & "\" & frmMODBuilder.CC_mod_dir_list.Text & "\" & frmMODBuilder.CC_csv_list.Text & """ Successfully")
        Else
            consolePrint("Error: Failed to save, """ & g_mods_dir & "\" & frmMODBuilder.CC_mod_dir_list.Text & "\" & frmMODBuilder.CC_csv_list.Text & """")
        End If
    End Sub

    Private Sub run_game_mp_radial_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles run_game_mp_radial.CheckedChanged
        'update run game parameters
        update_run_game_parameters()
    End Sub

    Private Sub run_game_sp_radial_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles run_game_sp_radial.CheckedChanged
        update_run_game_parameters()
    End Sub

    Private Sub run_game_mod_list_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles run_game_mod_list.SelectedIndexChanged
        'update run game parameters
        update_run_game_parameters()
    End Sub

    Private Sub run_game_custom_params_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles run_game_custom_params.TextChanged
        'update game parameters
        update_run_game_parameters()
    End Sub

    Private Sub run_game_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles run_game_btn.Click
        ' A False result aborts the launch, so the game is started only after the running copy has
        ' been dealt with.
        If try_to_kill_game() = False Then
            Exit Sub
        End If

        'Wait until the game exits
        Do Until is_game_running() = False
            ' Polls every 100 ms on the UI thread, so the form doesn't respond until the game has
            ' exited.
            Sleep(100)
        Loop

        ' Runs only after is_game_running reports False.
        run_the_game()
    End Sub
End Class
