<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TipDialog
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents OkButton As System.Windows.Forms.Button
	Friend WithEvents MessageLabel As System.Windows.Forms.Label
	Friend WithEvents HideCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents CountdownTimer As System.Windows.Forms.Timer
	Friend WithEvents CountdownLabel As System.Windows.Forms.Label
	Friend WithEvents IconBox As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TipDialog))
        Me.OkButton = New System.Windows.Forms.Button
        Me.MessageLabel = New System.Windows.Forms.Label
        Me.HideCheckBox = New System.Windows.Forms.CheckBox
        Me.CountdownTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CountdownLabel = New System.Windows.Forms.Label
        Me.IconBox = New System.Windows.Forms.PictureBox
        CType(Me.IconBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(233, 82)
        Me.OkButton.Name = "cmdOK"
        Me.OkButton.Size = New System.Drawing.Size(80, 24)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        '
        'MessageLabel
        '
        Me.MessageLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageLabel.Location = New System.Drawing.Point(46, 7)
        Me.MessageLabel.Name = "Label1"
        Me.MessageLabel.Size = New System.Drawing.Size(274, 72)
        Me.MessageLabel.TabIndex = 3
        '
        'HideCheckBox
        '
        Me.HideCheckBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HideCheckBox.Location = New System.Drawing.Point(12, 87)
        Me.HideCheckBox.Name = "chkHide"
        Me.HideCheckBox.Size = New System.Drawing.Size(215, 18)
        Me.HideCheckBox.TabIndex = 4
        Me.HideCheckBox.Text = "Do not show this message again"
        Me.HideCheckBox.UseVisualStyleBackColor = True
        '
        'CountdownTimer
        '
        Me.CountdownTimer.Interval = 1000
        '
        'CountdownLabel
        '
        Me.CountdownLabel.Location = New System.Drawing.Point(12, 84)
        Me.CountdownLabel.Name = "Label2"
        Me.CountdownLabel.Size = New System.Drawing.Size(203, 21)
        Me.CountdownLabel.TabIndex = 6
        Me.CountdownLabel.Text = "this dialog will close in 10s"
        Me.CountdownLabel.Visible = False
        '
        'IconBox
        '
        Me.IconBox.Location = New System.Drawing.Point(8, 7)
        Me.IconBox.Name = "PictureBox2"
        Me.IconBox.Size = New System.Drawing.Size(32, 32)
        Me.IconBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IconBox.TabIndex = 7
        Me.IconBox.TabStop = False
        '
        'TipDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(325, 118)
        Me.Controls.Add(Me.IconBox)
        Me.Controls.Add(Me.CountdownLabel)
        Me.Controls.Add(Me.HideCheckBox)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TipDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Information..."
        CType(Me.IconBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
