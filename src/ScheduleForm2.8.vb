' Fills a scheduling form for one event record and puts it back to defaults. ResetForm clears the
' fields and builds the default date range from the date selected on the main form. It then
' applies values stored for the current display page, and picks a time zone from the company
' setting. LoadRecord always calls ResetForm first, reads the event through JallaTo.modSQL, and
' passes the first row to PopulateFromRow. It then sets which edit controls are enabled from the
' lock state and AppSettings.Comment. Any load failure closes the form.
Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    Private Sub ResetForm(Optional ByVal clear As Boolean = False)
        Dim endHour As Integer
        Dim dayMode As Double
        Dim startHour As Integer

        ' When clear is True the ID box keeps whatever it showed. LoadRecord relies on this: with
        ' FirstRow True it never writes the ID itself.
        If Not clear Then
            IdTextBox.Text = "N/A"
        End If

        CategoryComboBox2.Text = "N/A"
        FolderCombo.Text = ""
        DescriptionTextBox2.Text = ""
        TypeComboBox.Text = ""

        StartTimePicker.Value = Convert.ToDateTime("01/01/1900")
        EndTimePicker.Value = Convert.ToDateTime("01/01/1900")

        ' Both dates are taken from the main form's date, cut to the short date, so any time of
        ' day is dropped. For day D the range is D to D+1.
        StartDatePicker.Value = Convert.ToDateTime(FormatDateTime(Reporting.MainForm.AppContext.DatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate))
        EndDatePicker.Value = Convert.ToDateTime(FormatDateTime(DateAdd(DateInterval.Day, 1, Reporting.MainForm.AppContext.DatePicker.Value), Microsoft.VisualBasic.DateFormat.ShortDate))

        AppSettings.GetDayWindow(startHour, endHour, dayMode)

        ' When dayMode is not 1, the date pickers are overwritten too. Both start and end then
        ' fall on day D, at the start and end values from GetDayWindow, not on D+1.
        If dayMode <> 1 Then
            StartTimePicker.Value = Convert.ToDateTime(FormatDateTime(Reporting.MainForm.AppContext.DatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & AppSettings.MinutesToTime(startHour))
            StartDatePicker.Value = Convert.ToDateTime(FormatDateTime(Reporting.MainForm.AppContext.DatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & AppSettings.MinutesToTime(startHour))
            EndTimePicker.Value = Convert.ToDateTime(FormatDateTime(Reporting.MainForm.AppContext.DatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & AppSettings.MinutesToTime(endHour))
            EndDatePicker.Value = Convert.ToDateTime(FormatDateTime(Reporting.MainForm.AppContext.DatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & AppSettings.MinutesToTime(endHour))
        End If

        If AppSettings.SettingValue(StringDecoder.DecodeString("", 61885)) = StringDecoder.DecodeString("", 61084) Then
            FilterTextBox.Text = StringDecoder.DecodeString("", 58938)
            CategoryComboBox.SelectedIndex = 1
        End If

        ' These fields are cleared on every reset, so nothing carries over from a record loaded
        ' earlier.
        _isDirty2 = False
        _highlightKeys = ""
        _sourceText = ""
        _dayIdsSecondary = ""
        _editedText = ""
        _emailAddress = ""
        _imagePath = ""

        ' The defaults set from here on are only fallbacks. The settings read below can override
        ' them.
        SortCombo.SelectedIndex = 5
        AllDayCheck.Checked = False

        TypeComboBox.BackColor = Color.White
        TypeComboBox.ForeColor = Color.Black
        StatusLabel.BackColor = Color.White
        AccentLabel.BackColor = Color.Black
        LanguageCombo.SelectedIndex = 0
        GroupCombo.SelectedIndex = 0
        AlarmTypeComboBox.SelectedIndex = 0
        AlarmPeriodComboBox.SelectedIndex = 0
        AlarmFromComboBox.SelectedIndex = 0

        DetailLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63201), StringDecoder.DecodeString("", 59782), "", "", "") & StringDecoder.DecodeString("", 59937)
        NameLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60827), StringDecoder.DecodeString("", 63173), "", "", "") & StringDecoder.DecodeString("", 62754)

        CategoryComboBox2.Text = "N/A"
        CommentTextBox.Text = "N/A"
        CodeTextBox.Text = "N/A"
        ValueBox.Text = "N/A"

        If AppSettings.SettingValue(StringDecoder.DecodeString("", 62472)) = StringDecoder.DecodeString("", 61084) Then EnabledCheckBox.Checked = True
        SetOption(2)

        ' Each stored value's key is a prefix plus AppSettings.DisplayPage, so each display page
        ' keeps its own size, colours and list choices. An empty value leaves the default in
        ' place.
        Dim WindowSize As String
        WindowSize = AppSettings.SettingValue(StringDecoder.DecodeString("", 60547) & CStr(AppSettings.DisplayPage))
        If Len(WindowSize) > 0 Then SetOption(CInt(WindowSize))

        Dim NewColor As String
        NewColor = ""
        NewColor = AppSettings.SettingValue(StringDecoder.DecodeString("", 61774) & CStr(AppSettings.DisplayPage))
        If Len(NewColor) > 0 Then
            ' Colours are stored as Win32 colour integers. The status and accent labels copy the
            ' combo's back and fore colours, so the labels always match the combo.
            TypeComboBox.BackColor = ColorTranslator.FromWin32(CInt(NewColor))
            StatusLabel.BackColor = TypeComboBox.BackColor
        End If

        NewColor = AppSettings.SettingValue(StringDecoder.DecodeString("", 58012) & CStr(AppSettings.DisplayPage))
        If Len(NewColor) > 0 Then
            TypeComboBox.ForeColor = ColorTranslator.FromWin32(CInt(NewColor))
            AccentLabel.BackColor = TypeComboBox.ForeColor
        End If

        NewColor = AppSettings.SettingValue(StringDecoder.DecodeString("", 62166) & CStr(AppSettings.DisplayPage))
        If Len(NewColor) > 0 Then LanguageCombo.SelectedIndex = CInt(NewColor)

        NewColor = AppSettings.SettingValue(StringDecoder.DecodeString("", 59060) & CStr(AppSettings.DisplayPage))
        If Len(NewColor) > 0 Then GroupCombo.SelectedIndex = CInt(NewColor)

        NewColor = AppSettings.SettingValue(StringDecoder.DecodeString("", 59063) & CStr(AppSettings.DisplayPage))
        If Len(NewColor) > 0 Then AlarmTypeComboBox.SelectedIndex = CInt(NewColor)

        NewColor = AppSettings.SettingValue(StringDecoder.DecodeString("", 61246) & CStr(AppSettings.DisplayPage))
        If Len(NewColor) > 0 Then AlarmPeriodComboBox.SelectedIndex = CInt(NewColor)

        NewColor = AppSettings.SettingValue(StringDecoder.DecodeString("", 59701) & CStr(AppSettings.DisplayPage))
        If Len(NewColor) > 0 Then AlarmFromComboBox.SelectedIndex = CInt(NewColor)

        ' The company time zone comes from the INI file. It is used only when it is numeric and
        ' the shared time zone table has been loaded; otherwise the first entry is selected.
        Dim Type_CompanyTimeZone As String = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 60861))
        If IsNumeric(Type_CompanyTimeZone) And Not (JallaTo.modSQL.Global_DataTable_TimeZones Is Nothing) Then
            Try
                ' The filter is a fixed prefix followed by the numeric value. Only the first
                ' matching row is used. If no rows match, SelectionComboBox keeps its current
                ' text. An error in the lookup falls back to index 0.
                Dim zoneRows As DataRow() = JallaTo.modSQL.Global_DataTable_TimeZones.Select(StringDecoder.DecodeString("", 61053) & Type_CompanyTimeZone)
                For Each zoneRow As DataRow In zoneRows
                    SelectionComboBox.Text = CStr(zoneRow(StringDecoder.DecodeString("", 58440)))
                    Exit For
                Next
            Catch ex As Exception
                SelectionComboBox.SelectedIndex = 0
            End Try
        Else
            SelectionComboBox.SelectedIndex = 0
        End If

        ' A TimeZoneId of 0 locks the selector. The value chosen above is still shown.
        If AppSettings.TimeZoneId = 0 Then SelectionComboBox.Enabled = False

        ' Save is disabled last, so the changes made during the reset are not treated as unsaved
        ' edits.
        SaveButton.Enabled = False
    End Sub

    ''' <summary>
    ''' FirstRow is passed straight to ResetForm. When it is True, the ID box keeps its old text and
    ''' the comment box is forced back to N/A after the row is loaded.
    ''' </summary>
    Private Sub LoadRecord(ByVal eventId As Integer, Optional ByVal FirstRow As Boolean = False)
        Me.ResetForm(FirstRow)

        Try
            ' eventId is an Integer, so only digits are added to the query text.
            Dim Event_SQL_CMD_1 As String = StringDecoder.DecodeString("", 60351) & CStr(eventId) & ""
            Dim resultSet As DataSet = Nothing
            Dim Event_All_DataSet_1 As DataSet = JallaTo.modSQL.SQL_Read_DataSet(Event_SQL_CMD_1, resultSet, True, False, False, False)

            ' A result with no tables means nothing was returned. The form tells the user and
            ' closes without showing empty fields.
            If Event_All_DataSet_1.Tables.Count = 0 Then
                MessageBox.Show("It appears there are no reports with the same name, for the selected date range, in the database.", "Report Viewing Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Close()
                Exit Sub
            End If

            Dim ResultsRowsArr As DataRow() = Event_All_DataSet_1.Tables(0).Select()

            ' An upper bound of 0 or more means at least one row. Only the first row is kept in
            ' _currentRow and shown.
            If ResultsRowsArr.GetUpperBound(0) >= 0 Then
                _currentRow = ResultsRowsArr(0)

                If Not FirstRow Then IdTextBox.Text = eventId.ToString

                Me.PopulateFromRow(_currentRow, False)

                StartDatePicker.Value = StartDatePicker.Value
                EndDatePicker.Value = EndDatePicker.Value

                If FirstRow Then CommentTextBox.Text = "N/A"

                SaveButton.Enabled = False

                ' _buttonsLocked takes priority and disables editing. If it is False but
                ' AppSettings.IsLocked is True, neither branch runs and this method leaves the
                ' edit controls as they are.
                If _buttonsLocked Then
                    Me.DisableEditing()
                ElseIf Not AppSettings.IsLocked Then
                    Me.EnableEditing()
                    ApplyButton3.Enabled = True
                    EditButton.Enabled = True
                    ContextDeleteItem.Enabled = True
                    ContextEditItem.Enabled = True
                    PasteMenuItem.Enabled = True

                    ' The comment is used as a set of flags, and only its first three characters
                    ' are checked. Position 2 controls Apply. Positions 0 and 1 together control
                    ' Edit. Position 0 alone controls the context menu items. For example, if all
                    ' three positions equal the marker, all five controls end up disabled.
                    If Len(AppSettings.Comment) > 3 Then
                        If AppSettings.Comment.Substring(2, 1) = StringDecoder.DecodeString("", 57356) Then ApplyButton3.Enabled = False
                        If AppSettings.Comment.Substring(0, 1) = StringDecoder.DecodeString("", 57356) And AppSettings.Comment.Substring(1, 1) = StringDecoder.DecodeString("", 57356) Then EditButton.Enabled = False
                        If AppSettings.Comment.Substring(0, 1) = StringDecoder.DecodeString("", 57356) Then
                            ContextDeleteItem.Enabled = False
                            ContextEditItem.Enabled = False
                            PasteMenuItem.Enabled = False
                        End If
                    End If
                End If

                SaveMenuItem2.Enabled = True
            Else
                MsgBox(StringDecoder.DecodeString("", 59137), MsgBoxStyle.OkOnly)
                Close()
            End If

        Catch exc As Exception
            ' On any error, the message shows Err.Number and Err.Description. ResetForm(False)
            ' then sets the ID box to N/A before the form closes.
            MsgBox(StringDecoder.DecodeString("", 57749) & CStr(Err.Number) & StringDecoder.DecodeString("", 61701) & Err.Description, MsgBoxStyle.Critical, StringDecoder.DecodeString("", 61894))
            Me.ResetForm(False)
            Close()
        End Try
    End Sub

End Class
