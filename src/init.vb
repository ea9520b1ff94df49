''' <summary>
''' Holds the program-wide state the other modules share: folder paths, the CSV rule table, file
''' lists, the filter menu and the new-CSV templates. modbuilder_init shows the main form, runs its
''' initialization and then sets the version label.
''' </summary>
Module init

    Public g_working_dir As String
    Public g_settingsfile As String = "modbuilder.cfg"
    Public g_def_file As String = "modbuilder.def"
    Public g_ff_csv_file As String = ""

    Public g_mods_dir As String

    Public AppRunning As Boolean = True

    Public g_version As String = "Build #5"
    Public frmMODBuilder As New formMODBuilder
    Public g_cc_asset_dirs As New ArrayList
    Public g_cc_ignore_ext As New ArrayList
    Public g_cc_ignore_dir As New ArrayList
    Public g_cc_filters As New ArrayList
    ''' <summary>
    ''' Unfiltered copy of the file picker list, which cc_refresh_filters rebuilds the picker from.
    ''' </summary>
    Public g_cc_files As New ArrayList
    Public context_cc_files_list As New ContextMenu()
    Public g_mb_selected_files_from_cfg As New ArrayList
    Public g_run_options_count As Integer = 0

    Public g_mods_list As New ArrayList

    Public g_cc_csv_data As New ArrayList
    Public g_csv_text As String = ""
    Public g_csv_saved_color As Color = Color.FromArgb(255, 255, 255)
    Public g_csv_changed_color As Color = Color.FromArgb(255, 255, 166)

    Declare Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Integer)
    ''' <summary>
    ''' One rule of g_cc_csv_data: src_dir is a path fragment or a "*.ext" pattern, dest_dir "*"
    ''' keeps subfolders and "" adds no prefix, and extension replaces the file's own.
    ''' </summary>
    Public Structure cc_csv_data
        Dim src_dir As String
        Dim type As String
        Dim dest_dir As String
        Dim extension As String

    End Structure

    Public g_progress_status As Decimal

    Public g_new_sp_map_template As New ArrayList
    Public g_new_mp_map_template As New ArrayList


    Public g_new_csv_type As String
    Public g_new_csv_name As String


    Public Sub modbuilder_init()
        frmMODBuilder.Show()
        frmMODBuilder.initMainWindow()
        frmMODBuilder.Label1.Text = g_version

    End Sub

End Module
