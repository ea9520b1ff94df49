' Stores form state as comma-separated key,value lines in a settings file in the working
' directory, plus one extra file per mod, named after the selected mod, that holds the fast-file
' CSV path. load_settings splits each line at its first comma and pushes the value into
' frmMODBuilder controls or globals, then calls load_mod_settings. save_settings does the reverse
' and calls save_mod_settings first. load_def reads a definition file into ignore lists, template
' and filter arrays, cc_csv_data records and generated run-option panels. Run options are shared
' by index through g_run_options_count and the panels in run_game_options_groupbox, so
' add_run_option must have built the panels before set_run_game_option or save_settings look them
' up.
Imports System.IO
Imports System.Windows.Forms

Module settings

  Public Function load_settings() As Boolean

    'Settings file aleady exists, load the settings file..
    Dim file As FileStream
    Dim g_sr As StreamReader
    Dim line As String

    Dim pos As Integer
    Dim key As String
    Dim value As String

    Dim ln As String
    ' The directory and file name are joined directly, with no separator inserted between them.
    ln = g_working_dir & g_settingsfile

    ' Dir returns an empty string when no file matches the path.
    If Dir(ln) = "" Then	'Not found, return false without loading
      load_settings = False
      Exit Function
    End If

    Try
      file = New FileStream(ln, FileMode.Open, FileAccess.Read)
    Catch ex As Exception
      ' If opening fails, the function returns its default value False without changing any
      ' control.
      Exit Function
    End Try

    g_sr = New StreamReader(file)
    ' Peek returns -1 at end of stream, so this reads every line, including the last one when it
    ' has no trailing newline.
    Do While g_sr.Peek() >= 0
      line = g_sr.ReadLine()

      ' InStr is 1-based, so pos is the comma's zero-based index plus one. For
      ' "mb_selected_mod,mymod", pos is 16, the key is Substring(0, 15) and the value is
      ' Substring(16), which is "mymod". Only the first comma splits the line, so values may
      ' contain further commas.
      pos = InStr(line, ",")
      ' Lines without a comma are skipped.
      If pos = 0 Then
      Else


        key = line.Substring(0, pos - 1)
        value = line.Substring(pos)

        If key = "mb_selected_mod" Then
          frmMODBuilder.mod_dir_list.Text = value
        ElseIf key = "mb_buildff_option" Then
          ' save_settings writes "1" or "0" here, which CBool turns into True or False. A value
          ' that is neither numeric nor "True"/"False" throws InvalidCastException, and nothing
          ' here catches it.
          frmMODBuilder.build_ff_chkbox.Checked = CBool(value)
        ElseIf key = "mb_verbose_option" Then
          frmMODBuilder.build_verbose_chkbox.Checked = CBool(value)
        ElseIf key = "mb_buildiwd_option" Then
          frmMODBuilder.build_iwd_chkbox.Checked = CBool(value)
        ElseIf key = "mb_rungame_option" Then
          frmMODBuilder.build_then_run_game.Checked = CBool(value)
        ElseIf key = "mb_selected_csv" Then
          frmMODBuilder.ff_csv_list.Text = value
        ElseIf key = "mb_selected_files" Then
          ' This key can appear many times. Each line appends to the list, and duplicates are
          ' kept.
          g_mb_selected_files_from_cfg.Add(value)
        ElseIf key = "cc_selected_mod" Then
          frmMODBuilder.CC_mod_dir_list.Text = value
        ElseIf key = "rg_selected_exe" Then
          ' Any value other than "mp" selects the single-player button.
          If value = "mp" Then
            frmMODBuilder.run_game_mp_radial.Checked = True
            frmMODBuilder.run_game_sp_radial.Checked = False
          Else
            frmMODBuilder.run_game_mp_radial.Checked = False
            frmMODBuilder.run_game_sp_radial.Checked = True
          End If

        ElseIf key = "rg_selected_mod" Then
          frmMODBuilder.run_game_mod_list.Text = value
        ElseIf key = "rg_custom_option" Then
          frmMODBuilder.run_game_custom_params.Text = value
        ElseIf key = "rg_option" Then
          ' The value here is still "label,choice", because only the first comma was used for the
          ' split.
          set_run_game_option(value)
        End If
      End If
    Loop

    g_sr.Close()
    file.Close()

    ' This runs after mod_dir_list has been restored, so the per-mod file name uses the mod loaded
    ' from this file.
    load_mod_settings()

    load_settings = True

  End Function

  ''' <summary>
  ''' Splits value at its first comma into a label text and a choice, then puts the choice into the
  ''' combo box of the first panel whose label text matches the key, ignoring case. The key is the
  ''' full label text "name (desc)" that save_settings wrote.
  ''' </summary>
  Private Sub set_run_game_option(ByVal value As String)

    Dim pos As Integer
    Dim key As String
    Dim drop_box As ComboBox
    Dim label As Label
    Dim panel As Panel

    pos = InStr(value, ",")
    If pos < 1 Then
      Exit Sub
    End If

    key = value.Substring(0, pos - 1)
    value = value.Substring(pos)

    Dim idx As Integer
    For idx = 0 To g_run_options_count
      panel = frmMODBuilder.run_game_options_groupbox.Controls(idx)
      ' Index 1 is the label and index 0 is the combo box, because add_run_option adds the combo
      ' box to the panel first.
      label = panel.Controls(1)	'run_option_label
      If label.Text.ToLower() = key.ToLower() Then
        drop_box = panel.Controls(0)
        drop_box.Text = value
        Exit For
      End If
    Next

  End Sub


  ''' <summary>
  ''' FileMode.Create replaces any existing file, so every line is rewritten on each save.
  ''' </summary>
  Public Sub save_settings()

    'Save the settings..
    Dim fileStream As FileStream

    fileStream = New FileStream(g_working_dir & g_settingsfile, FileMode.Create, FileAccess.Write)
    Dim g_sw As StreamWriter
    g_sw = New StreamWriter(fileStream)

    Dim cntr As Integer
    ' The per-mod file is written first, under the name taken from the currently selected mod.
    save_mod_settings()

    g_sw.WriteLine("mb_selected_mod," & frmMODBuilder.mod_dir_list.Text)
    If frmMODBuilder.build_ff_chkbox.Checked Then
      g_sw.WriteLine("mb_buildff_option,1")
    Else
      g_sw.WriteLine("mb_buildff_option,0")
    End If


    If frmMODBuilder.build_verbose_chkbox.Checked Then
      g_sw.WriteLine("mb_verbose_option,1")
    Else
      g_sw.WriteLine("mb_verbose_option,0")
    End If

    If frmMODBuilder.build_iwd_chkbox.Checked Then
      g_sw.WriteLine("mb_buildiwd_option,1")
    Else
      g_sw.WriteLine("mb_buildiwd_option,0")
    End If

    If frmMODBuilder.build_then_run_game.Checked Then
      g_sw.WriteLine("mb_rungame_option,1")
    Else
      g_sw.WriteLine("mb_rungame_option,0")
    End If

    g_sw.WriteLine("mb_selected_csv," & frmMODBuilder.ff_csv_list.Text)
    ' Each checked item gets its own line, and load_settings appends each one to
    ' g_mb_selected_files_from_cfg.
    For cntr = 0 To frmMODBuilder.iwd_list.CheckedItems.Count - 1
      g_sw.WriteLine("mb_selected_files," & frmMODBuilder.iwd_list.CheckedItems(cntr))
    Next

    g_sw.WriteLine("cc_selected_mod," & frmMODBuilder.CC_mod_dir_list.Text)
    If frmMODBuilder.run_game_mp_radial.Checked Then
      g_sw.WriteLine("rg_selected_exe,mp")
    Else
      g_sw.WriteLine("rg_selected_exe,sp")
    End If

    g_sw.WriteLine("rg_selected_mod," & frmMODBuilder.run_game_mod_list.Text)


    Dim panel As Panel
    Dim cbox As ComboBox
    Dim clabel As Label

    Dim lval As String
    Dim rval As String
    For cntr = 0 To g_run_options_count
      panel = frmMODBuilder.run_game_options_groupbox.Controls(cntr)
      cbox = panel.Controls(0)	'run_option_dropbox
      ' Options left blank are not written, so after a load they keep the combo box's initial
      ' text.
      If cbox.Text = "" Then
        GoTo next_run_option
      End If
      clabel = panel.Controls(1)	'run_option_label
      lval = clabel.Text
      rval = cbox.Text
      g_sw.WriteLine("rg_option," & lval & "," & rval)
