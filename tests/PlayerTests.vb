Imports Player = SerialMediaPlayer.SerialMediaPlayer
Imports WMPLib

' The player's uses, run through the form as the program puts it together, with the player stand-in.
Public Class PlayerTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so each test gets its
    ''' own random temporary folder.
    ''' </summary>
    Private ReadOnly sRoot As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The delete is recursive, so it also removes the subfolders that MakeFiles creates for
        ' names such as "a/z.mp4".
        If IO.Directory.Exists(sRoot) Then IO.Directory.Delete(sRoot, True)
    End Sub

    ' Makes the given files (paths relative to a new temporary folder) and returns their full paths.
    Private Function MakeFiles(ParamArray sNames() As String) As String()
        Return sNames.Select(Function(s)
                                 Dim sPath = IO.Path.Combine(sRoot, s)
                                 IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(sPath))
                                 IO.File.WriteAllText(sPath, "")
                                 Return sPath
                             End Function).ToArray()
    End Function

    Private Shared Function NewPlayer() As Player
        Dim f As New Player
        ' Showing the form raises Load, and the tests depend on the form's start-up code having
        ' run.
        f.Show()
        Return f
    End Function

    ' Drops the paths onto the window, as the drag-and-drop of the desktop does.
    Private Shared Sub Drop(ByVal f As Form, ParamArray sPaths() As String)
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, sPaths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Raise(f, "OnDragDrop", e)
    End Sub

    ' Calls the form's protected On<event> method, as the window does when the event comes.
    Private Shared Sub Raise(ByVal f As Form, ByVal sMethod As String, ByVal e As EventArgs)
        ' The method is found on Form and invoked virtually, so any override in the player runs.
        ' Calling On<event> also raises the event, so handlers wired with Handles Me.DragDrop and
        ' the like run as they would for a real message.
        GetType(Form).GetMethod(sMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {e})
    End Sub

    ' Runs the message loop until the condition holds or the seconds have passed.
    Private Shared Function WaitFor(ByVal bDone As Func(Of Boolean), ByVal dSeconds As Double) As Boolean
        Dim dtEnd = Now.AddSeconds(dSeconds)
        Do Until bDone() OrElse Now > dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        ' The condition is checked once more here, so a change that lands just at the deadline
        ' still counts.
        Return bDone()
    End Function

    ' Runs the check with My.Settings.FileNameFilter set to sFilter, then puts the setting back.
    Private Shared Sub WithFilter(ByVal sFilter As String, ByVal check As Action)
        Dim oSettings = Global.SerialMediaPlayer.My.MySettings.Default
        Dim sSaved = oSettings.FileNameFilter
        ' The setting is shared across tests, so the Finally block restores it even when the check
        ' fails.
        oSettings.FileNameFilter = sFilter
        Try
            check()
        Finally
            oSettings.FileNameFilter = sSaved
        End Try
    End Sub

    ' Starts the program in the folder with the argument after the program's path, checks that it is
    ' still running 4 seconds later, then ends it.
    Private Shared Sub StartStaysUp(ByVal sArgument As String, ByVal sFolder As String)
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & GetType(Player).Assembly.Location & """ " & sArgument) With {
            .UseShellExecute = False, .WorkingDirectory = sFolder})
        ' Returning False means the process had not exited within 4 seconds, which shows it stayed
        ' up.
        Assert.False(p.WaitForExit(4000))
        p.Kill()
    End Sub

    <Fact>
    Public Sub StartOpensTheWindowWithItsIcon()
        ' An empty argument starts the program with no file.
        StartStaysUp("", Environment.CurrentDirectory)
        Using f = NewPlayer()
            Assert.Equal(32, f.Icon.Width)
            Assert.Same(f.SplitContainer1.Panel1, f.AxWindowsMediaPlayer1.Parent)
            Assert.Same(f.SplitContainer1.Panel2, f.ListBox1.Parent)
        End Using
    End Sub

    <Fact>
    Public Sub LoadOpensTheFolderOfTheFirstArgumentAndPlaysThatFile()
        ' The runner's first argument is this test assembly, an existing file: with "dll" as the
        ' filter, Load opens it as the program opens the file it is given.
        WithFilter("dll", Sub()
                              Using f = NewPlayer()
                                  Assert.Equal(Environment.GetCommandLineArgs()(1), f.AxWindowsMediaPlayer1.URL)
                                  Assert.Equal(IO.Path.GetFileName(f.AxWindowsMediaPlayer1.URL), f.ListBox1.SelectedItem)
                                  ' A count above 1 shows that the whole folder was listed, not
                                  ' only the one file.
                                  Assert.True(f.ListBox1.Items.Count > 1)
                              End Using
                          End Sub)
        ' A bare file name, relative to the folder the program starts in.
        StartStaysUp("z.mp4", IO.Path.GetDirectoryName(MakeFiles("z.mp4")(0)))
    End Sub

    <Fact>
    Public Sub OneFileSelectsThatFileNotASameNamedOneInASubfolder()
        ' Deeper files come first, so the list reads a/z.mp4, m.wmv, z.mp4. The dropped root z.mp4
        ' is therefore item 2, even though item 0 has the same name.
        Dim sFiles = MakeFiles("z.mp4", "m.wmv", "a/z.mp4")
        Using f = NewPlayer()
            Drop(f, sFiles(0))
            Assert.Equal({"z.mp4", "m.wmv", "z.mp4"}, f.ListBox1.Items.Cast(Of String))
            Assert.Equal(2, f.ListBox1.SelectedIndex)
            Assert.Equal(sFiles(0), f.AxWindowsMediaPlayer1.URL)
        End Using
    End Sub

    <Fact>
    Public Sub SeveralFilesAndFoldersReplaceTheListAndTheFirstPlays()
        Dim sFiles = MakeFiles("x.mp4", "y.mp4", "f/b.wmv", "f/a.avi", "f/c.txt")
        Using f = NewPlayer()
            Drop(f, sFiles(1))
            ' This second drop replaces the y.mp4 list. The paths keep their drop order, and
            ' folder f expands to a.avi then b.wmv, while its c.txt is left out by the filter.
            Drop(f, sFiles(0), IO.Path.Combine(sRoot, "f"))
            Assert.Equal({"x.mp4", "a.avi", "b.wmv"}, f.ListBox1.Items.Cast(Of String))
            Assert.Equal(sFiles(0), f.AxWindowsMediaPlayer1.URL)
            ' A file drop is offered even though its Effect starts as None, and a text drop is
            ' refused even though its Effect starts as Copy.
            Dim eFiles As New DragEventArgs(New DataObject(DataFormats.FileDrop, sFiles), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
            Dim eText As New DragEventArgs(New DataObject(DataFormats.Text, "x.mp4"), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy)
            Raise(f, "OnDragEnter", eFiles)
            Raise(f, "OnDragEnter", eText)
            Assert.Equal(DragDropEffects.Copy, eFiles.Effect)
            Assert.Equal(DragDropEffects.None, eText.Effect)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAnItemPlaysIt()
        Dim sFiles = MakeFiles("a.mp4", "b.mp4")
        Using f = NewPlayer()
            ' Dropping a folder lists its files and plays the first one.
            Drop(f, sRoot)
            Assert.Equal(sFiles(0), f.AxWindowsMediaPlayer1.URL)
            ' Setting SelectedIndex runs the list's change handler, which loads that file and
            ' starts it playing.
            f.ListBox1.SelectedIndex = 1
            Assert.Equal(sFiles(1), f.AxWindowsMediaPlayer1.URL)
            Assert.Equal(WMPPlayState.wmppsPlaying, f.AxWindowsMediaPlayer1.playState)
        End Using
    End Sub

    <Fact>
    Public Sub PlaysOnAndStopsAfterTheLast()
        Dim sFiles = MakeFiles("a.mp4", "b.mp4")
        Using f = NewPlayer()
            Drop(f, sRoot)
            Assert.True(WaitFor(Function() f.AxWindowsMediaPlayer1.URL = sFiles(1), 5))
            Assert.True(WaitFor(Function() f.AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsMediaEnded, 5))
            ' The extra half second shows that ending the last file neither wraps back to item 0
            ' nor restarts it.
            WaitFor(Function() False, 0.5)
            Assert.Equal(1, f.ListBox1.SelectedIndex)
            Assert.Equal(WMPPlayState.wmppsMediaEnded, f.AxWindowsMediaPlayer1.playState)
        End Using
    End Sub

    <Fact>
    Public Sub FullScreenWhilePlayingOrAtTheNextStart()
        MakeFiles("a.mp4")
        Using f = NewPlayer()
            Drop(f, sRoot)
            ' Checking the box while a file is playing switches to full screen at once.
            f.chkIsFullScreen.Checked = True
            Assert.True(f.AxWindowsMediaPlayer1.fullScreen)
            Assert.True(WaitFor(Function() f.AxWindowsMediaPlayer1.playState = WMPPlayState.wmppsMediaEnded, 5))
            f.chkIsFullScreen.Checked = False
            ' Unchecking it leaves the current full screen as it is, and the setting only takes
            ' effect at the next start below.
            Assert.True(f.AxWindowsMediaPlayer1.fullScreen)
            Drop(f, sRoot)
            Assert.False(f.AxWindowsMediaPlayer1.fullScreen)
        End Using
    End Sub

    <Fact>
    Public Sub WheelMovesVolumeBy12Within0To100()
        Using f = NewPlayer()
            Dim iStart As Integer = f.AxWindowsMediaPlayer1.settings.volume
            Raise(f, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
            Assert.Equal(iStart + 12, f.AxWindowsMediaPlayer1.settings.volume)
            Raise(f, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 1200))
            Assert.Equal(100, f.AxWindowsMediaPlayer1.settings.volume)
            Raise(f, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, -1200))
            Assert.Equal(0, f.AxWindowsMediaPlayer1.settings.volume)
        End Using
    End Sub

    <Fact>
    Public Sub FilterTakesListedExtensionsInAnyCaseDeepInPathOrder()
        Dim sFiles = MakeFiles("b.MP4", "c.avi", "d.txt", "e.mp4.txt", "a/z.Wmv")
        ' The filter matches b.MP4 and a/z.Wmv regardless of case, and e.mp4.txt is excluded
        ' because only its last extension counts. The deeper file comes first.
        WithFilter("mp4,WMV", Sub() Assert.Equal({sFiles(4), sFiles(0)}, New Player().GetFilesMostDeep(sRoot, "")))
    End Sub

    ' Presses 関連付, sets the checks in the dialog that it opens and presses OK; returns the checks found.
    Private Shared Function Associate(ByVal f As Player, ParamArray sChecked() As String) As String()
        Dim sFound() As String = Nothing
        ' The click is expected to return only after the dialog closes, so this timer, started
        ' before the click, does the work from inside the dialog's message loop.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               ' Single throws unless exactly one association dialog is open.
                               Dim d = Application.OpenForms.OfType(Of ExtentionSetting).Single()
                               ' The checks are read before they are changed, so the caller sees
                               ' the state that the dialog loaded from the registry.
                               sFound = d.CheckedListBox1.CheckedItems.Cast(Of String).ToArray()
                               For i = 0 To d.CheckedListBox1.Items.Count - 1
                                   d.CheckedListBox1.SetItemChecked(i, sChecked.Contains(d.CheckedListBox1.Items(i)))
                               Next
                               d.cmdOK.PerformClick()
                           End Sub
        t.Start()
        f.cmdExtension.PerformClick()
        Return sFound
    End Function

    <Fact>
    Public Sub AssociationDialogSetsAndReleasesCurrentUserExtensions()
        ' Mono keeps HKEY_CURRENT_USER under $HOME/.mono/registry: the test command gives a new HOME.
        Dim sClasses = "HKEY_CURRENT_USER\Software\Classes\"
        Using f = NewPlayer()
            ' With a fresh HOME nothing is associated yet. Checking mp4 and avi writes both
            ' mappings and the open command.
            Assert.Empty(Associate(f, "mp4", "avi"))
            Assert.Equal("SerialMediaPlayer", Microsoft.Win32.Registry.GetValue(sClasses & ".mp4", "", Nothing))
            Assert.Equal("""" & Application.ExecutablePath & """ ""%1""", Microsoft.Win32.Registry.GetValue(sClasses & "SerialMediaPlayer\shell\open\command", "", Nothing))
            ' The dialog now shows mp4 and avi as checked. Leaving only mp4 checked deletes avi's
            ' default value, so the read on the next line falls back to "".
            Assert.Equal({"mp4", "avi"}, Associate(f, "mp4"))
            Assert.Equal("", Microsoft.Win32.Registry.GetValue(sClasses & ".avi", "", ""))
            ' Only mp4 is still associated when the dialog opens the third time.
            Assert.Equal({"mp4"}, Associate(f))
        End Using
    End Sub
End Class
