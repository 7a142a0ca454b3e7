''' <summary>
''' A media player form that builds a playlist from dropped or command-line paths and plays its
''' entries one after another in an embedded Windows Media Player control. fileLoad decides whether
''' to load a single file's whole folder tree or the given paths as they are. getFileNames fills
''' dtList and ListBox1 together, so row i of the table holds the full path of list item i.
''' Selecting an item starts playback, and the end of each item selects the next one, which chains
''' playback down the list. GetFilesMostDeep walks folders recursively and keeps only files whose
''' extension is in the FileNameFilter setting.
''' </summary>
Public Class SerialMediaPlayer
    ''' <summary>
    ''' One row per playlist entry, in the same order as ListBox1.Items, so a list index is also a
    ''' row index.
    ''' </summary>
    Dim dtList As System.Data.DataTable
    Public Sub New()


        ' この呼び出しは、Windowsフォーム デザイナで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        dtList = New System.Data.DataTable
        dtList.Columns.Add("FullPath", Type.GetType("System.String"))
        dtList.Columns.Add("FileName", Type.GetType("System.String"))

    End Sub

    Private Sub SerialMediaPlayer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim sFileNames(), sTemp(0) As String
        ' Element 0 of the returned array is the program itself, so the first real argument is at
        ' index 1; sTemp is a one-element array because fileLoad takes an array.
        sFileNames = System.Environment.GetCommandLineArgs
        If sFileNames.Length > 1 Then
            ' Only the first argument is used, and only when it is an existing file. A name relative to
            ' the current folder is made full, so that fileLoad finds its folder.
            If System.IO.File.Exists(sFileNames(1)) Then
                sTemp(0) = System.IO.Path.GetFullPath(sFileNames(1))
                fileLoad(sTemp)
            End If
        End If

    End Sub
    Private Sub SerialMoviePlayer_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop
        Dim sFileNames() As String

        ' FileDrop data is an array of the dropped paths, which may be files or folders.
        sFileNames = e.Data.GetData(System.Windows.Forms.DataFormats.FileDrop, False)
        fileLoad(sFileNames)
    End Sub
    Private Sub fileLoad(ByVal sFileNames() As String)
        Dim sTmp(0) As String, sTargetFile As String
        ' Several items, or one folder, skip the folder route and play from the first entry; a
        ' single file that the extension filter rejects is never found in the list, so nothing is
        ' selected.
        If sFileNames.Length = 1 And _
           System.IO.File.Exists(sFileNames(0)) = True Then
            ' Splits at the last separator, so "/v/a.mp4" gives the folder "/v". The whole folder tree
            ' is loaded, then the given file itself is picked from it.
            sTmp(0) = sFileNames(0).Substring(0, sFileNames(0).LastIndexOf(System.IO.Path.DirectorySeparatorChar))
            sTargetFile = sFileNames(0)
            Call getFileNames(sTmp)


            For i As Integer = 0 To ListBox1.Items.Count - 1
                ' The full path kept for item i (dtList row i) is compared, so a same-named file in a
                ' subfolder is not chosen. Setting SelectedIndex starts playback through
                ' SelectedIndexChanged.
                If dtList.Rows(i).Item("FullPath") = sTargetFile Then
                    ListBox1.SelectedIndex = i
                    Exit For
                End If
            Next

        Else
            Call getFileNames(sFileNames)

            ' An empty result leaves no selection, so nothing plays.
            If ListBox1.Items.Count > 0 Then
                ListBox1.SelectedIndex = 0
            End If

        End If

    End Sub

    Private Sub SerialMoviePlayer_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
        ' Only file drops are accepted; the Copy effect lets DragDrop fire, while None refuses
        ' other data.
        If e.Data.GetDataPresent(System.Windows.Forms.DataFormats.FileDrop) Then
            e.Effect = System.Windows.Forms.DragDropEffects.Copy
        Else
            e.Effect = System.Windows.Forms.DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the playlist from scratch. A path that is not a folder is kept as it is, with no
    ''' extension filter, if it exists as a file; a folder is expanded through GetFilesMostDeep. For
    ''' "C:\v\a.mp4", Num is 4 and Name is "a.mp4"; a path with no separator gives -1 and keeps the
    ''' whole string.
    ''' </summary>
    Private Sub getFileNames(ByVal sFileNames() As String)
        Dim Num As Integer, Name As String
        Dim files(0) As String

        dtList.Rows.Clear()
        ListBox1.Items.Clear()
        For i As Integer = 0 To sFileNames.Length - 1

            ' Resets files to one empty slot on each pass so a previous folder's list is not
            ' reused; the empty entry fails File.Exists and is skipped.
            ReDim files(0)
            files(0) = ""
            If Not System.IO.Directory.Exists(sFileNames(i)) Then
                files(0) = sFileNames(i)
            Else : files = GetFilesMostDeep(sFileNames(i), "")
            End If

            For j As Integer = 0 To files.Length - 1
                If System.IO.File.Exists(files(j)) Then
                    Num = files(j).LastIndexOf(System.IO.Path.DirectorySeparatorChar)
                    If Num > -1 And Num <= files(j).Length - 1 Then
                        Name = files(j).Substring(Num + 1)
                    Else
                        Name = files(j)
                    End If

                    dtList.Rows.Add(files(j), Name)
                    ListBox1.Items.Add(Name)
                End If
            Next
        Next

    End Sub
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim index As Integer
        Dim sCurrentFileName As String
        index = ListBox1.SelectedIndex
        ' Clearing the list for a new load leaves no selection (-1) and no row to play.
        If index < 0 Then Exit Sub
        sCurrentFileName = dtList.Rows(index).Item("FullPath")
        ' Setting URL loads the media; the wmppsReady case in PlayStateChange also calls play, and
        ' any error from play here is discarded.
        AxWindowsMediaPlayer1.URL = sCurrentFileName
        Try
            AxWindowsMediaPlayer1.Ctlcontrols.play()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub AxWindowsMediaPlayer1_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles AxWindowsMediaPlayer1.PlayStateChange
        Select Case AxWindowsMediaPlayer1.playState
            Case WMPLib.WMPPlayState.wmppsMediaEnded
                ' With 3 items and index 2, the test 2 < 2 fails, so playback stops after the last
                ' entry; otherwise the new selection plays through SelectedIndexChanged.
                If ListBox1.Items.Count > 0 And _
                    ListBox1.SelectedIndex < ListBox1.Items.Count - 1 Then ListBox1.SelectedIndex = ListBox1.SelectedIndex + 1
            Case WMPLib.WMPPlayState.wmppsReady
                AxWindowsMediaPlayer1.Ctlcontrols.play()
            Case WMPLib.WMPPlayState.wmppsPlaying
                ' Full screen is applied each time playback starts, because the checkbox handler
                ' only applies it while playing.
                AxWindowsMediaPlayer1.fullScreen = chkIsFullScreen.Checked

        End Select

    End Sub


    Private Sub chkIsFullScreen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsFullScreen.CheckedChanged
        ' When not playing, the choice takes effect at the next Playing state.
        If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            AxWindowsMediaPlayer1.fullScreen = chkIsFullScreen.Checked
        End If
    End Sub

    ''' <summary>
    ''' Builds an alternation from the comma-separated setting, so "mp4,avi" gives "mp4|MP4|avi|AVI"
    ''' and the pattern ".+\.(mp4|MP4|avi|AVI)$". Matching a full path works because $ anchors the
    ''' pattern at the end, so only the extension decides.
    ''' </summary>
    Public Function GetFilesMostDeep(ByVal stRootPath As String, ByVal stPattern As String) As String()
        'ファイルおよびサブフォルダのリストを保持するコレクション
        Dim coHitList As New Collections.ArrayList
        Dim strFileNameFilter() As String
        Dim stRegExp As String = ""
        strFileNameFilter = My.Settings.FileNameFilter.Split(",")

        For i As Integer = 0 To strFileNameFilter.Length - 1
            stRegExp &= strFileNameFilter(i).ToLower & "|"
            stRegExp &= strFileNameFilter(i).ToUpper & "|"
        Next

        stRegExp = stRegExp.Substring(0, stRegExp.Length - 1)

        '正規表現オブジェクトの作成
        Dim coPattern As New System.Text.RegularExpressions.Regex(".+\.(" & stRegExp & ")$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

        'ファイルの列挙

        If stPattern.Length > 0 Then
            '指定があるときはカレントフォルダのファイルを取得
            For Each stFile As String In System.IO.Directory.GetFiles(stRootPath, stPattern)
                If coPattern.Match(stFile).Success Then
                    coHitList.Add(stFile)
                End If
            Next
        Else
            'すべてのファイルを取得
            For Each stFile As String In System.IO.Directory.GetFiles(stRootPath)
                If coPattern.Match(stFile).Success Then
                    coHitList.Add(stFile)
                End If
            Next
        End If

        'サブフォルダの列挙
        For Each stDir As String In System.IO.Directory.GetDirectories(stRootPath)
            Dim lstFiles() As String = Nothing
            '再帰呼び出し
            ' A subfolder that can't be read (access denied) is skipped.
            Try
                lstFiles = GetFilesMostDeep(stDir, stPattern)
            Catch ex As UnauthorizedAccessException
            End Try
            If Not lstFiles Is Nothing Then
                ' Subfolder results join this folder's files before the single sort, so the final
                ' order is by full path.
                coHitList.AddRange(lstFiles)
            End If
        Next

        ' With no hits this declares an empty array, and getFileNames then adds nothing.
        Dim lstResults(coHitList.Count - 1) As String
        coHitList.Sort()

        '配列を返す
        For i As Integer = 0 To coHitList.Count - 1
            lstResults(i) = coHitList(i).ToString()
        Next
        Return lstResults

    End Function


    Private Sub SerialMediaPlayer_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim vol As Integer
        vol = AxWindowsMediaPlayer1.settings.volume
        ' A wheel notch is usually 120, so each notch changes volume by 12: 50 becomes 62. The
        ' result is clamped to 0–100.
        vol = vol + (e.Delta / 10)
        If vol < 0 Then vol = 0
        If vol > 100 Then vol = 100
        AxWindowsMediaPlayer1.settings.volume = vol

    End Sub

    Private Sub cmdExtension_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExtension.Click
        Dim oExtentionSetting As New ExtentionSetting
        ' Shown modally; Dispose releases the form afterwards because a dialog shown this way is
        ' not disposed when closed.
        oExtentionSetting.ShowDialog()
        oExtentionSetting.Dispose()

    End Sub
End Class
