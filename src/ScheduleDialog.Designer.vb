Partial Class ScheduleDialog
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
    Friend WithEvents _txtTimeEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents _txtTimeStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents _cmdCancel As System.Windows.Forms.Button
    Friend WithEvents _cmdOK As System.Windows.Forms.Button
    Friend WithEvents _txtDay As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScheduleDialog))
        Me._txtTimeEnd = New System.Windows.Forms.DateTimePicker
        Me._txtTimeStart = New System.Windows.Forms.DateTimePicker
        Me._txtDay = New System.Windows.Forms.ComboBox
        Me._cmdCancel = New System.Windows.Forms.Button
        Me._cmdOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtTimeEnd
        '
        Me._txtTimeEnd.CustomFormat = Global.JallaTo.strings.mvar_617
        Me._txtTimeEnd.Font = New System.Drawing.Font(Global.JallaTo.strings.mvar_588, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtTimeEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me._txtTimeEnd.Location = New System.Drawing.Point(238, 13)
        Me._txtTimeEnd.Name = Global.JallaTo.strings.mvar_872
        Me._txtTimeEnd.ShowUpDown = True
        Me._txtTimeEnd.Size = New System.Drawing.Size(88, 20)
        Me._txtTimeEnd.TabIndex = 2
        Me._txtTimeEnd.Value = New Date(2001, 1, 1, 0, 0, 0, 0)
        '
        'txtTimeStart
        '
        Me._txtTimeStart.CustomFormat = Global.JallaTo.strings.mvar_617
        Me._txtTimeStart.Font = New System.Drawing.Font(Global.JallaTo.strings.mvar_588, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._txtTimeStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me._txtTimeStart.Location = New System.Drawing.Point(144, 13)
        Me._txtTimeStart.Name = Global.JallaTo.strings.mvar_611
        Me._txtTimeStart.ShowUpDown = True
        Me._txtTimeStart.Size = New System.Drawing.Size(88, 20)
        Me._txtTimeStart.TabIndex = 1
        Me._txtTimeStart.Value = New Date(2001, 1, 1, 0, 0, 0, 0)
        '
        'txtDay
        '
        Me._txtDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._txtDay.Items.AddRange(New Object() {Global.JallaTo.strings.mvar_851, Global.JallaTo.strings.mvar_566, Global.JallaTo.strings.mvar_885, Global.JallaTo.strings.mvar_886, Global.JallaTo.strings.mvar_506, Global.JallaTo.strings.mvar_476, Global.JallaTo.strings.mvar_869, Global.JallaTo.strings.mvar_548, Global.JallaTo.strings.mvar_575})
        Me._txtDay.Location = New System.Drawing.Point(10, 12)
        Me._txtDay.Name = Global.JallaTo.strings.mvar_820
        Me._txtDay.Size = New System.Drawing.Size(128, 21)
        Me._txtDay.TabIndex = 0
        '
        'cmdCancel
        '
        Me._cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._cmdCancel.ImageIndex = 0
        Me._cmdCancel.Location = New System.Drawing.Point(254, 44)
        Me._cmdCancel.Name = Global.JallaTo.strings.mvar_493
        Me._cmdCancel.Size = New System.Drawing.Size(72, 24)
        Me._cmdCancel.TabIndex = 4
        Me._cmdCancel.Text = Global.JallaTo.strings.mvar_775
        '
        'cmdOK
        '
        Me._cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me._cmdOK.Location = New System.Drawing.Point(176, 44)
        Me._cmdOK.Name = Global.JallaTo.strings.mvar_693
        Me._cmdOK.Size = New System.Drawing.Size(72, 24)
        Me._cmdOK.TabIndex = 3
        Me._cmdOK.Text = Global.JallaTo.strings.mvar_862
        '
        'ScheduleDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(338, 80)
        Me.Controls.Add(Me._txtDay)
        Me.Controls.Add(Me._cmdCancel)
        Me.Controls.Add(Me._cmdOK)
        Me.Controls.Add(Me._txtTimeEnd)
        Me.Controls.Add(Me._txtTimeStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Global.JallaTo.strings.mvar_913
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Global.JallaTo.strings.mvar_564
        Me.ResumeLayout(False)

    End Sub
End Class
