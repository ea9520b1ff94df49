' Runs external tools and streams their output into the main form's rich-text console, colouring
' it by "^digit" codes and by keywords, and keeps a log file of what the console has shown.
' runProcess_NoFileCheck starts a child with redirected streams and calls ProcessFn, which chains
' asynchronous reads through CBstream and pumps the UI until the child ends and its output goes
' quiet. Each chunk passes through FilterTextToConsole, which splits it into coloured runs for
' PrintColoredTextToConsole and AppText. Every console edit and trim takes consoleLock.
' FlushConsole appends not-yet-logged text to the log before any clear or trim, using
' FlushConsole_BytesWritten as the offset. Small file, process and status helpers round it out.
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Text
Imports System.Security.AccessControl

Module utility

    ''' <summary>
    ''' Guards every edit of the console text and the log offset. Monitor locks are re-entrant, so
    ''' PrintColoredTextToConsole can call AppText and FlushConsole, which take the lock again on
    ''' the same thread.
    ''' </summary>
    Public consoleLock As New Object
    ''' <summary>
    ''' Pairs a redirected stream with its read buffer. The instance is passed as the async state,
    ''' so CBstream knows which stream to read and re-arm.
    ''' </summary>
    Friend Class MyStreamReader
        Public stream As StreamReader
        ''' <summary>
        ''' New Byte(1024) declares an upper bound of 1024, giving 1025 elements; reads ask for
        ''' 1024, so the last byte is never filled.
        ''' </summary>
        Public bytes As Byte() = New Byte(1024) {}
    End Class

    ''' <summary>
    ''' Shared readers for the child's standard output and standard error; their stream fields are
    ''' replaced on each redirected run.
    ''' </summary>
    Public sr As New MyStreamReader()
    Public err As New MyStreamReader()
    ''' <summary>
    ''' The current non-detached child and its start info. ProcessFn waits on p and prints
    ''' psI.FileName and Arguments in its end message. psI starts as the command interpreter named
    ''' by ComSpec, but runProcess_NoFileCheck replaces both on each run.
    ''' </summary>
    Public p As New Process
    Public psI As New ProcessStartInfo(System.Environment.GetEnvironmentVariable("ComSpec"))
    ''' <summary>
    ''' Ends a run early. ProcessFn kills the child when it sees it and also sets it on a non-zero
    ''' exit code, AppText drops text while it is True, and runProcess_NoFileCheck clears it and
    ''' returns False.
    ''' </summary>
    Public cancelled As Boolean = False
    ''' <summary>
    ''' Set by CBstream when a chunk holds an error marker; reset at the start and end of each
    ''' redirected run.
    ''' </summary>
    Public haveError As Boolean = False
    Public sw As StreamWriter
    ''' <summary>
    ''' Set to 2 for a redirected run and counted down by CBstream once per chunk after an error is
    ''' seen, stopping at 0.
    ''' </summary>
    Public stopDelay As Integer = 0
    ''' <summary>
    ''' Time of the last non-empty chunk; ProcessFn keeps waiting until 2 seconds have passed since
    ''' it.
    ''' </summary>
    Public lastOutputDateTime As DateTime
    ''' <summary>
    ''' Refuses a second non-detached run while one is in progress; detached runs ignore it.
    ''' </summary>
    Private running As Boolean = False
    Public savedTime As DateTime

    ''' <summary>
    ''' Colour table for the codes "^0" to "^9", picked by SetColorForChar. The default applies
    ''' until a code appears and again after each line end.
    ''' </summary>
    Public g_FontColor_Default As Color = Color.FromArgb(255, 255, 255)
    Public g_FontColor0 As Color = Color.FromArgb(255, 255, 255)
    Public g_FontColor1 As Color = Color.FromArgb(255, 0, 0)
    Public g_FontColor2 As Color = Color.FromArgb(0, 255, 0)
    Public g_FontColor3 As Color = Color.FromArgb(255, 255, 0)
    Public g_FontColor4 As Color = Color.FromArgb(0, 0, 255)
    Public g_FontColor5 As Color = Color.FromArgb(0, 255, 255)
    Public g_FontColor6 As Color = Color.FromArgb(255, 0, 255)
    Public g_FontColor7 As Color = Color.FromArgb(128, 0, 0)
    Public g_FontColor8 As Color = Color.FromArgb(0, 128, 0)
    Public g_FontColor9 As Color = Color.FromArgb(0, 0, 128)

    ''' <summary>
    ''' Synchronized on a module method locks on the module type. Callbacks for standard output and
    ''' standard error therefore run one at a time on haveError, stopDelay and the console.
    ''' </summary>
    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Sub CBstream(ByVal s As IAsyncResult)
        Dim strRead As String
        Dim asy As MyStreamReader = Nothing
        Try
            ' The state is the MyStreamReader that ProcessFn or the previous callback passed, so
            ' one callback serves both streams.
            asy = CType(s.AsyncState, MyStreamReader)
            If asy.stream.BaseStream Is Nothing Then
                Return
            End If
            Dim bytesRead As Integer = asy.stream.BaseStream.EndRead(s)
            ' Decoded with the system's default code page.
            strRead = System.Text.Encoding.Default.GetString(asy.bytes, 0, bytesRead)

            ' Markers are searched for in each chunk on its own: "ERROR", "Error" or the red code
            ' "^1", all case-sensitive.
            If strRead.IndexOf("ERROR") > -1 Or strRead.IndexOf("Error") > -1 Or strRead.IndexOf("^1") > -1 Then
                haveError = True
            End If

            If haveError = True And stopDelay > 0 Then
                stopDelay -= 1
            End If

            ' Only non-empty chunks move ProcessFn's quiet-period deadline forward.
            If strRead.Length > 0 Then
                lastOutputDateTime = DateTime.Now
            End If

            ' strRead is passed ByRef, so after this call it holds the keyword-tagged text.
            FilterTextToConsole(frmMODBuilder, frmMODBuilder.console, strRead)
            Dim cb As New AsyncCallback(AddressOf CBstream)
            ' StreamReader.BaseStream is Nothing once the reader is closed, which can happen while
            ' the chunk is being printed.
            If asy.stream.BaseStream Is Nothing Then
                Return
            End If
            ' A read of 0 bytes is the end of the tool's output, and it ends the chain: a read
            ' re-armed there returns at once, again and again, until ProcessFn closes the stream
            ' under it.
            If bytesRead = 0 Then Return
            ' Re-arms with the same state object, so each stream keeps one read pending until its
            ' end.
            asy.stream.BaseStream.BeginRead(asy.bytes, 0, 1024, cb, asy)
        Catch ex As ObjectDisposedException
        Catch ex As NullReferenceException
            ' The message appears only while the base stream still exists; a
            ' NullReferenceException after the reader was closed is dropped.
            If Not asy.stream.BaseStream Is Nothing Then
                MsgBox("CBstream--NullReferenceException--" & ex.ToString)
            End If
        Catch ex As Exception
            MsgBox("CBstream--" & ex.ToString)
        End Try
    End Sub

    Public Sub warning_popup(ByVal the_msg As String)
        MsgBox(the_msg, MsgBoxStyle.OkOnly, "Warning!")
    End Sub

    Public Sub error_popup(ByVal the_msg As String)
        MsgBox(the_msg, MsgBoxStyle.OkOnly, "ERROR!")
    End Sub

    Public Sub closeApp()
        ' Cleared first, so AppText drops any text that arrives while settings are saved and the
        ' app exits; Application.Exit raises Closing again, which then returns here at once.
        If Not AppRunning Then Exit Sub
        AppRunning = False
        ' Settings are saved before Exit, while the form is still open.
        save_settings()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Returns full paths of the files under dir_name, recursing into subfolders except those whose
    ''' plain name equals an entry of skip_dirs.
    ''' </summary>
    Public Function get_files(ByVal dir_name As String, Optional ByVal skip_dirs As ArrayList = Nothing) As ArrayList
        Dim di As New DirectoryInfo(dir_name)
        Dim files As New ArrayList
        files = get_files_internal(di, skip_dirs)
        Return files
    End Function

    Public Function get_files_internal(ByVal dir As DirectoryInfo, Optional ByVal skip_dirs As ArrayList = Nothing) As ArrayList

        Dim directories As DirectoryInfo()
        Dim list As New ArrayList
        Try
            ' A folder whose subfolders can't be listed contributes nothing, not even its own
            ' files.
            directories = dir.GetDirectories
        Catch ex As Exception
            Return list
        End Try
        Dim files As FileInfo()
        files = dir.GetFiles
        Dim file As FileInfo
        ' A folder's own files come before those of its subfolders, giving a depth-first listing.
        For Each file In files
            ' Windows separators, which the callers parse, on every platform.
            list.Add(file.FullName.Replace(IO.Path.DirectorySeparatorChar, "\"))
        Next
        If directories.Length > 0 Then
            Dim di As DirectoryInfo
            For Each di In directories
                ' skip .svn or CVS folders...
                Dim skip As Boolean = False
                If skip_dirs IsNot Nothing Then
                    Dim i As String
                    For Each i In skip_dirs
                        If di.Name = i Then
                            skip = True
                            Exit For
                        End If
                    Next
                End If
                If skip = False Then
                    Dim files_internal As New ArrayList
                    files_internal = get_files_internal(di, skip_dirs)
                    Dim f As String
                    For Each f In files_internal
                        list.Add(f)
                    Next
                End If
            Next
        End If
        Return list
    End Function


    ''' <summary>
    ''' Count of console characters already appended to the log. FlushConsole writes only the text
    ''' from this offset on and then sets it to the console's current length.
    ''' </summary>
    Public FlushConsole_BytesWritten As Integer = 0

    ''' <summary>
    ''' Checks with Dir that the file exists; on a missing file it prints an error and returns
    ''' False. Its default priority is Normal, where runProcess_NoFileCheck defaults to BelowNormal.
    ''' </summary>
    Public Function runProcess(ByVal strFilename As String, ByVal strWorkingDirectory As String, Optional ByVal strArguments As String = "", Optional ByVal redirectToConsole As Boolean = False, Optional ByVal processPriority As String = "Normal", Optional ByVal detach As Boolean = False, Optional ByVal processDescription As String = "") As Boolean
        If Not checkFileExists(strFilename) Then
            consolePrint("Error: runProcess() could not find the specified file '" & strFilename & "'.")
            Return False
        End If

        Return runProcess_NoFileCheck(strFilename, strWorkingDirectory, strArguments, redirectToConsole, processPriority, detach, processDescription)
    End Function


    ''' <summary>
    ''' Starts strFilename. A detached child is only started. Otherwise a busy running flag returns
    ''' False. With redirectToConsole the call blocks in ProcessFn until the child ends and its
    ''' output drains, and returns False when the run was cancelled or exited non-zero. Without it,
    ''' True comes right after starting.
    ''' </summary>
    Public Function runProcess_NoFileCheck(ByVal strFilename As String, ByVal strWorkingDirectory As String, Optional ByVal strArguments As String = "", Optional ByVal redirectToConsole As Boolean = False, Optional ByVal processPriority As String = "BelowNormal", Optional ByVal detach As Boolean = False, Optional ByVal processDescription As String = "") As Boolean
        ' The child starts in the folder with the platform's separators (Mono's file mapping does
        ' not reach it).
        strWorkingDirectory = strWorkingDirectory.Replace("\", IO.Path.DirectorySeparatorChar)
        If detach = True Then
            ' The detached child has its own Process object, so p, psI, the shared readers and the
            ' running flag are untouched and no output is captured.
            Dim optProcess As New Process
            Dim me_proc As New ProcessStartInfo(strFilename)
            me_proc.WorkingDirectory = strWorkingDirectory
            me_proc.Arguments = strArguments
            me_proc.UseShellExecute = False 'newer

            consolePrint(strFilename & " " & strArguments)

            optProcess.StartInfo = me_proc
            optProcess.Start()

            ' Setting PriorityClass throws InvalidOperationException once the process has exited,
            ' and that is ignored. Any other string, such as an empty one, leaves the default
            ' priority; "Low" maps to Idle.
            Try
                If processPriority = "Realtime" Then
                    optProcess.PriorityClass = ProcessPriorityClass.RealTime
                ElseIf processPriority = "High" Then
                    optProcess.PriorityClass = ProcessPriorityClass.High
                ElseIf processPriority = "AboveNormal" Then
                    optProcess.PriorityClass = ProcessPriorityClass.AboveNormal
                ElseIf processPriority = "Normal" Then
                    optProcess.PriorityClass = ProcessPriorityClass.Normal
                ElseIf processPriority = "BelowNormal" Then
                    optProcess.PriorityClass = ProcessPriorityClass.BelowNormal
                ElseIf processPriority = "Low" Then
                    optProcess.PriorityClass = ProcessPriorityClass.Idle
                End If
            Catch ex As InvalidOperationException
            End Try
            Return True
        End If

        ' Only one tracked run at a time, because p, psI and the shared readers belong to it.
        If running Then
            Return False
        End If

        p = New Process
        psI = New ProcessStartInfo(strFilename)
        psI.WorkingDirectory = strWorkingDirectory
        psI.Arguments = strArguments
        psI.UseShellExecute = False 'newer
        If redirectToConsole Then
            ' Output and error are read by ProcessFn and sw keeps the input writer; CreateNoWindow
            ' hides the child's console window.
            psI.RedirectStandardInput = True
            psI.RedirectStandardOutput = True
            psI.RedirectStandardError = True
            psI.CreateNoWindow = True

            'extra stuff
            haveError = False
            stopDelay = 2
        End If

        p.StartInfo = psI

        p.Start()
        ' Set only after Start succeeds, so a Start that throws leaves the flag clear.
        running = True
        Try
            If processPriority = "Realtime" Then
                p.PriorityClass = ProcessPriorityClass.RealTime
            ElseIf processPriority = "High" Then
                p.PriorityClass = ProcessPriorityClass.High
            ElseIf processPriority = "AboveNormal" Then
                p.PriorityClass = ProcessPriorityClass.AboveNormal
            ElseIf processPriority = "Normal" Then
                p.PriorityClass = ProcessPriorityClass.Normal
            ElseIf processPriority = "BelowNormal" Then
                p.PriorityClass = ProcessPriorityClass.BelowNormal
            ElseIf processPriority = "Low" Then
                p.PriorityClass = ProcessPriorityClass.Idle
            End If
        Catch ex As InvalidOperationException
        End Try

        'application specific console code
        If processDescription <> "" Then consolePrint("^5" & processDescription)
        If redirectToConsole Then
            consolePrint(strFilename & " " & strArguments & vbCr)
            ' The readers must be set before ProcessFn, which starts reading them at once.
            sw = p.StandardInput
            sr.stream = p.StandardOutput
            err.stream = p.StandardError
            sw.AutoFlush = True
            savedTime = DateTime.Now

            ' Blocks here, pumping UI messages, until the child exits and its output has been
            ' quiet for 2 seconds.
            Call ProcessFn()
            ' A failed run has set cancelled; it is held back while the time is printed, which
            ' AppText would otherwise drop.
            Dim failed As Boolean = cancelled
            cancelled = False

            ' The Integer conversion rounds the seconds: 125 s prints "2 minutes 5 seconds" and
            ' 120 s prints "2 minutes 0 seconds".
            Dim totalSecondsElapsed As Integer = DateTime.Now.Subtract(savedTime).TotalSeconds
            Dim minutesPassed As Integer = 0
            While totalSecondsElapsed >= 60
                totalSecondsElapsed -= 60
                minutesPassed += 1
            End While
            If minutesPassed > 0 Then
                consolePrint("^5 Time Spent Processing:" & minutesPassed & " minutes " & totalSecondsElapsed & " seconds." & vbCr)
            Else
                consolePrint("^5 Time Spent Processing:" & totalSecondsElapsed & " seconds." & vbCr)
            End If
            cancelled = failed
        End If
        ' Cleared for every non-detached run, so the next call isn't refused.
        running = False
        haveError = False
        If cancelled Then
            cancelled = False
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Drives a redirected run to its end on the calling thread. It starts one pending read per
    ''' stream, polls the child with DoEvents so the UI keeps working and a cancel can be seen, and
    ''' kills the child once if cancelled. It then waits for output to settle, prints the outcome
    ''' and releases everything through shutDownConsole.
    ''' </summary>
    Public Sub ProcessFn()
        ' Counted from the start, so output of a tool that has already ended is still read.
        lastOutputDateTime = DateTime.Now
        ' The callbacks run on pool threads; FilterTextToConsole marshals their printing to the
        ' form's thread.
        Call sr.stream.BaseStream.BeginRead(sr.bytes, 0, 1024, New AsyncCallback(AddressOf CBstream), sr)
        Call err.stream.BaseStream.BeginRead(err.bytes, 0, 1024, New AsyncCallback(AddressOf CBstream), err)
        Dim m_test As Integer = 0
        Dim killed As Boolean = False
        Try
            While Not p.HasExited
                Application.DoEvents()
                m_test += 1
                If m_test > 10 Then
                    m_test = 0
                End If
                ' killed makes the kill happen once; the loop then waits for HasExited as usual.
                If cancelled And Not killed Then
                    Try
                        p.Kill()
                        killed = True
                    Catch ex As Exception
                        MsgBox("ProcessFn: p.Kill()--" + ex.Message)
                    End Try
                End If
                Thread.Sleep(1)
            End While
        Catch ex As Exception
            ' An exception while polling shows the message and returns before the output wait and
            ' the exit message.
            MsgBox("runProcess--" + ex.ToString())
            Return
        End Try
        ' Keeps draining output until 2 seconds pass with no new chunk.
        While DateTime.Now.Subtract(lastOutputDateTime).TotalSeconds <= 2
            Thread.Sleep(1)
            Application.DoEvents()
        End While
        Try
            ' Closing the readers ends any read still pending; CBstream swallows the resulting
            ' ObjectDisposedException.
            sr.stream.Close() : err.stream.Close()
            ' A non-zero exit code sets cancelled, after the message is printed, so runProcess
            ' reports it as False, just like a user cancel.
            If p.ExitCode <> 0 Then
                Application.DoEvents()
                consolePrint("^3Exiting " & psI.FileName & " " & psI.Arguments & " due to error or cancellation" & vbCr)
                cancelled = True
            Else
                consolePrint("^2Done with " & psI.FileName & " " & psI.Arguments & vbCr)
            End If
        Catch ex As Exception
            MsgBox("Printing exit Message Failed" & ex.Message)
        End Try
        ' Logs the console text, then closes p, the input writer and both readers.
        shutDownConsole()
        running = False
    End Sub

    ''' <summary>
    ''' True when the name is non-empty and Dir finds a match; Dir returns an empty string when
    ''' nothing matches.
    ''' </summary>
    Public Function checkFileExists(ByVal strFileName As String) As Boolean
        If strFileName = "" Then Return False
        If Dir(strFileName) = "" Then Return False
        Return True
    End Function

    Public Sub consolePrint(ByVal strText As String)
        ' The leading CR starts each message on a new console line.
        FilterTextToConsole(frmMODBuilder, frmMODBuilder.console, vbCr & strText)
    End Sub

    ''' <summary>
    ''' Tags keywords with colour codes, then walks the text, cutting it into runs at each "^x" code
    ''' and at line ends, and prints each run in the colour in force. Runs go through Invoke when
    ''' the console belongs to another thread.
    ''' </summary>
    Public Sub FilterTextToConsole(ByRef form As formMODBuilder, ByRef console As RichTextBox, ByRef inText As String, Optional ByRef len As Integer = -1)
        Dim outText As String
        Dim color As Drawing.Color
        Dim defaultColor As Drawing.Color = g_FontColor_Default
        color = defaultColor
        Dim strLength As Integer
        Dim pos As Integer = 0
        Dim colored As Boolean
        Dim textLength As Integer
        Dim lastPos As Integer = pos
        colored = False

        ' Warnings get ^3, errors and "aborting" get ^1, "Map prefabs" gets ^6. A keyword that
        ' already had a code gets a second one; the empty run between the two codes prints
        ' nothing.
        inText = inText.Replace("WARNING", "^3WARNING")
        inText = inText.Replace("warning:", "^3warning:")
        inText = inText.Replace("Warning:", "^3Warning:")
        inText = inText.Replace("ERROR", "^1ERROR")
        inText = inText.Replace("error ", "^1error ")
        inText = inText.Replace("Error:", "^1Error:")
        inText = inText.Replace("Map prefabs", "^6Map prefabs")
        inText = inText.Replace("aborting", "^1aborting")
        ' len is ByRef: the caller's variable receives the tagged length, and the walk covers the
        ' whole tagged text.
        len = inText.Length

        If len = -1 Then
            textLength = inText.Length
        Else
            textLength = len
        End If

        ' Example: "ok WARNING x" becomes "ok ^3WARNING x"; "ok " prints in the default colour,
        ' then "WARNING x" prints in colour 3 as the final run.
        While pos < textLength
            Dim ch As Char = inText(pos)
            ' A caret as the last character stays as text. Otherwise the caret and the next
            ' character are both dropped; a non-digit next character keeps the current colour.
            If ch = "^" And Not (pos = textLength - 1) Then
                Dim nextChar As Char = inText(pos + 1)
                strLength = pos - lastPos
                If strLength > 0 Then
                    outText = inText.Substring(lastPos, strLength)
                    If console.InvokeRequired Then
                        frmMODBuilder.Invoke(New TextPrintHandler(AddressOf PrintColoredTextToConsole), New Object() {form, console, outText, color, False})
                    Else
                        PrintColoredTextToConsole(form, console, outText, color, False)
                    End If
                End If
                SetColorForChar(color, nextChar)
                colored = True
                lastPos = pos + 2
                pos += 2
            ElseIf ch = ControlChars.Cr Or ch = ControlChars.Lf And colored Then
                strLength = pos - lastPos
                If strLength > 0 Then
                    outText = inText.Substring(lastPos, strLength)
                    If console.InvokeRequired Then
                        frmMODBuilder.Invoke(New TextPrintHandler(AddressOf PrintColoredTextToConsole), New Object() {form, console, outText, color, False})
                    Else
                        PrintColoredTextToConsole(form, console, outText, color, False)
                    End If
                End If
                color = defaultColor
                colored = False
                ' For "a" CR LF "b": "a" prints, the CR is skipped, and the LF starts the final
                ' run "\nb", so the pair gives one line break. A doubled CR also prints a raw CR.
                lastPos = pos
                pos += 1
                If pos < textLength Then
                    If inText(pos) = ControlChars.Cr Then consolePrintRaw(console, vbCr)
                    If inText(pos) = ControlChars.Cr Or inText(pos) = ControlChars.Lf Then
                        lastPos += 1
                        pos += 1
                    End If
                End If
            Else
                pos += 1
            End If
        End While

        ' The remainder is the only run printed with scrollToCaret True.
        strLength = pos - lastPos
        If strLength > 0 Then
            outText = inText.Substring(lastPos, strLength)
            If console.InvokeRequired Then
                frmMODBuilder.Invoke(New TextPrintHandler(AddressOf PrintColoredTextToConsole), New Object() {form, console, outText, color, True})
            Else
                PrintColoredTextToConsole(form, console, outText, color, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends one run in one colour at the end of the console under consoleLock. If the text would
    ''' reach MaxLength, FlushConsole first logs the console and deletes at least an eighth of
    ''' MaxLength from its start. Exceptions are swallowed, so a failed print just leaves the run
    ''' out.
    ''' </summary>
    Public Sub PrintColoredTextToConsole(ByRef form As formMODBuilder, ByRef console As RichTextBox, ByRef inText As String, ByVal color As Drawing.Color, Optional ByVal scrollToCaret As Boolean = False)
        Dim strLength As Integer = inText.Length
        If strLength <= 0 Then Exit Sub
        Try
            SyncLock consoleLock
                If console.TextLength + strLength >= console.MaxLength Then
                    FlushConsole(console, False, strLength)
                    console.Select(0, 0) 'this short-circuit has an unfortunate repercussion
                End If

                'get started modifying the console (visually)
                console.SelectionColor = color
                ' Recorded before appending, so exactly the appended range is selected afterwards.
                Dim appendedFrom As Integer = console.TextLength

                If console.InvokeRequired Then 'this is a neat trick to allow a singular utility function to work accross threads
                    frmMODBuilder.Invoke(New TextAppHandler(AddressOf AppText), New Object() {console, inText})
                Else
                    ' After closeApp nothing is appended, and the select below covers an empty
                    ' range.
                    If AppRunning Then
                        AppText(console, inText)
                    End If
                End If
                ' Mono colours only selected text, so the appended text is selected and coloured.
                console.Select(appendedFrom, console.TextLength - appendedFrom)
                console.SelectionColor = color
                console.Select(console.TextLength, 0)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Digits 0 to 9 pick g_FontColor0 to g_FontColor9; any other character leaves color unchanged.
    ''' </summary>
    Public Sub SetColorForChar(ByRef color As Drawing.Color, ByVal c As Char)
        If c = "0" Then color = g_FontColor0
        If c = "1" Then color = g_FontColor1
        If c = "2" Then color = g_FontColor2
        If c = "3" Then color = g_FontColor3
        If c = "4" Then color = g_FontColor4
        If c = "5" Then color = g_FontColor5
        If c = "6" Then color = g_FontColor6
        If c = "7" Then color = g_FontColor7
        If c = "8" Then color = g_FontColor8
        If c = "9" Then color = g_FontColor9
    End Sub

    ''' <summary>
    ''' Appends text with no colour parsing on the form's thread; FilterTextToConsole uses it for
    ''' the extra line break of a doubled CR.
    ''' </summary>
    Public Sub consolePrintRaw(ByRef console As RichTextBox, ByVal strText As String)
        If console.InvokeRequired Then 'this is a neat trick to allow a singular utility function to work accross threads
            frmMODBuilder.Invoke(New TextAppHandler(AddressOf AppText), New Object() {console, strText})
        Else
            AppText(console, strText)
        End If
    End Sub

    ''' <summary>
    ''' Matches AppText's signature so Control.Invoke can run it from worker threads.
    ''' </summary>
    Public Delegate Sub TextAppHandler(ByRef console As RichTextBox, ByVal strAdd As String)
    ''' <summary>
    ''' Appends at the end of the main console only. Text for another RichTextBox, text while
    ''' cancelled is True and text after closeApp are dropped.
    ''' </summary>
    Public Sub AppText(ByRef console As RichTextBox, ByVal strAdd As String)
        If Not AppRunning Then Exit Sub
        Try
            SyncLock consoleLock
                If console.TextLength + strAdd.Length >= console.MaxLength Then
                    FlushConsole(console, False, strAdd.Length)
                End If
                If console Is frmMODBuilder.console And Not cancelled Then
                    'end the formatting here

                    console.SelectionStart = console.TextLength
                    console.SelectionLength = 0
                    ' A lone CR breaks the line on Windows only; LF does on every platform.
                    console.SelectedText = strAdd.Replace(vbCr, vbLf)
                End If
            End SyncLock
        Catch ex As Exception
            MsgBox("AppText error while printing: " & strAdd & " " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Logs, then frees space. With MaxLength 8000 and 300 characters needed, 8000 / 8 = 1000
    ''' characters go from the start. shouldClearTheConsole True clears everything; False with
    ''' bytesNeeded -1 only logs.
    ''' </summary>
    Public Sub FlushConsole(ByRef console As RichTextBox, Optional ByVal shouldClearTheConsole As Boolean = True, Optional ByVal bytesNeeded As Integer = -1)
        SyncLock consoleLock
            'first, dump all that text into a file
            If FlushConsole_BytesWritten < frmMODBuilder.console.TextLength Then
                Try
                    Dim fs As New FileStream(g_working_dir & "modbuild.log", FileMode.Append, FileAccess.Write, FileShare.Read)
                    Dim sw As New StreamWriter(fs)
                    sw.Write(frmMODBuilder.console.Text.Substring(FlushConsole_BytesWritten))
                    sw.Close()
                    fs.Close()
                Catch ex As Exception
                Finally
                    FlushConsole_BytesWritten = frmMODBuilder.console.TextLength
                End Try
            End If

            If shouldClearTheConsole Then
                console.Clear()
            Else
                If bytesNeeded > 0 Then
                    If bytesNeeded < console.MaxLength / 8 Then
                        bytesNeeded = console.MaxLength / 8
                    End If
                    ' ReadOnly is lowered for the edit and set to True afterwards, whatever it was
                    ' before.
                    console.ReadOnly = False
                    console.SelectionStart = 0
                    console.SelectionLength = bytesNeeded
                    console.SelectedText = ""
                    console.ReadOnly = True
                End If
            End If
            ' All remaining console text is logged or was just cleared, so the offset becomes the
            ' console's length, and later log writes start after it.
            FlushConsole_BytesWritten = console.TextLength

        End SyncLock
    End Sub

    Public Sub shutDownConsole()
        FlushConsole(frmMODBuilder.console, False)
        Try
            If Not p Is Nothing Then p.Close()
            If Not sw Is Nothing Then sw.Close()
            If Not sr Is Nothing Then sr.stream.Close()
            If Not err Is Nothing Then err.stream.Close()
        Catch ex As Exception : End Try
    End Sub

    Public Sub clear_console()
        ' Logs what is not logged yet, then clears, so the log offset starts again at 0.
        FlushConsole(frmMODBuilder.console)
    End Sub

    'Sets a msg in the first panel of the status bar of the gui (for general progress updates)
    Public Sub set_status(ByVal msg As String)
        frmMODBuilder.StatusBar.Panels(0).Text = msg
    End Sub

    ''' <summary>
    ''' Replaces only the first match; InStr is 1-based. "a_X_b" with "X" to "YY": res = 3, first =
    ''' "a_", last = "_b", giving "a_YY_b". An empty replace_this matches at 1, so text goes in
    ''' front of the line.
    ''' </summary>
    Public Function replace_text(ByVal line As String, ByVal replace_this As String, ByVal text As String) As String
        'Replaces an occurrence of replace_this with text in the given line
        '2008-02-06 - imported from the OAT
        Dim replaced_text As String = ""
        replaced_text = line
        Dim res As Integer = InStr(line, replace_this)
        If res > 0 Then
            Dim first As String : Dim last As String
            first = line.Substring(0, res - 1)
            last = line.Substring(res + (replace_this.Length - 1))
            replaced_text = first + text + last
        End If
        Return replaced_text
    End Function

    ''' <summary>
    ''' Process.ToString gives the type name followed by the process name in brackets, which is what
    ''' is_game_exe matches. The first match is killed and True returned. Any exception returns
    ''' False at once. With no match the loop ends and the Boolean default, False, is returned.
    ''' </summary>
    Public Function kill_game() As Boolean
        Dim processList() As Process = Process.GetProcesses
        For i As Integer = 0 To processList.Length - 1
            Try
                If is_game_exe(processList(i).ToString) Then
                    processList(i).Kill()
                    Return True
                End If
            Catch ex As Exception
                Return False
            End Try
        Next
    End Function

    Public Function is_game_exe(ByVal name As String) As Boolean
        ' The brackets are part of the match, so a longer process name that merely ends in the
        ' same letters doesn't count.
        If name.EndsWith("(iw3mp)") Or name.EndsWith("(iw3sp)") Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' True as soon as one process matches.
    ''' </summary>
    Public Function is_game_running() As Boolean
        Dim processList() As Process = Process.GetProcesses
        For i As Integer = 0 To processList.Length - 1
            ' Under Mono, naming a process that has ended since the list was taken throws; it is
            ' not running.
            Try
                If is_game_exe(processList(i).ToString) Then
                    Return True
                End If
            Catch ex As InvalidOperationException
            End Try
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns True when the caller can go on: no matching process, or the user agreed and one was
    ''' killed. It returns False when the user declines or the kill fails.
    ''' </summary>
    Public Function try_to_kill_game() As Boolean
        If is_game_running() Then
            Dim rep As String
            rep = MsgBox("Game is currently running, would you like to Stop it?", MsgBoxStyle.YesNo, "Game Running")
            If rep = vbNo Then
                Return False
            End If
            If kill_game() = False Then
                consolePrint("Error: Unable to stop the game, you will have to stop it manually and try again.")
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Matches PrintColoredTextToConsole's signature, so FilterTextToConsole can marshal each run
    ''' onto the form's thread.
    ''' </summary>
    Public Delegate Sub TextPrintHandler(ByRef form As formMODBuilder, ByRef console As RichTextBox, ByRef inText As String, ByVal color As Drawing.Color, ByVal scrollToCaret As Boolean)
End Module
