Imports Microsoft.Win32

Public Class ProgramListTests
    Implements IDisposable

    Private Const TestRoot As String = "Software\StartMenuFrequentProgramsTests"
    Private ReadOnly LastRun As Date = New Date(2026, 5, 1, 10, 30, 0, DateTimeKind.Utc).ToLocalTime()

    ''' <summary>Writes UserAssist values under the test's own key: the names ROT13-encoded.</summary>
    Private Function WriteEntries(ByVal key As String, ByVal ParamArray entries As Object()) As String
        Using Counts As RegistryKey = Registry.CurrentUser.CreateSubKey(TestRoot & "\" & key & "\{CEBFF5CD-ACE2-4F4F-9178-9926F41749EA}\Count")
            For i As Integer = 0 To entries.Length - 1 Step 2
                Counts.SetValue(New Rot13Transform().Rot13(entries(i)), entries(i + 1), RegistryValueKind.Binary)
            Next
        End Using
        Return TestRoot & "\" & key
    End Function

    Private Function Record(ByVal length As Integer, ByVal count As Integer) As Byte()
        Dim Data(length - 1) As Byte
        BitConverter.GetBytes(count).CopyTo(Data, 4)
        BitConverter.GetBytes(LastRun.ToFileTime()).CopyTo(Data, If(length = 72, 60, 8))
        Return Data
    End Function

    Private Function ShowList(ByVal key As String) As frmMain
        My.Forms.frmMain.strReg_UserAssistIds = key
        My.Forms.frmMain.Show()
        Return My.Forms.frmMain
    End Function

    Private Function Column(ByVal index As Integer) As String()
        Return (From Item As ListViewItem In My.Forms.frmMain.ProgramList.Items Select Item.SubItems(index).Text).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        My.Forms.frmMain.Close()
        Registry.CurrentUser.DeleteSubKeyTree(TestRoot, False)
    End Sub

    <Fact>
    Public Sub Rot13MovesLettersThirteenPlacesAndKeepsTheRest()
        Assert.Equal("HRZR_EHACNGU:P:\Jvaqbjf\abgrcnq.rkr", New Rot13Transform().Rot13("UEME_RUNPATH:C:\Windows\notepad.exe"))
    End Sub

    <Fact>
    Public Sub ListsBothLayoutsAndLeavesOutOthers()
        ShowList(WriteEntries("UserAssist", "C:\Seven.exe", Record(72, 12), "C:\Xp.exe", Record(16, 9), "C:\Odd.exe", Record(24, 3)))

        Assert.Equal({"C:\Seven.exe 12", "C:\Xp.exe 4"}, Column(0).Zip(Column(1), Function(Name, Count) Name & " " & Count).OrderBy(Function(Row) Row))
        Assert.All(Column(2), Sub(Text) Assert.Equal(LastRun, CDate(Text)))
    End Sub

End Class
