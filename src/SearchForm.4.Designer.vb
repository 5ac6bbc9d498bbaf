Partial Class SearchForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ActionButton2 As System.Windows.Forms.Button
    Private WithEvents HeaderLabel As System.Windows.Forms.Label
    Private WithEvents FooterLabel2 As System.Windows.Forms.Label
    Private WithEvents StatusLabel3 As System.Windows.Forms.Label
    Friend WithEvents ConfirmCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DeleteButton2 As System.Windows.Forms.Button
    Friend WithEvents SecondStepButton As System.Windows.Forms.Button
    Private WithEvents StatusLabel2 As System.Windows.Forms.Label
    Private WithEvents FilterLabel As System.Windows.Forms.Label
    Private WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
    Friend WithEvents ItemGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SearchBox As System.Windows.Forms.TextBox
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Private WithEvents DetailsLabel As System.Windows.Forms.Label
    Private WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ApplyButton2 As System.Windows.Forms.Button
    Private WithEvents CountLabel2 As System.Windows.Forms.Label
    Private WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents FifthTab As System.Windows.Forms.TabPage
    Friend WithEvents ItemsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FilterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents InputBox As System.Windows.Forms.TextBox
    Private WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents TertiaryButton As System.Windows.Forms.Button

    Private WithEvents TitleLabel2 As System.Windows.Forms.Label
    Private WithEvents CountLabel3 As System.Windows.Forms.Label
    Private WithEvents DescriptionLabel As System.Windows.Forms.Label
    Private WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents PrintJob As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetup As System.Windows.Forms.PageSetupDialog
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ItemContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuItemOne As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTwo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemThree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSeven As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemNine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemEleven As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemTwelve As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemThirteen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFourteen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwentyThirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TwentyFourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeventhSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TwentySeventhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TwentyFifthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EighthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeventhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EighthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend Shadows WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TwentySixthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NinthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NinthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EleventhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwelfthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreviewSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TwentyEighthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SixteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeventeenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuTwo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EighteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NineteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwentiethMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwentyFirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TwentySecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.SearchTab = New System.Windows.Forms.TabPage()
        Me.RunSearchButton = New System.Windows.Forms.Button()
        Me.ActionButton2 = New System.Windows.Forms.Button()
        Me.ResultsGrid4 = New System.Windows.Forms.DataGridView()
        Me.OptionsGroup2 = New System.Windows.Forms.GroupBox()
        Me.ItemComboBox = New System.Windows.Forms.ComboBox()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.EnableCheckBox = New System.Windows.Forms.CheckBox()
        Me.KeywordTextBox = New System.Windows.Forms.TextBox()
        Me.GroupCombo = New System.Windows.Forms.ComboBox()
        Me.DistrictCombo = New System.Windows.Forms.ComboBox()
        Me.LanguageComboBox = New System.Windows.Forms.ComboBox()
        Me.FooterLabel2 = New System.Windows.Forms.Label()
        Me.PathTextBox2 = New System.Windows.Forms.TextBox()
        Me.DetailBox = New System.Windows.Forms.ComboBox()
        Me.CategoryBox = New System.Windows.Forms.ComboBox()
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.StatusLabel3 = New System.Windows.Forms.Label()
        Me.FilterComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ConfirmCheckBox = New System.Windows.Forms.CheckBox()
        Me.DeleteButton2 = New System.Windows.Forms.Button()
        Me.SecondStepButton = New System.Windows.Forms.Button()
        Me.ApplyButton3 = New System.Windows.Forms.Button()
        Me.AdvancedTab = New System.Windows.Forms.TabPage()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.ButtonExport = New System.Windows.Forms.Button()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.StatusLabel2 = New System.Windows.Forms.Label()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.PathTextBox = New System.Windows.Forms.TextBox()
        Me.ModeComboBox = New System.Windows.Forms.ComboBox()
        Me.LocaleComboBox = New System.Windows.Forms.ComboBox()
        Me.ThemeComboBox = New System.Windows.Forms.ComboBox()
        Me.FilterLabel = New System.Windows.Forms.Label()
        Me.FilterBox = New System.Windows.Forms.TextBox()
        Me.TypeComboBox = New System.Windows.Forms.ComboBox()
        Me.FormatCombo = New System.Windows.Forms.ComboBox()
        Me.FilterComboBox = New System.Windows.Forms.ComboBox()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.DetailsGrid = New System.Windows.Forms.DataGridView()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.DetailsTab = New System.Windows.Forms.TabPage()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.ButtonPrint = New System.Windows.Forms.Button()
        Me.ItemGrid = New System.Windows.Forms.DataGridView()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.SearchBox = New System.Windows.Forms.TextBox()
        Me.DatePicker = New System.Windows.Forms.DateTimePicker()
        Me.DetailsLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.ApplyButton2 = New System.Windows.Forms.Button()
        Me.LogTab = New System.Windows.Forms.TabPage()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.ButtonRefresh = New System.Windows.Forms.Button()
        Me.ResultsGrid2 = New System.Windows.Forms.DataGridView()
        Me.ExportGroup = New System.Windows.Forms.GroupBox()
        Me.QueryTextBox = New System.Windows.Forms.TextBox()
        Me.CountLabel2 = New System.Windows.Forms.Label()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.ResultsTab = New System.Windows.Forms.TabPage()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.ResultsGrid = New System.Windows.Forms.DataGridView()
        Me.ResultsGroup = New System.Windows.Forms.GroupBox()
        Me.CommentTextBox = New System.Windows.Forms.TextBox()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.FifthTab = New System.Windows.Forms.TabPage()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ButtonCopy = New System.Windows.Forms.Button()
        Me.ItemsGrid = New System.Windows.Forms.DataGridView()
        Me.FilterGroup = New System.Windows.Forms.GroupBox()
        Me.InputBox = New System.Windows.Forms.TextBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.TertiaryButton = New System.Windows.Forms.Button()
        Me.DetailsTabPage = New System.Windows.Forms.TabPage()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ResultsGrid3 = New System.Windows.Forms.DataGridView()
        Me.CodeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NoteColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FilterGroupBox = New System.Windows.Forms.GroupBox()
        Me.TitleLabel2 = New System.Windows.Forms.Label()
        Me.CategoryComboBox = New System.Windows.Forms.ComboBox()
        Me.CountLabel3 = New System.Windows.Forms.Label()
        Me.StatusComboBox = New System.Windows.Forms.ComboBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.TypeComboBox2 = New System.Windows.Forms.ComboBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.CategoryCombo = New System.Windows.Forms.ComboBox()
        Me.ActionButton = New System.Windows.Forms.Button()
        Me.PrintJob = New System.Drawing.Printing.PrintDocument()
        Me.PageSetup = New System.Windows.Forms.PageSetupDialog()
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.ItemContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.MenuItemOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemThree = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFour = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFive = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemSix = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemSeven = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEight = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemNine = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemTen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEleven = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemTwelve = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemThirteen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFourteen = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrayContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TwentyThirdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TwentyFourthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeventhSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SortMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixthSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentySeventhMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HistoryMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BottomStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.EditorContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TwentyFifthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EighthSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SeventhMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.EighthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TwentySixthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NinthSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.NinthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EleventhMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwelfthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.TwentyEighthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SixteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SeventeenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuTwo = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.EighteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NineteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentiethMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwentyFirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.TwentySecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.RowContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.SaveMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.DetailCombo = New System.Windows.Forms.ComboBox()
        Me.MainTabs.SuspendLayout()
        Me.SearchTab.SuspendLayout()
        CType(Me.ResultsGrid4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroup2.SuspendLayout()
        Me.AdvancedTab.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        CType(Me.DetailsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailsTab.SuspendLayout()
        CType(Me.ItemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailsGroup.SuspendLayout()
        Me.LogTab.SuspendLayout()
        CType(Me.ResultsGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ExportGroup.SuspendLayout()
        Me.ResultsTab.SuspendLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ResultsGroup.SuspendLayout()
        Me.FifthTab.SuspendLayout()
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterGroup.SuspendLayout()
        Me.DetailsTabPage.SuspendLayout()
        CType(Me.ResultsGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterGroupBox.SuspendLayout()
        Me.ItemContextMenu.SuspendLayout()
        Me.TrayContextMenu.SuspendLayout()
        Me.ListContextMenu.SuspendLayout()
        Me.BottomStatusStrip.SuspendLayout()
        Me.EditorContextMenu.SuspendLayout()
        Me.ContextMenu.SuspendLayout()
        Me.ContextMenuTwo.SuspendLayout()
        Me.RowContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.SearchTab)
        Me.MainTabs.Controls.Add(Me.AdvancedTab)
        Me.MainTabs.Controls.Add(Me.DetailsTab)
        Me.MainTabs.Controls.Add(Me.LogTab)
        Me.MainTabs.Controls.Add(Me.ResultsTab)
        Me.MainTabs.Controls.Add(Me.FifthTab)
        Me.MainTabs.Controls.Add(Me.DetailsTabPage)
        Me.MainTabs.ItemSize = New System.Drawing.Size(45, 18)
        Me.MainTabs.Location = New System.Drawing.Point(11, 8)
        Me.MainTabs.Multiline = True
        Me.MainTabs.Name = StringDecoder.DecodeString("", 59022)
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(728, 484)
        Me.MainTabs.TabIndex = 0
        '
        'SearchTab
        '
        Me.SearchTab.Controls.Add(Me.RunSearchButton)
        Me.SearchTab.Controls.Add(Me.ActionButton2)
        Me.SearchTab.Controls.Add(Me.ResultsGrid4)
        Me.SearchTab.Controls.Add(Me.OptionsGroup2)
        Me.SearchTab.Controls.Add(Me.ConfirmCheckBox)
        Me.SearchTab.Controls.Add(Me.DeleteButton2)
        Me.SearchTab.Controls.Add(Me.SecondStepButton)
        Me.SearchTab.Controls.Add(Me.ApplyButton3)
        Me.SearchTab.Location = New System.Drawing.Point(4, 22)
        Me.SearchTab.Name = StringDecoder.DecodeString("", 63676)
        Me.SearchTab.Size = New System.Drawing.Size(720, 458)
        Me.SearchTab.TabIndex = 0
        Me.SearchTab.Text = StringDecoder.DecodeString("", 61282)
        Me.SearchTab.UseVisualStyleBackColor = True
        '
        'RunSearchButton
        '
        Me.RunSearchButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RunSearchButton.Location = New System.Drawing.Point(482, 424)
        Me.RunSearchButton.Name = StringDecoder.DecodeString("", 61110)
        Me.RunSearchButton.Size = New System.Drawing.Size(72, 24)
        Me.RunSearchButton.TabIndex = 5
        Me.RunSearchButton.Text = StringDecoder.DecodeString("", 60393)
        '
        'ActionButton2
        '
        Me.ActionButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionButton2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ActionButton2.Location = New System.Drawing.Point(638, 424)
        Me.ActionButton2.Name = StringDecoder.DecodeString("", 62876)
        Me.ActionButton2.Size = New System.Drawing.Size(72, 24)
        Me.ActionButton2.TabIndex = 7
        Me.ActionButton2.Text = StringDecoder.DecodeString("", 61194)
        '
        'ResultsGrid4
        '
        Me.ResultsGrid4.AllowUserToAddRows = False
        Me.ResultsGrid4.AllowUserToDeleteRows = False
        Me.ResultsGrid4.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        Me.ResultsGrid4.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.ResultsGrid4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultsGrid4.BackgroundColor = System.Drawing.Color.White
        Me.ResultsGrid4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ResultsGrid4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid4.GridColor = System.Drawing.Color.Gainsboro
        Me.ResultsGrid4.Location = New System.Drawing.Point(8, 172)
        Me.ResultsGrid4.Margin = New System.Windows.Forms.Padding(1)
        Me.ResultsGrid4.Name = StringDecoder.DecodeString("", 63407)
        Me.ResultsGrid4.ReadOnly = True
        Me.ResultsGrid4.RowHeadersVisible = False
        Me.ResultsGrid4.RowHeadersWidth = 10
        Me.ResultsGrid4.RowTemplate.Height = 20
        Me.ResultsGrid4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultsGrid4.Size = New System.Drawing.Size(701, 242)
        Me.ResultsGrid4.TabIndex = 1
        '
        'OptionsGroup2
        '
        Me.OptionsGroup2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsGroup2.BackColor = System.Drawing.Color.Transparent
        Me.OptionsGroup2.Controls.Add(Me.DetailCombo)
        Me.OptionsGroup2.Controls.Add(Me.ItemComboBox)
        Me.OptionsGroup2.Controls.Add(Me.HeaderLabel)
        Me.OptionsGroup2.Controls.Add(Me.EnableCheckBox)
        Me.OptionsGroup2.Controls.Add(Me.KeywordTextBox)
        Me.OptionsGroup2.Controls.Add(Me.GroupCombo)
        Me.OptionsGroup2.Controls.Add(Me.DistrictCombo)
        Me.OptionsGroup2.Controls.Add(Me.LanguageComboBox)
        Me.OptionsGroup2.Controls.Add(Me.FooterLabel2)
        Me.OptionsGroup2.Controls.Add(Me.PathTextBox2)
        Me.OptionsGroup2.Controls.Add(Me.DetailBox)
        Me.OptionsGroup2.Controls.Add(Me.CategoryBox)
        Me.OptionsGroup2.Controls.Add(Me.EndDatePicker)
        Me.OptionsGroup2.Controls.Add(Me.StartDatePicker)
        Me.OptionsGroup2.Controls.Add(Me.StatusLabel3)
        Me.OptionsGroup2.Controls.Add(Me.FilterComboBox2)
        Me.OptionsGroup2.Location = New System.Drawing.Point(8, 8)
        Me.OptionsGroup2.Name = StringDecoder.DecodeString("", 62756)
        Me.OptionsGroup2.Size = New System.Drawing.Size(701, 152)
        Me.OptionsGroup2.TabIndex = 0
        Me.OptionsGroup2.TabStop = False
        Me.OptionsGroup2.Text = StringDecoder.DecodeString("", 58976)
        '
        'ItemComboBox
        '
        Me.ItemComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ItemComboBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemComboBox.Location = New System.Drawing.Point(336, 56)
        Me.ItemComboBox.Name = StringDecoder.DecodeString("", 62356)
        Me.ItemComboBox.Size = New System.Drawing.Size(222, 21)
        Me.ItemComboBox.TabIndex = 6
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.HeaderLabel.Location = New System.Drawing.Point(0, 59)
        Me.HeaderLabel.Name = StringDecoder.DecodeString("", 63234)
        Me.HeaderLabel.Size = New System.Drawing.Size(102, 16)
        Me.HeaderLabel.TabIndex = 4
        Me.HeaderLabel.Text = StringDecoder.DecodeString("", 63701)
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'EnableCheckBox
        '
        Me.EnableCheckBox.Checked = True
        Me.EnableCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EnableCheckBox.Location = New System.Drawing.Point(336, 25)
        Me.EnableCheckBox.Name = StringDecoder.DecodeString("", 60179)
        Me.EnableCheckBox.Size = New System.Drawing.Size(228, 19)
        Me.EnableCheckBox.TabIndex = 3
        Me.EnableCheckBox.Text = StringDecoder.DecodeString("", 62970)
        '
        'KeywordTextBox
        '
        Me.KeywordTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KeywordTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeywordTextBox.Location = New System.Drawing.Point(336, 120)
        Me.KeywordTextBox.Name = StringDecoder.DecodeString("", 62650)
        Me.KeywordTextBox.Size = New System.Drawing.Size(354, 20)
        Me.KeywordTextBox.TabIndex = 15
        Me.KeywordTextBox.Text = StringDecoder.DecodeString("", 60391)
        '
        'GroupCombo
        '
        Me.GroupCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupCombo.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupCombo.Location = New System.Drawing.Point(222, 120)
        Me.GroupCombo.Name = StringDecoder.DecodeString("", 62564)
        Me.GroupCombo.Size = New System.Drawing.Size(108, 21)
        Me.GroupCombo.TabIndex = 14
        '
        'DistrictCombo
        '
        Me.DistrictCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DistrictCombo.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DistrictCombo.Location = New System.Drawing.Point(108, 120)
        Me.DistrictCombo.Name = StringDecoder.DecodeString("", 58147)
        Me.DistrictCombo.Size = New System.Drawing.Size(108, 21)
        Me.DistrictCombo.TabIndex = 13
        '
        'LanguageComboBox
        '
        Me.LanguageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageComboBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LanguageComboBox.Location = New System.Drawing.Point(38, 120)
        Me.LanguageComboBox.Name = StringDecoder.DecodeString("", 59466)
        Me.LanguageComboBox.Size = New System.Drawing.Size(64, 21)
        Me.LanguageComboBox.TabIndex = 12
        '
        'FooterLabel2
        '
        Me.FooterLabel2.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel2.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.FooterLabel2.Location = New System.Drawing.Point(0, 90)
        Me.FooterLabel2.Name = StringDecoder.DecodeString("", 60931)
        Me.FooterLabel2.Size = New System.Drawing.Size(102, 16)
        Me.FooterLabel2.TabIndex = 8
        Me.FooterLabel2.Text = StringDecoder.DecodeString("", 57571)
        Me.FooterLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PathTextBox2
        '
        Me.PathTextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PathTextBox2.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathTextBox2.Location = New System.Drawing.Point(336, 88)
        Me.PathTextBox2.Name = StringDecoder.DecodeString("", 58029)
        Me.PathTextBox2.Size = New System.Drawing.Size(354, 20)
        Me.PathTextBox2.TabIndex = 11
        Me.PathTextBox2.Text = StringDecoder.DecodeString("", 60391)
        '
        'DetailBox
        '
        Me.DetailBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DetailBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailBox.Location = New System.Drawing.Point(222, 88)
        Me.DetailBox.Name = StringDecoder.DecodeString("", 61370)
        Me.DetailBox.Size = New System.Drawing.Size(108, 21)
        Me.DetailBox.TabIndex = 10
        '
        'CategoryBox
        '
        Me.CategoryBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CategoryBox.Location = New System.Drawing.Point(108, 88)
        Me.CategoryBox.Name = StringDecoder.DecodeString("", 62123)
        Me.CategoryBox.Size = New System.Drawing.Size(108, 21)
        Me.CategoryBox.TabIndex = 9
        '
        'EndDatePicker
        '
        Me.EndDatePicker.CustomFormat = ""
        Me.EndDatePicker.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.EndDatePicker.Location = New System.Drawing.Point(222, 24)
        Me.EndDatePicker.Name = StringDecoder.DecodeString("", 61984)
        Me.EndDatePicker.Size = New System.Drawing.Size(108, 20)
        Me.EndDatePicker.TabIndex = 2
        Me.EndDatePicker.Value = New Date(2007, 12, 24, 0, 0, 0, 0)
        '
        'StartDatePicker
        '
        Me.StartDatePicker.CustomFormat = ""
        Me.StartDatePicker.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.StartDatePicker.Location = New System.Drawing.Point(108, 24)
        Me.StartDatePicker.Name = StringDecoder.DecodeString("", 61646)
        Me.StartDatePicker.Size = New System.Drawing.Size(108, 20)
        Me.StartDatePicker.TabIndex = 1
        Me.StartDatePicker.Value = New Date(2007, 12, 24, 0, 0, 0, 0)
        '
        'StatusLabel3
        '
        Me.StatusLabel3.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel3.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.StatusLabel3.Location = New System.Drawing.Point(0, 27)
        Me.StatusLabel3.Name = StringDecoder.DecodeString("", 58779)
        Me.StatusLabel3.Size = New System.Drawing.Size(102, 16)
        Me.StatusLabel3.TabIndex = 0
        Me.StatusLabel3.Text = StringDecoder.DecodeString("", 58922)
        Me.StatusLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilterComboBox2
        '
        Me.FilterComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilterComboBox2.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterComboBox2.Location = New System.Drawing.Point(108, 56)
        Me.FilterComboBox2.Name = StringDecoder.DecodeString("", 58671)
        Me.FilterComboBox2.Size = New System.Drawing.Size(222, 21)
        Me.FilterComboBox2.TabIndex = 5
        '
        'ConfirmCheckBox
        '
        Me.ConfirmCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ConfirmCheckBox.AutoSize = True
        Me.ConfirmCheckBox.Location = New System.Drawing.Point(163, 429)
        Me.ConfirmCheckBox.Name = StringDecoder.DecodeString("", 60759)
        Me.ConfirmCheckBox.Size = New System.Drawing.Size(131, 17)
        Me.ConfirmCheckBox.TabIndex = 4
        Me.ConfirmCheckBox.Text = StringDecoder.DecodeString("", 58268)
        '
        'DeleteButton2
        '
        Me.DeleteButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton2.ImageIndex = 0
        Me.DeleteButton2.Location = New System.Drawing.Point(85, 424)
        Me.DeleteButton2.Name = StringDecoder.DecodeString("", 62999)
        Me.DeleteButton2.Size = New System.Drawing.Size(72, 24)
        Me.DeleteButton2.TabIndex = 3
        Me.DeleteButton2.Text = StringDecoder.DecodeString("", 60902)
        '
        'SecondStepButton
        '
        Me.SecondStepButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SecondStepButton.Location = New System.Drawing.Point(7, 424)
        Me.SecondStepButton.Name = StringDecoder.DecodeString("", 59958)
        Me.SecondStepButton.Size = New System.Drawing.Size(72, 24)
        Me.SecondStepButton.TabIndex = 2
        Me.SecondStepButton.Text = StringDecoder.DecodeString("", 60183)
        '
        'ApplyButton3
        '
        Me.ApplyButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton3.Location = New System.Drawing.Point(560, 424)
        Me.ApplyButton3.Name = StringDecoder.DecodeString("", 63242)
        Me.ApplyButton3.Size = New System.Drawing.Size(72, 24)
        Me.ApplyButton3.TabIndex = 6
        Me.ApplyButton3.Text = StringDecoder.DecodeString("", 58822)
        '
        'AdvancedTab
        '
        Me.AdvancedTab.Controls.Add(Me.BrowseButton)
        Me.AdvancedTab.Controls.Add(Me.ButtonExport)
        Me.AdvancedTab.Controls.Add(Me.OptionsGroup)
        Me.AdvancedTab.Controls.Add(Me.DetailsGrid)
        Me.AdvancedTab.Controls.Add(Me.CancelButton2)
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTab.Name = StringDecoder.DecodeString("", 60159)
        Me.AdvancedTab.Size = New System.Drawing.Size(720, 458)
        Me.AdvancedTab.TabIndex = 1
        Me.AdvancedTab.Text = StringDecoder.DecodeString("", 63651)
        Me.AdvancedTab.UseVisualStyleBackColor = True
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(482, 424)
        Me.BrowseButton.Name = StringDecoder.DecodeString("", 58537)
        Me.BrowseButton.Size = New System.Drawing.Size(72, 24)
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = StringDecoder.DecodeString("", 60393)
        '
        'ButtonExport
        '
        Me.ButtonExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonExport.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonExport.Location = New System.Drawing.Point(638, 424)
        Me.ButtonExport.Name = StringDecoder.DecodeString("", 63667)
        Me.ButtonExport.Size = New System.Drawing.Size(72, 24)
        Me.ButtonExport.TabIndex = 4
        Me.ButtonExport.Text = StringDecoder.DecodeString("", 61194)
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsGroup.BackColor = System.Drawing.Color.Transparent
        Me.OptionsGroup.Controls.Add(Me.NotesTextBox)
        Me.OptionsGroup.Controls.Add(Me.CancelButton)
        Me.OptionsGroup.Controls.Add(Me.StatusLabel2)
        Me.OptionsGroup.Controls.Add(Me.SearchTextBox)
        Me.OptionsGroup.Controls.Add(Me.PathTextBox)
        Me.OptionsGroup.Controls.Add(Me.ModeComboBox)
        Me.OptionsGroup.Controls.Add(Me.LocaleComboBox)
        Me.OptionsGroup.Controls.Add(Me.ThemeComboBox)
        Me.OptionsGroup.Controls.Add(Me.FilterLabel)
        Me.OptionsGroup.Controls.Add(Me.FilterBox)
        Me.OptionsGroup.Controls.Add(Me.TypeComboBox)
        Me.OptionsGroup.Controls.Add(Me.FormatCombo)
        Me.OptionsGroup.Controls.Add(Me.FilterComboBox)
        Me.OptionsGroup.Controls.Add(Me.FooterLabel)
        Me.OptionsGroup.Location = New System.Drawing.Point(8, 8)
        Me.OptionsGroup.Name = StringDecoder.DecodeString("", 59479)
        Me.OptionsGroup.Size = New System.Drawing.Size(701, 152)
        Me.OptionsGroup.TabIndex = 0
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = StringDecoder.DecodeString("", 57837)
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotesTextBox.Location = New System.Drawing.Point(108, 120)
        Me.NotesTextBox.Name = StringDecoder.DecodeString("", 57497)
        Me.NotesTextBox.ReadOnly = True
        Me.NotesTextBox.Size = New System.Drawing.Size(504, 20)
        Me.NotesTextBox.TabIndex = 13
        Me.NotesTextBox.Text = StringDecoder.DecodeString("", 60391)
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(618, 118)
        Me.CancelButton.Name = StringDecoder.DecodeString("", 63450)
        Me.CancelButton.Size = New System.Drawing.Size(72, 23)
        Me.CancelButton.TabIndex = 12
        Me.CancelButton.Text = StringDecoder.DecodeString("", 61344)
        '
        'StatusLabel2
        '
        Me.StatusLabel2.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel2.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.StatusLabel2.Location = New System.Drawing.Point(3, 123)
        Me.StatusLabel2.Name = StringDecoder.DecodeString("", 60963)
        Me.StatusLabel2.Size = New System.Drawing.Size(99, 16)
        Me.StatusLabel2.TabIndex = 11
        Me.StatusLabel2.Text = StringDecoder.DecodeString("", 60388)
        Me.StatusLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Enabled = False
        Me.SearchTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchTextBox.Location = New System.Drawing.Point(643, 121)
        Me.SearchTextBox.Name = StringDecoder.DecodeString("", 63534)
        Me.SearchTextBox.Size = New System.Drawing.Size(42, 20)
        Me.SearchTextBox.TabIndex = 10
        Me.SearchTextBox.Text = StringDecoder.DecodeString("", 60391)
        Me.SearchTextBox.Visible = False
        '
        'PathTextBox
        '
        Me.PathTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PathTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathTextBox.Location = New System.Drawing.Point(307, 88)
        Me.PathTextBox.Name = StringDecoder.DecodeString("", 62535)
        Me.PathTextBox.Size = New System.Drawing.Size(383, 20)
        Me.PathTextBox.TabIndex = 9
        Me.PathTextBox.Text = StringDecoder.DecodeString("", 60391)
        '
        'ModeComboBox
        '
        Me.ModeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModeComboBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModeComboBox.Items.AddRange(New Object() {StringDecoder.DecodeString("", 60575), StringDecoder.DecodeString("", 57938)})
        Me.ModeComboBox.Location = New System.Drawing.Point(228, 88)
        Me.ModeComboBox.Name = StringDecoder.DecodeString("", 63115)
        Me.ModeComboBox.Size = New System.Drawing.Size(73, 21)
        Me.ModeComboBox.TabIndex = 8
        '
        'LocaleComboBox
        '
        Me.LocaleComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LocaleComboBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocaleComboBox.Location = New System.Drawing.Point(108, 88)
        Me.LocaleComboBox.Name = StringDecoder.DecodeString("", 61184)
        Me.LocaleComboBox.Size = New System.Drawing.Size(114, 21)
        Me.LocaleComboBox.TabIndex = 7
        '
        'ThemeComboBox
        '
        Me.ThemeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThemeComboBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThemeComboBox.Items.AddRange(New Object() {StringDecoder.DecodeString("", 61390), StringDecoder.DecodeString("", 60687)})
        Me.ThemeComboBox.Location = New System.Drawing.Point(36, 88)
        Me.ThemeComboBox.Name = StringDecoder.DecodeString("", 60696)
        Me.ThemeComboBox.Size = New System.Drawing.Size(64, 21)
        Me.ThemeComboBox.TabIndex = 6
        '
        'FilterLabel
        '
        Me.FilterLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.FilterLabel.Location = New System.Drawing.Point(3, 59)
        Me.FilterLabel.Name = StringDecoder.DecodeString("", 58639)
        Me.FilterLabel.Size = New System.Drawing.Size(99, 16)
        Me.FilterLabel.TabIndex = 2
        Me.FilterLabel.Text = StringDecoder.DecodeString("", 57571)
        Me.FilterLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilterBox
        '
        Me.FilterBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterBox.Location = New System.Drawing.Point(307, 56)
        Me.FilterBox.Name = StringDecoder.DecodeString("", 57730)
        Me.FilterBox.Size = New System.Drawing.Size(383, 20)
        Me.FilterBox.TabIndex = 5
        Me.FilterBox.Text = StringDecoder.DecodeString("", 60391)
        '
        'TypeComboBox
        '
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TypeComboBox.Items.AddRange(New Object() {StringDecoder.DecodeString("", 60575), StringDecoder.DecodeString("", 57938)})
        Me.TypeComboBox.Location = New System.Drawing.Point(228, 56)
        Me.TypeComboBox.Name = StringDecoder.DecodeString("", 57604)
        Me.TypeComboBox.Size = New System.Drawing.Size(73, 21)
        Me.TypeComboBox.TabIndex = 4
        '
        'FormatCombo
        '
        Me.FormatCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FormatCombo.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormatCombo.Location = New System.Drawing.Point(108, 56)
        Me.FormatCombo.Name = StringDecoder.DecodeString("", 57691)
        Me.FormatCombo.Size = New System.Drawing.Size(114, 21)
        Me.FormatCombo.TabIndex = 3
        '
        'FilterComboBox
        '
        Me.FilterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FilterComboBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterComboBox.FormattingEnabled = True
        Me.FilterComboBox.Items.AddRange(New Object() {StringDecoder.DecodeString("", 60391)})
        Me.FilterComboBox.Location = New System.Drawing.Point(108, 24)
        Me.FilterComboBox.Name = StringDecoder.DecodeString("", 63085)
        Me.FilterComboBox.Size = New System.Drawing.Size(193, 21)
        Me.FilterComboBox.TabIndex = 1
        '
        'FooterLabel
        '
        Me.FooterLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.FooterLabel.Location = New System.Drawing.Point(6, 27)
        Me.FooterLabel.Name = StringDecoder.DecodeString("", 57355)
        Me.FooterLabel.Size = New System.Drawing.Size(96, 16)
        Me.FooterLabel.TabIndex = 0
        Me.FooterLabel.Text = StringDecoder.DecodeString("", 60328)
        Me.FooterLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailsGrid
        '
        Me.DetailsGrid.AllowUserToAddRows = False
        Me.DetailsGrid.AllowUserToDeleteRows = False
        Me.DetailsGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Beige
        Me.DetailsGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DetailsGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsGrid.BackgroundColor = System.Drawing.Color.White
        Me.DetailsGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DetailsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DetailsGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.DetailsGrid.Location = New System.Drawing.Point(8, 172)
        Me.DetailsGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.DetailsGrid.MultiSelect = False
        Me.DetailsGrid.Name = StringDecoder.DecodeString("", 62537)
        Me.DetailsGrid.ReadOnly = True
        Me.DetailsGrid.RowHeadersVisible = False
        Me.DetailsGrid.RowHeadersWidth = 10
        Me.DetailsGrid.RowTemplate.Height = 20
        Me.DetailsGrid.Size = New System.Drawing.Size(701, 242)
        Me.DetailsGrid.TabIndex = 1
        '
        'CancelButton2
        '
        Me.CancelButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton2.Location = New System.Drawing.Point(560, 424)
        Me.CancelButton2.Name = StringDecoder.DecodeString("", 60953)
        Me.CancelButton2.Size = New System.Drawing.Size(72, 24)
        Me.CancelButton2.TabIndex = 3
        Me.CancelButton2.Text = StringDecoder.DecodeString("", 58822)
        '
        'DetailsTab
        '
        Me.DetailsTab.Controls.Add(Me.RefreshButton)
        Me.DetailsTab.Controls.Add(Me.ButtonPrint)
        Me.DetailsTab.Controls.Add(Me.ItemGrid)
        Me.DetailsTab.Controls.Add(Me.DetailsGroup)
        Me.DetailsTab.Controls.Add(Me.ApplyButton2)
        Me.DetailsTab.Location = New System.Drawing.Point(4, 22)
        Me.DetailsTab.Name = StringDecoder.DecodeString("", 62562)
        Me.DetailsTab.Size = New System.Drawing.Size(720, 458)
        Me.DetailsTab.TabIndex = 7
        Me.DetailsTab.Text = StringDecoder.DecodeString("", 62115)
        Me.DetailsTab.UseVisualStyleBackColor = True
        '
        'RefreshButton
        '
        Me.RefreshButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RefreshButton.Location = New System.Drawing.Point(482, 424)
        Me.RefreshButton.Name = StringDecoder.DecodeString("", 58047)
        Me.RefreshButton.Size = New System.Drawing.Size(72, 24)
        Me.RefreshButton.TabIndex = 2
        Me.RefreshButton.Text = StringDecoder.DecodeString("", 60393)
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonPrint.Enabled = False
        Me.ButtonPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonPrint.Location = New System.Drawing.Point(638, 424)
        Me.ButtonPrint.Name = StringDecoder.DecodeString("", 60331)
        Me.ButtonPrint.Size = New System.Drawing.Size(72, 24)
        Me.ButtonPrint.TabIndex = 4
        Me.ButtonPrint.Text = StringDecoder.DecodeString("", 61194)
        '
        'ItemGrid
        '
        Me.ItemGrid.AllowUserToAddRows = False
        Me.ItemGrid.AllowUserToDeleteRows = False
        Me.ItemGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Beige
        Me.ItemGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.ItemGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemGrid.BackgroundColor = System.Drawing.Color.White
        Me.ItemGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ItemGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ItemGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.ItemGrid.Location = New System.Drawing.Point(8, 108)
        Me.ItemGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.ItemGrid.MultiSelect = False
        Me.ItemGrid.Name = StringDecoder.DecodeString("", 58329)
        Me.ItemGrid.ReadOnly = True
        Me.ItemGrid.RowHeadersVisible = False
        Me.ItemGrid.RowHeadersWidth = 10
        Me.ItemGrid.RowTemplate.Height = 20
        Me.ItemGrid.Size = New System.Drawing.Size(701, 306)
        Me.ItemGrid.TabIndex = 1
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsGroup.Controls.Add(Me.SearchBox)
        Me.DetailsGroup.Controls.Add(Me.DatePicker)
        Me.DetailsGroup.Controls.Add(Me.DetailsLabel)
        Me.DetailsGroup.Controls.Add(Me.TitleLabel)
        Me.DetailsGroup.Location = New System.Drawing.Point(8, 8)
        Me.DetailsGroup.Name = StringDecoder.DecodeString("", 62573)
        Me.DetailsGroup.Size = New System.Drawing.Size(701, 88)
        Me.DetailsGroup.TabIndex = 0
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = StringDecoder.DecodeString("", 60226)
        '
        'SearchBox
        '
        Me.SearchBox.AcceptsReturn = True
        Me.SearchBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchBox.Location = New System.Drawing.Point(108, 24)
        Me.SearchBox.Name = StringDecoder.DecodeString("", 58716)
        Me.SearchBox.Size = New System.Drawing.Size(582, 20)
        Me.SearchBox.TabIndex = 1
        Me.SearchBox.Text = StringDecoder.DecodeString("", 60391)
        '
        'DatePicker
        '
        Me.DatePicker.CustomFormat = ""
        Me.DatePicker.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DatePicker.Location = New System.Drawing.Point(108, 55)
        Me.DatePicker.Name = StringDecoder.DecodeString("", 59590)
        Me.DatePicker.Size = New System.Drawing.Size(96, 20)
        Me.DatePicker.TabIndex = 4
        Me.DatePicker.Value = New Date(2009, 1, 1, 0, 0, 0, 0)
        '
        'DetailsLabel
        '
        Me.DetailsLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.DetailsLabel.Location = New System.Drawing.Point(6, 59)
        Me.DetailsLabel.Name = StringDecoder.DecodeString("", 61665)
        Me.DetailsLabel.Size = New System.Drawing.Size(96, 16)
        Me.DetailsLabel.TabIndex = 2
        Me.DetailsLabel.Text = StringDecoder.DecodeString("", 59321)
        Me.DetailsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.TitleLabel.Location = New System.Drawing.Point(6, 27)
        Me.TitleLabel.Name = StringDecoder.DecodeString("", 57576)
        Me.TitleLabel.Size = New System.Drawing.Size(96, 16)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = StringDecoder.DecodeString("", 63695)
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ApplyButton2
        '
        Me.ApplyButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton2.Location = New System.Drawing.Point(560, 424)
        Me.ApplyButton2.Name = StringDecoder.DecodeString("", 60282)
        Me.ApplyButton2.Size = New System.Drawing.Size(72, 24)
        Me.ApplyButton2.TabIndex = 3
        Me.ApplyButton2.Text = StringDecoder.DecodeString("", 58822)
        '
        'LogTab
        '
        Me.LogTab.Controls.Add(Me.ExportButton)
        Me.LogTab.Controls.Add(Me.ButtonRefresh)
        Me.LogTab.Controls.Add(Me.ResultsGrid2)
        Me.LogTab.Controls.Add(Me.ExportGroup)
        Me.LogTab.Controls.Add(Me.SearchButton)
        Me.LogTab.Location = New System.Drawing.Point(4, 22)
        Me.LogTab.Name = StringDecoder.DecodeString("", 59138)
        Me.LogTab.Size = New System.Drawing.Size(720, 458)
        Me.LogTab.TabIndex = 4
        Me.LogTab.Text = StringDecoder.DecodeString("", 63239)
        Me.LogTab.UseVisualStyleBackColor = True
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportButton.Location = New System.Drawing.Point(482, 424)
        Me.ExportButton.Name = StringDecoder.DecodeString("", 60925)
        Me.ExportButton.Size = New System.Drawing.Size(72, 24)
        Me.ExportButton.TabIndex = 2
        Me.ExportButton.Text = StringDecoder.DecodeString("", 60393)
        '
        'ButtonRefresh
        '
        Me.ButtonRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonRefresh.Location = New System.Drawing.Point(638, 424)
        Me.ButtonRefresh.Name = StringDecoder.DecodeString("", 59518)
        Me.ButtonRefresh.Size = New System.Drawing.Size(72, 24)
        Me.ButtonRefresh.TabIndex = 4
        Me.ButtonRefresh.Text = StringDecoder.DecodeString("", 61194)
        '
        'ResultsGrid2
        '
        Me.ResultsGrid2.AllowUserToAddRows = False
        Me.ResultsGrid2.AllowUserToDeleteRows = False
        Me.ResultsGrid2.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Beige
        Me.ResultsGrid2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.ResultsGrid2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultsGrid2.BackgroundColor = System.Drawing.Color.White
        Me.ResultsGrid2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ResultsGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid2.GridColor = System.Drawing.Color.Gainsboro
        Me.ResultsGrid2.Location = New System.Drawing.Point(8, 76)
        Me.ResultsGrid2.Margin = New System.Windows.Forms.Padding(1)
        Me.ResultsGrid2.MultiSelect = False
        Me.ResultsGrid2.Name = StringDecoder.DecodeString("", 60485)
        Me.ResultsGrid2.ReadOnly = True
        Me.ResultsGrid2.RowHeadersVisible = False
        Me.ResultsGrid2.RowHeadersWidth = 10
        Me.ResultsGrid2.RowTemplate.Height = 20
        Me.ResultsGrid2.Size = New System.Drawing.Size(701, 338)
        Me.ResultsGrid2.TabIndex = 1
        '
        'ExportGroup
        '
        Me.ExportGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportGroup.Controls.Add(Me.QueryTextBox)
        Me.ExportGroup.Controls.Add(Me.CountLabel2)
        Me.ExportGroup.Location = New System.Drawing.Point(8, 8)
        Me.ExportGroup.Name = StringDecoder.DecodeString("", 63374)
        Me.ExportGroup.Size = New System.Drawing.Size(701, 56)
        Me.ExportGroup.TabIndex = 0
        Me.ExportGroup.TabStop = False
        Me.ExportGroup.Text = StringDecoder.DecodeString("", 58782)
        '
        'QueryTextBox
        '
        Me.QueryTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.QueryTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueryTextBox.Location = New System.Drawing.Point(108, 24)
        Me.QueryTextBox.Name = StringDecoder.DecodeString("", 58566)
        Me.QueryTextBox.Size = New System.Drawing.Size(582, 20)
        Me.QueryTextBox.TabIndex = 10
        Me.QueryTextBox.Text = StringDecoder.DecodeString("", 60391)
        '
        'CountLabel2
        '
        Me.CountLabel2.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel2.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CountLabel2.Location = New System.Drawing.Point(6, 27)
        Me.CountLabel2.Name = StringDecoder.DecodeString("", 60631)
        Me.CountLabel2.Size = New System.Drawing.Size(96, 16)
        Me.CountLabel2.TabIndex = 0
        Me.CountLabel2.Text = StringDecoder.DecodeString("", 58371)
        Me.CountLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SearchButton
        '
        Me.SearchButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchButton.Location = New System.Drawing.Point(560, 424)
        Me.SearchButton.Name = StringDecoder.DecodeString("", 60375)
        Me.SearchButton.Size = New System.Drawing.Size(72, 24)
        Me.SearchButton.TabIndex = 3
        Me.SearchButton.Text = StringDecoder.DecodeString("", 58822)
        '
        'ResultsTab
        '
        Me.ResultsTab.Controls.Add(Me.ImportButton)
        Me.ResultsTab.Controls.Add(Me.ApplyButton)
        Me.ResultsTab.Controls.Add(Me.ResultsGrid)
        Me.ResultsTab.Controls.Add(Me.ResultsGroup)
        Me.ResultsTab.Controls.Add(Me.ResetButton)
        Me.ResultsTab.Location = New System.Drawing.Point(4, 22)
        Me.ResultsTab.Name = StringDecoder.DecodeString("", 61232)
        Me.ResultsTab.Size = New System.Drawing.Size(720, 458)
        Me.ResultsTab.TabIndex = 5
        Me.ResultsTab.Text = StringDecoder.DecodeString("", 62472)
        Me.ResultsTab.UseVisualStyleBackColor = True
        '
        'ImportButton
        '
        Me.ImportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImportButton.Location = New System.Drawing.Point(482, 424)
        Me.ImportButton.Name = StringDecoder.DecodeString("", 60784)
        Me.ImportButton.Size = New System.Drawing.Size(72, 24)
        Me.ImportButton.TabIndex = 2
        Me.ImportButton.Text = StringDecoder.DecodeString("", 60393)
        '
        'ApplyButton
        '
        Me.ApplyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ApplyButton.Location = New System.Drawing.Point(638, 424)
        Me.ApplyButton.Name = StringDecoder.DecodeString("", 59849)
        Me.ApplyButton.Size = New System.Drawing.Size(72, 24)
        Me.ApplyButton.TabIndex = 4
        Me.ApplyButton.Text = StringDecoder.DecodeString("", 61194)
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Beige
        Me.ResultsGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.ResultsGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultsGrid.BackgroundColor = System.Drawing.Color.White
        Me.ResultsGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.ResultsGrid.Location = New System.Drawing.Point(8, 76)
        Me.ResultsGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.ResultsGrid.MultiSelect = False
        Me.ResultsGrid.Name = StringDecoder.DecodeString("", 57659)
        Me.ResultsGrid.ReadOnly = True
        Me.ResultsGrid.RowHeadersVisible = False
        Me.ResultsGrid.RowHeadersWidth = 10
        Me.ResultsGrid.RowTemplate.Height = 20
        Me.ResultsGrid.Size = New System.Drawing.Size(701, 338)
        Me.ResultsGrid.TabIndex = 1
        '
        'ResultsGroup
        '
        Me.ResultsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultsGroup.Controls.Add(Me.CommentTextBox)
        Me.ResultsGroup.Controls.Add(Me.CountLabel)
        Me.ResultsGroup.Location = New System.Drawing.Point(8, 8)
        Me.ResultsGroup.Name = StringDecoder.DecodeString("", 58510)
        Me.ResultsGroup.Size = New System.Drawing.Size(701, 56)
        Me.ResultsGroup.TabIndex = 0
        Me.ResultsGroup.TabStop = False
        Me.ResultsGroup.Text = StringDecoder.DecodeString("", 58823)
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommentTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommentTextBox.Location = New System.Drawing.Point(108, 24)
        Me.CommentTextBox.Name = StringDecoder.DecodeString("", 62648)
        Me.CommentTextBox.Size = New System.Drawing.Size(582, 20)
        Me.CommentTextBox.TabIndex = 1
        Me.CommentTextBox.Text = StringDecoder.DecodeString("", 60391)
        '
        'CountLabel
        '
        Me.CountLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CountLabel.Location = New System.Drawing.Point(6, 27)
        Me.CountLabel.Name = StringDecoder.DecodeString("", 61428)
        Me.CountLabel.Size = New System.Drawing.Size(96, 16)
        Me.CountLabel.TabIndex = 0
        Me.CountLabel.Text = StringDecoder.DecodeString("", 63695)
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ResetButton
        '
        Me.ResetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResetButton.Location = New System.Drawing.Point(560, 424)
        Me.ResetButton.Name = StringDecoder.DecodeString("", 63533)
        Me.ResetButton.Size = New System.Drawing.Size(72, 24)
        Me.ResetButton.TabIndex = 3
        Me.ResetButton.Text = StringDecoder.DecodeString("", 58822)
        '
        'FifthTab
        '
        Me.FifthTab.Controls.Add(Me.PrintButton)
        Me.FifthTab.Controls.Add(Me.ButtonCopy)
        Me.FifthTab.Controls.Add(Me.ItemsGrid)
        Me.FifthTab.Controls.Add(Me.FilterGroup)
        Me.FifthTab.Controls.Add(Me.TertiaryButton)
        Me.FifthTab.Location = New System.Drawing.Point(4, 22)
        Me.FifthTab.Name = StringDecoder.DecodeString("", 63315)
        Me.FifthTab.Size = New System.Drawing.Size(720, 458)
        Me.FifthTab.TabIndex = 6
        Me.FifthTab.Text = StringDecoder.DecodeString("", 60107)
        Me.FifthTab.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.Location = New System.Drawing.Point(482, 424)
        Me.PrintButton.Name = StringDecoder.DecodeString("", 63178)
        Me.PrintButton.Size = New System.Drawing.Size(72, 24)
        Me.PrintButton.TabIndex = 2
        Me.PrintButton.Text = StringDecoder.DecodeString("", 60393)
        '
        'ButtonCopy
        '
        Me.ButtonCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonCopy.Location = New System.Drawing.Point(638, 424)
        Me.ButtonCopy.Name = StringDecoder.DecodeString("", 59333)
        Me.ButtonCopy.Size = New System.Drawing.Size(72, 24)
        Me.ButtonCopy.TabIndex = 4
        Me.ButtonCopy.Text = StringDecoder.DecodeString("", 61194)
        '
        'ItemsGrid
        '
        Me.ItemsGrid.AllowUserToAddRows = False
        Me.ItemsGrid.AllowUserToDeleteRows = False
        Me.ItemsGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Beige
        Me.ItemsGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.ItemsGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemsGrid.BackgroundColor = System.Drawing.Color.White
        Me.ItemsGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ItemsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ItemsGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.ItemsGrid.Location = New System.Drawing.Point(8, 76)
        Me.ItemsGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.ItemsGrid.MultiSelect = False
        Me.ItemsGrid.Name = StringDecoder.DecodeString("", 57552)
        Me.ItemsGrid.ReadOnly = True
        Me.ItemsGrid.RowHeadersVisible = False
        Me.ItemsGrid.RowHeadersWidth = 10
        Me.ItemsGrid.RowTemplate.Height = 20
        Me.ItemsGrid.Size = New System.Drawing.Size(701, 338)
        Me.ItemsGrid.TabIndex = 1
        '
        'FilterGroup
        '
        Me.FilterGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterGroup.Controls.Add(Me.InputBox)
        Me.FilterGroup.Controls.Add(Me.StatusLabel)
        Me.FilterGroup.Location = New System.Drawing.Point(8, 8)
        Me.FilterGroup.Name = StringDecoder.DecodeString("", 60711)
        Me.FilterGroup.Size = New System.Drawing.Size(701, 56)
        Me.FilterGroup.TabIndex = 0
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = StringDecoder.DecodeString("", 60093)
        '
        'InputBox
        '
        Me.InputBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InputBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputBox.Location = New System.Drawing.Point(108, 24)
        Me.InputBox.Name = StringDecoder.DecodeString("", 60130)
        Me.InputBox.Size = New System.Drawing.Size(582, 20)
        Me.InputBox.TabIndex = 1
        Me.InputBox.Text = StringDecoder.DecodeString("", 60391)
        '
        'StatusLabel
        '
        Me.StatusLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.StatusLabel.Location = New System.Drawing.Point(6, 27)
        Me.StatusLabel.Name = StringDecoder.DecodeString("", 61676)
        Me.StatusLabel.Size = New System.Drawing.Size(96, 16)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.Text = StringDecoder.DecodeString("", 63695)
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TertiaryButton
        '
        Me.TertiaryButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TertiaryButton.Location = New System.Drawing.Point(560, 424)
        Me.TertiaryButton.Name = StringDecoder.DecodeString("", 60382)
        Me.TertiaryButton.Size = New System.Drawing.Size(72, 24)
        Me.TertiaryButton.TabIndex = 3
        Me.TertiaryButton.Text = StringDecoder.DecodeString("", 58822)
        '
        'DetailsTabPage
        '
        Me.DetailsTabPage.Controls.Add(Me.DeleteButton)
        Me.DetailsTabPage.Controls.Add(Me.SaveButton)
        Me.DetailsTabPage.Controls.Add(Me.CloseButton)
        Me.DetailsTabPage.Controls.Add(Me.ResultsGrid3)
        Me.DetailsTabPage.Controls.Add(Me.FilterGroupBox)
        Me.DetailsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.DetailsTabPage.Name = StringDecoder.DecodeString("", 63174)
        Me.DetailsTabPage.Size = New System.Drawing.Size(720, 458)
        Me.DetailsTabPage.TabIndex = 8
        Me.DetailsTabPage.Text = StringDecoder.DecodeString("", 58668)
        Me.DetailsTabPage.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Location = New System.Drawing.Point(482, 424)
        Me.DeleteButton.Name = StringDecoder.DecodeString("", 58026)
        Me.DeleteButton.Size = New System.Drawing.Size(72, 24)
        Me.DeleteButton.TabIndex = 8
        Me.DeleteButton.Text = StringDecoder.DecodeString("", 60393)
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SaveButton.Location = New System.Drawing.Point(638, 424)
        Me.SaveButton.Name = StringDecoder.DecodeString("", 61259)
        Me.SaveButton.Size = New System.Drawing.Size(72, 24)
        Me.SaveButton.TabIndex = 10
        Me.SaveButton.Text = StringDecoder.DecodeString("", 61194)
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(560, 424)
        Me.CloseButton.Name = StringDecoder.DecodeString("", 58662)
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 9
        Me.CloseButton.Text = StringDecoder.DecodeString("", 58822)
        '
        'ResultsGrid3
        '
        Me.ResultsGrid3.AllowUserToAddRows = False
        Me.ResultsGrid3.AllowUserToDeleteRows = False
        Me.ResultsGrid3.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Beige
        Me.ResultsGrid3.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.ResultsGrid3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultsGrid3.BackgroundColor = System.Drawing.Color.White
        Me.ResultsGrid3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ResultsGrid3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodeColumn, Me.ValueColumn, Me.DateColumn, Me.IdColumn, Me.NoteColumn})
        Me.ResultsGrid3.GridColor = System.Drawing.Color.Gainsboro
        Me.ResultsGrid3.Location = New System.Drawing.Point(8, 143)
        Me.ResultsGrid3.Margin = New System.Windows.Forms.Padding(1)
        Me.ResultsGrid3.MultiSelect = False
        Me.ResultsGrid3.Name = StringDecoder.DecodeString("", 57570)
        Me.ResultsGrid3.ReadOnly = True
        Me.ResultsGrid3.RowHeadersVisible = False
        Me.ResultsGrid3.RowHeadersWidth = 10
        Me.ResultsGrid3.RowTemplate.Height = 20
        Me.ResultsGrid3.Size = New System.Drawing.Size(701, 271)
        Me.ResultsGrid3.TabIndex = 7
        '
        'CodeColumn
        '
        Me.CodeColumn.HeaderText = StringDecoder.DecodeString("", 61935)
        Me.CodeColumn.Name = StringDecoder.DecodeString("", 60377)
        Me.CodeColumn.ReadOnly = True
        Me.CodeColumn.Width = 140
        '
        'ValueColumn
        '
        Me.ValueColumn.HeaderText = StringDecoder.DecodeString("", 62149)
        Me.ValueColumn.Name = StringDecoder.DecodeString("", 59436)
        Me.ValueColumn.ReadOnly = True
        Me.ValueColumn.Width = 130
        '
        'DateColumn
        '
        Me.DateColumn.HeaderText = StringDecoder.DecodeString("", 58281)
        Me.DateColumn.Name = StringDecoder.DecodeString("", 58196)
        Me.DateColumn.ReadOnly = True
        Me.DateColumn.Width = 60
        '
        'IdColumn
        '
        Me.IdColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.IdColumn.FillWeight = 50.0!
        Me.IdColumn.HeaderText = StringDecoder.DecodeString("", 59468)
        Me.IdColumn.Name = StringDecoder.DecodeString("", 57675)
        Me.IdColumn.ReadOnly = True
        '
        'NoteColumn
        '
        Me.NoteColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NoteColumn.FillWeight = 10.0!
        Me.NoteColumn.HeaderText = StringDecoder.DecodeString("", 62963)
        Me.NoteColumn.MinimumWidth = 125
        Me.NoteColumn.Name = StringDecoder.DecodeString("", 60404)
        Me.NoteColumn.ReadOnly = True
        '
        'FilterGroupBox
        '
        Me.FilterGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterGroupBox.Controls.Add(Me.TitleLabel2)
        Me.FilterGroupBox.Controls.Add(Me.CategoryComboBox)
        Me.FilterGroupBox.Controls.Add(Me.CountLabel3)
        Me.FilterGroupBox.Controls.Add(Me.StatusComboBox)
        Me.FilterGroupBox.Controls.Add(Me.DescriptionLabel)
        Me.FilterGroupBox.Controls.Add(Me.TypeComboBox2)
        Me.FilterGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.FilterGroupBox.Name = StringDecoder.DecodeString("", 60473)
        Me.FilterGroupBox.Size = New System.Drawing.Size(701, 123)
        Me.FilterGroupBox.TabIndex = 1
        Me.FilterGroupBox.TabStop = False
        Me.FilterGroupBox.Text = StringDecoder.DecodeString("", 58323)
        '
        'TitleLabel2
        '
        Me.TitleLabel2.Location = New System.Drawing.Point(19, 91)
        Me.TitleLabel2.Name = StringDecoder.DecodeString("", 58583)
        Me.TitleLabel2.Size = New System.Drawing.Size(83, 14)
        Me.TitleLabel2.TabIndex = 20
        Me.TitleLabel2.Text = StringDecoder.DecodeString("", 61417)
        Me.TitleLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CategoryComboBox
        '
        Me.CategoryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryComboBox.FormattingEnabled = True
        Me.CategoryComboBox.Items.AddRange(New Object() {StringDecoder.DecodeString("", 60391)})
        Me.CategoryComboBox.Location = New System.Drawing.Point(108, 88)
        Me.CategoryComboBox.Name = StringDecoder.DecodeString("", 61683)
        Me.CategoryComboBox.Size = New System.Drawing.Size(253, 21)
        Me.CategoryComboBox.Sorted = True
        Me.CategoryComboBox.TabIndex = 19
        '
        'CountLabel3
        '
        Me.CountLabel3.Location = New System.Drawing.Point(19, 59)
        Me.CountLabel3.Name = StringDecoder.DecodeString("", 60612)
        Me.CountLabel3.Size = New System.Drawing.Size(83, 14)
        Me.CountLabel3.TabIndex = 18
        Me.CountLabel3.Text = StringDecoder.DecodeString("", 59632)
        Me.CountLabel3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusComboBox
        '
        Me.StatusComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StatusComboBox.FormattingEnabled = True
        Me.StatusComboBox.Items.AddRange(New Object() {StringDecoder.DecodeString("", 60391)})
        Me.StatusComboBox.Location = New System.Drawing.Point(108, 56)
        Me.StatusComboBox.Name = StringDecoder.DecodeString("", 57834)
        Me.StatusComboBox.Size = New System.Drawing.Size(253, 21)
        Me.StatusComboBox.Sorted = True
        Me.StatusComboBox.TabIndex = 17
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(19, 27)
        Me.DescriptionLabel.Name = StringDecoder.DecodeString("", 59122)
        Me.DescriptionLabel.Size = New System.Drawing.Size(83, 14)
        Me.DescriptionLabel.TabIndex = 16
        Me.DescriptionLabel.Text = StringDecoder.DecodeString("", 60037)
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TypeComboBox2
        '
        Me.TypeComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox2.FormattingEnabled = True
        Me.TypeComboBox2.Items.AddRange(New Object() {StringDecoder.DecodeString("", 60391)})
        Me.TypeComboBox2.Location = New System.Drawing.Point(108, 24)
        Me.TypeComboBox2.Name = StringDecoder.DecodeString("", 63251)
        Me.TypeComboBox2.Size = New System.Drawing.Size(253, 21)
        Me.TypeComboBox2.Sorted = True
        Me.TypeComboBox2.TabIndex = 15
        '
        'HintLabel
        '
        Me.HintLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.HintLabel.Location = New System.Drawing.Point(89, 506)
        Me.HintLabel.Name = StringDecoder.DecodeString("", 62513)
        Me.HintLabel.Size = New System.Drawing.Size(66, 13)
        Me.HintLabel.TabIndex = 2
        Me.HintLabel.Text = StringDecoder.DecodeString("", 61013)
        '
        'CategoryCombo
        '
        Me.CategoryCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CategoryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryCombo.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CategoryCombo.Location = New System.Drawing.Point(11, 503)
        Me.CategoryCombo.Name = StringDecoder.DecodeString("", 62078)
        Me.CategoryCombo.Size = New System.Drawing.Size(72, 21)
        Me.CategoryCombo.TabIndex = 1
        '
        'ActionButton
        '
        Me.ActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ActionButton.Location = New System.Drawing.Point(666, 500)
        Me.ActionButton.Name = StringDecoder.DecodeString("", 61678)
        Me.ActionButton.Size = New System.Drawing.Size(72, 24)
        Me.ActionButton.TabIndex = 3
        Me.ActionButton.Text = StringDecoder.DecodeString("", 60409)
        '
        'PrintJob
        '
        Me.PrintJob.DocumentName = StringDecoder.DecodeString("", 58142)
        '
        'OpenDialog
        '
        Me.OpenDialog.FileName = StringDecoder.DecodeString("", 58074)
        '
        'ItemContextMenu
        '
        Me.ItemContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemOne, Me.MenuItemTwo, Me.MenuItemThree, Me.MenuItemFour, Me.MenuItemFive, Me.MenuItemSix, Me.MenuItemSeven, Me.MenuItemEight, Me.MenuItemNine, Me.MenuItemTen, Me.MenuItemEleven, Me.MenuItemTwelve, Me.MenuItemThirteen, Me.MenuItemFourteen})
        Me.ItemContextMenu.Name = StringDecoder.DecodeString("", 62922)
        Me.ItemContextMenu.Size = New System.Drawing.Size(140, 312)
        '
        'MenuItemOne
        '
        Me.MenuItemOne.Name = StringDecoder.DecodeString("", 62326)
        Me.MenuItemOne.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemOne.Text = StringDecoder.DecodeString("", 61084)
        '
        'MenuItemTwo
        '
        Me.MenuItemTwo.Name = StringDecoder.DecodeString("", 61853)
        Me.MenuItemTwo.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemTwo.Text = StringDecoder.DecodeString("", 60246)
        '
        'MenuItemThree
        '
        Me.MenuItemThree.Name = StringDecoder.DecodeString("", 59072)
        Me.MenuItemThree.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemThree.Text = StringDecoder.DecodeString("", 58278)
        '
        'MenuItemFour
        '
        Me.MenuItemFour.Name = StringDecoder.DecodeString("", 58653)
        Me.MenuItemFour.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemFour.Text = StringDecoder.DecodeString("", 62026)
        '
        'MenuItemFive
        '
        Me.MenuItemFive.Name = StringDecoder.DecodeString("", 63258)
        Me.MenuItemFive.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemFive.Text = StringDecoder.DecodeString("", 63586)
        '
        'MenuItemSix
        '
        Me.MenuItemSix.Name = StringDecoder.DecodeString("", 58957)
        Me.MenuItemSix.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemSix.Text = StringDecoder.DecodeString("", 63574)
        '
        'MenuItemSeven
        '
        Me.MenuItemSeven.Name = StringDecoder.DecodeString("", 62935)
        Me.MenuItemSeven.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemSeven.Text = StringDecoder.DecodeString("", 62558)
        '
        'MenuItemEight
        '
        Me.MenuItemEight.Name = StringDecoder.DecodeString("", 59181)
        Me.MenuItemEight.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemEight.Text = StringDecoder.DecodeString("", 60052)
        '
        'MenuItemNine
        '
        Me.MenuItemNine.Name = StringDecoder.DecodeString("", 57741)
        Me.MenuItemNine.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemNine.Text = StringDecoder.DecodeString("", 62836)
        '
        'MenuItemTen
        '
        Me.MenuItemTen.Name = StringDecoder.DecodeString("", 59832)
        Me.MenuItemTen.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemTen.Text = StringDecoder.DecodeString("", 58384)
        '
        'MenuItemEleven
        '
        Me.MenuItemEleven.Name = StringDecoder.DecodeString("", 61376)
        Me.MenuItemEleven.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemEleven.Text = StringDecoder.DecodeString("", 60862)
        '
        'MenuItemTwelve
        '
        Me.MenuItemTwelve.Name = StringDecoder.DecodeString("", 62421)
        Me.MenuItemTwelve.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemTwelve.Text = StringDecoder.DecodeString("", 61713)
        '
        'MenuItemThirteen
        '
        Me.MenuItemThirteen.Name = StringDecoder.DecodeString("", 59599)
        Me.MenuItemThirteen.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemThirteen.Text = StringDecoder.DecodeString("", 59162)
        '
        'MenuItemFourteen
        '
        Me.MenuItemFourteen.Name = StringDecoder.DecodeString("", 58266)
        Me.MenuItemFourteen.Size = New System.Drawing.Size(139, 22)
        Me.MenuItemFourteen.Text = StringDecoder.DecodeString("", 62171)
        '
        'TrayContextMenu
        '
        Me.TrayContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TwentyThirdMenuItem, Me.ExportSeparator, Me.OpenMenuItem, Me.ViewMenuItem, Me.FirstSeparator, Me.MenuItem})
        Me.TrayContextMenu.Name = StringDecoder.DecodeString("", 61556)
        Me.TrayContextMenu.Size = New System.Drawing.Size(191, 104)
        '
        'TwentyThirdMenuItem
        '
        Me.TwentyThirdMenuItem.Name = StringDecoder.DecodeString("", 59596)
        Me.TwentyThirdMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.TwentyThirdMenuItem.Text = StringDecoder.DecodeString("", 63393)
        '
        'ExportSeparator
        '
        Me.ExportSeparator.Name = StringDecoder.DecodeString("", 61131)
        Me.ExportSeparator.Size = New System.Drawing.Size(187, 6)
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveMenuItem, Me.ExitMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.FifthSeparator2, Me.DeleteMenuItem})
        Me.OpenMenuItem.Name = StringDecoder.DecodeString("", 58985)
        Me.OpenMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.OpenMenuItem.Text = StringDecoder.DecodeString("", 61677)
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = StringDecoder.DecodeString("", 59961)
        Me.SaveMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.SaveMenuItem.Text = StringDecoder.DecodeString("", 58359)
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = StringDecoder.DecodeString("", 63645)
        Me.ExitMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.ExitMenuItem.Text = StringDecoder.DecodeString("", 58966)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = StringDecoder.DecodeString("", 61591)
        Me.CopyMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.CopyMenuItem.Text = StringDecoder.DecodeString("", 57415)
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Name = StringDecoder.DecodeString("", 62524)
        Me.PasteMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.PasteMenuItem.Text = StringDecoder.DecodeString("", 58785)
        '
        'FifthSeparator2
        '
        Me.FifthSeparator2.Name = StringDecoder.DecodeString("", 58607)
        Me.FifthSeparator2.Size = New System.Drawing.Size(132, 6)
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = StringDecoder.DecodeString("", 63294)
        Me.DeleteMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.DeleteMenuItem.Text = StringDecoder.DecodeString("", 60892)
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintMenuItem2, Me.AboutMenuItem, Me.HelpMenuItem, Me.RenameMenuItem, Me.MenuSeparator2, Me.OptionsMenuItem, Me.PropertiesMenuItem, Me.HelpMenuItem2, Me.MenuSeparator, Me.EditMenuItem, Me.RefreshMenuItem, Me.FileMenuItem})
        Me.ViewMenuItem.Name = StringDecoder.DecodeString("", 60838)
        Me.ViewMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ViewMenuItem.Text = StringDecoder.DecodeString("", 62457)
        '
        'PrintMenuItem2
        '
        Me.PrintMenuItem2.Name = StringDecoder.DecodeString("", 60789)
        Me.PrintMenuItem2.Size = New System.Drawing.Size(234, 22)
        Me.PrintMenuItem2.Text = StringDecoder.DecodeString("", 61978)
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = StringDecoder.DecodeString("", 57440)
        Me.AboutMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.AboutMenuItem.Text = StringDecoder.DecodeString("", 62077)
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = StringDecoder.DecodeString("", 58907)
        Me.HelpMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.HelpMenuItem.Text = StringDecoder.DecodeString("", 57894)
        '
        'RenameMenuItem
        '
        Me.RenameMenuItem.Name = StringDecoder.DecodeString("", 62765)
        Me.RenameMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.RenameMenuItem.Text = StringDecoder.DecodeString("", 59606)
        '
        'MenuSeparator2
        '
        Me.MenuSeparator2.Name = StringDecoder.DecodeString("", 61684)
        Me.MenuSeparator2.Size = New System.Drawing.Size(231, 6)
        '
        'OptionsMenuItem
        '
        Me.OptionsMenuItem.Name = StringDecoder.DecodeString("", 61716)
        Me.OptionsMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.OptionsMenuItem.Text = StringDecoder.DecodeString("", 61108)
        '
        'PropertiesMenuItem
        '
        Me.PropertiesMenuItem.Name = StringDecoder.DecodeString("", 60626)
        Me.PropertiesMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.PropertiesMenuItem.Text = StringDecoder.DecodeString("", 58086)
        '
        'HelpMenuItem2
        '
        Me.HelpMenuItem2.Name = StringDecoder.DecodeString("", 60294)
        Me.HelpMenuItem2.Size = New System.Drawing.Size(234, 22)
        Me.HelpMenuItem2.Text = StringDecoder.DecodeString("", 62779)
        '
        'MenuSeparator
        '
        Me.MenuSeparator.Name = StringDecoder.DecodeString("", 58215)
        Me.MenuSeparator.Size = New System.Drawing.Size(231, 6)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = StringDecoder.DecodeString("", 58151)
        Me.EditMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.EditMenuItem.Text = StringDecoder.DecodeString("", 61552)
        '
        'RefreshMenuItem
        '
        Me.RefreshMenuItem.Name = StringDecoder.DecodeString("", 57914)
        Me.RefreshMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.RefreshMenuItem.Text = StringDecoder.DecodeString("", 62735)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = StringDecoder.DecodeString("", 58965)
        Me.FileMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.FileMenuItem.Text = StringDecoder.DecodeString("", 61605)
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = StringDecoder.DecodeString("", 62144)
        Me.FirstSeparator.Size = New System.Drawing.Size(187, 6)
        '
        'MenuItem
        '
        Me.MenuItem.Name = StringDecoder.DecodeString("", 62036)
        Me.MenuItem.Size = New System.Drawing.Size(190, 22)
        Me.MenuItem.Text = StringDecoder.DecodeString("", 59682)
        '
        'ListContextMenu
        '
        Me.ListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TwentyFourthMenuItem, Me.SeventhSeparator, Me.SortMenuItem, Me.RedoMenuItem, Me.FourthSeparator2, Me.HistoryMenuItem})
        Me.ListContextMenu.Name = StringDecoder.DecodeString("", 61556)
        Me.ListContextMenu.Size = New System.Drawing.Size(184, 104)
        '
        'TwentyFourthMenuItem
        '
        Me.TwentyFourthMenuItem.Name = StringDecoder.DecodeString("", 59682)
        Me.TwentyFourthMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.TwentyFourthMenuItem.Text = StringDecoder.DecodeString("", 62310)
        '
        'SeventhSeparator
        '
        Me.SeventhSeparator.Name = StringDecoder.DecodeString("", 63482)
        Me.SeventhSeparator.Size = New System.Drawing.Size(180, 6)
        '
        'SortMenuItem
        '
        Me.SortMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilterMenuItem, Me.CloseMenuItem, Me.ZoomMenuItem, Me.SixthSeparator, Me.PrintMenuItem, Me.UndoMenuItem, Me.TwentySeventhMenuItem})
        Me.SortMenuItem.Name = StringDecoder.DecodeString("", 62159)
        Me.SortMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.SortMenuItem.Text = StringDecoder.DecodeString("", 57512)
        '
        'FilterMenuItem
        '
        Me.FilterMenuItem.Name = StringDecoder.DecodeString("", 59366)
        Me.FilterMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.FilterMenuItem.Text = StringDecoder.DecodeString("", 58359)
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Name = StringDecoder.DecodeString("", 58123)
        Me.CloseMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.CloseMenuItem.Text = StringDecoder.DecodeString("", 57415)
        '
        'ZoomMenuItem
        '
        Me.ZoomMenuItem.Name = StringDecoder.DecodeString("", 63547)
        Me.ZoomMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.ZoomMenuItem.Text = StringDecoder.DecodeString("", 58785)
        '
        'SixthSeparator
        '
        Me.SixthSeparator.Name = StringDecoder.DecodeString("", 61525)
        Me.SixthSeparator.Size = New System.Drawing.Size(257, 6)
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = StringDecoder.DecodeString("", 61188)
        Me.PrintMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.PrintMenuItem.Text = StringDecoder.DecodeString("", 59881)
        '
        'UndoMenuItem
        '
        Me.UndoMenuItem.Name = StringDecoder.DecodeString("", 63280)
        Me.UndoMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.UndoMenuItem.Text = StringDecoder.DecodeString("", 61865)
        '
        'TwentySeventhMenuItem
        '
        Me.TwentySeventhMenuItem.Name = StringDecoder.DecodeString("", 58135)
        Me.TwentySeventhMenuItem.Size = New System.Drawing.Size(260, 22)
        Me.TwentySeventhMenuItem.Text = StringDecoder.DecodeString("", 62537)
        '
        'RedoMenuItem
        '
        Me.RedoMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutMenuItem, Me.CopyAllMenuItem, Me.ThirdSeparator, Me.HelpMenuItem3, Me.SelectAllMenuItem})
        Me.RedoMenuItem.Name = StringDecoder.DecodeString("", 59120)
        Me.RedoMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.RedoMenuItem.Text = StringDecoder.DecodeString("", 62990)
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Name = StringDecoder.DecodeString("", 58616)
        Me.CutMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.CutMenuItem.Text = StringDecoder.DecodeString("", 59606)
        '
        'CopyAllMenuItem
        '
        Me.CopyAllMenuItem.Name = StringDecoder.DecodeString("", 60916)
        Me.CopyAllMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.CopyAllMenuItem.Text = StringDecoder.DecodeString("", 57344)
        '
        'ThirdSeparator
        '
        Me.ThirdSeparator.Name = StringDecoder.DecodeString("", 63611)
        Me.ThirdSeparator.Size = New System.Drawing.Size(214, 6)
        '
        'HelpMenuItem3
        '
        Me.HelpMenuItem3.Name = StringDecoder.DecodeString("", 62977)
        Me.HelpMenuItem3.Size = New System.Drawing.Size(217, 22)
        Me.HelpMenuItem3.Text = StringDecoder.DecodeString("", 61006)
        '
        'SelectAllMenuItem
        '
        Me.SelectAllMenuItem.Name = StringDecoder.DecodeString("", 60573)
        Me.SelectAllMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SelectAllMenuItem.Text = StringDecoder.DecodeString("", 62735)
        '
        'FourthSeparator2
        '
        Me.FourthSeparator2.Name = StringDecoder.DecodeString("", 62137)
        Me.FourthSeparator2.Size = New System.Drawing.Size(180, 6)
        '
        'HistoryMenuItem
        '
        Me.HistoryMenuItem.Name = StringDecoder.DecodeString("", 62507)
        Me.HistoryMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.HistoryMenuItem.Text = StringDecoder.DecodeString("", 59682)
        '
        'BottomStatusStrip
        '
        Me.BottomStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel4})
        Me.BottomStatusStrip.Location = New System.Drawing.Point(0, 531)
        Me.BottomStatusStrip.Name = StringDecoder.DecodeString("", 61234)
        Me.BottomStatusStrip.Size = New System.Drawing.Size(748, 22)
        Me.BottomStatusStrip.TabIndex = 21
        Me.BottomStatusStrip.Text = StringDecoder.DecodeString("", 61234)
        '
        'StatusLabel4
        '
        Me.StatusLabel4.Name = StringDecoder.DecodeString("", 61354)
        Me.StatusLabel4.Size = New System.Drawing.Size(0, 17)
        '
        'EditorContextMenu
        '
        Me.EditorContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TwentyFifthMenuItem, Me.EighthSeparator, Me.ToolsMenuItem, Me.FourthMenuItem, Me.SecondSeparator, Me.EighthMenuItem})
        Me.EditorContextMenu.Name = StringDecoder.DecodeString("", 61556)
        Me.EditorContextMenu.Size = New System.Drawing.Size(182, 104)
        '
        'TwentyFifthMenuItem
        '
        Me.TwentyFifthMenuItem.Name = StringDecoder.DecodeString("", 61130)
        Me.TwentyFifthMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.TwentyFifthMenuItem.Text = StringDecoder.DecodeString("", 61012)
        '
        'EighthSeparator
        '
        Me.EighthSeparator.Name = StringDecoder.DecodeString("", 59252)
        Me.EighthSeparator.Size = New System.Drawing.Size(178, 6)
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstMenuItem, Me.SecondMenuItem, Me.ThirdMenuItem})
        Me.ToolsMenuItem.Name = StringDecoder.DecodeString("", 57912)
        Me.ToolsMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ToolsMenuItem.Text = StringDecoder.DecodeString("", 57512)
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.Name = StringDecoder.DecodeString("", 63078)
        Me.FirstMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.FirstMenuItem.Text = StringDecoder.DecodeString("", 58359)
        '
        'SecondMenuItem
        '
        Me.SecondMenuItem.Name = StringDecoder.DecodeString("", 57617)
        Me.SecondMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.SecondMenuItem.Text = StringDecoder.DecodeString("", 57415)
        '
        'ThirdMenuItem
        '
        Me.ThirdMenuItem.Name = StringDecoder.DecodeString("", 60695)
        Me.ThirdMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.ThirdMenuItem.Text = StringDecoder.DecodeString("", 58785)
        '
        'FourthMenuItem
        '
        Me.FourthMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FifthMenuItem, Me.SixthMenuItem, Me.FirstSeparator2, Me.SeventhMenuItem})
        Me.FourthMenuItem.Name = StringDecoder.DecodeString("", 59930)
        Me.FourthMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.FourthMenuItem.Text = StringDecoder.DecodeString("", 62990)
        '
        'FifthMenuItem
        '
        Me.FifthMenuItem.Name = StringDecoder.DecodeString("", 63006)
        Me.FifthMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.FifthMenuItem.Text = StringDecoder.DecodeString("", 59606)
        '
        'SixthMenuItem
        '
        Me.SixthMenuItem.Name = StringDecoder.DecodeString("", 58315)
        Me.SixthMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.SixthMenuItem.Text = StringDecoder.DecodeString("", 57344)
        '
        'FirstSeparator2
        '
        Me.FirstSeparator2.Name = StringDecoder.DecodeString("", 59587)
        Me.FirstSeparator2.Size = New System.Drawing.Size(147, 6)
        '
        'SeventhMenuItem
        '
        Me.SeventhMenuItem.Name = StringDecoder.DecodeString("", 58215)
        Me.SeventhMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.SeventhMenuItem.Text = StringDecoder.DecodeString("", 62735)
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = StringDecoder.DecodeString("", 59103)
        Me.SecondSeparator.Size = New System.Drawing.Size(178, 6)
        '
        'EighthMenuItem
        '
        Me.EighthMenuItem.Name = StringDecoder.DecodeString("", 60065)
        Me.EighthMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.EighthMenuItem.Text = StringDecoder.DecodeString("", 59682)
        '
        'ContextMenu
        '
        Me.ContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TwentySixthMenuItem, Me.NinthSeparator, Me.NinthMenuItem, Me.ThirteenthMenuItem, Me.FourthSeparator, Me.SeventeenthMenuItem})
        Me.ContextMenu.Name = StringDecoder.DecodeString("", 61556)
        Me.ContextMenu.Size = New System.Drawing.Size(182, 104)
        '
        'TwentySixthMenuItem
        '
        Me.TwentySixthMenuItem.Name = StringDecoder.DecodeString("", 57903)
        Me.TwentySixthMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.TwentySixthMenuItem.Text = StringDecoder.DecodeString("", 59270)
        '
        'NinthSeparator
        '
        Me.NinthSeparator.Name = StringDecoder.DecodeString("", 60575)
        Me.NinthSeparator.Size = New System.Drawing.Size(178, 6)
        '
        'NinthMenuItem
        '
        Me.NinthMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TenthMenuItem, Me.EleventhMenuItem, Me.TwelfthMenuItem, Me.PreviewSeparator, Me.TwentyEighthMenuItem})
        Me.NinthMenuItem.Name = StringDecoder.DecodeString("", 62976)
        Me.NinthMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.NinthMenuItem.Text = StringDecoder.DecodeString("", 57512)
        '
        'TenthMenuItem
        '
        Me.TenthMenuItem.Name = StringDecoder.DecodeString("", 60118)
        Me.TenthMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.TenthMenuItem.Text = StringDecoder.DecodeString("", 58359)
        '
        'EleventhMenuItem
        '
        Me.EleventhMenuItem.Name = StringDecoder.DecodeString("", 62222)
        Me.EleventhMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.EleventhMenuItem.Text = StringDecoder.DecodeString("", 57415)
        '
        'TwelfthMenuItem
        '
        Me.TwelfthMenuItem.Name = StringDecoder.DecodeString("", 63562)
        Me.TwelfthMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.TwelfthMenuItem.Text = StringDecoder.DecodeString("", 58785)
        '
        'PreviewSeparator
        '
        Me.PreviewSeparator.Name = StringDecoder.DecodeString("", 62182)
        Me.PreviewSeparator.Size = New System.Drawing.Size(231, 6)
        '
        'TwentyEighthMenuItem
        '
        Me.TwentyEighthMenuItem.Name = StringDecoder.DecodeString("", 63671)
        Me.TwentyEighthMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.TwentyEighthMenuItem.Text = StringDecoder.DecodeString("", 60054)
        '
        'ThirteenthMenuItem
        '
        Me.ThirteenthMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FourteenthMenuItem, Me.FifteenthMenuItem, Me.ThirdSeparator2, Me.SixteenthMenuItem})
        Me.ThirteenthMenuItem.Name = StringDecoder.DecodeString("", 58128)
        Me.ThirteenthMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ThirteenthMenuItem.Text = StringDecoder.DecodeString("", 62990)
        '
        'FourteenthMenuItem
        '
        Me.FourteenthMenuItem.Name = StringDecoder.DecodeString("", 58089)
        Me.FourteenthMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.FourteenthMenuItem.Text = StringDecoder.DecodeString("", 59606)
        '
        'FifteenthMenuItem
        '
        Me.FifteenthMenuItem.Name = StringDecoder.DecodeString("", 58921)
        Me.FifteenthMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.FifteenthMenuItem.Text = StringDecoder.DecodeString("", 57344)
        '
        'ThirdSeparator2
        '
        Me.ThirdSeparator2.Name = StringDecoder.DecodeString("", 58347)
        Me.ThirdSeparator2.Size = New System.Drawing.Size(147, 6)
        '
        'SixteenthMenuItem
        '
        Me.SixteenthMenuItem.Name = StringDecoder.DecodeString("", 63468)
        Me.SixteenthMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.SixteenthMenuItem.Text = StringDecoder.DecodeString("", 62735)
        '
        'FourthSeparator
        '
        Me.FourthSeparator.Name = StringDecoder.DecodeString("", 62178)
        Me.FourthSeparator.Size = New System.Drawing.Size(178, 6)
        '
        'SeventeenthMenuItem
        '
        Me.SeventeenthMenuItem.Name = StringDecoder.DecodeString("", 59654)
        Me.SeventeenthMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.SeventeenthMenuItem.Text = StringDecoder.DecodeString("", 59682)
        '
        'ContextMenuTwo
        '
        Me.ContextMenuTwo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EighteenthMenuItem, Me.TwentiethMenuItem, Me.FifthSeparator, Me.TwentySecondMenuItem})
        Me.ContextMenuTwo.Name = StringDecoder.DecodeString("", 61556)
        Me.ContextMenuTwo.Size = New System.Drawing.Size(182, 76)
        '
        'EighteenthMenuItem
        '
        Me.EighteenthMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NineteenthMenuItem})
        Me.EighteenthMenuItem.Name = StringDecoder.DecodeString("", 62985)
        Me.EighteenthMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.EighteenthMenuItem.Text = StringDecoder.DecodeString("", 57512)
        '
        'NineteenthMenuItem
        '
        Me.NineteenthMenuItem.Name = StringDecoder.DecodeString("", 59834)
        Me.NineteenthMenuItem.Size = New System.Drawing.Size(108, 22)
        Me.NineteenthMenuItem.Text = StringDecoder.DecodeString("", 58785)
        '
        'TwentiethMenuItem
        '
        Me.TwentiethMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TwentyFirstMenuItem})
        Me.TwentiethMenuItem.Name = StringDecoder.DecodeString("", 59292)
        Me.TwentiethMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.TwentiethMenuItem.Text = StringDecoder.DecodeString("", 62990)
        '
        'TwentyFirstMenuItem
        '
        Me.TwentyFirstMenuItem.Name = StringDecoder.DecodeString("", 58517)
        Me.TwentyFirstMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.TwentyFirstMenuItem.Text = StringDecoder.DecodeString("", 57344)
        '
        'FifthSeparator
        '
        Me.FifthSeparator.Name = StringDecoder.DecodeString("", 63531)
        Me.FifthSeparator.Size = New System.Drawing.Size(178, 6)
        '
        'TwentySecondMenuItem
        '
        Me.TwentySecondMenuItem.Name = StringDecoder.DecodeString("", 61035)
        Me.TwentySecondMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.TwentySecondMenuItem.Text = StringDecoder.DecodeString("", 59682)
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 300
        '
        'RowContextMenu
        '
        Me.RowContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveMenuItem2, Me.ContextSeparator, Me.ExportMenuItem, Me.MenuSeparator3, Me.OptionsMenuItem2})
        Me.RowContextMenu.Name = StringDecoder.DecodeString("", 63278)
        Me.RowContextMenu.Size = New System.Drawing.Size(146, 82)
        '
        'SaveMenuItem2
        '
        Me.SaveMenuItem2.Name = StringDecoder.DecodeString("", 57980)
        Me.SaveMenuItem2.Size = New System.Drawing.Size(145, 22)
        Me.SaveMenuItem2.Text = StringDecoder.DecodeString("", 57913)
        '
        'ContextSeparator
        '
        Me.ContextSeparator.Name = StringDecoder.DecodeString("", 59894)
        Me.ContextSeparator.Size = New System.Drawing.Size(142, 6)
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Name = StringDecoder.DecodeString("", 63500)
        Me.ExportMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.ExportMenuItem.Text = StringDecoder.DecodeString("", 61702)
        '
        'MenuSeparator3
        '
        Me.MenuSeparator3.Name = StringDecoder.DecodeString("", 61076)
        Me.MenuSeparator3.Size = New System.Drawing.Size(142, 6)
        '
        'OptionsMenuItem2
        '
        Me.OptionsMenuItem2.Name = StringDecoder.DecodeString("", 59241)
        Me.OptionsMenuItem2.Size = New System.Drawing.Size(145, 22)
        Me.OptionsMenuItem2.Text = StringDecoder.DecodeString("", 59682)
        '
        'DetailCombo
        '
        Me.DetailCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DetailCombo.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailCombo.Location = New System.Drawing.Point(564, 56)
        Me.DetailCombo.Name = StringDecoder.DecodeString("", 58375)
        Me.DetailCombo.Size = New System.Drawing.Size(108, 21)
        Me.DetailCombo.TabIndex = 7
        '
        'SearchForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        MyBase.CancelButton = Me.ActionButton
        Me.ClientSize = New System.Drawing.Size(748, 553)
        Me.Controls.Add(Me.ActionButton)
        Me.Controls.Add(Me.BottomStatusStrip)
        Me.Controls.Add(Me.CategoryCombo)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.HintLabel)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(764, 592)
        Me.Name = StringDecoder.DecodeString("", 62295)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringDecoder.DecodeString("", 58642)
        Me.MainTabs.ResumeLayout(False)
        Me.SearchTab.ResumeLayout(False)
        Me.SearchTab.PerformLayout()
        CType(Me.ResultsGrid4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroup2.ResumeLayout(False)
        Me.OptionsGroup2.PerformLayout()
        Me.AdvancedTab.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        CType(Me.DetailsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailsTab.ResumeLayout(False)
        CType(Me.ItemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        Me.LogTab.ResumeLayout(False)
        CType(Me.ResultsGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ExportGroup.ResumeLayout(False)
        Me.ExportGroup.PerformLayout()
        Me.ResultsTab.ResumeLayout(False)
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResultsGroup.ResumeLayout(False)
        Me.ResultsGroup.PerformLayout()
        Me.FifthTab.ResumeLayout(False)
        CType(Me.ItemsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterGroup.ResumeLayout(False)
        Me.FilterGroup.PerformLayout()
        Me.DetailsTabPage.ResumeLayout(False)
        CType(Me.ResultsGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterGroupBox.ResumeLayout(False)
        Me.ItemContextMenu.ResumeLayout(False)
        Me.TrayContextMenu.ResumeLayout(False)
        Me.ListContextMenu.ResumeLayout(False)
        Me.BottomStatusStrip.ResumeLayout(False)
        Me.BottomStatusStrip.PerformLayout()
        Me.EditorContextMenu.ResumeLayout(False)
        Me.ContextMenu.ResumeLayout(False)
        Me.ContextMenuTwo.ResumeLayout(False)
        Me.RowContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
