' Designer-generated half of a Windows Forms schedule window. It declares three context menus with
' their items and separators, four timers, a tooltip, a progress bar and an open-file dialog. It
' also holds private state for laying out time bars: date and time bounds, row height, scale
' factor, drag and restore rows, and three DataSets. Dispose tears down the designer component
' container before handing off to the base form.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for non-control components such as timers and the tooltip. Dispose releases it, so
    ''' anything added to it is freed with the form.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods in the other partial part attach to these menus and items through
    ''' Handles clauses. Reassigning one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents BarRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEditEvent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SdfToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEventCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEventCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEventDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NewAreaAdded As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEventNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEventPaste1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuStack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUnStack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListItemDblClk As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuMarker0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarkerRed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarkerYel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarkerGre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarkerWhi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMarkerBlu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewRes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers may touch controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer_EditEvent As System.Windows.Forms.Timer
    Friend WithEvents mnuEventPaste2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuEventCopyDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer_ChartRefresh As System.Windows.Forms.Timer
    Friend WithEvents mnuEventCopySimple As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListGroupMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEditGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddEventFromTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerMousemove As System.Windows.Forms.Timer
    Friend WithEvents mnuInsertAll As ToolStripMenuItem
    Friend WithEvents TimerResourceMenu As Timer
    Friend WithEvents ImportEventsFromFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents AddANewGroupToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents AddANewResourceToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripSeparator
    Friend WithEvents AddANewGroupToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddANewResourceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents ShowRelatedResourcesToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' These state fields start at the language defaults (0, False or Nothing) until other code
    ''' assigns them.
    ''' </summary>
    Private _pendingOffsetValue As Integer
    ''' <summary>
    ''' Start, end and span values are Long, while row and index fields below are Short. A Short
    ''' holds only -32768 to 32767, so larger values overflow when assigned.
    ''' </summary>
    Private _barDateStart As Long
    Private _endDate As Long
    Private _startTime As Long
    Private _endTime As Long
    Private _rowHeight As Integer
    Private _checkActiveEvents As Boolean
    Private _checkDuplicateEvents As Boolean
    Private _allowEdit As Boolean
    Private _barOffset As Integer
    Private _dayEndMinute As Integer
    Private _scaleFactor As Double
    Private _dragIndex As Short
    Private _dragRow As Short
    Private _isUpdating As Boolean
    Private _restoreRow As Short
    Private _endHour As Short
    Private _slotMinutes As Short
    Private _timeZoneOffset As Short
    Private _barSpanMinutes As Long
    Private _currentEventId As Long
    Private _isBarSelectionPending As Boolean
    ''' <summary>
    ''' These DataSets hold Nothing until assigned, so code reading them must check for Nothing or
    ''' run after they are filled.
    ''' </summary>
    Private _scheduleData As System.Data.DataSet
    Private _groupData As System.Data.DataSet
    Private _resourceData As System.Data.DataSet
    Private _isBusy As Boolean
    Private _hasPendingChanges As Boolean


    ''' <summary>
    ''' The debugger steps over this method instead of stopping inside it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and managed objects must not
        ' be touched. AndAlso skips the Dispose call when no container was ever created.
        If disposing AndAlso _components IsNot Nothing Then _components.Dispose()
        ' The base Form must run last, so that it still disposes child controls and the window
        ' handle after the components are freed.
        MyBase.Dispose(disposing)
    End Sub
End Class
