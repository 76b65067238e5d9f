Partial Friend NotInheritable Class StartupApplication

    ''' <summary>
    ''' Windows Forms needs its UI thread in a single-threaded apartment.
    ''' </summary>
    <STAThread()>
    Public Shared Sub Main(ByVal args As String())
        Call New StartupApplication().Run(args)
    End Sub

End Class
