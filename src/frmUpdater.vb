Imports System.ComponentModel
Imports System.IO
Imports System.Net
''' <summary>
''' Modal update window that is also the owner of the background update check; shared fields carry
''' the parsed feed data from the worker thread to the dialog and the completion handler.
''' </summary>
Public Class frmUpdater
    ''' <summary>
    ''' Built once when the type initializes, so a later change to the feed URL setting is not
    ''' picked up until restart; DoWork appends the title and ".txt" to each entry.
    ''' </summary>
    Private Shared sAutoFeedUrls As String() = New String() {GetSettings().UpdateFeedUrl}
    ''' <summary>
    ''' Disabled with a "Checking" caption while the worker runs and restored in the Finally of
    ''' RunWorkerCompleted, whatever the outcome.
    ''' </summary>
    Friend _updateMenuItem As ToolStripMenuItem = My.Forms.frmMain.mnuCheckForUpdate
    ''' <summary>
    ''' Filled from a null_contact_email: line in the [file size] section of the feed.
    ''' </summary>
    Public Shared strContactEmail As String = String.Empty
    ''' <summary>
    ''' Expected download length in bytes, compared with the saved file after download; it stays 0
    ''' unless a feed supplied a valid null_file_size: value.
    ''' </summary>
    Private Shared nFileSize As UInteger = 0
    ''' <summary>
    ''' Written by DoWork on the worker thread and read later by Load, btnDownload_Click and
    ''' RunWorkerCompleted on the UI thread.
    ''' </summary>
    Private Shared sTitle, sDownloadUrl, sInstallCheckerUrl, sRetrieveVersion, sDownloadFileName, sUpdateInfo As String
    ''' <summary>
    ''' Set when a feed with a matching title was read but its version was not newer than the
    ''' installed one; picks the wording of the "no updates" message.
    ''' </summary>
    Private Shared bUpdatesExist As Boolean
    ''' <summary>
    ''' True when the user started the check; only then are connection errors and "no updates"
    ''' results reported.
    ''' </summary>
    Private Shared bUserAction As Boolean
    ''' <summary>
    ''' Size at ResizeBegin, compared at ResizeEnd to tell a real resize from a plain move.
    ''' </summary>
    Dim formerSize As Size
    Dim wasCentered As Boolean
    ''' <summary>
    ''' Starts the background check unless one is already running; RunWorkerAsync is called without
    ''' an argument, so DoWork skips its delay.
    ''' </summary>
    Public Sub CheckUpdates(Optional ByVal bUserAction As Boolean = False)
        ' Copies the parameter into the shared field of the same name so DoWork and
        ' RunWorkerCompleted can read it.
        frmUpdater.bUserAction = bUserAction
        'kick off check
        If Me.bwUpdater.IsBusy = False Then
            ' The menu item is disabled before the worker starts so the user cannot queue a second
            ' check from the menu.
            With _updateMenuItem
                .Enabled = False
                .Text = "Checking for update..."
            End With
            bwUpdater.RunWorkerAsync()
        Else
            ' Automatic checks that arrive while busy are dropped without notice; only a
            ' user-started one gets the message.
            If bUserAction Then
                MsgBox("Please wait one moment. The program is currently checking for updates.", MsgBoxStyle.Information)
            End If
        End If
    End Sub
    Private Sub frmUpdater_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        formerSize = Me.Size
        wasCentered = False
        ' Treats the form as centered within a tolerance: ±50 px horizontally and -23 to +33 px
        ' vertically. Example: working area 1920 wide, form 340 wide gives a centered Left of 790,
        ' so any Left from 740 to 840 counts.
        If Me.Left >= (My.Computer.Screen.WorkingArea.Width - Me.Width) * 0.5 - 50 And Me.Left <= (My.Computer.Screen.WorkingArea.Width - Me.Width) * 0.5 + 50 And Me.Top >= (My.Computer.Screen.WorkingArea.Height - Me.Height) * 0.5 - 23 And Me.Top <= (My.Computer.Screen.WorkingArea.Height - Me.Height) * 0.5 + 33 Then
            wasCentered = True
        End If
    End Sub
    Private Sub frmUpdater_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' Re-centers only after an actual size change, only if the form was centered, and not when
        ' it touches the left edge (0) or the right edge of the primary screen.
        If formerSize <> Me.Size Then
            If wasCentered Then
                If Me.Left <> 0 And Me.Left <> Screen.PrimaryScreen.WorkingArea.Width - Me.Width Then
                    Me.CenterToScreen()
                End If
            End If
        End If
        ' Runs after every resize or move so the form never ends up partly off the working area.
        CheckLocation()
    End Sub
    ''' <summary>
    ''' Clamps the form into the working area; right and bottom are fixed first, then left and top,
    ''' so a form larger than the area ends up aligned to the top-left. Example: width 2000 on a
    ''' 1920 area sets Left to -80, then to WorkingArea.Left.
    ''' </summary>
    Private Sub CheckLocation()
        If Me.Left + Me.Width > My.Computer.Screen.WorkingArea.Width Then
            Me.Left = My.Computer.Screen.WorkingArea.Width - Me.Width
        End If
        If Me.Top + Me.Height > My.Computer.Screen.WorkingArea.Height Then
            Me.Top = My.Computer.Screen.WorkingArea.Height - Me.Height
        End If
        If Me.Left < My.Computer.Screen.WorkingArea.Left Then
            Me.Left = My.Computer.Screen.WorkingArea.Left
        End If
        If Me.Top < My.Computer.Screen.WorkingArea.Top Then
            Me.Top = My.Computer.Screen.WorkingArea.Top
        End If
    End Sub
    ''' <summary>
    ''' Runs when RunWorkerCompleted calls ShowDialog, after DoWork has filled the shared version
    ''' and info fields.
    ''' </summary>
    Private Sub frmUpdater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Icon = IconProvider.app
        Me.Text = "Updater"
        lblThisVersion.Text = My.Application.Info.Version.ToString(4)
        lblNewVersion.Text = sRetrieveVersion
        txtInfo.Text = sUpdateInfo
    End Sub
    ''' <summary>
    ''' Only picks the target path; setting DialogResult closes the modal form, and the download
    ''' itself happens in RunWorkerCompleted once ShowDialog returns OK.
    ''' </summary>
    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Try
            'display default string in a save push
            dlgSave.Title = "Choose directory to save " & My.Application.Info.Title & " " & sRetrieveVersion
            dlgSave.InitialDirectory = Application.StartupPath
            dlgSave.FileName = Application.ProductName & " Setup.msi"
            dlgSave.Filter = "MSI Installers|*.msi"
            If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                'get filename
                sDownloadFileName = dlgSave.FileName
                'close form
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            MsgBox("An Error occured while selecting a file." & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads each feed in order: the first three lines are title, download URL and version,
    ''' followed by bracketed sections. The loop ends at the first feed whose title matches; a title
    ''' mismatch, an invalid file size or any exception moves on to the next feed.
    ''' </summary>
    Private Sub bwUpdater_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwUpdater.DoWork
        ' Sleeps the given number of milliseconds only when a positive argument is passed to
        ' RunWorkerAsync.
        If e.Argument > 0 Then System.Threading.Thread.Sleep(e.Argument)
        For Each sFeedUrl As String In sAutoFeedUrls
            Dim fileError As Boolean = False
            Try
                'connect to file
                sFeedUrl = sFeedUrl & My.Application.Info.Title.Replace("MP3 Player Control", "Audio.Switch") & ".txt"
                Dim infoRequest As WebRequest = WebRequest.Create(sFeedUrl)
                Dim infoResponse As WebResponse = infoRequest.GetResponse
                Dim infoStream As Stream = infoResponse.GetResponseStream
                Dim sr As StreamReader = New StreamReader(infoStream)
                ' A feed shorter than three lines makes ReadLine return Nothing, so Trim throws
                ' and the outer Catch handles this feed.
                sTitle = sr.ReadLine.Trim
                sDownloadUrl = sr.ReadLine.Trim
                sRetrieveVersion = sr.ReadLine.Trim
                ' Cleared per feed so notes from a previous feed are not carried over.
                sUpdateInfo = String.Empty
                'parse
                Try
                    Dim fileContents As String = sr.ReadToEnd
                    ' vbNewLine equals CrLf and is tried first, so a CRLF pair counts as one break
                    ' rather than leaving an empty line.
                    Dim lines As String() = fileContents.Split(New String() {vbNewLine, ControlChars.Lf, ControlChars.CrLf}, StringSplitOptions.None)
                    For i As Integer = 0 To lines.Length - 1
                        ' Records whether an inner loop moved i forward, so the step back after it
                        ' keeps the For's own increment from skipping the header that ended the
                        ' section.
                        Static readNull As Boolean = False
                        readNull = False
                        Select Case lines(i).ToLower
                            ' Reads key:value lines until a line that starts with "[" or ends with
                            ' "]".
                            Case "[file size]"
                                i += 1
                                If i >= lines.Length Then
                                    Exit For
                                End If
                                Do While Not lines(i).StartsWith("[") And Not lines(i).EndsWith("]")
                                    'parse file size
                                    If lines(i).ToLower.StartsWith("null_file_size:") Then
                                        Try
                                            ' CompareMethod.Text removes the prefix
                                            ' case-insensitively, matching the ToLower test above;
                                            ' for example "NULL_FILE_SIZE:1048576" gives 1048576.
                                            nFileSize = CUInt(Replace(lines(i), "null_file_size:", String.Empty, 1, -1, CompareMethod.Text))
                                        Catch ex As Exception
                                            nFileSize = 0
                                            fileError = True
                                            ' fileError makes the parse Catch jump to NotTitle, so
                                            ' a feed with an unreadable size is abandoned.
                                            Throw New Exception("Invalid file size found in file." & ex.Message)
                                        End Try
                                    ElseIf lines(i).ToLower.StartsWith("null_contact_email:") Then
                                        strContactEmail = Replace(lines(i), "null_contact_email:", String.Empty, 1, -1, CompareMethod.Text)
                                    ElseIf lines(i).ToLower.StartsWith("null_checker_url:") Then
                                        sInstallCheckerUrl = Replace(lines(i), "null_checker_url:", String.Empty, 1, -1, CompareMethod.Text)
                                    End If
                                    i += 1
                                    If readNull = False Then readNull = True
                                    If i >= lines.Length Then
                                        Exit Do
                                    End If
                                Loop
                                ' Example: header at 0, values at 1 and 2, "[update info]" at 3;
                                ' the loop leaves i at 3, this makes it 2, and Next brings it back
                                ' to 3 so that header is handled.
                                If readNull Then i -= 1
                            ' Collects note lines until the next header or a "null_<version>"
                            ' marker whose version is at or below the installed one, so notes for
                            ' versions already installed are not shown.
                            Case "[update info]"
                                i += 1
                                If i >= lines.Length Then
                                    Exit For
                                End If
                                Do While Not lines(i).StartsWith("[") And Not lines(i).EndsWith("]")
                                    'parse version
                                    If lines(i).StartsWith("null_") Then
                                        Try
                                            If New Version(lines(i).Replace("null_", String.Empty)) <= My.Application.Info.Version Then
                                                ' Cleared so i is not stepped back; the For moves
                                                ' past the marker, and the remaining lines are only
                                                ' scanned for headers.
                                                readNull = False
                                                Exit Do
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    End If
                                    sUpdateInfo &= lines(i) & vbNewLine
                                    i += 1
                                    If readNull = False Then readNull = True
                                    If i >= lines.Length Then
                                        Exit Do
                                    End If
                                Loop
                                If readNull Then i -= 1
                        End Select
                    Next
                Catch ec As Exception
                    ' Shown even for automatic checks; apart from an invalid file size, the feed
                    ' is still evaluated with whatever was parsed before the error.
                    MsgBox("Unable to parse update info:" & vbNewLine & ec.Message, MsgBoxStyle.Critical, "Parse Error")
                    If fileError Then
                        GoTo NotTitle
                    End If
                Finally
                    'close
                    Try
                        ' Each close has its own Try so one failure does not stop the others; this
                        ' Finally also runs when the Catch jumps to NotTitle.
                        sr.Close()
                    Catch
                    End Try
                    Try
                        infoStream.Close()
                    Catch
                    End Try
                    Try
                        infoResponse.Close()
                    Catch
                    End Try
                End Try
                'check versions
                'check if title matches that which this source expects
                If My.Application.Info.Title <> sTitle Then
                    ' A title mismatch means the feed belongs to a different program, so the next
                    ' feed is tried.
                    GoTo NotTitle
                ElseIf My.Application.Info.Version >= New Version(sRetrieveVersion) Then
                    bUpdatesExist = True
                    Exit For
                Else
                    e.Result = True
                    Exit For
                End If
            Catch ec As Exception
                'fail silently, but tell the user of a check they started
                If bUserAction Then e.Result = ec
                ' Leaves the Try and falls through to NotTitle, so the next feed is tried.
                Exit Try
            End Try
