<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScheduleFilterForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents FilterGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ResultsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FilterOffButton As System.Windows.Forms.Button
    Friend WithEvents FilterOnButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents LoadButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents HintToolTip As ToolTip
    Friend WithEvents FirstSearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondSearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstSearchTimer As System.Windows.Forms.Timer
    Friend WithEvents SecondSearchTimer As System.Windows.Forms.Timer
    Friend WithEvents ResourceFilterTree As System.Windows.Forms.TreeView
    Friend WithEvents EventFilterTree As System.Windows.Forms.TreeView
    Friend WithEvents IconImageList As ImageList
    Friend WithEvents MainSplitContainer As SplitContainer
    Friend WithEvents ActionButton As Button
    Friend WithEvents ResourceCountLabel As Label
    Friend WithEvents MoreButton As Button
    Friend WithEvents ResourceContextMenu As ContextMenuStrip
    Friend WithEvents LastSearchMenuItem As ToolStripMenuItem
    Friend WithEvents FilterAndMenuItem As ToolStripMenuItem
    Friend WithEvents FilterMixMenuItem As ToolStripMenuItem
    Friend WithEvents FirstMenuSeparator As ToolStripSeparator
    Friend WithEvents CancelMenuItem As ToolStripMenuItem
    Friend WithEvents ClearSelectedMenuItem As ToolStripMenuItem
    Friend WithEvents SelectBySkillsMenuItem As ToolStripMenuItem
    Friend WithEvents ThirdMenuSeparator As ToolStripSeparator
    Friend WithEvents FourthMenuSeparator As ToolStripSeparator
    Friend WithEvents EventContextMenu As ContextMenuStrip
    Friend WithEvents ClearSelectedEventMenuItem As ToolStripMenuItem
    Friend WithEvents EventFirstSeparator As ToolStripSeparator
    Friend WithEvents SelectBySkillsEventMenuItem As ToolStripMenuItem
    Friend WithEvents CancelEventMenuItem As ToolStripMenuItem
    Friend WithEvents ApplyButton As Button
    Friend WithEvents SixthSeparator As ToolStripSeparator
    Friend WithEvents SeventhSeparator As ToolStripSeparator

    Private _isLoading As Boolean
    Private _hasShownSetup As Boolean
    Private _isDirty As Boolean

    Private _isDirtyValue As Boolean

    Public Property IsDirty As Boolean
        Get
            Return _isDirtyValue
        End Get
        Set(value As Boolean)
            _isDirtyValue = value
        End Set
    End Property

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
