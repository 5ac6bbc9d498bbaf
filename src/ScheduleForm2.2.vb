' Declares, as one part of a partial Windows Forms class, the context menus, menu items,
' separators, timer, split container, combo box and grid text columns that the form works with.
' Every field is Friend WithEvents, so methods of the class can attach to their events with
' Handles clauses, and assigning a new object to a field moves those handlers onto it. Each field
' starts as Nothing and must be assigned before any member is used, or a NullReferenceException
' follows.
Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These ToolStripMenuItem fields raise Click only once they are added to a strip's Items
    ''' collection and chosen by the user.
    ''' </summary>
    Friend WithEvents DeleteMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ContextMenuStrip shows only when set as a control's ContextMenuStrip or opened by calling
    ''' Show, so declaring it alone displays nothing.
    ''' </summary>
    Friend WithEvents FirstContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuSeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResultsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImportItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EighthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveDownItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthSeparator As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread and only while Enabled is True, so its
    ''' handlers may touch controls without Invoke but block the form while they run.
    ''' </summary>
    Friend WithEvents RefreshTimer3 As System.Windows.Forms.Timer
    ''' <summary>
    ''' A SplitContainer exposes its two halves as Panel1 and Panel2, and child controls go into
    ''' those panels rather than into the container itself.
    ''' </summary>
    Friend WithEvents BottomSplit As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' These columns belong to a grid only after they are added to its Columns collection, and each
    ''' one can be in only one grid at a time.
    ''' </summary>
    Friend WithEvents FirstTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecondTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CountColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SelectionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BlankMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EleventhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwelfthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FourthContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SeventhSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FifteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeventeenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EighteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SixthTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SeventhTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EighthTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NinthTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EleventhTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TwelfthTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
