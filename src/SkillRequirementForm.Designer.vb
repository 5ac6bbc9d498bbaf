<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SkillRequirementForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SkillRequirementForm))
        Me.ImageIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.TabControlMain = New System.Windows.Forms.TabControl()
        Me.TabPageMain = New System.Windows.Forms.TabPage()
        Me.GroupBoxSkills = New System.Windows.Forms.GroupBox()
        Me.TreeViewSkills = New System.Windows.Forms.TreeView()
        Me.ToolTipHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.ContextMenuSkills = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditSkillMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteSkillMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.CancelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControlMain.SuspendLayout()
        Me.TabPageMain.SuspendLayout()
        Me.GroupBoxSkills.SuspendLayout()
        Me.ContextMenuSkills.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageIcons
        '
        Me.ImageIcons.Images.AddStrip(New System.Drawing.Bitmap(16 * 17, 16))
        Me.ImageIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageIcons.Images.SetKeyName(0, "")
        Me.ImageIcons.Images.SetKeyName(1, "")
        Me.ImageIcons.Images.SetKeyName(2, "")
        Me.ImageIcons.Images.SetKeyName(3, "")
        Me.ImageIcons.Images.SetKeyName(4, "")
        Me.ImageIcons.Images.SetKeyName(5, "")
        Me.ImageIcons.Images.SetKeyName(6, "")
        Me.ImageIcons.Images.SetKeyName(7, "")
        Me.ImageIcons.Images.SetKeyName(8, "")
        Me.ImageIcons.Images.SetKeyName(9, "")
        Me.ImageIcons.Images.SetKeyName(10, "")
        Me.ImageIcons.Images.SetKeyName(11, "")
        Me.ImageIcons.Images.SetKeyName(12, "")
        Me.ImageIcons.Images.SetKeyName(13, "")
        Me.ImageIcons.Images.SetKeyName(14, "")
        Me.ImageIcons.Images.SetKeyName(15, "")
        Me.ImageIcons.Images.SetKeyName(16, "")
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(288, 391)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "Close"
        '
        'TabControlMain
        '
        Me.TabControlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlMain.Controls.Add(Me.TabPageMain)
        Me.TabControlMain.Location = New System.Drawing.Point(8, 8)
        Me.TabControlMain.Name = "TabControlMain"
        Me.TabControlMain.SelectedIndex = 0
        Me.TabControlMain.Size = New System.Drawing.Size(352, 374)
        Me.TabControlMain.TabIndex = 0
        '
        'TabPageMain
        '
        Me.TabPageMain.Controls.Add(Me.GroupBoxSkills)
        Me.TabPageMain.Location = New System.Drawing.Point(4, 22)
        Me.TabPageMain.Name = "TabPageMain"
        Me.TabPageMain.Size = New System.Drawing.Size(344, 348)
        Me.TabPageMain.TabIndex = 1
        Me.TabPageMain.Text = "General"
        Me.TabPageMain.UseVisualStyleBackColor = True
        '
        'GroupBoxSkills
        '
        Me.GroupBoxSkills.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxSkills.Controls.Add(Me.TreeViewSkills)
        Me.GroupBoxSkills.Location = New System.Drawing.Point(8, 8)
        Me.GroupBoxSkills.Name = "GroupBoxSkills"
        Me.GroupBoxSkills.Size = New System.Drawing.Size(326, 331)
        Me.GroupBoxSkills.TabIndex = 0
        Me.GroupBoxSkills.TabStop = False
        Me.GroupBoxSkills.Text = "Skills"
        '
        'TreeViewSkills
        '
        Me.TreeViewSkills.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeViewSkills.Location = New System.Drawing.Point(12, 19)
        Me.TreeViewSkills.Name = "TreeViewSkills"
        Me.TreeViewSkills.Size = New System.Drawing.Size(302, 300)
        Me.TreeViewSkills.TabIndex = 32
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Enabled = False
        Me.DeleteButton.Location = New System.Drawing.Point(8, 391)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(72, 24)
        Me.DeleteButton.TabIndex = 4
        Me.DeleteButton.Text = "Delete"
        Me.ToolTipHelp.SetToolTip(Me.DeleteButton, "Delete selected skill")
        '
        'ContextMenuSkills
        '
        Me.ContextMenuSkills.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditSkillMenuItem, Me.SeparatorOne, Me.DeleteSkillMenuItem, Me.SeparatorTwo, Me.CancelMenuItem})
        Me.ContextMenuSkills.Name = "ContextMenuSkills"
        Me.ContextMenuSkills.Size = New System.Drawing.Size(129, 82)
        '
        'EditSkillMenuItem
        '
        Me.EditSkillMenuItem.Name = "EditSkillMenuItem"
        Me.EditSkillMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.EditSkillMenuItem.Text = "Edit"
        '
        'SeparatorOne
        '
        Me.SeparatorOne.Name = "SeparatorOne"
        Me.SeparatorOne.Size = New System.Drawing.Size(125, 6)
        '
        'DeleteSkillMenuItem
        '
        Me.DeleteSkillMenuItem.Name = "DeleteSkillMenuItem"
        Me.DeleteSkillMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.DeleteSkillMenuItem.Text = "Delete"
        '
        'SeparatorTwo
        '
        Me.SeparatorTwo.Name = "SeparatorTwo"
        Me.SeparatorTwo.Size = New System.Drawing.Size(125, 6)
        '
        'CancelMenuItem
        '
        Me.CancelMenuItem.Name = "CancelMenuItem"
        Me.CancelMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.CancelMenuItem.Text = "Cancel"
        '
        'SkillRequirementForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(370, 424)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.TabControlMain)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(376, 456)
        Me.Name = "SkillRequirementForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Skills"
        Me.TabControlMain.ResumeLayout(False)
        Me.TabPageMain.ResumeLayout(False)
        Me.GroupBoxSkills.ResumeLayout(False)
        Me.ContextMenuSkills.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageIcons As System.Windows.Forms.ImageList
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents TabControlMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPageMain As System.Windows.Forms.TabPage
    Friend WithEvents ContextMenuSkills As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditSkillMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteSkillMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBoxSkills As System.Windows.Forms.GroupBox
    Friend WithEvents TreeViewSkills As System.Windows.Forms.TreeView
    Friend WithEvents ToolTipHelp As System.Windows.Forms.ToolTip
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
End Class
