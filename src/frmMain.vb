Imports Microsoft.Win32

Public Class frmMain

    Friend strReg_UserAssistIds As String = AppState.Settings.UserAssistKey

    ''' <summary>
    ''' Lists the values of each UserAssist id's Count subkey. Windows 7 and later write 72 bytes
    ''' with the last run at offset 60; XP and Vista write 16 bytes with it at offset 8 and start
    ''' the count at 5. Values of another length are left out.
    ''' </summary>
    Private Sub ListPrograms() Handles MyBase.Load
        ProgramList.Items.Clear()
        Using UserAssist As RegistryKey = Registry.CurrentUser.OpenSubKey(strReg_UserAssistIds)
            If UserAssist Is Nothing Then Exit Sub
            For Each Id As String In UserAssist.GetSubKeyNames
                Using Counts As RegistryKey = UserAssist.OpenSubKey(Id & "\Count")
                    If Counts Is Nothing Then Continue For
                    For Each Name As String In Counts.GetValueNames
                        Dim Data As Byte() = TryCast(Counts.GetValue(Name), Byte())
                        If Data Is Nothing Then Continue For
                        Dim RunCount As Integer = BitConverter.ToInt32(Data, 4)
                        Dim LastRun As Long
                        If Data.Length = 72 Then
                            LastRun = BitConverter.ToInt64(Data, 60)
                        ElseIf Data.Length = 16 Then
                            RunCount -= 5
                            LastRun = BitConverter.ToInt64(Data, 8)
                        Else
                            Continue For
                        End If
                        ProgramList.Items.Add(New ListViewItem(New String() {New Rot13Transform().Rot13(Name), RunCount.ToString(), Date.FromFileTime(LastRun).ToString()}))
                    Next
                End Using
            Next
        End Using
    End Sub

End Class
