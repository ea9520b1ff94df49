''' <summary>
''' Exercises the CSV creator tab of frmMODBuilder through Harness. Each test rebuilds a mod folder
''' with MakeMod and WriteFile, then drives the tab's lists and buttons inside OnUi, so every step
''' runs on the UI thread. ChooseMod selects the tab and then the alpha mod through Choose, which
''' forces a selection change that fills the tab's CSV and files lists. Dialogs that a button opens
''' are answered by handlers queued beforehand with Harness.Answer or Dialogs.Enqueue, and their
''' titles are checked afterwards in Shown. Files the program writes are read back with ReadFile,
''' usually after CRLF is turned into LF.
''' </summary>
Public Class CsvCreatorTests

    ''' <summary>
    ''' Cast(Of String) throws if any item is not a String, so this helper suits only lists that are
    ''' filled with text.
    ''' </summary>
    Private Shared Function Items(ByVal list As ListBox) As List(Of String)
        Return list.Items.Cast(Of String)().ToList()
    End Function

    Private Shared Sub ChooseMod()
        frmMODBuilder.main_tab.SelectedTab = frmMODBuilder.csv_creator_tab
        Choose(frmMODBuilder.CC_mod_dir_list, "alpha")
    End Sub

    <Fact>
    Public Sub ChoosingAModListsItsCsvsAndFilesWithRawLessIgnored()
        MakeMod("alpha")
        ' missingasset.csv must appear among the mod's files, yet the CSV list is expected to hold
        ' only alpha.csv, so this name is kept out of the CSV list alone.
        WriteFile("Mods/alpha/missingasset.csv", "")
        ' mod.ff and the file inside .svn are written only so that the exact four-file check below
        ' shows neither one is listed.
        WriteFile("Mods/alpha/mod.ff", "built")
        WriteFile("Mods/alpha/.svn/entries", "")
        OnUi(Sub()
                 ChooseMod()
                 Assert.Equal({"alpha.csv"}, frmMODBuilder.CC_csv_list.Items.Cast(Of String)())
                 Dim files = Items(frmMODBuilder.CC_files_list)
                 ' The files list is the mod's header, then its files, then a "RAW
                 ' ---------------" header and raw's files. Skip(1).Take(raw - 1) is therefore
                 ' exactly the mod section: with the header at 0, four files at 1 to 4 and RAW at
                 ' 5, it takes 4. OrderBy makes the check independent of listing order.
                 Dim raw = files.IndexOf("RAW ---------------")
                 Assert.Equal("alpha ---------------", files(0))
                 Assert.Equal({"alpha\alpha.csv", "alpha\maps\mp\alpha.gsc", "alpha\materials\alpha_mtl", "alpha\missingasset.csv"}, files.Skip(1).Take(raw - 1).OrderBy(Function(f) f))
                 ' _load.gsc is the raw file that StartProgram writes, listed with a raw\ prefix
                 ' after the RAW header.
                 Assert.Contains("raw\maps\mp\_load.gsc", files.Skip(raw))
             End Sub)
    End Sub

    <Fact>
    Public Sub FilesListMenuTogglesTheDefFilters()
        MakeMod("alpha")
        OnUi(Sub()
                 ChooseMod()
                 ' The first pick of "maps" must hide every entry containing "maps", in both
                 ' sections, while materials stay listed. The second pick must bring both the
                 ' mod's and raw's scripts back, so the item toggles.
                 RightClick(frmMODBuilder.CC_files_list, "maps")
                 Assert.DoesNotContain(Items(frmMODBuilder.CC_files_list), Function(f) f.Contains("maps"))
                 Assert.Contains("alpha\materials\alpha_mtl", Items(frmMODBuilder.CC_files_list))
                 RightClick(frmMODBuilder.CC_files_list, "maps")
                 Assert.Contains("alpha\maps\mp\alpha.gsc", Items(frmMODBuilder.CC_files_list))
                 Assert.Contains("raw\maps\mp\_load.gsc", Items(frmMODBuilder.CC_files_list))
             End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingACsvLoadsItsLines()
        MakeMod("alpha")
        ' The file ends with a trailing LF, but only two lines are expected in CC_csv, so the
        ' empty last line must not become an item.
        WriteFile("Mods/alpha/second.csv", "rawfile,maps/mp/a.gsc" & vbLf & "material,b" & vbLf)
        OnUi(Sub()
                 ChooseMod()
                 Choose(frmMODBuilder.CC_csv_list, "second.csv")
                 Assert.Equal({"rawfile,maps/mp/a.gsc", "material,b"}, Items(frmMODBuilder.CC_csv))
                 Assert.True(frmMODBuilder.cc_save_csv.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub AddAppendsTheFilesAssetLineOnceAndSkipsUnknownFiles()
        MakeMod("alpha")
        WriteFile("Mods/alpha/readme.txt", "notes")
        OnUi(Sub()
                 ChooseMod()
                 Choose(frmMODBuilder.CC_csv_list, "alpha.csv")
                 ' Clearing first means the three messages checked below can only come from these
                 ' clicks.
                 clear_console()
                 ' Three cases in one loop. The material is not yet in alpha.csv, so it is
                 ' appended. The script is already listed by MakeMod's CSV, so it must be skipped
                 ' with a warning. readme.txt has no asset rule, so it is refused. The existing
                 ' line therefore stays first and the material line comes second.
                 For Each file In {"alpha\materials\alpha_mtl", "alpha\maps\mp\alpha.gsc", "alpha\readme.txt"}
                     frmMODBuilder.CC_files_list.SelectedItem = file
                     frmMODBuilder.CC_add_to_csv_btn.PerformClick()
                 Next
                 Assert.Equal({"rawfile,maps/mp/alpha.gsc", "material,alpha_mtl"}, Items(frmMODBuilder.CC_csv))
                 Dim text = frmMODBuilder.console.Text
                 Assert.Contains("Added file ""alpha\materials\alpha_mtl""", text)
                 Assert.Contains("Warning: ""alpha\maps\mp\alpha.gsc"" is already in ""alpha.csv"" -- Skipping", text)
                 Assert.Contains("Error: Selected file ""alpha\readme.txt"" is not supported, skipping", text)
             End Sub)
    End Sub

    <Fact>
    Public Sub RemoveTakesOutTheSelectedLine()
        MakeMod("alpha")
        WriteFile("Mods/alpha/alpha.csv", "rawfile,maps/mp/alpha.gsc" & vbLf & "material,alpha_mtl" & vbLf)
        OnUi(Sub()
                 ChooseMod()
                 Choose(frmMODBuilder.CC_csv_list, "alpha.csv")
                 frmMODBuilder.CC_csv.SelectedIndex = 0
                 frmMODBuilder.CC_rem_from_csv_btn.PerformClick()
                 Assert.Equal({"material,alpha_mtl"}, Items(frmMODBuilder.CC_csv))
             End Sub)
    End Sub

    <Theory>
    <InlineData("Yes", "rawfile,maps/mp/alpha.gsc" & vbLf & "material,alpha_mtl" & vbLf, "Saved")>
    <InlineData("No", "rawfile,maps/mp/alpha.gsc" & vbLf, "Error: Failed to save")>
    Public Sub SaveAsksBeforeItOverwritesTheCsv(ByVal answer As String, ByVal written As String, ByVal said As String)
        MakeMod("alpha")
        OnUi(Sub()
                 ChooseMod()
                 Choose(frmMODBuilder.CC_csv_list, "alpha.csv")
                 ' The line goes straight into the list, without the add button, so only the save
                 ' path is under test.
                 frmMODBuilder.CC_csv.Items.Add("material,alpha_mtl")
                 Harness.Answer(answer)
                 frmMODBuilder.cc_save_csv.PerformClick()
                 Assert.Contains(said, frmMODBuilder.console.Text)
             End Sub)
        ' alpha.csv already exists, so saving asks "File Exists!". Yes writes both lines; No
        ' leaves MakeMod's single line on disk and prints the failure.
        Assert.Equal("File Exists!", Shown.Last())
        Assert.Equal(written, ReadFile("Mods/alpha/alpha.csv").Replace(vbCrLf, vbLf))
    End Sub

    <Fact>
    Public Sub NewCsvFillsTheTypesTemplateRefusesAnEmptyNameAndCancelKeepsTheLoadedCsv()
        MakeMod("alpha")
        OnUi(Sub()
                 ChooseMod()
                 ' The handler runs when the New CSV dialog opens. A name of "arena" with
                 ' new_mp_map checked should produce the two-line template, with both paths named
                 ' after the CSV.
                 Dialogs.Enqueue(Sub(f)
                                     Dim dialog = CType(f, cc_new_csv_dialog)
                                     dialog.new_csv_name.Text = "arena"
                                     dialog.new_mp_map.Checked = True
                                     Click(f, "OK")
                                 End Sub)
                 frmMODBuilder.cc_new_csv.PerformClick()
                 Assert.Equal("arena.csv", frmMODBuilder.CC_csv_list.Text)
                 Assert.Equal({"col_map_mp,maps/mp/arena.d3dbsp", "rawfile,maps/mp/arena.gsc"}, Items(frmMODBuilder.CC_csv))
             End Sub)
        ' The template is written to disk as well as loaded into the list.
        Assert.Equal("col_map_mp,maps/mp/arena.d3dbsp" & vbLf & "rawfile,maps/mp/arena.gsc" & vbLf, ReadFile("Mods/alpha/arena.csv").Replace(vbCrLf, vbLf))

        ' Refused, then cancelled: the loaded CSV stays loaded and unwritten.
        WriteFile("Mods/alpha/alpha.csv", "rawfile,maps/mp/alpha.gsc" & vbLf & "material,alpha_mtl" & vbLf)
        OnUi(Sub()
                 Choose(frmMODBuilder.CC_csv_list, "alpha.csv")
                 ' Three handlers are used in order. The empty name is refused with a "Warning!"
                 ' box that OK dismisses, the dialog reopens, and Cancel closes it; Shown checks
                 ' that exact sequence.
                 Dialogs.Enqueue(Sub(f)
                                     CType(f, cc_new_csv_dialog).new_csv_name.Text = ""
                                     Click(f, "OK")
                                 End Sub)
                 Harness.Answer("OK")
                 Dialogs.Enqueue(Sub(f) Click(f, "Cancel"))
                 frmMODBuilder.cc_new_csv.PerformClick()
                 Assert.Equal("alpha.csv", frmMODBuilder.CC_csv_list.Text)
                 Assert.Equal({"rawfile,maps/mp/alpha.gsc", "material,alpha_mtl"}, Items(frmMODBuilder.CC_csv))
             End Sub)
        Assert.Equal({"New CSV", "Warning!", "New CSV"}, Shown.Skip(Shown.Count - 3))
        ' The file is compared without CRLF normalisation, so it must still be byte for byte what
        ' WriteFile wrote.
        Assert.Equal("rawfile,maps/mp/alpha.gsc" & vbLf & "material,alpha_mtl" & vbLf, ReadFile("Mods/alpha/alpha.csv"))
    End Sub

    <Theory>
    <InlineData("alpha\maps\mp\a.gsc", "rawfile,maps/mp/a.gsc")>
    <InlineData("alpha\maps\mp\arena.map", "col_map_mp,maps/mp/arena.d3dbsp")>
    <InlineData("alpha\hud\main.menu", "menufile,ui_mp/main.menu")>
    <InlineData("alpha\materials\wall", "material,wall")>
    <InlineData("alpha\materials\odd.gsc", "rawfile,materials/odd.gsc")>
    <InlineData("alpha\readme.txt", "")>
    Public Sub AssetRulesOfTheShippedDef(ByVal file As String, ByVal line As String)
        ' Each row maps a path to its CSV line. A map becomes col_map_mp with .d3dbsp, and a menu
        ' becomes menufile under ui_mp/. A .gsc under materials stays a rawfile that keeps its
        ' folder. An unsupported file gives "".
        OnUi(Sub() Assert.Equal(line, cc_get_asset_type(file)))
    End Sub

    <Fact>
    Public Sub AKeepSubfoldersRuleWhoseSourceIsOnlyInTheFileNameKeepsNone()
        OnUi(Sub()
                 ' Inserting at index 0 puts this rule ahead of the shipped ones in g_cc_csv_data;
                 ' the Finally removes it so later tests see the list unchanged.
                 g_cc_csv_data.Insert(0, New cc_csv_data With {.src_dir = "xmodel", .type = "xmodel", .dest_dir = "*", .extension = ""})
                 Try
                     ' The folders after the xmodel source folder are kept in the asset name, with
                     ' backslashes turned into slashes: raw\xmodel\guns\ak gives guns/ak.
                     Assert.Equal("xmodel,guns/ak", cc_get_asset_type("raw\xmodel\guns\ak"))
                     ' Here "xmodel" occurs only as the start of the file name, so the name is
                     ' returned whole, as xmodel_notes.
                     Assert.Equal("xmodel,xmodel_notes", cc_get_asset_type("raw\xmodel_notes"))
                 Finally
                     g_cc_csv_data.RemoveAt(0)
                 End Try
             End Sub)
    End Sub

End Class
