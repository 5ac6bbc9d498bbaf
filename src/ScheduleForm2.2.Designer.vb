Partial Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents TreeMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents SettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MarkActiveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearMarkMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend WithEvents LogoBox As System.Windows.Forms.PictureBox
    Friend WithEvents ReloadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkFinalMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RefreshTimer2 As System.Windows.Forms.Timer
    Friend WithEvents ClearMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FilterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents ItemContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
