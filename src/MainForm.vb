Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports System.Threading

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by every MainForm instance and used as its own lock object. Entries are weak, so the
    ''' list never keeps a registered object alive; dead entries are only removed inside
    ''' RegisterWeakReference.
    ''' </summary>
    Private Shared _weakReferences As New List(Of WeakReference)

    ''' <summary>
    ''' Marked so the debugger steps over this method instead of into it.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Shared Sub RegisterWeakReference(ByVal value As Object)
        ' Every read or write of the shared list must hold this lock, because registrations can
        ' come from more than one thread and List(Of T) is not thread-safe.
        SyncLock _weakReferences
            ' Dead entries are swept only when the list is full, just before the next Add would
            ' make it grow. This spreads the cleanup cost over many registrations instead of
            ' scanning on every call.
            If _weakReferences.Count = _weakReferences.Capacity Then
                Dim aliveCount As Integer = 0
                ' In-place compaction: live entries slide down to the front in their original
                ' order, and aliveCount is both the write index and the number of live entries so
                ' far.
                For index As Integer = 0 To _weakReferences.Count - 1
                    Dim reference As WeakReference = _weakReferences(index)
                    If reference.IsAlive Then
                        ' Skips the self-assignment while no dead entry has been seen yet.
                        If Not index = aliveCount Then
                            _weakReferences(aliveCount) = _weakReferences(index)
                        End If
                        aliveCount = aliveCount + 1
                    End If
                Next
                ' Drops the dead tail left after compaction. For example, Count 8 with 3 live
                ' entries gives RemoveRange(3, 5), leaving Count 3.
                _weakReferences.RemoveRange(aliveCount, _weakReferences.Count - aliveCount)
                ' Shrinks capacity to the live count, so the Add below makes the list grow again.
                ' The next sweep then happens only once that new capacity fills up. With an empty
                ' list, Count and Capacity are both 0, so the sweep runs as a no-op before the
                ' first Add.
                _weakReferences.Capacity = _weakReferences.Count
            End If
            ' A new WeakReference is added on every call. Registering the same object twice gives
            ' two entries.
            _weakReferences.Add(New WeakReference(value))
        End SyncLock
    End Sub


    Private _isBusy As Boolean
    Private _scrollStep As Integer
    Private _dragOffset As Integer
    Private _isDirty As Boolean
    Private _isLoaded As Boolean
    Private _hasRunStartupCheck As Boolean
    Private _isPrinting As Boolean
    Private _scheduleView As SplashForm
    Private _calendarView As ScheduleForm4
    Private _eventListView As EventListView
    Private _modeSettings As MainForm6
    Private _calendarView2 As CalendarForm
    Private _filterState As MainForm5
    Private _scheduleController As ScheduleForm3

    Private _isUpdatingMenus As Boolean
    Private _isFullScreen As Boolean
    Private _isDraggingEvent As Boolean
    Private _isSearching As Boolean
    Private _currentUser As String
    Private _currentFilePath As String

    ''' <summary>
    ''' The form mixes the older MenuItem and ToolBarButton controls with ToolStrip status labels.
    ''' The two families raise clicks through different events and signatures.
    ''' </summary>
    Friend WithEvents ToolStripSnapLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Separator5Button As System.Windows.Forms.ToolBarButton
    Friend WithEvents DataUndoMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ReportsButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents PrintButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents ModeMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Zoom7MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents Zoom14MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoom31 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewEmails As System.Windows.Forms.MenuItem
    Friend WithEvents ToolStripClock As System.Windows.Forms.ToolStripStatusLabel
    Private _dayOffset As Short
    Private _columnWidth As Integer
    Private _rowHeight As Integer
    Private _dayCount As Integer
    Private _hourStart As Integer
    Private _hourEnd As Integer
    Private _selectedRow As Integer
    Private _selectedColumn As Integer
    Private _visibleRows As Integer
    Private _selectedIndex As Integer
    Private _scrollPosition As Integer
    Private _zoomLevel As Integer
    Friend WithEvents mnuRejIt As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHTMLOutput As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportEvents As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem47 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportALL As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMergeEvents As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolStripRemote As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MnuView1 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuView3 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuView2 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuView4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportCustom As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuArchiveOut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuArchiveIn As System.Windows.Forms.MenuItem
    Friend WithEvents ToolStripReg As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MnuView5 As System.Windows.Forms.MenuItem
    Private _isStartupDone As Boolean

    Friend WithEvents mnuChartShow As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents bChart As System.Windows.Forms.ToolBarButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents bRightPane As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuShowQuickList As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private _lastMode As Integer
    Private _dpi As Single
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can update controls
    ''' directly but blocks the UI while it runs.
    ''' </summary>
    Friend WithEvents TimerStartup As System.Windows.Forms.Timer
    Private _startupTicks As Integer
    Private _clockTicks As Integer
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWebServer As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditGroup As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditResource As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditUser As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGroupTop As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResourcesTop As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUsersTop As System.Windows.Forms.MenuItem
    Friend WithEvents MnuView6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoom90 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoom180 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoom360 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuActivityLog As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseTabToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Private _activeTabId As Integer
End Class

Partial Class MainForm

#Region " Windows Form Designer generated code "
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFileTop As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ToolBarButton raises no Click event of its own. Button presses arrive through this toolbar's
    ''' ButtonClick event, and the handler must tell buttons apart by the argument's Button.
    ''' </summary>
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents NewProjectx As System.Windows.Forms.ToolBarButton
    Friend WithEvents OpenProjectx As System.Windows.Forms.ToolBarButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents mnuHelpTop As System.Windows.Forms.MenuItem
    Friend WithEvents Sep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbFilter As System.Windows.Forms.ToolBarButton
    Friend WithEvents sep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuLogin As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Five fixed menu items hold the recently opened files, so that list can show at most five
    ''' entries.
    ''' </summary>
    Friend WithEvents LastUsed5 As System.Windows.Forms.MenuItem
    Friend WithEvents LastUsed4 As System.Windows.Forms.MenuItem
    Friend WithEvents LastUsed1 As System.Windows.Forms.MenuItem
    Friend WithEvents LastUsed2 As System.Windows.Forms.MenuItem
    Friend WithEvents LastUsed3 As System.Windows.Forms.MenuItem
    Friend WithEvents sep4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuViewMain As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolbar As System.Windows.Forms.MenuItem
    Friend WithEvents mnuData As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCheckUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWebsite As System.Windows.Forms.MenuItem
    Friend WithEvents mnuForum As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGroups As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackup As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRestore As System.Windows.Forms.MenuItem
    Friend WithEvents ToolbarIcons As System.Windows.Forms.ImageList
    Friend WithEvents TabImages As System.Windows.Forms.ImageList
    Friend WithEvents mnuSearch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportEvents As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResources As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSkills As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents Undo As System.Windows.Forms.ToolBarButton
    Friend WithEvents Filter As System.Windows.Forms.ToolBarButton
    Friend WithEvents Stack As System.Windows.Forms.ToolBarButton
    Friend WithEvents ZoomIn As System.Windows.Forms.ToolBarButton
    Friend WithEvents ZoomOut As System.Windows.Forms.ToolBarButton
    Friend WithEvents MoveLeft As System.Windows.Forms.ToolBarButton
    Friend WithEvents MoveRight As System.Windows.Forms.ToolBarButton
    Friend WithEvents PrintReport As System.Windows.Forms.ToolBarButton
    Friend WithEvents NewEvent As System.Windows.Forms.ToolBarButton
    Friend WithEvents Search As System.Windows.Forms.ToolBarButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Also a Windows Forms timer, so its Tick handler runs on the UI thread as well.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mnuFilter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUsers As System.Windows.Forms.MenuItem
    Friend WithEvents ToolStripUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LogoutMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReport As System.Windows.Forms.MenuItem
    Friend WithEvents DateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents mnuZoomIn As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoomOut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoveLeft As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoveRight As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpecialDays As System.Windows.Forms.MenuItem

#End Region

End Class
