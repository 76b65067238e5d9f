<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelProductName = New System.Windows.Forms.Label()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.LabelCopyright = New System.Windows.Forms.Label()
        Me.LabelCompanyName = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lnkVersions = New System.Windows.Forms.LinkLabel()
        Me.lnkReadMe = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OKButton
        '
        Me.OKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.OKButton.Location = New System.Drawing.Point(179, 9)
        Me.OKButton.Name = StringResources.LookupString(-780284848)
        Me.OKButton.Size = New System.Drawing.Size(80, 28)
        Me.OKButton.TabIndex = 0
        Me.OKButton.Text = StringResources.LookupString(-780284863)
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Location = New System.Drawing.Point(203, 17)
        Me.PictureBox1.Name = StringResources.LookupString(-780284805)
        Me.PictureBox1.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Location = New System.Drawing.Point(15, 12)
        Me.LabelProductName.Name = StringResources.LookupString(-780284819)
        Me.LabelProductName.Size = New System.Drawing.Size(39, 13)
        Me.LabelProductName.TabIndex = 7
        Me.LabelProductName.Text = StringResources.LookupString(-780284782)
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(15, 29)
        Me.LabelVersion.Name = StringResources.LookupString(-780284799)
        Me.LabelVersion.Size = New System.Drawing.Size(39, 13)
        Me.LabelVersion.TabIndex = 8
        Me.LabelVersion.Text = StringResources.LookupString(-780284750)
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Location = New System.Drawing.Point(15, 46)
        Me.LabelCopyright.Name = StringResources.LookupString(-780284767)
        Me.LabelCopyright.Size = New System.Drawing.Size(39, 13)
        Me.LabelCopyright.TabIndex = 9
        Me.LabelCopyright.Text = StringResources.LookupString(-780284716)
        '
        'LabelCompanyName
        '
        Me.LabelCompanyName.AutoSize = True
        Me.LabelCompanyName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LabelCompanyName.ForeColor = System.Drawing.Color.Blue
        Me.LabelCompanyName.Location = New System.Drawing.Point(15, 63)
        Me.LabelCompanyName.Name = StringResources.LookupString(-780284733)
        Me.LabelCompanyName.Size = New System.Drawing.Size(115, 13)
        Me.LabelCompanyName.TabIndex = 10
        Me.LabelCompanyName.Text = StringResources.LookupString(-780284696)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lnkVersions)
        Me.Panel1.Controls.Add(Me.lnkReadMe)
        Me.Panel1.Controls.Add(Me.OKButton)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(9, 90)
        Me.Panel1.Name = StringResources.LookupString(-780285096)
        Me.Panel1.Size = New System.Drawing.Size(262, 40)
        Me.Panel1.TabIndex = 11
        '
        'lnkVersions
        '
        Me.lnkVersions.AutoSize = True
        Me.lnkVersions.Location = New System.Drawing.Point(6, 24)
        Me.lnkVersions.Name = StringResources.LookupString(-780283118)
        Me.lnkVersions.Size = New System.Drawing.Size(77, 13)
        Me.lnkVersions.TabIndex = 2
        Me.lnkVersions.TabStop = True
        Me.lnkVersions.Text = StringResources.LookupString(-780283132)
        '
        'lnkReadMe
        '
        Me.lnkReadMe.AutoSize = True
        Me.lnkReadMe.Location = New System.Drawing.Point(6, 9)
        Me.lnkReadMe.Name = StringResources.LookupString(-780283094)
        Me.lnkReadMe.Size = New System.Drawing.Size(51, 13)
        Me.lnkReadMe.TabIndex = 1
        Me.lnkReadMe.TabStop = True
        Me.lnkReadMe.Text = StringResources.LookupString(-780283046)
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.Location = New System.Drawing.Point(9, 88)
        Me.Label1.Name = StringResources.LookupString(-780284782)
        Me.Label1.Size = New System.Drawing.Size(262, 2)
        Me.Label1.TabIndex = 3
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(280, 139)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LabelCompanyName)
        Me.Controls.Add(Me.LabelCopyright)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.LabelProductName)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringResources.LookupString(-780283064)
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringResources.LookupString(-780283015)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents LabelCompanyName As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lnkVersions As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkReadMe As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
