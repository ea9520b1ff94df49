''' <summary>
''' Runs the program on one UI thread, started as the program starts (fakeform's Load), in the
''' stand-in game folder whose bin folder holds the tests; answers the dialogs it opens.
''' </summary>
Public Module Harness

    Public ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Game As String = Path.GetFullPath(Path.Combine(Bin, ".."))

    ''' <summary>What to do with each dialog that the next step opens, in order.</summary>
    Public ReadOnly Dialogs As New Queue(Of Action(Of Form))
    ''' <summary>The titles of the dialogs that were answered.</summary>
    Public ReadOnly Shown As New List(Of String)

    Private host As Control
    Private started As Boolean
    Private unexpected As String

    ''' <summary>Runs the step on the UI thread; fails on a dialog that no handler was queued for,
    ''' and on a handler left over.</summary>
    Public Sub OnUi(ByVal stepToRun As Action)
        If Not started Then StartProgram()
        Dim failure As Exception = Nothing
        host.Invoke(New MethodInvoker(Sub()
                                          Try
                                              stepToRun()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub))
        Dim left As Integer = Dialogs.Count
        Dim surprise As String = unexpected
        Dialogs.Clear()
        unexpected = Nothing
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
        Assert.True(surprise Is Nothing, "unexpected dialog: " & surprise)
        Assert.True(left = 0, left & " expected dialog(s) not shown")
    End Sub

    ''' <summary>Queues a click on the button with this text in the next dialog.</summary>
    Public Sub Answer(ByVal button As String)
        Dialogs.Enqueue(Sub(f) Click(f, button))
    End Sub

    Public Sub Click(ByVal parent As Control, ByVal text As String)
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then
                CType(c, Button).PerformClick()
                Return
            End If
            If c.HasChildren Then Click(c, text)
        Next
    End Sub

    ''' <summary>Right-clicks the list and picks the item of the menu that the click shows.</summary>
    Public Sub RightClick(ByVal list As Control, ByVal item As String)
        Dim pick As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler pick.Tick, Sub()
                                  pick.Stop()
                                  Dim menu = list.ContextMenu
                                  menu.MenuItems.Cast(Of MenuItem)().First(Function(i) i.Text = item).PerformClick()
                                  ' Mono shows the menu in a loop of its own, which its tracker ends.
                                  Dim tracker = GetType(Menu).GetField("tracker", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(menu)
                                  tracker.GetType().GetMethod("Deactivate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tracker, Nothing)
                              End Sub
        pick.Start()
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
    End Sub

    ''' <summary>Picks the item in the list, going through another (or none) first so that it is a change.</summary>
    Public Sub Choose(ByVal list As ComboBox, ByVal item As String)
        list.SelectedItem = list.Items.Cast(Of String)().FirstOrDefault(Function(i) i <> item)
        list.SelectedItem = item
    End Sub

    ''' <summary>The drop-down of the Run Game option with this name.</summary>
    Public Function RunOption(ByVal name As String) As ComboBox
        Dim panel = frmMODBuilder.run_game_options_groupbox.Controls.Cast(Of Control)().First(Function(p) p.Controls(1).Text.StartsWith(name & " ("))
        Return CType(panel.Controls(0), ComboBox)
    End Function

    ''' <summary>The stand-in game's processes that are running, with their command lines; with
    ''' ended, also those killed but not yet reaped, which the program still lists as games.</summary>
    Public Function Games(Optional ByVal ended As Boolean = False) As Dictionary(Of Integer, String)
        Dim found As New Dictionary(Of Integer, String)
        For Each pid In Directory.GetDirectories("/proc").Select(Function(d) Path.GetFileName(d)).Where(Function(d) d.All(AddressOf Char.IsDigit))
            Try
                Dim stat = File.ReadAllText("/proc/" & pid & "/stat")
                If stat.Contains("(iw3") AndAlso (ended OrElse Not stat.Contains(") Z")) Then
                    found(CInt(pid)) = String.Join(" ", File.ReadAllText("/proc/" & pid & "/cmdline").Split(ChrW(0))).Trim()
                End If
            Catch ex As IOException
            End Try
        Next
        Return found
    End Function

    ' The games the tests started, kept so that Mono reaps them when they end.
    Private ReadOnly startedGames As New List(Of Process)

    ''' <summary>Starts the stand-in game as if it had been left running.</summary>
    Public Function StartGame() As Integer
        startedGames.Add(Process.Start(New ProcessStartInfo(Path.Combine(Game, "iw3mp.exe")) With {.UseShellExecute = False}))
        Dim pid = startedGames.Last().Id
        ' Until the new process has become the game, it is not seen as one.
        While Not Games().ContainsKey(pid)
            Thread.Sleep(10)
        End While
        Return pid
    End Function

    Public Sub StopGames()
        For Each pid In Games().Keys
            Try
                Process.GetProcessById(pid).Kill()
            Catch ex As Exception
            End Try
        Next
        Dim waited = 0
        While Games(True).Count > 0 AndAlso waited < 50
            Thread.Sleep(100)
            waited += 1
        End While
    End Sub

    Private Sub StartProgram()
        started = True
        ' A fresh game folder: three mods, one named with a space, and raw, no saved settings.
        For Each d In {"Mods", "raw", "zone_source", "zone"}
            If Directory.Exists(Path.Combine(Game, d)) Then Directory.Delete(Path.Combine(Game, d), True)
        Next
        For Each f In Directory.GetFiles(Bin, "*.settings").Concat(Directory.GetFiles(Bin, "modbuilder.cfg"))
            File.Delete(f)
        Next
        MakeMod("alpha")
        MakeMod("beta")
        MakeMod("my mod")
        WriteFile("raw/maps/mp/_load.gsc", "raw load")
        Directory.CreateDirectory(Path.Combine(Game, "zone_source"))
        Directory.CreateDirectory(Path.Combine(Game, "zone/english"))

        Dim ready As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 host = New Control()
                                 host.CreateControl()
                                 Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                                 AddHandler timer.Tick, AddressOf AnswerDialog
                                 timer.Start()
                                 Dim start As New fakeform()
                                 start.Show()
                                 ready.Set()
                                 Application.Run()
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>The dialogs being answered; a dialog that one of them opens is answered too.</summary>
    Private ReadOnly answering As New List(Of Form)
    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answering.Contains(f))
        If dialog Is Nothing Then Return
        answering.Add(dialog)
        Shown.Add(dialog.Text)
        ' Answered outside the tick, so that the timer goes on ticking in a dialog the answer opens.
        host.BeginInvoke(New MethodInvoker(Sub()
                                               If Dialogs.Count > 0 Then
                                                   Dialogs.Dequeue()(dialog)
                                               Else
                                                   unexpected = dialog.Text
                                                   dialog.Close()
                                               End If
                                               answering.Remove(dialog)
                                           End Sub))
    End Sub

    ''' <summary>Makes Mods/name anew with a script, a material and a CSV that lists the script.</summary>
    Public Sub MakeMod(ByVal name As String)
        If Not started Then StartProgram()
        Dim dir = Path.Combine(Game, "Mods", name)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        WriteFile("Mods/" & name & "/maps/mp/" & name & ".gsc", "main() {}")
        WriteFile("Mods/" & name & "/materials/" & name & "_mtl", "material")
        WriteFile("Mods/" & name & "/" & name & ".csv", "rawfile,maps/mp/" & name & ".gsc" & vbLf)
    End Sub

    ''' <summary>Writes a file under the game folder, making its folders.</summary>
    Public Sub WriteFile(ByVal relative As String, ByVal text As String)
        If Not started Then StartProgram()
        Dim full = Path.Combine(Game, relative)
        Directory.CreateDirectory(Path.GetDirectoryName(full))
        File.WriteAllText(full, text)
    End Sub

    Public Function ReadFile(ByVal relative As String) As String
        Return File.ReadAllText(Path.Combine(Game, relative))
    End Function

End Module
