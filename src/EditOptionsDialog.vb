''' <summary>
''' Bulk edit of the appointments a search found (SearchForm.ApplyBulkEdits): each ticked box
''' changes that field on every appointment of the result.
''' </summary>
Public Class EditOptionsDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents StartDateCheck As System.Windows.Forms.CheckBox
    Friend WithEvents StartDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndDateCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EndDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents StartTimeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents StartTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndTimeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EndTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents ColourCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ColourBox As System.Windows.Forms.Label
    Friend WithEvents FlagCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FlagValueCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GroupCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GroupCombo As System.Windows.Forms.ComboBox
    Friend WithEvents AddVariablesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AddVariablesText As System.Windows.Forms.TextBox
    Friend WithEvents DeleteVariablesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DeleteVariablesText As System.Windows.Forms.TextBox
    Friend WithEvents FindReplaceCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FindReplaceFieldCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FindReplaceModeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FindText As System.Windows.Forms.TextBox
    Friend WithEvents ReplaceText As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
        '**** the appointment groups, as the appointment editor lists them (ScheduleForm2.InitializeControls)
        GroupCombo.Items.AddRange(New Object() { _
            AppSettings.FormatText(StringDecoder.DecodeString("", 60456), StringDecoder.DecodeString("", 62070), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61572), StringDecoder.DecodeString("", 61974), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 57466), StringDecoder.DecodeString("", 58777), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 63245), StringDecoder.DecodeString("", 60098), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61792), StringDecoder.DecodeString("", 62935), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61160), StringDecoder.DecodeString("", 58984), "", "", "")})
    End Sub

    Private Sub InitializeComponent()
        Me.StartDateCheck = New System.Windows.Forms.CheckBox
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker
        Me.EndDateCheck = New System.Windows.Forms.CheckBox
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker
        Me.StartTimeCheck = New System.Windows.Forms.CheckBox
        Me.StartTimePicker = New System.Windows.Forms.DateTimePicker
        Me.EndTimeCheck = New System.Windows.Forms.CheckBox
        Me.EndTimePicker = New System.Windows.Forms.DateTimePicker
        Me.ColourCheck = New System.Windows.Forms.CheckBox
        Me.ColourBox = New System.Windows.Forms.Label
        Me.FlagCheck = New System.Windows.Forms.CheckBox
        Me.FlagValueCheck = New System.Windows.Forms.CheckBox
        Me.GroupCheck = New System.Windows.Forms.CheckBox
        Me.GroupCombo = New System.Windows.Forms.ComboBox
        Me.AddVariablesCheck = New System.Windows.Forms.CheckBox
        Me.AddVariablesText = New System.Windows.Forms.TextBox
        Me.DeleteVariablesCheck = New System.Windows.Forms.CheckBox
        Me.DeleteVariablesText = New System.Windows.Forms.TextBox
        Me.FindReplaceCheck = New System.Windows.Forms.CheckBox
        Me.FindReplaceFieldCombo = New System.Windows.Forms.ComboBox
        Me.FindReplaceModeCombo = New System.Windows.Forms.ComboBox
        Me.FindText = New System.Windows.Forms.TextBox
        Me.ReplaceText = New System.Windows.Forms.TextBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelDialogButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'StartDateCheck
        '
        Me.StartDateCheck.Location = New System.Drawing.Point(12, 14)
        Me.StartDateCheck.Name = "StartDateCheck"
        Me.StartDateCheck.Size = New System.Drawing.Size(20, 17)
        Me.StartDateCheck.TabIndex = 0
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.StartDatePicker.Location = New System.Drawing.Point(40, 12)
        Me.StartDatePicker.Name = "StartDatePicker"
        Me.StartDatePicker.Size = New System.Drawing.Size(200, 20)
        Me.StartDatePicker.TabIndex = 1
        '
        'EndDateCheck
        '
        Me.EndDateCheck.Location = New System.Drawing.Point(12, 42)
        Me.EndDateCheck.Name = "EndDateCheck"
        Me.EndDateCheck.Size = New System.Drawing.Size(20, 17)
        Me.EndDateCheck.TabIndex = 2
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.EndDatePicker.Location = New System.Drawing.Point(40, 40)
        Me.EndDatePicker.Name = "EndDatePicker"
        Me.EndDatePicker.Size = New System.Drawing.Size(200, 20)
        Me.EndDatePicker.TabIndex = 3
        '
        'StartTimeCheck
        '
        Me.StartTimeCheck.Location = New System.Drawing.Point(12, 70)
        Me.StartTimeCheck.Name = "StartTimeCheck"
        Me.StartTimeCheck.Size = New System.Drawing.Size(20, 17)
        Me.StartTimeCheck.TabIndex = 4
        '
        'StartTimePicker
        '
        Me.StartTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.StartTimePicker.ShowUpDown = True
        Me.StartTimePicker.Location = New System.Drawing.Point(40, 68)
        Me.StartTimePicker.Name = "StartTimePicker"
        Me.StartTimePicker.Size = New System.Drawing.Size(200, 20)
        Me.StartTimePicker.TabIndex = 5
        '
        'EndTimeCheck
        '
        Me.EndTimeCheck.Location = New System.Drawing.Point(12, 98)
        Me.EndTimeCheck.Name = "EndTimeCheck"
        Me.EndTimeCheck.Size = New System.Drawing.Size(20, 17)
        Me.EndTimeCheck.TabIndex = 6
        '
        'EndTimePicker
        '
        Me.EndTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.EndTimePicker.ShowUpDown = True
        Me.EndTimePicker.Location = New System.Drawing.Point(40, 96)
        Me.EndTimePicker.Name = "EndTimePicker"
        Me.EndTimePicker.Size = New System.Drawing.Size(200, 20)
        Me.EndTimePicker.TabIndex = 7
        '
        'ColourCheck
        '
        Me.ColourCheck.Location = New System.Drawing.Point(12, 126)
        Me.ColourCheck.Name = "ColourCheck"
        Me.ColourCheck.Size = New System.Drawing.Size(20, 17)
        Me.ColourCheck.TabIndex = 8
        '
        'ColourBox
        '
        Me.ColourBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ColourBox.Location = New System.Drawing.Point(40, 124)
        Me.ColourBox.Name = "ColourBox"
        Me.ColourBox.Size = New System.Drawing.Size(200, 20)
        Me.ColourBox.TabIndex = 9
        '
        'FlagCheck
        '
        Me.FlagCheck.Location = New System.Drawing.Point(12, 154)
        Me.FlagCheck.Name = "FlagCheck"
        Me.FlagCheck.Size = New System.Drawing.Size(20, 17)
        Me.FlagCheck.TabIndex = 10
        '
        'FlagValueCheck
        '
        Me.FlagValueCheck.Location = New System.Drawing.Point(40, 154)
        Me.FlagValueCheck.Name = "FlagValueCheck"
        Me.FlagValueCheck.Size = New System.Drawing.Size(200, 17)
        Me.FlagValueCheck.TabIndex = 11
        '
        'GroupCheck
        '
        Me.GroupCheck.Location = New System.Drawing.Point(12, 182)
        Me.GroupCheck.Name = "GroupCheck"
        Me.GroupCheck.Size = New System.Drawing.Size(20, 17)
        Me.GroupCheck.TabIndex = 12
        '
        'GroupCombo
        '
        Me.GroupCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupCombo.Location = New System.Drawing.Point(40, 180)
        Me.GroupCombo.Name = "GroupCombo"
        Me.GroupCombo.Size = New System.Drawing.Size(200, 21)
        Me.GroupCombo.TabIndex = 13
        '
        'AddVariablesCheck
        '
        Me.AddVariablesCheck.Location = New System.Drawing.Point(12, 210)
        Me.AddVariablesCheck.Name = "AddVariablesCheck"
        Me.AddVariablesCheck.Size = New System.Drawing.Size(20, 17)
        Me.AddVariablesCheck.TabIndex = 14
        '
        'AddVariablesText
        '
        Me.AddVariablesText.Location = New System.Drawing.Point(40, 208)
        Me.AddVariablesText.Name = "AddVariablesText"
        Me.AddVariablesText.Size = New System.Drawing.Size(200, 20)
        Me.AddVariablesText.TabIndex = 15
        '
        'DeleteVariablesCheck
        '
        Me.DeleteVariablesCheck.Location = New System.Drawing.Point(12, 238)
        Me.DeleteVariablesCheck.Name = "DeleteVariablesCheck"
        Me.DeleteVariablesCheck.Size = New System.Drawing.Size(20, 17)
        Me.DeleteVariablesCheck.TabIndex = 16
        '
        'DeleteVariablesText
        '
        Me.DeleteVariablesText.Location = New System.Drawing.Point(40, 236)
        Me.DeleteVariablesText.Name = "DeleteVariablesText"
        Me.DeleteVariablesText.Size = New System.Drawing.Size(200, 20)
        Me.DeleteVariablesText.TabIndex = 17
        '
        'FindReplaceCheck
        '
        Me.FindReplaceCheck.Location = New System.Drawing.Point(12, 266)
        Me.FindReplaceCheck.Name = "FindReplaceCheck"
        Me.FindReplaceCheck.Size = New System.Drawing.Size(20, 17)
        Me.FindReplaceCheck.TabIndex = 18
        '
        'FindReplaceFieldCombo
        '
        Me.FindReplaceFieldCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FindReplaceFieldCombo.Items.AddRange(New Object() {"", "", "", "", "", "", "", "", "", "", "", "", ""})
        Me.FindReplaceFieldCombo.Location = New System.Drawing.Point(40, 264)
        Me.FindReplaceFieldCombo.Name = "FindReplaceFieldCombo"
        Me.FindReplaceFieldCombo.Size = New System.Drawing.Size(200, 21)
        Me.FindReplaceFieldCombo.TabIndex = 19
        '
        'FindReplaceModeCombo
        '
        Me.FindReplaceModeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FindReplaceModeCombo.Items.AddRange(New Object() {"Replace", "Append", "Prepend", "Replace with"})
        Me.FindReplaceModeCombo.Location = New System.Drawing.Point(40, 292)
        Me.FindReplaceModeCombo.Name = "FindReplaceModeCombo"
        Me.FindReplaceModeCombo.Size = New System.Drawing.Size(200, 21)
        Me.FindReplaceModeCombo.TabIndex = 20
        '
        'FindText
        '
        Me.FindText.Location = New System.Drawing.Point(40, 320)
        Me.FindText.Name = "FindText"
        Me.FindText.Size = New System.Drawing.Size(200, 20)
        Me.FindText.TabIndex = 21
        '
        'ReplaceText
        '
        Me.ReplaceText.Location = New System.Drawing.Point(40, 348)
        Me.ReplaceText.Name = "ReplaceText"
        Me.ReplaceText.Size = New System.Drawing.Size(200, 20)
        Me.ReplaceText.TabIndex = 22
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(84, 380)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 23
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelDialogButton.Location = New System.Drawing.Point(165, 380)
        Me.CancelDialogButton.Name = "CancelDialogButton"
        Me.CancelDialogButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelDialogButton.TabIndex = 24
        '
        'EditOptionsDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.CancelDialogButton
        Me.ClientSize = New System.Drawing.Size(254, 415)
        Me.Controls.Add(Me.StartDateCheck)
        Me.Controls.Add(Me.StartDatePicker)
        Me.Controls.Add(Me.EndDateCheck)
        Me.Controls.Add(Me.EndDatePicker)
        Me.Controls.Add(Me.StartTimeCheck)
        Me.Controls.Add(Me.StartTimePicker)
        Me.Controls.Add(Me.EndTimeCheck)
        Me.Controls.Add(Me.EndTimePicker)
        Me.Controls.Add(Me.ColourCheck)
        Me.Controls.Add(Me.ColourBox)
        Me.Controls.Add(Me.FlagCheck)
        Me.Controls.Add(Me.FlagValueCheck)
        Me.Controls.Add(Me.GroupCheck)
        Me.Controls.Add(Me.GroupCombo)
        Me.Controls.Add(Me.AddVariablesCheck)
        Me.Controls.Add(Me.AddVariablesText)
        Me.Controls.Add(Me.DeleteVariablesCheck)
        Me.Controls.Add(Me.DeleteVariablesText)
        Me.Controls.Add(Me.FindReplaceCheck)
        Me.Controls.Add(Me.FindReplaceFieldCombo)
        Me.Controls.Add(Me.FindReplaceModeCombo)
        Me.Controls.Add(Me.FindText)
        Me.Controls.Add(Me.ReplaceText)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditOptionsDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    '**** pick the colour given to the appointments
    Private Sub ColourBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColourBox.Click
        Dim dlg As New System.Windows.Forms.ColorDialog
        dlg.Color = ColourBox.BackColor
        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ColourBox.BackColor = dlg.Color
        End If
        dlg.Dispose()
    End Sub

End Class
