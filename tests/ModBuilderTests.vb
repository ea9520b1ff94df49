''' <summary>
''' Drives the mod builder tab end to end. ChooseMod picks the tab and a mod, which fills the iwd
''' file list, the CSV list and the CSV editor. Build sets the checked files and the four build
''' options, clears the console and clicks the build button. Tests then check what the build leaves
''' on disk (mod.ff, the .iwd zip, zone_source, raw and raw/__TEMP), the console's text and colours,
''' modbuild.log beside the tests, and the game processes that Games finds. Dialogs that the build
''' or CSV buttons open are answered by queued handlers and checked by title in Shown.
''' </summary>
Public Class ModBuilderTests

    Private Shared Sub ChooseMod(Optional ByVal name As String = "alpha")
        frmMODBuilder.main_tab.SelectedTab = frmMODBuilder.mod_builder_tab
        Choose(frmMODBuilder.mod_dir_list, name)
    End Sub

    Private Shared Function IwdFiles() As IEnumerable(Of String)
        ' Turning every separator into a backslash lets expected names be written one way,
        ' whichever separator the list holds.
        Return frmMODBuilder.iwd_list.Items.Cast(Of String)().Select(Function(f) f.Replace("/", "\"))
    End Function

    ''' <summary>Builds the mod (alpha unless named) with the given options.</summary>
    Private Shared Sub Build(ByVal fastFile As Boolean, ByVal iwd As Boolean, ByVal verbose As Boolean, ByVal runGame As Boolean, Optional ByVal checkedFiles As String() = Nothing, Optional ByVal modName As String = "alpha")
        With frmMODBuilder
            ChooseMod(modName)
            Dim files = IwdFiles().ToList()
            ' Every item is set explicitly, and checked only if named in checkedFiles. Passing
            ' Nothing therefore unchecks all of them, and no checks carry over from an earlier
            ' test.
            For i = 0 To files.Count - 1
                .iwd_list.SetItemChecked(i, checkedFiles IsNot Nothing AndAlso checkedFiles.Contains(files(i)))
            Next
            .build_ff_chkbox.Checked = fastFile
            .build_iwd_chkbox.Checked = iwd
            .build_verbose_chkbox.Checked = verbose
            .build_then_run_game.Checked = runGame
            clear_console()
            .build_mod_btn.PerformClick()
        End With
    End Sub

    <Fact>
    Public Sub ChoosingAModListsIwdFilesAndCsvsAndLoadsTheCsv()
        MakeMod("alpha")
        ' None of these files may appear in the iwd list, which is expected to hold only the CSV,
        ' the script and the material.
        For Each skipped In {"mod.ff", "alpha.iwd", "missingasset.csv", "build.log", "go.bat", "tool.exe"}
            WriteFile("Mods/alpha/" & skipped, "")
        Next
        OnUi(Sub()
                 ChooseMod()
                 Assert.Equal({"alpha.csv", "maps\mp\alpha.gsc", "materials\alpha_mtl"}, IwdFiles().OrderBy(Function(f) f))
                 Assert.Equal({"alpha.csv"}, frmMODBuilder.ff_csv_list.Items.Cast(Of String)())
                 Assert.Equal("alpha.csv", frmMODBuilder.ff_csv_list.Text)
                 ' Trimmed because the CSV file ends with an LF.
                 Assert.Equal("rawfile,maps/mp/alpha.gsc", frmMODBuilder.ff_csv.Text.Trim())
             End Sub)
    End Sub

    <Fact>
    Public Sub EditingMarksTheCsvChangedAndSaveWritesIt()
        MakeMod("alpha")
        OnUi(Sub()
                 ChooseMod()
                 ' The asterisk on the button and the "CSV changed..." label mark unsaved edits.
                 ' AppendText counts as an edit, and saving clears both marks.
                 Assert.Equal({"Save CSV", ""}, {frmMODBuilder.ff_csv_save_btn.Text, frmMODBuilder.csv_changed_label.Text})
                 frmMODBuilder.ff_csv.AppendText("material,alpha_mtl")
                 Assert.Equal({"Save CSV*", "CSV changed..."}, {frmMODBuilder.ff_csv_save_btn.Text, frmMODBuilder.csv_changed_label.Text})
                 frmMODBuilder.ff_csv_save_btn.PerformClick()
                 Assert.Equal({"Save CSV", ""}, {frmMODBuilder.ff_csv_save_btn.Text, frmMODBuilder.csv_changed_label.Text})
             End Sub)
        Assert.Contains("material,alpha_mtl", ReadFile("Mods/alpha/alpha.csv"))
    End Sub

    <Theory>
    <InlineData("No", False)>
    <InlineData("Yes", True)>
    Public Sub RefreshAsksToSaveChangesThenReloads(ByVal answer As String, ByVal kept As Boolean)
        MakeMod("alpha")
        OnUi(Sub()
                 ChooseMod()
                 frmMODBuilder.ff_csv.AppendText("material,alpha_mtl")
                 Harness.Answer(answer)
                 frmMODBuilder.ff_csv_refresh_btn.PerformClick()
                 ' No discards the edit and reloads from disk; Yes saves first, so the edit
                 ' survives both in the box and in the file. Either answer clears the changed
                 ' label.
                 Assert.Equal(kept, frmMODBuilder.ff_csv.Text.Contains("material,alpha_mtl"))
                 Assert.Equal("", frmMODBuilder.csv_changed_label.Text)
             End Sub)
        Assert.Equal("CSV has Changed", Shown.Last())
        Assert.Equal(kept, ReadFile("Mods/alpha/alpha.csv").Contains("material,alpha_mtl"))
    End Sub

    <Fact>
    Public Sub ChoosingAnotherCsvLoadsIt()
        MakeMod("alpha")
        WriteFile("Mods/alpha/other.csv", "rawfile,maps/mp/other.gsc")
        OnUi(Sub()
                 ChooseMod()
                 Choose(frmMODBuilder.ff_csv_list, "other.csv")
                 ' g_ff_csv_file holds the chosen CSV's file name, not a path.
                 Assert.Equal("other.csv", g_ff_csv_file)
                 Assert.Equal("rawfile,maps/mp/other.gsc", frmMODBuilder.ff_csv.Text.Trim())
             End Sub)
    End Sub

    <Fact>
    Public Sub IwdListMenuSelectsAllOrNone()
        MakeMod("alpha")
        OnUi(Sub()
                 ChooseMod()
                 RightClick(frmMODBuilder.iwd_list, formMODBuilder.context_select_all)
                 ' MakeMod gives three items (CSV, script, material), so select all checks 3 and
                 ' select none checks 0.
                 Assert.Equal(3, frmMODBuilder.iwd_list.CheckedItems.Count)
                 RightClick(frmMODBuilder.iwd_list, formMODBuilder.context_select_none)
                 Assert.Equal(0, frmMODBuilder.iwd_list.CheckedItems.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub BuildModIsEnabledOnlyWithFastFileOrIwd()
        OnUi(Sub()
                 With frmMODBuilder
                     ' Each row is {fast file, iwd, expected enabled}: the button is enabled
                     ' whenever at least one of the two boxes is checked.
                     For Each choice In {({False, False, False}), ({True, False, True}), ({False, True, True}), ({True, True, True})}
                         .build_ff_chkbox.Checked = choice(0)
                         .build_iwd_chkbox.Checked = choice(1)
                         Assert.Equal(choice(2), .build_mod_btn.Enabled)
                     Next
                 End With
             End Sub)
    End Sub

    <Theory>
    <InlineData("alpha")>
    <InlineData("my mod")>
    Public Sub FastFileIsLinkedFromTheModAndRawIsRestored(ByVal name As String)
        MakeMod(name)
        ' raw gets a script of the same name with other text. mod.ff must hold the mod's text
        ' ("main() {}"), raw's text must be back afterwards, and raw/__TEMP must hold no files.
        WriteFile("raw/maps/mp/" & name & ".gsc", "raw's own")
        OnUi(Sub() Build(True, False, False, False, modName:=name))
        Dim ff = ReadFile("Mods/" & name & "/mod.ff")
        Assert.Contains("file maps/mp/" & name & ".gsc", ff)
        Assert.Contains("main() {}", ff)
        ' The mod's CSV is copied into zone_source under the mod's name, unchanged.
        Assert.Equal(ReadFile("Mods/" & name & "/" & name & ".csv"), ReadFile("zone_source/" & name & ".csv"))
        Assert.Equal("raw's own", ReadFile("raw/maps/mp/" & name & ".gsc"))
        Assert.Empty(Directory.GetFiles(Path.Combine(Game, "raw/__TEMP"), "*", SearchOption.AllDirectories))
        OnUi(Sub()
                 Dim text = frmMODBuilder.console.Text
                 Assert.Contains("Linked maps/mp/" & name & ".gsc", text)
                 Assert.Contains("Build FastFile Process is Complete", text)
                 Assert.DoesNotContain("Restored", text)
                 ' With verbose off, neither "Restored" nor the -verbose switch may appear in the
                 ' console.
                 Assert.DoesNotContain("-verbose", text)
             End Sub)
        ' runGame was False, so no game may be running.
        Assert.Empty(Games())
    End Sub

    <Fact>
    Public Sub VerboseAddsThePerFileLines()
        MakeMod("alpha")
        OnUi(Sub()
                 Build(True, False, True, False)
                 Dim text = frmMODBuilder.console.Text
                 ' Verbose adds -verbose after -cleanup "alpha" in the printed command, plus a
                 ' line per file and a Deleted line per file.
                 Assert.Contains("-cleanup ""alpha"" -verbose", text)
                 Assert.Contains("maps/mp/alpha.gsc...", text)
                 Assert.Contains("maps/mp/alpha.gsc... Deleted", text)
             End Sub)
    End Sub

    <Fact>
    Public Sub FailedLinkCopiesNoFastFileAndRestoresRaw()
        MakeMod("alpha")
        ' The second line names a script that exists in neither the mod nor raw, so the link
        ' fails. No mod.ff may then be copied, yet raw's own script must still be restored.
        WriteFile("Mods/alpha/alpha.csv", "rawfile,maps/mp/alpha.gsc" & vbLf & "rawfile,maps/mp/missing.gsc" & vbLf)
        WriteFile("raw/maps/mp/alpha.gsc", "raw's own")
        OnUi(Sub()
                 Build(True, False, False, False)
                 Dim text = frmMODBuilder.console.Text
                 Assert.Contains("ERROR: missing raw file maps/mp/missing.gsc", text)
                 Assert.DoesNotContain("Fast File to Mod Dir", text)
             End Sub)
        Assert.False(File.Exists(Path.Combine(Game, "Mods/alpha/mod.ff")))
        Assert.Equal("raw's own", ReadFile("raw/maps/mp/alpha.gsc"))
    End Sub

    <Theory>
    <InlineData("alpha")>
    <InlineData("my mod")>
    Public Sub IwdIsZippedFromTheCheckedFiles(ByVal name As String)
        MakeMod(name)
        ' Only the script and the material are checked, so the zip must hold exactly those two,
        ' named with forward slashes, and not the CSV.
        OnUi(Sub() Build(False, True, False, False, {"maps\mp\" & name & ".gsc", "materials\" & name & "_mtl"}, name))
        Using zip = IO.Compression.ZipFile.OpenRead(Path.Combine(Game, "Mods/" & name & "/" & name & ".iwd"))
            Assert.Equal({"maps/mp/" & name & ".gsc", "materials/" & name & "_mtl"}, zip.Entries.Select(Function(e) e.FullName).OrderBy(Function(n) n))
        End Using
        ' The file list written for the archiver must be gone after the build, and the archiver's
        ' output must reach modbuild.log.
        Assert.False(File.Exists(Path.Combine(Game, "Mods/" & name & "/7za_filelist.txt")))
        Assert.Contains("Everything is Ok", File.ReadAllText(Path.Combine(Bin, "modbuild.log")))
    End Sub

    <Fact>
    Public Sub RunGameAfterTheBuildStopsTheRunningGameWhenAskedAndStartsIt()
        MakeMod("alpha")
        ' A game is left running before the build, so running after the build asks "Game Running".
        ' Yes must stop the old game and start one new game.
        Dim old = StartGame()
        Try
            OnUi(Sub()
                     Harness.Answer("Yes")
                     Build(True, False, False, True)
                 End Sub)
            Assert.Equal("Game Running", Shown.Last())
            Assert.Single(Games())
            Assert.DoesNotContain(old, Games().Keys)
        Finally
            ' StopGames in Finally keeps a game from outliving this test.
            StopGames()
        End Try
    End Sub

    <Fact>
    Public Sub FailingToolIsReportedAsFailed()
        OnUi(Sub()
                 clear_console()
                 ' runProcess returns False both when the tool runs and reports an error and when
                 ' the executable cannot be found; both outputs go to the console and to
                 ' modbuild.log.
                 Assert.False(runProcess("linker_pc.exe", g_working_dir, "-language english nosuchzone", True))
                 Assert.False(runProcess("nosuchtool.exe", g_working_dir))
                 Dim text = frmMODBuilder.console.Text
                 Assert.Contains("ERROR: cannot open ../zone_source/nosuchzone.csv", text)
                 Assert.Contains("could not find the specified file 'nosuchtool.exe'", text)
                 Assert.Contains("nosuchzone due to error or cancellation", text)
                 Assert.Contains("Time Spent Processing", text)
                 ' Selects the first five characters of the ERROR line, so SelectionColor shows
                 ' that error lines are drawn in g_FontColor1.
                 frmMODBuilder.console.Select(text.IndexOf("ERROR: cannot"), 5)
                 Assert.Equal(g_FontColor1.ToArgb(), frmMODBuilder.console.SelectionColor.ToArgb())
             End Sub)
        Assert.Contains("ERROR: cannot open ../zone_source/nosuchzone.csv", File.ReadAllText(Path.Combine(Bin, "modbuild.log")))
    End Sub

    <Fact>
    Public Sub ConsoleColoursLinesAndClearEmptiesIt()
        OnUi(Sub()
                 With frmMODBuilder
                     clear_console()
                     consolePrint("plain")
                     consolePrint("^2Done")
                     consolePrint("Warning: careful")
                     ' After clear_console the console's first line is empty. The "^2" prefix is
                     ' removed from the printed text but picks g_FontColor2, a "Warning" line gets
                     ' g_FontColor3, and a plain line gets the default colour.
                     Assert.Equal({"", "plain", "Done", "Warning: careful"}, .console.Lines)
                     For Each expected In {({"plain", g_FontColor_Default}), ({"Done", g_FontColor2}), ({"Warning", g_FontColor3})}
                         .console.Select(.console.Text.IndexOf(CStr(expected(0))), 4)
                         Assert.Equal(CType(expected(1), Drawing.Color).ToArgb(), .console.SelectionColor.ToArgb())
                     Next
                     .clear_console_btn.PerformClick()
                     Assert.Equal("", .console.Text)
                 End With
             End Sub)
        ' The log is read after the clear button ran, so clearing the console must leave
        ' modbuild.log as it was. The log holds the texts with "^2" removed, joined by LF.
        Assert.EndsWith("plain" & vbLf & "Done" & vbLf & "Warning: careful", File.ReadAllText(Path.Combine(Bin, "modbuild.log")))
    End Sub

End Class
