<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SkillAssignmentForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SkillAssignmentForm))
        Me.AddButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.ResourcesGrid = New System.Windows.Forms.DataGridView
        Me.ResourceIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ResourceNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SkillsGrid = New System.Windows.Forms.DataGridView
        Me.SkillIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SkillNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Splitter = New System.Windows.Forms.SplitContainer
        CType(Me.ResourcesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SkillsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter.Panel1.SuspendLayout()
        Me.Splitter.Panel2.SuspendLayout()
        Me.Splitter.SuspendLayout()
        Me.SuspendLayout()
        '
        'AddButton
        '
        Me.AddButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddButton.Location = New System.Drawing.Point(425, 415)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(72, 24)
        Me.AddButton.TabIndex = 4
        Me.AddButton.Text = "[ADD]"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(503, 415)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 5
        Me.CloseButton.Text = "[FINISH]"
        '
        'ResourcesGrid
        '
        Me.ResourcesGrid.AllowUserToAddRows = False
        Me.ResourcesGrid.AllowUserToDeleteRows = False
        Me.ResourcesGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        Me.ResourcesGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.ResourcesGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResourcesGrid.BackgroundColor = System.Drawing.Color.White
        Me.ResourcesGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ResourcesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResourcesGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ResourceIdColumn, Me.ResourceNameColumn})
        Me.ResourcesGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.ResourcesGrid.Location = New System.Drawing.Point(0, 1)
        Me.ResourcesGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.ResourcesGrid.Name = "ResourcesGrid"
        Me.ResourcesGrid.ReadOnly = True
        Me.ResourcesGrid.RowHeadersVisible = False
        Me.ResourcesGrid.RowHeadersWidth = 10
        Me.ResourcesGrid.RowTemplate.Height = 20
        Me.ResourcesGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResourcesGrid.Size = New System.Drawing.Size(564, 218)
        Me.ResourcesGrid.TabIndex = 3
        '
        'ResourceIdColumn
        '
        Me.ResourceIdColumn.HeaderText = "Column1"
        Me.ResourceIdColumn.Name = "ResourceIdColumn"
        Me.ResourceIdColumn.ReadOnly = True
        Me.ResourceIdColumn.Visible = False
        '
        'ResourceNameColumn
        '
        Me.ResourceNameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ResourceNameColumn.HeaderText = "[RESOURCE]"
        Me.ResourceNameColumn.Name = "ResourceNameColumn"
        Me.ResourceNameColumn.ReadOnly = True
        '
        'SkillsGrid
        '
        Me.SkillsGrid.AllowUserToAddRows = False
        Me.SkillsGrid.AllowUserToDeleteRows = False
        Me.SkillsGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Beige
        Me.SkillsGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.SkillsGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SkillsGrid.BackgroundColor = System.Drawing.Color.White
        Me.SkillsGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SkillsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SkillsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SkillIdColumn, Me.SkillNameColumn})
        Me.SkillsGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.SkillsGrid.Location = New System.Drawing.Point(1, 1)
        Me.SkillsGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.SkillsGrid.Name = "SkillsGrid"
        Me.SkillsGrid.ReadOnly = True
        Me.SkillsGrid.RowHeadersVisible = False
        Me.SkillsGrid.RowHeadersWidth = 10
        Me.SkillsGrid.RowTemplate.Height = 20
        Me.SkillsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SkillsGrid.Size = New System.Drawing.Size(562, 171)
        Me.SkillsGrid.TabIndex = 6
        '
        'SkillIdColumn
        '
        Me.SkillIdColumn.HeaderText = "Column1"
        Me.SkillIdColumn.Name = "SkillIdColumn"
        Me.SkillIdColumn.ReadOnly = True
        Me.SkillIdColumn.Visible = False
        '
        'SkillNameColumn
        '
        Me.SkillNameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.SkillNameColumn.HeaderText = "[SKILL]"
        Me.SkillNameColumn.Name = "SkillNameColumn"
        Me.SkillNameColumn.ReadOnly = True
        '
        'Splitter
        '
        Me.Splitter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Splitter.Location = New System.Drawing.Point(10, 12)
        Me.Splitter.Name = "Splitter"
        Me.Splitter.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Splitter.Panel1
        '
        Me.Splitter.Panel1.Controls.Add(Me.SkillsGrid)
        '
        'Splitter.Panel2
        '
        Me.Splitter.Panel2.Controls.Add(Me.ResourcesGrid)
        Me.Splitter.Size = New System.Drawing.Size(564, 397)
        Me.Splitter.SplitterDistance = 173
        Me.Splitter.TabIndex = 7
        '
        'SkillAssignmentForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 451)
        Me.Controls.Add(Me.Splitter)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Name = "SkillAssignmentForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "[SELECT RESOURCES]"
        CType(Me.ResourcesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SkillsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter.Panel1.ResumeLayout(False)
        Me.Splitter.Panel2.ResumeLayout(False)
        Me.Splitter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ResourcesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SkillsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ResourceIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ResourceNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SkillIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SkillNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Splitter As System.Windows.Forms.SplitContainer
End Class
