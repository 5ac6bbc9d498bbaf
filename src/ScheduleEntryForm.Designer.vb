<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScheduleEntryForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScheduleEntryForm))
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SaveButton2 = New System.Windows.Forms.Button
        Me.DatePicker = New System.Windows.Forms.DateTimePicker
        Me.NotesTextBox2 = New System.Windows.Forms.TextBox
        Me.DateLabel2 = New System.Windows.Forms.Label
        Me.NotesLabel2 = New System.Windows.Forms.Label
        Me.YearlyCheckBox = New System.Windows.Forms.CheckBox
        Me.DeleteButton2 = New System.Windows.Forms.Button
        Me.DetailTabs2 = New System.Windows.Forms.TabControl
        Me.DetailsTab2 = New System.Windows.Forms.TabPage
        Me.DetailsGroup2 = New System.Windows.Forms.GroupBox
        Me.DetailTabs2.SuspendLayout()
        Me.DetailsTab2.SuspendLayout()
        Me.DetailsGroup2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.ImageIndex = 0
        Me.CloseButton.Location = New System.Drawing.Point(371, 140)
        Me.CloseButton.Name = "cmdClose"
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "Cancel"
        '
        'SaveButton2
        '
        Me.SaveButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton2.Location = New System.Drawing.Point(293, 140)
        Me.SaveButton2.Name = "cmdSave"
        Me.SaveButton2.Size = New System.Drawing.Size(72, 24)
        Me.SaveButton2.TabIndex = 2
        Me.SaveButton2.Text = "Save"
        '
        'DatePicker
        '
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatePicker.Location = New System.Drawing.Point(94, 19)
        Me.DatePicker.Name = "tstDate"
        Me.DatePicker.Size = New System.Drawing.Size(97, 20)
        Me.DatePicker.TabIndex = 1
        '
        'NotesTextBox2
        '
        Me.NotesTextBox2.Location = New System.Drawing.Point(94, 50)
        Me.NotesTextBox2.Name = "txtNotes"
        Me.NotesTextBox2.Size = New System.Drawing.Size(301, 20)
        Me.NotesTextBox2.TabIndex = 4
        '
        'DateLabel2
        '
        Me.DateLabel2.Location = New System.Drawing.Point(14, 23)
        Me.DateLabel2.Name = "Label1"
        Me.DateLabel2.Size = New System.Drawing.Size(74, 13)
        Me.DateLabel2.TabIndex = 0
        Me.DateLabel2.Text = "Holiday Date:"
        Me.DateLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NotesLabel2
        '
        Me.NotesLabel2.Location = New System.Drawing.Point(11, 53)
        Me.NotesLabel2.Name = "Label2"
        Me.NotesLabel2.Size = New System.Drawing.Size(77, 13)
        Me.NotesLabel2.TabIndex = 3
        Me.NotesLabel2.Text = "Holiday Notes:"
        Me.NotesLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'YearlyCheckBox
        '
        Me.YearlyCheckBox.AutoSize = True
        Me.YearlyCheckBox.Location = New System.Drawing.Point(201, 22)
        Me.YearlyCheckBox.Name = "chkIsYearly"
        Me.YearlyCheckBox.Size = New System.Drawing.Size(111, 17)
        Me.YearlyCheckBox.TabIndex = 2
        Me.YearlyCheckBox.Text = "Repeat Yearly"
        Me.YearlyCheckBox.UseVisualStyleBackColor = True
        '
        'DeleteButton2
        '
        Me.DeleteButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton2.Enabled = False
        Me.DeleteButton2.Location = New System.Drawing.Point(8, 139)
        Me.DeleteButton2.Name = "cmdDelete"
        Me.DeleteButton2.Size = New System.Drawing.Size(72, 24)
        Me.DeleteButton2.TabIndex = 1
        Me.DeleteButton2.Text = "Delete"
        '
        'DetailTabs2
        '
        Me.DetailTabs2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailTabs2.Controls.Add(Me.DetailsTab2)
        Me.DetailTabs2.Location = New System.Drawing.Point(8, 8)
        Me.DetailTabs2.Name = "TabControl1"
        Me.DetailTabs2.SelectedIndex = 0
        Me.DetailTabs2.Size = New System.Drawing.Size(436, 124)
        Me.DetailTabs2.TabIndex = 0
        '
        'DetailsTab2
        '
        Me.DetailsTab2.Controls.Add(Me.DetailsGroup2)
        Me.DetailsTab2.Location = New System.Drawing.Point(4, 22)
        Me.DetailsTab2.Name = "TabPage1"
        Me.DetailsTab2.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailsTab2.Size = New System.Drawing.Size(428, 98)
        Me.DetailsTab2.TabIndex = 0
        Me.DetailsTab2.Text = "Miscellaneous"
        Me.DetailsTab2.UseVisualStyleBackColor = True
        '
        'DetailsGroup2
        '
        Me.DetailsGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsGroup2.Controls.Add(Me.NotesTextBox2)
        Me.DetailsGroup2.Controls.Add(Me.NotesLabel2)
        Me.DetailsGroup2.Controls.Add(Me.DatePicker)
        Me.DetailsGroup2.Controls.Add(Me.DateLabel2)
        Me.DetailsGroup2.Controls.Add(Me.YearlyCheckBox)
        Me.DetailsGroup2.Location = New System.Drawing.Point(10, 6)
        Me.DetailsGroup2.Name = "GroupBox1"
        Me.DetailsGroup2.Size = New System.Drawing.Size(406, 82)
        Me.DetailsGroup2.TabIndex = 5
        Me.DetailsGroup2.TabStop = False
        Me.DetailsGroup2.Text = "Miscellaneous"
        '
        'ScheduleEntryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(452, 173)
        Me.Controls.Add(Me.DetailTabs2)
        Me.Controls.Add(Me.DeleteButton2)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.SaveButton2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Cal_Holidays_Frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Negotiated Holiday"
        Me.DetailTabs2.ResumeLayout(False)
        Me.DetailsTab2.ResumeLayout(False)
        Me.DetailsGroup2.ResumeLayout(False)
        Me.DetailsGroup2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton2 As System.Windows.Forms.Button
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents NotesTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DateLabel2 As System.Windows.Forms.Label
    Friend WithEvents NotesLabel2 As System.Windows.Forms.Label
    Friend WithEvents YearlyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DeleteButton2 As System.Windows.Forms.Button
    Friend WithEvents DetailTabs2 As System.Windows.Forms.TabControl
    Friend WithEvents DetailsTab2 As System.Windows.Forms.TabPage
    Friend WithEvents DetailsGroup2 As System.Windows.Forms.GroupBox
End Class
