Partial Class MainForm4
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Me.ColorPicker = New System.Windows.Forms.ColorDialog
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog
        Me.IconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.OpenMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.GeneralTab = New System.Windows.Forms.TabPage
        Me.ScheduleTab = New System.Windows.Forms.TabPage
        Me.MembersTab = New System.Windows.Forms.TabPage
        Me.ReportsTab = New System.Windows.Forms.TabPage
        Me.NotesTab = New System.Windows.Forms.TabPage
        Me.IdTextBox = New System.Windows.Forms.TextBox
        Me.SaveButton = New System.Windows.Forms.Button
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.DetailsGroup2 = New System.Windows.Forms.GroupBox
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.EmailTextBox = New System.Windows.Forms.TextBox
        Me.AmountTextBox = New System.Windows.Forms.TextBox
        Me.LanguageComboBox = New System.Windows.Forms.ComboBox
        Me.ProfileCombo = New System.Windows.Forms.ComboBox
        Me.ModeComboBox = New System.Windows.Forms.ComboBox
        Me.InputTextBox = New System.Windows.Forms.TextBox
        Me.SearchTextBox = New System.Windows.Forms.TextBox
        Me.ScheduleListCombo = New System.Windows.Forms.ComboBox
        Me.FirstComboBox = New System.Windows.Forms.ComboBox
        Me.SecondComboBox = New System.Windows.Forms.ComboBox
        Me.FilterComboBox = New System.Windows.Forms.ComboBox
        Me.NameTextBox2 = New System.Windows.Forms.TextBox
        Me.EmailTemplateButton = New System.Windows.Forms.Button
        Me.ActionButton = New System.Windows.Forms.Button
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.ComboBox9 = New System.Windows.Forms.ComboBox
        Me.FileListTextBox = New System.Windows.Forms.TextBox
        Me.CancelButton2 = New System.Windows.Forms.Button
        Me.ForeColorSwatch = New System.Windows.Forms.Label
        Me.BackColorSwatch = New System.Windows.Forms.Label
        Me.ColorSwatch = New System.Windows.Forms.Label
        Me.AccentColorSwatch = New System.Windows.Forms.Label
        Me.ImagePreview = New System.Windows.Forms.PictureBox
        Me.EnableCheckBox = New System.Windows.Forms.CheckBox
        Me.SecondOptionCheckBox = New System.Windows.Forms.CheckBox
        Me.ApplyCheckBox = New System.Windows.Forms.CheckBox
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox
        Me.DoubleAllowCheckBox = New System.Windows.Forms.CheckBox
        Me.AutoOpenCheckBox = New System.Windows.Forms.CheckBox
        Me.ResizeCheckBox = New System.Windows.Forms.CheckBox
        Me.CategoryTree = New System.Windows.Forms.TreeView
        Me.OptionCheckBox = New System.Windows.Forms.CheckBox
        Me.DetailsGroup = New System.Windows.Forms.GroupBox
        Me.DescriptionLabel2 = New System.Windows.Forms.Label
        Me.DetailLabel2 = New System.Windows.Forms.Label
        Me.DetailLabel3 = New System.Windows.Forms.Label
        Me.DetailLabel4 = New System.Windows.Forms.Label
        Me.DetailLabel5 = New System.Windows.Forms.Label
        Me.DetailLabel6 = New System.Windows.Forms.Label
        Me.CaptionLabel2 = New System.Windows.Forms.Label
        Me.DetailLabel8 = New System.Windows.Forms.Label
        Me.DetailLabel9 = New System.Windows.Forms.Label
        Me.CountLabel2 = New System.Windows.Forms.Label
        Me.GroupTree = New System.Windows.Forms.TreeView
        Me.DocsGrid = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RecordGrid = New System.Windows.Forms.DataGridView
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GridContextMenu.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        Me.ScheduleTab.SuspendLayout()
        Me.MembersTab.SuspendLayout()
        Me.ReportsTab.SuspendLayout()
        Me.NotesTab.SuspendLayout()
        Me.DetailsGroup2.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        CType(Me.ImagePreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RecordGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorPicker
        '
        '
        'FileDialog
        '
        '
        'IconImageList
        '
        Me.IconImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.IconImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.IconImageList.Images.AddStrip(New System.Drawing.Bitmap(16 * 8, 16))
        Me.IconImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'GridContextMenu
        '
        Me.GridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenMenuItem, Me.SaveMenuItem, Me.DeleteMenuItem, Me.RenameMenuItem, Me.FirstSeparator, Me.ToolsMenuItem, Me.SecondSeparator, Me.ExitMenuItem})
        Me.GridContextMenu.Name = "GridContextMenu"
        Me.GridContextMenu.Size = New System.Drawing.Size(181, 154)
        '
        'OpenMenuItem
        '
        Me.OpenMenuItem.Name = "OpenMenuItem"
        Me.OpenMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.OpenMenuItem.Text = ""
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "SaveMenuItem"
        Me.SaveMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SaveMenuItem.Text = ""
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = "DeleteMenuItem"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.DeleteMenuItem.Text = ""
        '
        'RenameMenuItem
        '
        Me.RenameMenuItem.Name = "RenameMenuItem"
        Me.RenameMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RenameMenuItem.Text = ""
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "FirstSeparator"
        Me.FirstSeparator.Size = New System.Drawing.Size(177, 6)
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.Name = "ToolsMenuItem"
        Me.ToolsMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ToolsMenuItem.Text = ""
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "SecondSeparator"
        Me.SecondSeparator.Size = New System.Drawing.Size(177, 6)
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "ExitMenuItem"
        Me.ExitMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ExitMenuItem.Text = ""
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.GeneralTab)
        Me.MainTabs.Controls.Add(Me.ScheduleTab)
        Me.MainTabs.Controls.Add(Me.MembersTab)
        Me.MainTabs.Controls.Add(Me.ReportsTab)
        Me.MainTabs.Controls.Add(Me.NotesTab)
        Me.MainTabs.Location = New System.Drawing.Point(8, 8)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(744, 462)
        Me.MainTabs.TabIndex = 1
        '
        'GeneralTab
        '
        Me.GeneralTab.Controls.Add(Me.DetailsGroup2)
        Me.GeneralTab.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTab.Name = "GeneralTab"
        Me.GeneralTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTab.Size = New System.Drawing.Size(736, 436)
        Me.GeneralTab.TabIndex = 2
        Me.GeneralTab.Text = ""
        Me.GeneralTab.UseVisualStyleBackColor = True
        '
        'ScheduleTab
        '
        Me.ScheduleTab.Controls.Add(Me.CategoryTree)
        Me.ScheduleTab.Controls.Add(Me.OptionCheckBox)
        Me.ScheduleTab.Controls.Add(Me.DetailsGroup)
        Me.ScheduleTab.Location = New System.Drawing.Point(4, 22)
        Me.ScheduleTab.Name = "ScheduleTab"
        Me.ScheduleTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ScheduleTab.Size = New System.Drawing.Size(736, 436)
        Me.ScheduleTab.TabIndex = 3
        Me.ScheduleTab.Text = ""
        Me.ScheduleTab.UseVisualStyleBackColor = True
        '
        'MembersTab
        '
        Me.MembersTab.Controls.Add(Me.GroupTree)
        Me.MembersTab.Location = New System.Drawing.Point(4, 22)
        Me.MembersTab.Name = "MembersTab"
        Me.MembersTab.Padding = New System.Windows.Forms.Padding(3)
        Me.MembersTab.Size = New System.Drawing.Size(736, 436)
        Me.MembersTab.TabIndex = 4
        Me.MembersTab.Text = ""
        Me.MembersTab.UseVisualStyleBackColor = True
        '
        'ReportsTab
        '
        Me.ReportsTab.Controls.Add(Me.DocsGrid)
        Me.ReportsTab.Location = New System.Drawing.Point(4, 22)
        Me.ReportsTab.Name = "ReportsTab"
        Me.ReportsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ReportsTab.Size = New System.Drawing.Size(736, 436)
        Me.ReportsTab.TabIndex = 5
        Me.ReportsTab.Text = ""
        Me.ReportsTab.UseVisualStyleBackColor = True
        '
        'NotesTab
        '
        Me.NotesTab.Controls.Add(Me.RecordGrid)
        Me.NotesTab.Location = New System.Drawing.Point(4, 22)
        Me.NotesTab.Name = "NotesTab"
        Me.NotesTab.Padding = New System.Windows.Forms.Padding(3)
        Me.NotesTab.Size = New System.Drawing.Size(736, 436)
        Me.NotesTab.TabIndex = 6
        Me.NotesTab.Text = ""
        Me.NotesTab.UseVisualStyleBackColor = True
        '
        'IdTextBox
        '
        Me.IdTextBox.Location = New System.Drawing.Point(8, 480)
        Me.IdTextBox.Name = "IdTextBox"
        Me.IdTextBox.ReadOnly = True
        Me.IdTextBox.Size = New System.Drawing.Size(80, 20)
        Me.IdTextBox.TabIndex = 7
        '
        'SaveButton
        '
        Me.SaveButton.Enabled = False
        Me.SaveButton.Location = New System.Drawing.Point(596, 478)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(75, 24)
        Me.SaveButton.TabIndex = 8
        Me.SaveButton.Text = ""
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(677, 478)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(75, 24)
        Me.DeleteButton.TabIndex = 9
        Me.DeleteButton.Text = ""
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'DetailsGroup2
        '
        Me.DetailsGroup2.Controls.Add(Me.NameTextBox)
        Me.DetailsGroup2.Controls.Add(Me.EmailTextBox)
        Me.DetailsGroup2.Controls.Add(Me.AmountTextBox)
        Me.DetailsGroup2.Controls.Add(Me.LanguageComboBox)
        Me.DetailsGroup2.Controls.Add(Me.ProfileCombo)
        Me.DetailsGroup2.Controls.Add(Me.ModeComboBox)
        Me.DetailsGroup2.Controls.Add(Me.InputTextBox)
        Me.DetailsGroup2.Controls.Add(Me.SearchTextBox)
        Me.DetailsGroup2.Controls.Add(Me.ScheduleListCombo)
        Me.DetailsGroup2.Controls.Add(Me.FirstComboBox)
        Me.DetailsGroup2.Controls.Add(Me.SecondComboBox)
        Me.DetailsGroup2.Controls.Add(Me.FilterComboBox)
        Me.DetailsGroup2.Controls.Add(Me.NameTextBox2)
        Me.DetailsGroup2.Controls.Add(Me.EmailTemplateButton)
        Me.DetailsGroup2.Controls.Add(Me.ActionButton)
        Me.DetailsGroup2.Controls.Add(Me.ComboBox4)
        Me.DetailsGroup2.Controls.Add(Me.ComboBox5)
        Me.DetailsGroup2.Controls.Add(Me.ComboBox6)
        Me.DetailsGroup2.Controls.Add(Me.ComboBox7)
        Me.DetailsGroup2.Controls.Add(Me.ComboBox8)
        Me.DetailsGroup2.Controls.Add(Me.ComboBox9)
        Me.DetailsGroup2.Controls.Add(Me.FileListTextBox)
        Me.DetailsGroup2.Controls.Add(Me.CancelButton2)
        Me.DetailsGroup2.Controls.Add(Me.ForeColorSwatch)
        Me.DetailsGroup2.Controls.Add(Me.BackColorSwatch)
        Me.DetailsGroup2.Controls.Add(Me.ColorSwatch)
        Me.DetailsGroup2.Controls.Add(Me.AccentColorSwatch)
        Me.DetailsGroup2.Controls.Add(Me.ImagePreview)
        Me.DetailsGroup2.Controls.Add(Me.EnableCheckBox)
        Me.DetailsGroup2.Controls.Add(Me.SecondOptionCheckBox)
        Me.DetailsGroup2.Controls.Add(Me.ApplyCheckBox)
        Me.DetailsGroup2.Controls.Add(Me.ActiveCheckBox)
        Me.DetailsGroup2.Controls.Add(Me.DoubleAllowCheckBox)
        Me.DetailsGroup2.Controls.Add(Me.AutoOpenCheckBox)
        Me.DetailsGroup2.Controls.Add(Me.ResizeCheckBox)
        Me.DetailsGroup2.Location = New System.Drawing.Point(6, 6)
        Me.DetailsGroup2.Name = "DetailsGroup2"
        Me.DetailsGroup2.Size = New System.Drawing.Size(724, 424)
        Me.DetailsGroup2.TabIndex = 10
        Me.DetailsGroup2.TabStop = False
        Me.DetailsGroup2.Text = ""
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(12, 20)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(220, 21)
        Me.NameTextBox.TabIndex = 11
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Location = New System.Drawing.Point(12, 48)
        Me.EmailTextBox.Name = "EmailTextBox"
        Me.EmailTextBox.Size = New System.Drawing.Size(190, 21)
        Me.EmailTextBox.TabIndex = 12
        '
        'AmountTextBox
        '
        Me.AmountTextBox.Location = New System.Drawing.Point(12, 76)
        Me.AmountTextBox.Name = "AmountTextBox"
        Me.AmountTextBox.Size = New System.Drawing.Size(220, 21)
        Me.AmountTextBox.TabIndex = 13
        '
        'LanguageComboBox
        '
        Me.LanguageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageComboBox.FormattingEnabled = True
        Me.LanguageComboBox.Items.AddRange(New Object() {"", "", ""})
        Me.LanguageComboBox.Location = New System.Drawing.Point(12, 104)
        Me.LanguageComboBox.Name = "LanguageComboBox"
        Me.LanguageComboBox.Size = New System.Drawing.Size(220, 21)
        Me.LanguageComboBox.TabIndex = 14
        '
        'ProfileCombo
        '
        Me.ProfileCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ProfileCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProfileCombo.FormattingEnabled = True
        Me.ProfileCombo.Items.AddRange(New Object() {"", "", "", "", "", "", "", ""})
        Me.ProfileCombo.Location = New System.Drawing.Point(12, 132)
        Me.ProfileCombo.Name = "ProfileCombo"
        Me.ProfileCombo.Size = New System.Drawing.Size(220, 21)
        Me.ProfileCombo.TabIndex = 15
        '
        'ModeComboBox
        '
        Me.ModeComboBox.Location = New System.Drawing.Point(12, 160)
        Me.ModeComboBox.Name = "ModeComboBox"
        Me.ModeComboBox.Size = New System.Drawing.Size(220, 21)
        Me.ModeComboBox.TabIndex = 16
        '
        'InputTextBox
        '
        Me.InputTextBox.Location = New System.Drawing.Point(12, 188)
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.Size = New System.Drawing.Size(220, 21)
        Me.InputTextBox.TabIndex = 17
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Location = New System.Drawing.Point(12, 216)
        Me.SearchTextBox.Name = "SearchTextBox"
        Me.SearchTextBox.Size = New System.Drawing.Size(220, 21)
        Me.SearchTextBox.TabIndex = 18
        '
        'ScheduleListCombo
        '
        Me.ScheduleListCombo.Location = New System.Drawing.Point(12, 244)
        Me.ScheduleListCombo.Name = "ScheduleListCombo"
        Me.ScheduleListCombo.Size = New System.Drawing.Size(220, 21)
        Me.ScheduleListCombo.TabIndex = 19
        '
        'FirstComboBox
        '
        Me.FirstComboBox.Location = New System.Drawing.Point(12, 272)
        Me.FirstComboBox.Name = "FirstComboBox"
        Me.FirstComboBox.Size = New System.Drawing.Size(190, 21)
        Me.FirstComboBox.TabIndex = 20
        '
        'SecondComboBox
        '
        Me.SecondComboBox.Location = New System.Drawing.Point(12, 300)
        Me.SecondComboBox.Name = "SecondComboBox"
        Me.SecondComboBox.Size = New System.Drawing.Size(220, 21)
        Me.SecondComboBox.TabIndex = 21
        '
        'FilterComboBox
        '
        Me.FilterComboBox.Location = New System.Drawing.Point(12, 328)
        Me.FilterComboBox.Name = "FilterComboBox"
        Me.FilterComboBox.Size = New System.Drawing.Size(220, 21)
        Me.FilterComboBox.TabIndex = 22
        '
        'NameTextBox2
        '
        Me.NameTextBox2.Location = New System.Drawing.Point(12, 356)
        Me.NameTextBox2.Name = "NameTextBox2"
        Me.NameTextBox2.Size = New System.Drawing.Size(220, 21)
        Me.NameTextBox2.TabIndex = 23
        '
        'EmailTemplateButton
        '
        Me.EmailTemplateButton.Location = New System.Drawing.Point(206, 47)
        Me.EmailTemplateButton.Name = "EmailTemplateButton"
        Me.EmailTemplateButton.Size = New System.Drawing.Size(26, 23)
        Me.EmailTemplateButton.TabIndex = 24
        Me.EmailTemplateButton.Text = ""
        Me.EmailTemplateButton.UseVisualStyleBackColor = True
        '
        'ActionButton
        '
        Me.ActionButton.Location = New System.Drawing.Point(206, 271)
        Me.ActionButton.Name = "ActionButton"
        Me.ActionButton.Size = New System.Drawing.Size(26, 23)
        Me.ActionButton.TabIndex = 25
        Me.ActionButton.Text = ""
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'ComboBox4
        '
        Me.ComboBox4.Location = New System.Drawing.Point(250, 20)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox4.TabIndex = 26
        '
        'ComboBox5
        '
        Me.ComboBox5.Location = New System.Drawing.Point(250, 48)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox5.TabIndex = 27
        '
        'ComboBox6
        '
        Me.ComboBox6.Location = New System.Drawing.Point(250, 76)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox6.TabIndex = 28
        '
        'ComboBox7
        '
        Me.ComboBox7.Location = New System.Drawing.Point(250, 104)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox7.TabIndex = 29
        '
        'ComboBox8
        '
        Me.ComboBox8.Location = New System.Drawing.Point(250, 132)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox8.TabIndex = 30
        '
        'ComboBox9
        '
        Me.ComboBox9.Location = New System.Drawing.Point(250, 160)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(220, 21)
        Me.ComboBox9.TabIndex = 31
        '
        'FileListTextBox
        '
        Me.FileListTextBox.Location = New System.Drawing.Point(250, 188)
        Me.FileListTextBox.Name = "FileListTextBox"
        Me.FileListTextBox.Size = New System.Drawing.Size(190, 21)
        Me.FileListTextBox.TabIndex = 32
        '
        'CancelButton2
        '
        Me.CancelButton2.Location = New System.Drawing.Point(444, 187)
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Size = New System.Drawing.Size(26, 23)
        Me.CancelButton2.TabIndex = 33
        Me.CancelButton2.Text = ""
        Me.CancelButton2.UseVisualStyleBackColor = True
        '
        'ForeColorSwatch
        '
        Me.ForeColorSwatch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ForeColorSwatch.Location = New System.Drawing.Point(250, 216)
        Me.ForeColorSwatch.Name = "ForeColorSwatch"
        Me.ForeColorSwatch.Size = New System.Drawing.Size(50, 21)
        Me.ForeColorSwatch.TabIndex = 34
        '
        'BackColorSwatch
        '
        Me.BackColorSwatch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BackColorSwatch.Location = New System.Drawing.Point(306, 216)
        Me.BackColorSwatch.Name = "BackColorSwatch"
        Me.BackColorSwatch.Size = New System.Drawing.Size(50, 21)
        Me.BackColorSwatch.TabIndex = 35
        '
        'ColorSwatch
        '
        Me.ColorSwatch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColorSwatch.Location = New System.Drawing.Point(362, 216)
        Me.ColorSwatch.Name = "ColorSwatch"
        Me.ColorSwatch.Size = New System.Drawing.Size(50, 21)
        Me.ColorSwatch.TabIndex = 36
        '
        'AccentColorSwatch
        '
        Me.AccentColorSwatch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AccentColorSwatch.Location = New System.Drawing.Point(418, 216)
        Me.AccentColorSwatch.Name = "AccentColorSwatch"
        Me.AccentColorSwatch.Size = New System.Drawing.Size(50, 21)
        Me.AccentColorSwatch.TabIndex = 37
        '
        'ImagePreview
        '
        Me.ImagePreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ImagePreview.Location = New System.Drawing.Point(250, 244)
        Me.ImagePreview.Name = "ImagePreview"
        Me.ImagePreview.Size = New System.Drawing.Size(96, 96)
        Me.ImagePreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImagePreview.TabIndex = 38
        Me.ImagePreview.TabStop = False
        '
        'EnableCheckBox
        '
        Me.EnableCheckBox.AutoSize = True
        Me.EnableCheckBox.Location = New System.Drawing.Point(490, 20)
        Me.EnableCheckBox.Name = "EnableCheckBox"
        Me.EnableCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.EnableCheckBox.TabIndex = 39
        Me.EnableCheckBox.Text = ""
        Me.EnableCheckBox.UseVisualStyleBackColor = True
        '
        'SecondOptionCheckBox
        '
        Me.SecondOptionCheckBox.AutoSize = True
        Me.SecondOptionCheckBox.Location = New System.Drawing.Point(490, 48)
        Me.SecondOptionCheckBox.Name = "SecondOptionCheckBox"
        Me.SecondOptionCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.SecondOptionCheckBox.TabIndex = 40
        Me.SecondOptionCheckBox.Text = ""
        Me.SecondOptionCheckBox.UseVisualStyleBackColor = True
        '
        'ApplyCheckBox
        '
        Me.ApplyCheckBox.AutoSize = True
        Me.ApplyCheckBox.Location = New System.Drawing.Point(490, 76)
        Me.ApplyCheckBox.Name = "ApplyCheckBox"
        Me.ApplyCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.ApplyCheckBox.TabIndex = 41
        Me.ApplyCheckBox.Text = ""
        Me.ApplyCheckBox.UseVisualStyleBackColor = True
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.AutoSize = True
        Me.ActiveCheckBox.Location = New System.Drawing.Point(490, 104)
        Me.ActiveCheckBox.Name = "ActiveCheckBox"
        Me.ActiveCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.ActiveCheckBox.TabIndex = 42
        Me.ActiveCheckBox.Text = ""
        Me.ActiveCheckBox.UseVisualStyleBackColor = True
        '
        'DoubleAllowCheckBox
        '
        Me.DoubleAllowCheckBox.AutoSize = True
        Me.DoubleAllowCheckBox.Location = New System.Drawing.Point(490, 132)
        Me.DoubleAllowCheckBox.Name = "DoubleAllowCheckBox"
        Me.DoubleAllowCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.DoubleAllowCheckBox.TabIndex = 43
        Me.DoubleAllowCheckBox.Text = ""
        Me.DoubleAllowCheckBox.UseVisualStyleBackColor = True
        '
        'AutoOpenCheckBox
        '
        Me.AutoOpenCheckBox.AutoSize = True
        Me.AutoOpenCheckBox.Location = New System.Drawing.Point(490, 160)
        Me.AutoOpenCheckBox.Name = "AutoOpenCheckBox"
        Me.AutoOpenCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.AutoOpenCheckBox.TabIndex = 44
        Me.AutoOpenCheckBox.Text = ""
        Me.AutoOpenCheckBox.UseVisualStyleBackColor = True
        '
        'ResizeCheckBox
        '
        Me.ResizeCheckBox.AutoSize = True
        Me.ResizeCheckBox.Location = New System.Drawing.Point(490, 188)
        Me.ResizeCheckBox.Name = "ResizeCheckBox"
        Me.ResizeCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.ResizeCheckBox.TabIndex = 45
        Me.ResizeCheckBox.Text = ""
        Me.ResizeCheckBox.UseVisualStyleBackColor = True
        '
        'CategoryTree
        '
        Me.CategoryTree.HideSelection = False
        Me.CategoryTree.Location = New System.Drawing.Point(6, 6)
        Me.CategoryTree.Name = "CategoryTree"
        Me.CategoryTree.Size = New System.Drawing.Size(360, 396)
        Me.CategoryTree.TabIndex = 46
        '
        'OptionCheckBox
        '
        Me.OptionCheckBox.AutoSize = True
        Me.OptionCheckBox.Location = New System.Drawing.Point(6, 410)
        Me.OptionCheckBox.Name = "OptionCheckBox"
        Me.OptionCheckBox.Size = New System.Drawing.Size(150, 17)
        Me.OptionCheckBox.TabIndex = 47
        Me.OptionCheckBox.Text = ""
        Me.OptionCheckBox.UseVisualStyleBackColor = True
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Controls.Add(Me.DescriptionLabel2)
        Me.DetailsGroup.Controls.Add(Me.DetailLabel2)
        Me.DetailsGroup.Controls.Add(Me.DetailLabel3)
        Me.DetailsGroup.Controls.Add(Me.DetailLabel4)
        Me.DetailsGroup.Controls.Add(Me.DetailLabel5)
        Me.DetailsGroup.Controls.Add(Me.DetailLabel6)
        Me.DetailsGroup.Controls.Add(Me.CaptionLabel2)
        Me.DetailsGroup.Controls.Add(Me.DetailLabel8)
        Me.DetailsGroup.Controls.Add(Me.DetailLabel9)
        Me.DetailsGroup.Controls.Add(Me.CountLabel2)
        Me.DetailsGroup.Location = New System.Drawing.Point(374, 6)
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.Size = New System.Drawing.Size(356, 300)
        Me.DetailsGroup.TabIndex = 48
        Me.DetailsGroup.TabStop = False
        '
        'DescriptionLabel2
        '
        Me.DescriptionLabel2.Location = New System.Drawing.Point(12, 20)
        Me.DescriptionLabel2.Name = "DescriptionLabel2"
        Me.DescriptionLabel2.Size = New System.Drawing.Size(330, 20)
        Me.DescriptionLabel2.TabIndex = 49
        '
        'DetailLabel2
        '
        Me.DetailLabel2.Location = New System.Drawing.Point(12, 46)
        Me.DetailLabel2.Name = "DetailLabel2"
        Me.DetailLabel2.Size = New System.Drawing.Size(330, 20)
        Me.DetailLabel2.TabIndex = 50
        '
        'DetailLabel3
        '
        Me.DetailLabel3.Location = New System.Drawing.Point(12, 72)
        Me.DetailLabel3.Name = "DetailLabel3"
        Me.DetailLabel3.Size = New System.Drawing.Size(330, 20)
        Me.DetailLabel3.TabIndex = 51
        '
        'DetailLabel4
        '
        Me.DetailLabel4.Location = New System.Drawing.Point(12, 98)
        Me.DetailLabel4.Name = "DetailLabel4"
        Me.DetailLabel4.Size = New System.Drawing.Size(330, 20)
        Me.DetailLabel4.TabIndex = 52
        '
        'DetailLabel5
        '
        Me.DetailLabel5.Location = New System.Drawing.Point(12, 124)
        Me.DetailLabel5.Name = "DetailLabel5"
        Me.DetailLabel5.Size = New System.Drawing.Size(330, 20)
        Me.DetailLabel5.TabIndex = 53
        '
        'DetailLabel6
        '
        Me.DetailLabel6.Location = New System.Drawing.Point(12, 150)
        Me.DetailLabel6.Name = "DetailLabel6"
        Me.DetailLabel6.Size = New System.Drawing.Size(330, 20)
        Me.DetailLabel6.TabIndex = 54
        '
        'CaptionLabel2
        '
        Me.CaptionLabel2.Location = New System.Drawing.Point(12, 176)
        Me.CaptionLabel2.Name = "CaptionLabel2"
        Me.CaptionLabel2.Size = New System.Drawing.Size(330, 20)
        Me.CaptionLabel2.TabIndex = 55
        '
        'DetailLabel8
        '
        Me.DetailLabel8.Location = New System.Drawing.Point(12, 202)
        Me.DetailLabel8.Name = "DetailLabel8"
        Me.DetailLabel8.Size = New System.Drawing.Size(330, 20)
        Me.DetailLabel8.TabIndex = 56
        '
        'DetailLabel9
        '
        Me.DetailLabel9.Location = New System.Drawing.Point(12, 228)
        Me.DetailLabel9.Name = "DetailLabel9"
        Me.DetailLabel9.Size = New System.Drawing.Size(330, 20)
        Me.DetailLabel9.TabIndex = 57
        '
        'CountLabel2
        '
        Me.CountLabel2.Location = New System.Drawing.Point(12, 254)
        Me.CountLabel2.Name = "CountLabel2"
        Me.CountLabel2.Size = New System.Drawing.Size(330, 20)
        Me.CountLabel2.TabIndex = 58
        '
        'GroupTree
        '
        Me.GroupTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupTree.HideSelection = False
        Me.GroupTree.Location = New System.Drawing.Point(3, 3)
        Me.GroupTree.Name = "GroupTree"
        Me.GroupTree.Size = New System.Drawing.Size(730, 430)
        Me.GroupTree.TabIndex = 59
        '
        'DocsGrid
        '
        Me.DocsGrid.AllowUserToAddRows = False
        Me.DocsGrid.AllowUserToDeleteRows = False
        Me.DocsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DocsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column6, Me.Column3})
        Me.DocsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocsGrid.Location = New System.Drawing.Point(3, 3)
        Me.DocsGrid.Name = "DocsGrid"
        Me.DocsGrid.ReadOnly = True
        Me.DocsGrid.RowHeadersVisible = False
        Me.DocsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DocsGrid.Size = New System.Drawing.Size(730, 430)
        Me.DocsGrid.TabIndex = 60
        '
        'Column1
        '
        Me.Column1.HeaderText = "Id"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 40
        Me.Column1.Visible = False
        '
        'Column2
        '
        Me.Column2.HeaderText = "Description"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 400
        '
        'Column6
        '
        Me.Column6.HeaderText = "Subscriber"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 120
        '
        'Column3
        '
        Me.Column3.HeaderText = "Date"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 120
        '
        'RecordGrid
        '
        Me.RecordGrid.AllowUserToAddRows = False
        Me.RecordGrid.AllowUserToDeleteRows = False
        Me.RecordGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RecordGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameColumn, Me.ValueColumn})
        Me.RecordGrid.ColumnHeadersVisible = False
        Me.RecordGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RecordGrid.Location = New System.Drawing.Point(3, 3)
        Me.RecordGrid.Name = "RecordGrid"
        Me.RecordGrid.ReadOnly = True
        Me.RecordGrid.RowHeadersVisible = False
        Me.RecordGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.RecordGrid.Size = New System.Drawing.Size(730, 430)
        Me.RecordGrid.TabIndex = 61
        '
        'NameColumn
        '
        Me.NameColumn.HeaderText = "Id"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        Me.NameColumn.Visible = False
        '
        'ValueColumn
        '
        Me.ValueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ValueColumn.HeaderText = "Hours"
        Me.ValueColumn.Name = "ValueColumn"
        Me.ValueColumn.ReadOnly = True
        '
        'MainForm4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 510)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.IdTextBox)
        Me.Controls.Add(Me.MainTabs)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm4"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Resource"
        Me.GridContextMenu.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.GeneralTab.ResumeLayout(False)
        Me.ScheduleTab.ResumeLayout(False)
        Me.ScheduleTab.PerformLayout()
        Me.MembersTab.ResumeLayout(False)
        Me.ReportsTab.ResumeLayout(False)
        Me.NotesTab.ResumeLayout(False)
        Me.DetailsGroup2.ResumeLayout(False)
        Me.DetailsGroup2.PerformLayout()
        Me.DetailsGroup.ResumeLayout(False)
        CType(Me.ImagePreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RecordGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents FilterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend WithEvents ScheduleListCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents InputTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EnableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SecondOptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents ModeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents BackColorSwatch As System.Windows.Forms.Label
    Friend WithEvents ForeColorSwatch As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents ColorSwatch As System.Windows.Forms.Label
    Friend WithEvents AccentColorSwatch As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents GroupTree As System.Windows.Forms.TreeView
    Friend WithEvents RecordGrid As System.Windows.Forms.DataGridView
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ApplyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ImagePreview As System.Windows.Forms.PictureBox
    Friend WithEvents ActionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents FileListTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
End Class
