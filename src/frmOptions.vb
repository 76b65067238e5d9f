''' <summary>
''' Options dialog that edits settings through a property grid and keeps itself inside the screen's
''' working area. When a resize starts, it records the size and whether the form sat near the
''' centre. When the resize ends, it re-centres if the size changed and it was centred, then clamps
''' the form on screen. Grid edits are applied to the main form: a colour change recolours matching
''' list items, and the key value is copied to a field there.
''' </summary>
Public Class frmOptions

    ''' <summary>
    ''' Compared with the size at resize end, so a plain drag (same size) never re-centres.
    ''' </summary>
    Private FormerSize As Size
    Private WasCentered As Boolean

    Private Sub frmOptions_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        FormerSize = Me.Size

        WasCentered = False
        ' Counts as centred when within 50 pixels of the centred spot on each axis, with the
        ' vertical target shifted down 27; e.g. working width 1000, form width 400 gives Left 250
        ' to 350.
        If (Me.Left >= (My.Computer.Screen.WorkingArea.Width - Me.Width) * 0.5 - 50) And _
            (Me.Left <= (My.Computer.Screen.WorkingArea.Width - Me.Width) * 0.5 + 50) And _
            (Me.Top >= (My.Computer.Screen.WorkingArea.Height - Me.Height) * 0.5 - 50 + 27) And _
            (Me.Top <= (My.Computer.Screen.WorkingArea.Height - Me.Height) * 0.5 + 50 + 27) Then WasCentered = True
    End Sub

    Private Sub frmOptions_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If (FormerSize <> Me.Size) Then
            If (WasCentered) Then Me.CenterToScreen()
        End If
        CheckPosition()
    End Sub

    ''' <summary>
    ''' Right and bottom are clamped before left and top, so a form larger than the working area
    ''' ends up aligned to its top-left corner.
    ''' </summary>
    Private Sub CheckPosition()
        ' Check position
        If (Me.Left + Me.Width) > My.Computer.Screen.WorkingArea.Right Then Me.Left = My.Computer.Screen.WorkingArea.Right - Me.Width
        If (Me.Top + Me.Height) > My.Computer.Screen.WorkingArea.Bottom Then Me.Top = My.Computer.Screen.WorkingArea.Bottom - Me.Height
        If (Me.Left < My.Computer.Screen.WorkingArea.Left) Then Me.Left = My.Computer.Screen.WorkingArea.Left
        If (Me.Top < My.Computer.Screen.WorkingArea.Top) Then Me.Top = My.Computer.Screen.WorkingArea.Top
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub PG_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles PG.PropertyValueChanged
        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        Select Case e.ChangedItem.Label
            Case "Custom color for entries"
                Dim OldColor As Color = e.OldValue
                Dim NewColor As Color = e.ChangedItem.Value
                For Each item As ListViewItem In My.Forms.frmMain.ProgramList.Items
                    ' Only exact matches of the old colour change, so items given other colours
                    ' keep them.
                    If item.ForeColor = OldColor Then
                        item.ForeColor = NewColor
                    End If
                Next
            Case "UserAssist reg key"
                My.Forms.frmMain.strReg_UserAssistIds = e.ChangedItem.Value
        End Select

        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    Private Sub PG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PG.Click
    End Sub

End Class
