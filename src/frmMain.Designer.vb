<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.txtFind = New System.Windows.Forms.TextBox
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCheckForUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ProgramList = New System.Windows.Forms.ListView
        Me.colProgram = New System.Windows.Forms.ColumnHeader
        Me.colRunCount = New System.Windows.Forms.ColumnHeader
        Me.colLastRun = New System.Windows.Forms.ColumnHeader
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuCheckForUpdate, Me.mnuAbout})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(584, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'txtFind
        '
        Me.txtFind.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtFind.Location = New System.Drawing.Point(0, 24)
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(584, 20)
        Me.txtFind.TabIndex = 1
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(70, 20)
        Me.mnuOptions.Text = "Options..."
        '
        'mnuCheckForUpdate
        '
        Me.mnuCheckForUpdate.Name = "mnuCheckForUpdate"
        Me.mnuCheckForUpdate.Size = New System.Drawing.Size(120, 20)
        Me.mnuCheckForUpdate.Text = "Check for Update..."
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(60, 20)
        Me.mnuAbout.Text = "About..."
        '
        'ProgramList
        '
        Me.ProgramList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colProgram, Me.colRunCount, Me.colLastRun})
        Me.ProgramList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgramList.FullRowSelect = True
        Me.ProgramList.HideSelection = False
        Me.ProgramList.Location = New System.Drawing.Point(0, 44)
        Me.ProgramList.MultiSelect = False
        Me.ProgramList.Name = "ProgramList"
        Me.ProgramList.Size = New System.Drawing.Size(584, 318)
        Me.ProgramList.TabIndex = 2
        Me.ProgramList.View = System.Windows.Forms.View.Details
        '
        'colProgram
        '
        Me.colProgram.Text = "Program"
        Me.colProgram.Width = 340
        '
        'colRunCount
        '
        Me.colRunCount.Text = "Run count"
        Me.colRunCount.Width = 80
        '
        'colLastRun
        '
        Me.colLastRun.Text = "Last run"
        Me.colLastRun.Width = 140
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 362)
        Me.Controls.Add(Me.ProgramList)
        Me.Controls.Add(Me.txtFind)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "Start Menu Frequent Programs"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents txtFind As System.Windows.Forms.TextBox
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCheckForUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgramList As System.Windows.Forms.ListView
    Friend WithEvents colProgram As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRunCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLastRun As System.Windows.Forms.ColumnHeader
End Class
