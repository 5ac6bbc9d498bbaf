Partial Class ScheduleFilterForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents EventGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FilterGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SaveButton2 As System.Windows.Forms.Button
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton2 As System.Windows.Forms.Button
    Friend WithEvents ApplyButton3 As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Friend WithEvents FileChooser As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FilterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameTimer As System.Windows.Forms.Timer
    Friend WithEvents AutoSaveTimer As System.Windows.Forms.Timer
    Friend WithEvents ResourceTree As System.Windows.Forms.TreeView
    Friend WithEvents EventTree As System.Windows.Forms.TreeView
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents FilterButton As System.Windows.Forms.Button
    Friend WithEvents FilterMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableFilterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearFilterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TreeSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RenameItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ListContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropertiesItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents ToolbarSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FooterSeparator As System.Windows.Forms.ToolStripSeparator

    Public Property IsDirty As Boolean
        Get
            Return _isDirty
        End Get
        Set(value As Boolean)
            _isDirty = value
        End Set
    End Property
End Class
