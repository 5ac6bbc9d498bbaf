<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SkillsFilterForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SkillsFilterForm))
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SkillsTree = New System.Windows.Forms.TreeView
        Me.FilterSomeCheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CloseButton.Location = New System.Drawing.Point(294, 294)
        Me.CloseButton.Name = "cmdClose"
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "OK"
        '
        'TreeViewSkills
        '
        Me.SkillsTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SkillsTree.Location = New System.Drawing.Point(13, 8)
        Me.SkillsTree.Name = "TreeViewSkills"
        Me.SkillsTree.Size = New System.Drawing.Size(352, 280)
        Me.SkillsTree.TabIndex = 0
        '
        'chkFilterSkillsSome
        '
        Me.FilterSomeCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterSomeCheckBox.Location = New System.Drawing.Point(13, 298)
        Me.FilterSomeCheckBox.Name = "chkFilterSkillsSome"
        Me.FilterSomeCheckBox.Size = New System.Drawing.Size(225, 18)
        Me.FilterSomeCheckBox.TabIndex = 1
        Me.FilterSomeCheckBox.Text = "Some (items with at least one specified skill)"
        Me.FilterSomeCheckBox.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Frm_Filter_Resource_Group
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(378, 328)
        Me.Controls.Add(Me.FilterSomeCheckBox)
        Me.Controls.Add(Me.SkillsTree)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Filter_Resource_Group"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Resource Group Permissions"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents SkillsTree As System.Windows.Forms.TreeView
    Friend WithEvents FilterSomeCheckBox As System.Windows.Forms.CheckBox
End Class
