''' <summary>
''' Lists each extension from the FileNameFilter setting, checked when the current user's registry
''' already maps it to the program's file type, and on OK writes those mappings back. isAssociated
''' serves both the load step and the OK step, so an unchecked extension is released only while it
''' still points at this program.
''' </summary>
Public Class ExtentionSetting
    ' The file type that the checked extensions point at, under HKEY_CURRENT_USER\Software\Classes.
    Const sProgID As String = "SerialMediaPlayer"
    Const sClasses As String = "Software\Classes\"

    Private Sub ExtentionSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        For Each sExt As String In My.Settings.FileNameFilter.Split(",")
            CheckedListBox1.Items.Add(sExt, isAssociated(sExt))
        Next
    End Sub

    Private Function isAssociated(ByVal sExt As String) As Boolean
        ' A missing key gives Nothing and a missing default value gives "", and either compares
        ' unequal to sProgID, so the extension counts as free.
        Return My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & sClasses & "." & sExt, "", "") = sProgID
    End Function

    ' Associates the checked extensions and releases the unchecked ones that point at this program.
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim sExt As String
        If CheckedListBox1.CheckedItems.Count > 0 Then
            ' The open command is written only when something is checked, and "%1" is quoted so a
            ' path with spaces reaches the program as one argument.
            My.Computer.Registry.CurrentUser.CreateSubKey(sClasses & sProgID & "\shell\open\command").SetValue("", """" & Application.ExecutablePath & """ ""%1""")
        End If
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            sExt = CheckedListBox1.Items(i)
            If CheckedListBox1.GetItemChecked(i) Then
                My.Computer.Registry.CurrentUser.CreateSubKey(sClasses & "." & sExt).SetValue("", sProgID)
            ElseIf isAssociated(sExt) Then
                ' Only the key's default value is removed, and the .ext key itself stays in place.
                My.Computer.Registry.CurrentUser.OpenSubKey(sClasses & "." & sExt, True).DeleteValue("")
            End If
        Next
    End Sub
End Class
