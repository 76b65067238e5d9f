Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' Drives frmMain and its dialogs through their event handlers against UserAssist-style values
''' written under a key the tests own in HKEY_CURRENT_USER; Dispose undoes each test's registry and
''' settings changes.
''' </summary>
Public Class ProgramListTests
    Implements IDisposable

    ''' <summary>
    ''' Every key the tests write lies under this root, so the single DeleteSubKeyTree in Dispose
    ''' removes them all.
    ''' </summary>
    Private Const TestRoot As String = "Software\StartMenuFrequentProgramsTests"
    ''' <summary>
    ''' Local time, because frmMain shows Date.FromFileTime, which converts to local time; with no
    ''' fractional seconds, the shown text parses back to exactly this value.
    ''' </summary>
    Private ReadOnly LastRun As Date = New Date(2026, 5, 1, 10, 30, 0, DateTimeKind.Utc).ToLocalTime()

    ''' <summary>Writes UserAssist values under the test's own key: the names ROT13-encoded.</summary>
    Private Function WriteEntries(ByVal key As String, ByVal ParamArray entries As Object()) As String
        ' CreateSubKey makes any missing parents, giving the root\id\Count layout that
        ' ListPrograms walks; the returned path is what strReg_UserAssistIds expects.
        Using Counts As RegistryKey = Registry.CurrentUser.CreateSubKey(TestRoot & "\" & key & "\{CEBFF5CD-ACE2-4F4F-9178-9926F41749EA}\Count")
            ' Entries come as name, data pairs, so an odd count would read past the end.
            For i As Integer = 0 To entries.Length - 1 Step 2
                ' ListPrograms decodes each name with Rot13, so names are stored encoded to be
                ' listed as written.
                Counts.SetValue(New Rot13Transform().Rot13(entries(i)), entries(i + 1), RegistryValueKind.Binary)
            Next
        End Using
        Return TestRoot & "\" & key
    End Function

    ''' <summary>
    ''' Builds a zeroed value with the run count at offset 4 and the last run at 60 for 72 bytes,
    ''' else at 8; Record(16, 9) is listed with count 4 after the 5 is taken off.
    ''' </summary>
    Private Function Record(ByVal length As Integer, ByVal count As Integer, Optional ByVal days As Integer = 0) As Byte()
        Dim Data(length - 1) As Byte
        BitConverter.GetBytes(count).CopyTo(Data, 4)
        BitConverter.GetBytes(LastRun.AddDays(days).ToFileTime()).CopyTo(Data, If(length = 72, 60, 8))
        Return Data
    End Function

    Private Function ShowList(ByVal key As String) As frmMain
        ' Set before Show, because the first Show raises Load, which lists the key this field
        ' names.
        My.Forms.frmMain.strReg_UserAssistIds = key
        My.Forms.frmMain.Show()
        Return My.Forms.frmMain
    End Function

    Private Function Column(ByVal index As Integer) As String()
        ' Items follows the current sort, so the array is in display order.
        Return (From Item As ListViewItem In My.Forms.frmMain.ProgramList.Items Select Item.SubItems(index).Text).ToArray()
    End Function

    ''' <summary>Shows the list of five entries sorted by name, as a click on Program sorts it.</summary>
    Private Function ShowFruits() As frmMain
        ' Day offsets -100, 0, 200, 250 and 300 put Cherry, Damson, Berry, Eagle and Apple in date
        ' order; the counts are chosen so text order differs from numeric order.
        Dim Main As frmMain = ShowList(WriteEntries("UserAssist", "Eagle.exe", Record(72, 25, 250), "Cherry.exe", Record(72, 10, -100),
            "Apple.exe", Record(72, 9, 300), "Damson.exe", Record(72, 2), "Berry.exe", Record(72, 100, 200)))
        ' With no column sorted yet, this first click sorts by name ascending, so indexes 0 to 4
        ' are Apple to Eagle.
        ClickHeader(0)
        Return Main
    End Function

    Private Sub ClickHeader(ByVal index As Integer)
        ' OnColumnClick is protected; invoking it raises ColumnClick so frmMain's handler runs as
        ' on a real header click.
        GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(My.Forms.frmMain.ProgramList, {New ColumnClickEventArgs(index)})
    End Sub

    Private Function Marked() As String()
        Return (From Item As ListViewItem In My.Forms.frmMain.ProgramList.Items Where Item.ForeColor = AppState.Settings.MatchingItemsColor Select Item.Text).ToArray()
    End Function

    ''' <summary>Clicks the menu item and runs the action while the dialog that it opens is shown.</summary>
    Private Sub WhileShown(ByVal dialog As Form, ByVal menuItem As ToolStripMenuItem, ByVal action As Action)
        Dim Failure As Exception = Nothing
        ' ShowDialog blocks in its modal loop, so the action runs from Shown inside that loop, and
        ' setting DialogResult then closes the dialog so PerformClick returns.
        Dim OnShown As EventHandler = Sub()
                                          Try
                                              action()
                                          Catch ex As Exception
                                              ' Kept and thrown after the dialog closes, so a
                                              ' failing assertion still lets the dialog end.
                                              Failure = ex
                                          End Try
                                          dialog.DialogResult = DialogResult.OK
                                      End Sub
        AddHandler dialog.Shown, OnShown
        menuItem.PerformClick()
        ' The dialog is a reused My.Forms instance, so the handler must not stay for later tests.
        RemoveHandler dialog.Shown, OnShown
        If Failure IsNot Nothing Then Throw Failure
    End Sub

    ''' <summary>Sets an option in frmOptions' grid and raises the grid's change as an edit does.</summary>
    Private Sub ChangeOption(ByVal label As String, ByVal value As Object)
        Dim Grid As PropertyGrid = My.Forms.frmOptions.PG
        Dim Root As GridItem = Grid.SelectedGridItem
        ' The root's children are categories and theirs are properties, so the search looks two
        ' levels down and First throws if no label matches.
        Do While Root.Parent IsNot Nothing
            Root = Root.Parent
        Loop
        Dim Item As GridItem = (From Category As GridItem In Root.GridItems, Entry As GridItem In Category.GridItems Where Entry.Label = label Select Entry).First()
        Dim OldValue As Object = Item.Value
        ' Setting through the descriptor raises no grid event, so the protected
        ' OnPropertyValueChanged is invoked with the old value, as a user edit would raise it.
        Item.PropertyDescriptor.SetValue(Grid.SelectedObject, value)
        GetType(PropertyGrid).GetMethod("OnPropertyValueChanged", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Grid, {New PropertyValueChangedEventArgs(Item, OldValue)})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        My.Forms.frmMain.Close()
        ' Fresh settings undo any option a test changed, such as the colour or key.
        AppState.Settings = New ApplicationSettings()
        ' False, because a test that lists the bare root writes nothing.
        Registry.CurrentUser.DeleteSubKeyTree(TestRoot, False)
    End Sub

    <Fact>
    Public Sub Rot13MovesLettersThirteenPlacesAndKeepsTheRest()
        ' Only Latin letters move; punctuation and the Cyrillic letters stay as they are.
        Assert.Equal("HRZR_EHACNGU:P:\Jvaqbjf\abgrcnq.rkr", New Rot13Transform().Rot13("UEME_RUNPATH:C:\Windows\notepad.exe"))
        Assert.Equal("P:\Программы\Ncc.rkr", New Rot13Transform().Rot13("C:\Программы\App.exe"))
    End Sub

    <Fact>
    Public Sub ListsBothLayoutsAndLeavesOutOthers()
        ' One 72-byte value, one 16-byte value shown as 9 - 5 = 4, and a 24-byte value that must
        ' not appear.
        ShowList(WriteEntries("UserAssist", "C:\Seven.exe", Record(72, 12), "C:\Xp.exe", Record(16, 9), "C:\Odd.exe", Record(24, 3)))

        ' Rows are ordered before comparing, as the registry's enumeration order is not relied on.
        Assert.Equal({"C:\Seven.exe 12", "C:\Xp.exe 4"}, Column(0).Zip(Column(1), Function(Name, Count) Name & " " & Count).OrderBy(Function(Row) Row))
        Assert.All(Column(2), Sub(Text) Assert.Equal(LastRun, CDate(Text)))
    End Sub

    <Fact>
    Public Sub HeaderClickSortsNumbersAndDatesAsSuchAndReverses()
        ShowFruits()

        ClickHeader(1)
        ' As text, "10" would sort before "2"; this order shows a numeric comparison.
        Assert.Equal({"2", "9", "10", "25", "100"}, Column(1))
        ClickHeader(1)
        Assert.Equal({"100", "25", "10", "9", "2"}, Column(1))
        ClickHeader(2)
        ' Dates ascending by the day offsets from ShowFruits.
        Assert.Equal({"Cherry.exe", "Damson.exe", "Berry.exe", "Eagle.exe", "Apple.exe"}, Column(0))
    End Sub

    <Fact>
    Public Sub FindMarksMatchingEntriesAndSortsThemFirst()
        Dim Main As frmMain = ShowFruits()

        Main.txtFind.Text = "LE"
        ' "LE" matches Apple and Eagle regardless of case.
        Assert.Equal({"Apple.exe", "Eagle.exe"}, Marked())
        Assert.Equal({"Apple.exe", "Eagle.exe", "Berry.exe", "Cherry.exe", "Damson.exe"}, Column(0))
        Main.txtFind.Text = ""
        ' Empty text marks nothing.
        Assert.Empty(Marked())
    End Sub

    <Theory>
    <InlineData(2, "le", "Berry.exe Apple.exe Cherry.exe Eagle.exe Damson.exe")>
    <InlineData(4, "pp", "Berry.exe Cherry.exe Damson.exe Apple.exe Eagle.exe")>
    <InlineData(0, "er", "Apple.exe Berry.exe Cherry.exe Damson.exe Eagle.exe")>
    Public Sub FindGathersMatchingEntriesAroundTheSelection(ByVal selected As Integer, ByVal find As String, ByVal expected As String)
        Dim Main As frmMain = ShowFruits()
        ' Row indexes are in name order. With Cherry selected, "le" places Apple before and Eagle
        ' after it; with Eagle selected, "pp" moves Apple just ahead; with Apple selected, Berry
        ' and Cherry already follow, so nothing moves.
        Main.ProgramList.Items(selected).Selected = True

        Main.txtFind.Text = find
        Assert.Equal(expected, String.Join(" ", Column(0)))
    End Sub

    <Fact>
    Public Sub OptionsRecolourTheMarkedEntriesAndListAnotherKey()
        Dim Main As frmMain = ShowFruits()
        Dim OtherKey As String = WriteEntries("Other", "Other.exe", Record(72, 1))
        Main.txtFind.Text = "le"
        ' After the find, row 4 is Damson, an unmatched entry in another colour; it must not turn
        ' blue.
        Main.ProgramList.Items(4).ForeColor = Color.Green
        Dim Blue As String() = Nothing

        WhileShown(My.Forms.frmOptions, Main.mnuOptions,
            Sub()
                ChangeOption("Custom color for entries", Color.Blue)
                ' Captured while the dialog is open, showing that the colour change recolours the
                ' list at once.
                Blue = (From Item As ListViewItem In Main.ProgramList.Items Where Item.ForeColor = Color.Blue Select Item.Text).ToArray()
                ChangeOption("UserAssist reg key", OtherKey)
            End Sub)

        Assert.Equal({"Apple.exe", "Eagle.exe"}, Blue)
        ' After the dialog closes, the list shows only the entry under the new key.
        Assert.Equal({"Other.exe"}, Column(0))
    End Sub

    <Fact>
    Public Sub AboutShowsTheProductNameAndCopyright()
        ' The bare root has no ids, so the list is empty.
        Dim Main As frmMain = ShowList(TestRoot)
        Dim Shown As String = Nothing

        WhileShown(My.Forms.frmAbout, Main.mnuAbout, Sub() Shown = My.Forms.frmAbout.LabelProductName.Text & "|" & My.Forms.frmAbout.LabelCopyright.Text)

        Assert.Equal("Start Menu Frequent Programs|Copyright © 2026 Start Menu Frequent Programs", Shown)
    End Sub

End Class
