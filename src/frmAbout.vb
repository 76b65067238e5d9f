' Shows an about dialog: on load it fills the caption and labels from the assembly metadata, and
' shows each of two link labels only if its file exists in the startup folder. Each link handler
' checks for the file again before opening it through the shell, and shows a message if it is
' missing. Clicking the company label opens a looked-up target, and OK closes the form.
Partial Public NotInheritable Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim VersionTitle As String
        ' When no title is set, the assembly name without its extension is used instead, so the
        ' caption always has a name after its prefix.
        If My.Application.Info.Title <> "" Then
            VersionTitle = My.Application.Info.Title
        Else
            VersionTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = StringResources.LookupString(-780283031) & VersionTitle
        Me.LabelProductName.Text = My.Application.Info.ProductName
        ' The looked-up string is a format pattern, and the version text fills its first
        ' placeholder.
        Me.LabelVersion.Text = String.Format(StringResources.LookupString(-780283036), My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        ' StartupPath is joined to the looked-up name by plain concatenation, so any path
        ' separator must come from the looked-up string.
        Me.lnkReadMe.Visible = My.Computer.FileSystem.FileExists(Application.StartupPath & StringResources.LookupString(-780282986))
        Me.lnkVersions.Visible = My.Computer.FileSystem.FileExists(Application.StartupPath & StringResources.LookupString(-780282949))
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub lnkVersions_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVersions.LinkClicked
        Me.Cursor = Cursors.WaitCursor
        ' The file is checked again because it can be removed after the form has loaded.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & StringResources.LookupString(-780282949)) Then
            Process.Start(Application.StartupPath & StringResources.LookupString(-780282949))
        Else
            MsgBox(StringResources.LookupString(-780282972), vbInformation, StringResources.LookupString(-780283132))
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub lnkReadMe_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkReadMe.LinkClicked
        Me.Cursor = Cursors.WaitCursor
        If My.Computer.FileSystem.FileExists(Application.StartupPath & StringResources.LookupString(-780282986)) Then
            Process.Start(Application.StartupPath & StringResources.LookupString(-780282986))
        Else
            MsgBox(StringResources.LookupString(-780282972), vbInformation, StringResources.LookupString(-780283046))
        End If
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs on the label's Click event, not on a link-click event.
    ''' </summary>
    Private Sub webprojecthome_LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelCompanyName.Click
        System.Diagnostics.Process.Start(StringResources.LookupString(-780282934))

    End Sub
End Class
