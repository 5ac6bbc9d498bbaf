<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LicenseForm))
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.RequestButton = New System.Windows.Forms.Button()
        Me.SaveKeyButton = New System.Windows.Forms.Button()
        Me.SupportButton = New System.Windows.Forms.Button()
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.DetailsButton = New System.Windows.Forms.Button()
        Me.ProductLabel = New System.Windows.Forms.Label()
        Me.CodeLabel = New System.Windows.Forms.Label()
        Me.ExpiryLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusLabel.Location = New System.Drawing.Point(12, 9)
        Me.StatusLabel.Name = ""
        Me.StatusLabel.Size = New System.Drawing.Size(432, 54)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.Text = ""
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(373, 208)
        Me.CloseButton.Name = ""
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 5
        Me.CloseButton.Text = ""
        '
        'RequestButton
        '
        Me.RequestButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.RequestButton.Location = New System.Drawing.Point(182, 108)
        Me.RequestButton.Name = ""
        Me.RequestButton.Size = New System.Drawing.Size(137, 24)
        Me.RequestButton.TabIndex = 2
        Me.RequestButton.Text = ""
        Me.RequestButton.UseVisualStyleBackColor = True
        '
        'SaveKeyButton
        '
        Me.SaveKeyButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SaveKeyButton.Location = New System.Drawing.Point(182, 148)
        Me.SaveKeyButton.Name = ""
        Me.SaveKeyButton.Size = New System.Drawing.Size(137, 24)
        Me.SaveKeyButton.TabIndex = 3
        Me.SaveKeyButton.Text = ""
        Me.SaveKeyButton.UseVisualStyleBackColor = True
        '
        'SupportButton
        '
        Me.SupportButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SupportButton.Location = New System.Drawing.Point(182, 68)
        Me.SupportButton.Name = ""
        Me.SupportButton.Size = New System.Drawing.Size(137, 24)
        Me.SupportButton.TabIndex = 1
        Me.SupportButton.Text = ""
        Me.SupportButton.UseVisualStyleBackColor = True
        '
        'OpenFile
        '
        Me.OpenFile.FileName = ""
        '
        'DetailsButton
        '
        Me.DetailsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DetailsButton.Location = New System.Drawing.Point(12, 208)
        Me.DetailsButton.Name = ""
        Me.DetailsButton.Size = New System.Drawing.Size(72, 24)
        Me.DetailsButton.TabIndex = 4
        Me.DetailsButton.Text = ""
        '
        'ProductLabel
        '
        Me.ProductLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProductLabel.Location = New System.Drawing.Point(119, 74)
        Me.ProductLabel.Name = ""
        Me.ProductLabel.Size = New System.Drawing.Size(57, 18)
        Me.ProductLabel.TabIndex = 6
        Me.ProductLabel.Text = ""
        Me.ProductLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CodeLabel
        '
        Me.CodeLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CodeLabel.Location = New System.Drawing.Point(119, 114)
        Me.CodeLabel.Name = ""
        Me.CodeLabel.Size = New System.Drawing.Size(57, 18)
        Me.CodeLabel.TabIndex = 7
        Me.CodeLabel.Text = ""
        Me.CodeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ExpiryLabel
        '
        Me.ExpiryLabel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ExpiryLabel.Location = New System.Drawing.Point(119, 154)
        Me.ExpiryLabel.Name = ""
        Me.ExpiryLabel.Size = New System.Drawing.Size(57, 18)
        Me.ExpiryLabel.TabIndex = 8
        Me.ExpiryLabel.Text = ""
        Me.ExpiryLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LicenseForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(457, 244)
        Me.Controls.Add(Me.ExpiryLabel)
        Me.Controls.Add(Me.CodeLabel)
        Me.Controls.Add(Me.ProductLabel)
        Me.Controls.Add(Me.DetailsButton)
        Me.Controls.Add(Me.SupportButton)
        Me.Controls.Add(Me.SaveKeyButton)
        Me.Controls.Add(Me.RequestButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = ""
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = ""
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents RequestButton As System.Windows.Forms.Button
    Friend WithEvents SaveKeyButton As System.Windows.Forms.Button
    Friend WithEvents SupportButton As System.Windows.Forms.Button
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents DetailsButton As System.Windows.Forms.Button
    Friend WithEvents ProductLabel As System.Windows.Forms.Label
    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents ExpiryLabel As System.Windows.Forms.Label
End Class
