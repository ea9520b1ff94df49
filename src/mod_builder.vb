''' <summary>
''' Drives a mod-building form. It lists mod folders and the files under the selected folder that
''' can go into an IWD archive. It loads, tracks and saves the fast-file CSV as text, and runs the
''' build. build_mod runs build_fastfiles before build_iwdzip. build_fastfiles stages each CSV entry
''' into raw, moving any same-named raw file aside into raw\__TEMP first. It then runs
''' linker_pc.exe, copies the result to mod.ff, and restores raw. build_iwdzip writes the checked
''' IWD entries to 7za_filelist.txt and zips them with 7za. Every path is built from g_mods_dir plus
''' the text of mod_dir_list. g_ff_csv_file must be set by look_for_csv or update_ff_csv before
''' saving or building.
''' </summary>
Module mod_builder

    ''' <summary>
    ''' Rebuilds g_mods_list and the combo items together from the immediate subfolders of
    ''' g_mods_dir, so both hold the same names in the same order. It then refreshes the IWD list,
    ''' passing init through so that saved selections are restored only when asked.
    ''' </summary>
    Sub update_mod_dir_list(Optional ByVal init As Boolean = False)

        Dim mods_dir As New System.IO.DirectoryInfo(g_mods_dir)
        Dim mod_dir As String
        Dim mod_dirs() As System.IO.DirectoryInfo = mods_dir.GetDirectories()

        ' Both are cleared before refilling, so repeated calls do not duplicate entries.
        frmMODBuilder.mod_dir_list.Items.Clear()
        g_mods_list.Clear()
        For i As Integer = 0 To mod_dirs.Length - 1
            mod_dir = mod_dirs(i).Name
            g_mods_list.Add(mod_dir)
            frmMODBuilder.mod_dir_list.Items.Add(mod_dir)
        Next i

        update_iwd_list(init)
    End Sub

    ''' <summary>
    ''' Lists only top-level files of the selected mod folder. EndsWith(".csv") is case-sensitive,
    ''' so "A.CSV" is not listed, while the missingasset.csv exclusion ignores case.
    ''' </summary>
    Sub update_ff_csv_list()
        If frmMODBuilder.mod_dir_list.Text = "" Then Exit Sub

        Dim mod_dir As New System.IO.DirectoryInfo(g_mods_dir & "\" & frmMODBuilder.mod_dir_list.Text & "\")

        Dim mod_files() As System.IO.FileInfo = mod_dir.GetFiles()
        Dim file_string As String

        frmMODBuilder.ff_csv_list.Items.Clear()

        For i As Integer = 0 To mod_files.Length - 1
            file_string = mod_files(i).Name

            If (file_string.EndsWith(".csv")) Then
                If Not (file_string.ToLower = "missingasset.csv") Then
                    frmMODBuilder.ff_csv_list.Items.Add(file_string)
                End If
            End If
        Next
    End Sub

    Sub update_iwd_list(Optional ByVal init As Boolean = False)
        ' With no mod selected, the group box is disabled and the existing items are left as they
        ' were.
        If frmMODBuilder.mod_dir_list.Text = "" Then
            frmMODBuilder.iwd_file_list_groupbox.Enabled = False
            Exit Sub
        End If

        frmMODBuilder.iwd_file_list_groupbox.Enabled = True

        frmMODBuilder.iwd_list.Items.Clear()
        Dim mod_dir As New System.IO.DirectoryInfo(g_mods_dir & "\" & frmMODBuilder.mod_dir_list.Text)
        update_iwd_list_internal(mod_dir)

        ' On init, every listed path equal to an entry in g_mb_selected_files_from_cfg gets
        ' checked. Every item is compared with every entry.
        If (init) Then
            For x As Integer = 0 To frmMODBuilder.iwd_list.Items.Count - 1
                For y As Integer = 0 To g_mb_selected_files_from_cfg.Count - 1
                    If (g_mb_selected_files_from_cfg.Item(y) = frmMODBuilder.iwd_list.Items.Item(x)) Then
                        frmMODBuilder.iwd_list.SetItemChecked(x, True)
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Walks depth-first, listing subfolders before this folder's own files, so deeper files appear
    ''' above shallower ones. A folder whose subfolders can't be read is skipped entirely, along
    ''' with its own files.
    ''' </summary>
    Sub update_iwd_list_internal(ByVal dir As System.IO.DirectoryInfo)
        Dim inner_dirs() As System.IO.DirectoryInfo
        Try
            inner_dirs = dir.GetDirectories()
        Catch ex As Exception
            Exit Sub
        End Try

        If inner_dirs.Length > 0 Then
            For Each d In inner_dirs
                update_iwd_list_internal(d)
            Next
        End If

        Dim file_string As String
        ' location depends only on the mod root's full path, not on dir, so it is the same at
        ' every level of recursion.
        Dim location As Integer = New System.IO.DirectoryInfo(g_mods_dir & "\" & frmMODBuilder.mod_dir_list.Text).FullName.Length - frmMODBuilder.mod_dir_list.Text.Length + 1

        Dim mod_dir_files() As System.IO.FileInfo = dir.GetFiles()

        For Each f In mod_dir_files
            ' Entries are paths relative to the mod folder, such as "images\x.dds". This is the
            ' form written to 7za_filelist.txt for the zip step.
            If check_mod_file(f.Name) = False Then Continue For

            file_string = dir.FullName

            ' location is 1-based, so location plus the mod name's length is the 0-based index just
            ' past the backslash that follows the name. For "C:\mods\abc\images" and mod "abc",
            ' location is 9 and Substring(12) yields "images". For the mod root "C:\mods\abc", 12
            ' exceeds the length 11, so files there get no prefix.
            If (location + frmMODBuilder.mod_dir_list.Text.Length) <= file_string.Length Then
                file_string = file_string.Substring(location + frmMODBuilder.mod_dir_list.Text.Length) & "\"
            Else
                file_string = ""
            End If

            frmMODBuilder.iwd_list.Items.Add(file_string & f.Name)
        Next

    End Sub

    ''' <summary>
    ''' The extension is the text after the first dot, compared without case. For "mod.ff", pos is 4
    ''' and Substring(4) is "ff", so the file is rejected. For "a.b.iwd" the extension is "b.iwd",
    ''' which matches no entry. With no dot, InStr gives 0 and the whole name is compared.
    ''' </summary>
    Function check_mod_file(ByVal file_name As String) As Boolean
        Dim pos As Integer = InStr(file_name, ".")
        Dim extension As String = file_name.Substring(pos)

        Dim iwd_exts As New ArrayList
        iwd_exts.Add("lnk")
        iwd_exts.Add("ff")
        iwd_exts.Add("exe")
        iwd_exts.Add("iwd")
        iwd_exts.Add("log")
        iwd_exts.Add("lnk")
        iwd_exts.Add("bat")

        For Each ext As String In iwd_exts
            If (extension.ToLower = ext.ToLower) Then Return False
        Next
        Dim ignore_files As New ArrayList
        ignore_files.Add("missingasset.csv")

        For Each f As String In ignore_files
            If (f.ToLower = file_name.ToLower) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Falls back to the first CSV in the folder when none is chosen. GetFiles uses the name as a
    ''' search pattern to confirm the file exists before reading.
    ''' </summary>
    Sub update_ff_csv()
        If (g_ff_csv_file = "") Then look_for_csv()

        If (g_ff_csv_file = "") Then warning_popup("Could not locate any .CSV files in """ & frmMODBuilder.mod_dir_list.Text & """ MOD directory") : Exit Sub
        Dim mod_dir As New System.IO.DirectoryInfo(g_mods_dir & "\" & frmMODBuilder.mod_dir_list.Text)
        Dim csv_files() As System.IO.FileInfo = mod_dir.GetFiles(g_ff_csv_file)

        If csv_files.Length < 1 Then warning_popup("Unable to find file: " & g_ff_csv_file) : Exit Sub

        ' The text box is cleared before the open is attempted, so a failed open leaves it empty
        ' while g_csv_text keeps the previous baseline.
        frmMODBuilder.ff_csv.Clear()

        Dim line As String
        Dim full_csv As String = g_mods_dir & "\" & frmMODBuilder.mod_dir_list.Text & "\" & g_ff_csv_file
        Dim fs As System.IO.FileStream
        Try
            fs = New System.IO.FileStream(full_csv, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Catch ex As Exception
            warning_popup("Could not open file: " & full_csv & vbCrLf & vbCrLf & " Hint: Maybe Excel has the file open?")
            Exit Sub
        End Try

        Dim sr As New System.IO.StreamReader(fs)
        Do While (sr.Peek >= 0)
            line = sr.ReadLine()
            ' Each line is followed by CRLF, so the loaded text always ends with a line break when
            ' the file has any lines.
            frmMODBuilder.ff_csv.AppendText(line & vbCrLf)
        Loop

        sr.Close()
        fs.Close()
        ' This text is the baseline that update_csv_changed_status compares against to show
        ' unsaved edits.
        g_csv_text = frmMODBuilder.ff_csv.Text
        set_csv_changed_status(True)
        set_ff_csv_file()
    End Sub

    Sub set_ff_csv_file()
        frmMODBuilder.ff_csv_list.Text() = g_ff_csv_file
    End Sub

    ''' <summary>
    ''' Takes the first match in GetFiles order, and leaves g_ff_csv_file unchanged when there is
    ''' none; update_ff_csv checks for that. Both the extension test and the missingasset.csv test
    ''' here are case-sensitive.
    ''' </summary>
    Sub look_for_csv()
        Dim mod_dir As New System.IO.DirectoryInfo(g_mods_dir & "\" & frmMODBuilder.mod_dir_list.Text)
        Dim mod_files() As System.IO.FileInfo = mod_dir.GetFiles()

        For i As Integer = 0 To mod_files.Length - 1
            If mod_files(i).Name.EndsWith(".csv") And Not (mod_files(i).Name = "missingasset.csv") Then
                g_ff_csv_file = mod_files(i).Name
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' FileMode.Create truncates any existing file. WriteLine adds one more line break after text
    ''' that already ends in CRLF. Blank lines are skipped by ignore_csv_line at build time.
    ''' </summary>
    Sub save_ff_csv()
        If frmMODBuilder.mod_dir_list.Text = "" Then Exit Sub

        Dim csv As String = g_mods_dir & "\" & frmMODBuilder.mod_dir_list.Text & "\" & g_ff_csv_file
        Dim fs As New System.IO.FileStream(csv, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        Dim sw As New System.IO.StreamWriter(fs)
        sw.WriteLine(frmMODBuilder.ff_csv.Text)
        sw.Close()
        fs.Close()
    End Sub

    Sub iwd_list_select_all()
        For i As Integer = 0 To frmMODBuilder.iwd_list.Items.Count - 1
            frmMODBuilder.iwd_list.SetItemChecked(i, True)
        Next i
    End Sub

    Sub iwd_list_select_none()
        For i As Integer = 0 To frmMODBuilder.iwd_list.Items.Count - 1
            frmMODBuilder.iwd_list.SetItemChecked(i, False)
        Next i
    End Sub

    Sub clear_iwd_list()
        frmMODBuilder.iwd_list.Items.Clear()
    End Sub

    ''' <summary>
    ''' When run_after_build is set, the game is killed first and nothing is built if that fails.
    ''' Controls are locked for the duration and all are re-enabled at the end, whichever steps ran.
    ''' </summary>
    Sub build_mod()
        Dim run_after_build As Boolean = frmMODBuilder.build_then_run_game.Checked
        If run_after_build Then
            If Not try_to_kill_game() Then Exit Sub

            ' Polls every 100 ms with no time limit until is_game_running reports false.
            Do Until Not is_game_running()
                Sleep(100)
            Loop
        End If

        frmMODBuilder.build_mod_btn.Enabled = False

        Dim build_ff As Boolean = frmMODBuilder.build_ff_chkbox.Checked
        Dim build_iwd As Boolean = frmMODBuilder.build_iwd_chkbox.Checked

        If build_ff Then
            frmMODBuilder.ff_csv.Enabled = False
            frmMODBuilder.ff_csv_list.Enabled = False
            frmMODBuilder.ff_csv_refresh_btn.Enabled = False
            frmMODBuilder.ff_csv_save_btn.Enabled = False
        End If

        If build_iwd Then frmMODBuilder.iwd_list.Enabled = False

        If build_ff Then
            set_status("Building Fast Files...")
            build_fastfiles()
        End If

        If build_iwd Then
            set_status("Building IWD Files...")
            build_iwdzip()
        End If

        If run_after_build Then run_the_game()


        frmMODBuilder.build_mod_btn.Enabled = True

        frmMODBuilder.ff_csv.Enabled = True
        frmMODBuilder.iwd_list.Enabled = True
        frmMODBuilder.ff_csv_list.Enabled = True
        frmMODBuilder.ff_csv_refresh_btn.Enabled = True
        frmMODBuilder.ff_csv_save_btn.Enabled = True

        set_status("Ready")
    End Sub

    ''' <summary>
    ''' Case-sensitive suffix test against the three menu-related extensions.
    ''' </summary>
    Function is_menu(ByVal file_name As String) As Boolean
        Dim extensions As New ArrayList
        extensions.Add(".menu")
        extensions.Add(".inc")
        extensions.Add(".def")

        For Each ex As String In extensions
            If (file_name.EndsWith(ex)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Prefix tests drop comments, "ignore" and "col_map" rows, and every line beginning with
    ''' "sound". Only the empty string matches exactly, so a line of spaces is kept.
    ''' </summary>
    Function ignore_csv_line(ByVal line As String) As Boolean

        Dim ignore_list As New ArrayList
        ignore_list.Add("//")
        ignore_list.Add("ignore")
        ignore_list.Add("col_map")
        ignore_list.Add("sound")

        For Each l As String In ignore_list
            If line.StartsWith(l) Then Return True
        Next

        Dim ignore_exact_list As New ArrayList
        ignore_exact_list.Add("")

        For Each l As String In ignore_exact_list
            If line = l Then Return True
        Next

        Return False
    End Function

    Function csv_parse_sound_line(ByVal line As String) As String
        Return line
    End Function

    ''' <summary>
    ''' Strips trailing commas one at a time; for example, "maps/a.gsc,," becomes "maps/a.gsc". An
    ''' empty string returns at once.
    ''' </summary>
    Function clean_up_commas(ByVal line As String) As String
        Do Until line.EndsWith(",") = False
            line = line.Substring(0, line.Length - 1)
        Loop
        Return line
    End Function

    ''' <summary>
    ''' Parses the CSV from disk, not from the text box, so unsaved edits are not built. The entries
    ''' are staged into raw, the linker is run, and raw is put back.
    ''' </summary>
    Sub build_fastfiles()
        Dim files As ArrayList

        Dim pos As Integer

        Dim commands As String

        Dim csv_list As New ArrayList

        Dim csv_file As String = g_mods_dir & "\" & frmMODBuilder.mod_dir_list.Text & "\" & g_ff_csv_file
        Dim location As Integer

        location = InStr(g_ff_csv_file, ".")
        ' ff_name is the text before the first dot. For "mod.csv", location is 4 and Substring(0,
        ' 3) gives "mod".
        Dim ff_name As String = g_ff_csv_file.Substring(0, location - 1)
        Dim fs As New System.IO.FileStream(csv_file, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim sr As New System.IO.StreamReader(fs)

        Dim this_line As String
        Dim csv_filename As String
        Do While sr.Peek >= 0
            this_line = sr.ReadLine
            If (ignore_csv_line(this_line)) Then
                Continue Do
            End If

            If this_line.StartsWith("sound,") Then
                this_line = csv_parse_sound_line(this_line)
            End If

            ' pos is the 1-based position of the first comma, so Substring(pos) is everything
            ' after it. For "rawfile,maps/x.gsc", pos is 8, giving "maps/x.gsc". With no comma,
            ' pos is 0 and the whole line is kept.
            pos = InStr(this_line, ",")
            csv_filename = this_line.Substring(pos)

            csv_filename = clean_up_commas(csv_filename)

            csv_list.Add(csv_filename)
        Loop
        sr.Close()
        fs.Close()

        consolePrint("")
        consolePrint("^5Temporarily Copying Data from MOD directory to RAW directory...")
        Dim src As String = g_mods_dir & "\" & frmMODBuilder.mod_dir_list.Text
        Dim pre_existing_file_in_raw As Boolean = False

        Dim raw_source As String = src & "\"
        Dim raw As String = g_mods_dir & "\..\raw\"
        Dim raw_temp As String = g_mods_dir & "\..\raw\__TEMP\"

        For x As Integer = 0 To csv_list.Count - 1
            ' file_name = This will include the directory structure from ME_Default

            Dim file_name As String = csv_list(x)
            ' The same relative name is used under the mod folder, raw and raw\__TEMP, which lets
            ' the restore step map files back.
            pre_existing_file_in_raw = My.Computer.FileSystem.FileExists(raw & file_name)

            If pre_existing_file_in_raw Then
                ' If there are pre-existing files in the RAW dir which have the same name as the files
                ' we're about to copy over, then temporarily hide those __TEMP\ and copy the MOD versions
                ' over. After we build the Fast File, we'll then copy those original RAW files back over the MOD
                ' files and clean up

                ' Move the original file into a temp directory in raw
                Try
                    ' Creating a folder that already exists does not throw, so this runs safely
                    ' for every pre-existing file.
                    My.Computer.FileSystem.CreateDirectory(raw_temp)
                Catch ex As Exception
                    error_popup("Attempted to create a raw\__TEMP, but your computer will not let me... So you're going to have to make one by hand." & vbCrLf & "Until then, I will not continue the ""Build FF"" process.")
                    Exit Sub
                End Try

                Try
                    ' Without an overwrite flag, MoveFile throws when __TEMP already holds the
                    ' file. Returning skips the restore loops below, so files already moved or
                    ' copied stay where they are.
                    My.Computer.FileSystem.MoveFile(raw & file_name, raw_temp & file_name)
                Catch ex As Exception
                    error_popup("Tried to overwrite an existing raw\__TEMP file, which means something went wrong previously to just now, and the __TEMP directory was not fixed up properly." & vbCrLf & "I recommend you fixing up __TEMP by hand (ie move the files where they need to be and then delete __TEMP)." & vbCrLf & "Aborting Build Process.")
                    consolePrint("")
                    consolePrint("Error: Tried to overwrite an existing raw\__TEMP file, which means something went wrong previously to just now, and the __TEMP directory was not fixed up properly. I recommend you fixing up __TEMP by hand (ie move the files where they need to be and then delete __TEMP). Aborting Build Process.")
                    Exit Sub
                End Try
            End If

            If My.Computer.FileSystem.FileExists(raw_source & file_name) Then
                ' Overwrites raw with the mod's copy, since any original has already been moved
                ' aside.
                My.Computer.FileSystem.CopyFile(raw_source & file_name, raw & file_name, True)
            Else
                consolePrint("Error: Unable to find " & file_name & " in your MOD dir, possibly a type-o in your FF csv?")
            End If

            If frmMODBuilder.build_verbose_chkbox.Checked Then consolePrint(file_name & "...")
        Next x

        consolePrint("")
        consolePrint("^5Copying " & g_ff_csv_file & " to \zone_source")
        ' The linker is given ff_name, and the CSV is copied into zone_source under the same name.
        My.Computer.FileSystem.CopyFile(csv_file, g_mods_dir & "\..\zone_source\" & g_ff_csv_file, True)

        consolePrint("")
        consolePrint("")
        commands = "-language english -compress -cleanup """ & ff_name & """"

        If frmMODBuilder.build_verbose_chkbox.Checked Then commands = commands & " -verbose"

        ' The copy below reads zone\english\<name>.ff, so the linker must have finished writing
        ' that file by then. A failed link writes none, and the raw folder is still restored.
        If runProcess("linker_pc.exe", g_working_dir, commands, True, "Normal", False, "Building """ & ff_name & """ Fast File") Then
            consolePrint("")
            consolePrint("^5Copying " & ff_name & " Fast File to Mod Dir")
            ' The linker output is always installed as mod.ff, whatever the CSV is called.
            My.Computer.FileSystem.CopyFile(g_mods_dir & "\..\zone\english\" & ff_name & ".ff", src & "\mod.ff", True)
        End If

        consolePrint("")
        consolePrint("^5Restoring the Raw Directory...")
        ' Removes every listed entry from raw, whether it was staged from the mod or not.
        ' FileExists guards entries that were never copied.
        For x As Integer = 0 To csv_list.Count - 1
            ' file_name = This will include the directory structure from ME_Default
            Dim file_name As String = csv_list(x)
            If My.Computer.FileSystem.FileExists(raw & file_name) Then
                My.Computer.FileSystem.DeleteFile(raw & file_name)
            End If
            If frmMODBuilder.build_verbose_chkbox.Checked Then consolePrint(raw & file_name & "... Deleted")
        Next x

        consolePrint("")
        files = get_files(raw_temp, Nothing)
        Dim new_fileloc As String
        Dim loc As Integer

        For Each f As String In files
            ' Cuts each path just after "__TEMP\". In "C:\raw\__TEMP\maps\x.gsc", loc is 8 and
            ' Substring(14) gives "maps\x.gsc", which is then moved back under raw.
            loc = InStr(f, "__TEMP")
            new_fileloc = f.Substring(loc + 6)
            My.Computer.FileSystem.MoveFile(f, raw & new_fileloc)
            If frmMODBuilder.build_verbose_chkbox.Checked Then consolePrint(raw & new_fileloc & "... Restored")
        Next

        consolePrint("")
        consolePrint("^2Build FastFile Process is Complete")
        consolePrint("")
        consolePrint("")
    End Sub

    ''' <summary>
    ''' The archive is named after the mod folder and written inside it. An existing archive is
    ''' deleted first so 7za's "a" command starts a fresh zip instead of adding to the old one.
    ''' </summary>
    Sub build_iwdzip()
        Dim i As Integer
        consolePrint("")
        consolePrint("^5Building IWD")

        Dim files As New ArrayList()

        ' Only checked items are archived, in their displayed order.
        For i = 0 To frmMODBuilder.iwd_list.CheckedItems.Count - 1 Step 1
            files.Add(frmMODBuilder.iwd_list.CheckedItems.Item(i))
        Next i

        'zip commands
        Dim exe As String = g_working_dir & "7za.exe"
        Dim iwd As String = frmMODBuilder.mod_dir_list.Text & ".iwd"
        Dim file_dir As String = g_mods_dir & "\" & frmMODBuilder.mod_dir_list.Text
        Dim command As String


        consolePrint("")
        consolePrint("^2Creating 7za_filelist.txt...")
        consolePrint("")

        write_list_of_files(files, file_dir)


        ' If the old archive can't be deleted, 7za is not run. The list file is still removed
        ' afterward.
        If delete_file(file_dir & "\" & iwd) Then
            command = "a -r -tzip """ & iwd & """ @7za_filelist.txt"
            runProcess(exe, file_dir, command, True, "Normal", False, "Running 7za...")
        End If

        consolePrint("")
        consolePrint("Removing 7za_filelist.txt...")
        delete_file(file_dir & "\7za_filelist.txt")

        consolePrint("")
        consolePrint("^2Zipping IWD Process is Complete")
        consolePrint("")
        consolePrint("")
    End Sub

    ''' <summary>
    ''' One relative path per line; FileMode.Create replaces any list left from an earlier build.
    ''' </summary>
    Sub write_list_of_files(ByVal files As ArrayList, ByVal mod_dir As String)
        Dim fs As New System.IO.FileStream(mod_dir & "\7za_filelist.txt", System.IO.FileMode.Create, System.IO.FileAccess.Write)
        Dim sw As New System.IO.StreamWriter(fs)

        For i As Integer = 0 To files.Count - 1
            sw.WriteLine(files(i))
        Next
        sw.Close()
        fs.Close()
    End Sub

    ''' <summary>
    ''' Returns True when the file is gone or never existed. It returns False only when the delete
    ''' throws, after showing a popup and logging to the console.
    ''' </summary>
    Function delete_file(ByVal fullfile_name As String) As Boolean
        If My.Computer.FileSystem.FileExists(fullfile_name) Then
            Try
                My.Computer.FileSystem.DeleteFile(fullfile_name)
            Catch ex As Exception
                error_popup("Unable to access """ & fullfile_name & """" & vbCrLf & _
                        "Maybe the game is up an running or another application has it open. Try closing them and try again.")
                consolePrint("Error: Unable to access """ & fullfile_name & """")
                Return False
            End Try
            Return True
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' True means the text box matches the last loaded or saved text, which is shown as the saved
    ''' look. False means it has unsaved edits.
    ''' </summary>
    Sub update_csv_changed_status()
        If frmMODBuilder.ff_csv.Text = g_csv_text Then
            set_csv_changed_status(True)
        Else
            set_csv_changed_status(False)
        End If
    End Sub

    Sub mb_save_csv()
        save_ff_csv()
        ' The baseline is reset only after writing, so later edits compare against what is now on
        ' disk.
        g_csv_text = frmMODBuilder.ff_csv.Text
        set_csv_changed_status(True)
    End Sub

    ''' <summary>
    ''' Switches the colour, save-button caption and label between the saved look and the changed
    ''' look.
    ''' </summary>
    Sub set_csv_changed_status(ByVal status As Boolean)
        If status Then
            frmMODBuilder.ff_csv.BackColor = g_csv_saved_color
            frmMODBuilder.ff_csv_save_btn.Text() = "Save CSV"
            frmMODBuilder.csv_changed_label.Text() = ""
        Else
            frmMODBuilder.ff_csv.BackColor = g_csv_changed_color
            frmMODBuilder.ff_csv_save_btn.Text() = "Save CSV*"
            frmMODBuilder.csv_changed_label.Text() = "CSV changed..."
        End If
    End Sub

End Module
