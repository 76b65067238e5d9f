Imports System.ComponentModel

''' <summary>
''' The options frmOptions shows in its property grid; its handler matches on the display names.
''' </summary>
Friend NotInheritable Class ApplicationSettings

    <DisplayName("Custom color for entries")>
    Public Property MatchingItemsColor As Color = Color.Red

    <DisplayName("UserAssist reg key")>
    Public Property UserAssistKey As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\UserAssist"

End Class
