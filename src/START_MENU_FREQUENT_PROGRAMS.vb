' Startup host for the Windows Forms app, configured in the constructor before the framework runs
' it.
Partial Friend NotInheritable Class StartupApplication
    Inherits Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

    Public Sub New()
        MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        ' A second launch is handed to the already running instance instead of opening another
        ' window.
        Me.IsSingleInstance = True
        Me.EnableVisualStyles = True
        ' My.Settings changes are not written automatically at shutdown, so anything to keep must
        ' be saved explicitly.
        Me.SaveMySettingsOnExit = False
        ' The process ends as soon as frmMain closes, even if other forms are still open.
        Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
    End Sub

    Protected Overrides Sub OnCreateMainForm()
        Me.MainForm = My.Forms.frmMain
    End Sub
End Class

Friend Module AppState
    ''' <summary>
    ''' Shared settings instance whose MatchingItemsColor both comparers below read to recognise
    ''' highlighted items.
    ''' </summary>
    Public Settings As New Start_Menu_Frequent_Programs.ApplicationSettings
End Module

<Global.Microsoft.VisualBasic.HideModuleName(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
Friend Module SettingsAccess
    Friend Function GetSettings() As My.MySettings
        Return My.MySettings.Default
    End Function
End Module

''' <summary>
''' Reorders list items around the selected row. Above it, items in the matching colour sink toward
''' the selection. Below it, they rise toward it. Every other pair compares as equal.
''' </summary>
Friend NotInheritable Class SelectedIndexComparer
    Implements IComparer

    Dim SelectedIndex As Integer

    Public Sub New()
        ' The selected index is captured once, so at least one item must be selected when this
        ' comparer is constructed. Otherwise SelectedItems(0) throws.
        SelectedIndex = My.Forms.frmMain.ProgramList.SelectedItems(0).Index
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Try

            Dim lvi1 As ListViewItem
            Dim lvi2 As ListViewItem

            lvi1 = x
            lvi2 = y

            ' Exit Function leaves the default Integer 0, so the selected item never moves
            ' relative to anything.
            If lvi1.Index = SelectedIndex Then Exit Function
            If lvi1.Index < SelectedIndex And lvi2.Index < SelectedIndex Then
                ' Both items are above the selection. A matching item returns 1 and sorts after a
                ' non-matching one, moving down toward the selection.
                If lvi1.ForeColor = AppState.Settings.MatchingItemsColor And lvi2.ForeColor <> AppState.Settings.MatchingItemsColor Then Return 1
                If lvi1.ForeColor <> AppState.Settings.MatchingItemsColor And lvi2.ForeColor = AppState.Settings.MatchingItemsColor Then Return -1
            ElseIf lvi1.Index > SelectedIndex And lvi2.Index > SelectedIndex Then
                If lvi1.ForeColor = AppState.Settings.MatchingItemsColor And lvi2.ForeColor <> AppState.Settings.MatchingItemsColor Then Return -1
                If lvi1.ForeColor <> AppState.Settings.MatchingItemsColor And lvi2.ForeColor = AppState.Settings.MatchingItemsColor Then Return 1
            End If

        Catch
            ' Any failure, such as an argument that is not a ListViewItem, reports x as smaller.
            Return -1
        End Try

    End Function

End Class

''' <summary>
''' Column comparer for the list. Matching-colour items come first, then the column text is compared
''' as dates, numbers or strings.
''' </summary>
Friend NotInheritable Class ColumnSorter
    Implements IComparer

    ''' <summary>
    ''' Scratch fields overwritten on every numeric comparison. They carry no meaning between calls.
    ''' </summary>
    Private number1 As Double
    Private number2 As Double
    Private _sortColumn As Integer = 0

    Public SortDirection As SortOrder

    Public Sub New()

    End Sub

    Public Sub New(ByVal Column As Integer, ByVal order As SortOrder)

        Me._sortColumn = Column
        Me.SortDirection = order

    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Try
            Dim lvi1 As ListViewItem
            Dim lvi2 As ListViewItem

            lvi1 = x
            lvi2 = y

            ' The colour check runs before SortDirection is consulted, so matching items lead in
            ' both ascending and descending order.
            If lvi1.ForeColor = AppState.Settings.MatchingItemsColor And lvi2.ForeColor <> AppState.Settings.MatchingItemsColor Then Return -1
            If lvi1.ForeColor <> AppState.Settings.MatchingItemsColor And lvi2.ForeColor = AppState.Settings.MatchingItemsColor Then Return 1

            ' Dates are tried before numbers, so text that parses as both is ordered
            ' chronologically.
            If IsDate(lvi1.SubItems(_sortColumn).Text) And IsDate(lvi2.SubItems(_sortColumn).Text) Then

                Dim date1 As Date = CDate(lvi1.SubItems(_sortColumn).Text)
                Dim date2 As Date = CDate(lvi2.SubItems(_sortColumn).Text)

                If Me.SortDirection = SortOrder.Ascending Then
                    If date1 < date2 Then
                        Return -1
                    ElseIf date1 = date2 Then
                        Return 0
                    Else
                        Return 1
                    End If
                Else
                    If date1 < date2 Then
                        Return 1
                    ElseIf date1 = date2 Then
                        Return 0
                    Else
                        Return -1
                    End If
                End If

            ElseIf IsNumeric(lvi1.SubItems(_sortColumn).Text) And IsNumeric(lvi2.SubItems(_sortColumn).Text) Then
                ' Implicit string-to-Double conversion. For "3" and "10", ascending returns -1
                ' here, whereas a string comparison would put "10" first.
                number1 = lvi1.SubItems(_sortColumn).Text
                number2 = lvi2.SubItems(_sortColumn).Text

                If Me.SortDirection = SortOrder.Ascending Then
                    If number1 < number2 Then
                        Return -1
                    ElseIf number1 = number2 Then
                        Return 0
                    Else
                        Return 1
                    End If
                Else
                    If number1 < number2 Then
                        Return 1
                    ElseIf number1 = number2 Then
                        Return 0
                    Else
                        Return -1
                    End If
                End If

            Else

                If Me.SortDirection = SortOrder.Ascending Then
                    Return String.Compare(lvi1.SubItems(_sortColumn).Text, lvi2.SubItems(_sortColumn).Text)
                Else
                    ' Swapping the arguments reverses the order instead of negating the result.
                    Return String.Compare(lvi2.SubItems(_sortColumn).Text, lvi1.SubItems(_sortColumn).Text)
                End If


            End If
        Catch ex As Exception
            ' For example, a _sortColumn past an item's SubItems count throws here and yields -1.
            Return -1
        End Try

    End Function

End Class

Public NotInheritable Class Rot13Transform

    ''' <summary>
    ''' Rotates ASCII letters by 13 within their case and leaves all other characters unchanged.
    ''' Applying it twice returns the input. An empty string returns an empty string.
    ''' </summary>
    Public Function Rot13(enc As String) As String

        Dim result As String = String.Empty

        For i As Integer = 0 To enc.Length - 1
            Dim intCharacter As Integer = AscW(enc(i))

            Select Case intCharacter
                ' 'a' (97) becomes 110, which is 'n'. Lowercase codes 97 to 109 and uppercase
                ' codes 65 to 77 are the first halves of their alphabets.
                Case 97 To 109, 65 To 77
                    intCharacter += 13
                ' 'n' (110) becomes 97, which is 'a'. This mirrors the shift above, so each half
                ' maps onto the other.
                Case 110 To 122, 78 To 90
                    intCharacter -= 13
            End Select

            ' Appending creates a new string for every character.
            result = result & ChrW(intCharacter)
        Next

        Return result
    End Function

End Class
