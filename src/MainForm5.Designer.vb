<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm5
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Level0MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level1MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level2MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level3MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level4MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level5MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level6MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level7MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level8MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level9MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level10MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level11MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level13MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level14MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level15MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level16MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level17MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level18MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level19MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level20MenuItem As System.Windows.Forms.ToolStripMenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.ActionButton = New System.Windows.Forms.Button
        Me._progressBar = New System.Windows.Forms.ProgressBar
        Me._reportBrowser = New System.Windows.Forms.WebBrowser
        Me._pollTimer = New System.Windows.Forms.Timer(Me.components)
        Me._actionMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Level0MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level1MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level2MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level3MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level4MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level5MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level6MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level7MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level8MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level9MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level10MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level11MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level13MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level14MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level15MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level16MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level17MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level18MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level19MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Level20MenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me._actionMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusLabel.Location = New System.Drawing.Point(30, 4)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(400, 16)
        Me.StatusLabel.TabIndex = 1
        Me.StatusLabel.Text = ""
        '
        'ActionButton
        '
        Me.ActionButton.Location = New System.Drawing.Point(2, 2)
        Me.ActionButton.Name = "ActionButton"
        Me.ActionButton.Size = New System.Drawing.Size(24, 20)
        Me.ActionButton.TabIndex = 0
        Me.ActionButton.Text = ""
        '
        '_progressBar
        '
        Me._progressBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._progressBar.Location = New System.Drawing.Point(436, 4)
        Me._progressBar.Name = "_progressBar"
        Me._progressBar.Size = New System.Drawing.Size(160, 14)
        Me._progressBar.TabIndex = 2
        Me._progressBar.Visible = False
        '
        '_reportBrowser
        '
        Me._reportBrowser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._reportBrowser.Location = New System.Drawing.Point(0, 24)
        Me._reportBrowser.Name = "_reportBrowser"
        Me._reportBrowser.ScrollBarsEnabled = False
        Me._reportBrowser.Size = New System.Drawing.Size(600, 96)
        Me._reportBrowser.TabIndex = 3
        '
        '_pollTimer
        '
        Me._pollTimer.Interval = 500
        '
        '_actionMenu
        '
        Me._actionMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Level0MenuItem, Me.Level1MenuItem, Me.Level2MenuItem, Me.Level3MenuItem, Me.Level4MenuItem, Me.Level5MenuItem, Me.Level6MenuItem, Me.Level7MenuItem, Me.Level8MenuItem, Me.Level9MenuItem, Me.Level10MenuItem, Me.Level11MenuItem, Me.Level13MenuItem, Me.Level14MenuItem, Me.Level15MenuItem, Me.Level16MenuItem, Me.Level17MenuItem, Me.Level18MenuItem, Me.Level19MenuItem, Me.Level20MenuItem})
        Me._actionMenu.Name = "_actionMenu"
        '
        'Level0MenuItem
        '
        Me.Level0MenuItem.Name = "Level0MenuItem"
        Me.Level0MenuItem.Text = ""
        '
        'Level1MenuItem
        '
        Me.Level1MenuItem.Name = "Level1MenuItem"
        Me.Level1MenuItem.Text = ""
        '
        'Level2MenuItem
        '
        Me.Level2MenuItem.Name = "Level2MenuItem"
        Me.Level2MenuItem.Text = ""
        '
        'Level3MenuItem
        '
        Me.Level3MenuItem.Name = "Level3MenuItem"
        Me.Level3MenuItem.Text = ""
        '
        'Level4MenuItem
        '
        Me.Level4MenuItem.Name = "Level4MenuItem"
        Me.Level4MenuItem.Text = ""
        '
        'Level5MenuItem
        '
        Me.Level5MenuItem.Name = "Level5MenuItem"
        Me.Level5MenuItem.Text = ""
        '
        'Level6MenuItem
        '
        Me.Level6MenuItem.Name = "Level6MenuItem"
        Me.Level6MenuItem.Text = ""
        '
        'Level7MenuItem
        '
        Me.Level7MenuItem.Name = "Level7MenuItem"
        Me.Level7MenuItem.Text = ""
        '
        'Level8MenuItem
        '
        Me.Level8MenuItem.Name = "Level8MenuItem"
        Me.Level8MenuItem.Text = ""
        '
        'Level9MenuItem
        '
        Me.Level9MenuItem.Name = "Level9MenuItem"
        Me.Level9MenuItem.Text = ""
        '
        'Level10MenuItem
        '
        Me.Level10MenuItem.Name = "Level10MenuItem"
        Me.Level10MenuItem.Text = ""
        '
        'Level11MenuItem
        '
        Me.Level11MenuItem.Name = "Level11MenuItem"
        Me.Level11MenuItem.Text = ""
        '
        'Level13MenuItem
        '
        Me.Level13MenuItem.Name = "Level13MenuItem"
        Me.Level13MenuItem.Text = ""
        '
        'Level14MenuItem
        '
        Me.Level14MenuItem.Name = "Level14MenuItem"
        Me.Level14MenuItem.Text = ""
        '
        'Level15MenuItem
        '
        Me.Level15MenuItem.Name = "Level15MenuItem"
        Me.Level15MenuItem.Text = ""
        '
        'Level16MenuItem
        '
        Me.Level16MenuItem.Name = "Level16MenuItem"
        Me.Level16MenuItem.Text = ""
        '
        'Level17MenuItem
        '
        Me.Level17MenuItem.Name = "Level17MenuItem"
        Me.Level17MenuItem.Text = ""
        '
        'Level18MenuItem
        '
        Me.Level18MenuItem.Name = "Level18MenuItem"
        Me.Level18MenuItem.Text = ""
        '
        'Level19MenuItem
        '
        Me.Level19MenuItem.Name = "Level19MenuItem"
        Me.Level19MenuItem.Text = ""
        '
        'Level20MenuItem
        '
        Me.Level20MenuItem.Name = "Level20MenuItem"
        Me.Level20MenuItem.Text = ""
        '
        'MainForm5
        '
        Me.ClientSize = New System.Drawing.Size(600, 120)
        Me.Controls.Add(Me._reportBrowser)
        Me.Controls.Add(Me._progressBar)
        Me.Controls.Add(Me.ActionButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "MainForm5"
        Me._actionMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
