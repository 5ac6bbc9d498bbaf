<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PromptForm
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PromptForm))
        Me.YesButton = New System.Windows.Forms.Button()
        Me.NoButton = New System.Windows.Forms.Button()
        Me.CountdownTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LogTextBox = New System.Windows.Forms.TextBox()
        Me.ActionComboBox = New System.Windows.Forms.ComboBox()
        Me.IconPictureBox = New System.Windows.Forms.PictureBox()
        Me.MessageLabel = New System.Windows.Forms.Label()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'YesButton
        '
        Me.YesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.YesButton.ImageIndex = 0
        Me.YesButton.Location = New System.Drawing.Point(289, 130)
        Me.YesButton.Name = StringDecoder.DecodeString("", 63273)
        Me.YesButton.Size = New System.Drawing.Size(85, 24)
        Me.YesButton.TabIndex = 3
        Me.YesButton.Text = StringDecoder.DecodeString("", 61745)
        '
        'NoButton
        '
        Me.NoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.NoButton.Location = New System.Drawing.Point(380, 130)
        Me.NoButton.Name = StringDecoder.DecodeString("", 59877)
        Me.NoButton.Size = New System.Drawing.Size(85, 24)
        Me.NoButton.TabIndex = 4
        Me.NoButton.Text = StringDecoder.DecodeString("", 57523)
        '
        'CountdownTimer
        '
        Me.CountdownTimer.Interval = 1000
        '
        'LogTextBox
        '
        Me.LogTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogTextBox.BackColor = System.Drawing.Color.White
        Me.LogTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LogTextBox.Location = New System.Drawing.Point(69, 12)
        Me.LogTextBox.Multiline = True
        Me.LogTextBox.Name = StringDecoder.DecodeString("", 62066)
        Me.LogTextBox.ReadOnly = True
        Me.LogTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LogTextBox.Size = New System.Drawing.Size(395, 94)
        Me.LogTextBox.TabIndex = 0
        '
        'ActionComboBox
        '
        Me.ActionComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActionComboBox.FormattingEnabled = True
        Me.ActionComboBox.Location = New System.Drawing.Point(12, 131)
        Me.ActionComboBox.Name = StringDecoder.DecodeString("", 62257)
        Me.ActionComboBox.Size = New System.Drawing.Size(212, 21)
        Me.ActionComboBox.TabIndex = 6
        '
        'IconPictureBox
        '
        Me.IconPictureBox.BackColor = System.Drawing.Color.White
        Me.IconPictureBox.Location = New System.Drawing.Point(12, 12)
        Me.IconPictureBox.Name = StringDecoder.DecodeString("", 61134)
        Me.IconPictureBox.Size = New System.Drawing.Size(40, 40)
        Me.IconPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IconPictureBox.TabIndex = 8
        Me.IconPictureBox.TabStop = False
        '
        'MessageLabel
        '
        Me.MessageLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageLabel.BackColor = System.Drawing.Color.White
        Me.MessageLabel.Location = New System.Drawing.Point(0, -1)
        Me.MessageLabel.Name = StringDecoder.DecodeString("", 58779)
        Me.MessageLabel.Size = New System.Drawing.Size(477, 119)
        Me.MessageLabel.TabIndex = 9
        '
        'PromptForm
        '
        Me.AcceptButton = Me.YesButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.NoButton
        Me.ClientSize = New System.Drawing.Size(476, 166)
        Me.Controls.Add(Me.IconPictureBox)
        Me.Controls.Add(Me.ActionComboBox)
        Me.Controls.Add(Me.LogTextBox)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.MessageLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.DecodeString("", 58814)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringDecoder.DecodeString("", 58085)
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents YesButton As System.Windows.Forms.Button
    Friend WithEvents NoButton As System.Windows.Forms.Button
    Friend WithEvents CountdownTimer As System.Windows.Forms.Timer
    Friend WithEvents LogTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ActionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
End Class
