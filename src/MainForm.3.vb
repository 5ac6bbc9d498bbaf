' Declares, for one part of the partial MainForm window class, the controls the form works with: a
' MainMenu with its menu items, a ToolBar with its buttons, a tab control, and open and save file
' dialogs. Each field is Friend and WithEvents, so code in the same assembly can reach it, and
' methods of MainForm can handle its events with Handles clauses. Each field holds Nothing until
' an instance is assigned.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MainMenu is the older Windows Forms menu type whose entries are MenuItem objects, and it
    ''' appears on a form only once assigned to the form's Menu property.
    ''' </summary>
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents HelpMenuItem3 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The older ToolBar raises one ButtonClick event that reports which ToolBarButton was pressed,
    ''' since its buttons have no Click event of their own.
    ''' </summary>
    Friend WithEvents MainToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents FirstToolBarButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents SecondToolBarButton As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' OpenFileDialog here, and the SaveFileDialog below, give the chosen path through FileName
    ''' after ShowDialog returns DialogResult.OK.
    ''' </summary>
    Friend WithEvents FileChooser As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents FileMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ThirdToolBarButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents FourthToolBarButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents FifthToolBarButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ExitMenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents EditMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolsMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents OptionsMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents AboutMenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents RecentFile5MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents CopyMenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents PasteMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents CutMenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents RecentFile3MenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SixthToolBarButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents ExportDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintMenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents RedoMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents EnableAllMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FindMenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents DatabaseMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SearchMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents NewMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents SaveMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents OpenMenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents CloseMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FontMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ColorMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents WindowMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents LanguageMenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents HelpIndexMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents AboutDialogMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents UpdateMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents DocumentMenuItem As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' These two fields are typed MenuItem, not ToolBarButton, so they go in a menu's item list
    ''' rather than MainToolBar's Buttons collection.
    ''' </summary>
    Friend WithEvents SeventhToolBarButton As System.Windows.Forms.MenuItem
    Friend WithEvents EighthToolBarButton As System.Windows.Forms.MenuItem

#End Region

End Class
