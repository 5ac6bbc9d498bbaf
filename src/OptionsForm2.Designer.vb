Partial Class OptionsForm2
     Inherits System.Windows.Forms.Form

     'NOTE: The following procedure is required by the Windows Form Designer
     'It can be modified using the Windows Form Designer.  
     'Do not modify it using the code editor.
     <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsForm2))
        Me.SaveButton = New System.Windows.Forms.Button
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.OptionsTabs = New System.Windows.Forms.TabControl
        Me.DetailsTab = New System.Windows.Forms.TabPage
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.EnableOptionCheck = New System.Windows.Forms.CheckBox
        Me.PageTree = New System.Windows.Forms.TreeView
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.MoveGroupUpButton = New System.Windows.Forms.Button
        Me.MoveGroupDownButton = New System.Windows.Forms.Button
        Me.IsDefaultCheck = New System.Windows.Forms.CheckBox
        Me.DetailsGroup = New System.Windows.Forms.GroupBox
        Me.KeyLabel = New System.Windows.Forms.Label
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.EndPageUpDown = New System.Windows.Forms.NumericUpDown
        Me.CountInput = New System.Windows.Forms.NumericUpDown
        Me.BackColorSwatch = New System.Windows.Forms.Label
        Me.ForeColorSwatch = New System.Windows.Forms.Label
        Me.ActiveCheck = New System.Windows.Forms.CheckBox
        Me.HideMainCheck = New System.Windows.Forms.CheckBox
        Me.SearchLabel = New System.Windows.Forms.Label
        Me.ModifiedLabel = New System.Windows.Forms.Label
        Me.ContentBox = New System.Windows.Forms.TextBox
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.AdvancedTab = New System.Windows.Forms.TabPage
        Me.LabelsGroup = New System.Windows.Forms.GroupBox
        Me.Label10Text = New System.Windows.Forms.TextBox
        Me.Label9Text = New System.Windows.Forms.TextBox
        Me.Label8Text = New System.Windows.Forms.TextBox
        Me.Label7Text = New System.Windows.Forms.TextBox
        Me.Label6Text = New System.Windows.Forms.TextBox
        Me.Label5Text = New System.Windows.Forms.TextBox
        Me.Label4Text = New System.Windows.Forms.TextBox
        Me.Label3Text = New System.Windows.Forms.TextBox
        Me.Label2Text = New System.Windows.Forms.TextBox
        Me.Label1Text = New System.Windows.Forms.TextBox
        Me.ButtonIconList = New System.Windows.Forms.ImageList(Me._components)
        Me.IdTextBox = New System.Windows.Forms.TextBox
        Me.ColorPicker = New System.Windows.Forms.ColorDialog
        Me.HelpTooltip = New System.Windows.Forms.ToolTip(Me._components)
        Me.OptionsTabs.SuspendLayout()
        Me.DetailsTab.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        CType(Me.EndPageUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CountInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AdvancedTab.SuspendLayout()
        Me.LabelsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Enabled = False
        Me.SaveButton.Location = New System.Drawing.Point(8, 470)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(72, 24)
        Me.SaveButton.TabIndex = 1
        Me.SaveButton.Text = "解除"
        Me.HelpTooltip.SetToolTip(Me.SaveButton, "記録された続行指示を除去します")
        '
        'ApplyButton
        '
        Me.ApplyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton.Enabled = False
        Me.ApplyButton.ImageIndex = 0
        Me.ApplyButton.Location = New System.Drawing.Point(294, 470)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(72, 24)
        Me.ApplyButton.TabIndex = 2
        Me.ApplyButton.Text = "確定(&O)"
        Me.HelpTooltip.SetToolTip(Me.ApplyButton, "Ctrl + Enter : 情報を確定してダイアログを閉じます。")
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(374, 470)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "キャンセル"
        '
        'OptionsTabs
        '
        Me.OptionsTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsTabs.Controls.Add(Me.DetailsTab)
        Me.OptionsTabs.Controls.Add(Me.AdvancedTab)
        Me.OptionsTabs.Location = New System.Drawing.Point(8, 8)
        Me.OptionsTabs.Name = "OptionsTabs"
        Me.OptionsTabs.SelectedIndex = 0
        Me.OptionsTabs.Size = New System.Drawing.Size(438, 453)
        Me.OptionsTabs.TabIndex = 0
        '
        'DetailsTab
        '
        Me.DetailsTab.Controls.Add(Me.OptionsGroup)
        Me.DetailsTab.Controls.Add(Me.DetailsGroup)
        Me.DetailsTab.Location = New System.Drawing.Point(4, 22)
        Me.DetailsTab.Name = "DetailsTab"
        Me.DetailsTab.Size = New System.Drawing.Size(430, 427)
        Me.DetailsTab.TabIndex = 1
        Me.DetailsTab.Text = "基本情報"
        Me.DetailsTab.UseVisualStyleBackColor = True
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsGroup.Controls.Add(Me.TitleLabel)
        Me.OptionsGroup.Controls.Add(Me.EnableOptionCheck)
        Me.OptionsGroup.Controls.Add(Me.PageTree)
        Me.OptionsGroup.Controls.Add(Me.MoveGroupUpButton)
        Me.OptionsGroup.Controls.Add(Me.MoveGroupDownButton)
        Me.OptionsGroup.Controls.Add(Me.IsDefaultCheck)
        Me.OptionsGroup.Location = New System.Drawing.Point(8, 174)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Size = New System.Drawing.Size(412, 242)
        Me.OptionsGroup.TabIndex = 1
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Web 関連フォルダ"
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.ForeColor = System.Drawing.Color.Gray
        Me.TitleLabel.Location = New System.Drawing.Point(8, 213)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(331, 19)
        Me.TitleLabel.TabIndex = 4
        Me.TitleLabel.Text = "ファイル数が多いと時間がかかるので必要な時だけチェックする"
        '
        'EnableOptionCheck
        '
        Me.EnableOptionCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EnableOptionCheck.Enabled = False
        Me.EnableOptionCheck.Location = New System.Drawing.Point(4, 224)
        Me.EnableOptionCheck.Name = "EnableOptionCheck"
        Me.EnableOptionCheck.Size = New System.Drawing.Size(262, 15)
        Me.EnableOptionCheck.TabIndex = 1
        Me.EnableOptionCheck.Text = "サブフォルダのファイルも表示する"
        Me.EnableOptionCheck.UseVisualStyleBackColor = True
        Me.EnableOptionCheck.Visible = False
        '
        'PageTree
        '
        Me.PageTree.AllowDrop = True
        Me.PageTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PageTree.HideSelection = False
        Me.PageTree.ImageIndex = 0
        Me.PageTree.ImageList = Me.IconList
        Me.PageTree.Location = New System.Drawing.Point(11, 19)
        Me.PageTree.Name = "PageTree"
        Me.PageTree.SelectedImageIndex = 0
        Me.PageTree.Size = New System.Drawing.Size(389, 182)
        Me.PageTree.TabIndex = 0
        '
        'IconList
        '
        Me.IconList.Images.AddRange(Enumerable.Repeat(Of System.Drawing.Image)(New System.Drawing.Bitmap(16, 16), 3).ToArray())
        Me.IconList.TransparentColor = System.Drawing.Color.Transparent
        Me.IconList.Images.SetKeyName(0, "Folder closing.ico")
        Me.IconList.Images.SetKeyName(1, "application_windows.png")
        Me.IconList.Images.SetKeyName(2, "Folder opening.ico")
        '
        'MoveGroupUpButton
        '
        Me.MoveGroupUpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MoveGroupUpButton.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MoveGroupUpButton.Location = New System.Drawing.Point(377, 208)
        Me.MoveGroupUpButton.Name = "MoveGroupUpButton"
        Me.MoveGroupUpButton.Size = New System.Drawing.Size(24, 24)
        Me.MoveGroupUpButton.TabIndex = 3
        Me.HelpTooltip.SetToolTip(Me.MoveGroupUpButton, "項目を下に移動")
        Me.MoveGroupUpButton.UseVisualStyleBackColor = True
        '
        'MoveGroupDownButton
        '
        Me.MoveGroupDownButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MoveGroupDownButton.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MoveGroupDownButton.Location = New System.Drawing.Point(345, 208)
        Me.MoveGroupDownButton.Name = "MoveGroupDownButton"
        Me.MoveGroupDownButton.Size = New System.Drawing.Size(24, 24)
        Me.MoveGroupDownButton.TabIndex = 2
        Me.HelpTooltip.SetToolTip(Me.MoveGroupDownButton, "項目を上に移動")
        Me.MoveGroupDownButton.UseVisualStyleBackColor = True
        '
        'IsDefaultCheck
        '
        Me.IsDefaultCheck.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsDefaultCheck.Enabled = False
        Me.IsDefaultCheck.Location = New System.Drawing.Point(26, 205)
        Me.IsDefaultCheck.Name = "IsDefaultCheck"
        Me.IsDefaultCheck.Size = New System.Drawing.Size(320, 18)
        Me.IsDefaultCheck.TabIndex = 9
        Me.IsDefaultCheck.Text = "記事を読込む時、対象フォルダを最終フォルダに"
        Me.IsDefaultCheck.UseVisualStyleBackColor = True
        Me.IsDefaultCheck.Visible = False
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsGroup.Controls.Add(Me.KeyLabel)
        Me.DetailsGroup.Controls.Add(Me.HeaderLabel)
        Me.DetailsGroup.Controls.Add(Me.EndPageUpDown)
        Me.DetailsGroup.Controls.Add(Me.CountInput)
        Me.DetailsGroup.Controls.Add(Me.BackColorSwatch)
        Me.DetailsGroup.Controls.Add(Me.ForeColorSwatch)
        Me.DetailsGroup.Controls.Add(Me.ActiveCheck)
        Me.DetailsGroup.Controls.Add(Me.HideMainCheck)
        Me.DetailsGroup.Controls.Add(Me.SearchLabel)
        Me.DetailsGroup.Controls.Add(Me.ModifiedLabel)
        Me.DetailsGroup.Controls.Add(Me.ContentBox)
        Me.DetailsGroup.Controls.Add(Me.DescriptionLabel)
        Me.DetailsGroup.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DetailsGroup.Location = New System.Drawing.Point(8, 8)
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.Size = New System.Drawing.Size(412, 160)
        Me.DetailsGroup.TabIndex = 0
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = "基本情報"
        '
        'KeyLabel
        '
        Me.KeyLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KeyLabel.Location = New System.Drawing.Point(141, 101)
        Me.KeyLabel.Name = "KeyLabel"
        Me.KeyLabel.Size = New System.Drawing.Size(260, 16)
        Me.KeyLabel.TabIndex = 14
        Me.KeyLabel.Text = "（対象月の実施事項を件数とする）"
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderLabel.Location = New System.Drawing.Point(141, 130)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(260, 16)
        Me.HeaderLabel.TabIndex = 13
        Me.HeaderLabel.Text = "（往復する時、両方を１件とするかどうか）"
        '
        'EndPageUpDown
        '
        Me.EndPageUpDown.Location = New System.Drawing.Point(88, 128)
        Me.EndPageUpDown.Name = "EndPageUpDown"
        Me.EndPageUpDown.Size = New System.Drawing.Size(47, 20)
        Me.EndPageUpDown.TabIndex = 12
        '
        'CountInput
        '
        Me.CountInput.Location = New System.Drawing.Point(88, 99)
        Me.CountInput.Name = "CountInput"
        Me.CountInput.Size = New System.Drawing.Size(47, 20)
        Me.CountInput.TabIndex = 11
        '
        'BackColorSwatch
        '
        Me.BackColorSwatch.BackColor = System.Drawing.SystemColors.Window
        Me.BackColorSwatch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BackColorSwatch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BackColorSwatch.Location = New System.Drawing.Point(241, 51)
        Me.BackColorSwatch.Name = "BackColorSwatch"
        Me.BackColorSwatch.Size = New System.Drawing.Size(13, 13)
        Me.BackColorSwatch.TabIndex = 5
        '
        'ForeColorSwatch
        '
        Me.ForeColorSwatch.BackColor = System.Drawing.SystemColors.WindowText
        Me.ForeColorSwatch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ForeColorSwatch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ForeColorSwatch.Location = New System.Drawing.Point(88, 51)
        Me.ForeColorSwatch.Name = "ForeColorSwatch"
        Me.ForeColorSwatch.Size = New System.Drawing.Size(13, 13)
        Me.ForeColorSwatch.TabIndex = 3
        '
        'ActiveCheck
        '
        Me.ActiveCheck.Location = New System.Drawing.Point(241, 74)
        Me.ActiveCheck.Name = "ActiveCheck"
        Me.ActiveCheck.Size = New System.Drawing.Size(147, 16)
        Me.ActiveCheck.TabIndex = 8
        Me.ActiveCheck.Text = "閉じたアカウントを入力可能"
        '
        'HideMainCheck
        '
        Me.HideMainCheck.Location = New System.Drawing.Point(88, 74)
        Me.HideMainCheck.Name = "HideMainCheck"
        Me.HideMainCheck.Size = New System.Drawing.Size(151, 16)
        Me.HideMainCheck.TabIndex = 7
        Me.HideMainCheck.Text = "閉じた集計を入力可能"
        '
        'SearchLabel
        '
        Me.SearchLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.SearchLabel.Location = New System.Drawing.Point(257, 51)
        Me.SearchLabel.Name = "SearchLabel"
        Me.SearchLabel.Size = New System.Drawing.Size(143, 16)
        Me.SearchLabel.TabIndex = 6
        Me.SearchLabel.Text = "強調色"
        '
        'ModifiedLabel
        '
        Me.ModifiedLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModifiedLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.ModifiedLabel.Location = New System.Drawing.Point(104, 51)
        Me.ModifiedLabel.Name = "ModifiedLabel"
        Me.ModifiedLabel.Size = New System.Drawing.Size(131, 16)
        Me.ModifiedLabel.TabIndex = 4
        Me.ModifiedLabel.Text = "標準色"
        '
        'ContentBox
        '
        Me.ContentBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContentBox.BackColor = System.Drawing.Color.White
        Me.ContentBox.Location = New System.Drawing.Point(88, 20)
        Me.ContentBox.MaxLength = 250
        Me.ContentBox.Name = "ContentBox"
        Me.ContentBox.Size = New System.Drawing.Size(312, 20)
        Me.ContentBox.TabIndex = 1
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.DescriptionLabel.Location = New System.Drawing.Point(6, 23)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(76, 16)
        Me.DescriptionLabel.TabIndex = 0
        Me.DescriptionLabel.Text = "名称"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AdvancedTab
        '
        Me.AdvancedTab.Controls.Add(Me.LabelsGroup)
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTab.Name = "AdvancedTab"
        Me.AdvancedTab.Padding = New System.Windows.Forms.Padding(3)
        Me.AdvancedTab.Size = New System.Drawing.Size(430, 427)
        Me.AdvancedTab.TabIndex = 2
        Me.AdvancedTab.Text = "色設定"
        Me.AdvancedTab.UseVisualStyleBackColor = True
        '
        'LabelsGroup
        '
        Me.LabelsGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelsGroup.Controls.Add(Me.Label10Text)
        Me.LabelsGroup.Controls.Add(Me.Label9Text)
        Me.LabelsGroup.Controls.Add(Me.Label8Text)
        Me.LabelsGroup.Controls.Add(Me.Label7Text)
        Me.LabelsGroup.Controls.Add(Me.Label6Text)
        Me.LabelsGroup.Controls.Add(Me.Label5Text)
        Me.LabelsGroup.Controls.Add(Me.Label4Text)
        Me.LabelsGroup.Controls.Add(Me.Label3Text)
        Me.LabelsGroup.Controls.Add(Me.Label2Text)
        Me.LabelsGroup.Controls.Add(Me.Label1Text)
        Me.LabelsGroup.Location = New System.Drawing.Point(8, 8)
        Me.LabelsGroup.Name = "LabelsGroup"
        Me.LabelsGroup.Size = New System.Drawing.Size(420, 432)
        Me.LabelsGroup.TabIndex = 1
        Me.LabelsGroup.TabStop = False
        Me.LabelsGroup.Text = "イベント、タスクの色"
        '
        'Label10Text
        '
        Me.Label10Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10Text.Location = New System.Drawing.Point(12, 307)
        Me.Label10Text.MaxLength = 250
        Me.Label10Text.Name = "Label10Text"
        Me.Label10Text.Size = New System.Drawing.Size(396, 20)
        Me.Label10Text.TabIndex = 16
        Me.Label10Text.Text = "849DCE"
        '
        'Label9Text
        '
        Me.Label9Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9Text.Location = New System.Drawing.Point(12, 275)
        Me.Label9Text.MaxLength = 250
        Me.Label9Text.Name = "Label9Text"
        Me.Label9Text.Size = New System.Drawing.Size(396, 20)
        Me.Label9Text.TabIndex = 14
        Me.Label9Text.Text = "E5BDA3"
        '
        'Label8Text
        '
        Me.Label8Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8Text.Location = New System.Drawing.Point(12, 243)
        Me.Label8Text.MaxLength = 250
        Me.Label8Text.Name = "Label8Text"
        Me.Label8Text.Size = New System.Drawing.Size(396, 20)
        Me.Label8Text.TabIndex = 12
        Me.Label8Text.Text = "CC83B3"
        '
        'Label7Text
        '
        Me.Label7Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7Text.Location = New System.Drawing.Point(12, 211)
        Me.Label7Text.MaxLength = 250
        Me.Label7Text.Name = "Label7Text"
        Me.Label7Text.Size = New System.Drawing.Size(396, 20)
        Me.Label7Text.TabIndex = 10
        Me.Label7Text.Text = "A7C784"
        '
        'Label6Text
        '
        Me.Label6Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6Text.Location = New System.Drawing.Point(12, 179)
        Me.Label6Text.MaxLength = 250
        Me.Label6Text.Name = "Label6Text"
        Me.Label6Text.Size = New System.Drawing.Size(396, 20)
        Me.Label6Text.TabIndex = 8
        Me.Label6Text.Text = "F6CC22"
        '
        'Label5Text
        '
        Me.Label5Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5Text.Location = New System.Drawing.Point(11, 148)
        Me.Label5Text.MaxLength = 250
        Me.Label5Text.Name = "Label5Text"
        Me.Label5Text.Size = New System.Drawing.Size(396, 20)
        Me.Label5Text.TabIndex = 6
        Me.Label5Text.Text = "FFB000"
        '
        'Label4Text
        '
        Me.Label4Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4Text.Location = New System.Drawing.Point(11, 116)
        Me.Label4Text.MaxLength = 250
        Me.Label4Text.Name = "Label4Text"
        Me.Label4Text.Size = New System.Drawing.Size(397, 20)
        Me.Label4Text.TabIndex = 4
        Me.Label4Text.Text = "A7D28D"
        '
        'Label3Text
        '
        Me.Label3Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3Text.Location = New System.Drawing.Point(11, 84)
        Me.Label3Text.MaxLength = 250
        Me.Label3Text.Name = "Label3Text"
        Me.Label3Text.Size = New System.Drawing.Size(397, 20)
        Me.Label3Text.TabIndex = 2
        Me.Label3Text.Text = "45FFFF"
        '
        'Label2Text
        '
        Me.Label2Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2Text.Location = New System.Drawing.Point(11, 52)
        Me.Label2Text.MaxLength = 250
        Me.Label2Text.Name = "Label2Text"
        Me.Label2Text.Size = New System.Drawing.Size(397, 20)
        Me.Label2Text.TabIndex = 1
        Me.Label2Text.Text = "AAAAAA"
        '
        'Label1Text
        '
        Me.Label1Text.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1Text.Location = New System.Drawing.Point(11, 20)
        Me.Label1Text.MaxLength = 250
        Me.Label1Text.Name = "Label1Text"
        Me.Label1Text.Size = New System.Drawing.Size(397, 20)
        Me.Label1Text.TabIndex = 0
        Me.Label1Text.Text = "CC333F"
        '
        'ButtonIconList
        '
        Me.ButtonIconList.Images.AddRange(Enumerable.Repeat(Of System.Drawing.Image)(New System.Drawing.Bitmap(16, 16), 17).ToArray())
        Me.ButtonIconList.TransparentColor = System.Drawing.Color.Transparent
        Me.ButtonIconList.Images.SetKeyName(0, "")
        Me.ButtonIconList.Images.SetKeyName(1, "")
        Me.ButtonIconList.Images.SetKeyName(2, "")
        Me.ButtonIconList.Images.SetKeyName(3, "")
        Me.ButtonIconList.Images.SetKeyName(4, "")
        Me.ButtonIconList.Images.SetKeyName(5, "")
        Me.ButtonIconList.Images.SetKeyName(6, "")
        Me.ButtonIconList.Images.SetKeyName(7, "")
        Me.ButtonIconList.Images.SetKeyName(8, "")
        Me.ButtonIconList.Images.SetKeyName(9, "")
        Me.ButtonIconList.Images.SetKeyName(10, "")
        Me.ButtonIconList.Images.SetKeyName(11, "")
        Me.ButtonIconList.Images.SetKeyName(12, "")
        Me.ButtonIconList.Images.SetKeyName(13, "")
        Me.ButtonIconList.Images.SetKeyName(14, "")
        Me.ButtonIconList.Images.SetKeyName(15, "")
        Me.ButtonIconList.Images.SetKeyName(16, "")
        '
        'IdTextBox
        '
        Me.IdTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IdTextBox.Enabled = False
        Me.IdTextBox.ForeColor = System.Drawing.Color.Gray
        Me.IdTextBox.Location = New System.Drawing.Point(98, 470)
        Me.IdTextBox.Name = "IdTextBox"
        Me.IdTextBox.ReadOnly = True
        Me.IdTextBox.Size = New System.Drawing.Size(122, 20)
        Me.IdTextBox.TabIndex = 1
        Me.IdTextBox.TabStop = False
        Me.IdTextBox.Visible = False
        '
        'OptionsForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(454, 500)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.OptionsTabs)
        Me.Controls.Add(Me.IdTextBox)
        Me.MinimumSize = New System.Drawing.Size(470, 539)
        Me.Name = "OptionsForm2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ドラフト（テスト、補助）ウィンドウ"
        Me.OptionsTabs.ResumeLayout(False)
        Me.DetailsTab.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        CType(Me.EndPageUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CountInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AdvancedTab.ResumeLayout(False)
        Me.LabelsGroup.ResumeLayout(False)
        Me.LabelsGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