next_run_option:
    Next

    g_sw.WriteLine("rg_custom_option," & frmMODBuilder.run_game_custom_params.Text)

    g_sw.Close()
    fileStream.Close()

  End Sub

  Public Sub save_mod_settings()

    ' With no CSV path nothing is written, and any existing per-mod file is left as it is.
    If g_ff_csv_file = "" Then
      Exit Sub
    End If

    'Save the settings..
    Dim fileStream As FileStream
    Dim file As String

    file = g_working_dir & frmMODBuilder.mod_dir_list.Text & ".settings"
    fileStream = New FileStream(file, FileMode.Create, FileAccess.Write)

    Dim g_sw As StreamWriter
    g_sw = New StreamWriter(fileStream)

    g_sw.WriteLine("ff_csv_file," & g_ff_csv_file)


    g_sw.Close()
    fileStream.Close()

  End Sub

  ''' <summary>
  ''' Reads the per-mod file for the mod currently shown in mod_dir_list and applies its ff_csv_file
  ''' entry.
  ''' </summary>
  Public Function load_mod_settings() As Boolean

    'Settings file aleady exists, load the settings file..
    Dim file As FileStream
    Dim g_sr As StreamReader
    Dim line As String

    Dim pos As Integer
    Dim key As String
    Dim value As String

    Dim ln As String
    ln = g_working_dir & frmMODBuilder.mod_dir_list.Text & ".settings"

    ' Cleared before the existence check, so switching to a mod with no settings file leaves no
    ' CSV path from the previous mod.
    g_ff_csv_file = ""

    If Dir(ln) = "" Then	'Not found, return false without loading
      load_mod_settings = False
      Exit Function
    End If

    Try
      file = New FileStream(ln, FileMode.Open, FileAccess.Read)
    Catch ex As Exception
      Exit Function
    End Try

    g_sr = New StreamReader(file)

    Do While g_sr.Peek() >= 0
      line = g_sr.ReadLine()

      pos = InStr(line, ",")
      If pos = 0 Then
      Else

        key = line.Substring(0, pos - 1)
        value = line.Substring(pos)

        If key = "ff_csv_file" Then
          g_ff_csv_file = value
          ' When the key appears more than once, update_ff_csv runs for each entry and the last
          ' value wins.
          update_ff_csv()
        End If


      End If
    Loop

    g_sr.Close()
    file.Close()

    load_mod_settings = True

  End Function

  Public Function load_def() As Boolean

    'Load the definition file..
    Dim file As FileStream
    Dim g_sr As StreamReader
    Dim line As String

    Dim pos As Integer
    Dim total_pos As Integer
    Dim src_dir As String
    Dim csv_type As String
    Dim dest_dir As String
    Dim ext As String
    Dim remainder As String
    Dim temp As String
    Dim csv_data As cc_csv_data

    Dim ln As String
    ln = g_working_dir & g_def_file

    If Dir(ln) = "" Then	'Not found, return false without loading
      load_def = False
      Exit Function
    End If

    Try
      file = New FileStream(ln, FileMode.Open, FileAccess.Read)
    Catch ex As Exception
      warning_popup("Unable to load """ & ln)
      ' Unlike the settings loaders, failing to open the definition file shows a warning and
      ' closes the application.
      closeApp()
      Exit Function
    End Try

    g_sr = New StreamReader(file)
    Do While g_sr.Peek() >= 0
      line = g_sr.ReadLine()

      src_dir = ""
      csv_type = ""
      dest_dir = ""
      ext = ""

      ' Lines are classified by prefix in this order. A line matching none of them is skipped by
      ' Continue Do, so it never reaches the record check.
      If line.StartsWith("//") Or line = "" Then
        'Comment or blank line, skip it
      ElseIf line.StartsWith("ignore_") Then
        set_ignore(line)
      ElseIf line.StartsWith("mp_map_template") Then
        add_value_to_array(line, g_new_mp_map_template)
      ElseIf line.StartsWith("sp_map_template") Then
        add_value_to_array(line, g_new_sp_map_template)
      ElseIf line.StartsWith("cc_filter") Then
        add_value_to_array(line, g_cc_filters)
      ElseIf line.StartsWith("run_option") Then
        add_run_option(line)
      ElseIf line.StartsWith("cc,") Then
        ' The expected form is "cc,src,type,dest". Missing commas make pos 0, and Substring then
        ' throws.
        line = line.Substring(3)

        pos = InStr(line, ",")
        src_dir = line.Substring(0, pos - 1)
        remainder = line.Substring(pos)

        pos = InStr(remainder, ",")
        csv_type = remainder.Substring(0, pos - 1)
        remainder = remainder.Substring(pos)

        ' A destination other than "*" must contain a slash, because with none total_pos stays 0
        ' and Substring gets a length of -1.
        If remainder <> "*" Then
          'Find the last slash to split the destination dir from the file
          pos = InStr(remainder, "/")
          total_pos = pos
          ' This walks forward to the last slash. For "a/b/c.gsc", total_pos goes 2, then 4, then
          ' stops, so dest_dir is "a/b" and the remainder is "c.gsc".
          Do While pos > 0
            temp = remainder.Substring(total_pos)
            pos = InStr(temp, "/")
            total_pos = total_pos + pos
          Loop

          dest_dir = remainder.Substring(0, total_pos - 1)
          remainder = remainder.Substring(total_pos)

          If remainder <> "*" Then
            pos = InStr(remainder, ".")
            ' The extension starts at the first dot, so "c.gsc" gives ".gsc".
            ext = remainder.Substring(pos - 1)
          End If
        End If
      Else
        Continue Do
      End If

      ' Only cc lines set src_dir, so only they can add a record.
      If src_dir <> "" And csv_type <> "" Then
        csv_data = New cc_csv_data
        csv_data.src_dir = src_dir
        csv_data.type = csv_type
        csv_data.dest_dir = dest_dir
        csv_data.extension = ext
        g_cc_csv_data.Add(csv_data)
      End If
    Loop

    g_sr.Close()
    file.Close()

    load_mod_settings()

    load_def = True

  End Function

  Private Sub set_ignore(ByVal line As String)

    Dim pos As Integer
    Dim key As String
    Dim value As String

    ' A line with no comma is ignored, and so is any key other than ignore_ext or ignore_dir.
    pos = InStr(line, ",")
    If pos = 0 Then
      Exit Sub
    End If

    key = line.Substring(0, pos - 1)
    value = line.Substring(pos)

    If key = "ignore_ext" Then
      g_cc_ignore_ext.Add(value)
    ElseIf key = "ignore_dir" Then
      g_cc_ignore_dir.Add(value)
    End If

  End Sub

  Private Sub add_value_to_array(ByVal line As String, ByRef the_array As ArrayList)

    Dim pos As Integer
    pos = InStr(line, ",")
    If pos = 0 Then
      Exit Sub
    End If

    ' Everything after the first comma becomes the value, commas included.
    Dim value As String = line.Substring(pos)

    the_array.Add(value)

  End Sub

  ''' <summary>
  ''' Parses "run_option,name,desc,v1,v2,..." and builds a panel holding a label and a combo box.
  ''' For "run_option,dev,Dev mode,0,1", the name is "dev", the description is "Dev mode" and the
  ''' items are "", "0" and "1".
  ''' </summary>
  Private Sub add_run_option(ByVal line As String)

    Dim pos As Integer
    Dim drop_box As ComboBox
    Dim idx As Integer
    Dim option_label As Label
    Dim option_name As String
    Dim option_panel As Panel
    Dim option_desc As String
    Dim values As New ArrayList

    line = line.Replace("run_option,", "")

    pos = InStr(line, ",")
    option_name = line.Substring(0, pos - 1)
    line = line.Substring(pos)

    pos = InStr(line, ",")
    option_desc = line.Substring(0, pos - 1)
    line = line.Substring(pos)

    ' The leading empty item lets the user choose no value, and save_settings skips options left
    ' empty.
    values.Add("")
    pos = InStr(line, ",")
    Do While pos > 0
      values.Add(line.Substring(0, pos - 1))
      line = line.Substring(pos)
      pos = InStr(line, ",")
    Loop
    values.Add(line)

    If Not frmMODBuilder.run_option_panel_template Is Nothing Then
      frmMODBuilder.run_option_panel_template.Visible = False
    End If

    option_panel = New Panel
    ' Panels with an odd index get a shaded background, so the rows alternate.
    If g_run_options_count Mod 2 <> 0 Then
      option_panel.BackColor = Color.FromArgb(204, 200, 193)
    End If
    ' Each row is 33 pixels tall and placed 35 pixels below the previous one, so index 2 sits at y
    ' = 73.
    option_panel.Location = New Point(6, 3 + g_run_options_count * 35)
    option_panel.Size = New Size(515, 33)
    option_panel.TabIndex = 1
    frmMODBuilder.run_game_options_groupbox.Controls.Add(option_panel)

    option_label = New Label
    option_label.AutoSize = True
    option_label.Location = New Point(3, 9)
    option_label.Size = New Size(42, 13)
    option_label.TabIndex = 0

    drop_box = New ComboBox
    drop_box.FormattingEnabled = True
    drop_box.Location = New Point(448, 5)
    drop_box.Size = New Size(64, 21)
    drop_box.TabIndex = 1

    option_label.Name = "run_option_label" & g_run_options_count
    drop_box.Name = "run_option_dropbox" & g_run_options_count
    option_panel.Name = "run_option_panel" & g_run_options_count

    option_label.Text = option_name & " (" & option_desc & ")"
    frmMODBuilder.ToolTip1.SetToolTip(option_label, option_desc)
    frmMODBuilder.ToolTip1.SetToolTip(option_panel, option_desc)
    frmMODBuilder.ToolTip1.SetToolTip(drop_box, option_desc)

    For idx = 0 To values.Count - 1
      drop_box.Items.Add(values(idx))
    Next

    ' This add order fixes the combo box at Controls(0) and the label at Controls(1), which
    ' set_run_game_option and save_settings rely on.
    option_panel.Controls.Add(drop_box)
    option_panel.Controls.Add(option_label)

    AddHandler drop_box.SelectedIndexChanged, AddressOf run_game_option_changed

    ' The counter is incremented last, so the names and positions above use the new panel's
    ' zero-based index.
    g_run_options_count = g_run_options_count + 1

  End Sub

End Module
