Partial Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents ContextViewItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextCloseItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RulesItem As System.Windows.Forms.ToolStripMenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._componentContainer = New System.ComponentModel.Container
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.MainTabPage = New System.Windows.Forms.TabPage
        Me.DetailsTab3 = New System.Windows.Forms.TabPage
        Me.PageTwoTab = New System.Windows.Forms.TabPage
        Me.TimeTab = New System.Windows.Forms.TabPage
        Me.DetailsTab = New System.Windows.Forms.TabPage
        Me.PageThreeTab = New System.Windows.Forms.TabPage
        Me.GeneralTab = New System.Windows.Forms.TabPage
        Me.SaveButton = New System.Windows.Forms.Button
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.ApplyButton3 = New System.Windows.Forms.Button
        Me.ApplyButton2 = New System.Windows.Forms.Button
        Me.EditButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.LogoBox = New System.Windows.Forms.PictureBox
        Me.StatusLabel2 = New System.Windows.Forms.Label
        Me.IdTextBox = New System.Windows.Forms.TextBox
        Me.HeaderGroup = New System.Windows.Forms.GroupBox
        Me.TitleLabel2 = New System.Windows.Forms.Label
        Me.TypeComboBox = New System.Windows.Forms.ComboBox
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.DescriptionTextBox2 = New System.Windows.Forms.TextBox
        Me.DateGroup = New System.Windows.Forms.GroupBox
        Me.StatusLabel3 = New System.Windows.Forms.Label
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker
        Me.StartTimePicker = New System.Windows.Forms.DateTimePicker
        Me.HintLabel = New System.Windows.Forms.Label
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker
        Me.EndTimePicker = New System.Windows.Forms.DateTimePicker
        Me.ErrorLabel = New System.Windows.Forms.Label
        Me.FilterTextBox = New System.Windows.Forms.TextBox
        Me.CategoryComboBox = New System.Windows.Forms.ComboBox
        Me.AllDayCheck = New System.Windows.Forms.CheckBox
        Me.SelectionComboBox = New System.Windows.Forms.ComboBox
        Me.CodeBox = New System.Windows.Forms.TextBox
        Me.ActionsGroup = New System.Windows.Forms.GroupBox
        Me.ValueLabel = New System.Windows.Forms.Label
        Me.SortCombo = New System.Windows.Forms.ComboBox
        Me.PreviewLabel = New System.Windows.Forms.Label
        Me.LanguageCombo = New System.Windows.Forms.ComboBox
        Me.GroupCombo = New System.Windows.Forms.ComboBox
        Me.CategoryComboBox2 = New System.Windows.Forms.ComboBox
        Me.NameLabel = New System.Windows.Forms.Label
        Me.DetailLabel = New System.Windows.Forms.Label
        Me.ContactGroup = New System.Windows.Forms.GroupBox
        Me.FolderCombo = New System.Windows.Forms.ComboBox
        Me.EnabledCheckBox = New System.Windows.Forms.CheckBox
        Me.ShowHiddenCheck = New System.Windows.Forms.CheckBox
        Me.InputGroup = New System.Windows.Forms.GroupBox
        Me.AlarmTypeComboBox = New System.Windows.Forms.ComboBox
        Me.AlarmPeriodComboBox = New System.Windows.Forms.ComboBox
        Me.AlarmFromComboBox = New System.Windows.Forms.ComboBox
        Me.StatusLabel4 = New System.Windows.Forms.Label
        Me.CommentTextBox = New System.Windows.Forms.TextBox
        Me.AddressGroup = New System.Windows.Forms.GroupBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.AccentLabel = New System.Windows.Forms.Label
        Me.ColorSwatch = New System.Windows.Forms.PictureBox
        Me.AttachmentGroup = New System.Windows.Forms.GroupBox
        Me.ImagePicture = New System.Windows.Forms.PictureBox
        Me.MainSplitter = New System.Windows.Forms.SplitContainer
        Me.FilterGroupBox = New System.Windows.Forms.GroupBox
        Me.GroupTree = New System.Windows.Forms.TreeView
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox
        Me.DetailSplitter = New System.Windows.Forms.SplitContainer
        Me.DetailsGroup = New System.Windows.Forms.GroupBox
        Me.FolderTree = New System.Windows.Forms.TreeView
        Me.CloseButton = New System.Windows.Forms.Button
        Me.FilterGroup3 = New System.Windows.Forms.GroupBox
        Me.FilterTree = New System.Windows.Forms.TreeView
        Me.SearchTextBox = New System.Windows.Forms.TextBox
        Me.ActionButton = New System.Windows.Forms.Button
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.FilterLabel = New System.Windows.Forms.Label
        Me.ViewCombo = New System.Windows.Forms.ComboBox
        Me.FieldLabel = New System.Windows.Forms.Label
        Me.OperatorCombo = New System.Windows.Forms.ComboBox
        Me.OperatorLabel = New System.Windows.Forms.Label
        Me.FilterComboBox = New System.Windows.Forms.ComboBox
        Me.CaptionLabel = New System.Windows.Forms.Label
        Me.RegionCombo = New System.Windows.Forms.ComboBox
        Me._dateLabel = New System.Windows.Forms.Label
        Me.CategoryCombo = New System.Windows.Forms.ComboBox
        Me._countLabel = New System.Windows.Forms.Label
        Me.StatusCombo = New System.Windows.Forms.ComboBox
        Me._searchLabel = New System.Windows.Forms.Label
        Me.NameBox = New System.Windows.Forms.TextBox
        Me.AppState = New System.Windows.Forms.CheckBox
        Me.ActiveCheck = New System.Windows.Forms.CheckBox
        Me.ApplyFilters = New System.Windows.Forms.GroupBox
        Me.TitleLabel3 = New System.Windows.Forms.Label
        Me.BottomSplit = New System.Windows.Forms.SplitContainer
        Me.ActionGroup = New System.Windows.Forms.GroupBox
        Me.ResultsGrid = New System.Windows.Forms.DataGridView
        Me.FifthTextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SixthTextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SeventhTextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EighthTextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NinthTextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FilterGroup = New System.Windows.Forms.GroupBox
        Me.EntriesGrid = New System.Windows.Forms.DataGridView
        Me.NameColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TypeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PathColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DateColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DetailsGrid = New System.Windows.Forms.DataGridView
        Me.DateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EleventhTextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TwelfthTextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DescriptionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DetailGrid = New System.Windows.Forms.DataGridView
        Me.FirstTextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SecondTextColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CountColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CodeTree = New System.Windows.Forms.TreeView
        Me.ResultTree = New System.Windows.Forms.TreeView
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.ValueBox = New System.Windows.Forms.TextBox
        Me.FilterGroup2 = New System.Windows.Forms.GroupBox
        Me.ResultsGrid2 = New System.Windows.Forms.DataGridView
        Me.TitleColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CountColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ScoreColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NotesColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ButtonMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.ContextEditItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextViewItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefreshMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextDeleteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SaveMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.RefreshMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.AddMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CollapseMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrefsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BottomSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ContextCloseItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TreeMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.OpenMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SaveMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.AboutMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.TreeContextMenu2 = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.HelpMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.GridContextMenu2 = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.EditMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.AddMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.SettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.RedoSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TreeContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.ExportMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FilterMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.MarkActiveMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearMarkMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ReloadMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MarkFinalMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefreshSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ItemContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.EditMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.UndoMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveDownItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.EditMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.CopyMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.FifthSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ExportMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.EditItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.AddItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSeparatorOne = New System.Windows.Forms.ToolStripSeparator
        Me.AddItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResultsMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.ImportItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.FourthSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.EighthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlankMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.EleventhMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TwelfthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThirteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SixthSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ExportMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.FourthContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.SixteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SeventeenthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EighteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SeventhSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.FifteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetailsMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefreshMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ContextMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.ExpandItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CollapseItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SeparatorOne = New System.Windows.Forms.ToolStripSeparator
        Me.ImportItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RulesItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SeparatorTwo = New System.Windows.Forms.ToolStripSeparator
        Me.DeleteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._componentContainer)
        Me.RefreshTimer2 = New System.Windows.Forms.Timer(Me._componentContainer)
        Me.RefreshTimer3 = New System.Windows.Forms.Timer(Me._componentContainer)
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._componentContainer)
        Me.IconList = New System.Windows.Forms.ImageList(Me._componentContainer)
        Me.ColorPicker = New System.Windows.Forms.ColorDialog
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog
        Me.MainSplitter.Panel1.SuspendLayout()
        Me.MainSplitter.Panel2.SuspendLayout()
        Me.MainSplitter.SuspendLayout()
        Me.DetailSplitter.Panel1.SuspendLayout()
        Me.DetailSplitter.Panel2.SuspendLayout()
        Me.DetailSplitter.SuspendLayout()
        Me.BottomSplit.Panel1.SuspendLayout()
        Me.BottomSplit.Panel2.SuspendLayout()
        Me.BottomSplit.SuspendLayout()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EntriesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultsGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabs.SuspendLayout()
        Me.MainTabPage.SuspendLayout()
        Me.DetailsTab3.SuspendLayout()
        Me.PageTwoTab.SuspendLayout()
        Me.TimeTab.SuspendLayout()
        Me.DetailsTab.SuspendLayout()
        Me.PageThreeTab.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        Me.HeaderGroup.SuspendLayout()
        Me.DateGroup.SuspendLayout()
        Me.ActionsGroup.SuspendLayout()
        Me.ContactGroup.SuspendLayout()
        Me.InputGroup.SuspendLayout()
        Me.AddressGroup.SuspendLayout()
        Me.AttachmentGroup.SuspendLayout()
        Me.FilterGroupBox.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.FilterGroup3.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.ApplyFilters.SuspendLayout()
        Me.ActionGroup.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        Me.FilterGroup2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.MainTabPage)
        Me.MainTabs.Controls.Add(Me.DetailsTab3)
        Me.MainTabs.Controls.Add(Me.PageTwoTab)
        Me.MainTabs.Controls.Add(Me.TimeTab)
        Me.MainTabs.Controls.Add(Me.DetailsTab)
        Me.MainTabs.Controls.Add(Me.PageThreeTab)
        Me.MainTabs.Controls.Add(Me.GeneralTab)
        Me.MainTabs.Location = New System.Drawing.Point(0, 0)
        Me.MainTabs.Size = New System.Drawing.Size(984, 606)
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.TabIndex = 0
        '
        'MainTabPage
        '
        Me.MainTabPage.Controls.Add(Me.HeaderGroup)
        Me.MainTabPage.Controls.Add(Me.DateGroup)
        Me.MainTabPage.Controls.Add(Me.ActionsGroup)
        Me.MainTabPage.Controls.Add(Me.NameLabel)
        Me.MainTabPage.Controls.Add(Me.DetailLabel)
        Me.MainTabPage.Controls.Add(Me.ContactGroup)
        Me.MainTabPage.Controls.Add(Me.InputGroup)
        Me.MainTabPage.Controls.Add(Me.AddressGroup)
        Me.MainTabPage.Controls.Add(Me.AttachmentGroup)
        Me.MainTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.MainTabPage.UseVisualStyleBackColor = True
        Me.MainTabPage.Name = "MainTabPage"
        '
        'DetailsTab3
        '
        Me.DetailsTab3.Controls.Add(Me.MainSplitter)
        Me.DetailsTab3.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailsTab3.UseVisualStyleBackColor = True
        Me.DetailsTab3.Name = "DetailsTab3"
        '
        'PageTwoTab
        '
        Me.PageTwoTab.Controls.Add(Me.DetailsGrid)
        Me.PageTwoTab.Controls.Add(Me.DetailGrid)
        Me.PageTwoTab.Padding = New System.Windows.Forms.Padding(3)
        Me.PageTwoTab.UseVisualStyleBackColor = True
        Me.PageTwoTab.Name = "PageTwoTab"
        '
        'TimeTab
        '
        Me.TimeTab.Controls.Add(Me.BottomSplit)
        Me.TimeTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TimeTab.UseVisualStyleBackColor = True
        Me.TimeTab.Name = "TimeTab"
        '
        'DetailsTab
        '
        Me.DetailsTab.Controls.Add(Me.OptionsGroup)
        Me.DetailsTab.Controls.Add(Me.ApplyFilters)
        Me.DetailsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailsTab.UseVisualStyleBackColor = True
        Me.DetailsTab.Name = "DetailsTab"
        '
        'PageThreeTab
        '
        Me.PageThreeTab.Controls.Add(Me.CodeTree)
        Me.PageThreeTab.Controls.Add(Me.ResultTree)
        Me.PageThreeTab.Controls.Add(Me.CodeTextBox)
        Me.PageThreeTab.Controls.Add(Me.ValueBox)
        Me.PageThreeTab.Padding = New System.Windows.Forms.Padding(3)
        Me.PageThreeTab.UseVisualStyleBackColor = True
        Me.PageThreeTab.Name = "PageThreeTab"
        '
        'GeneralTab
        '
        Me.GeneralTab.Controls.Add(Me.FilterGroup2)
        Me.GeneralTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTab.UseVisualStyleBackColor = True
        Me.GeneralTab.Name = "GeneralTab"
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(8, 614)
        Me.SaveButton.Size = New System.Drawing.Size(90, 25)
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.UseVisualStyleBackColor = True
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.TabIndex = 1
        '
        'ApplyButton
        '
        Me.ApplyButton.Location = New System.Drawing.Point(104, 614)
        Me.ApplyButton.Size = New System.Drawing.Size(90, 25)
        Me.ApplyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton.UseVisualStyleBackColor = True
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.TabIndex = 2
        '
        'ApplyButton3
        '
        Me.ApplyButton3.Location = New System.Drawing.Point(200, 614)
        Me.ApplyButton3.Size = New System.Drawing.Size(90, 25)
        Me.ApplyButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton3.UseVisualStyleBackColor = True
        Me.ApplyButton3.Name = "ApplyButton3"
        Me.ApplyButton3.TabIndex = 3
        '
        'ApplyButton2
        '
        Me.ApplyButton2.Location = New System.Drawing.Point(296, 614)
        Me.ApplyButton2.Size = New System.Drawing.Size(90, 25)
        Me.ApplyButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton2.UseVisualStyleBackColor = True
        Me.ApplyButton2.Name = "ApplyButton2"
        Me.ApplyButton2.TabIndex = 4
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(392, 614)
        Me.EditButton.Size = New System.Drawing.Size(90, 25)
        Me.EditButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EditButton.UseVisualStyleBackColor = True
        Me.EditButton.Name = "EditButton"
        Me.EditButton.TabIndex = 5
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(488, 614)
        Me.CancelButton.Size = New System.Drawing.Size(90, 25)
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.UseVisualStyleBackColor = True
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.TabIndex = 6
        '
        'LogoBox
        '
        Me.LogoBox.Location = New System.Drawing.Point(600, 614)
        Me.LogoBox.Size = New System.Drawing.Size(25, 25)
        Me.LogoBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LogoBox.Name = "LogoBox"
        Me.LogoBox.TabIndex = 7
        '
        'StatusLabel2
        '
        Me.StatusLabel2.Location = New System.Drawing.Point(630, 618)
        Me.StatusLabel2.Size = New System.Drawing.Size(250, 17)
        Me.StatusLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StatusLabel2.Name = "StatusLabel2"
        Me.StatusLabel2.TabIndex = 8
        '
        'IdTextBox
        '
        Me.IdTextBox.Location = New System.Drawing.Point(890, 616)
        Me.IdTextBox.Size = New System.Drawing.Size(80, 20)
        Me.IdTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IdTextBox.ReadOnly = True
        Me.IdTextBox.Visible = False
        Me.IdTextBox.Name = "IdTextBox"
        Me.IdTextBox.TabIndex = 9
        '
        'HeaderGroup
        '
        Me.HeaderGroup.Controls.Add(Me.TitleLabel2)
        Me.HeaderGroup.Controls.Add(Me.TypeComboBox)
        Me.HeaderGroup.Controls.Add(Me.DescriptionLabel)
        Me.HeaderGroup.Controls.Add(Me.DescriptionTextBox2)
        Me.HeaderGroup.Location = New System.Drawing.Point(6, 6)
        Me.HeaderGroup.Size = New System.Drawing.Size(600, 176)
        Me.HeaderGroup.Name = "HeaderGroup"
        Me.HeaderGroup.TabIndex = 0
        '
        'TitleLabel2
        '
        Me.TitleLabel2.Location = New System.Drawing.Point(10, 20)
        Me.TitleLabel2.Size = New System.Drawing.Size(85, 17)
        Me.TitleLabel2.AutoSize = False
        Me.TitleLabel2.Name = "TitleLabel2"
        Me.TitleLabel2.TabIndex = 0
        '
        'TypeComboBox
        '
        Me.TypeComboBox.Location = New System.Drawing.Point(100, 17)
        Me.TypeComboBox.Size = New System.Drawing.Size(490, 21)
        Me.TypeComboBox.Name = "TypeComboBox"
        Me.TypeComboBox.TabIndex = 1
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(10, 47)
        Me.DescriptionLabel.Size = New System.Drawing.Size(85, 17)
        Me.DescriptionLabel.AutoSize = False
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.TabIndex = 2
        '
        'DescriptionTextBox2
        '
        Me.DescriptionTextBox2.Location = New System.Drawing.Point(100, 44)
        Me.DescriptionTextBox2.Size = New System.Drawing.Size(490, 122)
        Me.DescriptionTextBox2.Multiline = True
        Me.DescriptionTextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescriptionTextBox2.AllowDrop = True
        Me.DescriptionTextBox2.Name = "DescriptionTextBox2"
        Me.DescriptionTextBox2.TabIndex = 3
        '
        'DateGroup
        '
        Me.DateGroup.Controls.Add(Me.StatusLabel3)
        Me.DateGroup.Controls.Add(Me.StartDatePicker)
        Me.DateGroup.Controls.Add(Me.StartTimePicker)
        Me.DateGroup.Controls.Add(Me.HintLabel)
        Me.DateGroup.Controls.Add(Me.EndDatePicker)
        Me.DateGroup.Controls.Add(Me.EndTimePicker)
        Me.DateGroup.Controls.Add(Me.ErrorLabel)
        Me.DateGroup.Controls.Add(Me.FilterTextBox)
        Me.DateGroup.Controls.Add(Me.CategoryComboBox)
        Me.DateGroup.Controls.Add(Me.AllDayCheck)
        Me.DateGroup.Controls.Add(Me.SelectionComboBox)
        Me.DateGroup.Controls.Add(Me.CodeBox)
        Me.DateGroup.Location = New System.Drawing.Point(6, 186)
        Me.DateGroup.Size = New System.Drawing.Size(600, 108)
        Me.DateGroup.Name = "DateGroup"
        Me.DateGroup.TabIndex = 1
        '
        'StatusLabel3
        '
        Me.StatusLabel3.Location = New System.Drawing.Point(10, 20)
        Me.StatusLabel3.Size = New System.Drawing.Size(85, 17)
        Me.StatusLabel3.AutoSize = False
        Me.StatusLabel3.Name = "StatusLabel3"
        Me.StatusLabel3.TabIndex = 0
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Location = New System.Drawing.Point(100, 17)
        Me.StartDatePicker.Size = New System.Drawing.Size(110, 20)
        Me.StartDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.StartDatePicker.Name = "StartDatePicker"
        Me.StartDatePicker.TabIndex = 1
        '
        'StartTimePicker
        '
        Me.StartTimePicker.Location = New System.Drawing.Point(215, 17)
        Me.StartTimePicker.Size = New System.Drawing.Size(90, 20)
        Me.StartTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.StartTimePicker.ShowUpDown = True
        Me.StartTimePicker.Name = "StartTimePicker"
        Me.StartTimePicker.TabIndex = 2
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(10, 47)
        Me.HintLabel.Size = New System.Drawing.Size(85, 17)
        Me.HintLabel.AutoSize = False
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.TabIndex = 3
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Location = New System.Drawing.Point(100, 44)
        Me.EndDatePicker.Size = New System.Drawing.Size(110, 20)
        Me.EndDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.EndDatePicker.Name = "EndDatePicker"
        Me.EndDatePicker.TabIndex = 4
        '
        'EndTimePicker
        '
        Me.EndTimePicker.Location = New System.Drawing.Point(215, 44)
        Me.EndTimePicker.Size = New System.Drawing.Size(90, 20)
        Me.EndTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.EndTimePicker.ShowUpDown = True
        Me.EndTimePicker.Name = "EndTimePicker"
        Me.EndTimePicker.TabIndex = 5
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Location = New System.Drawing.Point(10, 74)
        Me.ErrorLabel.Size = New System.Drawing.Size(85, 17)
        Me.ErrorLabel.AutoSize = False
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.TabIndex = 6
        '
        'FilterTextBox
        '
        Me.FilterTextBox.Location = New System.Drawing.Point(100, 71)
        Me.FilterTextBox.Size = New System.Drawing.Size(60, 20)
        Me.FilterTextBox.Name = "FilterTextBox"
        Me.FilterTextBox.TabIndex = 7
        '
        'CategoryComboBox
        '
        Me.CategoryComboBox.Location = New System.Drawing.Point(165, 71)
        Me.CategoryComboBox.Size = New System.Drawing.Size(140, 21)
        Me.CategoryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CategoryComboBox.Name = "CategoryComboBox"
        Me.CategoryComboBox.TabIndex = 8
        '
        'AllDayCheck
        '
        Me.AllDayCheck.Location = New System.Drawing.Point(320, 17)
        Me.AllDayCheck.Size = New System.Drawing.Size(270, 20)
        Me.AllDayCheck.Name = "AllDayCheck"
        Me.AllDayCheck.TabIndex = 9
        '
        'SelectionComboBox
        '
        Me.SelectionComboBox.Location = New System.Drawing.Point(320, 44)
        Me.SelectionComboBox.Size = New System.Drawing.Size(270, 21)
        Me.SelectionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelectionComboBox.Name = "SelectionComboBox"
        Me.SelectionComboBox.TabIndex = 10
        '
        'CodeBox
        '
        Me.CodeBox.Location = New System.Drawing.Point(320, 71)
        Me.CodeBox.Size = New System.Drawing.Size(270, 20)
        Me.CodeBox.Name = "CodeBox"
        Me.CodeBox.TabIndex = 11
        '
        'ActionsGroup
        '
        Me.ActionsGroup.Controls.Add(Me.ValueLabel)
        Me.ActionsGroup.Controls.Add(Me.SortCombo)
        Me.ActionsGroup.Controls.Add(Me.PreviewLabel)
        Me.ActionsGroup.Controls.Add(Me.LanguageCombo)
        Me.ActionsGroup.Controls.Add(Me.GroupCombo)
        Me.ActionsGroup.Controls.Add(Me.CategoryComboBox2)
        Me.ActionsGroup.Location = New System.Drawing.Point(6, 298)
        Me.ActionsGroup.Size = New System.Drawing.Size(600, 80)
        Me.ActionsGroup.Name = "ActionsGroup"
        Me.ActionsGroup.TabIndex = 2
        '
        'ValueLabel
        '
        Me.ValueLabel.Location = New System.Drawing.Point(10, 20)
        Me.ValueLabel.Size = New System.Drawing.Size(85, 17)
        Me.ValueLabel.AutoSize = False
        Me.ValueLabel.Name = "ValueLabel"
        Me.ValueLabel.TabIndex = 0
        '
        'SortCombo
        '
        Me.SortCombo.Location = New System.Drawing.Point(100, 17)
        Me.SortCombo.Size = New System.Drawing.Size(180, 21)
        Me.SortCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SortCombo.Name = "SortCombo"
        Me.SortCombo.TabIndex = 1
        '
        'PreviewLabel
        '
        Me.PreviewLabel.Location = New System.Drawing.Point(300, 20)
        Me.PreviewLabel.Size = New System.Drawing.Size(85, 17)
        Me.PreviewLabel.AutoSize = False
        Me.PreviewLabel.Name = "PreviewLabel"
        Me.PreviewLabel.TabIndex = 2
        '
        'LanguageCombo
        '
        Me.LanguageCombo.Location = New System.Drawing.Point(390, 17)
        Me.LanguageCombo.Size = New System.Drawing.Size(200, 21)
        Me.LanguageCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageCombo.Name = "LanguageCombo"
        Me.LanguageCombo.TabIndex = 3
        '
        'GroupCombo
        '
        Me.GroupCombo.Location = New System.Drawing.Point(100, 47)
        Me.GroupCombo.Size = New System.Drawing.Size(180, 21)
        Me.GroupCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupCombo.Name = "GroupCombo"
        Me.GroupCombo.TabIndex = 4
        '
        'CategoryComboBox2
        '
        Me.CategoryComboBox2.Location = New System.Drawing.Point(390, 47)
        Me.CategoryComboBox2.Size = New System.Drawing.Size(200, 21)
        Me.CategoryComboBox2.Name = "CategoryComboBox2"
        Me.CategoryComboBox2.TabIndex = 5
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(6, 384)
        Me.NameLabel.Size = New System.Drawing.Size(600, 17)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.TabIndex = 3
        '
        'DetailLabel
        '
        Me.DetailLabel.Location = New System.Drawing.Point(6, 404)
        Me.DetailLabel.Size = New System.Drawing.Size(600, 17)
        Me.DetailLabel.Name = "DetailLabel"
        Me.DetailLabel.TabIndex = 4
        '
        'ContactGroup
        '
        Me.ContactGroup.Controls.Add(Me.FolderCombo)
        Me.ContactGroup.Controls.Add(Me.EnabledCheckBox)
        Me.ContactGroup.Controls.Add(Me.ShowHiddenCheck)
        Me.ContactGroup.Location = New System.Drawing.Point(612, 6)
        Me.ContactGroup.Size = New System.Drawing.Size(356, 100)
        Me.ContactGroup.Name = "ContactGroup"
        Me.ContactGroup.TabIndex = 5
        '
        'FolderCombo
        '
        Me.FolderCombo.Location = New System.Drawing.Point(10, 17)
        Me.FolderCombo.Size = New System.Drawing.Size(336, 21)
        Me.FolderCombo.Name = "FolderCombo"
        Me.FolderCombo.TabIndex = 0
        '
        'EnabledCheckBox
        '
        Me.EnabledCheckBox.Location = New System.Drawing.Point(10, 45)
        Me.EnabledCheckBox.Size = New System.Drawing.Size(336, 20)
        Me.EnabledCheckBox.Name = "EnabledCheckBox"
        Me.EnabledCheckBox.TabIndex = 1
        '
        'ShowHiddenCheck
        '
        Me.ShowHiddenCheck.Location = New System.Drawing.Point(10, 70)
        Me.ShowHiddenCheck.Size = New System.Drawing.Size(336, 20)
        Me.ShowHiddenCheck.Name = "ShowHiddenCheck"
        Me.ShowHiddenCheck.TabIndex = 2
        '
        'InputGroup
        '
        Me.InputGroup.Controls.Add(Me.AlarmTypeComboBox)
        Me.InputGroup.Controls.Add(Me.AlarmPeriodComboBox)
        Me.InputGroup.Controls.Add(Me.AlarmFromComboBox)
        Me.InputGroup.Controls.Add(Me.StatusLabel4)
        Me.InputGroup.Controls.Add(Me.CommentTextBox)
        Me.InputGroup.Location = New System.Drawing.Point(612, 110)
        Me.InputGroup.Size = New System.Drawing.Size(356, 110)
        Me.InputGroup.Name = "InputGroup"
        Me.InputGroup.TabIndex = 6
        '
        'AlarmTypeComboBox
        '
        Me.AlarmTypeComboBox.Location = New System.Drawing.Point(10, 17)
        Me.AlarmTypeComboBox.Size = New System.Drawing.Size(160, 21)
        Me.AlarmTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AlarmTypeComboBox.Name = "AlarmTypeComboBox"
        Me.AlarmTypeComboBox.TabIndex = 0
        '
        'AlarmPeriodComboBox
        '
        Me.AlarmPeriodComboBox.Location = New System.Drawing.Point(180, 17)
        Me.AlarmPeriodComboBox.Size = New System.Drawing.Size(166, 21)
        Me.AlarmPeriodComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AlarmPeriodComboBox.Name = "AlarmPeriodComboBox"
        Me.AlarmPeriodComboBox.TabIndex = 1
        '
        'AlarmFromComboBox
        '
        Me.AlarmFromComboBox.Location = New System.Drawing.Point(10, 46)
        Me.AlarmFromComboBox.Size = New System.Drawing.Size(336, 21)
        Me.AlarmFromComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AlarmFromComboBox.Name = "AlarmFromComboBox"
        Me.AlarmFromComboBox.TabIndex = 2
        '
        'StatusLabel4
        '
        Me.StatusLabel4.Location = New System.Drawing.Point(10, 78)
        Me.StatusLabel4.Size = New System.Drawing.Size(150, 17)
        Me.StatusLabel4.AutoSize = False
        Me.StatusLabel4.Name = "StatusLabel4"
        Me.StatusLabel4.TabIndex = 3
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Location = New System.Drawing.Point(180, 75)
        Me.CommentTextBox.Size = New System.Drawing.Size(166, 20)
        Me.CommentTextBox.Name = "CommentTextBox"
        Me.CommentTextBox.TabIndex = 4
        '
        'AddressGroup
        '
        Me.AddressGroup.Controls.Add(Me.TitleLabel)
        Me.AddressGroup.Controls.Add(Me.StatusLabel)
        Me.AddressGroup.Controls.Add(Me.AccentLabel)
        Me.AddressGroup.Controls.Add(Me.ColorSwatch)
        Me.AddressGroup.Location = New System.Drawing.Point(612, 224)
        Me.AddressGroup.Size = New System.Drawing.Size(356, 70)
        Me.AddressGroup.Name = "AddressGroup"
        Me.AddressGroup.TabIndex = 7
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(10, 20)
        Me.TitleLabel.Size = New System.Drawing.Size(150, 17)
        Me.TitleLabel.AutoSize = False
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.TabIndex = 0
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(180, 18)
        Me.StatusLabel.Size = New System.Drawing.Size(40, 20)
        Me.StatusLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.TabIndex = 1
        '
        'AccentLabel
        '
        Me.AccentLabel.Location = New System.Drawing.Point(230, 18)
        Me.AccentLabel.Size = New System.Drawing.Size(40, 20)
        Me.AccentLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AccentLabel.Name = "AccentLabel"
        Me.AccentLabel.TabIndex = 2
        '
        'ColorSwatch
        '
        Me.ColorSwatch.Location = New System.Drawing.Point(280, 18)
        Me.ColorSwatch.Size = New System.Drawing.Size(66, 40)
        Me.ColorSwatch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorSwatch.Name = "ColorSwatch"
        Me.ColorSwatch.TabIndex = 3
        '
        'AttachmentGroup
        '
        Me.AttachmentGroup.Controls.Add(Me.ImagePicture)
        Me.AttachmentGroup.Location = New System.Drawing.Point(612, 298)
        Me.AttachmentGroup.Size = New System.Drawing.Size(356, 150)
        Me.AttachmentGroup.Name = "AttachmentGroup"
        Me.AttachmentGroup.TabIndex = 8
        '
        'ImagePicture
        '
        Me.ImagePicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImagePicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImagePicture.Name = "ImagePicture"
        Me.ImagePicture.TabIndex = 0
        '
        'MainSplitter
        '
        Me.MainSplitter.Panel1.Controls.Add(Me.FilterGroupBox)
        Me.MainSplitter.Panel2.Controls.Add(Me.DetailSplitter)
        Me.MainSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitter.Name = "MainSplitter"
        Me.MainSplitter.TabIndex = 0
        '
        'FilterGroupBox
        '
        Me.FilterGroupBox.Controls.Add(Me.GroupTree)
        Me.FilterGroupBox.Controls.Add(Me.DescriptionTextBox)
        Me.FilterGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterGroupBox.Name = "FilterGroupBox"
        Me.FilterGroupBox.TabIndex = 0
        '
        'GroupTree
        '
        Me.GroupTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupTree.HideSelection = False
        Me.GroupTree.Name = "GroupTree"
        Me.GroupTree.TabIndex = 0
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.TabIndex = 1
        '
        'DetailSplitter
        '
        Me.DetailSplitter.Panel1.Controls.Add(Me.DetailsGroup)
        Me.DetailSplitter.Panel2.Controls.Add(Me.FilterGroup3)
        Me.DetailSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailSplitter.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.DetailSplitter.Name = "DetailSplitter"
        Me.DetailSplitter.TabIndex = 0
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Controls.Add(Me.FolderTree)
        Me.DetailsGroup.Controls.Add(Me.CloseButton)
        Me.DetailsGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.TabIndex = 0
        '
        'FolderTree
        '
        Me.FolderTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolderTree.Name = "FolderTree"
        Me.FolderTree.TabIndex = 0
        '
        'CloseButton
        '
        Me.CloseButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.CloseButton.Size = New System.Drawing.Size(100, 25)
        Me.CloseButton.UseVisualStyleBackColor = True
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 1
        '
        'FilterGroup3
        '
        Me.FilterGroup3.Controls.Add(Me.FilterTree)
        Me.FilterGroup3.Controls.Add(Me.SearchTextBox)
        Me.FilterGroup3.Controls.Add(Me.ActionButton)
        Me.FilterGroup3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterGroup3.Name = "FilterGroup3"
        Me.FilterGroup3.TabIndex = 0
        '
        'FilterTree
        '
        Me.FilterTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterTree.Name = "FilterTree"
        Me.FilterTree.TabIndex = 0
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.SearchTextBox.Name = "SearchTextBox"
        Me.SearchTextBox.TabIndex = 1
        '
        'ActionButton
        '
        Me.ActionButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.ActionButton.Size = New System.Drawing.Size(100, 25)
        Me.ActionButton.UseVisualStyleBackColor = True
        Me.ActionButton.Name = "ActionButton"
        Me.ActionButton.TabIndex = 2
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.FilterLabel)
        Me.OptionsGroup.Controls.Add(Me.ViewCombo)
        Me.OptionsGroup.Controls.Add(Me.FieldLabel)
        Me.OptionsGroup.Controls.Add(Me.OperatorCombo)
        Me.OptionsGroup.Controls.Add(Me.OperatorLabel)
        Me.OptionsGroup.Controls.Add(Me.FilterComboBox)
        Me.OptionsGroup.Controls.Add(Me.CaptionLabel)
        Me.OptionsGroup.Controls.Add(Me.RegionCombo)
        Me.OptionsGroup.Controls.Add(Me._dateLabel)
        Me.OptionsGroup.Controls.Add(Me.CategoryCombo)
        Me.OptionsGroup.Controls.Add(Me._countLabel)
        Me.OptionsGroup.Controls.Add(Me.StatusCombo)
        Me.OptionsGroup.Controls.Add(Me._searchLabel)
        Me.OptionsGroup.Controls.Add(Me.NameBox)
        Me.OptionsGroup.Controls.Add(Me.AppState)
        Me.OptionsGroup.Controls.Add(Me.ActiveCheck)
        Me.OptionsGroup.Location = New System.Drawing.Point(6, 6)
        Me.OptionsGroup.Size = New System.Drawing.Size(600, 250)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.TabIndex = 0
        '
        'FilterLabel
        '
        Me.FilterLabel.Location = New System.Drawing.Point(10, 20)
        Me.FilterLabel.Size = New System.Drawing.Size(120, 17)
        Me.FilterLabel.AutoSize = False
        Me.FilterLabel.Name = "FilterLabel"
        Me.FilterLabel.TabIndex = 0
        '
        'ViewCombo
        '
        Me.ViewCombo.Location = New System.Drawing.Point(140, 17)
        Me.ViewCombo.Size = New System.Drawing.Size(450, 21)
        Me.ViewCombo.Name = "ViewCombo"
        Me.ViewCombo.TabIndex = 1
        '
        'FieldLabel
        '
        Me.FieldLabel.Location = New System.Drawing.Point(10, 47)
        Me.FieldLabel.Size = New System.Drawing.Size(120, 17)
        Me.FieldLabel.AutoSize = False
        Me.FieldLabel.Name = "FieldLabel"
        Me.FieldLabel.TabIndex = 2
        '
        'OperatorCombo
        '
        Me.OperatorCombo.Location = New System.Drawing.Point(140, 44)
        Me.OperatorCombo.Size = New System.Drawing.Size(450, 21)
        Me.OperatorCombo.Name = "OperatorCombo"
        Me.OperatorCombo.TabIndex = 3
        '
        'OperatorLabel
        '
        Me.OperatorLabel.Location = New System.Drawing.Point(10, 74)
        Me.OperatorLabel.Size = New System.Drawing.Size(120, 17)
        Me.OperatorLabel.AutoSize = False
        Me.OperatorLabel.Name = "OperatorLabel"
        Me.OperatorLabel.TabIndex = 4
        '
        'FilterComboBox
        '
        Me.FilterComboBox.Location = New System.Drawing.Point(140, 71)
        Me.FilterComboBox.Size = New System.Drawing.Size(450, 21)
        Me.FilterComboBox.Name = "FilterComboBox"
        Me.FilterComboBox.TabIndex = 5
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(10, 101)
        Me.CaptionLabel.Size = New System.Drawing.Size(120, 17)
        Me.CaptionLabel.AutoSize = False
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.TabIndex = 6
        '
        'RegionCombo
        '
        Me.RegionCombo.Location = New System.Drawing.Point(140, 98)
        Me.RegionCombo.Size = New System.Drawing.Size(450, 21)
        Me.RegionCombo.Name = "RegionCombo"
        Me.RegionCombo.TabIndex = 7
        '
        '_dateLabel
        '
        Me._dateLabel.Location = New System.Drawing.Point(10, 128)
        Me._dateLabel.Size = New System.Drawing.Size(120, 17)
        Me._dateLabel.AutoSize = False
        Me._dateLabel.Name = "_dateLabel"
        Me._dateLabel.TabIndex = 8
        '
        'CategoryCombo
        '
        Me.CategoryCombo.Location = New System.Drawing.Point(140, 125)
        Me.CategoryCombo.Size = New System.Drawing.Size(450, 21)
        Me.CategoryCombo.Name = "CategoryCombo"
        Me.CategoryCombo.TabIndex = 9
        '
        '_countLabel
        '
        Me._countLabel.Location = New System.Drawing.Point(10, 155)
        Me._countLabel.Size = New System.Drawing.Size(120, 17)
        Me._countLabel.AutoSize = False
        Me._countLabel.Name = "_countLabel"
        Me._countLabel.TabIndex = 10
        '
        'StatusCombo
        '
        Me.StatusCombo.Location = New System.Drawing.Point(140, 152)
        Me.StatusCombo.Size = New System.Drawing.Size(450, 21)
        Me.StatusCombo.Name = "StatusCombo"
        Me.StatusCombo.TabIndex = 11
        '
        '_searchLabel
        '
        Me._searchLabel.Location = New System.Drawing.Point(10, 182)
        Me._searchLabel.Size = New System.Drawing.Size(120, 17)
        Me._searchLabel.AutoSize = False
        Me._searchLabel.Name = "_searchLabel"
        Me._searchLabel.TabIndex = 12
        '
        'NameBox
        '
        Me.NameBox.Location = New System.Drawing.Point(140, 179)
        Me.NameBox.Size = New System.Drawing.Size(450, 20)
        Me.NameBox.Name = "NameBox"
        Me.NameBox.TabIndex = 13
        '
        'AppState
        '
        Me.AppState.Location = New System.Drawing.Point(140, 208)
        Me.AppState.Size = New System.Drawing.Size(200, 20)
        Me.AppState.Name = "AppState"
        Me.AppState.TabIndex = 14
        '
        'ActiveCheck
        '
        Me.ActiveCheck.Location = New System.Drawing.Point(350, 208)
        Me.ActiveCheck.Size = New System.Drawing.Size(240, 20)
        Me.ActiveCheck.Name = "ActiveCheck"
        Me.ActiveCheck.TabIndex = 15
        '
        'ApplyFilters
        '
        Me.ApplyFilters.Controls.Add(Me.TitleLabel3)
        Me.ApplyFilters.Location = New System.Drawing.Point(612, 6)
        Me.ApplyFilters.Size = New System.Drawing.Size(356, 250)
        Me.ApplyFilters.Name = "ApplyFilters"
        Me.ApplyFilters.TabIndex = 1
        '
        'TitleLabel3
        '
        Me.TitleLabel3.Location = New System.Drawing.Point(10, 20)
        Me.TitleLabel3.Size = New System.Drawing.Size(336, 17)
        Me.TitleLabel3.AutoSize = False
        Me.TitleLabel3.Name = "TitleLabel3"
        Me.TitleLabel3.TabIndex = 0
        '
        'BottomSplit
        '
        Me.BottomSplit.Panel1.Controls.Add(Me.ActionGroup)
        Me.BottomSplit.Panel2.Controls.Add(Me.FilterGroup)
        Me.BottomSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BottomSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomSplit.Name = "BottomSplit"
        Me.BottomSplit.TabIndex = 0
        '
        'ActionGroup
        '
        Me.ActionGroup.Controls.Add(Me.ResultsGrid)
        Me.ActionGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionGroup.Name = "ActionGroup"
        Me.ActionGroup.TabIndex = 0
        '
        'ResultsGrid
        '
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.ReadOnly = True
        Me.ResultsGrid.RowHeadersVisible = False
        Me.ResultsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid.BackgroundColor = System.Drawing.Color.White
        Me.ResultsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FifthTextColumn, Me.SixthTextColumn, Me.SeventhTextColumn, Me.EighthTextColumn, Me.NinthTextColumn})
        Me.ResultsGrid.Name = "ResultsGrid"
        Me.ResultsGrid.TabIndex = 0
        '
        'FifthTextColumn
        '
        Me.FifthTextColumn.HeaderText = ""
        Me.FifthTextColumn.ReadOnly = True
        Me.FifthTextColumn.Name = "FifthTextColumn"
        '
        'SixthTextColumn
        '
        Me.SixthTextColumn.HeaderText = ""
        Me.SixthTextColumn.ReadOnly = True
        Me.SixthTextColumn.Name = "SixthTextColumn"
        '
        'SeventhTextColumn
        '
        Me.SeventhTextColumn.HeaderText = ""
        Me.SeventhTextColumn.ReadOnly = True
        Me.SeventhTextColumn.Name = "SeventhTextColumn"
        '
        'EighthTextColumn
        '
        Me.EighthTextColumn.HeaderText = ""
        Me.EighthTextColumn.ReadOnly = True
        Me.EighthTextColumn.Name = "EighthTextColumn"
        '
        'NinthTextColumn
        '
        Me.NinthTextColumn.HeaderText = ""
        Me.NinthTextColumn.ReadOnly = True
        Me.NinthTextColumn.Name = "NinthTextColumn"
        '
        'FilterGroup
        '
        Me.FilterGroup.Controls.Add(Me.EntriesGrid)
        Me.FilterGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterGroup.Name = "FilterGroup"
        Me.FilterGroup.TabIndex = 0
        '
        'EntriesGrid
        '
        Me.EntriesGrid.AllowUserToAddRows = False
        Me.EntriesGrid.AllowUserToDeleteRows = False
        Me.EntriesGrid.ReadOnly = True
        Me.EntriesGrid.RowHeadersVisible = False
        Me.EntriesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.EntriesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.EntriesGrid.BackgroundColor = System.Drawing.Color.White
        Me.EntriesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EntriesGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameColumn2, Me.ValueColumn, Me.TypeColumn, Me.PathColumn, Me.DateColumn2})
        Me.EntriesGrid.Name = "EntriesGrid"
        Me.EntriesGrid.TabIndex = 0
        '
        'NameColumn2
        '
        Me.NameColumn2.HeaderText = ""
        Me.NameColumn2.ReadOnly = True
        Me.NameColumn2.Name = "NameColumn2"
        '
        'ValueColumn
        '
        Me.ValueColumn.HeaderText = ""
        Me.ValueColumn.ReadOnly = True
        Me.ValueColumn.Name = "ValueColumn"
        '
        'TypeColumn
        '
        Me.TypeColumn.HeaderText = ""
        Me.TypeColumn.ReadOnly = True
        Me.TypeColumn.Name = "TypeColumn"
        '
        'PathColumn
        '
        Me.PathColumn.HeaderText = ""
        Me.PathColumn.ReadOnly = True
        Me.PathColumn.Name = "PathColumn"
        '
        'DateColumn2
        '
        Me.DateColumn2.HeaderText = ""
        Me.DateColumn2.ReadOnly = True
        Me.DateColumn2.Name = "DateColumn2"
        '
        'DetailsGrid
        '
        Me.DetailsGrid.AllowUserToAddRows = False
        Me.DetailsGrid.AllowUserToDeleteRows = False
        Me.DetailsGrid.ReadOnly = True
        Me.DetailsGrid.RowHeadersVisible = False
        Me.DetailsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DetailsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DetailsGrid.BackgroundColor = System.Drawing.Color.White
        Me.DetailsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DateColumn, Me.EleventhTextColumn, Me.TwelfthTextColumn, Me.DescriptionColumn})
        Me.DetailsGrid.Name = "DetailsGrid"
        Me.DetailsGrid.TabIndex = 0
        '
        'DateColumn
        '
        Me.DateColumn.HeaderText = ""
        Me.DateColumn.ReadOnly = True
        Me.DateColumn.Name = "DateColumn"
        '
        'EleventhTextColumn
        '
        Me.EleventhTextColumn.HeaderText = ""
        Me.EleventhTextColumn.ReadOnly = True
        Me.EleventhTextColumn.Name = "EleventhTextColumn"
        '
        'TwelfthTextColumn
        '
        Me.TwelfthTextColumn.HeaderText = ""
        Me.TwelfthTextColumn.ReadOnly = True
        Me.TwelfthTextColumn.Name = "TwelfthTextColumn"
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.HeaderText = ""
        Me.DescriptionColumn.ReadOnly = True
        Me.DescriptionColumn.Name = "DescriptionColumn"
        '
        'DetailGrid
        '
        Me.DetailGrid.AllowUserToAddRows = False
        Me.DetailGrid.AllowUserToDeleteRows = False
        Me.DetailGrid.ReadOnly = True
        Me.DetailGrid.RowHeadersVisible = False
        Me.DetailGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DetailGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DetailGrid.BackgroundColor = System.Drawing.Color.White
        Me.DetailGrid.Dock = System.Windows.Forms.DockStyle.Top
        Me.DetailGrid.Size = New System.Drawing.Size(960, 250)
        Me.DetailGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FirstTextColumn, Me.SecondTextColumn, Me.NameColumn, Me.CountColumn2})
        Me.DetailGrid.Name = "DetailGrid"
        Me.DetailGrid.TabIndex = 1
        '
        'FirstTextColumn
        '
        Me.FirstTextColumn.HeaderText = ""
        Me.FirstTextColumn.ReadOnly = True
        Me.FirstTextColumn.Name = "FirstTextColumn"
        '
        'SecondTextColumn
        '
        Me.SecondTextColumn.HeaderText = ""
        Me.SecondTextColumn.ReadOnly = True
        Me.SecondTextColumn.Name = "SecondTextColumn"
        '
        'NameColumn
        '
        Me.NameColumn.HeaderText = ""
        Me.NameColumn.ReadOnly = True
        Me.NameColumn.Name = "NameColumn"
        '
        'CountColumn2
        '
        Me.CountColumn2.HeaderText = ""
        Me.CountColumn2.ReadOnly = True
        Me.CountColumn2.Name = "CountColumn2"
        '
        'CodeTree
        '
        Me.CodeTree.Location = New System.Drawing.Point(6, 36)
        Me.CodeTree.Size = New System.Drawing.Size(475, 530)
        Me.CodeTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CodeTree.Name = "CodeTree"
        Me.CodeTree.TabIndex = 0
        '
        'ResultTree
        '
        Me.ResultTree.Location = New System.Drawing.Point(487, 36)
        Me.ResultTree.Size = New System.Drawing.Size(475, 530)
        Me.ResultTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultTree.Name = "ResultTree"
        Me.ResultTree.TabIndex = 1
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(100, 8)
        Me.CodeTextBox.Size = New System.Drawing.Size(100, 20)
        Me.CodeTextBox.Name = "CodeTextBox"
        Me.CodeTextBox.TabIndex = 2
        '
        'ValueBox
        '
        Me.ValueBox.Location = New System.Drawing.Point(587, 8)
        Me.ValueBox.Size = New System.Drawing.Size(100, 20)
        Me.ValueBox.Name = "ValueBox"
        Me.ValueBox.TabIndex = 3
        '
        'FilterGroup2
        '
        Me.FilterGroup2.Controls.Add(Me.ResultsGrid2)
        Me.FilterGroup2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FilterGroup2.Name = "FilterGroup2"
        Me.FilterGroup2.TabIndex = 0
        '
        'ResultsGrid2
        '
        Me.ResultsGrid2.AllowUserToAddRows = False
        Me.ResultsGrid2.AllowUserToDeleteRows = False
        Me.ResultsGrid2.ReadOnly = True
        Me.ResultsGrid2.RowHeadersVisible = False
        Me.ResultsGrid2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultsGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultsGrid2.BackgroundColor = System.Drawing.Color.White
        Me.ResultsGrid2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsGrid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TitleColumn, Me.IdColumn, Me.CountColumn, Me.ScoreColumn, Me.NotesColumn})
        Me.ResultsGrid2.Name = "ResultsGrid2"
        Me.ResultsGrid2.TabIndex = 0
        '
        'TitleColumn
        '
        Me.TitleColumn.HeaderText = ""
        Me.TitleColumn.ReadOnly = True
        Me.TitleColumn.Name = "TitleColumn"
        '
        'IdColumn
        '
        Me.IdColumn.HeaderText = ""
        Me.IdColumn.ReadOnly = True
        Me.IdColumn.Name = "IdColumn"
        '
        'CountColumn
        '
        Me.CountColumn.HeaderText = ""
        Me.CountColumn.ReadOnly = True
        Me.CountColumn.Name = "CountColumn"
        '
        'ScoreColumn
        '
        Me.ScoreColumn.HeaderText = ""
        Me.ScoreColumn.ReadOnly = True
        Me.ScoreColumn.Name = "ScoreColumn"
        '
        'NotesColumn
        '
        Me.NotesColumn.HeaderText = ""
        Me.NotesColumn.ReadOnly = True
        Me.NotesColumn.Name = "NotesColumn"
        '
        'ButtonMenu
        '
        Me.ButtonMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextEditItem, Me.ContextViewItem, Me.PasteMenuItem, Me.RefreshMenuItem, Me.ContextDeleteItem, Me.MenuSeparator, Me.SaveMenuItem2, Me.RefreshMenuItem3, Me.AddMenuItem, Me.CollapseMenuItem, Me.PrefsMenuItem, Me.BottomSeparator, Me.ContextCloseItem})
        Me.ButtonMenu.Size = New System.Drawing.Size(201, 290)
        Me.ButtonMenu.Name = "ButtonMenu"
        '
        'ContextEditItem
        '
        Me.ContextEditItem.Size = New System.Drawing.Size(200, 22)
        Me.ContextEditItem.Name = "ContextEditItem"
        '
        'ContextViewItem
        '
        Me.ContextViewItem.Size = New System.Drawing.Size(200, 22)
        Me.ContextViewItem.Name = "ContextViewItem"
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.PasteMenuItem.Name = "PasteMenuItem"
        '
        'RefreshMenuItem
        '
        Me.RefreshMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.RefreshMenuItem.Name = "RefreshMenuItem"
        '
        'ContextDeleteItem
        '
        Me.ContextDeleteItem.Size = New System.Drawing.Size(200, 22)
        Me.ContextDeleteItem.Name = "ContextDeleteItem"
        '
        'MenuSeparator
        '
        Me.MenuSeparator.Name = "MenuSeparator"
        '
        'SaveMenuItem2
        '
        Me.SaveMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.SaveMenuItem2.Name = "SaveMenuItem2"
        '
        'RefreshMenuItem3
        '
        Me.RefreshMenuItem3.Size = New System.Drawing.Size(200, 22)
        Me.RefreshMenuItem3.Name = "RefreshMenuItem3"
        '
        'AddMenuItem
        '
        Me.AddMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.AddMenuItem.Name = "AddMenuItem"
        '
        'CollapseMenuItem
        '
        Me.CollapseMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.CollapseMenuItem.Name = "CollapseMenuItem"
        '
        'PrefsMenuItem
        '
        Me.PrefsMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.PrefsMenuItem.Name = "PrefsMenuItem"
        '
        'BottomSeparator
        '
        Me.BottomSeparator.Name = "BottomSeparator"
        '
        'ContextCloseItem
        '
        Me.ContextCloseItem.Size = New System.Drawing.Size(200, 22)
        Me.ContextCloseItem.Name = "ContextCloseItem"
        '
        'TreeMenu
        '
        Me.TreeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenuItem2, Me.OpenSeparator, Me.SaveMenuItem3, Me.SaveSeparator, Me.AboutMenuItem2, Me.ReportMenuItem, Me.MenuSeparator3, Me.ExitMenuItem2})
        Me.TreeMenu.Size = New System.Drawing.Size(201, 180)
        Me.TreeMenu.Name = "TreeMenu"
        '
        'OpenMenuItem2
        '
        Me.OpenMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.OpenMenuItem2.Name = "OpenMenuItem2"
        '
        'OpenSeparator
        '
        Me.OpenSeparator.Name = "OpenSeparator"
        '
        'SaveMenuItem3
        '
        Me.SaveMenuItem3.Size = New System.Drawing.Size(200, 22)
        Me.SaveMenuItem3.Name = "SaveMenuItem3"
        '
        'SaveSeparator
        '
        Me.SaveSeparator.Name = "SaveSeparator"
        '
        'AboutMenuItem2
        '
        Me.AboutMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.AboutMenuItem2.Name = "AboutMenuItem2"
        '
        'ReportMenuItem
        '
        Me.ReportMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ReportMenuItem.Name = "ReportMenuItem"
        '
        'MenuSeparator3
        '
        Me.MenuSeparator3.Name = "MenuSeparator3"
        '
        'ExitMenuItem2
        '
        Me.ExitMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.ExitMenuItem2.Name = "ExitMenuItem2"
        '
        'TreeContextMenu2
        '
        Me.TreeContextMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenuItem, Me.FileSeparator, Me.SaveMenuItem, Me.ExitSeparator, Me.HelpMenuItem2})
        Me.TreeContextMenu2.Size = New System.Drawing.Size(201, 114)
        Me.TreeContextMenu2.Name = "TreeContextMenu2"
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.OpenMenuItem.Name = "OpenMenuItem"
        '
        'FileSeparator
        '
        Me.FileSeparator.Name = "FileSeparator"
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.SaveMenuItem.Name = "SaveMenuItem"
        '
        'ExitSeparator
        '
        Me.ExitSeparator.Name = "ExitSeparator"
        '
        'HelpMenuItem2
        '
        Me.HelpMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.HelpMenuItem2.Name = "HelpMenuItem2"
        '
        'GridContextMenu2
        '
        Me.GridContextMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditMenuItem2, Me.ClearMenuItem2, Me.FirstSeparator, Me.AddMenuItem2, Me.SettingsMenuItem, Me.HelpMenuItem3, Me.RedoSeparator, Me.AboutMenuItem})
        Me.GridContextMenu2.Size = New System.Drawing.Size(201, 180)
        Me.GridContextMenu2.Name = "GridContextMenu2"
        '
        'EditMenuItem2
        '
        Me.EditMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.EditMenuItem2.Name = "EditMenuItem2"
        '
        'ClearMenuItem2
        '
        Me.ClearMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.ClearMenuItem2.Name = "ClearMenuItem2"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "FirstSeparator"
        '
        'AddMenuItem2
        '
        Me.AddMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.AddMenuItem2.Name = "AddMenuItem2"
        '
        'SettingsMenuItem
        '
        Me.SettingsMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.SettingsMenuItem.Name = "SettingsMenuItem"
        '
        'HelpMenuItem3
        '
        Me.HelpMenuItem3.Size = New System.Drawing.Size(200, 22)
        Me.HelpMenuItem3.Name = "HelpMenuItem3"
        '
        'RedoSeparator
        '
        Me.RedoSeparator.Name = "RedoSeparator"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.AboutMenuItem.Name = "AboutMenuItem"
        '
        'TreeContextMenu
        '
        Me.TreeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportMenuItem2, Me.DeleteMenuItem, Me.FilterMenuItem, Me.MenuSeparator4, Me.MarkActiveMenuItem, Me.ExportMenuItem3, Me.ClearMarkMenuItem, Me.CloseMenuItem2, Me.ReloadMenuItem, Me.MarkFinalMenuItem, Me.RefreshSeparator, Me.CloseMenuItem})
        Me.TreeContextMenu.Size = New System.Drawing.Size(201, 268)
        Me.TreeContextMenu.Name = "TreeContextMenu"
        '
        'ExportMenuItem2
        '
        Me.ExportMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.ExportMenuItem2.Name = "ExportMenuItem2"
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.DeleteMenuItem.Name = "DeleteMenuItem"
        '
        'FilterMenuItem
        '
        Me.FilterMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.FilterMenuItem.Name = "FilterMenuItem"
        '
        'MenuSeparator4
        '
        Me.MenuSeparator4.Name = "MenuSeparator4"
        '
        'MarkActiveMenuItem
        '
        Me.MarkActiveMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.MarkActiveMenuItem.Name = "MarkActiveMenuItem"
        '
        'ExportMenuItem3
        '
        Me.ExportMenuItem3.Size = New System.Drawing.Size(200, 22)
        Me.ExportMenuItem3.Name = "ExportMenuItem3"
        '
        'ClearMarkMenuItem
        '
        Me.ClearMarkMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ClearMarkMenuItem.Name = "ClearMarkMenuItem"
        '
        'CloseMenuItem2
        '
        Me.CloseMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.CloseMenuItem2.Name = "CloseMenuItem2"
        '
        'ReloadMenuItem
        '
        Me.ReloadMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ReloadMenuItem.Name = "ReloadMenuItem"
        '
        'MarkFinalMenuItem
        '
        Me.MarkFinalMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.MarkFinalMenuItem.Name = "MarkFinalMenuItem"
        '
        'RefreshSeparator
        '
        Me.RefreshSeparator.Name = "RefreshSeparator"
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.CloseMenuItem.Name = "CloseMenuItem"
        '
        'ItemContextMenu
        '
        Me.ItemContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditMenuItem3, Me.UndoMenuItem, Me.MoveDownItem, Me.MenuSeparator5, Me.EditMenuItem4, Me.CopyMenuItem, Me.DeleteMenuItem2, Me.FirstSeparator2, Me.CopyMenuItem2, Me.FifthSeparator, Me.ExportMenuItem4})
        Me.ItemContextMenu.Size = New System.Drawing.Size(201, 246)
        Me.ItemContextMenu.Name = "ItemContextMenu"
        '
        'EditMenuItem3
        '
        Me.EditMenuItem3.Size = New System.Drawing.Size(200, 22)
        Me.EditMenuItem3.Name = "EditMenuItem3"
        '
        'UndoMenuItem
        '
        Me.UndoMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.UndoMenuItem.Name = "UndoMenuItem"
        '
        'MoveDownItem
        '
        Me.MoveDownItem.Size = New System.Drawing.Size(200, 22)
        Me.MoveDownItem.Name = "MoveDownItem"
        '
        'MenuSeparator5
        '
        Me.MenuSeparator5.Name = "MenuSeparator5"
        '
        'EditMenuItem4
        '
        Me.EditMenuItem4.Size = New System.Drawing.Size(200, 22)
        Me.EditMenuItem4.Name = "EditMenuItem4"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.CopyMenuItem.Name = "CopyMenuItem"
        '
        'DeleteMenuItem2
        '
        Me.DeleteMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.DeleteMenuItem2.Name = "DeleteMenuItem2"
        '
        'FirstSeparator2
        '
        Me.FirstSeparator2.Name = "FirstSeparator2"
        '
        'CopyMenuItem2
        '
        Me.CopyMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.CopyMenuItem2.Name = "CopyMenuItem2"
        '
        'FifthSeparator
        '
        Me.FifthSeparator.Name = "FifthSeparator"
        '
        'ExportMenuItem4
        '
        Me.ExportMenuItem4.Size = New System.Drawing.Size(200, 22)
        Me.ExportMenuItem4.Name = "ExportMenuItem4"
        '
        'FirstContextMenu
        '
        Me.FirstContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditItem, Me.DeleteItem2, Me.AddItem2, Me.DeleteItem3, Me.MenuSeparatorOne, Me.AddItem})
        Me.FirstContextMenu.Size = New System.Drawing.Size(201, 136)
        Me.FirstContextMenu.Name = "FirstContextMenu"
        '
        'EditItem
        '
        Me.EditItem.Size = New System.Drawing.Size(200, 22)
        Me.EditItem.Name = "EditItem"
        '
        'DeleteItem2
        '
        Me.DeleteItem2.Size = New System.Drawing.Size(200, 22)
        Me.DeleteItem2.Name = "DeleteItem2"
        '
        'AddItem2
        '
        Me.AddItem2.Size = New System.Drawing.Size(200, 22)
        Me.AddItem2.Name = "AddItem2"
        '
        'DeleteItem3
        '
        Me.DeleteItem3.Size = New System.Drawing.Size(200, 22)
        Me.DeleteItem3.Name = "DeleteItem3"
        '
        'MenuSeparatorOne
        '
        Me.MenuSeparatorOne.Name = "MenuSeparatorOne"
        '
        'AddItem
        '
        Me.AddItem.Size = New System.Drawing.Size(200, 22)
        Me.AddItem.Name = "AddItem"
        '
        'ResultsMenu
        '
        Me.ResultsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportItem2, Me.FourthSeparator, Me.EighthMenuItem})
        Me.ResultsMenu.Size = New System.Drawing.Size(201, 70)
        Me.ResultsMenu.Name = "ResultsMenu"
        '
        'ImportItem2
        '
        Me.ImportItem2.Size = New System.Drawing.Size(200, 22)
        Me.ImportItem2.Name = "ImportItem2"
        '
        'FourthSeparator
        '
        Me.FourthSeparator.Name = "FourthSeparator"
        '
        'EighthMenuItem
        '
        Me.EighthMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.EighthMenuItem.Name = "EighthMenuItem"
        '
        'BlankMenu
        '
        Me.BlankMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EleventhMenuItem, Me.TwelfthMenuItem, Me.ThirteenthMenuItem, Me.SixthSeparator, Me.ExportMenuItem5})
        Me.BlankMenu.Size = New System.Drawing.Size(201, 114)
        Me.BlankMenu.Name = "BlankMenu"
        '
        'EleventhMenuItem
        '
        Me.EleventhMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.EleventhMenuItem.Name = "EleventhMenuItem"
        '
        'TwelfthMenuItem
        '
        Me.TwelfthMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.TwelfthMenuItem.Name = "TwelfthMenuItem"
        '
        'ThirteenthMenuItem
        '
        Me.ThirteenthMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ThirteenthMenuItem.Name = "ThirteenthMenuItem"
        '
        'SixthSeparator
        '
        Me.SixthSeparator.Name = "SixthSeparator"
        '
        'ExportMenuItem5
        '
        Me.ExportMenuItem5.Size = New System.Drawing.Size(200, 22)
        Me.ExportMenuItem5.Name = "ExportMenuItem5"
        '
        'FourthContextMenu
        '
        Me.FourthContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SixteenthMenuItem, Me.SeventeenthMenuItem, Me.EighteenthMenuItem, Me.SeventhSeparator, Me.FifteenthMenuItem})
        Me.FourthContextMenu.Size = New System.Drawing.Size(201, 114)
        Me.FourthContextMenu.Name = "FourthContextMenu"
        '
        'SixteenthMenuItem
        '
        Me.SixteenthMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.SixteenthMenuItem.Name = "SixteenthMenuItem"
        '
        'SeventeenthMenuItem
        '
        Me.SeventeenthMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.SeventeenthMenuItem.Name = "SeventeenthMenuItem"
        '
        'EighteenthMenuItem
        '
        Me.EighteenthMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.EighteenthMenuItem.Name = "EighteenthMenuItem"
        '
        'SeventhSeparator
        '
        Me.SeventhSeparator.Name = "SeventhSeparator"
        '
        'FifteenthMenuItem
        '
        Me.FifteenthMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.FifteenthMenuItem.Name = "FifteenthMenuItem"
        '
        'DetailsMenu
        '
        Me.DetailsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitMenuItem, Me.ExportMenuItem, Me.ClearMenuItem, Me.HelpMenuItem, Me.RefreshMenuItem2, Me.EditMenuItem, Me.MenuSeparator2, Me.ContextMenuItem})
        Me.DetailsMenu.Size = New System.Drawing.Size(201, 180)
        Me.DetailsMenu.Name = "DetailsMenu"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ExitMenuItem.Name = "ExitMenuItem"
        '
        'ExportMenuItem
        '
        Me.ExportMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ExportMenuItem.Name = "ExportMenuItem"
        '
        'ClearMenuItem
        '
        Me.ClearMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ClearMenuItem.Name = "ClearMenuItem"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.HelpMenuItem.Name = "HelpMenuItem"
        '
        'RefreshMenuItem2
        '
        Me.RefreshMenuItem2.Size = New System.Drawing.Size(200, 22)
        Me.RefreshMenuItem2.Name = "RefreshMenuItem2"
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.EditMenuItem.Name = "EditMenuItem"
        '
        'MenuSeparator2
        '
        Me.MenuSeparator2.Name = "MenuSeparator2"
        '
        'ContextMenuItem
        '
        Me.ContextMenuItem.Size = New System.Drawing.Size(200, 22)
        Me.ContextMenuItem.Name = "ContextMenuItem"
        '
        'GridContextMenu
        '
        Me.GridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpandItem, Me.CollapseItem, Me.MoveItem, Me.SeparatorOne, Me.ImportItem, Me.ExportItem, Me.RulesItem, Me.SeparatorTwo, Me.DeleteItem})
        Me.GridContextMenu.Size = New System.Drawing.Size(201, 202)
        Me.GridContextMenu.Name = "GridContextMenu"
        '
        'ExpandItem
        '
        Me.ExpandItem.Size = New System.Drawing.Size(200, 22)
        Me.ExpandItem.Name = "ExpandItem"
        '
        'CollapseItem
        '
        Me.CollapseItem.Size = New System.Drawing.Size(200, 22)
        Me.CollapseItem.Name = "CollapseItem"
        '
        'MoveItem
        '
        Me.MoveItem.Size = New System.Drawing.Size(200, 22)
        Me.MoveItem.Name = "MoveItem"
        '
        'SeparatorOne
        '
        Me.SeparatorOne.Name = "SeparatorOne"
        '
        'ImportItem
        '
        Me.ImportItem.Size = New System.Drawing.Size(200, 22)
        Me.ImportItem.Name = "ImportItem"
        '
        'ExportItem
        '
        Me.ExportItem.Size = New System.Drawing.Size(200, 22)
        Me.ExportItem.Name = "ExportItem"
        '
        'RulesItem
        '
        Me.RulesItem.Size = New System.Drawing.Size(200, 22)
        Me.RulesItem.Name = "RulesItem"
        '
        'SeparatorTwo
        '
        Me.SeparatorTwo.Name = "SeparatorTwo"
        '
        'DeleteItem
        '
        Me.DeleteItem.Size = New System.Drawing.Size(200, 22)
        Me.DeleteItem.Name = "DeleteItem"
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 500
        '
        'RefreshTimer2
        '
        Me.RefreshTimer2.Interval = 500
        '
        'RefreshTimer3
        '
        Me.RefreshTimer3.Interval = 100
        '
        'HelpToolTip
        '
        '
        'IconList
        '
        Me.IconList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.IconList.ImageSize = New System.Drawing.Size(16, 16)
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        '
        'ColorPicker
        '
        '
        'FileDialog
        '
        '
        'ScheduleForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 646)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.ApplyButton3)
        Me.Controls.Add(Me.ApplyButton2)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.LogoBox)
        Me.Controls.Add(Me.StatusLabel2)
        Me.Controls.Add(Me.IdTextBox)
        Me.KeyPreview = True
        Me.Name = "ScheduleForm2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EntriesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DetailGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultsGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplitter.Panel1.ResumeLayout(False)
        Me.MainSplitter.Panel2.ResumeLayout(False)
        Me.MainSplitter.ResumeLayout(False)
        Me.DetailSplitter.Panel1.ResumeLayout(False)
        Me.DetailSplitter.Panel2.ResumeLayout(False)
        Me.DetailSplitter.ResumeLayout(False)
        Me.BottomSplit.Panel1.ResumeLayout(False)
        Me.BottomSplit.Panel2.ResumeLayout(False)
        Me.BottomSplit.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.MainTabPage.ResumeLayout(False)
        Me.DetailsTab3.ResumeLayout(False)
        Me.PageTwoTab.ResumeLayout(False)
        Me.TimeTab.ResumeLayout(False)
        Me.DetailsTab.ResumeLayout(False)
        Me.PageThreeTab.ResumeLayout(False)
        Me.GeneralTab.ResumeLayout(False)
        Me.HeaderGroup.ResumeLayout(False)
        Me.DateGroup.ResumeLayout(False)
        Me.ActionsGroup.ResumeLayout(False)
        Me.ContactGroup.ResumeLayout(False)
        Me.InputGroup.ResumeLayout(False)
        Me.AddressGroup.ResumeLayout(False)
        Me.AttachmentGroup.ResumeLayout(False)
        Me.FilterGroupBox.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.FilterGroup3.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.ApplyFilters.ResumeLayout(False)
        Me.ActionGroup.ResumeLayout(False)
        Me.FilterGroup.ResumeLayout(False)
        Me.FilterGroup2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
