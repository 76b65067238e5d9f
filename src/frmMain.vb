Imports Microsoft.Win32

Public Class frmMain

    Friend strReg_UserAssistIds As String = AppState.Settings.UserAssistKey
    Private Sorter As New ColumnSorter(0, SortOrder.Ascending)
    Private SortedColumn As Integer = -1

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

    Private Sub ProgramList_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles ProgramList.ColumnClick
        ' A second click on the same column reverses its order.
        Dim Order As SortOrder = SortOrder.Ascending
        If e.Column = SortedColumn AndAlso Sorter.SortDirection = SortOrder.Ascending Then Order = SortOrder.Descending
        SortedColumn = e.Column
        Sorter = New ColumnSorter(e.Column, Order)
        ProgramList.ListViewItemSorter = Sorter
    End Sub

    ''' <summary>
    ''' Marks the entries whose name contains the text and sorts them first, or around the
    ''' selected entry when there is one.
    ''' </summary>
    Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFind.TextChanged
        For Each Item As ListViewItem In ProgramList.Items
            If txtFind.Text <> "" AndAlso Item.Text.IndexOf(txtFind.Text, StringComparison.OrdinalIgnoreCase) >= 0 Then
                Item.ForeColor = AppState.Settings.MatchingItemsColor
            Else
                Item.ForeColor = ProgramList.ForeColor
            End If
        Next
        If ProgramList.SelectedItems.Count > 0 Then
            ProgramList.ListViewItemSorter = New SelectedIndexComparer
        Else
            ProgramList.ListViewItemSorter = Sorter
            ProgramList.Sort()
        End If
    End Sub

    Private Sub mnuOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOptions.Click
        Dim ListedKey As String = strReg_UserAssistIds
        My.Forms.frmOptions.PG.SelectedObject = AppState.Settings
        My.Forms.frmOptions.ShowDialog(Me)
        If strReg_UserAssistIds <> ListedKey Then ListPrograms()
    End Sub

    Private Sub mnuCheckForUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCheckForUpdate.Click
        My.Forms.frmUpdater.CheckUpdates(True)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAbout.Click
        My.Forms.frmAbout.ShowDialog(Me)
    End Sub

End Class
