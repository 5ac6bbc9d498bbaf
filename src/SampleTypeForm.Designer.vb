<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SampleTypeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SampleTypeForm))
        Me.OkButton = New System.Windows.Forms.Button
        Me.PromptLabel = New System.Windows.Forms.Label
        Me.SampleTypeCombo = New System.Windows.Forms.ComboBox
        Me.SamplePictureBox = New System.Windows.Forms.PictureBox
        CType(Me.SamplePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Enabled = False
        Me.OkButton.Location = New System.Drawing.Point(378, 120)
        Me.OkButton.Name = "cmdClose"
        Me.OkButton.Size = New System.Drawing.Size(72, 24)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "&OK"
        '
        'PromptLabel
        '
        Me.PromptLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PromptLabel.Location = New System.Drawing.Point(147, 11)
        Me.PromptLabel.Name = "Label1"
        Me.PromptLabel.Size = New System.Drawing.Size(302, 63)
        Me.PromptLabel.TabIndex = 0
        Me.PromptLabel.Text = "Choose which sample database you want to setup:"
        '
        'SampleTypeCombo
        '
        Me.SampleTypeCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SampleTypeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SampleTypeCombo.FormattingEnabled = True
        Me.SampleTypeCombo.Location = New System.Drawing.Point(150, 81)
        Me.SampleTypeCombo.Name = "cmbSampleType"
        Me.SampleTypeCombo.Size = New System.Drawing.Size(299, 21)
        Me.SampleTypeCombo.TabIndex = 1
        '
        'SamplePictureBox
        '
        Me.SamplePictureBox.Image = My.Resources.Resources.BitmapSecond
        Me.SamplePictureBox.Location = New System.Drawing.Point(12, 9)
        Me.SamplePictureBox.Name = "PictureBox1"
        Me.SamplePictureBox.Size = New System.Drawing.Size(129, 136)
        Me.SamplePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.SamplePictureBox.TabIndex = 22
        Me.SamplePictureBox.TabStop = False
        '
        'frmSample
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 155)
        Me.Controls.Add(Me.SamplePictureBox)
        Me.Controls.Add(Me.SampleTypeCombo)
        Me.Controls.Add(Me.PromptLabel)
        Me.Controls.Add(Me.OkButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSample"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Sample Database"
        CType(Me.SamplePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents PromptLabel As System.Windows.Forms.Label
    Friend WithEvents SampleTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents SamplePictureBox As System.Windows.Forms.PictureBox
End Class
