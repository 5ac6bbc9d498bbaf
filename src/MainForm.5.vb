Option Explicit On 
Imports System.ComponentModel 
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient 
Imports System.DirectoryServices
Imports System.Net.Mail 
Imports System.Threading 
Imports System.Math 


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.   
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me._components)
        Me.HelpMenuItem3 = New System.Windows.Forms.MenuItem
        Me.AboutMenuItem4 = New System.Windows.Forms.MenuItem
        Me.OptionsMenuItem2 = New System.Windows.Forms.MenuItem
        Me.EditMenuItem = New System.Windows.Forms.MenuItem
        Me.ExitMenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItemEleven = New System.Windows.Forms.MenuItem
        Me.ViewMenuItem3 = New System.Windows.Forms.MenuItem
        Me.PasteMenuItem2 = New System.Windows.Forms.MenuItem
        Me.CutMenuItem3 = New System.Windows.Forms.MenuItem
        Me.RecentFile3MenuItem = New System.Windows.Forms.MenuItem
        Me.CopyMenuItem3 = New System.Windows.Forms.MenuItem
        Me.RecentFile5MenuItem = New System.Windows.Forms.MenuItem
        Me.ToolsMenuItem2 = New System.Windows.Forms.MenuItem
        Me.DatabaseMenuItem = New System.Windows.Forms.MenuItem
        Me.StatusBarMenuItem = New System.Windows.Forms.MenuItem
        Me.AboutMenuItem3 = New System.Windows.Forms.MenuItem
        Me.PrintMenuItem4 = New System.Windows.Forms.MenuItem
        Me.ModeIdleMenuItem = New System.Windows.Forms.MenuItem
        Me.ExitMenuItem2 = New System.Windows.Forms.MenuItem
        Me.ModePauseMenuItem = New System.Windows.Forms.MenuItem
        Me.CutMenuItem = New System.Windows.Forms.MenuItem
        Me.ModeScanMenuItem = New System.Windows.Forms.MenuItem
        Me.ModeStopMenuItem = New System.Windows.Forms.MenuItem
        Me.PasteMenuItem = New System.Windows.Forms.MenuItem
        Me.MenuItemFifteen = New System.Windows.Forms.MenuItem
        Me.MenuItemSixteen = New System.Windows.Forms.MenuItem
        Me.ModeMenuItem = New System.Windows.Forms.MenuItem
        Me.Zoom7MenuItem = New System.Windows.Forms.MenuItem
        Me.Zoom14MenuItem = New System.Windows.Forms.MenuItem
        Me.CopyMenuItem2 = New System.Windows.Forms.MenuItem
        Me.NewMenuItem = New System.Windows.Forms.MenuItem
        Me.UndoMenuItem = New System.Windows.Forms.MenuItem
        Me.RedoMenuItem = New System.Windows.Forms.MenuItem
        Me.CutMenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemSeventeen = New System.Windows.Forms.MenuItem
        Me.MenuItemEighteen = New System.Windows.Forms.MenuItem
        Me.ReportMenuItem = New System.Windows.Forms.MenuItem
        Me.PreviewMenuItem = New System.Windows.Forms.MenuItem
        Me.ExportReportMenuItem = New System.Windows.Forms.MenuItem
        Me.WindowMenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemThree = New System.Windows.Forms.MenuItem
        Me.MenuItemNine = New System.Windows.Forms.MenuItem
        Me.ViewMenuItem = New System.Windows.Forms.MenuItem
        Me.ToolsMenuItem = New System.Windows.Forms.MenuItem
        Me.RedoMenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItemFive = New System.Windows.Forms.MenuItem
        Me.EnableAllMenuItem = New System.Windows.Forms.MenuItem
        Me.FormatMenuItem = New System.Windows.Forms.MenuItem
        Me.StyleMenuItem = New System.Windows.Forms.MenuItem
        Me.DataUndoMenuItem = New System.Windows.Forms.MenuItem
        Me.ThemeMenuItem = New System.Windows.Forms.MenuItem
        Me.RecentFilesMenuItem = New System.Windows.Forms.MenuItem
        Me.LanguageMenuItem2 = New System.Windows.Forms.MenuItem
        Me.OptionsMenuItem = New System.Windows.Forms.MenuItem
        Me.PrintMenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemSix = New System.Windows.Forms.MenuItem
        Me.SaveMenuItem = New System.Windows.Forms.MenuItem
        Me.PrintMenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItemTen = New System.Windows.Forms.MenuItem
        Me.OpenMenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemSeven = New System.Windows.Forms.MenuItem
        Me.MenuItemNineteen = New System.Windows.Forms.MenuItem
        Me.HelpIndexMenuItem = New System.Windows.Forms.MenuItem
        Me.UpdateMenuItem = New System.Windows.Forms.MenuItem
        Me.SettingsMenuItem2 = New System.Windows.Forms.MenuItem
        Me.SelectAllMenuItem2 = New System.Windows.Forms.MenuItem
        Me.AboutMenuItem = New System.Windows.Forms.MenuItem
        Me.ToolbarMenuItem = New System.Windows.Forms.MenuItem
        Me.DeleteMenuItem = New System.Windows.Forms.MenuItem
        Me.ZoomMenuItem = New System.Windows.Forms.MenuItem
        Me.DocumentMenuItem = New System.Windows.Forms.MenuItem
        Me.AboutDialogMenuItem = New System.Windows.Forms.MenuItem
        Me.ToolbarRefreshMenuItem = New System.Windows.Forms.MenuItem
        Me.ToolbarExitMenuItem = New System.Windows.Forms.MenuItem
        Me.ToolbarSearchMenuItem = New System.Windows.Forms.MenuItem
        Me.MenuItemFour = New System.Windows.Forms.MenuItem
        Me.DeleteMenuItem2 = New System.Windows.Forms.MenuItem
        Me.AboutMenuItem2 = New System.Windows.Forms.MenuItem
        Me.ToolbarFilterMenuItem = New System.Windows.Forms.MenuItem
        Me.GoToMenuItem = New System.Windows.Forms.MenuItem
        Me.HelpMenuItem = New System.Windows.Forms.MenuItem
        Me.CopyMenuItem = New System.Windows.Forms.MenuItem
        Me.SettingsMenuItem = New System.Windows.Forms.MenuItem
        Me.EighthToolBarButton = New System.Windows.Forms.MenuItem
        Me.SelectAllMenuItem = New System.Windows.Forms.MenuItem
        Me.FindMenuItem = New System.Windows.Forms.MenuItem
        Me.ReplaceMenuItem = New System.Windows.Forms.MenuItem
        Me.SeventhToolBarButton = New System.Windows.Forms.MenuItem
        Me.MenuItemOne = New System.Windows.Forms.MenuItem
        Me.MenuItemTwo = New System.Windows.Forms.MenuItem
        Me.FindMenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItemFourteen = New System.Windows.Forms.MenuItem
        Me.WindowMenuItem = New System.Windows.Forms.MenuItem
        Me.OpenMenuItem = New System.Windows.Forms.MenuItem
        Me.LanguageMenuItem = New System.Windows.Forms.MenuItem
        Me.ExitMenuItem = New System.Windows.Forms.MenuItem
        Me.HelpMenuItem2 = New System.Windows.Forms.MenuItem
        Me.ToolbarAboutMenuItem = New System.Windows.Forms.MenuItem
        Me.MenuItemThirteen = New System.Windows.Forms.MenuItem
        Me.FindMenuItem2 = New System.Windows.Forms.MenuItem
        Me.ReplaceMenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemTwelve = New System.Windows.Forms.MenuItem
        Me.FileMenuItem = New System.Windows.Forms.MenuItem
        Me.NewMenuItem2 = New System.Windows.Forms.MenuItem
        Me.FontMenuItem = New System.Windows.Forms.MenuItem
        Me.ColorMenuItem = New System.Windows.Forms.MenuItem
        Me.CloseMenuItem = New System.Windows.Forms.MenuItem
        Me.ExportMenuItem = New System.Windows.Forms.MenuItem
        Me.SaveMenuItem2 = New System.Windows.Forms.MenuItem
        Me.OpenMenuItem3 = New System.Windows.Forms.MenuItem
        Me.ViewMenuItem2 = New System.Windows.Forms.MenuItem
        Me.SearchMenuItem = New System.Windows.Forms.MenuItem
        Me.MainToolBar = New System.Windows.Forms.ToolBar
        Me.MainToolbarButton = New System.Windows.Forms.ToolBarButton
        Me.CopyButton = New System.Windows.Forms.ToolBarButton
        Me.AuxToolButton = New System.Windows.Forms.ToolBarButton
        Me.ThirdToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.FilterButton = New System.Windows.Forms.ToolBarButton
        Me.ExtraToolButton = New System.Windows.Forms.ToolBarButton
        Me.Separator5Button = New System.Windows.Forms.ToolBarButton
        Me.PrintButton2 = New System.Windows.Forms.ToolBarButton
        Me.ExportButton = New System.Windows.Forms.ToolBarButton
        Me.SixthToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.DeleteButton = New System.Windows.Forms.ToolBarButton
        Me.SaveButton = New System.Windows.Forms.ToolBarButton
        Me.FifthToolBarButton = New System.Windows.Forms.ToolBarButton
        Me.HelpButton = New System.Windows.Forms.ToolBarButton
        Me.NewToolButton = New System.Windows.Forms.ToolBarButton
        Me.DetailsButton = New System.Windows.Forms.ToolBarButton
        Me.EditButton = New System.Windows.Forms.ToolBarButton
        Me.PrintButton = New System.Windows.Forms.ToolBarButton
        Me.ImageListOne = New System.Windows.Forms.ImageList(Me._components)
        Me.ContentPanel = New System.Windows.Forms.Panel
        Me.DatePicker = New System.Windows.Forms.DateTimePicker
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.ImageListTwo = New System.Windows.Forms.ImageList(Me._components)
        Me.FileChooser = New System.Windows.Forms.OpenFileDialog
        Me.ExportDialog = New System.Windows.Forms.SaveFileDialog
        Me.StatusBar = New System.Windows.Forms.StatusStrip
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ClockLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TimeZoneButton = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripSnapLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusLabelTwo = New System.Windows.Forms.ToolStripStatusLabel
        Me.ProgressLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripMenuItemOne = New System.Windows.Forms.ToolStripMenuItem
        Me.PollTimer = New System.Windows.Forms.Timer(Me._components)
        Me.PrintMenuItem = New System.Windows.Forms.MenuItem
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer
        Me.ContentSplitContainer = New System.Windows.Forms.SplitContainer
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.TabContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TrayOpenItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TrayExitItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TraySeparator = New System.Windows.Forms.ToolStripSeparator
        Me.TrayShowItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentPanel.SuspendLayout()
        Me.StatusBar.SuspendLayout()
        Me.MainSplitContainer.SuspendLayout()
        Me.ContentSplitContainer.Panel1.SuspendLayout()
        Me.ContentSplitContainer.SuspendLayout()
        Me.TabContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.HelpMenuItem3, Me.PrintMenuItem4, Me.EnableAllMenuItem, Me.FindMenuItem3, Me.FileMenuItem})
        '
        'HelpMenuItem3
        '
        Me.HelpMenuItem3.Index = 0
        Me.HelpMenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.AboutMenuItem4, Me.OptionsMenuItem2, Me.EditMenuItem, Me.ExitMenuItem3, Me.MenuItemEleven, Me.ViewMenuItem3, Me.PasteMenuItem2, Me.CutMenuItem3, Me.RecentFile3MenuItem, Me.CopyMenuItem3, Me.RecentFile5MenuItem, Me.ToolsMenuItem2, Me.DatabaseMenuItem, Me.StatusBarMenuItem, Me.AboutMenuItem3})
        Me.HelpMenuItem3.Text = ""
        '
        'AboutMenuItem4
        '
        Me.AboutMenuItem4.Index = 0
        Me.AboutMenuItem4.Text = ""
        '
        'OptionsMenuItem2
        '
        Me.OptionsMenuItem2.Index = 1
        Me.OptionsMenuItem2.Text = ""
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Index = 2
        Me.EditMenuItem.Text = ""
        '
        'ExitMenuItem3
        '
        Me.ExitMenuItem3.Index = 3
        Me.ExitMenuItem3.Text = ""
        '
        'MenuItemEleven
        '
        Me.MenuItemEleven.Index = 4
        Me.MenuItemEleven.Text = ""
        '
        'ViewMenuItem3
        '
        Me.ViewMenuItem3.Index = 5
        Me.ViewMenuItem3.Text = ""
        '
        'PasteMenuItem2
        '
        Me.PasteMenuItem2.Index = 6
        Me.PasteMenuItem2.Text = ""
        '
        'CutMenuItem3
        '
        Me.CutMenuItem3.Index = 7
        Me.CutMenuItem3.Text = ""
        '
        'RecentFile3MenuItem
        '
        Me.RecentFile3MenuItem.Index = 8
        Me.RecentFile3MenuItem.Text = ""
        '
        'CopyMenuItem3
        '
        Me.CopyMenuItem3.Index = 9
        Me.CopyMenuItem3.Text = ""
        '
        'RecentFile5MenuItem
        '
        Me.RecentFile5MenuItem.Index = 10
        Me.RecentFile5MenuItem.Text = ""
        '
        'ToolsMenuItem2
        '
        Me.ToolsMenuItem2.Index = 11
        Me.ToolsMenuItem2.Text = ""
        '
        'DatabaseMenuItem
        '
        Me.DatabaseMenuItem.Index = 12
        Me.DatabaseMenuItem.Text = ""
        '
        'StatusBarMenuItem
        '
        Me.StatusBarMenuItem.Index = 13
        Me.StatusBarMenuItem.Text = ""
        '
        'AboutMenuItem3
        '
        Me.AboutMenuItem3.Index = 14
        Me.AboutMenuItem3.Text = ""
        '
        'PrintMenuItem4
        '
        Me.PrintMenuItem4.Index = 1
        Me.PrintMenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ModeIdleMenuItem, Me.ExitMenuItem2, Me.ModePauseMenuItem, Me.CutMenuItem, Me.ModeScanMenuItem, Me.ModeStopMenuItem, Me.PasteMenuItem, Me.MenuItemFifteen, Me.MenuItemSixteen, Me.ModeMenuItem, Me.MenuItemSeventeen, Me.MenuItemEighteen, Me.ReportMenuItem, Me.PreviewMenuItem, Me.ExportReportMenuItem, Me.WindowMenuItem2, Me.MenuItemThree, Me.MenuItemNine, Me.ViewMenuItem, Me.ToolsMenuItem, Me.RedoMenuItem2, Me.MenuItem10, Me.MenuItemFive})
        Me.PrintMenuItem4.Text = ""
        '
        'ModeIdleMenuItem
        '
        Me.ModeIdleMenuItem.Index = 0
        Me.ModeIdleMenuItem.Text = ""
        '
        'ExitMenuItem2
        '
        Me.ExitMenuItem2.Index = 1
        Me.ExitMenuItem2.Text = ""
        '
        'ModePauseMenuItem
        '
        Me.ModePauseMenuItem.Index = 2
        Me.ModePauseMenuItem.Text = ""
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Index = 3
        Me.CutMenuItem.Text = ""
        '
        'ModeScanMenuItem
        '
        Me.ModeScanMenuItem.Index = 4
        Me.ModeScanMenuItem.Text = ""
        '
        'ModeStopMenuItem
        '
        Me.ModeStopMenuItem.Index = 5
        Me.ModeStopMenuItem.Text = ""
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Index = 6
        Me.PasteMenuItem.Text = ""
        '
        'MenuItemFifteen
        '
        Me.MenuItemFifteen.Index = 7
        Me.MenuItemFifteen.Shortcut = System.Windows.Forms.Shortcut.AltDownArrow
        Me.MenuItemFifteen.Text = ""
        '
        'MenuItemSixteen
        '
        Me.MenuItemSixteen.Index = 8
        Me.MenuItemSixteen.Shortcut = System.Windows.Forms.Shortcut.AltUpArrow
        Me.MenuItemSixteen.Text = ""
        '
        'ModeMenuItem
        '
        Me.ModeMenuItem.Index = 9
        Me.ModeMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Zoom7MenuItem, Me.Zoom14MenuItem, Me.CopyMenuItem2, Me.NewMenuItem, Me.UndoMenuItem, Me.RedoMenuItem, Me.CutMenuItem2})
        Me.ModeMenuItem.Text = ""
        '
        'Zoom7MenuItem
        '
        Me.Zoom7MenuItem.Index = 0
        Me.Zoom7MenuItem.Text = ""
        '
        'Zoom14MenuItem
        '
        Me.Zoom14MenuItem.Index = 1
        Me.Zoom14MenuItem.Text = ""
        '
        'CopyMenuItem2
        '
        Me.CopyMenuItem2.Index = 2
        Me.CopyMenuItem2.Text = ""
        '
        'NewMenuItem
        '
        Me.NewMenuItem.Index = 3
        Me.NewMenuItem.Text = ""
        '
        'UndoMenuItem
        '
        Me.UndoMenuItem.Index = 4
        Me.UndoMenuItem.Text = ""
        '
        'RedoMenuItem
        '
        Me.RedoMenuItem.Index = 5
        Me.RedoMenuItem.Text = ""
        '
        'CutMenuItem2
        '
        Me.CutMenuItem2.Index = 6
        Me.CutMenuItem2.Text = ""
        '
        'MenuItemSeventeen
        '
        Me.MenuItemSeventeen.Index = 10
        Me.MenuItemSeventeen.Shortcut = System.Windows.Forms.Shortcut.AltLeftArrow
        Me.MenuItemSeventeen.Text = ""
        '
        'MenuItemEighteen
        '
        Me.MenuItemEighteen.Index = 11
        Me.MenuItemEighteen.Shortcut = System.Windows.Forms.Shortcut.AltRightArrow
        Me.MenuItemEighteen.Text = ""
        '
        'ReportMenuItem
        '
        Me.ReportMenuItem.Index = 12
        Me.ReportMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.ReportMenuItem.Text = ""
        '
        'PreviewMenuItem
        '
        Me.PreviewMenuItem.Index = 13
        Me.PreviewMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.PreviewMenuItem.Text = ""
        '
        'ExportReportMenuItem
        '
        Me.ExportReportMenuItem.Index = 14
        Me.ExportReportMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        Me.ExportReportMenuItem.Text = ""
        '
        'WindowMenuItem2
        '
        Me.WindowMenuItem2.Index = 15
        Me.WindowMenuItem2.Text = ""
        '
        'MenuItemThree
        '
        Me.MenuItemThree.Index = 16
        Me.MenuItemThree.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuItemThree.Text = ""
        '
        'MenuItemNine
        '
        Me.MenuItemNine.Index = 17
        Me.MenuItemNine.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.MenuItemNine.Text = ""
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Index = 18
        Me.ViewMenuItem.Text = ""
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.Index = 19
        Me.ToolsMenuItem.Text = ""
        '
        'RedoMenuItem2
        '
        Me.RedoMenuItem2.Index = 20
        Me.RedoMenuItem2.Text = ""
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 21
        Me.MenuItem10.Text = ""
        '
        'MenuItemFive
        '
        Me.MenuItemFive.Index = 22
        Me.MenuItemFive.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.MenuItemFive.Text = ""
        '
        'EnableAllMenuItem
        '
        Me.EnableAllMenuItem.Index = 2
        Me.EnableAllMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FormatMenuItem, Me.StyleMenuItem, Me.DataUndoMenuItem, Me.ThemeMenuItem, Me.RecentFilesMenuItem, Me.PrintMenuItem2, Me.PrintMenuItem3, Me.MenuItemSeven, Me.MenuItemNineteen, Me.HelpIndexMenuItem, Me.UpdateMenuItem, Me.AboutDialogMenuItem, Me.EighthToolBarButton, Me.SelectAllMenuItem, Me.SeventhToolBarButton})
        Me.EnableAllMenuItem.Text = ""
        '
        'FormatMenuItem
        '
        Me.FormatMenuItem.Index = 0
        Me.FormatMenuItem.Text = ""
        '
        'StyleMenuItem
        '
        Me.StyleMenuItem.Index = 1
        Me.StyleMenuItem.Text = ""
        '
        'DataUndoMenuItem
        '
        Me.DataUndoMenuItem.Index = 2
        Me.DataUndoMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.DataUndoMenuItem.Text = ""
        '
        'ThemeMenuItem
        '
        Me.ThemeMenuItem.Index = 3
        Me.ThemeMenuItem.Text = ""
        '
        'RecentFilesMenuItem
        '
        Me.RecentFilesMenuItem.Index = 4
        Me.RecentFilesMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.LanguageMenuItem2, Me.OptionsMenuItem})
        Me.RecentFilesMenuItem.Text = ""
        '
        'LanguageMenuItem2
        '
        Me.LanguageMenuItem2.Index = 0
        Me.LanguageMenuItem2.Text = ""
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.Index = 1
        Me.OptionsMenuItem.Text = ""
        '
        'PrintMenuItem2
        '
        Me.PrintMenuItem2.Index = 5
        Me.PrintMenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSix, Me.SaveMenuItem})
        Me.PrintMenuItem2.Text = ""
        '
        'MenuItemSix
        '
        Me.MenuItemSix.Index = 0
        Me.MenuItemSix.Text = ""
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Index = 1
        Me.SaveMenuItem.Text = ""
        '
        'PrintMenuItem3
        '
        Me.PrintMenuItem3.Index = 6
        Me.PrintMenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemTen, Me.OpenMenuItem2})
        Me.PrintMenuItem3.Text = ""
        '
        'MenuItemTen
        '
        Me.MenuItemTen.Index = 0
        Me.MenuItemTen.Text = ""
        '
        'OpenMenuItem2
        '
        Me.OpenMenuItem2.Index = 1
        Me.OpenMenuItem2.Text = ""
        '
        'MenuItemSeven
        '
        Me.MenuItemSeven.Index = 7
        Me.MenuItemSeven.Text = ""
        '
        'MenuItemNineteen
        '
        Me.MenuItemNineteen.Index = 8
        Me.MenuItemNineteen.Text = ""
        '
        'HelpIndexMenuItem
        '
        Me.HelpIndexMenuItem.Index = 9
        Me.HelpIndexMenuItem.Text = ""
        '
        'UpdateMenuItem
        '
        Me.UpdateMenuItem.Index = 10
        Me.UpdateMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.SettingsMenuItem2, Me.SelectAllMenuItem2, Me.AboutMenuItem, Me.ToolbarMenuItem, Me.DeleteMenuItem, Me.ZoomMenuItem, Me.DocumentMenuItem})
        Me.UpdateMenuItem.Text = ""
        '
        'SettingsMenuItem2
        '
        Me.SettingsMenuItem2.Index = 0
        Me.SettingsMenuItem2.Text = ""
        '
        'SelectAllMenuItem2
        '
        Me.SelectAllMenuItem2.Index = 1
        Me.SelectAllMenuItem2.Text = ""
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Index = 2
        Me.AboutMenuItem.Text = ""
        '
        'ToolbarMenuItem
        '
        Me.ToolbarMenuItem.Index = 3
        Me.ToolbarMenuItem.Text = ""
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Index = 4
        Me.DeleteMenuItem.Text = ""
        '
        'ZoomMenuItem
        '
        Me.ZoomMenuItem.Index = 5
        Me.ZoomMenuItem.Text = ""
        '
        'DocumentMenuItem
        '
        Me.DocumentMenuItem.Index = 6
        Me.DocumentMenuItem.Text = ""
        '
        'AboutDialogMenuItem
        '
        Me.AboutDialogMenuItem.Index = 11
        Me.AboutDialogMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ToolbarRefreshMenuItem, Me.ToolbarExitMenuItem, Me.ToolbarSearchMenuItem, Me.MenuItemFour, Me.DeleteMenuItem2, Me.AboutMenuItem2, Me.ToolbarFilterMenuItem, Me.GoToMenuItem, Me.HelpMenuItem, Me.CopyMenuItem, Me.SettingsMenuItem})
        Me.AboutDialogMenuItem.Text = ""
        '
        'ToolbarRefreshMenuItem
        '
        Me.ToolbarRefreshMenuItem.Index = 0
        Me.ToolbarRefreshMenuItem.Text = ""
        '
        'ToolbarExitMenuItem
        '
        Me.ToolbarExitMenuItem.Index = 1
        Me.ToolbarExitMenuItem.Text = ""
        '
        'ToolbarSearchMenuItem
        '
        Me.ToolbarSearchMenuItem.Index = 2
        Me.ToolbarSearchMenuItem.Text = ""
        '
        'MenuItemFour
        '
        Me.MenuItemFour.Index = 3
        Me.MenuItemFour.Text = ""
        '
        'DeleteMenuItem2
        '
        Me.DeleteMenuItem2.Index = 4
        Me.DeleteMenuItem2.Text = ""
        '
        'AboutMenuItem2
        '
        Me.AboutMenuItem2.Index = 5
        Me.AboutMenuItem2.Text = ""
        '
        'ToolbarFilterMenuItem
        '
        Me.ToolbarFilterMenuItem.Index = 6
        Me.ToolbarFilterMenuItem.Text = ""
        '
        'GoToMenuItem
        '
        Me.GoToMenuItem.Index = 7
        Me.GoToMenuItem.Text = ""
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Index = 8
        Me.HelpMenuItem.Text = ""
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Index = 9
        Me.CopyMenuItem.Text = ""
        '
        'SettingsMenuItem
        '
        Me.SettingsMenuItem.Index = 10
        Me.SettingsMenuItem.Text = ""
        '
        'EighthToolBarButton
        '
        Me.EighthToolBarButton.Index = 12
        Me.EighthToolBarButton.Text = ""
        '
        'SelectAllMenuItem
        '
        Me.SelectAllMenuItem.Index = 13
        Me.SelectAllMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FindMenuItem, Me.ReplaceMenuItem})
        Me.SelectAllMenuItem.Text = ""
        '
        'FindMenuItem
        '
        Me.FindMenuItem.Index = 0
        Me.FindMenuItem.Text = ""
        '
        'ReplaceMenuItem
        '
        Me.ReplaceMenuItem.Index = 1
        Me.ReplaceMenuItem.Text = ""
        '
        'SeventhToolBarButton
        '
        Me.SeventhToolBarButton.Index = 14
        Me.SeventhToolBarButton.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemOne, Me.MenuItemTwo})
        Me.SeventhToolBarButton.Text = ""
        '
        'MenuItemOne
        '
        Me.MenuItemOne.Index = 0
        Me.MenuItemOne.Text = ""
        '
        'MenuItemTwo
        '
        Me.MenuItemTwo.Index = 1
        Me.MenuItemTwo.Text = ""
        '
        'FindMenuItem3
        '
        Me.FindMenuItem3.Index = 3
        Me.FindMenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemFourteen, Me.WindowMenuItem, Me.OpenMenuItem, Me.LanguageMenuItem, Me.ExitMenuItem, Me.HelpMenuItem2, Me.ToolbarAboutMenuItem, Me.MenuItemThirteen, Me.FindMenuItem2, Me.ReplaceMenuItem2, Me.MenuItemTwelve})
        Me.FindMenuItem3.Text = ""
        '
        'MenuItemFourteen
        '
        Me.MenuItemFourteen.Index = 0
        Me.MenuItemFourteen.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.MenuItemFourteen.Text = ""
        '
        'WindowMenuItem
        '
        Me.WindowMenuItem.Index = 1
        Me.WindowMenuItem.Text = ""
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.Index = 2
        Me.OpenMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.OpenMenuItem.Text = ""
        '
        'LanguageMenuItem
        '
        Me.LanguageMenuItem.Index = 3
        Me.LanguageMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Me.LanguageMenuItem.Text = ""
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Index = 4
        Me.ExitMenuItem.Shortcut = System.Windows.Forms.Shortcut.CtrlH
        Me.ExitMenuItem.Text = ""
        '
        'HelpMenuItem2
        '
        Me.HelpMenuItem2.Index = 5
        Me.HelpMenuItem2.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.HelpMenuItem2.Text = ""
        '
        'ToolbarAboutMenuItem
        '
        Me.ToolbarAboutMenuItem.Index = 6
        Me.ToolbarAboutMenuItem.Text = ""
        '
        'MenuItemThirteen
        '
        Me.MenuItemThirteen.Index = 7
        Me.MenuItemThirteen.Text = ""
        '
        'FindMenuItem2
        '
        Me.FindMenuItem2.Index = 8
        Me.FindMenuItem2.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Me.FindMenuItem2.Text = ""
        '
        'ReplaceMenuItem2
        '
        Me.ReplaceMenuItem2.Index = 9
        Me.ReplaceMenuItem2.Text = ""
        '
        'MenuItemTwelve
        '
        Me.MenuItemTwelve.Index = 10
        Me.MenuItemTwelve.Text = ""
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Index = 4
        Me.FileMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.NewMenuItem2, Me.FontMenuItem, Me.ColorMenuItem, Me.CloseMenuItem, Me.ExportMenuItem, Me.SaveMenuItem2, Me.OpenMenuItem3, Me.ViewMenuItem2, Me.SearchMenuItem})
        Me.FileMenuItem.Text = ""
        '
        'NewMenuItem2
        '
        Me.NewMenuItem2.Enabled = False
        Me.NewMenuItem2.Index = 0
        Me.NewMenuItem2.Text = ""
        Me.NewMenuItem2.Visible = False
        '
        'FontMenuItem
        '
        Me.FontMenuItem.Index = 1
        Me.FontMenuItem.Text = ""
        '
        'ColorMenuItem
        '
        Me.ColorMenuItem.Index = 2
        Me.ColorMenuItem.Text = ""
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Index = 3
        Me.CloseMenuItem.Text = ""
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Index = 4
        Me.ExportMenuItem.Text = ""
        '
        'SaveMenuItem2
        '
        Me.SaveMenuItem2.Index = 5
        Me.SaveMenuItem2.Text = ""
        '
        'OpenMenuItem3
        '
        Me.OpenMenuItem3.Index = 6
        Me.OpenMenuItem3.Text = ""
        '
        'ViewMenuItem2
        '
        Me.ViewMenuItem2.Index = 7
        Me.ViewMenuItem2.Text = ""
        '
        'SearchMenuItem
        '
        Me.SearchMenuItem.Index = 8
        Me.SearchMenuItem.Text = ""
        '
        'MainToolBar
        '
        Me.MainToolBar.AutoSize = False
        Me.MainToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.MainToolbarButton, Me.CopyButton, Me.AuxToolButton, Me.ThirdToolBarButton, Me.FilterButton, Me.ExtraToolButton, Me.Separator5Button, Me.PrintButton2, Me.ExportButton, Me.SixthToolBarButton, Me.DeleteButton, Me.SaveButton, Me.FifthToolBarButton, Me.HelpButton, Me.NewToolButton, Me.DetailsButton, Me.EditButton, Me.PrintButton})
        Me.MainToolBar.ButtonSize = New System.Drawing.Size(57, 50)
        Me.MainToolBar.Divider = False
        Me.MainToolBar.DropDownArrows = True
        Me.MainToolBar.ImageList = Me.ImageListOne
        Me.MainToolBar.Location = New System.Drawing.Point(0, 0)
        Me.MainToolBar.Name = ""
        Me.MainToolBar.ShowToolTips = True
        Me.MainToolBar.Size = New System.Drawing.Size(632, 54)
        Me.MainToolBar.TabIndex = 3
        Me.MainToolBar.Wrappable = False
        '
        'MainToolbarButton
        '
        Me.MainToolbarButton.Name = ""
        Me.MainToolbarButton.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'CopyButton
        '
        Me.CopyButton.ImageIndex = 2
        Me.CopyButton.Name = ""
        Me.CopyButton.Text = ""
        Me.CopyButton.ToolTipText = ""
        '
        'AuxToolButton
        '
        Me.AuxToolButton.Enabled = False
        Me.AuxToolButton.ImageIndex = 4
        Me.AuxToolButton.Name = ""
        Me.AuxToolButton.Text = ""
        Me.AuxToolButton.ToolTipText = ""
        '
        'ThirdToolBarButton
        '
        Me.ThirdToolBarButton.Name = ""
        Me.ThirdToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'FilterButton
        '
        Me.FilterButton.ImageIndex = 5
        Me.FilterButton.Name = ""
        Me.FilterButton.Text = ""
        Me.FilterButton.ToolTipText = ""
        '
        'ExtraToolButton
        '
        Me.ExtraToolButton.ImageIndex = 6
        Me.ExtraToolButton.Name = ""
        Me.ExtraToolButton.Text = ""
        Me.ExtraToolButton.ToolTipText = ""
        '
        'Separator5Button
        '
        Me.Separator5Button.Name = ""
        Me.Separator5Button.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'PrintButton2
        '
        Me.PrintButton2.ImageIndex = 7
        Me.PrintButton2.Name = ""
        Me.PrintButton2.Text = ""
        Me.PrintButton2.ToolTipText = ""
        '
        'ExportButton
        '
        Me.ExportButton.ImageIndex = 8
        Me.ExportButton.Name = ""
        Me.ExportButton.Text = ""
        Me.ExportButton.ToolTipText = ""
        '
        'SixthToolBarButton
        '
        Me.SixthToolBarButton.Name = ""
        Me.SixthToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'DeleteButton
        '
        Me.DeleteButton.ImageIndex = 9
        Me.DeleteButton.Name = ""
        Me.DeleteButton.Text = ""
        Me.DeleteButton.ToolTipText = ""
        '
        'SaveButton
        '
        Me.SaveButton.ImageIndex = 10
        Me.SaveButton.Name = ""
        Me.SaveButton.Text = ""
        Me.SaveButton.ToolTipText = ""
        '
        'FifthToolBarButton
        '
        Me.FifthToolBarButton.Name = ""
        Me.FifthToolBarButton.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'HelpButton
        '
        Me.HelpButton.ImageIndex = 11
        Me.HelpButton.Name = ""
        Me.HelpButton.Text = ""
        Me.HelpButton.ToolTipText = ""
        '
        'NewToolButton
        '
        Me.NewToolButton.Name = ""
        Me.NewToolButton.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'DetailsButton
        '
        Me.DetailsButton.ImageIndex = 13
        Me.DetailsButton.Name = ""
        Me.DetailsButton.Pushed = True
        Me.DetailsButton.Text = ""
        Me.DetailsButton.ToolTipText = ""
        '
        'EditButton
        '
        Me.EditButton.ImageIndex = 15
        Me.EditButton.Name = ""
        Me.EditButton.Pushed = True
        Me.EditButton.Text = ""
        Me.EditButton.ToolTipText = ""
        '
        'PrintButton
        '
        Me.PrintButton.ImageIndex = 14
        Me.PrintButton.Name = ""
        Me.PrintButton.Text = ""
        Me.PrintButton.ToolTipText = ""
        '
        'ImageListOne
        '
        Me.ImageListOne.Images.AddStrip(New System.Drawing.Bitmap(256, 16))
        Me.ImageListOne.TransparentColor = System.Drawing.Color.Red
        Me.ImageListOne.Images.SetKeyName(0, "")
        Me.ImageListOne.Images.SetKeyName(1, "")
        Me.ImageListOne.Images.SetKeyName(2, "")
        Me.ImageListOne.Images.SetKeyName(3, "")
        Me.ImageListOne.Images.SetKeyName(4, "")
        Me.ImageListOne.Images.SetKeyName(5, "")
        Me.ImageListOne.Images.SetKeyName(6, "")
        Me.ImageListOne.Images.SetKeyName(7, "")
        Me.ImageListOne.Images.SetKeyName(8, "")
        Me.ImageListOne.Images.SetKeyName(9, "")
        Me.ImageListOne.Images.SetKeyName(10, "")
        Me.ImageListOne.Images.SetKeyName(11, "")
        Me.ImageListOne.Images.SetKeyName(12, "")
        Me.ImageListOne.Images.SetKeyName(13, "")
        Me.ImageListOne.Images.SetKeyName(14, "")
        Me.ImageListOne.Images.SetKeyName(15, "")
        '
        'ContentPanel
        '
        Me.ContentPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContentPanel.BackColor = System.Drawing.SystemColors.Control
        Me.ContentPanel.Controls.Add(Me.DatePicker)
        Me.ContentPanel.Controls.Add(Me.MainTabs)
        Me.ContentPanel.Location = New System.Drawing.Point(0, 0)
        Me.ContentPanel.Name = ""
        Me.ContentPanel.Size = New System.Drawing.Size(632, 77)
        Me.ContentPanel.TabIndex = 4
        '
        'DatePicker
        '
        Me.DatePicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DatePicker.CalendarTitleBackColor = System.Drawing.Color.Silver
        Me.DatePicker.CalendarTitleForeColor = System.Drawing.Color.Black
        Me.DatePicker.DropDownAlign = System.Windows.Forms.LeftRightAlignment.Right
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatePicker.Location = New System.Drawing.Point(525, 57)
        Me.DatePicker.Name = ""
        Me.DatePicker.Size = New System.Drawing.Size(104, 20)
        Me.DatePicker.TabIndex = 11
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.ImageList = Me.ImageListTwo
        Me.MainTabs.Location = New System.Drawing.Point(1, 55)
        Me.MainTabs.Name = ""
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(517, 22)
        Me.MainTabs.TabIndex = 4
        '
        'ImageListTwo
        '
        Me.ImageListTwo.Images.AddStrip(New System.Drawing.Bitmap(64, 16))
        Me.ImageListTwo.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListTwo.Images.SetKeyName(0, "")
        Me.ImageListTwo.Images.SetKeyName(1, "")
        Me.ImageListTwo.Images.SetKeyName(2, "")
        Me.ImageListTwo.Images.SetKeyName(3, "")
        '
        'StatusBar
        '
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel, Me.ClockLabel, Me.StatusLabel2, Me.TimeZoneButton, Me.ToolStripSnapLabel, Me.StatusLabelTwo, Me.ProgressLabel})
        Me.StatusBar.Location = New System.Drawing.Point(0, 422)
        Me.StatusBar.Name = ""
        Me.StatusBar.Size = New System.Drawing.Size(632, 24)
        Me.StatusBar.SizingGrip = False
        Me.StatusBar.TabIndex = 9
        Me.StatusBar.Text = ""
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = False
        Me.StatusLabel.Name = ""
        Me.StatusLabel.Size = New System.Drawing.Size(11, 19)
        Me.StatusLabel.Text = ""
        '
        'ClockLabel
        '
        Me.ClockLabel.ForeColor = System.Drawing.Color.Gray
        Me.ClockLabel.Name = ""
        Me.ClockLabel.Size = New System.Drawing.Size(27, 19)
        Me.ClockLabel.Text = ""
        '
        'StatusLabel2
        '
        Me.StatusLabel2.AutoSize = False
        Me.StatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.StatusLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabel2.Name = ""
        Me.StatusLabel2.Size = New System.Drawing.Size(207, 19)
        Me.StatusLabel2.Spring = True
        Me.StatusLabel2.Text = ""
        Me.StatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.StatusLabel2.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'TimeZoneButton
        '
        Me.TimeZoneButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TimeZoneButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TimeZoneButton.Name = ""
        Me.TimeZoneButton.Size = New System.Drawing.Size(115, 22)
        Me.TimeZoneButton.Text = ""
        '
        'ToolStripSnapLabel
        '
        Me.ToolStripSnapLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ToolStripSnapLabel.Name = ""
        Me.ToolStripSnapLabel.Size = New System.Drawing.Size(66, 19)
        Me.ToolStripSnapLabel.Text = ""
        '
        'StatusLabelTwo
        '
        Me.StatusLabelTwo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.StatusLabelTwo.Name = ""
        Me.StatusLabelTwo.Size = New System.Drawing.Size(88, 19)
        Me.StatusLabelTwo.Text = ""
        '
        'ProgressLabel
        '
        Me.ProgressLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ProgressLabel.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressLabel.ForeColor = System.Drawing.Color.Gray
        Me.ProgressLabel.Name = ""
        Me.ProgressLabel.Size = New System.Drawing.Size(103, 19)
        Me.ProgressLabel.Text = ""
        '
        'ToolStripMenuItemOne
        '
        Me.ToolStripMenuItemOne.Name = ""
        Me.ToolStripMenuItemOne.Size = New System.Drawing.Size(170, 22)
        Me.ToolStripMenuItemOne.Text = ""
        '
        'PollTimer
        '
        Me.PollTimer.Enabled = True
        Me.PollTimer.Interval = 1000
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Index = -1
        Me.PrintMenuItem.Text = ""
        '
        'MainSplitContainer
        '
        Me.MainSplitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainSplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MainSplitContainer.Location = New System.Drawing.Point(2, -2)
        Me.MainSplitContainer.Name = ""
        Me.MainSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.MainSplitContainer.Panel1MinSize = 125
        Me.MainSplitContainer.Panel2MinSize = 80
        Me.MainSplitContainer.Size = New System.Drawing.Size(536, 348)
        Me.MainSplitContainer.SplitterDistance = 259
        Me.MainSplitContainer.TabIndex = 13
        '
        'ContentSplitContainer
        '
        Me.ContentSplitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContentSplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ContentSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.ContentSplitContainer.Location = New System.Drawing.Point(-1, 75)
        Me.ContentSplitContainer.Name = ""
        '
        'ContentSplitContainer.Panel1
        '
        Me.ContentSplitContainer.Panel1.Controls.Add(Me.MainSplitContainer)
        Me.ContentSplitContainer.Panel1MinSize = 100
        Me.ContentSplitContainer.Panel2MinSize = 75
        Me.ContentSplitContainer.Size = New System.Drawing.Size(631, 349)
        Me.ContentSplitContainer.SplitterDistance = 540
        Me.ContentSplitContainer.TabIndex = 15
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 500
        '
        'TabContextMenu
        '
        Me.TabContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TrayOpenItem, Me.TrayExitItem, Me.TraySeparator, Me.TrayShowItem})
        Me.TabContextMenu.Name = ""
        Me.TabContextMenu.Size = New System.Drawing.Size(118, 76)
        '
        'TrayOpenItem
        '
        Me.TrayOpenItem.Name = ""
        Me.TrayOpenItem.Size = New System.Drawing.Size(117, 22)
        Me.TrayOpenItem.Text = ""
        '
        'TrayExitItem
        '
        Me.TrayExitItem.Name = ""
        Me.TrayExitItem.Size = New System.Drawing.Size(117, 22)
        Me.TrayExitItem.Text = ""
        '
        'TraySeparator
        '
        Me.TraySeparator.Name = ""
        Me.TraySeparator.Size = New System.Drawing.Size(114, 6)
        '
        'TrayShowItem
        '
        Me.TrayShowItem.Name = ""
        Me.TrayShowItem.Size = New System.Drawing.Size(117, 22)
        Me.TrayShowItem.Text = ""
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(632, 446)
        Me.Controls.Add(Me.ContentSplitContainer)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me.MainToolBar)
        Me.Controls.Add(Me.ContentPanel)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu
        Me.MinimumSize = New System.Drawing.Size(640, 478)
        Me.Name = ""
        Me.Text = ""
        Me.ContentPanel.ResumeLayout(False)
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.MainSplitContainer.ResumeLayout(False)
        Me.ContentSplitContainer.Panel1.ResumeLayout(False)
        Me.ContentSplitContainer.ResumeLayout(False)
        Me.TabContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
