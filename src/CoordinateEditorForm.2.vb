' Builds an editing dialog with three tab pages, labelled Recurrence, Exceptions and Categories,
' plus a Cancel button and a version label below them. InitializeComponent creates every control,
' suspends layout on each container, sets each control's position, anchors and text, nests
' controls into group boxes and tabs, then resumes layout so the form arranges itself once. The
' control fields are assigned only inside InitializeComponent, so they stay Nothing until it has
' run.
Partial Public Class CoordinateEditorForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CoordinateEditorForm))
        Me.ItemSelector = New System.Windows.Forms.ComboBox
        Me.SearchButton = New System.Windows.Forms.Button
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.CancelButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.ResultsTab = New System.Windows.Forms.TabPage
        Me.CloseButton = New System.Windows.Forms.Button
        Me.ResetButton = New System.Windows.Forms.Button
        Me.PreviewGroup = New System.Windows.Forms.GroupBox
        Me.PreviewLabel = New System.Windows.Forms.Label
        Me.PreviewBrowser = New System.Windows.Forms.WebBrowser
        Me.ResultsGroup = New System.Windows.Forms.GroupBox
        Me.HelpButton = New System.Windows.Forms.Button
        Me.UserLabel = New System.Windows.Forms.Label
        Me.UserTextBox = New System.Windows.Forms.TextBox
        Me.SortComboBox = New System.Windows.Forms.ComboBox
        Me.TotalLabel = New System.Windows.Forms.Label
        Me.LimitTextBox = New System.Windows.Forms.TextBox
        Me.HintLabel = New System.Windows.Forms.Label
        Me.FilterGroup = New System.Windows.Forms.GroupBox
        Me.CountLabel = New System.Windows.Forms.Label
        Me.TypeComboBox = New System.Windows.Forms.ComboBox
        Me.PhoneTextBox = New System.Windows.Forms.TextBox
        Me.NameLabel = New System.Windows.Forms.Label
        Me.EmailTextBox = New System.Windows.Forms.TextBox
        Me.DateLabel = New System.Windows.Forms.Label
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.FilterLabel = New System.Windows.Forms.Label
        Me.DetailsTab = New System.Windows.Forms.TabPage
        Me.DetailsGroup = New System.Windows.Forms.GroupBox
        Me.DetailsLabel = New System.Windows.Forms.Label
        Me.ExportButton = New System.Windows.Forms.Button
        Me.PathTextBox = New System.Windows.Forms.TextBox
        Me.SummaryTab = New System.Windows.Forms.TabPage
        Me.ModeGroup = New System.Windows.Forms.GroupBox
        Me.RefreshButton = New System.Windows.Forms.Button
        Me.ArchivedCheckBox = New System.Windows.Forms.CheckBox
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox
        Me.ExactMatchRadio = New System.Windows.Forms.RadioButton
        Me.PrefixMatchRadio = New System.Windows.Forms.RadioButton
        Me.RegexMatchRadio = New System.Windows.Forms.RadioButton
        Me.ModeLabel = New System.Windows.Forms.Label
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.ErrorLabel = New System.Windows.Forms.Label
        Me.NotesTextBox = New System.Windows.Forms.TextBox
        Me.ContactGroup = New System.Windows.Forms.GroupBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.ResultTextBox = New System.Windows.Forms.TextBox
        Me.AddressTextBox = New System.Windows.Forms.TextBox
        Me.ActionButton = New System.Windows.Forms.Button
        Me.FooterLabel = New System.Windows.Forms.Label
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainTabs.SuspendLayout()
        Me.ResultsTab.SuspendLayout()
        Me.PreviewGroup.SuspendLayout()
        Me.ResultsGroup.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        Me.DetailsTab.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        Me.SummaryTab.SuspendLayout()
        Me.ModeGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.ContactGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'ItemSelector
        '
        Me.ItemSelector.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ItemSelector.FormattingEnabled = True
        Me.ItemSelector.Location = New System.Drawing.Point(87, 17)
        Me.ItemSelector.Name = "cb_CurrentException"
        Me.ItemSelector.Size = New System.Drawing.Size(195, 21)
        Me.ItemSelector.TabIndex = 7
        '
        'SearchButton
        '
        Me.SearchButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SearchButton.Location = New System.Drawing.Point(621, 225)
        Me.SearchButton.Name = "bn_NewException"
        Me.SearchButton.Size = New System.Drawing.Size(72, 24)
        Me.SearchButton.TabIndex = 8
        Me.SearchButton.Text = "New"
        Me.SearchButton.UseVisualStyleBackColor = True
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(33, 20)
        Me.StatusLabel.Name = "l_Exception"
        Me.StatusLabel.Size = New System.Drawing.Size(48, 18)
        Me.StatusLabel.TabIndex = 9
        Me.StatusLabel.Text = "Name:"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(621, 17)
        Me.CancelButton.Name = "bn_RemoveException"
        Me.CancelButton.Size = New System.Drawing.Size(72, 24)
        Me.CancelButton.TabIndex = 11
        Me.CancelButton.Text = "Remove"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Location = New System.Drawing.Point(621, 46)
        Me.SaveButton.Name = "bn_ViewException"
        Me.SaveButton.Size = New System.Drawing.Size(72, 24)
        Me.SaveButton.TabIndex = 12
        Me.SaveButton.Text = "View"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LogoPictureBox.BackColor = System.Drawing.SystemColors.Control
        Me.LogoPictureBox.Location = New System.Drawing.Point(8, 316)
        Me.LogoPictureBox.Name = "PictureBox1"
        Me.LogoPictureBox.Size = New System.Drawing.Size(127, 33)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoPictureBox.TabIndex = 13
        Me.LogoPictureBox.TabStop = False
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.ResultsTab)
        Me.MainTabs.Controls.Add(Me.DetailsTab)
        Me.MainTabs.Controls.Add(Me.SummaryTab)
        Me.MainTabs.Location = New System.Drawing.Point(8, 9)
        Me.MainTabs.Name = "TabControl1"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(728, 299)
        Me.MainTabs.TabIndex = 14
        '
        'ResultsTab
        '
        Me.ResultsTab.Controls.Add(Me.CloseButton)
        Me.ResultsTab.Controls.Add(Me.ResetButton)
        Me.ResultsTab.Controls.Add(Me.PreviewGroup)
        Me.ResultsTab.Controls.Add(Me.ResultsGroup)
        Me.ResultsTab.Controls.Add(Me.FilterGroup)
        Me.ResultsTab.Location = New System.Drawing.Point(4, 22)
        Me.ResultsTab.Name = "TabPage2"
        Me.ResultsTab.Size = New System.Drawing.Size(720, 273)
        Me.ResultsTab.TabIndex = 3
        Me.ResultsTab.Text = "Recurrence"
        Me.ResultsTab.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Enabled = False
        Me.CloseButton.Location = New System.Drawing.Point(402, 239)
        Me.CloseButton.Name = "bn_MoveHere"
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 9
        Me.CloseButton.Text = "Move Here"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        Me.ResetButton.Enabled = False
        Me.ResetButton.Location = New System.Drawing.Point(8, 239)
        Me.ResetButton.Name = "bn_MoveThere"
        Me.ResetButton.Size = New System.Drawing.Size(72, 24)
        Me.ResetButton.TabIndex = 41
        Me.ResetButton.Text = "Move There"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'PreviewGroup
        '
        Me.PreviewGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewGroup.Controls.Add(Me.PreviewLabel)
        Me.PreviewGroup.Controls.Add(Me.PreviewBrowser)
        Me.PreviewGroup.Location = New System.Drawing.Point(483, 5)
        Me.PreviewGroup.Name = "gb_Recurrence"
        Me.PreviewGroup.Size = New System.Drawing.Size(227, 258)
        Me.PreviewGroup.TabIndex = 27
        Me.PreviewGroup.TabStop = False
        Me.PreviewGroup.Text = "Preview"
        '
        'PreviewLabel
        '
        Me.PreviewLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.PreviewLabel.Location = New System.Drawing.Point(6, 237)
        Me.PreviewLabel.Name = "l_RecurPreview"
        Me.PreviewLabel.Size = New System.Drawing.Size(201, 16)
        Me.PreviewLabel.TabIndex = 40
        Me.PreviewLabel.Text = "**Preview may not indicate exceptions"
        '
        'PreviewBrowser
        '
        Me.PreviewBrowser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewBrowser.Location = New System.Drawing.Point(4, 15)
        Me.PreviewBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.PreviewBrowser.Name = "wb_Recurrence"
        Me.PreviewBrowser.ScrollBarsEnabled = False
        Me.PreviewBrowser.Size = New System.Drawing.Size(219, 216)
        Me.PreviewBrowser.TabIndex = 26
        '
        'ResultsGroup
        '
        Me.ResultsGroup.Controls.Add(Me.HelpButton)
        Me.ResultsGroup.Controls.Add(Me.UserLabel)
        Me.ResultsGroup.Controls.Add(Me.UserTextBox)
        Me.ResultsGroup.Controls.Add(Me.SortComboBox)
        Me.ResultsGroup.Controls.Add(Me.TotalLabel)
        Me.ResultsGroup.Controls.Add(Me.LimitTextBox)
        Me.ResultsGroup.Controls.Add(Me.HintLabel)
        Me.ResultsGroup.Location = New System.Drawing.Point(8, 5)
        Me.ResultsGroup.Name = "gb_Advanced"
        Me.ResultsGroup.Size = New System.Drawing.Size(466, 79)
        Me.ResultsGroup.TabIndex = 25
        Me.ResultsGroup.TabStop = False
        Me.ResultsGroup.Text = "Reccur_Advanced"
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Location = New System.Drawing.Point(435, 47)
        Me.HelpButton.Name = "bn_RecurClear"
        Me.HelpButton.Size = New System.Drawing.Size(22, 22)
        Me.HelpButton.TabIndex = 16
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'UserLabel
        '
        Me.UserLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UserLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.UserLabel.Location = New System.Drawing.Point(6, 51)
        Me.UserLabel.Name = "l_RecurType"
        Me.UserLabel.Size = New System.Drawing.Size(75, 16)
        Me.UserLabel.TabIndex = 42
        Me.UserLabel.Text = "Text Value:"
        Me.UserLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserTextBox
        '
        Me.UserTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.UserTextBox.ForeColor = System.Drawing.Color.Gray
        Me.UserTextBox.Location = New System.Drawing.Point(87, 48)
        Me.UserTextBox.Name = "tx_Selected"
        Me.UserTextBox.ReadOnly = True
        Me.UserTextBox.Size = New System.Drawing.Size(342, 20)
        Me.UserTextBox.TabIndex = 42
        '
        'SortComboBox
        '
        Me.SortComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SortComboBox.AutoCompleteCustomSource.AddRange(New String() {"Sun", "Mon", "Tue", "Wed", "Thu"})
        Me.SortComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SortComboBox.FormattingEnabled = True
        Me.SortComboBox.Location = New System.Drawing.Point(87, 17)
        Me.SortComboBox.Name = "cb_RecurType"
        Me.SortComboBox.Size = New System.Drawing.Size(168, 21)
        Me.SortComboBox.TabIndex = 26
        '
        'TotalLabel
        '
        Me.TotalLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.TotalLabel.Location = New System.Drawing.Point(4, 20)
        Me.TotalLabel.Name = "l_RecurText"
        Me.TotalLabel.Size = New System.Drawing.Size(77, 16)
        Me.TotalLabel.TabIndex = 39
        Me.TotalLabel.Text = "Name:"
        Me.TotalLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LimitTextBox
        '
        Me.LimitTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LimitTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.LimitTextBox.ForeColor = System.Drawing.Color.Gray
        Me.LimitTextBox.Location = New System.Drawing.Point(337, 17)
        Me.LimitTextBox.Name = "tx_BlankValue"
        Me.LimitTextBox.ReadOnly = True
        Me.LimitTextBox.Size = New System.Drawing.Size(120, 20)
        Me.LimitTextBox.TabIndex = 39
        '
        'HintLabel
        '
        Me.HintLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HintLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.HintLabel.Location = New System.Drawing.Point(261, 20)
        Me.HintLabel.Name = "l_Range"
        Me.HintLabel.Size = New System.Drawing.Size(70, 16)
        Me.HintLabel.TabIndex = 40
        Me.HintLabel.Text = "Blank Value:"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilterGroup
        '
        Me.FilterGroup.Controls.Add(Me.CountLabel)
        Me.FilterGroup.Controls.Add(Me.TypeComboBox)
        Me.FilterGroup.Controls.Add(Me.PhoneTextBox)
        Me.FilterGroup.Controls.Add(Me.NameLabel)
        Me.FilterGroup.Controls.Add(Me.EmailTextBox)
        Me.FilterGroup.Controls.Add(Me.DateLabel)
        Me.FilterGroup.Controls.Add(Me.NameTextBox)
        Me.FilterGroup.Controls.Add(Me.FilterLabel)
        Me.FilterGroup.Location = New System.Drawing.Point(8, 90)
        Me.FilterGroup.Name = "gb_Reccur_Units"
        Me.FilterGroup.Size = New System.Drawing.Size(466, 139)
        Me.FilterGroup.TabIndex = 24
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = ""
        '
        'CountLabel
        '
        Me.CountLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CountLabel.Location = New System.Drawing.Point(6, 22)
        Me.CountLabel.Name = "l_RecurFreq"
        Me.CountLabel.Size = New System.Drawing.Size(77, 16)
        Me.CountLabel.TabIndex = 38
        Me.CountLabel.Text = ""
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TypeComboBox
        '
        Me.TypeComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TypeComboBox.AutoCompleteCustomSource.AddRange(New String() {"Sun", "Mon", "Tue", "Wed", "Thu"})
        Me.TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeComboBox.FormattingEnabled = True
        Me.TypeComboBox.Location = New System.Drawing.Point(87, 19)
        Me.TypeComboBox.Name = "cb_RecurFreq"
        Me.TypeComboBox.Size = New System.Drawing.Size(168, 21)
        Me.TypeComboBox.TabIndex = 25
        '
        'PhoneTextBox
        '
        Me.PhoneTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PhoneTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.PhoneTextBox.ForeColor = System.Drawing.Color.Gray
        Me.PhoneTextBox.Location = New System.Drawing.Point(87, 50)
        Me.PhoneTextBox.Multiline = True
        Me.PhoneTextBox.Name = "tx_BlankSubValue"
        Me.PhoneTextBox.ReadOnly = True
        Me.PhoneTextBox.Size = New System.Drawing.Size(370, 48)
        Me.PhoneTextBox.TabIndex = 37
        '
        'NameLabel
        '
        Me.NameLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.NameLabel.Location = New System.Drawing.Point(256, 111)
        Me.NameLabel.Name = "l_RecurValue"
        Me.NameLabel.Size = New System.Drawing.Size(75, 16)
        Me.NameLabel.TabIndex = 34
        Me.NameLabel.Text = "Blank Value:"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'EmailTextBox
        '
        Me.EmailTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmailTextBox.Location = New System.Drawing.Point(337, 108)
        Me.EmailTextBox.Name = "EmailTextBox"
        Me.EmailTextBox.Size = New System.Drawing.Size(120, 20)
        Me.EmailTextBox.TabIndex = 33
        '
        'DateLabel
        '
        Me.DateLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.DateLabel.Location = New System.Drawing.Point(4, 111)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Size = New System.Drawing.Size(77, 16)
        Me.DateLabel.TabIndex = 32
        Me.DateLabel.Text = ""
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NameTextBox
        '
        Me.NameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameTextBox.Location = New System.Drawing.Point(87, 108)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(168, 20)
        Me.NameTextBox.TabIndex = 31
        '
        'FilterLabel
        '
        Me.FilterLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.FilterLabel.Location = New System.Drawing.Point(4, 53)
        Me.FilterLabel.Name = "FilterLabel"
        Me.FilterLabel.Size = New System.Drawing.Size(77, 16)
        Me.FilterLabel.TabIndex = 24
        Me.FilterLabel.Text = "Note:"
        Me.FilterLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DetailsTab
        '
        Me.DetailsTab.Controls.Add(Me.DetailsGroup)
        Me.DetailsTab.Location = New System.Drawing.Point(4, 22)
        Me.DetailsTab.Name = "tabExceptions"
        Me.DetailsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailsTab.Size = New System.Drawing.Size(720, 273)
        Me.DetailsTab.TabIndex = 0
        Me.DetailsTab.Text = "Exceptions"
        Me.DetailsTab.UseVisualStyleBackColor = True
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsGroup.Controls.Add(Me.DetailsLabel)
        Me.DetailsGroup.Controls.Add(Me.ItemSelector)
        Me.DetailsGroup.Controls.Add(Me.ExportButton)
        Me.DetailsGroup.Controls.Add(Me.StatusLabel)
        Me.DetailsGroup.Controls.Add(Me.SearchButton)
        Me.DetailsGroup.Controls.Add(Me.PathTextBox)
        Me.DetailsGroup.Location = New System.Drawing.Point(8, 5)
        Me.DetailsGroup.Name = "gb_Exceptions"
        Me.DetailsGroup.Size = New System.Drawing.Size(702, 258)
        Me.DetailsGroup.TabIndex = 17
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = "Exceptions"
        '
        'DetailsLabel
        '
        Me.DetailsLabel.Location = New System.Drawing.Point(6, 51)
        Me.DetailsLabel.Name = "l_ExceptionTips"
        Me.DetailsLabel.Size = New System.Drawing.Size(75, 18)
        Me.DetailsLabel.TabIndex = 17
        Me.DetailsLabel.Text = "Notes:"
        Me.DetailsLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ExportButton.Location = New System.Drawing.Point(87, 225)
        Me.ExportButton.Name = "bn_Cancel"
        Me.ExportButton.Size = New System.Drawing.Size(72, 24)
        Me.ExportButton.TabIndex = 16
        Me.ExportButton.Text = "Remove"
        '
        'PathTextBox
        '
        Me.PathTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PathTextBox.Location = New System.Drawing.Point(87, 48)
        Me.PathTextBox.Multiline = True
        Me.PathTextBox.Name = "tx_Exception"
        Me.PathTextBox.Size = New System.Drawing.Size(606, 167)
        Me.PathTextBox.TabIndex = 10
        '
        'SummaryTab
        '
        Me.SummaryTab.Controls.Add(Me.ModeGroup)
        Me.SummaryTab.Controls.Add(Me.OptionsGroup)
        Me.SummaryTab.Controls.Add(Me.ContactGroup)
        Me.SummaryTab.Location = New System.Drawing.Point(4, 22)
        Me.SummaryTab.Name = "TabPage3"
        Me.SummaryTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SummaryTab.Size = New System.Drawing.Size(720, 273)
        Me.SummaryTab.TabIndex = 1
        Me.SummaryTab.Text = "Categories"
        Me.SummaryTab.UseVisualStyleBackColor = True
        '
        'ModeGroup
        '
        Me.ModeGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ModeGroup.Controls.Add(Me.RefreshButton)
        Me.ModeGroup.Controls.Add(Me.ArchivedCheckBox)
        Me.ModeGroup.Controls.Add(Me.ActiveCheckBox)
        Me.ModeGroup.Controls.Add(Me.ExactMatchRadio)
        Me.ModeGroup.Controls.Add(Me.PrefixMatchRadio)
        Me.ModeGroup.Controls.Add(Me.RegexMatchRadio)
        Me.ModeGroup.Controls.Add(Me.ModeLabel)
        Me.ModeGroup.Location = New System.Drawing.Point(8, 146)
        Me.ModeGroup.Name = "gb_Category"
        Me.ModeGroup.Size = New System.Drawing.Size(702, 117)
        Me.ModeGroup.TabIndex = 15
        Me.ModeGroup.TabStop = False
        Me.ModeGroup.Text = "Categoy / Note"
        '
        'RefreshButton
        '
        Me.RefreshButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RefreshButton.Location = New System.Drawing.Point(608, 87)
        Me.RefreshButton.Name = "bn_OpenFolderBrowse"
        Me.RefreshButton.Size = New System.Drawing.Size(88, 24)
        Me.RefreshButton.TabIndex = 32
        Me.RefreshButton.Text = "Ope&n Folder"
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'ArchivedCheckBox
        '
        Me.ArchivedCheckBox.AutoSize = True
        Me.ArchivedCheckBox.Enabled = False
        Me.ArchivedCheckBox.Location = New System.Drawing.Point(87, 94)
        Me.ArchivedCheckBox.Name = "cb_fillcolor"
        Me.ArchivedCheckBox.Size = New System.Drawing.Size(246, 17)
        Me.ArchivedCheckBox.TabIndex = 31
        Me.ArchivedCheckBox.Text = "Fill entire rectangle with contiguious colours"
        Me.ArchivedCheckBox.UseVisualStyleBackColor = True
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.AutoSize = True
        Me.ActiveCheckBox.Location = New System.Drawing.Point(88, 44)
        Me.ActiveCheckBox.Name = "cb_private"
        Me.ActiveCheckBox.Size = New System.Drawing.Size(288, 17)
        Me.ActiveCheckBox.TabIndex = 30
        Me.ActiveCheckBox.Text = "Keep Private on Outlook Sync (Default, Sensitivity: Normal)"
        Me.ActiveCheckBox.UseVisualStyleBackColor = True
        '
        'ExactMatchRadio
        '
        Me.ExactMatchRadio.AutoSize = True
        Me.ExactMatchRadio.Location = New System.Drawing.Point(230, 21)
        Me.ExactMatchRadio.Name = "rb_CategoryNote"
        Me.ExactMatchRadio.Size = New System.Drawing.Size(136, 17)
        Me.ExactMatchRadio.TabIndex = 29
        Me.ExactMatchRadio.Text = "System-Wide Category"
        Me.ExactMatchRadio.UseVisualStyleBackColor = True
        '
        'PrefixMatchRadio
        '
        Me.PrefixMatchRadio.AutoSize = True
        Me.PrefixMatchRadio.Location = New System.Drawing.Point(372, 21)
        Me.PrefixMatchRadio.Name = "rb_PrivateNo"
        Me.PrefixMatchRadio.Size = New System.Drawing.Size(83, 17)
        Me.PrefixMatchRadio.TabIndex = 28
        Me.PrefixMatchRadio.Text = "Work-Related"
        Me.PrefixMatchRadio.UseVisualStyleBackColor = True
        '
        'RegexMatchRadio
        '
        Me.RegexMatchRadio.AutoSize = True
        Me.RegexMatchRadio.Checked = True
        Me.RegexMatchRadio.Location = New System.Drawing.Point(88, 21)
        Me.RegexMatchRadio.Name = "rb_PrivateYes"
        Me.RegexMatchRadio.Size = New System.Drawing.Size(136, 17)
        Me.RegexMatchRadio.TabIndex = 27
        Me.RegexMatchRadio.TabStop = True
        Me.RegexMatchRadio.Text = "Private/Personal Category"
        Me.RegexMatchRadio.UseVisualStyleBackColor = True
        '
        'ModeLabel
        '
        Me.ModeLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModeLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.ModeLabel.Location = New System.Drawing.Point(5, 23)
        Me.ModeLabel.Name = "l_PrivateTips"
        Me.ModeLabel.Size = New System.Drawing.Size(77, 16)
        Me.ModeLabel.TabIndex = 26
        Me.ModeLabel.Text = "Note:"
        Me.ModeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsGroup.Controls.Add(Me.CancelButton)
        Me.OptionsGroup.Controls.Add(Me.ErrorLabel)
        Me.OptionsGroup.Controls.Add(Me.NotesTextBox)
        Me.OptionsGroup.Location = New System.Drawing.Point(8, 90)
        Me.OptionsGroup.Name = "gb_SecurityLevel"
        Me.OptionsGroup.Size = New System.Drawing.Size(702, 50)
        Me.OptionsGroup.TabIndex = 14
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Outlook Link"
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.ErrorLabel.Location = New System.Drawing.Point(4, 22)
        Me.ErrorLabel.Name = "l_SetFolder"
        Me.ErrorLabel.Size = New System.Drawing.Size(77, 16)
        Me.ErrorLabel.TabIndex = 25
        Me.ErrorLabel.Text = "Set Folder:"
        Me.ErrorLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesTextBox.Location = New System.Drawing.Point(87, 19)
        Me.NotesTextBox.Name = "tx_OutlookFolder"
        Me.NotesTextBox.Size = New System.Drawing.Size(527, 20)
        Me.NotesTextBox.TabIndex = 13
        Me.NotesTextBox.Text = "Scheduled_Tasks"
        '
        'ContactGroup
        '
        Me.ContactGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContactGroup.Controls.Add(Me.TitleLabel)
        Me.ContactGroup.Controls.Add(Me.HeaderLabel)
        Me.ContactGroup.Controls.Add(Me.ResultTextBox)
        Me.ContactGroup.Controls.Add(Me.AddressTextBox)
        Me.ContactGroup.Controls.Add(Me.SaveButton)
        Me.ContactGroup.Location = New System.Drawing.Point(8, 5)
        Me.ContactGroup.Name = "gb_SyncOpt"
        Me.ContactGroup.Size = New System.Drawing.Size(702, 79)
        Me.ContactGroup.TabIndex = 13
        Me.ContactGroup.TabStop = False
        Me.ContactGroup.Text = "Details"
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.TitleLabel.Location = New System.Drawing.Point(4, 51)
        Me.TitleLabel.Name = "l_SyncMono"
        Me.TitleLabel.Size = New System.Drawing.Size(77, 16)
        Me.TitleLabel.TabIndex = 26
        Me.TitleLabel.Text = ""
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.HeaderLabel.Location = New System.Drawing.Point(4, 20)
        Me.HeaderLabel.Name = "l_ColourTips"
        Me.HeaderLabel.Size = New System.Drawing.Size(77, 16)
        Me.HeaderLabel.TabIndex = 25
        Me.HeaderLabel.Text = "Note:"
        Me.HeaderLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ResultTextBox
        '
        Me.ResultTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultTextBox.Location = New System.Drawing.Point(87, 48)
        Me.ResultTextBox.Name = "tx_subvalue"
        Me.ResultTextBox.Size = New System.Drawing.Size(527, 20)
        Me.ResultTextBox.TabIndex = 14
        '
        'AddressTextBox
        '
        Me.AddressTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressTextBox.Location = New System.Drawing.Point(87, 17)
        Me.AddressTextBox.Name = "AddressTextBox"
        Me.AddressTextBox.Size = New System.Drawing.Size(604, 20)
        Me.AddressTextBox.TabIndex = 13
        Me.AddressTextBox.Text = ""
        '
        'ActionButton
        '
        Me.ActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ActionButton.Location = New System.Drawing.Point(663, 316)
        Me.ActionButton.Name = "bn_Cancel2"
        Me.ActionButton.Size = New System.Drawing.Size(72, 24)
        Me.ActionButton.TabIndex = 15
        Me.ActionButton.Text = "Cancel"
        '
        'FooterLabel
        '
        Me.FooterLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FooterLabel.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FooterLabel.Location = New System.Drawing.Point(141, 322)
        Me.FooterLabel.Name = "l_Version"
        Me.FooterLabel.Size = New System.Drawing.Size(143, 19)
        Me.FooterLabel.TabIndex = 16
        Me.FooterLabel.Text = "JallaTo v"
        '
        'CoordinateEditorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 349)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.ActionButton)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.Controls.Add(Me.MainTabs)
        Me.MinimumSize = New System.Drawing.Size(716, 383)
        Me.Name = "frmEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Data"
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainTabs.ResumeLayout(False)
        Me.ResultsTab.ResumeLayout(False)
        Me.PreviewGroup.ResumeLayout(False)
        Me.ResultsGroup.ResumeLayout(False)
        Me.ResultsGroup.PerformLayout()
        Me.FilterGroup.ResumeLayout(False)
        Me.FilterGroup.PerformLayout()
        Me.DetailsTab.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        Me.SummaryTab.ResumeLayout(False)
        Me.ModeGroup.ResumeLayout(False)
        Me.ModeGroup.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.ContactGroup.ResumeLayout(False)
        Me.ContactGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ItemSelector As System.Windows.Forms.ComboBox
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Shadows hides the form's own CancelButton property, so Me.CancelButton means this Remove
    ''' button; reaching the dialog's cancel-button setting needs MyBase.CancelButton.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Wrapped in ISupportInitialize BeginInit and EndInit during setup, so its properties are
    ''' applied as one batch.
    ''' </summary>
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents ResultsTab As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Starts disabled, like ResetButton, so some other code must enable it before it can be
    ''' clicked.
    ''' </summary>
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents PreviewGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PreviewLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Scroll bars are disabled, so preview content taller than the box is clipped.
    ''' </summary>
    Friend WithEvents PreviewBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents ResultsGroup As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Shadows the form's Boolean HelpButton property, so the title-bar help setting is reachable
    ''' only through MyBase.
    ''' </summary>
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents UserLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Read-only and gray, like the other gray boxes here, so it only displays values.
    ''' </summary>
    Friend WithEvents UserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SortComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
    Friend WithEvents LimitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents FilterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents TypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PhoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DetailsLabel As System.Windows.Forms.Label
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents PathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SummaryTab As System.Windows.Forms.TabPage
    Friend WithEvents ModeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Starts disabled, so users cannot tick it until other code enables it.
    ''' </summary>
    Friend WithEvents ArchivedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExactMatchRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PrefixMatchRadio As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Starts checked; the three radio buttons share ModeGroup, so checking one clears the others.
    ''' </summary>
    Friend WithEvents RegexMatchRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ModeLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents ResultTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FooterLabel As System.Windows.Forms.Label

End Class
