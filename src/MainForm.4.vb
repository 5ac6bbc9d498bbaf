' Declares the partial MainForm's control fields: legacy MenuItem menu entries, ToolBarButton
' buttons, two ImageLists, a StatusStrip with its status labels, a DateTimePicker and a Windows
' Forms Timer. Every field is declared WithEvents, so any method of the class with a Handles
' clause naming one of them is attached when the field is assigned, and moves to the new object if
' the field is reassigned. Fields left Nothing raise no events.
Imports Microsoft.Win32
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports JallaTo.ODBCConnection
Imports System.Drawing.Printing
Imports Infralution.Licensing
Imports JallaTo.SharedLibrary
Imports System.Data.OleDb


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents MenuItemOne As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemTwo As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' An ImageList holds images that a ToolBar or other control shows by index or key, so changing
    ''' the order of its images changes which picture each button displays.
    ''' </summary>
    Friend WithEvents ImageListOne As System.Windows.Forms.ImageList
    Friend WithEvents ImageListTwo As System.Windows.Forms.ImageList
    Friend WithEvents MenuItemThree As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemFour As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemFive As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSix As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSeven As System.Windows.Forms.MenuItem
    Friend WithEvents AboutMenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents AuxToolButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents FilterButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ExtraToolButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents PrintButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ExportButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents DeleteButton As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' This field is Private, unlike its neighbours, so only code inside MainForm, across all its
    ''' partial files, can reach this button, and other classes in the assembly cannot.
    ''' </summary>
    Private WithEvents SaveButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButtonEight As System.Windows.Forms.ToolBarButton
    Friend WithEvents CopyButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents HelpButton As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' This is a ToolStrip-based status bar, unlike the legacy MenuItem and ToolBarButton types
    ''' above. The ToolStripStatusLabel fields declared here appear only when placed in its Items
    ''' collection.
    ''' </summary>
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A ToolStripMenuItem belongs to a ToolStrip or ContextMenuStrip and cannot be added to a
    ''' legacy Menu's MenuItems collection.
    ''' </summary>
    Friend WithEvents ToolStripMenuItemOne As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This Timer raises Tick on the UI thread, so its handler may touch controls directly. It
    ''' raises nothing until Enabled is True or Start is called, and a slow handler delays the next
    ''' tick.
    ''' </summary>
    Friend WithEvents PollTimer As System.Windows.Forms.Timer
    Friend WithEvents MenuItemNine As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemTen As System.Windows.Forms.MenuItem
    Friend WithEvents StatusLabelTwo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuItemEleven As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemTwelve As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemThirteen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemFourteen As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ValueChanged fires whenever Value changes, including when code sets it, so handlers may run
    ''' during setup as well as on user input.
    ''' </summary>
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents MenuItemFifteen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSixteen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSeventeen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemEighteen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemNineteen As System.Windows.Forms.MenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents CopyMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FindMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FormatMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents NewMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents OpenMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents OptionsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ReplaceMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SelectAllMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SettingsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents StyleMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ThemeMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents WindowMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents NewToolButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressLabel As System.Windows.Forms.ToolStripStatusLabel

#End Region

End Class
