Partial Class MainForm3
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm3))
        Me.RecordsGrid = New System.Windows.Forms.DataGridView
        Me.ColumnOne = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnTwo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnThree = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnFour = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PrimaryButton = New System.Windows.Forms.Button
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.SecondaryButton = New System.Windows.Forms.Button
        Me.ScanProgress = New System.Windows.Forms.ProgressBar
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.FirstTab = New System.Windows.Forms.TabPage
        Me.SecondTab = New System.Windows.Forms.TabPage
        Me.SummaryGroup = New System.Windows.Forms.GroupBox
        Me.HelpButton = New System.Windows.Forms.Button
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.DetailsGrid = New System.Windows.Forms.DataGridView
        Me.ColumnFive = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnSix = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnSeven = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnEight = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnNine = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnTen = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnEleven = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ExportButton = New System.Windows.Forms.Button
        Me.RefreshButton = New System.Windows.Forms.Button
        Me.ThirdTab = New System.Windows.Forms.TabPage
        Me.FilterGroup = New System.Windows.Forms.GroupBox
        Me.HelpLink = New System.Windows.Forms.LinkLabel
        Me.FilterGrid = New System.Windows.Forms.DataGridView
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ClearButton = New System.Windows.Forms.Button
        Me.PollTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.RecordsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroup.SuspendLayout()
        Me.MainTabs.SuspendLayout()
        Me.FirstTab.SuspendLayout()
        Me.SecondTab.SuspendLayout()
        Me.SummaryGroup.SuspendLayout()
        CType(Me.DetailsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThirdTab.SuspendLayout()
        Me.FilterGroup.SuspendLayout()
        CType(Me.FilterGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RecordsGrid
        '
        Me.RecordsGrid.AllowUserToAddRows = False
        Me.RecordsGrid.AllowUserToDeleteRows = False
        Me.RecordsGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        Me.RecordsGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.RecordsGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RecordsGrid.BackgroundColor = System.Drawing.Color.White
        Me.RecordsGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RecordsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RecordsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnOne, Me.ColumnTwo, Me.ColumnThree, Me.ColumnFour})
        Me.RecordsGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.RecordsGrid.Location = New System.Drawing.Point(10, 17)
        Me.RecordsGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.RecordsGrid.Name = "dgList"
        Me.RecordsGrid.ReadOnly = True
        Me.RecordsGrid.RowHeadersVisible = False
        Me.RecordsGrid.RowHeadersWidth = 100
        Me.RecordsGrid.RowTemplate.Height = 20
        Me.RecordsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.RecordsGrid.Size = New System.Drawing.Size(707, 301)
        Me.RecordsGrid.TabIndex = 0
        '
        'ColumnOne
        '
        Me.ColumnOne.HeaderText = "ID"
        Me.ColumnOne.Name = "colABID"
        Me.ColumnOne.ReadOnly = True
        Me.ColumnOne.Visible = False
        '
        'ColumnTwo
        '
        Me.ColumnTwo.HeaderText = "Name"
        Me.ColumnTwo.Name = "colName"
        Me.ColumnTwo.ReadOnly = True
        Me.ColumnTwo.Width = 145
        '
        'ColumnThree
        '
        Me.ColumnThree.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnThree.HeaderText = "Phone"
        Me.ColumnThree.Name = "colPhone"
        Me.ColumnThree.ReadOnly = True
        '
        'ColumnFour
        '
        Me.ColumnFour.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnFour.FillWeight = 50.0!
        Me.ColumnFour.HeaderText = "E-Mail"
        Me.ColumnFour.Name = "colEMail"
        Me.ColumnFour.ReadOnly = True
        '
        'PrimaryButton
        '
        Me.PrimaryButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrimaryButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.PrimaryButton.Location = New System.Drawing.Point(696, 419)
        Me.PrimaryButton.Name = "btnClose"
        Me.PrimaryButton.Size = New System.Drawing.Size(72, 24)
        Me.PrimaryButton.TabIndex = 3
        Me.PrimaryButton.Text = "Close"
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Enabled = False
        Me.DeleteButton.Location = New System.Drawing.Point(9, 322)
        Me.DeleteButton.Name = "btnAdd"
        Me.DeleteButton.Size = New System.Drawing.Size(72, 24)
        Me.DeleteButton.TabIndex = 1
        Me.DeleteButton.Text = "&New"
        '
        'SecondaryButton
        '
        Me.SecondaryButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondaryButton.Enabled = False
        Me.SecondaryButton.Location = New System.Drawing.Point(646, 322)
        Me.SecondaryButton.Name = "btnDelete"
        Me.SecondaryButton.Size = New System.Drawing.Size(72, 24)
        Me.SecondaryButton.TabIndex = 3
        Me.SecondaryButton.Text = "&Delete"
        '
        'ScanProgress
        '
        Me.ScanProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScanProgress.Enabled = False
        Me.ScanProgress.Location = New System.Drawing.Point(87, 325)
        Me.ScanProgress.Name = "progress"
        Me.ScanProgress.Size = New System.Drawing.Size(553, 19)
        Me.ScanProgress.TabIndex = 2
        Me.ScanProgress.Visible = False
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.OptionsGroup.Controls.Add(Me.RecordsGrid)
        Me.OptionsGroup.Controls.Add(Me.SecondaryButton)
        Me.OptionsGroup.Controls.Add(Me.DeleteButton)
        Me.OptionsGroup.Controls.Add(Me.ScanProgress)
        Me.OptionsGroup.Location = New System.Drawing.Point(9, 7)
        Me.OptionsGroup.Name = "gbList"
        Me.OptionsGroup.Size = New System.Drawing.Size(728, 356)
        Me.OptionsGroup.TabIndex = 6
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Address Books"
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.FirstTab)
        Me.MainTabs.Controls.Add(Me.SecondTab)
        Me.MainTabs.Controls.Add(Me.ThirdTab)
        Me.MainTabs.Location = New System.Drawing.Point(12, 12)
        Me.MainTabs.Name = "tcMain"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(756, 401)
        Me.MainTabs.TabIndex = 7
        '
        'FirstTab
        '
        Me.FirstTab.Controls.Add(Me.OptionsGroup)
        Me.FirstTab.Location = New System.Drawing.Point(4, 22)
        Me.FirstTab.Name = "tbAddressBooks"
        Me.FirstTab.Padding = New System.Windows.Forms.Padding(3)
        Me.FirstTab.Size = New System.Drawing.Size(748, 375)
        Me.FirstTab.TabIndex = 0
        Me.FirstTab.Text = "Address Books"
        Me.FirstTab.UseVisualStyleBackColor = True
        '
        'SecondTab
        '
        Me.SecondTab.Controls.Add(Me.SummaryGroup)
        Me.SecondTab.Location = New System.Drawing.Point(4, 22)
        Me.SecondTab.Name = "tbHosts"
        Me.SecondTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SecondTab.Size = New System.Drawing.Size(748, 375)
        Me.SecondTab.TabIndex = 1
        Me.SecondTab.Text = "Hosts"
        Me.SecondTab.UseVisualStyleBackColor = True
        '
        'SummaryGroup
        '
        Me.SummaryGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SummaryGroup.Controls.Add(Me.HelpButton)
        Me.SummaryGroup.Controls.Add(Me.BrowseButton)
        Me.SummaryGroup.Controls.Add(Me.ProgressBar)
        Me.SummaryGroup.Controls.Add(Me.DetailsGrid)
        Me.SummaryGroup.Controls.Add(Me.ExportButton)
        Me.SummaryGroup.Controls.Add(Me.RefreshButton)
        Me.SummaryGroup.Location = New System.Drawing.Point(9, 7)
        Me.SummaryGroup.Name = "groupBoxHosts"
        Me.SummaryGroup.Size = New System.Drawing.Size(728, 356)
        Me.SummaryGroup.TabIndex = 7
        Me.SummaryGroup.TabStop = False
        Me.SummaryGroup.Text = "Hosts"
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Location = New System.Drawing.Point(568, 322)
        Me.HelpButton.Name = "btnUpdateHostList"
        Me.HelpButton.Size = New System.Drawing.Size(72, 24)
        Me.HelpButton.TabIndex = 4
        Me.HelpButton.Text = "&Update"
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Enabled = False
        Me.BrowseButton.Location = New System.Drawing.Point(87, 322)
        Me.BrowseButton.Name = "btnDeleteHost"
        Me.BrowseButton.Size = New System.Drawing.Size(72, 24)
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = "&Delete"
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Enabled = False
        Me.ProgressBar.Location = New System.Drawing.Point(165, 325)
        Me.ProgressBar.Name = "progHostList"
        Me.ProgressBar.Size = New System.Drawing.Size(397, 19)
        Me.ProgressBar.TabIndex = 3
        Me.ProgressBar.Visible = False
        '
        'DetailsGrid
        '
        Me.DetailsGrid.AllowUserToAddRows = False
        Me.DetailsGrid.AllowUserToDeleteRows = False
        Me.DetailsGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Beige
        Me.DetailsGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DetailsGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsGrid.BackgroundColor = System.Drawing.Color.White
        Me.DetailsGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DetailsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DetailsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnFive, Me.ColumnSix, Me.ColumnSeven, Me.ColumnEight, Me.ColumnNine, Me.ColumnTen, Me.ColumnEleven})
        Me.DetailsGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.DetailsGrid.Location = New System.Drawing.Point(10, 17)
        Me.DetailsGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.DetailsGrid.Name = "dgHosts"
        Me.DetailsGrid.ReadOnly = True
        Me.DetailsGrid.RowHeadersVisible = False
        Me.DetailsGrid.RowHeadersWidth = 100
        Me.DetailsGrid.RowTemplate.Height = 20
        Me.DetailsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DetailsGrid.Size = New System.Drawing.Size(707, 301)
        Me.DetailsGrid.TabIndex = 0
        '
        'ColumnFive
        '
        Me.ColumnFive.HeaderText = "ID"
        Me.ColumnFive.Name = "colHostID"
        Me.ColumnFive.ReadOnly = True
        Me.ColumnFive.Visible = False
        '
        'ColumnSix
        '
        Me.ColumnSix.HeaderText = "ID"
        Me.ColumnSix.Name = "colHostFirstName"
        Me.ColumnSix.ReadOnly = True
        Me.ColumnSix.Visible = False
        Me.ColumnSix.Width = 25
        '
        'ColumnSeven
        '
        Me.ColumnSeven.HeaderText = "Last Name"
        Me.ColumnSeven.Name = "colHostLastName"
        Me.ColumnSeven.ReadOnly = True
        '
        'ColumnEight
        '
        Me.ColumnEight.HeaderText = "Phone"
        Me.ColumnEight.Name = "colHostPhone"
        Me.ColumnEight.ReadOnly = True
        Me.ColumnEight.Width = 175
        '
        'ColumnNine
        '
        Me.ColumnNine.HeaderText = "Name"
        Me.ColumnNine.Name = "colHostEMail"
        Me.ColumnNine.ReadOnly = True
        Me.ColumnNine.Width = 175
        '
        'ColumnTen
        '
        Me.ColumnTen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnTen.HeaderText = "Phone"
        Me.ColumnTen.Name = StringDecoder.DecodeString("", 58991)
        Me.ColumnTen.ReadOnly = True
        '
        'ColumnEleven
        '
        Me.ColumnEleven.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnEleven.FillWeight = 50.0!
        Me.ColumnEleven.HeaderText = StringDecoder.DecodeString("", 58874)
        Me.ColumnEleven.Name = StringDecoder.DecodeString("", 59130)
        Me.ColumnEleven.ReadOnly = True
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportButton.Enabled = False
        Me.ExportButton.Location = New System.Drawing.Point(646, 322)
        Me.ExportButton.Name = StringDecoder.DecodeString("", 59649)
        Me.ExportButton.Size = New System.Drawing.Size(72, 24)
        Me.ExportButton.TabIndex = 5
        Me.ExportButton.Text = StringDecoder.DecodeString("", 63447)
        '
        'RefreshButton
        '
        Me.RefreshButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RefreshButton.Enabled = False
        Me.RefreshButton.Location = New System.Drawing.Point(9, 322)
        Me.RefreshButton.Name = "btnAddHost"
        Me.RefreshButton.Size = New System.Drawing.Size(72, 24)
        Me.RefreshButton.TabIndex = 1
        Me.RefreshButton.Text = "&New"
        '
        'ThirdTab
        '
        Me.ThirdTab.Controls.Add(Me.FilterGroup)
        Me.ThirdTab.Location = New System.Drawing.Point(4, 22)
        Me.ThirdTab.Name = "tbApplicationUsers"
        Me.ThirdTab.Size = New System.Drawing.Size(748, 375)
        Me.ThirdTab.TabIndex = 2
        Me.ThirdTab.Text = "AlmeRix Users"
        Me.ThirdTab.UseVisualStyleBackColor = True
        '
        'FilterGroup
        '
        Me.FilterGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterGroup.Controls.Add(Me.HelpLink)
        Me.FilterGroup.Controls.Add(Me.FilterGrid)
        Me.FilterGroup.Controls.Add(Me.ClearButton)
        Me.FilterGroup.Location = New System.Drawing.Point(9, 7)
        Me.FilterGroup.Name = "gpApplicationUsers"
        Me.FilterGroup.Size = New System.Drawing.Size(728, 356)
        Me.FilterGroup.TabIndex = 7
        Me.FilterGroup.TabStop = False
        Me.FilterGroup.Text = "AlmeRix Users"
        '
        'HelpLink
        '
        Me.HelpLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpLink.LinkColor = System.Drawing.Color.Gray
        Me.HelpLink.Location = New System.Drawing.Point(424, 328)
        Me.HelpLink.Name = "lblAlmeRixInfo"
        Me.HelpLink.Size = New System.Drawing.Size(293, 18)
        Me.HelpLink.TabIndex = 9
        Me.HelpLink.TabStop = True
        Me.HelpLink.Text = "How to add or update the AlmeRix User List"
        Me.HelpLink.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FilterGrid
        '
        Me.FilterGrid.AllowUserToAddRows = False
        Me.FilterGrid.AllowUserToDeleteRows = False
        Me.FilterGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Beige
        Me.FilterGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.FilterGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterGrid.BackgroundColor = System.Drawing.Color.White
        Me.FilterGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FilterGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FilterGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameColumn, Me.ValueColumn})
        Me.FilterGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.FilterGrid.Location = New System.Drawing.Point(10, 17)
        Me.FilterGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.FilterGrid.Name = "dgApplicationUsers"
        Me.FilterGrid.ReadOnly = True
        Me.FilterGrid.RowHeadersVisible = False
        Me.FilterGrid.RowHeadersWidth = 100
        Me.FilterGrid.RowTemplate.Height = 20
        Me.FilterGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FilterGrid.Size = New System.Drawing.Size(707, 301)
        Me.FilterGrid.TabIndex = 0
        '
        'NameColumn
        '
        Me.NameColumn.HeaderText = "ID"
        Me.NameColumn.Name = "colID"
        Me.NameColumn.ReadOnly = True
        Me.NameColumn.Visible = False
        '
        'ValueColumn
        '
        Me.ValueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ValueColumn.HeaderText = "Last Name"
        Me.ValueColumn.Name = "colLastName"
        Me.ValueColumn.ReadOnly = True
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ClearButton.Enabled = False
        Me.ClearButton.Location = New System.Drawing.Point(9, 322)
        Me.ClearButton.Name = "btnDeleteAlmeRixUserList"
        Me.ClearButton.Size = New System.Drawing.Size(72, 24)
        Me.ClearButton.TabIndex = 1
        Me.ClearButton.Text = "&New"
        '
        'PollTimer
        '
        '
        'MainForm3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.PrimaryButton
        Me.ClientSize = New System.Drawing.Size(780, 455)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.PrimaryButton)
        Me.MinimumSize = New System.Drawing.Size(788, 489)
        Me.Name = "frmSharedFileMaintenance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Shared File Maintenance"
        CType(Me.RecordsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroup.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.FirstTab.ResumeLayout(False)
        Me.SecondTab.ResumeLayout(False)
        Me.SummaryGroup.ResumeLayout(False)
        CType(Me.DetailsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThirdTab.ResumeLayout(False)
        Me.FilterGroup.ResumeLayout(False)
        CType(Me.FilterGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
