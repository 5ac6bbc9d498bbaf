Partial Class PermissionsForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PermissionsForm))
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ActionButton = New System.Windows.Forms.Button
        Me.HelpButton = New System.Windows.Forms.Button
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.GeneralTab = New System.Windows.Forms.TabPage
        Me.DisplayGroup = New System.Windows.Forms.GroupBox
        Me.ResourceLabel = New System.Windows.Forms.Label
        Me.GroupComboBox = New System.Windows.Forms.ComboBox
        Me.NameLabel2 = New System.Windows.Forms.Label
        Me.CommentTextBox = New System.Windows.Forms.TextBox
        Me.AllowViewCheck = New System.Windows.Forms.CheckBox
        Me.ReportsEditCheckBox = New System.Windows.Forms.CheckBox
        Me.SettingsEditCheckBox = New System.Windows.Forms.CheckBox
        Me.FontLabel = New System.Windows.Forms.Label
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox
        Me.DescriptionLabel2 = New System.Windows.Forms.Label
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.NoteLabel2 = New System.Windows.Forms.Label
        Me.NotesTextBox = New System.Windows.Forms.TextBox
        Me.BackupCheck = New System.Windows.Forms.CheckBox
        Me.CanEditCheck = New System.Windows.Forms.CheckBox
        Me.AdminCheckBox = New System.Windows.Forms.CheckBox
        Me.EmailTextBox = New System.Windows.Forms.TextBox
        Me.ExtensionLabel = New System.Windows.Forms.Label
        Me.EditorTab = New System.Windows.Forms.TabPage
        Me.BehaviorGroup = New System.Windows.Forms.GroupBox
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.Field7v = New System.Windows.Forms.CheckBox
        Me.ArchiveCheckBox = New System.Windows.Forms.CheckBox
        Me.PrintCheckBox = New System.Windows.Forms.CheckBox
        Me.EighthOptionCheckBox = New System.Windows.Forms.CheckBox
        Me.ImportCheckBox = New System.Windows.Forms.CheckBox
        Me.ShareCheckBox = New System.Windows.Forms.CheckBox
        Me.FourthOptionCheckBox = New System.Windows.Forms.CheckBox
        Me.DeleteOrdersCheckBox = New System.Windows.Forms.CheckBox
        Me.DeleteInvoicesCheckBox = New System.Windows.Forms.CheckBox
        Me.ModifyAllCheckBox = New System.Windows.Forms.CheckBox
        Me.ModifyOrdersCheckBox = New System.Windows.Forms.CheckBox
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.LargeIconsCheck = New System.Windows.Forms.CheckBox
        Me.AutoIndentCheck = New System.Windows.Forms.CheckBox
        Me.ConfirmExitCheck = New System.Windows.Forms.CheckBox
        Me.RecentFilesCheck = New System.Windows.Forms.CheckBox
        Me.ReadAllCheckBox = New System.Windows.Forms.CheckBox
        Me.PreviewPanel = New System.Windows.Forms.Panel
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.OwnOnlyCheck = New System.Windows.Forms.CheckBox
        Me.ReadInvoicesCheckBox = New System.Windows.Forms.CheckBox
        Me.ReadReportsCheckBox = New System.Windows.Forms.CheckBox
        Me.AdvancedTab = New System.Windows.Forms.TabPage
        Me.ColorGroup = New System.Windows.Forms.GroupBox
        Me.TypeLabel = New System.Windows.Forms.Label
        Me.CanSeeResourcesOnly = New System.Windows.Forms.RadioButton
        Me.CanEditRadio = New System.Windows.Forms.RadioButton
        Me.CanNotSeeRadio = New System.Windows.Forms.RadioButton
        Me.ExpandableTreeView = New System.Windows.Forms.TreeView
        Me.FifthOptionCheckBox = New System.Windows.Forms.CheckBox
        Me.GeneralTabPage = New System.Windows.Forms.TabPage
        Me.BorderGroupBox = New System.Windows.Forms.GroupBox
        Me.NameLabel = New System.Windows.Forms.Label
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox
        Me.PageReadRadio = New System.Windows.Forms.RadioButton
        Me.FourthRadioButton = New System.Windows.Forms.RadioButton
        Me.NavigationTreeView = New System.Windows.Forms.TreeView
        Me.EleventhOptionCheckBox = New System.Windows.Forms.CheckBox
        Me.ColorsTab = New System.Windows.Forms.TabPage
        Me.AdminGroupBox = New System.Windows.Forms.GroupBox
        Me.StatusLabel2 = New System.Windows.Forms.Label
        Me.SecondTreeView = New System.Windows.Forms.TreeView
        Me.AdvancedTabPage = New System.Windows.Forms.TabPage
        Me.AdvancedGroupBox = New System.Windows.Forms.GroupBox
        Me.FooterLabel = New System.Windows.Forms.Label
        Me.NotesTextBox2 = New System.Windows.Forms.TextBox
        Me.HintLabel = New System.Windows.Forms.Label
        Me.ProfileComboBox = New System.Windows.Forms.ComboBox
        Me.AdvancedLabel = New System.Windows.Forms.Label
        Me.FirstNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.MinValueNumeric = New System.Windows.Forms.NumericUpDown
        Me.ResizeCheckBox = New System.Windows.Forms.CheckBox
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.HintTips = New System.Windows.Forms.ToolTip(Me._components)
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.UrlLabel = New System.Windows.Forms.Label
        Me.NewResourcesTextBox = New System.Windows.Forms.TextBox
        Me.MainTabs.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        Me.DisplayGroup.SuspendLayout()
        Me.EditorTab.SuspendLayout()
        Me.BehaviorGroup.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.PreviewPanel.SuspendLayout()
        Me.AdvancedTab.SuspendLayout()
        Me.ColorGroup.SuspendLayout()
        Me.GeneralTabPage.SuspendLayout()
        Me.BorderGroupBox.SuspendLayout()
        Me.ColorsTab.SuspendLayout()
        Me.AdminGroupBox.SuspendLayout()
        Me.AdvancedTabPage.SuspendLayout()
        Me.AdvancedGroupBox.SuspendLayout()
        CType(Me.FirstNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinValueNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(8, 412)
        Me.CancelButton.Name = StringDecoder.DecodeString("", 59460)
        Me.CancelButton.Size = New System.Drawing.Size(72, 24)
        Me.CancelButton.TabIndex = 12
        Me.CancelButton.Text = StringDecoder.DecodeString("", 62503)
        Me.HintTips.SetToolTip(Me.CancelButton, StringDecoder.DecodeString("", 60264))
        '
        'ActionButton
        '
        Me.ActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionButton.Enabled = False
        Me.ActionButton.ImageIndex = 0
        Me.ActionButton.Location = New System.Drawing.Point(276, 412)
        Me.ActionButton.Name = StringDecoder.DecodeString("", 62999)
        Me.ActionButton.Size = New System.Drawing.Size(72, 24)
        Me.ActionButton.TabIndex = 13
        Me.ActionButton.Text = StringDecoder.DecodeString("", 60902)
        Me.HintTips.SetToolTip(Me.ActionButton, StringDecoder.DecodeString("", 59632))
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpButton.Location = New System.Drawing.Point(356, 412)
        Me.HelpButton.Name = StringDecoder.DecodeString("", 61678)
        Me.HelpButton.Size = New System.Drawing.Size(72, 24)
        Me.HelpButton.TabIndex = 14
        Me.HelpButton.Text = StringDecoder.DecodeString("", 60409)
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.GeneralTab)
        Me.MainTabs.Controls.Add(Me.EditorTab)
        Me.MainTabs.Controls.Add(Me.AdvancedTab)
        Me.MainTabs.Controls.Add(Me.GeneralTabPage)
        Me.MainTabs.Controls.Add(Me.ColorsTab)
        Me.MainTabs.Controls.Add(Me.AdvancedTabPage)
        Me.MainTabs.Location = New System.Drawing.Point(8, 8)
        Me.MainTabs.Name = StringDecoder.DecodeString("", 60162)
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(420, 395)
        Me.MainTabs.TabIndex = 0
        '
        'GeneralTab
        '
        Me.GeneralTab.Controls.Add(Me.DisplayGroup)
        Me.GeneralTab.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTab.Name = StringDecoder.DecodeString("", 63676)
        Me.GeneralTab.Size = New System.Drawing.Size(412, 369)
        Me.GeneralTab.TabIndex = 1
        Me.GeneralTab.Text = StringDecoder.DecodeString("", 59046)
        Me.GeneralTab.UseVisualStyleBackColor = True
        '
        'DisplayGroup
        '
        Me.DisplayGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DisplayGroup.Controls.Add(Me.ResourceLabel)
        Me.DisplayGroup.Controls.Add(Me.GroupComboBox)
        Me.DisplayGroup.Controls.Add(Me.NameLabel2)
        Me.DisplayGroup.Controls.Add(Me.CommentTextBox)
        Me.DisplayGroup.Controls.Add(Me.AllowViewCheck)
        Me.DisplayGroup.Controls.Add(Me.ReportsEditCheckBox)
        Me.DisplayGroup.Controls.Add(Me.SettingsEditCheckBox)
        Me.DisplayGroup.Controls.Add(Me.FontLabel)
        Me.DisplayGroup.Controls.Add(Me.DescriptionTextBox)
        Me.DisplayGroup.Controls.Add(Me.DescriptionLabel2)
        Me.DisplayGroup.Controls.Add(Me.CodeTextBox)
        Me.DisplayGroup.Controls.Add(Me.NoteLabel2)
        Me.DisplayGroup.Controls.Add(Me.NotesTextBox)
        Me.DisplayGroup.Controls.Add(Me.BackupCheck)
        Me.DisplayGroup.Controls.Add(Me.CanEditCheck)
        Me.DisplayGroup.Controls.Add(Me.AdminCheckBox)
        Me.DisplayGroup.Controls.Add(Me.EmailTextBox)
        Me.DisplayGroup.Controls.Add(Me.ExtensionLabel)
        Me.DisplayGroup.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayGroup.Location = New System.Drawing.Point(8, 8)
        Me.DisplayGroup.Name = StringDecoder.DecodeString("", 62756)
        Me.DisplayGroup.Size = New System.Drawing.Size(394, 352)
        Me.DisplayGroup.TabIndex = 0
        Me.DisplayGroup.TabStop = False
        Me.DisplayGroup.Text = StringDecoder.DecodeString("", 59046)
        '
        'ResourceLabel
        '
        Me.ResourceLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResourceLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.ResourceLabel.Location = New System.Drawing.Point(1, 151)
        Me.ResourceLabel.Name = StringDecoder.DecodeString("", 60963)
        Me.ResourceLabel.Size = New System.Drawing.Size(81, 16)
        Me.ResourceLabel.TabIndex = 8
        Me.ResourceLabel.Text = StringDecoder.DecodeString("", 58384)
        Me.ResourceLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupComboBox
        '
        Me.GroupComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupComboBox.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupComboBox.Location = New System.Drawing.Point(88, 148)
        Me.GroupComboBox.Name = StringDecoder.DecodeString("", 58671)
        Me.GroupComboBox.Size = New System.Drawing.Size(208, 21)
        Me.GroupComboBox.TabIndex = 9
        '
        'NameLabel2
        '
        Me.NameLabel2.Enabled = False
        Me.NameLabel2.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel2.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.NameLabel2.Location = New System.Drawing.Point(1, 322)
        Me.NameLabel2.Name = StringDecoder.DecodeString("", 58583)
        Me.NameLabel2.Size = New System.Drawing.Size(81, 16)
        Me.NameLabel2.TabIndex = 16
        Me.NameLabel2.Text = StringDecoder.DecodeString("", 61651)
        Me.NameLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.NameLabel2.Visible = False
        '
        'CommentTextBox
        '
        Me.CommentTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommentTextBox.Enabled = False
        Me.CommentTextBox.Location = New System.Drawing.Point(88, 319)
        Me.CommentTextBox.Name = StringDecoder.DecodeString("", 61504)
        Me.CommentTextBox.Size = New System.Drawing.Size(294, 20)
        Me.CommentTextBox.TabIndex = 17
        Me.CommentTextBox.Visible = False
        '
        'AllowViewCheck
        '
        Me.AllowViewCheck.Enabled = False
        Me.AllowViewCheck.Location = New System.Drawing.Point(101, 203)
        Me.AllowViewCheck.Name = StringDecoder.DecodeString("", 62920)
        Me.AllowViewCheck.Size = New System.Drawing.Size(259, 18)
        Me.AllowViewCheck.TabIndex = 11
        Me.AllowViewCheck.Text = StringDecoder.DecodeString("", 62412)
        '
        'ReportsEditCheckBox
        '
        Me.ReportsEditCheckBox.Enabled = False
        Me.ReportsEditCheckBox.Location = New System.Drawing.Point(101, 299)
        Me.ReportsEditCheckBox.Name = StringDecoder.DecodeString("", 63485)
        Me.ReportsEditCheckBox.Size = New System.Drawing.Size(259, 18)
        Me.ReportsEditCheckBox.TabIndex = 15
        Me.ReportsEditCheckBox.Text = StringDecoder.DecodeString("", 59300)
        '
        'SettingsEditCheckBox
        '
        Me.SettingsEditCheckBox.Enabled = False
        Me.SettingsEditCheckBox.Location = New System.Drawing.Point(101, 275)
        Me.SettingsEditCheckBox.Name = StringDecoder.DecodeString("", 60247)
        Me.SettingsEditCheckBox.Size = New System.Drawing.Size(259, 18)
        Me.SettingsEditCheckBox.TabIndex = 14
        Me.SettingsEditCheckBox.Text = StringDecoder.DecodeString("", 57816)
        '
        'FontLabel
        '
        Me.FontLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FontLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.FontLabel.Location = New System.Drawing.Point(1, 119)
        Me.FontLabel.Name = StringDecoder.DecodeString("", 59072)
        Me.FontLabel.Size = New System.Drawing.Size(81, 16)
        Me.FontLabel.TabIndex = 6
        Me.FontLabel.Text = StringDecoder.DecodeString("", 59284)
        Me.FontLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DescriptionTextBox.BackColor = System.Drawing.Color.White
        Me.DescriptionTextBox.Location = New System.Drawing.Point(88, 116)
        Me.DescriptionTextBox.Name = StringDecoder.DecodeString("", 61856)
        Me.DescriptionTextBox.Size = New System.Drawing.Size(208, 20)
        Me.DescriptionTextBox.TabIndex = 7
        '
        'DescriptionLabel2
        '
        Me.DescriptionLabel2.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel2.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.DescriptionLabel2.Location = New System.Drawing.Point(2, 23)
        Me.DescriptionLabel2.Name = StringDecoder.DecodeString("", 62513)
        Me.DescriptionLabel2.Size = New System.Drawing.Size(80, 16)
        Me.DescriptionLabel2.TabIndex = 0
        Me.DescriptionLabel2.Text = StringDecoder.DecodeString("", 57406)
        Me.DescriptionLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CodeTextBox.BackColor = System.Drawing.Color.White
        Me.CodeTextBox.Location = New System.Drawing.Point(88, 20)
        Me.CodeTextBox.Name = StringDecoder.DecodeString("", 61263)
        Me.CodeTextBox.Size = New System.Drawing.Size(294, 20)
        Me.CodeTextBox.TabIndex = 1
        '
        'NoteLabel2
        '
        Me.NoteLabel2.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel2.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.NoteLabel2.Location = New System.Drawing.Point(2, 88)
        Me.NoteLabel2.Name = StringDecoder.DecodeString("", 60931)
        Me.NoteLabel2.Size = New System.Drawing.Size(80, 16)
        Me.NoteLabel2.TabIndex = 4
        Me.NoteLabel2.Text = StringDecoder.DecodeString("", 61515)
        Me.NoteLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesTextBox.BackColor = System.Drawing.Color.White
        Me.NotesTextBox.Location = New System.Drawing.Point(88, 85)
        Me.NotesTextBox.Name = StringDecoder.DecodeString("", 59876)
        Me.NotesTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.NotesTextBox.Size = New System.Drawing.Size(294, 20)
        Me.NotesTextBox.TabIndex = 5
        '
        'BackupCheck
        '
        Me.BackupCheck.Location = New System.Drawing.Point(101, 228)
        Me.BackupCheck.Name = StringDecoder.DecodeString("", 60775)
        Me.BackupCheck.Size = New System.Drawing.Size(249, 17)
        Me.BackupCheck.TabIndex = 12
        Me.BackupCheck.Text = StringDecoder.DecodeString("", 58783)
        '
        'CanEditCheck
        '
        Me.CanEditCheck.Enabled = False
        Me.CanEditCheck.Location = New System.Drawing.Point(101, 251)
        Me.CanEditCheck.Name = StringDecoder.DecodeString("", 63076)
        Me.CanEditCheck.Size = New System.Drawing.Size(259, 18)
        Me.CanEditCheck.TabIndex = 13
        Me.CanEditCheck.Text = StringDecoder.DecodeString("", 59328)
        '
        'AdminCheckBox
        '
        Me.AdminCheckBox.Location = New System.Drawing.Point(88, 180)
        Me.AdminCheckBox.Name = StringDecoder.DecodeString("", 58293)
        Me.AdminCheckBox.Size = New System.Drawing.Size(224, 17)
        Me.AdminCheckBox.TabIndex = 10
        Me.AdminCheckBox.Text = StringDecoder.DecodeString("", 57652)
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmailTextBox.BackColor = System.Drawing.Color.White
        Me.EmailTextBox.Location = New System.Drawing.Point(88, 52)
        Me.EmailTextBox.Name = StringDecoder.DecodeString("", 60066)
        Me.EmailTextBox.Size = New System.Drawing.Size(294, 20)
        Me.EmailTextBox.TabIndex = 3
        '
        'ExtensionLabel
        '
        Me.ExtensionLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtensionLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.ExtensionLabel.Location = New System.Drawing.Point(2, 55)
        Me.ExtensionLabel.Name = StringDecoder.DecodeString("", 63234)
        Me.ExtensionLabel.Size = New System.Drawing.Size(80, 16)
        Me.ExtensionLabel.TabIndex = 2
        Me.ExtensionLabel.Text = StringDecoder.DecodeString("", 61760)
        Me.ExtensionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'EditorTab
        '
        Me.EditorTab.Controls.Add(Me.BehaviorGroup)
        Me.EditorTab.Location = New System.Drawing.Point(4, 22)
        Me.EditorTab.Name = StringDecoder.DecodeString("", 60159)
        Me.EditorTab.Size = New System.Drawing.Size(412, 369)
        Me.EditorTab.TabIndex = 2
        Me.EditorTab.Text = StringDecoder.DecodeString("", 60250)
        Me.EditorTab.UseVisualStyleBackColor = True
        '
        'BehaviorGroup
        '
        Me.BehaviorGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BehaviorGroup.Controls.Add(Me.FooterPanel)
        Me.BehaviorGroup.Controls.Add(Me.ReadAllCheckBox)
        Me.BehaviorGroup.Controls.Add(Me.PreviewPanel)
        Me.BehaviorGroup.Location = New System.Drawing.Point(8, 8)
        Me.BehaviorGroup.Name = StringDecoder.DecodeString("", 60473)
        Me.BehaviorGroup.Size = New System.Drawing.Size(394, 352)
        Me.BehaviorGroup.TabIndex = 0
        Me.BehaviorGroup.TabStop = False
        Me.BehaviorGroup.Text = StringDecoder.DecodeString("", 60250)
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.Field7v)
        Me.FooterPanel.Controls.Add(Me.ArchiveCheckBox)
        Me.FooterPanel.Controls.Add(Me.PrintCheckBox)
        Me.FooterPanel.Controls.Add(Me.EighthOptionCheckBox)
        Me.FooterPanel.Controls.Add(Me.ImportCheckBox)
        Me.FooterPanel.Controls.Add(Me.ShareCheckBox)
        Me.FooterPanel.Controls.Add(Me.FourthOptionCheckBox)
        Me.FooterPanel.Controls.Add(Me.DeleteOrdersCheckBox)
        Me.FooterPanel.Controls.Add(Me.DeleteInvoicesCheckBox)
        Me.FooterPanel.Controls.Add(Me.ModifyAllCheckBox)
        Me.FooterPanel.Controls.Add(Me.ModifyOrdersCheckBox)
        Me.FooterPanel.Controls.Add(Me.StatusLabel)
        Me.FooterPanel.Controls.Add(Me.LargeIconsCheck)
        Me.FooterPanel.Controls.Add(Me.AutoIndentCheck)
        Me.FooterPanel.Controls.Add(Me.ConfirmExitCheck)
        Me.FooterPanel.Controls.Add(Me.RecentFilesCheck)
        Me.FooterPanel.Location = New System.Drawing.Point(3, 144)
        Me.FooterPanel.Name = StringDecoder.DecodeString("", 60463)
        Me.FooterPanel.Size = New System.Drawing.Size(354, 188)
        Me.FooterPanel.TabIndex = 0
        '
        'Field7v
        '
        Me.Field7v.Location = New System.Drawing.Point(22, 96)
        Me.Field7v.Name = StringDecoder.DecodeString("", 57936)
        Me.Field7v.Size = New System.Drawing.Size(20, 18)
        Me.Field7v.TabIndex = 4
        Me.Field7v.UseVisualStyleBackColor = True
        '
        'ArchiveCheckBox
        '
        Me.ArchiveCheckBox.Location = New System.Drawing.Point(200, 168)
        Me.ArchiveCheckBox.Name = StringDecoder.DecodeString("", 61057)
        Me.ArchiveCheckBox.Size = New System.Drawing.Size(138, 18)
        Me.ArchiveCheckBox.TabIndex = 15
        Me.ArchiveCheckBox.Text = StringDecoder.DecodeString("", 62841)
        Me.ArchiveCheckBox.UseVisualStyleBackColor = True
        '
        'PrintCheckBox
        '
        Me.PrintCheckBox.Location = New System.Drawing.Point(200, 144)
        Me.PrintCheckBox.Name = StringDecoder.DecodeString("", 58240)
        Me.PrintCheckBox.Size = New System.Drawing.Size(138, 18)
        Me.PrintCheckBox.TabIndex = 14
        Me.PrintCheckBox.Text = StringDecoder.DecodeString("", 58440)
        Me.PrintCheckBox.UseVisualStyleBackColor = True
        '
        'EighthOptionCheckBox
        '
        Me.EighthOptionCheckBox.Location = New System.Drawing.Point(200, 72)
        Me.EighthOptionCheckBox.Name = StringDecoder.DecodeString("", 58886)
        Me.EighthOptionCheckBox.Size = New System.Drawing.Size(138, 18)
        Me.EighthOptionCheckBox.TabIndex = 11
        Me.EighthOptionCheckBox.Text = StringDecoder.DecodeString("", 63181)
        Me.EighthOptionCheckBox.UseVisualStyleBackColor = True
        '
        'ImportCheckBox
        '
        Me.ImportCheckBox.Location = New System.Drawing.Point(200, 120)
        Me.ImportCheckBox.Name = StringDecoder.DecodeString("", 57629)
        Me.ImportCheckBox.Size = New System.Drawing.Size(138, 18)
        Me.ImportCheckBox.TabIndex = 13
        Me.ImportCheckBox.Text = StringDecoder.DecodeString("", 61211)
        Me.ImportCheckBox.UseVisualStyleBackColor = True
        '
        'ShareCheckBox
        '
        Me.ShareCheckBox.Location = New System.Drawing.Point(200, 96)
        Me.ShareCheckBox.Name = StringDecoder.DecodeString("", 62702)
        Me.ShareCheckBox.Size = New System.Drawing.Size(138, 18)
        Me.ShareCheckBox.TabIndex = 12
        Me.ShareCheckBox.Text = StringDecoder.DecodeString("", 62115)
        Me.ShareCheckBox.UseVisualStyleBackColor = True
        '
        'FourthOptionCheckBox
        '
        Me.FourthOptionCheckBox.Location = New System.Drawing.Point(200, 48)
        Me.FourthOptionCheckBox.Name = StringDecoder.DecodeString("", 59039)
        Me.FourthOptionCheckBox.Size = New System.Drawing.Size(138, 18)
        Me.FourthOptionCheckBox.TabIndex = 10
        Me.FourthOptionCheckBox.Text = StringDecoder.DecodeString("", 60389)
        Me.FourthOptionCheckBox.UseVisualStyleBackColor = True
        '
        'DeleteOrdersCheckBox
        '
        Me.DeleteOrdersCheckBox.Location = New System.Drawing.Point(200, 24)
        Me.DeleteOrdersCheckBox.Name = StringDecoder.DecodeString("", 62306)
        Me.DeleteOrdersCheckBox.Size = New System.Drawing.Size(138, 18)
        Me.DeleteOrdersCheckBox.TabIndex = 9
        Me.DeleteOrdersCheckBox.Text = StringDecoder.DecodeString("", 63283)
        Me.DeleteOrdersCheckBox.UseVisualStyleBackColor = True
        '
        'DeleteInvoicesCheckBox
        '
        Me.DeleteInvoicesCheckBox.Location = New System.Drawing.Point(22, 120)
        Me.DeleteInvoicesCheckBox.Name = StringDecoder.DecodeString("", 63672)
        Me.DeleteInvoicesCheckBox.Size = New System.Drawing.Size(138, 18)
        Me.DeleteInvoicesCheckBox.TabIndex = 6
        Me.DeleteInvoicesCheckBox.Text = StringDecoder.DecodeString("", 61173)
        Me.DeleteInvoicesCheckBox.UseVisualStyleBackColor = True
        '
        'ModifyAllCheckBox
        '
        Me.ModifyAllCheckBox.Location = New System.Drawing.Point(22, 168)
        Me.ModifyAllCheckBox.Name = StringDecoder.DecodeString("", 61122)
        Me.ModifyAllCheckBox.Size = New System.Drawing.Size(138, 18)
        Me.ModifyAllCheckBox.TabIndex = 8
        Me.ModifyAllCheckBox.Text = StringDecoder.DecodeString("", 59013)
        Me.ModifyAllCheckBox.UseVisualStyleBackColor = True
        '
        'ModifyOrdersCheckBox
        '
        Me.ModifyOrdersCheckBox.Location = New System.Drawing.Point(22, 144)
        Me.ModifyOrdersCheckBox.Name = StringDecoder.DecodeString("", 62848)
        Me.ModifyOrdersCheckBox.Size = New System.Drawing.Size(138, 18)
        Me.ModifyOrdersCheckBox.TabIndex = 7
        Me.ModifyOrdersCheckBox.Text = StringDecoder.DecodeString("", 62022)
        Me.ModifyOrdersCheckBox.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(6, 3)
        Me.StatusLabel.Name = StringDecoder.DecodeString("", 58779)
        Me.StatusLabel.Size = New System.Drawing.Size(334, 18)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.Text = StringDecoder.DecodeString("", 62490)
        '
        'LargeIconsCheck
        '
        Me.LargeIconsCheck.Location = New System.Drawing.Point(44, 96)
        Me.LargeIconsCheck.Name = StringDecoder.DecodeString("", 62541)
        Me.LargeIconsCheck.Size = New System.Drawing.Size(138, 18)
        Me.LargeIconsCheck.TabIndex = 5
        Me.LargeIconsCheck.Text = StringDecoder.DecodeString("", 61618)
        Me.LargeIconsCheck.UseVisualStyleBackColor = True
        '
        'AutoIndentCheck
        '
        Me.AutoIndentCheck.Location = New System.Drawing.Point(22, 24)
        Me.AutoIndentCheck.Name = StringDecoder.DecodeString("", 61796)
        Me.AutoIndentCheck.Size = New System.Drawing.Size(138, 18)
        Me.AutoIndentCheck.TabIndex = 1
        Me.AutoIndentCheck.Text = StringDecoder.DecodeString("", 57794)
        Me.AutoIndentCheck.UseVisualStyleBackColor = True
        '
        'ConfirmExitCheck
        '
        Me.ConfirmExitCheck.Location = New System.Drawing.Point(22, 72)
        Me.ConfirmExitCheck.Name = StringDecoder.DecodeString("", 63185)
        Me.ConfirmExitCheck.Size = New System.Drawing.Size(138, 18)
        Me.ConfirmExitCheck.TabIndex = 3
        Me.ConfirmExitCheck.Text = StringDecoder.DecodeString("", 59729)
        Me.ConfirmExitCheck.UseVisualStyleBackColor = True
        '
        'RecentFilesCheck
        '
        Me.RecentFilesCheck.Location = New System.Drawing.Point(22, 48)
        Me.RecentFilesCheck.Name = StringDecoder.DecodeString("", 62236)
        Me.RecentFilesCheck.Size = New System.Drawing.Size(138, 18)
        Me.RecentFilesCheck.TabIndex = 2
        Me.RecentFilesCheck.Text = StringDecoder.DecodeString("", 58848)
        Me.RecentFilesCheck.UseVisualStyleBackColor = True
        '
        'ReadAllCheckBox
        '
        Me.ReadAllCheckBox.Checked = True
        Me.ReadAllCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ReadAllCheckBox.Location = New System.Drawing.Point(12, 19)
        Me.ReadAllCheckBox.Name = StringDecoder.DecodeString("", 58734)
        Me.ReadAllCheckBox.Size = New System.Drawing.Size(351, 18)
        Me.ReadAllCheckBox.TabIndex = 0
        Me.ReadAllCheckBox.Text = StringDecoder.DecodeString("", 62351)
        Me.ReadAllCheckBox.UseVisualStyleBackColor = True
        '
        'PreviewPanel
        '
        Me.PreviewPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewPanel.Controls.Add(Me.NoteLabel)
        Me.PreviewPanel.Controls.Add(Me.OwnOnlyCheck)
        Me.PreviewPanel.Controls.Add(Me.ReadInvoicesCheckBox)
        Me.PreviewPanel.Controls.Add(Me.ReadReportsCheckBox)
        Me.PreviewPanel.Location = New System.Drawing.Point(3, 43)
        Me.PreviewPanel.Name = StringDecoder.DecodeString("", 57901)
        Me.PreviewPanel.Size = New System.Drawing.Size(382, 97)
        Me.PreviewPanel.TabIndex = 1
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(6, 4)
        Me.NoteLabel.Name = StringDecoder.DecodeString("", 62877)
        Me.NoteLabel.Size = New System.Drawing.Size(334, 18)
        Me.NoteLabel.TabIndex = 0
        Me.NoteLabel.Text = StringDecoder.DecodeString("", 63421)
        '
        'OwnOnlyCheck
        '
        Me.OwnOnlyCheck.Location = New System.Drawing.Point(22, 49)
        Me.OwnOnlyCheck.Name = StringDecoder.DecodeString("", 61307)
        Me.OwnOnlyCheck.Size = New System.Drawing.Size(299, 18)
        Me.OwnOnlyCheck.TabIndex = 2
        Me.OwnOnlyCheck.Text = StringDecoder.DecodeString("", 59297)
        Me.OwnOnlyCheck.UseVisualStyleBackColor = True
        '
        'ReadInvoicesCheckBox
        '
        Me.ReadInvoicesCheckBox.Location = New System.Drawing.Point(22, 73)
        Me.ReadInvoicesCheckBox.Name = StringDecoder.DecodeString("", 63451)
        Me.ReadInvoicesCheckBox.Size = New System.Drawing.Size(299, 18)
        Me.ReadInvoicesCheckBox.TabIndex = 3
        Me.ReadInvoicesCheckBox.Text = StringDecoder.DecodeString("", 58750)
        Me.ReadInvoicesCheckBox.UseVisualStyleBackColor = True
        '
        'ReadReportsCheckBox
        '
        Me.ReadReportsCheckBox.Location = New System.Drawing.Point(22, 25)
        Me.ReadReportsCheckBox.Name = StringDecoder.DecodeString("", 61283)
        Me.ReadReportsCheckBox.Size = New System.Drawing.Size(299, 18)
        Me.ReadReportsCheckBox.TabIndex = 1
        Me.ReadReportsCheckBox.Text = StringDecoder.DecodeString("", 63063)
        Me.ReadReportsCheckBox.UseVisualStyleBackColor = True
        '
        'AdvancedTab
        '
        Me.AdvancedTab.Controls.Add(Me.ColorGroup)
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTab.Name = StringDecoder.DecodeString("", 61142)
        Me.AdvancedTab.Size = New System.Drawing.Size(412, 369)
        Me.AdvancedTab.TabIndex = 4
        Me.AdvancedTab.Text = StringDecoder.DecodeString("", 62715)
        Me.AdvancedTab.UseVisualStyleBackColor = True
        '
        'ColorGroup
        '
        Me.ColorGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorGroup.Controls.Add(Me.TypeLabel)
        Me.ColorGroup.Controls.Add(Me.CanSeeResourcesOnly)
        Me.ColorGroup.Controls.Add(Me.CanEditRadio)
        Me.ColorGroup.Controls.Add(Me.CanNotSeeRadio)
        Me.ColorGroup.Controls.Add(Me.ExpandableTreeView)
        Me.ColorGroup.Controls.Add(Me.FifthOptionCheckBox)
        Me.ColorGroup.Location = New System.Drawing.Point(8, 8)
        Me.ColorGroup.Name = StringDecoder.DecodeString("", 59479)
        Me.ColorGroup.Size = New System.Drawing.Size(394, 352)
        Me.ColorGroup.TabIndex = 0
        Me.ColorGroup.TabStop = False
        Me.ColorGroup.Text = StringDecoder.DecodeString("", 57796)
        '
        'TypeLabel
        '
        Me.TypeLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TypeLabel.Location = New System.Drawing.Point(263, 115)
        Me.TypeLabel.Name = StringDecoder.DecodeString("", 58639)
        Me.TypeLabel.Size = New System.Drawing.Size(95, 17)
        Me.TypeLabel.TabIndex = 9
        Me.TypeLabel.Text = StringDecoder.DecodeString("", 60743)
        Me.TypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CanSeeResourcesOnly
        '
        Me.CanSeeResourcesOnly.Location = New System.Drawing.Point(23, 43)
        Me.CanSeeResourcesOnly.Name = StringDecoder.DecodeString("", 59886)
        Me.CanSeeResourcesOnly.Size = New System.Drawing.Size(331, 17)
        Me.CanSeeResourcesOnly.TabIndex = 1
        Me.CanSeeResourcesOnly.Text = StringDecoder.DecodeString("", 59683)
        Me.CanSeeResourcesOnly.UseVisualStyleBackColor = True
        '
        'CanEditRadio
        '
        Me.CanEditRadio.Checked = True
        Me.CanEditRadio.Location = New System.Drawing.Point(23, 89)
        Me.CanEditRadio.Name = StringDecoder.DecodeString("", 57357)
        Me.CanEditRadio.Size = New System.Drawing.Size(331, 17)
        Me.CanEditRadio.TabIndex = 3
        Me.CanEditRadio.TabStop = True
        Me.CanEditRadio.Text = StringDecoder.DecodeString("", 61664)
        Me.CanEditRadio.UseVisualStyleBackColor = True
        '
        'CanNotSeeRadio
        '
        Me.CanNotSeeRadio.Location = New System.Drawing.Point(23, 66)
        Me.CanNotSeeRadio.Name = StringDecoder.DecodeString("", 62327)
        Me.CanNotSeeRadio.Size = New System.Drawing.Size(331, 17)
        Me.CanNotSeeRadio.TabIndex = 2
        Me.CanNotSeeRadio.Text = StringDecoder.DecodeString("", 58698)
        Me.CanNotSeeRadio.UseVisualStyleBackColor = True
        '
        'ExpandableTreeView
        '
        Me.ExpandableTreeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExpandableTreeView.Enabled = False
        Me.ExpandableTreeView.Location = New System.Drawing.Point(23, 112)
        Me.ExpandableTreeView.Name = StringDecoder.DecodeString("", 62588)
        Me.ExpandableTreeView.Size = New System.Drawing.Size(359, 229)
        Me.ExpandableTreeView.TabIndex = 4
        '
        'FifthOptionCheckBox
        '
        Me.FifthOptionCheckBox.Checked = True
        Me.FifthOptionCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FifthOptionCheckBox.Location = New System.Drawing.Point(12, 19)
        Me.FifthOptionCheckBox.Name = StringDecoder.DecodeString("", 57758)
        Me.FifthOptionCheckBox.Size = New System.Drawing.Size(351, 18)
        Me.FifthOptionCheckBox.TabIndex = 0
        Me.FifthOptionCheckBox.Text = StringDecoder.DecodeString("", 59961)
        Me.FifthOptionCheckBox.UseVisualStyleBackColor = True
        '
        'GeneralTabPage
        '
        Me.GeneralTabPage.Controls.Add(Me.BorderGroupBox)
        Me.GeneralTabPage.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTabPage.Name = StringDecoder.DecodeString("", 59138)
        Me.GeneralTabPage.Size = New System.Drawing.Size(412, 369)
        Me.GeneralTabPage.TabIndex = 5
        Me.GeneralTabPage.Text = StringDecoder.DecodeString("", 58857)
        Me.GeneralTabPage.UseVisualStyleBackColor = True
        '
        'BorderGroupBox
        '
        Me.BorderGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BorderGroupBox.Controls.Add(Me.NameLabel)
        Me.BorderGroupBox.Controls.Add(Me.ActiveCheckBox)
        Me.BorderGroupBox.Controls.Add(Me.PageReadRadio)
        Me.BorderGroupBox.Controls.Add(Me.FourthRadioButton)
        Me.BorderGroupBox.Controls.Add(Me.NavigationTreeView)
        Me.BorderGroupBox.Controls.Add(Me.EleventhOptionCheckBox)
        Me.BorderGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.BorderGroupBox.Name = StringDecoder.DecodeString("", 58510)
        Me.BorderGroupBox.Size = New System.Drawing.Size(394, 352)
        Me.BorderGroupBox.TabIndex = 0
        Me.BorderGroupBox.TabStop = False
        Me.BorderGroupBox.Text = StringDecoder.DecodeString("", 60160)
        '
        'NameLabel
        '
        Me.NameLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameLabel.Location = New System.Drawing.Point(263, 92)
        Me.NameLabel.Name = StringDecoder.DecodeString("", 59122)
        Me.NameLabel.Size = New System.Drawing.Size(95, 17)
        Me.NameLabel.TabIndex = 8
        Me.NameLabel.Text = StringDecoder.DecodeString("", 60743)
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ActiveCheckBox.Location = New System.Drawing.Point(12, 328)
        Me.ActiveCheckBox.Name = StringDecoder.DecodeString("", 58842)
        Me.ActiveCheckBox.Size = New System.Drawing.Size(342, 18)
        Me.ActiveCheckBox.TabIndex = 7
        Me.ActiveCheckBox.Text = StringDecoder.DecodeString("", 61334)
        Me.ActiveCheckBox.UseVisualStyleBackColor = True
        '
        'PageReadRadio
        '
        Me.PageReadRadio.Checked = True
        Me.PageReadRadio.Location = New System.Drawing.Point(23, 66)
        Me.PageReadRadio.Name = StringDecoder.DecodeString("", 62496)
        Me.PageReadRadio.Size = New System.Drawing.Size(331, 17)
        Me.PageReadRadio.TabIndex = 3
        Me.PageReadRadio.TabStop = True
        Me.PageReadRadio.Text = StringDecoder.DecodeString("", 61669)
        Me.PageReadRadio.UseVisualStyleBackColor = True
        '
        'FourthRadioButton
        '
        Me.FourthRadioButton.Location = New System.Drawing.Point(23, 43)
        Me.FourthRadioButton.Name = StringDecoder.DecodeString("", 60503)
        Me.FourthRadioButton.Size = New System.Drawing.Size(331, 17)
        Me.FourthRadioButton.TabIndex = 2
        Me.FourthRadioButton.Text = StringDecoder.DecodeString("", 57930)
        Me.FourthRadioButton.UseVisualStyleBackColor = True
        '
        'NavigationTreeView
        '
        Me.NavigationTreeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NavigationTreeView.Enabled = False
        Me.NavigationTreeView.Location = New System.Drawing.Point(23, 89)
        Me.NavigationTreeView.Name = StringDecoder.DecodeString("", 60529)
        Me.NavigationTreeView.Size = New System.Drawing.Size(359, 233)
        Me.NavigationTreeView.TabIndex = 4
        '
        'EleventhOptionCheckBox
        '
        Me.EleventhOptionCheckBox.Checked = True
        Me.EleventhOptionCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EleventhOptionCheckBox.Location = New System.Drawing.Point(12, 19)
        Me.EleventhOptionCheckBox.Name = StringDecoder.DecodeString("", 60239)
        Me.EleventhOptionCheckBox.Size = New System.Drawing.Size(351, 18)
        Me.EleventhOptionCheckBox.TabIndex = 0
        Me.EleventhOptionCheckBox.Text = StringDecoder.DecodeString("", 58209)
        Me.EleventhOptionCheckBox.UseVisualStyleBackColor = True
        '
        'ColorsTab
        '
        Me.ColorsTab.Controls.Add(Me.AdminGroupBox)
        Me.ColorsTab.Location = New System.Drawing.Point(4, 22)
        Me.ColorsTab.Name = StringDecoder.DecodeString("", 63174)
        Me.ColorsTab.Size = New System.Drawing.Size(412, 369)
        Me.ColorsTab.TabIndex = 3
        Me.ColorsTab.Text = StringDecoder.DecodeString("", 61572)
        Me.ColorsTab.UseVisualStyleBackColor = True
        '
        'AdminGroupBox
        '
        Me.AdminGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AdminGroupBox.Controls.Add(Me.StatusLabel2)
        Me.AdminGroupBox.Controls.Add(Me.SecondTreeView)
        Me.AdminGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.AdminGroupBox.Name = StringDecoder.DecodeString("", 58202)
        Me.AdminGroupBox.Size = New System.Drawing.Size(394, 352)
        Me.AdminGroupBox.TabIndex = 0
        Me.AdminGroupBox.TabStop = False
        Me.AdminGroupBox.Text = StringDecoder.DecodeString("", 61572)
        '
        'StatusLabel2
        '
        Me.StatusLabel2.Location = New System.Drawing.Point(9, 20)
        Me.StatusLabel2.Name = StringDecoder.DecodeString("", 63231)
        Me.StatusLabel2.Size = New System.Drawing.Size(334, 18)
        Me.StatusLabel2.TabIndex = 0
        Me.StatusLabel2.Text = StringDecoder.DecodeString("", 60256)
        '
        'SecondTreeView
        '
        Me.SecondTreeView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondTreeView.Location = New System.Drawing.Point(12, 43)
        Me.SecondTreeView.Name = StringDecoder.DecodeString("", 58860)
        Me.SecondTreeView.Size = New System.Drawing.Size(370, 298)
        Me.SecondTreeView.TabIndex = 1
        '
        'AdvancedTabPage
        '
        Me.AdvancedTabPage.Controls.Add(Me.AdvancedGroupBox)
        Me.AdvancedTabPage.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTabPage.Name = StringDecoder.DecodeString("", 61232)
        Me.AdvancedTabPage.Size = New System.Drawing.Size(412, 369)
        Me.AdvancedTabPage.TabIndex = 6
        Me.AdvancedTabPage.Text = StringDecoder.DecodeString("", 58837)
        Me.AdvancedTabPage.UseVisualStyleBackColor = True
        '
        'AdvancedGroupBox
        '
        Me.AdvancedGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AdvancedGroupBox.Controls.Add(Me.UrlLabel)
        Me.AdvancedGroupBox.Controls.Add(Me.NewResourcesTextBox)
        Me.AdvancedGroupBox.Controls.Add(Me.FooterLabel)
        Me.AdvancedGroupBox.Controls.Add(Me.NotesTextBox2)
        Me.AdvancedGroupBox.Controls.Add(Me.HintLabel)
        Me.AdvancedGroupBox.Controls.Add(Me.ProfileComboBox)
        Me.AdvancedGroupBox.Controls.Add(Me.AdvancedLabel)
        Me.AdvancedGroupBox.Controls.Add(Me.FirstNumericUpDown)
        Me.AdvancedGroupBox.Controls.Add(Me.DescriptionLabel)
        Me.AdvancedGroupBox.Controls.Add(Me.MinValueNumeric)
        Me.AdvancedGroupBox.Controls.Add(Me.ResizeCheckBox)
        Me.AdvancedGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.AdvancedGroupBox.Name = StringDecoder.DecodeString("", 63374)
        Me.AdvancedGroupBox.Size = New System.Drawing.Size(394, 352)
        Me.AdvancedGroupBox.TabIndex = 1
        Me.AdvancedGroupBox.TabStop = False
        Me.AdvancedGroupBox.Text = StringDecoder.DecodeString("", 61641)
        '
        'FooterLabel
        '
        Me.FooterLabel.Location = New System.Drawing.Point(9, 122)
        Me.FooterLabel.Name = StringDecoder.DecodeString("", 61775)
        Me.FooterLabel.Size = New System.Drawing.Size(174, 17)
        Me.FooterLabel.TabIndex = 24
        Me.FooterLabel.Text = StringDecoder.DecodeString("", 59905)
        '
        'NotesTextBox2
        '
        Me.NotesTextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesTextBox2.Location = New System.Drawing.Point(12, 142)
        Me.NotesTextBox2.Multiline = True
        Me.NotesTextBox2.Name = StringDecoder.DecodeString("", 58258)
        Me.NotesTextBox2.Size = New System.Drawing.Size(369, 62)
        Me.NotesTextBox2.TabIndex = 23
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(143, 98)
        Me.HintLabel.Name = StringDecoder.DecodeString("", 60842)
        Me.HintLabel.Size = New System.Drawing.Size(174, 17)
        Me.HintLabel.TabIndex = 22
        Me.HintLabel.Text = StringDecoder.DecodeString("", 63493)
        '
        'ProfileComboBox
        '
        Me.ProfileComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProfileComboBox.FormattingEnabled = True
        Me.ProfileComboBox.Items.AddRange(New Object() {StringDecoder.DecodeString("", 62686), StringDecoder.DecodeString("", 59177), StringDecoder.DecodeString("", 62622), StringDecoder.DecodeString("", 58762)})
        Me.ProfileComboBox.Location = New System.Drawing.Point(12, 95)
        Me.ProfileComboBox.Name = StringDecoder.DecodeString("", 59718)
        Me.ProfileComboBox.Size = New System.Drawing.Size(125, 21)
        Me.ProfileComboBox.TabIndex = 21
        '
        'AdvancedLabel
        '
        Me.AdvancedLabel.Location = New System.Drawing.Point(54, 71)
        Me.AdvancedLabel.Name = StringDecoder.DecodeString("", 58712)
        Me.AdvancedLabel.Size = New System.Drawing.Size(306, 17)
        Me.AdvancedLabel.TabIndex = 20
        Me.AdvancedLabel.Text = StringDecoder.DecodeString("", 63334)
        '
        'FirstNumericUpDown
        '
        Me.FirstNumericUpDown.Location = New System.Drawing.Point(12, 69)
        Me.FirstNumericUpDown.Name = StringDecoder.DecodeString("", 60868)
        Me.FirstNumericUpDown.Size = New System.Drawing.Size(36, 20)
        Me.FirstNumericUpDown.TabIndex = 19
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(54, 45)
        Me.DescriptionLabel.Name = StringDecoder.DecodeString("", 60612)
        Me.DescriptionLabel.Size = New System.Drawing.Size(306, 17)
        Me.DescriptionLabel.TabIndex = 18
        Me.DescriptionLabel.Text = StringDecoder.DecodeString("", 63219)
        '
        'MinValueNumeric
        '
        Me.MinValueNumeric.Location = New System.Drawing.Point(12, 43)
        Me.MinValueNumeric.Name = StringDecoder.DecodeString("", 58316)
        Me.MinValueNumeric.Size = New System.Drawing.Size(36, 20)
        Me.MinValueNumeric.TabIndex = 17
        '
        'ResizeCheckBox
        '
        Me.ResizeCheckBox.Location = New System.Drawing.Point(12, 19)
        Me.ResizeCheckBox.Name = StringDecoder.DecodeString("", 58580)
        Me.ResizeCheckBox.Size = New System.Drawing.Size(348, 18)
        Me.ResizeCheckBox.TabIndex = 16
        Me.ResizeCheckBox.Text = StringDecoder.DecodeString("", 60509)
        Me.ResizeCheckBox.UseVisualStyleBackColor = True
        '
        'IconList
        '
        Me.IconList.Images.AddStrip(New System.Drawing.Bitmap(16 * 17, 16))
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconList.Images.SetKeyName(0, StringDecoder.DecodeString("", 58327))
        Me.IconList.Images.SetKeyName(1, StringDecoder.DecodeString("", 60969))
        Me.IconList.Images.SetKeyName(2, StringDecoder.DecodeString("", 57351))
        Me.IconList.Images.SetKeyName(3, StringDecoder.DecodeString("", 57321))
        Me.IconList.Images.SetKeyName(4, StringDecoder.DecodeString("", 61127))
        Me.IconList.Images.SetKeyName(5, StringDecoder.DecodeString("", 57978))
        Me.IconList.Images.SetKeyName(6, StringDecoder.DecodeString("", 59085))
        Me.IconList.Images.SetKeyName(7, StringDecoder.DecodeString("", 64090))
        Me.IconList.Images.SetKeyName(8, StringDecoder.DecodeString("", 65216))
        Me.IconList.Images.SetKeyName(9, StringDecoder.DecodeString("", 63588))
        Me.IconList.Images.SetKeyName(10, StringDecoder.DecodeString("", 65010))
        Me.IconList.Images.SetKeyName(11, StringDecoder.DecodeString("", 62618))
        Me.IconList.Images.SetKeyName(12, StringDecoder.DecodeString("", 65323))
        Me.IconList.Images.SetKeyName(13, StringDecoder.DecodeString("", 64937))
        Me.IconList.Images.SetKeyName(14, StringDecoder.DecodeString("", 62604))
        Me.IconList.Images.SetKeyName(15, StringDecoder.DecodeString("", 64942))
        Me.IconList.Images.SetKeyName(16, StringDecoder.DecodeString("", 60158))
        '
        'NameTextBox
        '
        Me.NameTextBox.ForeColor = System.Drawing.Color.Gray
        Me.NameTextBox.Location = New System.Drawing.Point(108, 481)
        Me.NameTextBox.Name = StringDecoder.DecodeString("", 61504)
        Me.NameTextBox.ReadOnly = True
        Me.NameTextBox.Size = New System.Drawing.Size(122, 20)
        Me.NameTextBox.TabIndex = 0
        Me.NameTextBox.Visible = False
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Location = New System.Drawing.Point(86, 412)
        Me.DeleteButton.Name = StringDecoder.DecodeString("", 62009)
        Me.DeleteButton.Size = New System.Drawing.Size(72, 24)
        Me.DeleteButton.TabIndex = 15
        Me.DeleteButton.Text = StringDecoder.DecodeString("", 58170)
        Me.HintTips.SetToolTip(Me.DeleteButton, StringDecoder.DecodeString("", 60264))
        '
        'UrlLabel
        '
        Me.UrlLabel.Font = New System.Drawing.Font(StringDecoder.DecodeString("", 57839), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UrlLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.UrlLabel.Location = New System.Drawing.Point(1, 213)
        Me.UrlLabel.Name = StringDecoder.DecodeString("", 59116)
        Me.UrlLabel.Size = New System.Drawing.Size(136, 16)
        Me.UrlLabel.TabIndex = 25
        Me.UrlLabel.Text = StringDecoder.DecodeString("", 57558)
        Me.UrlLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NewResourcesTextBox
        '
        Me.NewResourcesTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NewResourcesTextBox.BackColor = System.Drawing.Color.White
        Me.NewResourcesTextBox.Location = New System.Drawing.Point(146, 210)
        Me.NewResourcesTextBox.Name = StringDecoder.DecodeString("", 60441)
        Me.NewResourcesTextBox.Size = New System.Drawing.Size(235, 20)
        Me.NewResourcesTextBox.TabIndex = 26
        '
        'PermissionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        MyBase.CancelButton = Me.HelpButton
        Me.ClientSize = New System.Drawing.Size(436, 442)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ActionButton)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.NameTextBox)
        Me.MinimumSize = New System.Drawing.Size(444, 476)
        Me.Name = StringDecoder.DecodeString("", 57940)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringDecoder.DecodeString("", 61822)
        Me.MainTabs.ResumeLayout(False)
        Me.GeneralTab.ResumeLayout(False)
        Me.DisplayGroup.ResumeLayout(False)
        Me.DisplayGroup.PerformLayout()
        Me.EditorTab.ResumeLayout(False)
        Me.BehaviorGroup.ResumeLayout(False)
        Me.FooterPanel.ResumeLayout(False)
        Me.PreviewPanel.ResumeLayout(False)
        Me.AdvancedTab.ResumeLayout(False)
        Me.ColorGroup.ResumeLayout(False)
        Me.GeneralTabPage.ResumeLayout(False)
        Me.BorderGroupBox.ResumeLayout(False)
        Me.ColorsTab.ResumeLayout(False)
        Me.AdminGroupBox.ResumeLayout(False)
        Me.AdvancedTabPage.ResumeLayout(False)
        Me.AdvancedGroupBox.ResumeLayout(False)
        Me.AdvancedGroupBox.PerformLayout()
        CType(Me.FirstNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinValueNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