NotTitle:
            'goes to next feed
        Next
    End Sub

    ''' <summary>
    ''' The result is an Exception (report it), True (newer version found), or otherwise nothing to
    ''' install; if DoWork itself threw, reading e.Result throws and the outer Catch reports it.
    ''' </summary>
    Private Sub bwUpdater_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwUpdater.RunWorkerCompleted
        Try
            If TypeOf e.Result Is Exception Then
                MsgBox("Unable to check for updates." & vbNewLine & e.Result.Message, MsgBoxStyle.Critical, "Update Error")
            ElseIf e.Result Then
                'show updates
                Beep()
                ' Without notes the window shrinks to a fixed compact size showing only the
                ' versions; with notes it is sizable and opens at 340×280.
                If sUpdateInfo.Trim = String.Empty Then
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
                    Me.Size = Me.MinimumSize
                    Me.gbDetails.Visible = False
                    Me.lblLine.Visible = True
                Else
                    'show full window
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                    Me.gbDetails.Visible = True
                    Me.lblLine.Visible = False
                    Me.Size = New Size(340, 280)
                End If
                ' OK only comes from btnDownload_Click after a file was chosen; Cancel or closing
                ' the window skips the download.
                If ShowDialog() = Windows.Forms.DialogResult.OK Then
                    'download update
                    Try
                        ' Empty credentials, progress UI shown, 30-second timeout, and overwrite
                        ' allowed, so an existing writable file at that path is replaced.
                        My.Computer.Network.DownloadFile(sDownloadUrl, dlgSave.FileName, String.Empty, String.Empty, True, 30000, True)
                        ' Compares the saved length with nFileSize and deletes the file on
                        ' mismatch; a feed without a size entry leaves 0 there, so a non-empty
                        ' download is deleted.
                        Try
                            'get file
                            Dim oFile As New FileInfo(Me.dlgSave.FileName)
                            'check size
                            If oFile.Length <> nFileSize Then
                                'delete this file
                                MsgBox("Abort! File size mismatch. Expected " & nFileSize & ", received " & oFile.Length & ".", MsgBoxStyle.Exclamation)
                                Try
                                    If File.Exists(Me.dlgSave.FileName) Then
                                        'delete
                                        File.Delete(Me.dlgSave.FileName)
                                    End If
                                Catch ex2 As Exception
                                    MsgBox("Unable to delete file. " & ex2.Message, MsgBoxStyle.Critical)
                                End Try
                            Else
                                ' The request only notifies the server; its response is discarded
                                ' and any failure is ignored.
                                If sInstallCheckerUrl <> String.Empty Then
                                    'if the site prepared an installer checker, see if it wants to notify the site of successful updates
                                    Try
                                        Dim responseRequest As WebRequest = WebRequest.Create(sInstallCheckerUrl)
                                        Dim response As WebResponse = responseRequest.GetResponse
                                        response.Close()
                                    Catch
                                    End Try
                                End If
                                'notify
                                MsgBox(sTitle & " " & sRetrieveVersion & " has been exported to " & sDownloadFileName, MsgBoxStyle.Information)
                            End If
                        Catch ex2 As Exception
                            'failure to open file
                            MsgBox("Unable to open file to confirm file size. " & ex2.Message, MsgBoxStyle.Critical)
                        End Try
                    Catch ex2 As Exception
                        ' This exact exception message gets its own explanation, and the partial
                        ' file is removed.
                        If ex2.Message = "Received an unexpected EOF or 0 bytes from the transport stream." Then
                            Try
                                File.Delete(sDownloadFileName)
                            Catch
                            End Try
                            MsgBox("Also, it seems as if the server didn't correctly handle the request to obtain the latest version." & ControlChars.CrLf & ControlChars.CrLf & _
                                   "Couldn't download file.", MsgBoxStyle.Exclamation, "Update Error")
                        Else
                            MsgBox("Updating was unsuccessful. File could not be downloaded." & vbNewLine & ex2.Message, MsgBoxStyle.Critical, "Update Error")
                            'if file exists, delete it
                            Try
                                If File.Exists(Me.dlgSave.FileName) Then
                                    'delete
                                    File.Delete(Me.dlgSave.FileName)
                                End If
                            Catch ex3 As Exception
                                MsgBox("Unable to delete file. " & ex3.Message, MsgBoxStyle.Critical)
                            End Try
                        End If
                    End Try
                End If
            ElseIf bUserAction Then
                'notify that there are no updates
                If bUpdatesExist Then
                    ' Reached when a matching feed listed a version that is not newer than the
                    ' installed one.
                    MsgBox("No updates available. There is no update to this version of " & Application.ProductName & ". The update contains only email drafts, development news, and influences that won't change any part of the program yet.", MsgBoxStyle.Information)
                Else
                    MsgBox("No updates available at this time.", MsgBoxStyle.Information)
                End If
            End If
        Catch ex2 As Exception
            MsgBox("An Error occured while finishing updating." & vbNewLine & ex2.Message, MsgBoxStyle.Critical)
        Finally
            'reset the check for update menu
            With _updateMenuItem
                ' Restored in Finally so another check can be started after any outcome, including
                ' errors.
                .Text = "Check for Update..."
                .Enabled = True
            End With
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the save dialog closes; setting Cancel keeps it open. Only read-only existing
    ''' files are rejected; writable ones are accepted and overwritten by the download.
    ''' </summary>
    Private Sub dlgSave_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgSave.FileOk
        Try
            'check if already exists
            If File.Exists(Me.dlgSave.FileName) Then
                'check if we can write to this file
                'get file
                Dim oFile As New FileInfo(Me.dlgSave.FileName)
                If oFile.IsReadOnly Then
                    MsgBox("Abort! A file by this name already exists. Please choose another name.", MsgBoxStyle.Exclamation, "Save Error")
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            MsgBox("Failed to test if file exists. " & ex.Message, MsgBoxStyle.Critical, "Save Error")
            e.Cancel = True
        End Try
    End Sub
    ''' <summary>
    ''' A height of 147 px is the threshold: below it the details box is swapped for the separator
    ''' line, at or above it the details come back; dragging to 140 hides them.
    ''' </summary>
    Private Sub frmUpdater_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.Height < 147 And gbDetails.Visible Then
            gbDetails.Visible = False
            lblLine.Visible = True
        ElseIf Me.Height >= 147 And Not gbDetails.Visible Then
            gbDetails.Visible = True
            lblLine.Visible = False
        End If
    End Sub
End Class
