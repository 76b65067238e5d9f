Imports System.ComponentModel
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>
''' Runs frmUpdater's update check against a one-shot local HTTP feed.
''' </summary>
Public Class UpdaterTests

    ''' <summary>Serves the feed once on 127.0.0.1 and runs frmUpdater's check against it.</summary>
    Private Function Check(ByVal updater As frmUpdater, ByVal feedUrl As String, ByVal version As String) As DoWorkEventArgs
        Using Listener As New HttpListener()
            Listener.Prefixes.Add(feedUrl)
            Listener.Start()
            ' BeginGetContext is called once, so each Check answers a single request.
            Listener.BeginGetContext(Sub(Result)
                                         Dim Response As HttpListenerResponse = Listener.EndGetContext(Result).Response
                                         Dim Feed As Byte() = Text.Encoding.UTF8.GetBytes("Start Menu Frequent Programs" & vbLf & feedUrl & "setup.msi" & vbLf & version & vbLf &
                                             "[file size]" & vbLf & "null_file_size:3" & vbLf & "[update info]" & vbLf & "Sorts faster.")
                                         Response.OutputStream.Write(Feed, 0, Feed.Length)
                                         Response.Close()
                                     End Sub, Nothing)
            Dim Work As New DoWorkEventArgs(Nothing)
            ' The private DoWork handler is invoked directly, so the check runs on the test
            ' thread, and its outcome is read from Work.Result.
            GetType(frmUpdater).GetMethod("bwUpdater_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(updater, {Nothing, Work})
            Return Work
        End Using
    End Function

    <Fact>
    Public Sub ChecksTheFeedTheSettingPointsAt()
        ' Port 0 lets the system pick a free port, released again so HttpListener can bind it.
        Dim FreePort As New TcpListener(IPAddress.Loopback, 0)
        FreePort.Start()
        Dim FeedUrl As String = "http://127.0.0.1:" & CType(FreePort.LocalEndpoint, IPEndPoint).Port & "/"
        FreePort.Stop()
        ' The check must fetch from this URL for the listener to answer.
        GetSettings()("UpdateFeedUrl") = FeedUrl

        Using Updater As New frmUpdater()
            Assert.Equal(True, Check(Updater, FeedUrl, "1.1.0.0").Result)
            Updater.Show()
            Assert.Equal("1.1.0.0", Updater.lblNewVersion.Text)
            ' Shown, the new version label lines up with Label1.
            Assert.Equal(Updater.Label1.Top, Updater.lblNewVersion.Top)
            Assert.Equal("Sorts faster.", Updater.txtInfo.Text.Trim())

            Assert.Null(Check(Updater, FeedUrl, "1.0.0.0").Result)
            Assert.True(GetType(frmUpdater).GetField("bUpdatesExist", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing))
        End Using
    End Sub

End Class
