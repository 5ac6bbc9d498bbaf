<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsDialog))
        Me.ButtonLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.FirstCheckBox = New System.Windows.Forms.CheckBox()
        Me.SecondCheckBox = New System.Windows.Forms.CheckBox()
        Me.ThirdCheckBox = New System.Windows.Forms.CheckBox()
        Me.FourthCheckBox = New System.Windows.Forms.CheckBox()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.ButtonLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonLayoutPanel
        '
        Me.ButtonLayoutPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLayoutPanel.ColumnCount = 2
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonLayoutPanel.Controls.Add(Me.OkBtn, 0, 0)
        Me.ButtonLayoutPanel.Controls.Add(Me.CancelBtn, 1, 0)
        Me.ButtonLayoutPanel.Location = New System.Drawing.Point(202, 143)
        Me.ButtonLayoutPanel.Name = StringDecoder.DecodeString("", 57424)
        Me.ButtonLayoutPanel.RowCount = 1
        Me.ButtonLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ButtonLayoutPanel.Size = New System.Drawing.Size(146, 29)
        Me.ButtonLayoutPanel.TabIndex = 0
        '
        'OkBtn
        '
        Me.OkBtn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OkBtn.Location = New System.Drawing.Point(3, 3)
        Me.OkBtn.Name = StringDecoder.DecodeString("", 60109)
        Me.OkBtn.Size = New System.Drawing.Size(67, 23)
        Me.OkBtn.TabIndex = 0
        Me.OkBtn.Text = StringDecoder.DecodeString("", 63643)
        '
        'CancelBtn
        '
        Me.CancelBtn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(76, 3)
        Me.CancelBtn.Name = StringDecoder.DecodeString("", 58229)
        Me.CancelBtn.Size = New System.Drawing.Size(67, 23)
        Me.CancelBtn.TabIndex = 1
        Me.CancelBtn.Text = StringDecoder.DecodeString("", 59682)
        '
        'FirstCheckBox
        '
        Me.FirstCheckBox.Location = New System.Drawing.Point(30, 47)
        Me.FirstCheckBox.Name = StringDecoder.DecodeString("", 58614)
        Me.FirstCheckBox.Size = New System.Drawing.Size(307, 17)
        Me.FirstCheckBox.TabIndex = 1
        Me.FirstCheckBox.Text = StringDecoder.DecodeString("", 61713)
        Me.FirstCheckBox.UseVisualStyleBackColor = True
        '
        'SecondCheckBox
        '
        Me.SecondCheckBox.Location = New System.Drawing.Point(30, 116)
        Me.SecondCheckBox.Name = StringDecoder.DecodeString("", 63649)
        Me.SecondCheckBox.Size = New System.Drawing.Size(310, 17)
        Me.SecondCheckBox.TabIndex = 2
        Me.SecondCheckBox.Text = StringDecoder.DecodeString("", 60362)
        Me.SecondCheckBox.UseVisualStyleBackColor = True
        '
        'ThirdCheckBox
        '
        Me.ThirdCheckBox.Location = New System.Drawing.Point(30, 70)
        Me.ThirdCheckBox.Name = StringDecoder.DecodeString("", 60395)
        Me.ThirdCheckBox.Size = New System.Drawing.Size(307, 17)
        Me.ThirdCheckBox.TabIndex = 3
        Me.ThirdCheckBox.Text = StringDecoder.DecodeString("", 58270)
        Me.ThirdCheckBox.UseVisualStyleBackColor = True
        '
        'FourthCheckBox
        '
        Me.FourthCheckBox.Location = New System.Drawing.Point(30, 93)
        Me.FourthCheckBox.Name = StringDecoder.DecodeString("", 58912)
        Me.FourthCheckBox.Size = New System.Drawing.Size(307, 17)
        Me.FourthCheckBox.TabIndex = 4
        Me.FourthCheckBox.Text = StringDecoder.DecodeString("", 61092)
        Me.FourthCheckBox.UseVisualStyleBackColor = True
        '
        'MessageLabel
        '
        Me.MessageLabel.Location = New System.Drawing.Point(12, 9)
        Me.MessageLabel.Name = StringDecoder.DecodeString("", 58779)
        Me.MessageLabel.Size = New System.Drawing.Size(328, 34)
        Me.MessageLabel.TabIndex = 5
        Me.MessageLabel.Text = StringDecoder.DecodeString("", 61911)
        '
        'SettingsDialog
        '
        Me.AcceptButton = Me.OkBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(352, 176)
        Me.Controls.Add(Me.MessageLabel)
        Me.Controls.Add(Me.FourthCheckBox)
        Me.Controls.Add(Me.ThirdCheckBox)
        Me.Controls.Add(Me.SecondCheckBox)
        Me.Controls.Add(Me.FirstCheckBox)
        Me.Controls.Add(Me.ButtonLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.DecodeString("", 58689)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = StringDecoder.DecodeString("", 62944)
        Me.ButtonLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OkBtn As System.Windows.Forms.Button
    Friend WithEvents CancelBtn As System.Windows.Forms.Button
    Friend WithEvents FirstCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SecondCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ThirdCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FourthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
End Class
