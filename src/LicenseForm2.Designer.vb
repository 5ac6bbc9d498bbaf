<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseForm2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LicenseForm2))
        Me.SaveButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.InstructionLabel = New System.Windows.Forms.Label
        Me.CompanyNameBox = New System.Windows.Forms.TextBox
        Me.CompanyNameLabelControl = New System.Windows.Forms.Label
        Me.LicenseKeyBox = New System.Windows.Forms.TextBox
        Me.LicenseKeyLabelControl = New System.Windows.Forms.Label
        Me.OpenButton = New System.Windows.Forms.Button
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.UseDefaultFolderCheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Enabled = False
        Me.SaveButton.Location = New System.Drawing.Point(380, 156)
        Me.SaveButton.Name = "cmdSave"
        Me.SaveButton.Size = New System.Drawing.Size(72, 24)
        Me.SaveButton.TabIndex = 6
        Me.SaveButton.Text = "&OK"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(458, 156)
        Me.CancelButton.Name = "cmdCancel"
        Me.CancelButton.Size = New System.Drawing.Size(72, 24)
        Me.CancelButton.TabIndex = 7
        Me.CancelButton.Text = "Cancel"
        '
        'InstructionLabel
        '
        Me.InstructionLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InstructionLabel.Location = New System.Drawing.Point(12, 9)
        Me.InstructionLabel.Name = "Label1"
        Me.InstructionLabel.Size = New System.Drawing.Size(518, 23)
        Me.InstructionLabel.TabIndex = 0
        Me.InstructionLabel.Text = "Enter your licensing information as given by JallaTo Licensing center:"
        '
        'CompanyNameBox
        '
        Me.CompanyNameBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CompanyNameBox.BackColor = System.Drawing.Color.White
        Me.CompanyNameBox.Location = New System.Drawing.Point(144, 43)
        Me.CompanyNameBox.MaxLength = 250
        Me.CompanyNameBox.Name = "txtCompanyName"
        Me.CompanyNameBox.Size = New System.Drawing.Size(386, 20)
        Me.CompanyNameBox.TabIndex = 1
        '
        'CompanyNameLabelControl
        '
        Me.CompanyNameLabelControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompanyNameLabelControl.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.CompanyNameLabelControl.Location = New System.Drawing.Point(15, 47)
        Me.CompanyNameLabelControl.Name = "Label2"
        Me.CompanyNameLabelControl.Size = New System.Drawing.Size(123, 16)
        Me.CompanyNameLabelControl.TabIndex = 0
        Me.CompanyNameLabelControl.Text = "Company Name: "
        Me.CompanyNameLabelControl.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LicenseKeyBox
        '
        Me.LicenseKeyBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LicenseKeyBox.BackColor = System.Drawing.Color.White
        Me.LicenseKeyBox.Location = New System.Drawing.Point(144, 74)
        Me.LicenseKeyBox.MaxLength = 250
        Me.LicenseKeyBox.Name = "txtLicenseKey"
        Me.LicenseKeyBox.Size = New System.Drawing.Size(386, 20)
        Me.LicenseKeyBox.TabIndex = 3
        '
        'LicenseKeyLabelControl
        '
        Me.LicenseKeyLabelControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenseKeyLabelControl.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.LicenseKeyLabelControl.Location = New System.Drawing.Point(15, 77)
        Me.LicenseKeyLabelControl.Name = "Label3"
        Me.LicenseKeyLabelControl.Size = New System.Drawing.Size(123, 16)
        Me.LicenseKeyLabelControl.TabIndex = 2
        Me.LicenseKeyLabelControl.Text = "License Key: "
        Me.LicenseKeyLabelControl.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OpenButton
        '
        Me.OpenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OpenButton.Location = New System.Drawing.Point(12, 156)
        Me.OpenButton.Name = "cmdOpen"
        Me.OpenButton.Size = New System.Drawing.Size(72, 24)
        Me.OpenButton.TabIndex = 5
        Me.OpenButton.Text = "Open..."
        '
        'OpenDialog
        '
        Me.OpenDialog.FileName = "zlib"
        '
        'UseDefaultFolderCheckBox
        '
        Me.UseDefaultFolderCheckBox.Location = New System.Drawing.Point(144, 104)
        Me.UseDefaultFolderCheckBox.Name = "CheckBox1"
        Me.UseDefaultFolderCheckBox.Size = New System.Drawing.Size(358, 18)
        Me.UseDefaultFolderCheckBox.TabIndex = 4
        Me.UseDefaultFolderCheckBox.Text = "Do not save file - just save to registry."
        Me.UseDefaultFolderCheckBox.UseVisualStyleBackColor = True
        '
        'LicenseForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(542, 192)
        Me.Controls.Add(Me.UseDefaultFolderCheckBox)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.LicenseKeyLabelControl)
        Me.Controls.Add(Me.LicenseKeyBox)
        Me.Controls.Add(Me.CompanyNameBox)
        Me.Controls.Add(Me.CompanyNameLabelControl)
        Me.Controls.Add(Me.InstructionLabel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SaveButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "licenseKeys"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add new licensing key"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents InstructionLabel As System.Windows.Forms.Label
    Friend WithEvents CompanyNameBox As System.Windows.Forms.TextBox
    Friend WithEvents CompanyNameLabelControl As System.Windows.Forms.Label
    Friend WithEvents LicenseKeyBox As System.Windows.Forms.TextBox
    Friend WithEvents LicenseKeyLabelControl As System.Windows.Forms.Label
    Friend WithEvents OpenButton As System.Windows.Forms.Button
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents UseDefaultFolderCheckBox As System.Windows.Forms.CheckBox

End Class
