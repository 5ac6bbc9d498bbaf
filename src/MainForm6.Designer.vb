<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm6
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm6))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DataGridEvents = New System.Windows.Forms.DataGridView
        Me.ColumnRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowCol1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol11 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol12 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol13 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol14 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol15 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol16 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol17 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol18 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol19 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol20 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol21 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol22 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol23 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol24 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowCol25 = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DiamondsImages = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.DataGridEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColumnRightClick.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridEvents
        '
        Me.DataGridEvents.AllowUserToAddRows = False
        Me.DataGridEvents.AllowUserToDeleteRows = False
        Me.DataGridEvents.AllowUserToResizeRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Beige
        Me.DataGridEvents.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridEvents.BackgroundColor = System.Drawing.Color.White
        Me.DataGridEvents.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridEvents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridEvents.GridColor = System.Drawing.Color.Gainsboro
        Me.DataGridEvents.Location = New System.Drawing.Point(0, 0)
        Me.DataGridEvents.Margin = New System.Windows.Forms.Padding(1)
        Me.DataGridEvents.Name = "DataGrid_Events"
        Me.DataGridEvents.ReadOnly = True
        Me.DataGridEvents.RowHeadersVisible = False
        Me.DataGridEvents.RowHeadersWidth = 10
        Me.DataGridEvents.RowTemplate.Height = 20
        Me.DataGridEvents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridEvents.Size = New System.Drawing.Size(819, 457)
        Me.DataGridEvents.TabIndex = 2
        '
        'ColumnRightClick
        '
        Me.ColumnRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowCol1, Me.ShowCol2, Me.ShowCol3, Me.ShowCol4, Me.ShowCol5, Me.ShowCol6, Me.ShowCol7, Me.ShowCol8, Me.ShowCol9, Me.ShowCol10, Me.ShowCol11, Me.ShowCol12, Me.ShowCol13, Me.ShowCol14, Me.ShowCol15, Me.ShowCol16, Me.ShowCol17, Me.ShowCol18, Me.ShowCol19, Me.ShowCol20, Me.ShowCol21, Me.ShowCol22, Me.ShowCol23, Me.ShowCol24, Me.ShowCol25, Me.ShowAllToolStripMenuItem})
        Me.ColumnRightClick.Name = "ColumnRightClick"
        Me.ColumnRightClick.Size = New System.Drawing.Size(147, 576)
        '
        'ShowCol1
        '
        Me.ShowCol1.Name = "ShowCol1"
        Me.ShowCol1.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol1.Text = "SHOW COL 1"
        '
        'ShowCol2
        '
        Me.ShowCol2.Name = "ShowCol2"
        Me.ShowCol2.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol2.Text = "SHOW COL 2"
        '
        'ShowCol3
        '
        Me.ShowCol3.Name = "ShowCol3"
        Me.ShowCol3.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol3.Text = "SHOW COL 3"
        '
        'ShowCol4
        '
        Me.ShowCol4.Name = "ShowCol4"
        Me.ShowCol4.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol4.Text = "SHOW COL 4"
        '
        'ShowCol5
        '
        Me.ShowCol5.Name = "ShowCol5"
        Me.ShowCol5.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol5.Text = "SHOW COL 5"
        '
        'ShowCol6
        '
        Me.ShowCol6.Name = "ShowCol6"
        Me.ShowCol6.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol6.Text = "SHOW COL 6"
        '
        'ShowCol7
        '
        Me.ShowCol7.Name = "ShowCol7"
        Me.ShowCol7.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol7.Text = "SHOW COL 7"
        '
        'ShowCol8
        '
        Me.ShowCol8.Name = "ShowCol8"
        Me.ShowCol8.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol8.Text = "SHOW COL 8"
        '
        'ShowCol9
        '
        Me.ShowCol9.Name = "ShowCol9"
        Me.ShowCol9.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol9.Text = "SHOW COL 9"
        '
        'ShowCol10
        '
        Me.ShowCol10.Name = "ShowCol10"
        Me.ShowCol10.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol10.Text = "SHOW COL 10"
        '
        'ShowCol11
        '
        Me.ShowCol11.Name = "ShowCol11"
        Me.ShowCol11.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol11.Text = "SHOW COL 11"
        '
        'ShowCol12
        '
        Me.ShowCol12.Name = "ShowCol12"
        Me.ShowCol12.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol12.Text = "SHOW COL 12"
        '
        'ShowCol13
        '
        Me.ShowCol13.Name = "ShowCol13"
        Me.ShowCol13.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol13.Text = "SHOW COL 13"
        '
        'ShowCol14
        '
        Me.ShowCol14.Name = "ShowCol14"
        Me.ShowCol14.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol14.Text = "SHOW COL 14"
        '
        'ShowCol15
        '
        Me.ShowCol15.Name = "ShowCol15"
        Me.ShowCol15.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol15.Text = "SHOW COL 15"
        '
        'ShowCol16
        '
        Me.ShowCol16.Name = "ShowCol16"
        Me.ShowCol16.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol16.Text = "SHOW COL 16"
        '
        'ShowCol17
        '
        Me.ShowCol17.Name = "ShowCol17"
        Me.ShowCol17.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol17.Text = "SHOW COL 17"
        '
        'ShowCol18
        '
        Me.ShowCol18.Name = "ShowCol18"
        Me.ShowCol18.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol18.Text = "SHOW COL 18"
        '
        'ShowCol19
        '
        Me.ShowCol19.Name = "ShowCol19"
        Me.ShowCol19.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol19.Text = "SHOW COL 19"
        '
        'ShowCol20
        '
        Me.ShowCol20.Name = "ShowCol20"
        Me.ShowCol20.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol20.Text = "SHOW COL 20"
        '
        'ShowCol21
        '
        Me.ShowCol21.Name = "ShowCol21"
        Me.ShowCol21.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol21.Text = "SHOW COL 21"
        '
        'ShowCol22
        '
        Me.ShowCol22.Name = "ShowCol22"
        Me.ShowCol22.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol22.Text = "SHOW COL 22"
        '
        'ShowCol23
        '
        Me.ShowCol23.Name = "ShowCol23"
        Me.ShowCol23.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol23.Text = "SHOW COL 23"
        '
        'ShowCol24
        '
        Me.ShowCol24.Name = "ShowCol24"
        Me.ShowCol24.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol24.Text = "SHOW COL 24"
        '
        'ShowCol25
        '
        Me.ShowCol25.Name = "ShowCol25"
        Me.ShowCol25.Size = New System.Drawing.Size(146, 22)
        Me.ShowCol25.Text = "SHOW COL 25"
        '
        'ShowAllToolStripMenuItem
        '
        Me.ShowAllToolStripMenuItem.Name = "ShowAllToolStripMenuItem"
        Me.ShowAllToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.ShowAllToolStripMenuItem.Text = "SHOW ALL"
        '
        'DiamondsImages
        '
        Me.DiamondsImages.Images.AddStrip(New System.Drawing.Bitmap(96, 16))
        Me.DiamondsImages.TransparentColor = System.Drawing.Color.Transparent
        Me.DiamondsImages.Images.SetKeyName(0, "")
        Me.DiamondsImages.Images.SetKeyName(1, "")
        Me.DiamondsImages.Images.SetKeyName(2, "")
        Me.DiamondsImages.Images.SetKeyName(3, "")
        Me.DiamondsImages.Images.SetKeyName(4, "")
        Me.DiamondsImages.Images.SetKeyName(5, "")
        '
        'MainForm6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(819, 457)
        Me.Controls.Add(Me.DataGridEvents)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "MainForm6"
        Me.Text = "JallaTo Activities"
        CType(Me.DataGridEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColumnRightClick.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents DataGridEvents As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnRightClick As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShowCol1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiamondsImages As System.Windows.Forms.ImageList
    Friend WithEvents ShowCol14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowCol25 As System.Windows.Forms.ToolStripMenuItem
End Class
