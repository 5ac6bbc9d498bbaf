Partial Class ResourcePickerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ResourcePickerForm))
        Me.OkButton = New System.Windows.Forms.Button
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.GroupTree = New System.Windows.Forms.TreeView
        Me.ResourceImages = New System.Windows.Forms.ImageList(Me.components)
        Me.SearchBox = New System.Windows.Forms.TextBox
        Me.SearchTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CancelBtn = New System.Windows.Forms.Button
        Me.TreeContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditTemplateItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CancelMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TreeContextMenu.SuspendLayout()
        Me.SuspendLayout()
        'OkButton
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(172, 330)
        Me.OkButton.Name = "cmdOK"
        Me.OkButton.Size = New System.Drawing.Size(72, 24)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "Done"
        'StatusLabel
        Me.StatusLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusLabel.Location = New System.Drawing.Point(8, 8)
        Me.StatusLabel.Name = "Label1"
        Me.StatusLabel.Size = New System.Drawing.Size(240, 32)
        Me.StatusLabel.TabIndex = 1
        Me.StatusLabel.Text = "Filter Resources"
        'GroupTree
        Me.GroupTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupTree.ImageIndex = 0
        Me.GroupTree.ImageList = Me.ResourceImages
        Me.GroupTree.Location = New System.Drawing.Point(12, 66)
        Me.GroupTree.Name = "TreeViewResource"
        Me.GroupTree.SelectedImageIndex = 0
        Me.GroupTree.Size = New System.Drawing.Size(232, 250)
        Me.GroupTree.TabIndex = 3
        'ResourceImages
        Me.ResourceImages.Images.AddStrip(New System.Drawing.Bitmap(16 * 3, 16))
        Me.ResourceImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ResourceImages.Images.SetKeyName(0, "")
        Me.ResourceImages.Images.SetKeyName(1, "")
        Me.ResourceImages.Images.SetKeyName(2, "")
        'SearchBox
        Me.SearchBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchBox.ForeColor = System.Drawing.Color.Gray
        Me.SearchBox.Location = New System.Drawing.Point(12, 40)
        Me.SearchBox.Name = "txtSearchRes1"
        Me.SearchBox.Size = New System.Drawing.Size(232, 20)
        Me.SearchBox.TabIndex = 2
        Me.SearchBox.Text = "Search..."
        'SearchTimer
        Me.SearchTimer.Interval = 1000
        'CancelBtn
        Me.CancelBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(12, 330)
        Me.CancelBtn.Name = "cmdCancel"
        Me.CancelBtn.Size = New System.Drawing.Size(72, 24)
        Me.CancelBtn.TabIndex = 4
        Me.CancelBtn.Text = "Cancel"
        'TreeContextMenu
        Me.TreeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditTemplateItem, Me.MenuSeparator, Me.CancelMenuItem})
        Me.TreeContextMenu.Name = "ContextMenuStrip1"
        Me.TreeContextMenu.Size = New System.Drawing.Size(194, 54)
        'EditTemplateItem
        Me.EditTemplateItem.Name = "EditTemplateEventToolStripMenuItem"
        Me.EditTemplateItem.Size = New System.Drawing.Size(193, 22)
        Me.EditTemplateItem.Text = "Edit Template Resource"
        'MenuSeparator
        Me.MenuSeparator.Name = "ToolStripMenuItem1"
        Me.MenuSeparator.Size = New System.Drawing.Size(190, 6)
        'CancelMenuItem
        Me.CancelMenuItem.Name = "CancelToolStripMenuItem"
        Me.CancelMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.CancelMenuItem.Text = "Cancel"
        'ResourcePickerForm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(256, 366)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.GroupTree)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.OkButton)
        Me.MinimumSize = New System.Drawing.Size(264, 400)
        Me.Name = "FilterResource"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filter Resources"
        Me.TreeContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupTree As System.Windows.Forms.TreeView
    Friend WithEvents SearchBox As System.Windows.Forms.TextBox
    Friend WithEvents SearchTimer As System.Windows.Forms.Timer
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents ResourceImages As System.Windows.Forms.ImageList
    Friend WithEvents TreeContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditTemplateItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
