' Stand-in for the program's hidden string table: it returns each key as text and decodes nothing.
Friend NotInheritable Class StringResources

    Public Shared Function LookupString(ByVal key As Integer) As String
        Return key.ToString()
    End Function

End Class
