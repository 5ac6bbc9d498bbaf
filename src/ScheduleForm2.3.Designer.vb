Partial Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents ActionGroup As System.Windows.Forms.GroupBox
    Friend WithEvents EntriesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents ButtonMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextEditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EndTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents StartTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ApplyButton3 As System.Windows.Forms.Button
    Friend WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Friend WithEvents AlarmTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AlarmPeriodComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AlarmFromComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MainTabPage As System.Windows.Forms.TabPage
    Friend WithEvents CategoryComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    Friend WithEvents IdTextBox As System.Windows.Forms.TextBox
End Class
