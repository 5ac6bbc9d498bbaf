<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransactionEditForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TransactionEditForm))
        Me.DetailsGroup = New System.Windows.Forms.GroupBox
        Me.AmountBox = New System.Windows.Forms.TextBox
        Me.DescriptionBox = New System.Windows.Forms.TextBox
        Me.AmountLabel = New System.Windows.Forms.Label
        Me.DatePicker = New System.Windows.Forms.DateTimePicker
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.DateLabel = New System.Windows.Forms.Label
        Me.PrivateCheckBox = New System.Windows.Forms.CheckBox
        Me.PaidCheckBox = New System.Windows.Forms.CheckBox
        Me.ReceiptedCheckBox = New System.Windows.Forms.CheckBox
        Me.TypeBox = New System.Windows.Forms.ComboBox
        Me.CentreBox = New System.Windows.Forms.ComboBox
        Me.CentreLabel = New System.Windows.Forms.Label
        Me.TypeLabel = New System.Windows.Forms.Label
        Me.CloseButton = New System.Windows.Forms.Button
        Me.MainTabControl = New System.Windows.Forms.TabControl
        Me.DetailsTabPage = New System.Windows.Forms.TabPage
        Me.OptionsTabPage = New System.Windows.Forms.TabPage
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.SaveButton = New System.Windows.Forms.Button
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.DetailsGroup.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.DetailsTabPage.SuspendLayout()
        Me.OptionsTabPage.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DetailsGroup.Controls.Add(Me.AmountBox)
        Me.DetailsGroup.Controls.Add(Me.DescriptionBox)
        Me.DetailsGroup.Controls.Add(Me.AmountLabel)
        Me.DetailsGroup.Controls.Add(Me.DatePicker)
        Me.DetailsGroup.Controls.Add(Me.DescriptionLabel)
        Me.DetailsGroup.Controls.Add(Me.DateLabel)
        Me.DetailsGroup.Location = New System.Drawing.Point(10, 6)
        Me.DetailsGroup.Name = "GroupBox1"
        Me.DetailsGroup.Size = New System.Drawing.Size(406, 82)
        Me.DetailsGroup.TabIndex = 0
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = "Details"
        '
        'AmountBox
        '
        Me.AmountBox.Location = New System.Drawing.Point(297, 19)
        Me.AmountBox.Name = "txtAmount"
        Me.AmountBox.Size = New System.Drawing.Size(96, 20)
        Me.AmountBox.TabIndex = 3
        Me.AmountBox.Text = "#,##0.00"
        '
        'DescriptionBox
        '
        Me.DescriptionBox.AcceptsReturn = True
        Me.DescriptionBox.Location = New System.Drawing.Point(94, 50)
        Me.DescriptionBox.MaxLength = 250
        Me.DescriptionBox.Name = "txtDescription"
        Me.DescriptionBox.Size = New System.Drawing.Size(299, 20)
        Me.DescriptionBox.TabIndex = 5
        '
        'AmountLabel
        '
        Me.AmountLabel.Location = New System.Drawing.Point(218, 23)
        Me.AmountLabel.Name = "Label4"
        Me.AmountLabel.Size = New System.Drawing.Size(73, 13)
        Me.AmountLabel.TabIndex = 2
        Me.AmountLabel.Text = "Amount"
        Me.AmountLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DatePicker
        '
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatePicker.Location = New System.Drawing.Point(94, 19)
        Me.DatePicker.Name = "txtDate"
        Me.DatePicker.Size = New System.Drawing.Size(96, 20)
        Me.DatePicker.TabIndex = 1
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(6, 53)
        Me.DescriptionLabel.Name = "Label2"
        Me.DescriptionLabel.Size = New System.Drawing.Size(82, 13)
        Me.DescriptionLabel.TabIndex = 4
        Me.DescriptionLabel.Text = "Description"
        Me.DescriptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DateLabel
        '
        Me.DateLabel.Location = New System.Drawing.Point(6, 23)
        Me.DateLabel.Name = "Label1"
        Me.DateLabel.Size = New System.Drawing.Size(82, 13)
        Me.DateLabel.TabIndex = 0
        Me.DateLabel.Text = "Date"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PrivateCheckBox
        '
        Me.PrivateCheckBox.AutoSize = True
        Me.PrivateCheckBox.Location = New System.Drawing.Point(297, 54)
        Me.PrivateCheckBox.Name = "chkPrivate"
        Me.PrivateCheckBox.Size = New System.Drawing.Size(59, 17)
        Me.PrivateCheckBox.TabIndex = 6
        Me.PrivateCheckBox.Text = "Private"
        Me.PrivateCheckBox.UseVisualStyleBackColor = True
        '
        'PaidCheckBox
        '
        Me.PaidCheckBox.AutoSize = True
        Me.PaidCheckBox.Location = New System.Drawing.Point(155, 54)
        Me.PaidCheckBox.Name = "chkPaid"
        Me.PaidCheckBox.Size = New System.Drawing.Size(94, 17)
        Me.PaidCheckBox.TabIndex = 5
        Me.PaidCheckBox.Text = "Paid party"
        Me.PaidCheckBox.UseVisualStyleBackColor = True
        '
        'ReceiptedCheckBox
        '
        Me.ReceiptedCheckBox.AutoSize = True
        Me.ReceiptedCheckBox.Location = New System.Drawing.Point(30, 54)
        Me.ReceiptedCheckBox.Name = "chkReceipted"
        Me.ReceiptedCheckBox.Size = New System.Drawing.Size(75, 17)
        Me.ReceiptedCheckBox.TabIndex = 4
        Me.ReceiptedCheckBox.Text = "Receipted"
        Me.ReceiptedCheckBox.UseVisualStyleBackColor = True
        '
        'TypeBox
        '
        Me.TypeBox.FormattingEnabled = True
        Me.TypeBox.Location = New System.Drawing.Point(94, 19)
        Me.TypeBox.MaxLength = 50
        Me.TypeBox.Name = "txtType"
        Me.TypeBox.Size = New System.Drawing.Size(96, 21)
        Me.TypeBox.TabIndex = 1
        '
        'CentreBox
        '
        Me.CentreBox.FormattingEnabled = True
        Me.CentreBox.Location = New System.Drawing.Point(297, 19)
        Me.CentreBox.MaxLength = 50
        Me.CentreBox.Name = "txtCentre"
        Me.CentreBox.Size = New System.Drawing.Size(96, 21)
        Me.CentreBox.TabIndex = 3
        '
        'CentreLabel
        '
        Me.CentreLabel.Location = New System.Drawing.Point(218, 22)
        Me.CentreLabel.Name = "Label5"
        Me.CentreLabel.Size = New System.Drawing.Size(73, 13)
        Me.CentreLabel.TabIndex = 2
        Me.CentreLabel.Text = "Centre"
        Me.CentreLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TypeLabel
        '
        Me.TypeLabel.Location = New System.Drawing.Point(9, 22)
        Me.TypeLabel.Name = "Label3"
        Me.TypeLabel.Size = New System.Drawing.Size(79, 13)
        Me.TypeLabel.TabIndex = 0
        Me.TypeLabel.Text = "Type"
        Me.TypeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(371, 138)
        Me.CloseButton.Name = "cmdClose"
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "Cancel"
        '
        'MainTabControl
        '
        Me.MainTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabControl.Controls.Add(Me.DetailsTabPage)
        Me.MainTabControl.Controls.Add(Me.OptionsTabPage)
        Me.MainTabControl.Location = New System.Drawing.Point(8, 8)
        Me.MainTabControl.Name = "TabControl1"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(436, 124)
        Me.MainTabControl.TabIndex = 0
        '
        'DetailsTabPage
        '
        Me.DetailsTabPage.Controls.Add(Me.DetailsGroup)
        Me.DetailsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.DetailsTabPage.Name = "TabPage1"
        Me.DetailsTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DetailsTabPage.Size = New System.Drawing.Size(428, 98)
        Me.DetailsTabPage.TabIndex = 0
        Me.DetailsTabPage.Text = "Details"
        Me.DetailsTabPage.UseVisualStyleBackColor = True
        '
        'OptionsTabPage
        '
        Me.OptionsTabPage.Controls.Add(Me.OptionsGroup)
        Me.OptionsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.OptionsTabPage.Name = "TabPage2"
        Me.OptionsTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.OptionsTabPage.Size = New System.Drawing.Size(428, 98)
        Me.OptionsTabPage.TabIndex = 1
        Me.OptionsTabPage.Text = "Optional"
        Me.OptionsTabPage.UseVisualStyleBackColor = True
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsGroup.Controls.Add(Me.CentreLabel)
        Me.OptionsGroup.Controls.Add(Me.CentreBox)
        Me.OptionsGroup.Controls.Add(Me.TypeBox)
        Me.OptionsGroup.Controls.Add(Me.PrivateCheckBox)
        Me.OptionsGroup.Controls.Add(Me.TypeLabel)
        Me.OptionsGroup.Controls.Add(Me.ReceiptedCheckBox)
        Me.OptionsGroup.Controls.Add(Me.PaidCheckBox)
        Me.OptionsGroup.Location = New System.Drawing.Point(10, 6)
        Me.OptionsGroup.Name = "GroupBox2"
        Me.OptionsGroup.Size = New System.Drawing.Size(406, 82)
        Me.OptionsGroup.TabIndex = 0
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Optional"
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Enabled = False
        Me.SaveButton.Location = New System.Drawing.Point(293, 138)
        Me.SaveButton.Name = "cmdSave"
        Me.SaveButton.Size = New System.Drawing.Size(72, 24)
        Me.SaveButton.TabIndex = 2
        Me.SaveButton.Text = "Save"
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.Enabled = False
        Me.DeleteButton.Location = New System.Drawing.Point(8, 138)
        Me.DeleteButton.Name = "cmdDelete"
        Me.DeleteButton.Size = New System.Drawing.Size(72, 24)
        Me.DeleteButton.TabIndex = 1
        Me.DeleteButton.Text = "Delete"
        '
        'TransactionEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(452, 169)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TransactionEditForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Item"
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        Me.MainTabControl.ResumeLayout(False)
        Me.DetailsTabPage.ResumeLayout(False)
        Me.OptionsTabPage.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents AmountBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents TypeBox As System.Windows.Forms.ComboBox
    Friend WithEvents CentreBox As System.Windows.Forms.ComboBox
    Friend WithEvents CentreLabel As System.Windows.Forms.Label
    Friend WithEvents ReceiptedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrivateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PaidCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents DetailsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents OptionsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
End Class
