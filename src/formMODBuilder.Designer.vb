<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formMODBuilder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formMODBuilder))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PreferencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.console = New System.Windows.Forms.RichTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.clear_console_btn = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.main_tab = New System.Windows.Forms.TabControl
        Me.csv_creator_tab = New System.Windows.Forms.TabPage
        Me.cc_save_csv = New System.Windows.Forms.Button
        Me.cc_new_csv = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CC_csv_list = New System.Windows.Forms.ComboBox
        Me.CC_rem_from_csv_btn = New System.Windows.Forms.Button
        Me.CC_add_to_csv_btn = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CC_csv = New System.Windows.Forms.ListBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CC_files_list = New System.Windows.Forms.ListBox
        Me.CC_mod_dir_list_grpbox = New System.Windows.Forms.GroupBox
        Me.CC_mod_dir_list = New System.Windows.Forms.ComboBox
        Me.mod_builder_tab = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.csv_changed_label = New System.Windows.Forms.Label
        Me.ff_csv_list = New System.Windows.Forms.ComboBox
        Me.ff_csv_save_btn = New System.Windows.Forms.Button
        Me.ff_csv_refresh_btn = New System.Windows.Forms.Button
        Me.ff_csv = New System.Windows.Forms.RichTextBox
        Me.iwd_file_list_groupbox = New System.Windows.Forms.GroupBox
        Me.iwd_list = New System.Windows.Forms.CheckedListBox
        Me.MoDSelectionGroupBox = New System.Windows.Forms.GroupBox
        Me.mod_dir_list = New System.Windows.Forms.ComboBox
        Me.BuildModGroupBox = New System.Windows.Forms.GroupBox
        Me.build_verbose_chkbox = New System.Windows.Forms.CheckBox
        Me.build_iwd_chkbox = New System.Windows.Forms.CheckBox
        Me.build_ff_chkbox = New System.Windows.Forms.CheckBox
        Me.build_mod_btn = New System.Windows.Forms.Button
        Me.mod_packager_tab = New System.Windows.Forms.TabPage
        Me.run_game_tab = New System.Windows.Forms.TabPage
        Me.run_game_options_groupbox = New System.Windows.Forms.Panel
        Me.run_option_panel_template = New System.Windows.Forms.Panel
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.run_option_label1 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.run_game_mp_radial = New System.Windows.Forms.RadioButton
        Me.run_game_sp_radial = New System.Windows.Forms.RadioButton
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.run_game_custom_params = New System.Windows.Forms.TextBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.run_game_params = New System.Windows.Forms.RichTextBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.run_game_mod_list = New System.Windows.Forms.ComboBox
        Me.run_game_btn = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.build_then_run_game = New System.Windows.Forms.CheckBox
        Me.MenuStrip1.SuspendLayout()
        Me.main_tab.SuspendLayout()
        Me.csv_creator_tab.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.CC_mod_dir_list_grpbox.SuspendLayout()
        Me.mod_builder_tab.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.iwd_file_list_groupbox.SuspendLayout()
        Me.MoDSelectionGroupBox.SuspendLayout()
        Me.BuildModGroupBox.SuspendLayout()
        Me.run_game_tab.SuspendLayout()
        Me.run_game_options_groupbox.SuspendLayout()
        Me.run_option_panel_template.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MenuStrip1.Size = New System.Drawing.Size(742, 24)
        Me.MenuStrip1.TabIndex = 18
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreferencesToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'PreferencesToolStripMenuItem
        '
        Me.PreferencesToolStripMenuItem.Name = "PreferencesToolStripMenuItem"
        Me.PreferencesToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.PreferencesToolStripMenuItem.Text = "Preferences"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem1})
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.AboutToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem1
        '
        Me.AboutToolStripMenuItem1.Name = "AboutToolStripMenuItem1"
        Me.AboutToolStripMenuItem1.Size = New System.Drawing.Size(114, 22)
        Me.AboutToolStripMenuItem1.Text = "About"
        '
        'console
        '
        Me.console.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.console.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.console.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.console.ForeColor = System.Drawing.SystemColors.ControlText
        Me.console.Location = New System.Drawing.Point(12, 494)
        Me.console.Name = "console"
        Me.console.Size = New System.Drawing.Size(718, 250)
        Me.console.TabIndex = 23
        Me.console.Text = ""
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.LavenderBlush
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.LightGray
        Me.Label1.Location = New System.Drawing.Point(671, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 19)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Build #1"
        '
        'clear_console_btn
        '
        Me.clear_console_btn.Location = New System.Drawing.Point(12, 465)
        Me.clear_console_btn.Name = "clear_console_btn"
        Me.clear_console_btn.Size = New System.Drawing.Size(85, 23)
        Me.clear_console_btn.TabIndex = 27
        Me.clear_console_btn.Text = "Clear Console"
        Me.clear_console_btn.UseVisualStyleBackColor = True
        '
        'main_tab
        '
        Me.main_tab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.main_tab.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.main_tab.Controls.Add(Me.csv_creator_tab)
        Me.main_tab.Controls.Add(Me.mod_builder_tab)
        Me.main_tab.Controls.Add(Me.mod_packager_tab)
        Me.main_tab.Controls.Add(Me.run_game_tab)
        Me.main_tab.Location = New System.Drawing.Point(12, 27)
        Me.main_tab.Multiline = True
        Me.main_tab.Name = "main_tab"
        Me.main_tab.SelectedIndex = 0
        Me.main_tab.Size = New System.Drawing.Size(718, 432)
        Me.main_tab.TabIndex = 29
        '
        'csv_creator_tab
        '
        Me.csv_creator_tab.Controls.Add(Me.cc_save_csv)
        Me.csv_creator_tab.Controls.Add(Me.cc_new_csv)
        Me.csv_creator_tab.Controls.Add(Me.GroupBox6)
        Me.csv_creator_tab.Controls.Add(Me.CC_rem_from_csv_btn)
        Me.csv_creator_tab.Controls.Add(Me.CC_add_to_csv_btn)
        Me.csv_creator_tab.Controls.Add(Me.GroupBox5)
        Me.csv_creator_tab.Controls.Add(Me.GroupBox4)
        Me.csv_creator_tab.Controls.Add(Me.CC_mod_dir_list_grpbox)
        Me.csv_creator_tab.Location = New System.Drawing.Point(4, 25)
        Me.csv_creator_tab.Name = "csv_creator_tab"
        Me.csv_creator_tab.Padding = New System.Windows.Forms.Padding(3)
        Me.csv_creator_tab.Size = New System.Drawing.Size(710, 403)
        Me.csv_creator_tab.TabIndex = 0
        Me.csv_creator_tab.Text = "CSV Creator"
        Me.csv_creator_tab.UseVisualStyleBackColor = True
        '
        'cc_save_csv
        '
        Me.cc_save_csv.Location = New System.Drawing.Point(479, 33)
        Me.cc_save_csv.Name = "cc_save_csv"
        Me.cc_save_csv.Size = New System.Drawing.Size(68, 20)
        Me.cc_save_csv.TabIndex = 35
        Me.cc_save_csv.Text = "Save CSV"
        Me.cc_save_csv.UseVisualStyleBackColor = True
        '
        'cc_new_csv
        '
        Me.cc_new_csv.Location = New System.Drawing.Point(479, 7)
        Me.cc_new_csv.Name = "cc_new_csv"
        Me.cc_new_csv.Size = New System.Drawing.Size(68, 20)
        Me.cc_new_csv.TabIndex = 34
        Me.cc_new_csv.Text = "New CSV"
        Me.cc_new_csv.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CC_csv_list)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 59)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(184, 47)
        Me.GroupBox6.TabIndex = 33
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "CSV"
        '
        'CC_csv_list
        '
        Me.CC_csv_list.FormattingEnabled = True
        Me.CC_csv_list.Location = New System.Drawing.Point(6, 19)
        Me.CC_csv_list.Name = "CC_csv_list"
        Me.CC_csv_list.Size = New System.Drawing.Size(172, 21)
        Me.CC_csv_list.TabIndex = 0
        '
        'CC_rem_from_csv_btn
        '
        Me.CC_rem_from_csv_btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CC_rem_from_csv_btn.Location = New System.Drawing.Point(433, 210)
        Me.CC_rem_from_csv_btn.Name = "CC_rem_from_csv_btn"
        Me.CC_rem_from_csv_btn.Size = New System.Drawing.Size(34, 25)
        Me.CC_rem_from_csv_btn.TabIndex = 32
        Me.CC_rem_from_csv_btn.Text = "<<"
        Me.CC_rem_from_csv_btn.UseVisualStyleBackColor = True
        '
        'CC_add_to_csv_btn
        '
        Me.CC_add_to_csv_btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CC_add_to_csv_btn.Location = New System.Drawing.Point(433, 179)
        Me.CC_add_to_csv_btn.Name = "CC_add_to_csv_btn"
        Me.CC_add_to_csv_btn.Size = New System.Drawing.Size(34, 25)
        Me.CC_add_to_csv_btn.TabIndex = 31
        Me.CC_add_to_csv_btn.Text = ">>"
        Me.CC_add_to_csv_btn.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.CC_csv)
        Me.GroupBox5.Location = New System.Drawing.Point(473, 59)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(231, 330)
        Me.GroupBox5.TabIndex = 25
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "CSV"
        '
        'CC_csv
        '
        Me.CC_csv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CC_csv.FormattingEnabled = True
        Me.CC_csv.HorizontalScrollbar = True
        Me.CC_csv.Location = New System.Drawing.Point(6, 16)
        Me.CC_csv.Name = "CC_csv"
        Me.CC_csv.Size = New System.Drawing.Size(219, 303)
        Me.CC_csv.TabIndex = 22
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.CC_files_list)
        Me.GroupBox4.Location = New System.Drawing.Point(196, 59)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(231, 330)
        Me.GroupBox4.TabIndex = 24
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Files"
        '
        'CC_files_list
        '
        Me.CC_files_list.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CC_files_list.Location = New System.Drawing.Point(6, 16)
        Me.CC_files_list.Name = "CC_files_list"
        Me.CC_files_list.Size = New System.Drawing.Size(219, 303)
        Me.CC_files_list.TabIndex = 22
        '
        'CC_mod_dir_list_grpbox
        '
        Me.CC_mod_dir_list_grpbox.Controls.Add(Me.CC_mod_dir_list)
        Me.CC_mod_dir_list_grpbox.Location = New System.Drawing.Point(6, 6)
        Me.CC_mod_dir_list_grpbox.Name = "CC_mod_dir_list_grpbox"
        Me.CC_mod_dir_list_grpbox.Size = New System.Drawing.Size(184, 47)
        Me.CC_mod_dir_list_grpbox.TabIndex = 30
        Me.CC_mod_dir_list_grpbox.TabStop = False
        Me.CC_mod_dir_list_grpbox.Text = "Mod"
        '
        'CC_mod_dir_list
        '
        Me.CC_mod_dir_list.FormattingEnabled = True
        Me.CC_mod_dir_list.Location = New System.Drawing.Point(6, 19)
        Me.CC_mod_dir_list.Name = "CC_mod_dir_list"
        Me.CC_mod_dir_list.Size = New System.Drawing.Size(172, 21)
        Me.CC_mod_dir_list.TabIndex = 0
        '
        'mod_builder_tab
        '
        Me.mod_builder_tab.Controls.Add(Me.SplitContainer1)
        Me.mod_builder_tab.Controls.Add(Me.MoDSelectionGroupBox)
        Me.mod_builder_tab.Controls.Add(Me.BuildModGroupBox)
        Me.mod_builder_tab.Location = New System.Drawing.Point(4, 25)
        Me.mod_builder_tab.Name = "mod_builder_tab"
        Me.mod_builder_tab.Padding = New System.Windows.Forms.Padding(3)
        Me.mod_builder_tab.Size = New System.Drawing.Size(710, 403)
        Me.mod_builder_tab.TabIndex = 1
        Me.mod_builder_tab.Text = "MOD Builder"
        Me.mod_builder_tab.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(243, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.iwd_file_list_groupbox)
        Me.SplitContainer1.Size = New System.Drawing.Size(467, 403)
        Me.SplitContainer1.SplitterDistance = 225
        Me.SplitContainer1.TabIndex = 31
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.csv_changed_label)
        Me.GroupBox1.Controls.Add(Me.ff_csv_list)
        Me.GroupBox1.Controls.Add(Me.ff_csv_save_btn)
        Me.GroupBox1.Controls.Add(Me.ff_csv_refresh_btn)
        Me.GroupBox1.Controls.Add(Me.ff_csv)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(219, 386)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "FF CSV"
        '
        'csv_changed_label
        '
        Me.csv_changed_label.AutoSize = True
        Me.csv_changed_label.Location = New System.Drawing.Point(164, 53)
        Me.csv_changed_label.Name = "csv_changed_label"
        Me.csv_changed_label.Size = New System.Drawing.Size(0, 13)
        Me.csv_changed_label.TabIndex = 26
        '
        'ff_csv_list
        '
        Me.ff_csv_list.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ff_csv_list.FormattingEnabled = True
        Me.ff_csv_list.Location = New System.Drawing.Point(6, 18)
        Me.ff_csv_list.Name = "ff_csv_list"
        Me.ff_csv_list.Size = New System.Drawing.Size(207, 21)
        Me.ff_csv_list.TabIndex = 25
        '
        'ff_csv_save_btn
        '
        Me.ff_csv_save_btn.Location = New System.Drawing.Point(85, 45)
        Me.ff_csv_save_btn.Name = "ff_csv_save_btn"
        Me.ff_csv_save_btn.Size = New System.Drawing.Size(73, 21)
        Me.ff_csv_save_btn.TabIndex = 24
        Me.ff_csv_save_btn.Text = "Save CSV"
        Me.ff_csv_save_btn.UseVisualStyleBackColor = True
        '
        'ff_csv_refresh_btn
        '
        Me.ff_csv_refresh_btn.Location = New System.Drawing.Point(6, 45)
        Me.ff_csv_refresh_btn.Name = "ff_csv_refresh_btn"
        Me.ff_csv_refresh_btn.Size = New System.Drawing.Size(73, 21)
        Me.ff_csv_refresh_btn.TabIndex = 23
        Me.ff_csv_refresh_btn.Text = "Refresh"
        Me.ff_csv_refresh_btn.UseVisualStyleBackColor = True
        '
        'ff_csv
        '
        Me.ff_csv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ff_csv.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ff_csv.Location = New System.Drawing.Point(6, 72)
        Me.ff_csv.Name = "ff_csv"
        Me.ff_csv.Size = New System.Drawing.Size(207, 308)
        Me.ff_csv.TabIndex = 1
        Me.ff_csv.Text = ""
        Me.ff_csv.WordWrap = False
        '
        'iwd_file_list_groupbox
        '
        Me.iwd_file_list_groupbox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.iwd_file_list_groupbox.Controls.Add(Me.iwd_list)
        Me.iwd_file_list_groupbox.Location = New System.Drawing.Point(3, 6)
        Me.iwd_file_list_groupbox.Name = "iwd_file_list_groupbox"
        Me.iwd_file_list_groupbox.Size = New System.Drawing.Size(223, 386)
        Me.iwd_file_list_groupbox.TabIndex = 25
        Me.iwd_file_list_groupbox.TabStop = False
        Me.iwd_file_list_groupbox.Text = "IWD File List"
        '
        'iwd_list
        '
        Me.iwd_list.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.iwd_list.CheckOnClick = True
        Me.iwd_list.FormattingEnabled = True
        Me.iwd_list.HorizontalScrollbar = True
        Me.iwd_list.Location = New System.Drawing.Point(6, 16)
        Me.iwd_list.Name = "iwd_list"
        Me.iwd_list.Size = New System.Drawing.Size(211, 364)
        Me.iwd_list.TabIndex = 21
        '
        'MoDSelectionGroupBox
        '
        Me.MoDSelectionGroupBox.Controls.Add(Me.mod_dir_list)
        Me.MoDSelectionGroupBox.Location = New System.Drawing.Point(6, 6)
        Me.MoDSelectionGroupBox.Name = "MoDSelectionGroupBox"
        Me.MoDSelectionGroupBox.Size = New System.Drawing.Size(231, 47)
        Me.MoDSelectionGroupBox.TabIndex = 29
        Me.MoDSelectionGroupBox.TabStop = False
        Me.MoDSelectionGroupBox.Text = "Mod"
        '
        'mod_dir_list
        '
        Me.mod_dir_list.FormattingEnabled = True
        Me.mod_dir_list.Location = New System.Drawing.Point(6, 19)
        Me.mod_dir_list.Name = "mod_dir_list"
        Me.mod_dir_list.Size = New System.Drawing.Size(219, 21)
        Me.mod_dir_list.TabIndex = 0
        '
        'BuildModGroupBox
        '
        Me.BuildModGroupBox.Controls.Add(Me.build_then_run_game)
        Me.BuildModGroupBox.Controls.Add(Me.build_verbose_chkbox)
        Me.BuildModGroupBox.Controls.Add(Me.build_iwd_chkbox)
        Me.BuildModGroupBox.Controls.Add(Me.build_ff_chkbox)
        Me.BuildModGroupBox.Controls.Add(Me.build_mod_btn)
        Me.BuildModGroupBox.Location = New System.Drawing.Point(6, 59)
        Me.BuildModGroupBox.Name = "BuildModGroupBox"
        Me.BuildModGroupBox.Size = New System.Drawing.Size(231, 100)
        Me.BuildModGroupBox.TabIndex = 30
        Me.BuildModGroupBox.TabStop = False
        Me.BuildModGroupBox.Text = "Build The Mod"
        '
        'build_verbose_chkbox
        '
        Me.build_verbose_chkbox.AutoSize = True
        Me.build_verbose_chkbox.Location = New System.Drawing.Point(12, 42)
        Me.build_verbose_chkbox.Name = "build_verbose_chkbox"
        Me.build_verbose_chkbox.Size = New System.Drawing.Size(86, 17)
        Me.build_verbose_chkbox.TabIndex = 23
        Me.build_verbose_chkbox.Text = "Verbose Info"
        Me.build_verbose_chkbox.UseVisualStyleBackColor = True
        '
        'build_iwd_chkbox
        '
        Me.build_iwd_chkbox.AutoSize = True
        Me.build_iwd_chkbox.Location = New System.Drawing.Point(132, 19)
        Me.build_iwd_chkbox.Name = "build_iwd_chkbox"
        Me.build_iwd_chkbox.Size = New System.Drawing.Size(93, 17)
        Me.build_iwd_chkbox.TabIndex = 22
        Me.build_iwd_chkbox.Text = "Build IWD File"
        Me.build_iwd_chkbox.UseVisualStyleBackColor = True
        '
        'build_ff_chkbox
        '
        Me.build_ff_chkbox.AutoSize = True
        Me.build_ff_chkbox.Location = New System.Drawing.Point(12, 19)
        Me.build_ff_chkbox.Name = "build_ff_chkbox"
        Me.build_ff_chkbox.Size = New System.Drawing.Size(91, 17)
        Me.build_ff_chkbox.TabIndex = 22
        Me.build_ff_chkbox.Text = "Build Fast File"
        Me.build_ff_chkbox.UseVisualStyleBackColor = True
        '
        'build_mod_btn
        '
        Me.build_mod_btn.Enabled = False
        Me.build_mod_btn.Location = New System.Drawing.Point(6, 65)
        Me.build_mod_btn.Name = "build_mod_btn"
        Me.build_mod_btn.Size = New System.Drawing.Size(219, 29)
        Me.build_mod_btn.TabIndex = 21
        Me.build_mod_btn.Text = "Build Mod"
        Me.build_mod_btn.UseVisualStyleBackColor = True
        '
        'mod_packager_tab
        '
        Me.mod_packager_tab.Location = New System.Drawing.Point(4, 25)
        Me.mod_packager_tab.Name = "mod_packager_tab"
        Me.mod_packager_tab.Padding = New System.Windows.Forms.Padding(3)
        Me.mod_packager_tab.Size = New System.Drawing.Size(710, 403)
        Me.mod_packager_tab.TabIndex = 2
        Me.mod_packager_tab.Text = "MOD Packager"
        Me.mod_packager_tab.UseVisualStyleBackColor = True
        '
        'run_game_tab
        '
        Me.run_game_tab.Controls.Add(Me.run_game_options_groupbox)
        Me.run_game_tab.Controls.Add(Me.GroupBox10)
        Me.run_game_tab.Controls.Add(Me.GroupBox9)
        Me.run_game_tab.Controls.Add(Me.GroupBox8)
        Me.run_game_tab.Controls.Add(Me.GroupBox7)
        Me.run_game_tab.Controls.Add(Me.run_game_btn)
        Me.run_game_tab.Location = New System.Drawing.Point(4, 25)
        Me.run_game_tab.Name = "run_game_tab"
        Me.run_game_tab.Padding = New System.Windows.Forms.Padding(3)
        Me.run_game_tab.Size = New System.Drawing.Size(710, 403)
        Me.run_game_tab.TabIndex = 3
        Me.run_game_tab.Text = "Run Game"
        Me.run_game_tab.UseVisualStyleBackColor = True
        '
        'run_game_options_groupbox
        '
        Me.run_game_options_groupbox.AutoScroll = True
        Me.run_game_options_groupbox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.run_game_options_groupbox.Controls.Add(Me.run_option_panel_template)
        Me.run_game_options_groupbox.Location = New System.Drawing.Point(6, 59)
        Me.run_game_options_groupbox.Name = "run_game_options_groupbox"
        Me.run_game_options_groupbox.Size = New System.Drawing.Size(548, 215)
        Me.run_game_options_groupbox.TabIndex = 31
        Me.run_game_options_groupbox.Text = "Run Options"
        '
        'run_option_panel_template
        '
        Me.run_option_panel_template.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.run_option_panel_template.Controls.Add(Me.ComboBox2)
        Me.run_option_panel_template.Controls.Add(Me.run_option_label1)
        Me.run_option_panel_template.Location = New System.Drawing.Point(6, 19)
        Me.run_option_panel_template.Name = "run_option_panel_template"
        Me.run_option_panel_template.Size = New System.Drawing.Size(515, 33)
        Me.run_option_panel_template.TabIndex = 1
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(384, 5)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(128, 21)
        Me.ComboBox2.TabIndex = 1
        '
        'run_option_label1
        '
        Me.run_option_label1.AutoSize = True
        Me.run_option_label1.Location = New System.Drawing.Point(3, 9)
        Me.run_option_label1.Name = "run_option_label1"
        Me.run_option_label1.Size = New System.Drawing.Size(42, 13)
        Me.run_option_label1.TabIndex = 0
        Me.run_option_label1.Text = "Testing"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.run_game_mp_radial)
        Me.GroupBox10.Controls.Add(Me.run_game_sp_radial)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(112, 47)
        Me.GroupBox10.TabIndex = 31
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Exe Type"
        Me.ToolTip1.SetToolTip(Me.GroupBox10, "Select the what version of the game you want to run, Single Player or Multiplayer" & _
                "")
        '
        'run_game_mp_radial
        '
        Me.run_game_mp_radial.AutoSize = True
        Me.run_game_mp_radial.Checked = True
        Me.run_game_mp_radial.Location = New System.Drawing.Point(64, 19)
        Me.run_game_mp_radial.Name = "run_game_mp_radial"
        Me.run_game_mp_radial.Size = New System.Drawing.Size(41, 17)
        Me.run_game_mp_radial.TabIndex = 1
        Me.run_game_mp_radial.TabStop = True
        Me.run_game_mp_radial.Text = "MP"
        Me.run_game_mp_radial.UseVisualStyleBackColor = True
        '
        'run_game_sp_radial
        '
        Me.run_game_sp_radial.AutoSize = True
        Me.run_game_sp_radial.Location = New System.Drawing.Point(6, 19)
        Me.run_game_sp_radial.Name = "run_game_sp_radial"
        Me.run_game_sp_radial.Size = New System.Drawing.Size(39, 17)
        Me.run_game_sp_radial.TabIndex = 0
        Me.run_game_sp_radial.Text = "SP"
        Me.run_game_sp_radial.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.run_game_custom_params)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 280)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(527, 44)
        Me.GroupBox9.TabIndex = 32
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Custom Parameters"
        '
        'run_game_custom_params
        '
        Me.run_game_custom_params.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.run_game_custom_params.Location = New System.Drawing.Point(6, 19)
        Me.run_game_custom_params.Name = "run_game_custom_params"
        Me.run_game_custom_params.Size = New System.Drawing.Size(515, 20)
        Me.run_game_custom_params.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.run_game_custom_params, "You can add your own custom parameters here")
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.run_game_params)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 330)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(527, 67)
        Me.GroupBox8.TabIndex = 31
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Run Game Parameters"
        '
        'run_game_params
        '
        Me.run_game_params.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.run_game_params.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.run_game_params.Location = New System.Drawing.Point(6, 19)
        Me.run_game_params.MaxLength = 512
        Me.run_game_params.Name = "run_game_params"
        Me.run_game_params.ReadOnly = True
        Me.run_game_params.Size = New System.Drawing.Size(515, 42)
        Me.run_game_params.TabIndex = 0
        Me.run_game_params.Text = ""
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.run_game_mod_list)
        Me.GroupBox7.Location = New System.Drawing.Point(124, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(231, 47)
        Me.GroupBox7.TabIndex = 30
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Mod"
        Me.ToolTip1.SetToolTip(Me.GroupBox7, "Select the MOD you want to run")
        '
        'run_game_mod_list
        '
        Me.run_game_mod_list.FormattingEnabled = True
        Me.run_game_mod_list.Location = New System.Drawing.Point(6, 19)
        Me.run_game_mod_list.Name = "run_game_mod_list"
        Me.run_game_mod_list.Size = New System.Drawing.Size(219, 21)
        Me.run_game_mod_list.TabIndex = 0
        '
        'run_game_btn
        '
        Me.run_game_btn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.run_game_btn.Location = New System.Drawing.Point(539, 341)
        Me.run_game_btn.Name = "run_game_btn"
        Me.run_game_btn.Size = New System.Drawing.Size(165, 56)
        Me.run_game_btn.TabIndex = 0
        Me.run_game_btn.Text = "Run Game"
        Me.run_game_btn.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.ComboBox1)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.RichTextBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(219, 386)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "FF CSV"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(164, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 26
        '
        'ComboBox1
        '
        Me.ComboBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(6, 18)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(207, 21)
        Me.ComboBox1.TabIndex = 25
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(85, 45)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(73, 21)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "Save CSV"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(6, 45)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(73, 21)
        Me.Button2.TabIndex = 23
        Me.Button2.Text = "Refresh"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.Font = New System.Drawing.Font("Lucida Console", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(6, 72)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(207, 308)
        Me.RichTextBox1.TabIndex = 1
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.WordWrap = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.CheckedListBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(223, 386)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "IWD File List"
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.HorizontalScrollbar = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(6, 16)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(211, 364)
        Me.CheckedListBox1.TabIndex = 21
        '
        'build_then_run_game
        '
        Me.build_then_run_game.AutoSize = True
        Me.build_then_run_game.Location = New System.Drawing.Point(132, 42)
        Me.build_then_run_game.Name = "build_then_run_game"
        Me.build_then_run_game.Size = New System.Drawing.Size(77, 17)
        Me.build_then_run_game.TabIndex = 24
        Me.build_then_run_game.Text = "Run Game"
        Me.build_then_run_game.UseVisualStyleBackColor = True
        '
        'formMODBuilder
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(742, 773)
        Me.Controls.Add(Me.clear_console_btn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.console)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.main_tab)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(720, 800)
        Me.Name = "formMODBuilder"
        Me.Text = "CoD4 Mod Builder"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.main_tab.ResumeLayout(False)
        Me.csv_creator_tab.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.CC_mod_dir_list_grpbox.ResumeLayout(False)
        Me.mod_builder_tab.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.iwd_file_list_groupbox.ResumeLayout(False)
        Me.MoDSelectionGroupBox.ResumeLayout(False)
        Me.BuildModGroupBox.ResumeLayout(False)
        Me.BuildModGroupBox.PerformLayout()
        Me.run_game_tab.ResumeLayout(False)
        Me.run_game_options_groupbox.ResumeLayout(False)
        Me.run_option_panel_template.ResumeLayout(False)
        Me.run_option_panel_template.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents console As System.Windows.Forms.RichTextBox
    Friend WithEvents AboutToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents clear_console_btn As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreferencesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents main_tab As System.Windows.Forms.TabControl
    Friend WithEvents csv_creator_tab As System.Windows.Forms.TabPage
    Friend WithEvents mod_builder_tab As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents csv_changed_label As System.Windows.Forms.Label
    Friend WithEvents ff_csv_list As System.Windows.Forms.ComboBox
    Friend WithEvents ff_csv_save_btn As System.Windows.Forms.Button
    Friend WithEvents ff_csv_refresh_btn As System.Windows.Forms.Button
    Friend WithEvents ff_csv As System.Windows.Forms.RichTextBox
    Friend WithEvents iwd_file_list_groupbox As System.Windows.Forms.GroupBox
    Friend WithEvents iwd_list As System.Windows.Forms.CheckedListBox
    Friend WithEvents MoDSelectionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents mod_dir_list As System.Windows.Forms.ComboBox
    Friend WithEvents BuildModGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents build_verbose_chkbox As System.Windows.Forms.CheckBox
    Friend WithEvents build_iwd_chkbox As System.Windows.Forms.CheckBox
    Friend WithEvents build_ff_chkbox As System.Windows.Forms.CheckBox
    Friend WithEvents build_mod_btn As System.Windows.Forms.Button
    Friend WithEvents mod_packager_tab As System.Windows.Forms.TabPage
    Friend WithEvents CC_mod_dir_list_grpbox As System.Windows.Forms.GroupBox
    Friend WithEvents CC_mod_dir_list As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CC_files_list As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents CC_csv_list As System.Windows.Forms.ComboBox
    Friend WithEvents CC_rem_from_csv_btn As System.Windows.Forms.Button
    Friend WithEvents CC_add_to_csv_btn As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CC_csv As System.Windows.Forms.ListBox
    Friend WithEvents cc_new_csv As System.Windows.Forms.Button
    Friend WithEvents cc_save_csv As System.Windows.Forms.Button
    Friend WithEvents run_game_tab As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents run_game_mod_list As System.Windows.Forms.ComboBox
    Friend WithEvents run_game_btn As System.Windows.Forms.Button
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents run_game_custom_params As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents run_game_params As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents run_game_mp_radial As System.Windows.Forms.RadioButton
    Friend WithEvents run_game_sp_radial As System.Windows.Forms.RadioButton
    Friend WithEvents run_game_options_groupbox As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents run_option_label1 As System.Windows.Forms.Label
    Friend WithEvents run_option_panel_template As System.Windows.Forms.Panel
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents build_then_run_game As System.Windows.Forms.CheckBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip

End Class
