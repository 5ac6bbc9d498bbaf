<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScheduleFilterForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Private _isLoading As Boolean
    Private _hasShownSetup As Boolean
    Private _isDirty As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Me.EventGroupBox = New System.Windows.Forms.GroupBox
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.ExitButton = New System.Windows.Forms.Button
        Me.ResourceTree = New System.Windows.Forms.TreeView
        Me.FilterTextBox = New System.Windows.Forms.TextBox
        Me.FilterButton = New System.Windows.Forms.Button
        Me.EventTree = New System.Windows.Forms.TreeView
        Me.CountLabel = New System.Windows.Forms.Label
        Me.FilterGroupBox2 = New System.Windows.Forms.GroupBox
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.FilterLabel = New System.Windows.Forms.Label
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.SaveButton2 = New System.Windows.Forms.Button
        Me.ApplyButton2 = New System.Windows.Forms.Button
        Me.ApplyButton3 = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.FilterMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnableFilterMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearFilterMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ListContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.CopyItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PropertiesItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileChooser = New System.Windows.Forms.OpenFileDialog
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.NameTimer = New System.Windows.Forms.Timer(Me._components)
        Me.AutoSaveTimer = New System.Windows.Forms.Timer(Me._components)
        Me.EventGroupBox.SuspendLayout()
        Me.FilterGroupBox2.SuspendLayout()
        Me.FilterMenu.SuspendLayout()
        Me.ListContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'EventGroupBox
        '
        Me.EventGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EventGroupBox.Controls.Add(Me.NameTextBox)
        Me.EventGroupBox.Controls.Add(Me.ExitButton)
        Me.EventGroupBox.Controls.Add(Me.ResourceTree)
        Me.EventGroupBox.Controls.Add(Me.FilterTextBox)
        Me.EventGroupBox.Controls.Add(Me.FilterButton)
        Me.EventGroupBox.Controls.Add(Me.EventTree)
        Me.EventGroupBox.Controls.Add(Me.CountLabel)
        Me.EventGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.EventGroupBox.Name = "EventGroupBox"
        Me.EventGroupBox.Size = New System.Drawing.Size(644, 400)
        Me.EventGroupBox.TabIndex = 0
        Me.EventGroupBox.TabStop = False
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(8, 20)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(280, 20)
        Me.NameTextBox.TabIndex = 0
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(294, 18)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(28, 23)
        Me.ExitButton.TabIndex = 1
        '
        'ResourceTree
        '
        Me.ResourceTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ResourceTree.HideSelection = False
        Me.ResourceTree.Location = New System.Drawing.Point(8, 46)
        Me.ResourceTree.Name = "ResourceTree"
        Me.ResourceTree.Size = New System.Drawing.Size(314, 326)
        Me.ResourceTree.TabIndex = 2
        '
        'FilterTextBox
        '
        Me.FilterTextBox.Location = New System.Drawing.Point(330, 20)
        Me.FilterTextBox.Name = "FilterTextBox"
        Me.FilterTextBox.Size = New System.Drawing.Size(272, 20)
        Me.FilterTextBox.TabIndex = 3
        '
        'FilterButton
        '
        Me.FilterButton.Location = New System.Drawing.Point(608, 18)
        Me.FilterButton.Name = "FilterButton"
        Me.FilterButton.Size = New System.Drawing.Size(28, 23)
        Me.FilterButton.TabIndex = 4
        '
        'EventTree
        '
        Me.EventTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EventTree.HideSelection = False
        Me.EventTree.Location = New System.Drawing.Point(330, 46)
        Me.EventTree.Name = "EventTree"
        Me.EventTree.Size = New System.Drawing.Size(306, 326)
        Me.EventTree.TabIndex = 5
        '
        'CountLabel
        '
        Me.CountLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CountLabel.Location = New System.Drawing.Point(8, 376)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Size = New System.Drawing.Size(314, 18)
        Me.CountLabel.TabIndex = 6
        '
        'FilterGroupBox2
        '
        Me.FilterGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterGroupBox2.Controls.Add(Me.StatusLabel)
        Me.FilterGroupBox2.Controls.Add(Me.FilterLabel)
        Me.FilterGroupBox2.Controls.Add(Me.BrowseButton)
        Me.FilterGroupBox2.Controls.Add(Me.SaveButton2)
        Me.FilterGroupBox2.Controls.Add(Me.ApplyButton2)
        Me.FilterGroupBox2.Controls.Add(Me.ApplyButton3)
        Me.FilterGroupBox2.Controls.Add(Me.CancelButton)
        Me.FilterGroupBox2.Location = New System.Drawing.Point(8, 412)
        Me.FilterGroupBox2.Name = "FilterGroupBox2"
        Me.FilterGroupBox2.Size = New System.Drawing.Size(644, 100)
        Me.FilterGroupBox2.TabIndex = 1
        Me.FilterGroupBox2.TabStop = False
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(8, 18)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(628, 18)
        Me.StatusLabel.TabIndex = 0
        '
        'FilterLabel
        '
        Me.FilterLabel.Location = New System.Drawing.Point(8, 38)
        Me.FilterLabel.Name = "FilterLabel"
        Me.FilterLabel.Size = New System.Drawing.Size(628, 18)
        Me.FilterLabel.TabIndex = 1
        '
        'BrowseButton
        '
        Me.BrowseButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BrowseButton.Location = New System.Drawing.Point(8, 64)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(116, 26)
        Me.BrowseButton.TabIndex = 2
        '
        'SaveButton2
        '
        Me.SaveButton2.DialogResult = System.Windows.Forms.DialogResult.No
        Me.SaveButton2.Location = New System.Drawing.Point(132, 64)
        Me.SaveButton2.Name = "SaveButton2"
        Me.SaveButton2.Size = New System.Drawing.Size(116, 26)
        Me.SaveButton2.TabIndex = 3
        '
        'ApplyButton2
        '
        Me.ApplyButton2.Location = New System.Drawing.Point(256, 64)
        Me.ApplyButton2.Name = "ApplyButton2"
        Me.ApplyButton2.Size = New System.Drawing.Size(116, 26)
        Me.ApplyButton2.TabIndex = 4
        '
        'ApplyButton3
        '
        Me.ApplyButton3.Location = New System.Drawing.Point(380, 64)
        Me.ApplyButton3.Name = "ApplyButton3"
        Me.ApplyButton3.Size = New System.Drawing.Size(116, 26)
        Me.ApplyButton3.TabIndex = 5
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(520, 64)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(116, 26)
        Me.CancelButton.TabIndex = 6
        '
        'FilterMenu
        '
        Me.FilterMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.EnableFilterMenuItem, Me.ClearFilterMenuItem, Me.DeleteItem, Me.CloseMenuItem, Me.RenameItem})
        Me.FilterMenu.Name = "FilterMenu"
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = "FileMenuItem"
        '
        'EnableFilterMenuItem
        '
        Me.EnableFilterMenuItem.Name = "EnableFilterMenuItem"
        '
        'ClearFilterMenuItem
        '
        Me.ClearFilterMenuItem.Name = "ClearFilterMenuItem"
        '
        'DeleteItem
        '
        Me.DeleteItem.Name = "DeleteItem"
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Name = "CloseMenuItem"
        '
        'RenameItem
        '
        Me.RenameItem.Name = "RenameItem"
        '
        'ListContextMenu
        '
        Me.ListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyItem, Me.AboutMenuItem, Me.PropertiesItem})
        Me.ListContextMenu.Name = "ListContextMenu"
        '
        'CopyItem
        '
        Me.CopyItem.Name = "CopyItem"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "AboutMenuItem"
        '
        'PropertiesItem
        '
        Me.PropertiesItem.Name = "PropertiesItem"
        '
        'NameTimer
        '
        Me.NameTimer.Interval = 1000
        '
        'AutoSaveTimer
        '
        Me.AutoSaveTimer.Interval = 1000
        '
        'ScheduleFilterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(660, 520)
        Me.Controls.Add(Me.EventGroupBox)
        Me.Controls.Add(Me.FilterGroupBox2)
        Me.MinimizeBox = False
        Me.Name = "ScheduleFilterForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.EventGroupBox.ResumeLayout(False)
        Me.EventGroupBox.PerformLayout()
        Me.FilterGroupBox2.ResumeLayout(False)
        Me.FilterMenu.ResumeLayout(False)
        Me.ListContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
