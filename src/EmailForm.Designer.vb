<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmailForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EmailForm))
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.EmailBody = New System.Windows.Forms.TextBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.No
        Me.CloseButton.Location = New System.Drawing.Point(403, 321)
        Me.CloseButton.Name = StringDecoder.DecodeString("", 61678)
        Me.CloseButton.Size = New System.Drawing.Size(72, 24)
        Me.CloseButton.TabIndex = 7
        Me.CloseButton.Text = StringDecoder.DecodeString("", 60409)
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Location = New System.Drawing.Point(325, 321)
        Me.SaveButton.Name = StringDecoder.DecodeString("", 62999)
        Me.SaveButton.Size = New System.Drawing.Size(72, 24)
        Me.SaveButton.TabIndex = 8
        Me.SaveButton.Text = StringDecoder.DecodeString("", 60902)
        '
        'EmailBody
        '
        Me.EmailBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.EmailBody.Location = New System.Drawing.Point(12, 32)
        Me.EmailBody.Multiline = True
        Me.EmailBody.Name = StringDecoder.DecodeString("", 57568)
        Me.EmailBody.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.EmailBody.Size = New System.Drawing.Size(463, 283)
        Me.EmailBody.TabIndex = 9
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(12, 9)
        Me.TitleLabel.Name = StringDecoder.DecodeString("", 62507)
        Me.TitleLabel.Size = New System.Drawing.Size(460, 20)
        Me.TitleLabel.TabIndex = 10
        Me.TitleLabel.Text = StringDecoder.DecodeString("", 63624)
        '
        'EmailForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 354)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.EmailBody)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Name = StringDecoder.DecodeString("", 58700)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.DecodeString("", 60031)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents EmailBody As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label

End Class
