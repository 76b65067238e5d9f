' Stand-in for Mono's Visual Basic run-time in My.Computer.Network.DownloadFile: with showUI True
' it fails there (NullReferenceException in its progress dialog's constructor). This Network
' shadows My.Computer's and hands the download on to the run-time's with showUI False.
Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Network As New Network()
    End Class

    Friend NotInheritable Class Network
        Inherits Global.Microsoft.VisualBasic.Devices.Network

        Public Shadows Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String, ByVal userName As String, ByVal password As String, ByVal showUI As Boolean, ByVal connectionTimeout As Integer, ByVal overwrite As Boolean)
            MyBase.DownloadFile(address, destinationFileName, userName, password, False, connectionTimeout, overwrite)
        End Sub
    End Class

End Namespace
