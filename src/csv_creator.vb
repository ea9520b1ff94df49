''' <summary>
''' Drives a CSV editor tab on the main form. It lists mod folders, the CSV files in the chosen mod,
''' and the files under that mod and the sibling raw folder, then turns picked files into CSV lines.
''' Each file path is matched against the rule table g_cc_csv_data to build a "type,path" line,
''' which is checked for duplicates before it is appended to the CSV list box. That list box is the
''' working copy: loading fills it from disk, adding and removing edit it, and saving writes it back
''' line by line. The visible file list is rebuilt from the g_cc_files snapshot through the
''' context-menu filters.
''' </summary>
Module csv_creator

    ''' <summary>
    ''' Puts the tab in its starting state with every CSV editing button disabled.
    ''' </summary>
    Public Sub init_cc_creator()
        frmMODBuilder.CC_add_to_csv_btn.Enabled = False
        frmMODBuilder.CC_rem_from_csv_btn.Enabled = False
        frmMODBuilder.cc_save_csv.Enabled = False
        frmMODBuilder.cc_new_csv.Enabled = False
    End Sub

    ''' <summary>
    ''' Rebuilds the mod list box from g_mods_list in the same order, clearing it first so entries
    ''' are not doubled.
    ''' </summary>
    Public Sub update_CC_mod_dir_list()
        frmMODBuilder.CC_mod_dir_list.Items.Clear()


        Dim a As Integer
        For a = 0 To g_mods_list.Count - 1
            frmMODBuilder.CC_mod_dir_list.Items.Add(g_mods_list(a))
        Next


    End Sub

    Public Sub update_CC_csv_list()


        ' With no mod selected there is no folder to scan, so the CSV list is left as it was.
        If frmMODBuilder.CC_mod_dir_list.Text = "" Then
            Exit Sub
        End If


        ' Only the top level of the mod folder is read, so CSV files in subfolders are not listed.
        Dim di As New IO.DirectoryInfo(g_mods_dir & "\" & frmMODBuilder.CC_mod_dir_list.Text & "\")
        Dim aryFi As IO.FileInfo() = di.GetFiles()

        Dim fileName As String

        ' Clearing both the items and the text drops the old selection, so a CSV from the previous
        ' mod cannot stay selected.
        frmMODBuilder.CC_csv_list.Items.Clear()
        frmMODBuilder.CC_csv_list.Text = ""

        Dim a As Integer
        For a = 0 To aryFi.Length - 1
            fileName = aryFi(a).Name
            ' The ".csv" test is case-sensitive, while the missingasset.csv exclusion ignores
            ' case; e.g. "A.CSV" is skipped and "MissingAsset.csv" is hidden.
            If fileName.EndsWith(".csv") Then
                If fileName.ToLower <> "missingasset.csv" Then
                    frmMODBuilder.CC_csv_list.Items.Add(fileName)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Fills the file picker with two sections, each headed by a marker line: the selected mod's
    ''' files shown from the mod folder name onward, then the raw folder's files shown from "raw\"
    ''' onward.
    ''' </summary>
    Public Sub update_CC_files_list()

        Dim a As Integer
        Dim raw_files As New ArrayList
        Dim mod_files As New ArrayList
        Dim ignore_dirs As New ArrayList
        Dim ffname As String
        Dim pos As Integer

        ignore_dirs.Add("__temp")
        ignore_dirs.Add("character")
        ignore_dirs.Add("material_properties")
        ignore_dirs.Add("phys_collmaps")
        ignore_dirs.Add("screenshots")
        ignore_dirs.Add("shadercache2")
        ignore_dirs.Add("shadercache")
        ignore_dirs.Add("shaders")
        ignore_dirs.Add("statemaps")
        ignore_dirs.Add("techniques")
        ignore_dirs.Add("techsets")
        ignore_dirs.Add("xmodelalias")
        ignore_dirs.Add("xmodelparts")
        ignore_dirs.Add("xmodelpieces")
        ignore_dirs.Add("xmodelsurfs")

        frmMODBuilder.CC_files_list.Items.Clear()

        ' The trailing backslash makes the InStr below match the mod folder itself rather than a
        ' longer folder name that starts with it, e.g. "mymod\" does not match "mymod2\".
        Dim selModName As String = frmMODBuilder.CC_mod_dir_list.Text & "\"

        frmMODBuilder.CC_files_list.Items.Add(frmMODBuilder.CC_mod_dir_list.Text & " ---------------")
        mod_files = get_files(g_mods_dir & "\" & selModName, g_cc_ignore_dir)
        Dim fname As String
        For Each fname In mod_files
            ' InStr is 1-based, so subtracting 1 gives the 0-based start for Substring; e.g.
            ' "C:\g\mods\mymod\a.gsc" gives pos 10 and "mymod\a.gsc".
            pos = InStr(fname, selModName) - 1
            ffname = fname.Substring(pos)
            If check_extension(ffname, g_cc_ignore_ext) Then
                frmMODBuilder.CC_files_list.Items.Add(ffname)
            End If
        Next

        '-------------------------------------------------------------------------

        frmMODBuilder.CC_files_list.Items.Add("RAW ---------------")
        ' The raw folder is a sibling of the mods folder, reached through "..", and its paths are
        ' cut so they start at "raw\".
        raw_files = get_files(g_mods_dir & "\..\raw\", g_cc_ignore_dir)
        For Each fname In raw_files
            pos = InStr(fname, "raw\") - 1
            ffname = fname.Substring(pos)
            If check_extension(ffname, g_cc_ignore_ext) Then
                frmMODBuilder.CC_files_list.Items.Add(ffname)
            End If
        Next

        ' The full list, marker lines included, is copied to g_cc_files before filtering, because
        ' cc_refresh_filters clears the list box and rebuilds it only from this copy.
        g_cc_files.Clear()
        For a = 0 To frmMODBuilder.CC_files_list.Items.Count - 1
            g_cc_files.Add(frmMODBuilder.CC_files_list.Items(a))
        Next


        cc_refresh_filters()


    End Sub

    ''' <summary>
    ''' Returns False when the name ends with any suffix in ignore_ext and True otherwise, including
    ''' for an empty list; the suffix match is case-sensitive.
    ''' </summary>
    Public Function check_extension(ByVal file_name As String, ByRef ignore_ext As ArrayList) As Boolean
        Dim a As String

        For Each a In ignore_ext
            If file_name.EndsWith(a) Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Builds a new CSV from the template chosen by g_new_csv_type, saves it in the selected mod,
    ''' and selects it.
    ''' </summary>
    Public Sub create_new_csv()
        Dim a As Integer
        Dim b As New ArrayList
        frmMODBuilder.CC_csv.Items.Clear()
        ' Any type other than "sp" or "mp" leaves b empty, so the new file is saved with no lines.
        If g_new_csv_type = "sp" Then
            b = g_new_sp_map_template
        ElseIf g_new_csv_type = "mp" Then
            b = g_new_mp_map_template
        End If

        Dim c As String
        For a = 0 To b.Count - 1
            ' Each template line is passed through replace_text with "*" and the new CSV name
            ' before it is listed.
            c = replace_text(b(a), "*", g_new_csv_name)
            frmMODBuilder.CC_csv.Items.Add(c)

        Next

        Dim d As Boolean
        d = cc_save_csv_file(g_new_csv_name)
        ' If saving is refused, the unsaved template lines are removed so the list box does not
        ' show content that is absent from disk.
        If d = False Then
            frmMODBuilder.CC_csv.Items.Clear()
        Else
            ' The CSV list is reloaded first so the new file exists as an item before its name is
            ' set as the selection.
            update_CC_csv_list()
            frmMODBuilder.CC_csv_list.Text = g_new_csv_name & ".csv"
        End If

    End Sub

    ''' <summary>
    ''' Writes the CSV list box to a file in the selected mod and reports whether it was written.
    ''' </summary>
    Public Function cc_save_csv_file(Optional ByVal file_name As String = "") As Boolean

        ' An empty name returns the Boolean default, False, and nothing is written.
        If file_name = "" Then
            Exit Function
        End If
        Dim path As String
        ' "save_current" is a reserved name meaning the selected CSV file; any other name gets
        ' ".csv" appended, e.g. "mymap" saves as "mymap.csv".
        If file_name = "save_current" Then
            path = g_mods_dir & "\" & frmMODBuilder.CC_mod_dir_list.Text & "\" & frmMODBuilder.CC_csv_list.Text
        Else
            path = g_mods_dir & "\" & frmMODBuilder.CC_mod_dir_list.Text & "\" & file_name & ".csv"
        End If

        Dim overwrite As String

        ' Declining the overwrite prompt returns False, which create_new_csv uses to clear its
        ' unsaved lines.
        If My.Computer.FileSystem.FileExists(path) Then
            overwrite = MsgBox("File already Exists, would you like to overwrite?", MsgBoxStyle.YesNo, "File Exists!")
            If overwrite = vbNo Then
                Return False
            End If

        End If


        ' FileMode.Create truncates an existing file, so the list box fully replaces the old
        ' contents.
        Dim stream As New System.IO.FileStream(path, IO.FileMode.Create, IO.FileAccess.Write)

        Dim tw As New System.IO.StreamWriter(stream)

        Dim a As Integer
        For a = 0 To frmMODBuilder.CC_csv.Items.Count - 1
            tw.WriteLine(frmMODBuilder.CC_csv.Items(a))
        Next
        ' Closing the writer flushes its buffered lines to the stream; closing the stream first
        ' would lose them.
        tw.Close()
        stream.Close()


        Return True


    End Function

    ''' <summary>
    ''' Replaces the list box contents with the lines of the selected CSV file.
    ''' </summary>
    Public Sub cc_load_selected_csv()
        frmMODBuilder.CC_csv.Items.Clear()


        Dim path As String = g_mods_dir & "\" & frmMODBuilder.CC_mod_dir_list.Text & "\" & frmMODBuilder.CC_csv_list.Text


        Dim stream As System.IO.FileStream
        Dim ex As Exception


        ' If the file cannot be opened, the list box stays empty because it was cleared first.
        Try
            stream = New System.IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read)
        Catch ex
            Exit Sub
        End Try

        Dim tr As New System.IO.StreamReader(stream)

        Dim tmp As String
        ' Peek returns -1 only at the end of input, so every line is read, including empty ones.
        While tr.Peek >= 0
            tmp = tr.ReadLine()
            frmMODBuilder.CC_csv.Items.Add(tmp)
        End While

        tr.Close()
        stream.Close()


    End Sub

    ''' <summary>
    ''' Converts a chosen file into a CSV line and appends it unless it is unsupported or already
    ''' present, reporting each outcome on the console.
    ''' </summary>
    Public Sub cc_add_to_csv(ByVal selected As String)

        Dim asset As String

        asset = cc_get_asset_type(selected)
        If asset = "" Then
            consolePrint("Error: Selected file """ & selected & """ is not supported, skipping")
            Exit Sub
        End If

        ' The duplicate check compares the converted line, so two different files that map to the
        ' same line count as duplicates.
        Dim result As Boolean = cc_is_csv_dupe(asset)
        If result = True Then
            consolePrint("Warning: """ & selected & """ is already in """ & frmMODBuilder.CC_csv_list.Text & """ -- Skipping")
            Exit Sub
        End If

        frmMODBuilder.CC_csv.Items.Add(asset)
        consolePrint("^2 Added file """ & selected & """ to """ & frmMODBuilder.CC_csv_list.Text)
    End Sub


    ''' <summary>
    ''' Returns True on the first CSV line equal to the given line, and False after checking them
    ''' all.
    ''' </summary>
    Public Function cc_is_csv_dupe(ByVal line As String) As Boolean

        Dim a As Integer

        For a = 0 To frmMODBuilder.CC_csv.Items.Count - 1
            If line = frmMODBuilder.CC_csv.Items(a) Then
                Return True
            End If

        Next

        Return False
    End Function


    ''' <summary>
    ''' Returns "type,path" for a file, using the first matching rule in g_cc_csv_data, or an empty
    ''' string when no rule matches.
    ''' </summary>
    Public Function cc_get_asset_type(ByVal asset As String) As String
        Dim pos1 As Integer
        Dim orig_asset As String
        Dim ref As String
        Dim text_asset As String
        Dim pos As Integer
        Dim pos2 As Integer

        Dim src_dir, type, dest_dir, extension As String
        Dim use_asset_id = False

        Dim j As Integer
        j = cc_valid_asset(asset)
        src_dir = ""
        type = ""
        dest_dir = ""
        extension = ""
        If j < 0 Then
            Return ""
        Else
            src_dir = g_cc_csv_data(j).src_dir
            type = g_cc_csv_data(j).type
            dest_dir = g_cc_csv_data(j).dest_dir
            extension = g_cc_csv_data(j).extension
            use_asset_id = False


            ' A dest_dir of "*" means the output keeps the file's subfolders below src_dir instead
            ' of using a fixed destination.
            If dest_dir = "*" Then
                use_asset_id = True
            End If

            If use_asset_id Then
                ' A "*.ext" rule has no folder to anchor on, so the kept part starts after the
                ' first backslash; e.g. "raw\sound\a.wav" gives pos1 4 and the kept subfolder
                ' "sound\".
                If src_dir.StartsWith("*.") Then
                    pos1 = InStr(asset, "\")
                    src_dir = ""
                Else
                    pos1 = InStr(asset, src_dir & "\")
                End If
            End If

            orig_asset = asset

            ' The loop strips one folder per pass, leaving only the file name in orig_asset, while
            ' pos2 sums the steps to the 1-based position of the last backslash; e.g. "x\y\z.wav"
            ' gives pos2 4 and "z.wav", and a path with no backslash keeps pos2 0 and the whole
            ' name.
            pos = InStr(orig_asset, "\")
            pos2 = pos

            Do While pos > 0
                orig_asset = orig_asset.Substring(pos)
                pos = InStr(orig_asset, "\")
                pos2 = pos2 + pos

            Loop
            text_asset = orig_asset

            ' Example: asset "mymod\xmodel\guns\ak.x" with src_dir "xmodel" gives pos1 13 and pos2
            ' 18. So ref is "guns\", and text_asset becomes "guns/ak.x". When src_dir is no folder
            ' of the path, pos1 is 0 and no subfolders are kept.
            If use_asset_id Then
                If pos1 > 0 Then pos1 = pos1 + src_dir.Length Else pos1 = pos2
                ref = asset.Substring(pos1, (pos2) - (pos1))

                text_asset = ref & text_asset
                text_asset = text_asset.Replace("\", "/")

            End If

            ' A rule extension replaces the file's own: the text is cut at its first dot, so
            ' "a.b.wav" becomes "a" before the rule extension is added. With an empty extension,
            ' the file's own extension is kept.
            If extension <> "" Then
                pos = InStr(text_asset, ".")
                If pos > 0 Then
                    text_asset = text_asset.Substring(0, pos - 1)
                End If
            End If


            ' Kept-subfolder rules and rules with an empty dest_dir use the name alone; other
            ' rules prefix dest_dir and a slash, e.g. type "t", dest_dir "d" and "a.wav" give
            ' "t,d/a.wav".
            If use_asset_id Then
                ref = type & "," & text_asset & extension
            ElseIf dest_dir = "" Then
                ref = type & "," & text_asset & extension
            Else
                ref = type & "," & dest_dir & "/" & text_asset & extension
            End If


            Return ref
        End If
    End Function

    ''' <summary>
    ''' Returns the index of the first rule that fits, or -1 when none does, so rule order decides
    ''' which rule applies. A "*.ext" rule needs the path to end with ".ext", while any other
    ''' src_dir only needs to occur somewhere in the path.
    ''' </summary>
    Private Function cc_valid_asset(ByVal asset As String) As Integer
        Dim retval = -1
        Dim test As String
        Dim a As Integer
        Dim src_dir As String


        For a = 0 To g_cc_csv_data.Count - 1
            src_dir = g_cc_csv_data(a).src_dir

            If InStr(src_dir, "*.") Then
                test = src_dir.Replace("*.", ".")
                If (asset.EndsWith(test)) Then
                    retval = a
                    Exit For
                End If
            Else
                If InStr(asset, src_dir) Then
                    retval = a
                    Exit For
                End If
            End If


        Next

        Return retval
    End Function

    ''' <summary>
    ''' Rebuilds the CSV list without the item at index; an index outside the list, such as -1,
    ''' keeps every item.
    ''' </summary>
    Public Sub cc_rem_from_csv(ByVal index As Integer)
        Dim a As Integer
        Dim b As New ArrayList

        For a = 0 To frmMODBuilder.CC_csv.Items.Count - 1
            If a <> index Then
                b.Add(frmMODBuilder.CC_csv.Items(a))
            End If
        Next

        frmMODBuilder.CC_csv.Items.Clear()

        For a = 0 To b.Count - 1
            frmMODBuilder.CC_csv.Items.Add(b(a))
        Next


    End Sub

    ''' <summary>
    ''' Shows, in snapshot order, each snapshot entry that cc_filtered does not hide, marker lines
    ''' included.
    ''' </summary>
    Public Sub cc_refresh_filters()
        frmMODBuilder.CC_files_list.Items.Clear()
        Dim a As Integer
        For a = 0 To g_cc_files.Count - 1
            If Not (cc_filtered(g_cc_files(a))) Then
                frmMODBuilder.CC_files_list.Items.Add(g_cc_files(a))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The first menu item whose text occurs in the path decides: checked shows the file and
    ''' unchecked hides it, so a later matching item is never consulted; with no match the file is
    ''' shown.
    ''' </summary>
    Public Function cc_filtered(ByVal file As String) As Boolean
        Dim a As Integer
        Dim tmp As String

        For a = 0 To context_cc_files_list.MenuItems.Count - 1
            tmp = context_cc_files_list.MenuItems(a).Text
            If Not (InStr(file, tmp) = 0) Then
                If context_cc_files_list.MenuItems(a).Checked Then
                    Return False
                Else
                    Return True
                End If
            End If
        Next

        Return False

    End Function


End Module
