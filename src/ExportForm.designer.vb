Partial Class ExportForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportForm))
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.GeneralTab = New System.Windows.Forms.TabPage
        Me.AdvancedTab = New System.Windows.Forms.TabPage
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.DayCombo = New System.Windows.Forms.ComboBox
        Me.PrintToFileCheckBox = New System.Windows.Forms.CheckBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.FilterFileButton = New System.Windows.Forms.Button
        Me.DaysPerTextReportTextBox = New System.Windows.Forms.TextBox
        Me.DefaultCheck = New System.Windows.Forms.CheckBox
        Me._progressBar = New System.Windows.Forms.ProgressBar
        Me.AutoSaveCheck = New System.Windows.Forms.CheckBox
        Me.BrowseButton2 = New System.Windows.Forms.Button
        Me.FileNameTextBox = New System.Windows.Forms.TextBox
        Me.InfoLabel = New System.Windows.Forms.Label
        Me.CollateCheckBox = New System.Windows.Forms.CheckBox
        Me.ModeComboBox = New System.Windows.Forms.ComboBox
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.ModeLabel = New System.Windows.Forms.Label
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.DetailTabs = New System.Windows.Forms.TabControl
        Me.DetailPageOne = New System.Windows.Forms.TabPage
        Me.OpenButton = New System.Windows.Forms.Button
        Me.PreviewPictureBox2 = New System.Windows.Forms.PictureBox
        Me.FitToPageRadio = New System.Windows.Forms.RadioButton
        Me.IconPictureBox2 = New System.Windows.Forms.PictureBox
        Me.PreviewPictureBox = New System.Windows.Forms.PictureBox
        Me.DailyRadio = New System.Windows.Forms.RadioButton
        Me.DoubleSidedRadio = New System.Windows.Forms.RadioButton
        Me.ResetButton = New System.Windows.Forms.Button
        Me.PrintJob = New System.Drawing.Printing.PrintDocument
        Me.DetailPageTwo = New System.Windows.Forms.TabPage
        Me.HelpButton = New System.Windows.Forms.Button
        Me.DuplexLabel = New System.Windows.Forms.Label
        Me.PrinterComboBox = New System.Windows.Forms.ComboBox
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.CopiesLabel = New System.Windows.Forms.Label
        Me.FirstInputBox = New System.Windows.Forms.TextBox
        Me.SecondInputBox = New System.Windows.Forms.TextBox
        Me.NotesBox = New System.Windows.Forms.TextBox
        Me.FourthInputBox = New System.Windows.Forms.TextBox
        Me.CaptionLabel = New System.Windows.Forms.Label
        Me.OrientationLabel = New System.Windows.Forms.Label
        Me.FooterLabel = New System.Windows.Forms.Label
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.ModeRadioOne = New System.Windows.Forms.RadioButton
        Me.LandscapeRadio = New System.Windows.Forms.RadioButton
        Me.MarginLabel = New System.Windows.Forms.Label
        Me.ColorCombo = New System.Windows.Forms.ComboBox
        Me.ErrorLabel = New System.Windows.Forms.Label
        Me.EventTab = New System.Windows.Forms.TabPage
        Me.DuplexCheckBox = New System.Windows.Forms.CheckBox
        Me.FilterImageButton = New System.Windows.Forms.Button
        Me.NupCheckBox = New System.Windows.Forms.CheckBox
        Me.PaperSizeComboBox = New System.Windows.Forms.ComboBox
        Me.MediaLabel = New System.Windows.Forms.Label
        Me.DaysLabel = New System.Windows.Forms.Label
        Me.CountBox = New System.Windows.Forms.TextBox
        Me.DatePickerEnd = New System.Windows.Forms.DateTimePicker
        Me.DatePickerStart = New System.Windows.Forms.DateTimePicker
        Me.AddButton = New System.Windows.Forms.Button
        Me.ArchiveCheck = New System.Windows.Forms.CheckBox
        Me.RightPictureBox = New System.Windows.Forms.PictureBox
        Me.IconPictureBox = New System.Windows.Forms.PictureBox
        Me.PageWidthTextBox = New System.Windows.Forms.TextBox
        Me.HighQualityCheckBox = New System.Windows.Forms.CheckBox
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox
        Me.ColorLabel = New System.Windows.Forms.Label
        Me.GrayscaleCheckBox = New System.Windows.Forms.CheckBox
        Me.PrintTab = New System.Windows.Forms.TabPage
        Me.DetailTabs2 = New System.Windows.Forms.TabControl
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.MainTabs.SuspendLayout()
        Me.AdvancedTab.SuspendLayout()
        Me.DetailTabs.SuspendLayout()
        Me.DetailPageOne.SuspendLayout()
        CType(Me.PreviewPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IconPictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailPageTwo.SuspendLayout()
        Me.EventTab.SuspendLayout()
        CType(Me.RightPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailTabs2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.GeneralTab)
        Me.MainTabs.Controls.Add(Me.AdvancedTab)
        Me.MainTabs.Location = New System.Drawing.Point(12, 12)
        Me.MainTabs.Multiline = True
        Me.MainTabs.Name = "ExportTabControl"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(412, 285)
        Me.MainTabs.TabIndex = 0
        '
        'GeneralTab
        '
        Me.GeneralTab.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTab.Name = "tabPage"
        Me.GeneralTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTab.Size = New System.Drawing.Size(404, 259)
        Me.GeneralTab.TabIndex = 0
        Me.GeneralTab.Text = "Sharing"
        Me.GeneralTab.UseVisualStyleBackColor = True
        '
        'AdvancedTab
        '
        Me.AdvancedTab.Controls.Add(Me.HeaderLabel)
        Me.AdvancedTab.Controls.Add(Me.DayCombo)
        Me.AdvancedTab.Controls.Add(Me.PrintToFileCheckBox)
        Me.AdvancedTab.Controls.Add(Me.OkButton)
        Me.AdvancedTab.Controls.Add(Me.FilterFileButton)
        Me.AdvancedTab.Controls.Add(Me.DaysPerTextReportTextBox)
        Me.AdvancedTab.Controls.Add(Me.DefaultCheck)
        Me.AdvancedTab.Controls.Add(Me._progressBar)
        Me.AdvancedTab.Controls.Add(Me.AutoSaveCheck)
        Me.AdvancedTab.Controls.Add(Me.BrowseButton2)
        Me.AdvancedTab.Controls.Add(Me.FileNameTextBox)
        Me.AdvancedTab.Controls.Add(Me.InfoLabel)
        Me.AdvancedTab.Controls.Add(Me.CollateCheckBox)
        Me.AdvancedTab.Controls.Add(Me.ModeComboBox)
        Me.AdvancedTab.Controls.Add(Me.BrowseButton)
        Me.AdvancedTab.Controls.Add(Me.ModeLabel)
        Me.AdvancedTab.Controls.Add(Me.StartDatePicker)
        Me.AdvancedTab.Controls.Add(Me.EndDatePicker)
        Me.AdvancedTab.Controls.Add(Me.StatusLabel)
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTab.Name = "tabPage2"
        Me.AdvancedTab.Padding = New System.Windows.Forms.Padding(3)
        Me.AdvancedTab.Size = New System.Drawing.Size(404, 259)
        Me.AdvancedTab.TabIndex = 1
        Me.AdvancedTab.Text = "Exchange"
        Me.AdvancedTab.UseVisualStyleBackColor = True
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Location = New System.Drawing.Point(15, 51)
        Me.HeaderLabel.Name = "label5"
        Me.HeaderLabel.Size = New System.Drawing.Size(93, 13)
        Me.HeaderLabel.TabIndex = 3
        Me.HeaderLabel.Text = "Ticket Confirmation: "
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DayCombo
        '
        Me.DayCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DayCombo.FormattingEnabled = True
        Me.DayCombo.Items.AddRange(New Object() {"High Return", "Normal Return", "No Ticket", "Do Not Have"})
        Me.DayCombo.Location = New System.Drawing.Point(114, 48)
        Me.DayCombo.Name = "roomComboBox"
        Me.DayCombo.Size = New System.Drawing.Size(110, 21)
        Me.DayCombo.TabIndex = 4
        '
        'PrintToFileCheckBox
        '
        Me.PrintToFileCheckBox.Location = New System.Drawing.Point(114, 136)
        Me.PrintToFileCheckBox.Name = "checkBox5b"
        Me.PrintToFileCheckBox.Size = New System.Drawing.Size(250, 17)
        Me.PrintToFileCheckBox.TabIndex = 10
        Me.PrintToFileCheckBox.Text = "Include the time zone"
        Me.PrintToFileCheckBox.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(8, 227)
        Me.OkButton.Name = "button4"
        Me.OkButton.Size = New System.Drawing.Size(72, 24)
        Me.OkButton.TabIndex = 14
        Me.OkButton.Text = "Preview"
        '
        'FilterFileButton
        '
        Me.FilterFileButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterFileButton.ImageIndex = 0
        Me.FilterFileButton.Location = New System.Drawing.Point(369, 132)
        Me.FilterFileButton.Name = "browseOutlook"
        Me.FilterFileButton.Size = New System.Drawing.Size(25, 22)
        Me.FilterFileButton.TabIndex = 11
        Me.FilterFileButton.Text = "..."
        '
        'DaysPerTextReportTextBox
        '
        Me.DaysPerTextReportTextBox.Enabled = False
        Me.DaysPerTextReportTextBox.Location = New System.Drawing.Point(237, 48)
        Me.DaysPerTextReportTextBox.Name = "txtoutlook"
        Me.DaysPerTextReportTextBox.Size = New System.Drawing.Size(34, 20)
        Me.DaysPerTextReportTextBox.TabIndex = 5
        Me.DaysPerTextReportTextBox.Text = "75"
        '
        'DefaultCheck
        '
        Me.DefaultCheck.Checked = True
        Me.DefaultCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DefaultCheck.Location = New System.Drawing.Point(114, 182)
        Me.DefaultCheck.Name = "checkBox1"
        Me.DefaultCheck.Size = New System.Drawing.Size(225, 17)
        Me.DefaultCheck.TabIndex = 13
        Me.DefaultCheck.Text = "Include plain text"
        Me.DefaultCheck.UseVisualStyleBackColor = True
        '
        '_progressBar
        '
        Me._progressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._progressBar.Location = New System.Drawing.Point(86, 229)
        Me._progressBar.Name = "progressBar1"
        Me._progressBar.Size = New System.Drawing.Size(230, 20)
        Me._progressBar.TabIndex = 16
        Me._progressBar.Visible = False
        '
        'AutoSaveCheck
        '
        Me.AutoSaveCheck.Checked = True
        Me.AutoSaveCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoSaveCheck.Location = New System.Drawing.Point(114, 159)
        Me.AutoSaveCheck.Name = "checkBox3"
        Me.AutoSaveCheck.Size = New System.Drawing.Size(225, 17)
        Me.AutoSaveCheck.TabIndex = 12
        Me.AutoSaveCheck.Text = "Include Room List"
        Me.AutoSaveCheck.UseVisualStyleBackColor = True
        '
        'BrowseButton2
        '
        Me.BrowseButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton2.ImageIndex = 0
        Me.BrowseButton2.Location = New System.Drawing.Point(369, 178)
        Me.BrowseButton2.Name = "browseExchangeBtn"
        Me.BrowseButton2.Size = New System.Drawing.Size(25, 22)
        Me.BrowseButton2.TabIndex = 14
        Me.BrowseButton2.Text = "..."
        '
        'FileNameTextBox
        '
        Me.FileNameTextBox.Enabled = False
        Me.FileNameTextBox.Location = New System.Drawing.Point(1, 149)
        Me.FileNameTextBox.Name = "txtExchangePath"
        Me.FileNameTextBox.Size = New System.Drawing.Size(24, 20)
        Me.FileNameTextBox.TabIndex = 13
        Me.FileNameTextBox.Visible = False
        '
        'InfoLabel
        '
        Me.InfoLabel.Location = New System.Drawing.Point(15, 114)
        Me.InfoLabel.Name = "label6"
        Me.InfoLabel.Size = New System.Drawing.Size(93, 13)
        Me.InfoLabel.TabIndex = 8
        Me.InfoLabel.Text = "Ticket Information:"
        Me.InfoLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CollateCheckBox
        '
        Me.CollateCheckBox.Checked = True
        Me.CollateCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CollateCheckBox.Location = New System.Drawing.Point(114, 113)
        Me.CollateCheckBox.Name = "checkBox6"
        Me.CollateCheckBox.Size = New System.Drawing.Size(250, 17)
        Me.CollateCheckBox.TabIndex = 9
        Me.CollateCheckBox.Text = "Include logistics"
        Me.CollateCheckBox.UseVisualStyleBackColor = True
        '
        'ModeComboBox
        '
        Me.ModeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModeComboBox.FormattingEnabled = True
        Me.ModeComboBox.Items.AddRange(New Object() {"This school year", "This semester", "Included dates"})
        Me.ModeComboBox.Location = New System.Drawing.Point(114, 81)
        Me.ModeComboBox.Name = "eventPeriodComboBox"
        Me.ModeComboBox.Size = New System.Drawing.Size(110, 21)
        Me.ModeComboBox.TabIndex = 7
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(322, 227)
        Me.BrowseButton.Name = "btnEventRefresh"
        Me.BrowseButton.Size = New System.Drawing.Size(72, 24)
        Me.BrowseButton.TabIndex = 15
        Me.BrowseButton.Text = "Export"
        '
        'ModeLabel
        '
        Me.ModeLabel.Location = New System.Drawing.Point(15, 84)
        Me.ModeLabel.Name = "SchoolYearLabel"
        Me.ModeLabel.Size = New System.Drawing.Size(93, 13)
        Me.ModeLabel.TabIndex = 6
        Me.ModeLabel.Text = "Events Occurring: "
        Me.ModeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.StartDatePicker.Location = New System.Drawing.Point(237, 16)
        Me.StartDatePicker.Name = "dateTimePicker3"
        Me.StartDatePicker.Size = New System.Drawing.Size(110, 20)
        Me.StartDatePicker.TabIndex = 2
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.EndDatePicker.Location = New System.Drawing.Point(114, 16)
        Me.EndDatePicker.Name = "dateTimePicker4"
        Me.EndDatePicker.Size = New System.Drawing.Size(110, 20)
        Me.EndDatePicker.TabIndex = 1
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(4, 20)
        Me.StatusLabel.Name = "syearLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(104, 13)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.Text = "School Year "
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailTabs
        '
        Me.DetailTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailTabs.Controls.Add(Me.DetailPageOne)
        Me.DetailTabs.Location = New System.Drawing.Point(12, 12)
        Me.DetailTabs.Name = "tabControlRSS"
        Me.DetailTabs.SelectedIndex = 0
        Me.DetailTabs.Size = New System.Drawing.Size(412, 285)
        Me.DetailTabs.TabIndex = 2
        '
        'DetailPageOne
        '
        Me.DetailPageOne.Controls.Add(Me.OpenButton)
        Me.DetailPageOne.Controls.Add(Me.PreviewPictureBox2)
        Me.DetailPageOne.Controls.Add(Me.FitToPageRadio)
        Me.DetailPageOne.Controls.Add(Me.IconPictureBox2)
        Me.DetailPageOne.Controls.Add(Me.PreviewPictureBox)
        Me.DetailPageOne.Controls.Add(Me.DailyRadio)
        Me.DetailPageOne.Controls.Add(Me.DoubleSidedRadio)
        Me.DetailPageOne.Controls.Add(Me.ResetButton)
        Me.DetailPageOne.Location = New System.Drawing.Point(4, 22)
        Me.DetailPageOne.Name = "tabPage4"
        Me.DetailPageOne.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailPageOne.Size = New System.Drawing.Size(404, 259)
        Me.DetailPageOne.TabIndex = 1
        Me.DetailPageOne.Text = "Sharing"
        Me.DetailPageOne.UseVisualStyleBackColor = True
        '
        'OpenButton
        '
        Me.OpenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OpenButton.Location = New System.Drawing.Point(8, 227)
        Me.OpenButton.Name = "continueRSSBtn"
        Me.OpenButton.Size = New System.Drawing.Size(72, 24)
        Me.OpenButton.TabIndex = 15
        Me.OpenButton.Text = "Continue"
        '
        'PreviewPictureBox2
        '
        Me.PreviewPictureBox2.BackColor = System.Drawing.Color.White
        Me.PreviewPictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PreviewPictureBox2.Image = New System.Drawing.Bitmap(85, 113)
        Me.PreviewPictureBox2.Location = New System.Drawing.Point(160, 42)
        Me.PreviewPictureBox2.Name = "CI"
        Me.PreviewPictureBox2.Size = New System.Drawing.Size(85, 113)
        Me.PreviewPictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PreviewPictureBox2.TabIndex = 14
        Me.PreviewPictureBox2.TabStop = False
        '
        'FitToPageRadio
        '
        Me.FitToPageRadio.Location = New System.Drawing.Point(164, 163)
        Me.FitToPageRadio.Name = "RadioI"
        Me.FitToPageRadio.Size = New System.Drawing.Size(97, 17)
        Me.FitToPageRadio.TabIndex = 1
        Me.FitToPageRadio.Text = "Calendar events"
        Me.FitToPageRadio.UseVisualStyleBackColor = True
        '
        'IconPictureBox2
        '
        Me.IconPictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IconPictureBox2.Image = New System.Drawing.Bitmap(85, 113)
        Me.IconPictureBox2.Location = New System.Drawing.Point(29, 42)
        Me.IconPictureBox2.Name = "picMergedRSS"
        Me.IconPictureBox2.Size = New System.Drawing.Size(85, 113)
        Me.IconPictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IconPictureBox2.TabIndex = 12
        Me.IconPictureBox2.TabStop = False
        '
        'PreviewPictureBox
        '
        Me.PreviewPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PreviewPictureBox.Image = New System.Drawing.Bitmap(85, 113)
        Me.PreviewPictureBox.Location = New System.Drawing.Point(289, 42)
        Me.PreviewPictureBox.Name = "PreviewPictureBox"
        Me.PreviewPictureBox.Size = New System.Drawing.Size(85, 113)
        Me.PreviewPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PreviewPictureBox.TabIndex = 11
        Me.PreviewPictureBox.TabStop = False
        '
        'DailyRadio
        '
        Me.DailyRadio.Checked = True
        Me.DailyRadio.Location = New System.Drawing.Point(293, 163)
        Me.DailyRadio.Name = "radioTandI"
        Me.DailyRadio.Size = New System.Drawing.Size(97, 17)
        Me.DailyRadio.TabIndex = 2
        Me.DailyRadio.TabStop = True
        Me.DailyRadio.Text = "Both"
        Me.DailyRadio.UseVisualStyleBackColor = True
        '
        'DoubleSidedRadio
        '
        Me.DoubleSidedRadio.Location = New System.Drawing.Point(33, 163)
        Me.DoubleSidedRadio.Name = "radioT"
        Me.DoubleSidedRadio.Size = New System.Drawing.Size(97, 17)
        Me.DoubleSidedRadio.TabIndex = 0
        Me.DoubleSidedRadio.Text = "Tasks"
        Me.DoubleSidedRadio.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        Me.ResetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResetButton.Location = New System.Drawing.Point(322, 227)
        Me.ResetButton.Name = "exportRSSBtn"
        Me.ResetButton.Size = New System.Drawing.Size(72, 24)
        Me.ResetButton.TabIndex = 4
        Me.ResetButton.Text = "Export"
        '
        'PrintJob
        '
        Me.PrintJob.DocumentName = "Tasks"
        Me.PrintJob.OriginAtMargins = True
        '
        'DetailPageTwo
        '
        Me.DetailPageTwo.Controls.Add(Me.HelpButton)
        Me.DetailPageTwo.Controls.Add(Me.DuplexLabel)
        Me.DetailPageTwo.Controls.Add(Me.PrinterComboBox)
        Me.DetailPageTwo.Controls.Add(Me.RemoveButton)
        Me.DetailPageTwo.Controls.Add(Me.CloseButton)
        Me.DetailPageTwo.Controls.Add(Me.CopiesLabel)
        Me.DetailPageTwo.Controls.Add(Me.FirstInputBox)
        Me.DetailPageTwo.Controls.Add(Me.SecondInputBox)
        Me.DetailPageTwo.Controls.Add(Me.NotesBox)
        Me.DetailPageTwo.Controls.Add(Me.FourthInputBox)
        Me.DetailPageTwo.Controls.Add(Me.CaptionLabel)
        Me.DetailPageTwo.Controls.Add(Me.OrientationLabel)
        Me.DetailPageTwo.Controls.Add(Me.FooterLabel)
        Me.DetailPageTwo.Controls.Add(Me.NoteLabel)
        Me.DetailPageTwo.Controls.Add(Me.ModeRadioOne)
        Me.DetailPageTwo.Controls.Add(Me.LandscapeRadio)
        Me.DetailPageTwo.Controls.Add(Me.MarginLabel)
        Me.DetailPageTwo.Controls.Add(Me.ColorCombo)
        Me.DetailPageTwo.Controls.Add(Me.ErrorLabel)
        Me.DetailPageTwo.Location = New System.Drawing.Point(4, 22)
        Me.DetailPageTwo.Name = "tabCategory"
        Me.DetailPageTwo.Size = New System.Drawing.Size(404, 259)
        Me.DetailPageTwo.TabIndex = 2
        Me.DetailPageTwo.Text = "Category"
        Me.DetailPageTwo.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Location = New System.Drawing.Point(8, 227)
        Me.HelpButton.Name = "createCatBtn"
        Me.HelpButton.Size = New System.Drawing.Size(72, 24)
        Me.HelpButton.TabIndex = 16
        Me.HelpButton.Text = "Preview"
        '
        'DuplexLabel
        '
        Me.DuplexLabel.Location = New System.Drawing.Point(7, 52)
        Me.DuplexLabel.Name = "label11"
        Me.DuplexLabel.Size = New System.Drawing.Size(102, 13)
        Me.DuplexLabel.TabIndex = 2
        Me.DuplexLabel.Text = "Category Color:"
        Me.DuplexLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PrinterComboBox
        '
        Me.PrinterComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrinterComboBox.FormattingEnabled = True
        Me.PrinterComboBox.Location = New System.Drawing.Point(115, 16)
        Me.PrinterComboBox.Name = "categoryColorBox"
        Me.PrinterComboBox.Size = New System.Drawing.Size(268, 21)
        Me.PrinterComboBox.Sorted = True
        Me.PrinterComboBox.TabIndex = 1
        '
        'RemoveButton
        '
        Me.RemoveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemoveButton.Location = New System.Drawing.Point(244, 227)
        Me.RemoveButton.Name = "addCatBtn"
        Me.RemoveButton.Size = New System.Drawing.Size(72, 24)
        Me.RemoveButton.TabIndex = 17
        Me.RemoveButton.Text = "Add"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(322, 227)
        Me.CloseButton.Name = "cancelCatBtn"
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 18
        Me.CloseButton.Text = "Cancel"
        '
        'CopiesLabel
        '
        Me.CopiesLabel.Location = New System.Drawing.Point(194, 147)
        Me.CopiesLabel.Name = "label13"
        Me.CopiesLabel.Size = New System.Drawing.Size(68, 13)
        Me.CopiesLabel.TabIndex = 14
        Me.CopiesLabel.Text = "Saturdays:"
        Me.CopiesLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FirstInputBox
        '
        Me.FirstInputBox.Location = New System.Drawing.Point(264, 144)
        Me.FirstInputBox.Name = "filterCategoryTextbox"
        Me.FirstInputBox.Size = New System.Drawing.Size(34, 20)
        Me.FirstInputBox.TabIndex = 15
        Me.FirstInputBox.Text = "75"
        '
        'SecondInputBox
        '
        Me.SecondInputBox.Location = New System.Drawing.Point(151, 144)
        Me.SecondInputBox.Name = "checkBox18"
        Me.SecondInputBox.Size = New System.Drawing.Size(34, 20)
        Me.SecondInputBox.TabIndex = 13
        Me.SecondInputBox.Text = "75"
        '
        'NotesBox
        '
        Me.NotesBox.Location = New System.Drawing.Point(264, 118)
        Me.NotesBox.Name = "UTC"
        Me.NotesBox.Size = New System.Drawing.Size(34, 20)
        Me.NotesBox.TabIndex = 11
        Me.NotesBox.Text = "75"
        '
        'FourthInputBox
        '
        Me.FourthInputBox.Location = New System.Drawing.Point(151, 117)
        Me.FourthInputBox.Name = "checkBox16"
        Me.FourthInputBox.Size = New System.Drawing.Size(34, 20)
        Me.FourthInputBox.TabIndex = 9
        Me.FourthInputBox.Text = "75"
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Location = New System.Drawing.Point(103, 147)
        Me.CaptionLabel.Name = "checkBox17"
        Me.CaptionLabel.Size = New System.Drawing.Size(46, 13)
        Me.CaptionLabel.TabIndex = 12
        Me.CaptionLabel.Text = "Default:"
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OrientationLabel
        '
        Me.OrientationLabel.Location = New System.Drawing.Point(191, 121)
        Me.OrientationLabel.Name = "label14"
        Me.OrientationLabel.Size = New System.Drawing.Size(71, 13)
        Me.OrientationLabel.TabIndex = 10
        Me.OrientationLabel.Text = "UTC Offset:"
        Me.OrientationLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FooterLabel
        '
        Me.FooterLabel.Location = New System.Drawing.Point(107, 121)
        Me.FooterLabel.Name = "listBox2"
        Me.FooterLabel.Size = New System.Drawing.Size(42, 13)
        Me.FooterLabel.TabIndex = 8
        Me.FooterLabel.Text = "Time Zone:"
        Me.FooterLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(4, 120)
        Me.NoteLabel.Name = "label9"
        Me.NoteLabel.Size = New System.Drawing.Size(105, 13)
        Me.NoteLabel.TabIndex = 7
        Me.NoteLabel.Text = "Business Hours: "
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ModeRadioOne
        '
        Me.ModeRadioOne.Location = New System.Drawing.Point(228, 85)
        Me.ModeRadioOne.Name = "ModeRadioOne"
        Me.ModeRadioOne.Size = New System.Drawing.Size(155, 17)
        Me.ModeRadioOne.TabIndex = 6
        Me.ModeRadioOne.Text = ""
        Me.ModeRadioOne.UseVisualStyleBackColor = True
        '
        'LandscapeRadio
        '
        Me.LandscapeRadio.Checked = True
        Me.LandscapeRadio.Location = New System.Drawing.Point(117, 85)
        Me.LandscapeRadio.Name = "LandscapeRadio"
        Me.LandscapeRadio.Size = New System.Drawing.Size(105, 17)
        Me.LandscapeRadio.TabIndex = 5
        Me.LandscapeRadio.TabStop = True
        Me.LandscapeRadio.Text = ""
        Me.LandscapeRadio.UseVisualStyleBackColor = True
        '
        'MarginLabel
        '
        Me.MarginLabel.Location = New System.Drawing.Point(7, 85)
        Me.MarginLabel.Name = "MarginLabel"
        Me.MarginLabel.Size = New System.Drawing.Size(102, 13)
        Me.MarginLabel.TabIndex = 4
        Me.MarginLabel.Text = ""
        Me.MarginLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ColorCombo
        '
        Me.ColorCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ColorCombo.FormattingEnabled = True
        Me.ColorCombo.Location = New System.Drawing.Point(115, 49)
        Me.ColorCombo.Name = "ColorCombo"
        Me.ColorCombo.Size = New System.Drawing.Size(268, 21)
        Me.ColorCombo.Sorted = True
        Me.ColorCombo.TabIndex = 3
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Location = New System.Drawing.Point(10, 19)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(99, 13)
        Me.ErrorLabel.TabIndex = 0
        Me.ErrorLabel.Text = ""
        Me.ErrorLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'EventTab
        '
        Me.EventTab.Controls.Add(Me.DuplexCheckBox)
        Me.EventTab.Controls.Add(Me.FilterImageButton)
        Me.EventTab.Controls.Add(Me.NupCheckBox)
        Me.EventTab.Controls.Add(Me.PaperSizeComboBox)
        Me.EventTab.Controls.Add(Me.MediaLabel)
        Me.EventTab.Controls.Add(Me.DaysLabel)
        Me.EventTab.Controls.Add(Me.CountBox)
        Me.EventTab.Controls.Add(Me.DatePickerEnd)
        Me.EventTab.Controls.Add(Me.DatePickerStart)
        Me.EventTab.Controls.Add(Me.AddButton)
        Me.EventTab.Controls.Add(Me.ArchiveCheck)
        Me.EventTab.Controls.Add(Me.RightPictureBox)
        Me.EventTab.Controls.Add(Me.IconPictureBox)
        Me.EventTab.Controls.Add(Me.PageWidthTextBox)
        Me.EventTab.Controls.Add(Me.HighQualityCheckBox)
        Me.EventTab.Controls.Add(Me.ActiveCheckBox)
        Me.EventTab.Controls.Add(Me.ColorLabel)
        Me.EventTab.Controls.Add(Me.GrayscaleCheckBox)
        Me.EventTab.Location = New System.Drawing.Point(4, 22)
        Me.EventTab.Name = "tabPage3"
        Me.EventTab.Padding = New System.Windows.Forms.Padding(3)
        Me.EventTab.Size = New System.Drawing.Size(404, 259)
        Me.EventTab.TabIndex = 1
        Me.EventTab.Text = "Sharing"
        Me.EventTab.UseVisualStyleBackColor = True
        '
        'DuplexCheckBox
        '
        Me.DuplexCheckBox.Checked = True
        Me.DuplexCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DuplexCheckBox.Location = New System.Drawing.Point(114, 80)
        Me.DuplexCheckBox.Name = "checkBox19"
        Me.DuplexCheckBox.Size = New System.Drawing.Size(250, 17)
        Me.DuplexCheckBox.TabIndex = 7
        Me.DuplexCheckBox.Text = "Include logistics"
        Me.DuplexCheckBox.UseVisualStyleBackColor = True
        '
        'FilterImageButton
        '
        Me.FilterImageButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterImageButton.ImageIndex = 0
        Me.FilterImageButton.Location = New System.Drawing.Point(369, 99)
        Me.FilterImageButton.Name = "button7"
        Me.FilterImageButton.Size = New System.Drawing.Size(25, 22)
        Me.FilterImageButton.TabIndex = 9
        Me.FilterImageButton.Text = "..."
        '
        'NupCheckBox
        '
        Me.NupCheckBox.Location = New System.Drawing.Point(114, 103)
        Me.NupCheckBox.Name = "checkBox20"
        Me.NupCheckBox.Size = New System.Drawing.Size(250, 17)
        Me.NupCheckBox.TabIndex = 8
        Me.NupCheckBox.Text = "Include the time zone with UTC offset"
        Me.NupCheckBox.UseVisualStyleBackColor = True
        '
        'PaperSizeComboBox
        '
        Me.PaperSizeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PaperSizeComboBox.FormattingEnabled = True
        Me.PaperSizeComboBox.Items.AddRange(New Object() {"High Return", "Normal Return", "No Ticket", "Do Not Have"})
        Me.PaperSizeComboBox.Location = New System.Drawing.Point(114, 48)
        Me.PaperSizeComboBox.Name = "comboBox5"
        Me.PaperSizeComboBox.Size = New System.Drawing.Size(110, 21)
        Me.PaperSizeComboBox.TabIndex = 4
        '
        'MediaLabel
        '
        Me.MediaLabel.Location = New System.Drawing.Point(15, 51)
        Me.MediaLabel.Name = "label24"
        Me.MediaLabel.Size = New System.Drawing.Size(93, 13)
        Me.MediaLabel.TabIndex = 3
        Me.MediaLabel.Text = "Logistics Confirmation:"
        Me.MediaLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DaysLabel
        '
        Me.DaysLabel.Location = New System.Drawing.Point(12, 19)
        Me.DaysLabel.Name = "label29"
        Me.DaysLabel.Size = New System.Drawing.Size(96, 13)
        Me.DaysLabel.TabIndex = 0
        Me.DaysLabel.Text = "The following dates:"
        Me.DaysLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CountBox
        '
        Me.CountBox.Enabled = False
        Me.CountBox.Location = New System.Drawing.Point(237, 48)
        Me.CountBox.Name = "textBox17"
        Me.CountBox.Size = New System.Drawing.Size(34, 20)
        Me.CountBox.TabIndex = 5
        Me.CountBox.Text = "75"
        '
        'DatePickerEnd
        '
        Me.DatePickerEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatePickerEnd.Location = New System.Drawing.Point(237, 16)
        Me.DatePickerEnd.Name = "dateTimePicker5"
        Me.DatePickerEnd.Size = New System.Drawing.Size(110, 20)
        Me.DatePickerEnd.TabIndex = 2
        '
        'DatePickerStart
        '
        Me.DatePickerStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatePickerStart.Location = New System.Drawing.Point(114, 16)
        Me.DatePickerStart.Name = "dateTimePicker6"
        Me.DatePickerStart.Size = New System.Drawing.Size(110, 20)
        Me.DatePickerStart.TabIndex = 1
        '
        'AddButton
        '
        Me.AddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddButton.Location = New System.Drawing.Point(322, 227)
        Me.AddButton.Name = "createDEBtn"
        Me.AddButton.Size = New System.Drawing.Size(72, 24)
        Me.AddButton.TabIndex = 16
        Me.AddButton.Text = "Export"
        '
        'ArchiveCheck
        '
        Me.ArchiveCheck.Location = New System.Drawing.Point(114, 172)
        Me.ArchiveCheck.Name = "checkBox21"
        Me.ArchiveCheck.Size = New System.Drawing.Size(152, 17)
        Me.ArchiveCheck.TabIndex = 12
        Me.ArchiveCheck.Text = "Add default time zone offset"
        Me.ArchiveCheck.UseVisualStyleBackColor = True
        '
        'RightPictureBox
        '
        Me.RightPictureBox.Enabled = False
        Me.RightPictureBox.Image = My.Resources.Resources.BitmapFirst
        Me.RightPictureBox.Location = New System.Drawing.Point(358, 188)
        Me.RightPictureBox.Name = "pictureBox3"
        Me.RightPictureBox.Size = New System.Drawing.Size(10, 10)
        Me.RightPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.RightPictureBox.TabIndex = 13
        Me.RightPictureBox.TabStop = False
        Me.RightPictureBox.Visible = False
        Me.RightPictureBox.WaitOnLoad = True
        '
        'IconPictureBox
        '
        Me.IconPictureBox.Enabled = False
        Me.IconPictureBox.Image = My.Resources.Resources.BitmapFirst
        Me.IconPictureBox.Location = New System.Drawing.Point(357, 165)
        Me.IconPictureBox.Name = "pictureBox4"
        Me.IconPictureBox.Size = New System.Drawing.Size(10, 10)
        Me.IconPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.IconPictureBox.TabIndex = 12
        Me.IconPictureBox.TabStop = False
        Me.IconPictureBox.Visible = False
        Me.IconPictureBox.WaitOnLoad = True
        '
        'PageWidthTextBox
        '
        Me.PageWidthTextBox.Location = New System.Drawing.Point(275, 170)
        Me.PageWidthTextBox.Name = "textBox18"
        Me.PageWidthTextBox.Size = New System.Drawing.Size(34, 20)
        Me.PageWidthTextBox.TabIndex = 13
        Me.PageWidthTextBox.Text = "75"
        '
        'HighQualityCheckBox
        '
        Me.HighQualityCheckBox.Location = New System.Drawing.Point(114, 195)
        Me.HighQualityCheckBox.Name = "checkBox22"
        Me.HighQualityCheckBox.Size = New System.Drawing.Size(194, 17)
        Me.HighQualityCheckBox.TabIndex = 14
        Me.HighQualityCheckBox.Text = "Include only this filter category:"
        Me.HighQualityCheckBox.UseVisualStyleBackColor = True
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.Location = New System.Drawing.Point(114, 126)
        Me.ActiveCheckBox.Name = "checkBox23"
        Me.ActiveCheckBox.Size = New System.Drawing.Size(237, 17)
        Me.ActiveCheckBox.TabIndex = 10
        Me.ActiveCheckBox.Text = "Include additional categories:"
        Me.ActiveCheckBox.UseVisualStyleBackColor = True
        '
        'ColorLabel
        '
        Me.ColorLabel.Location = New System.Drawing.Point(8, 81)
        Me.ColorLabel.Name = "label30"
        Me.ColorLabel.Size = New System.Drawing.Size(100, 13)
        Me.ColorLabel.TabIndex = 6
        Me.ColorLabel.Text = "Optional:"
        Me.ColorLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GrayscaleCheckBox
        '
        Me.GrayscaleCheckBox.Location = New System.Drawing.Point(114, 149)
        Me.GrayscaleCheckBox.Name = "checkBox24"
        Me.GrayscaleCheckBox.Size = New System.Drawing.Size(210, 17)
        Me.GrayscaleCheckBox.TabIndex = 11
        Me.GrayscaleCheckBox.Text = "Include previous published events"
        Me.GrayscaleCheckBox.UseVisualStyleBackColor = True
        '
        'PrintTab
        '
        Me.PrintTab.Location = New System.Drawing.Point(4, 22)
        Me.PrintTab.Name = "portionList"
        Me.PrintTab.Padding = New System.Windows.Forms.Padding(3)
        Me.PrintTab.Size = New System.Drawing.Size(404, 259)
        Me.PrintTab.TabIndex = 0
        Me.PrintTab.Text = "Sharing"
        Me.PrintTab.UseVisualStyleBackColor = True
        '
        'DetailTabs2
        '
        Me.DetailTabs2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailTabs2.Controls.Add(Me.PrintTab)
        Me.DetailTabs2.Controls.Add(Me.EventTab)
        Me.DetailTabs2.Controls.Add(Me.DetailPageTwo)
        Me.DetailTabs2.Location = New System.Drawing.Point(12, 12)
        Me.DetailTabs2.Multiline = True
        Me.DetailTabs2.Name = "portionControl"
        Me.DetailTabs2.SelectedIndex = 0
        Me.DetailTabs2.Size = New System.Drawing.Size(412, 285)
        Me.DetailTabs2.TabIndex = 0
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog2"
        '
        'ExportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(436, 306)
        Me.Controls.Add(Me.DetailTabs)
        Me.Controls.Add(Me.DetailTabs2)
        Me.Controls.Add(Me.MainTabs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "exportITINERARY"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Tool"
        Me.MainTabs.ResumeLayout(False)
        Me.AdvancedTab.ResumeLayout(False)
        Me.AdvancedTab.PerformLayout()
        Me.DetailTabs.ResumeLayout(False)
        Me.DetailPageOne.ResumeLayout(False)
        CType(Me.PreviewPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IconPictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreviewPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailPageTwo.ResumeLayout(False)
        Me.DetailPageTwo.PerformLayout()
        Me.EventTab.ResumeLayout(False)
        Me.EventTab.PerformLayout()
        CType(Me.RightPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailTabs2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
