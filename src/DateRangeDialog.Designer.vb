<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DateRangeDialog
	Inherits System.Windows.Forms.Form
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
	Friend WithEvents DateStartPicker As System.Windows.Forms.DateTimePicker
	Friend WithEvents DateLabel As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.OkButton = New System.Windows.Forms.Button
        Me.DateStartPicker = New System.Windows.Forms.DateTimePicker
        Me.DateLabel = New System.Windows.Forms.Label
        Me.TimeStartPicker = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(237, 44)
        Me.OkButton.Name = "OK_Button"
        Me.OkButton.Size = New System.Drawing.Size(67, 23)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "O.K."
        '
        'DateStartPicker
        '
        Me.DateStartPicker.CustomFormat = ""
        Me.DateStartPicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateStartPicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateStartPicker.Location = New System.Drawing.Point(121, 12)
        Me.DateStartPicker.Name = "txtDateStart"
        Me.DateStartPicker.Size = New System.Drawing.Size(102, 20)
        Me.DateStartPicker.TabIndex = 6
        Me.DateStartPicker.Value = New Date(2007, 12, 24, 0, 0, 0, 0)
        '
        'DateLabel
        '
        Me.DateLabel.Location = New System.Drawing.Point(12, 16)
        Me.DateLabel.Name = "Label1"
        Me.DateLabel.Size = New System.Drawing.Size(103, 16)
        Me.DateLabel.TabIndex = 7
        Me.DateLabel.Text = "Inizio Data\Orario :"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TimeStartPicker
        '
        Me.TimeStartPicker.CustomFormat = "HH:mm"
        Me.TimeStartPicker.Enabled = False
        Me.TimeStartPicker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TimeStartPicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TimeStartPicker.Location = New System.Drawing.Point(229, 12)
        Me.TimeStartPicker.Name = "txtTimeStart"
        Me.TimeStartPicker.ShowUpDown = True
        Me.TimeStartPicker.Size = New System.Drawing.Size(74, 20)
        Me.TimeStartPicker.TabIndex = 8
        Me.TimeStartPicker.Value = New Date(2007, 12, 24, 0, 0, 0, 0)
        '
        'InputBoxMultidayFirst
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(315, 76)
        Me.Controls.Add(Me.TimeStartPicker)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.DateLabel)
        Me.Controls.Add(Me.DateStartPicker)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputBoxMultidayFirst"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ora di inizio"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TimeStartPicker As System.Windows.Forms.DateTimePicker
#End Region
End Class
