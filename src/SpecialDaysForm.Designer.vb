Partial Class SpecialDaysForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents HintTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents IdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DaysGrid As System.Windows.Forms.DataGridView
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (components IsNot Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents DaysTab As System.Windows.Forms.TabPage
    Friend WithEvents ButtonIcons As System.Windows.Forms.ImageList
    Friend WithEvents DaysGroup As System.Windows.Forms.GroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim Resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpecialDaysForm))
        Me.CloseButton = New System.Windows.Forms.Button
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.DaysTab = New System.Windows.Forms.TabPage
        Me.DaysGroup = New System.Windows.Forms.GroupBox
        Me.DaysGrid = New System.Windows.Forms.DataGridView
        Me.IdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DescriptionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ButtonIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.HintTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainTabs.SuspendLayout()
        Me.DaysTab.SuspendLayout()
        Me.DaysGroup.SuspendLayout()
        CType(Me.DaysGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(328, 448)
        Me.CloseButton.Name = "cmdClose"
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "&Close"
        '
        'MainTabs
        '
Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.DaysTab)
        Me.MainTabs.Location = New System.Drawing.Point(8, 8)
        Me.MainTabs.Name = "TabControl1"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(392, 432)
        Me.MainTabs.TabIndex = 0
        '
        'DaysTab
        '
        Me.DaysTab.Controls.Add(Me.DaysGroup)
        Me.DaysTab.Location = New System.Drawing.Point(4, 22)
        Me.DaysTab.Name = "TabPage1"
        Me.DaysTab.Size = New System.Drawing.Size(384, 406)
        Me.DaysTab.TabIndex = 1
        Me.DaysTab.Text = "Collaborations"
        Me.DaysTab.UseVisualStyleBackColor = True
        '
        'DaysGroup
        '
Me.DaysGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaysGroup.Controls.Add(Me.DaysGrid)
        Me.DaysGroup.Location = New System.Drawing.Point(8, 8)
        Me.DaysGroup.Name = "GroupBox4"
        Me.DaysGroup.Size = New System.Drawing.Size(366, 388)
        Me.DaysGroup.TabIndex = 0
        Me.DaysGroup.TabStop = False
        Me.DaysGroup.Text = "Collaborations"
        '
        'DaysGrid
        '
        Me.DaysGrid.AllowUserToAddRows = False
        Me.DaysGrid.AllowUserToDeleteRows = False
        Me.DaysGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        Me.DaysGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
Me.DaysGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaysGrid.BackgroundColor = System.Drawing.Color.White
        Me.DaysGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DaysGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DaysGrid.ColumnHeadersVisible = False
        Me.DaysGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IdColumn, Me.DateColumn, Me.DescriptionColumn})
        Me.DaysGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.DaysGrid.Location = New System.Drawing.Point(16, 21)
        Me.DaysGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.DaysGrid.MultiSelect = False
        Me.DaysGrid.Name = "DataGrid_Days"
        Me.DaysGrid.ReadOnly = True
        Me.DaysGrid.RowHeadersVisible = False
        Me.DaysGrid.RowHeadersWidth = 10
        Me.DaysGrid.RowTemplate.Height = 20
        Me.DaysGrid.Size = New System.Drawing.Size(335, 353)
        Me.DaysGrid.TabIndex = 6
        '
        'IdColumn
        '
        Me.IdColumn.HeaderText = "ParentCollabID"
        Me.IdColumn.Name = "CollabID"
        Me.IdColumn.ReadOnly = True
        Me.IdColumn.Visible = False
        Me.IdColumn.Width = 5
        '
        'DateColumn
        '
        Me.DateColumn.HeaderText = "Created On"
        Me.DateColumn.Name = "Column7"
        Me.DateColumn.ReadOnly = True
        Me.DateColumn.Width = 75
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescriptionColumn.HeaderText = "CollabName"
        Me.DescriptionColumn.Name = "DataGridViewTextBoxColumn4"
        Me.DescriptionColumn.ReadOnly = True
        '
        'ButtonIcons
        '
        Me.ButtonIcons.Images.AddStrip(New System.Drawing.Bitmap(16 * 17, 16))
        Me.ButtonIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ButtonIcons.Images.SetKeyName(0, "")
        Me.ButtonIcons.Images.SetKeyName(1, "")
        Me.ButtonIcons.Images.SetKeyName(2, "")
        Me.ButtonIcons.Images.SetKeyName(3, "")
        Me.ButtonIcons.Images.SetKeyName(4, "")
        Me.ButtonIcons.Images.SetKeyName(5, "")
        Me.ButtonIcons.Images.SetKeyName(6, "")
        Me.ButtonIcons.Images.SetKeyName(7, "")
        Me.ButtonIcons.Images.SetKeyName(8, "")
        Me.ButtonIcons.Images.SetKeyName(9, "")
        Me.ButtonIcons.Images.SetKeyName(10, "")
        Me.ButtonIcons.Images.SetKeyName(11, "")
        Me.ButtonIcons.Images.SetKeyName(12, "")
        Me.ButtonIcons.Images.SetKeyName(13, "")
        Me.ButtonIcons.Images.SetKeyName(14, "")
        Me.ButtonIcons.Images.SetKeyName(15, "")
        Me.ButtonIcons.Images.SetKeyName(16, "")
        '
        'SpecialDaysForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(408, 478)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.MainTabs)
        Me.MinimumSize = New System.Drawing.Size(416, 512)
        Me.Name = "bg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Collaborations"
        Me.MainTabs.ResumeLayout(False)
        Me.DaysTab.ResumeLayout(False)
        Me.DaysGroup.ResumeLayout(False)
        CType(Me.DaysGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
