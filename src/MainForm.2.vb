' Declares the main form's menu, toolbar, tray and context-menu members, and sets up its starting
' state. The constructor assigns field defaults and creates helper objects first, then builds the
' controls with InitializeComponent and sets their texts with ApplyControlTexts. Dispose releases
' the form's component container before handing off to the base form.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Data.Common

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because these fields are declared WithEvents, Handles clauses elsewhere in the class attach
    ''' to whatever object each field currently holds. Assigning a new object to a field moves those
    ''' handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents SaveMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents OpenMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents RecentFilesMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents PrintMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintMenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents ExitMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents UndoMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents RedoMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents CutMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents CopyMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents PasteMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents DeleteMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents SelectAllMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents FindMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ReplaceMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents GoToMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents AboutMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents SettingsMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ZoomMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolbarMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents TabContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TrayOpenItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrayExitItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TraySeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TrayShowItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainToolbarButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents TimeZoneButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ReportMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents PreviewMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ExportReportMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ToolbarAboutMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ToolbarExitMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ToolbarSearchMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ToolbarFilterMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ToolbarRefreshMenuItem As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' All fields and helper objects are set before InitializeComponent runs. Any handler raised
    ''' while the controls are being built therefore sees these values rather than the type
    ''' defaults.
    ''' </summary>
    Public Sub New()
        _scrollStep = 0
        _dragOffset = 0
        _isDirty = False
        _scheduleView = New SplashForm()
        _calendarView = New ScheduleForm4()
        _eventListView = New EventListView()
        _modeSettings = New MainForm6()
        _calendarView2 = New CalendarForm()
        _filterState = New MainForm5()
        _scheduleController = New ScheduleForm3()
        _currentUser = ""
        _currentFilePath = ""
        _dayOffset = 14
        _columnWidth = -1
        _rowHeight = -1
        _dayCount = -1
        _hourStart = 12
        _hourEnd = -1
        _selectedRow = -1
        _selectedColumn = 8
        _visibleRows = 3
        _scrollPosition = -1
        _zoomLevel = -1
        ' 96 is the standard Windows logical DPI at 100% scaling.
        _dpi = 96.0F
        _startupTicks = 2
        InitializeComponent()
        ApplyControlTexts()
    End Sub

    ''' <summary>
    ''' The components are released only when disposing is True, which is the explicit Dispose path.
    ''' On the finalizer path they are skipped because they may already have been finalized. The
    ''' null check covers a form whose container was never created.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the underlying form releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
