' Fills the schedule form's controls from one appointment DataRow and decodes an inline image for
' it. For a normal appointment the resource and contact lists are read from the database by the
' row's Appointment_Id. For an exception row they come from the row's own columns instead. Start
' and end are converted through AppSettings.AdjustForTimeZone and split across date and time
' pickers, and two settings decide whether ScheduleEngine recalculates the length and end. The
' resulting lists, flags and paths are left in form fields such as _sourceText, _highlightKeys,
' _completeText and _imagePath.
#Region "Imports"
Imports System.IO
Imports JallaTo
#End Region

Partial Public Class ScheduleForm2
    Inherits Form

    ''' <summary>
    ''' Every column named here must exist in the row. Convert.ToString turns DBNull into an empty
    ''' string, but CInt, CDate and CStr on DBNull throw and end the load partway.
    ''' </summary>
    Private Sub PopulateFromRow(ByVal dr As DataRow, Optional ByVal blIsException As Boolean = False)
        ' The lists are reset first because the loops below append with &=, so a second call would
        ' otherwise add to the previous appointment's entries.
        _sourceText = ""
        _editedText = ""
        _highlightKeys = ""
        Dim strSQL As String = ""

        If Not blIsException Then
            Dim dse As DataSet
            Dim drows() As DataRow

            Dim tempdr As DataRow
            ' get resource(s)
            strSQL = LOADAPPOINTMENTRESOURCES & CStr(dr("Appointment_Id")) & ""
            dse = SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)

            ' Select() with no filter returns every row of the first table, in table order.
            drows = dse.Tables(0).Select()
            For Each tempdr In drows
                ' Each number is bracketed by the separator on both sides. With separator S,
                ' resources 3 and 7 give S3SS7S.
                _sourceText &= LOADAPPOINTMENTRESOURCESSEPARATECHARACTER & CStr(tempdr(RESOURCENUMBER)) & LOADAPPOINTMENTRESOURCESSEPARATECHARACTER
            Next

            ' This copy is taken only in the non-exception branch, so an exception row leaves
            ' _dayIdsSecondary at whatever it held before.
            _dayIdsSecondary = _sourceText

            ' get contact(s)
            strSQL = LOADAPPOINTMENTCONTACTS & CStr(dr("Appointment_Id")) & ""
            dse = SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)

            drows = dse.Tables(0).Select()
            For Each tempdr In drows
                _highlightKeys &= LOADAPPOINTMENTRESOURCESSEPARATECHARACTER & CStr(tempdr(CONTACTNUMBER)) & LOADAPPOINTMENTRESOURCESSEPARATECHARACTER
            Next
        Else
            ' Exception rows already carry both lists in their own columns, so no queries run, and
            ' a null column gives an empty list.
            _sourceText = Convert.ToString(dr(OTHERRESOURCENUMBERS))
            _highlightKeys = Convert.ToString(dr(OTHERCONTACTNUMBERS))
        End If

        _editedText = Convert.ToString(dr(StringDecoder.DecodeString("", 60432)))
        _emailAddress = AppSettings.CleanValue(Convert.ToString(dr(StringDecoder.DecodeString("", 62642))))
        TypeComboBox.Text = AppSettings.CleanValue(Convert.ToString(dr(ALPHAKEY1)))
        DescriptionTextBox2.Text = AppSettings.CleanValue(Convert.ToString(dr(ALPHAKEY2)))
        ' When AppSettings.Comment is longer than 24 characters and its 25th character is a comma,
        ' the description just loaded is blanked.
        If Len(AppSettings.Comment) > 24 Then
            If AppSettings.Comment.Substring(24, 1) = "," Then
                DescriptionTextBox2.Text = ""
            End If
        End If
        ' Index 0 is set before the time zone lookup, so it stays selected when no zone matches or
        ' the lookup fails.
        SelectionComboBox.SelectedIndex = 0
        CodeBox.Text = Convert.ToString(dr(TIMEZONECODE))

        Dim drDateTime() As String
        Try
            ' The appended ",0" supplies a fifth field when the code has exactly four. "1,2,3,4"
            ' becomes index 4 = "0", and "1,2,3,4,5" keeps "5". With fewer than four fields, index
            ' 4 throws and the catch below handles it.
            drDateTime = (CodeBox.Text & ",0").Split(","c)
            If IsNumeric(drDateTime(4)) And Not Global_DataTable_TimeZones Is Nothing Then
                ' Only the first matching zone row is applied.
                For Each drrr As DataRow In Global_DataTable_TimeZones.Select("LDR = " & drDateTime(4))
                    SelectionComboBox.Text = CStr(drrr("Zone"))
                    Exit For
                Next
            End If

        Catch exerr As Exception
            ' The load continues after this message, so the remaining controls are still filled.
            MsgBox("Please note a error: " & Err.Description)
        End Try

        Dim dstartdateGMT As DateTime = AppSettings.AdjustForTimeZone(CDate(dr(STARTDATE)), CStr(dr(TIMEZONECODE)), False, False, True, False, True)
        Dim denddateGMT As DateTime = AppSettings.AdjustForTimeZone(CDate(dr(ENDDATE)), CStr(dr(TIMEZONECODE)), False, False, True, False, True)

        ' The ShortDate round trip leaves only the date at midnight in the date pickers, while the
        ' time pickers keep date and time together. Both parse with the current culture.
        StartDatePicker.Value = Convert.ToDateTime(FormatDateTime(dstartdateGMT, Microsoft.VisualBasic.DateFormat.ShortDate))
        EndDatePicker.Value = Convert.ToDateTime(FormatDateTime(denddateGMT, Microsoft.VisualBasic.DateFormat.ShortDate))
        StartTimePicker.Value = Convert.ToDateTime(FormatDateTime(dstartdateGMT, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(dstartdateGMT, Microsoft.VisualBasic.DateFormat.LongTime))
        EndTimePicker.Value = Convert.ToDateTime(FormatDateTime(denddateGMT, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(denddateGMT, Microsoft.VisualBasic.DateFormat.LongTime))

        ' recalc length
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 61885)) = GlobalSDefaultunassignedrecordskey Then
            ' This block runs only when the first setting equals the unassigned key. The inner
            ' test then picks engine-based minutes over a plain clock difference.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 58452)) = GlobalSDefaultunassignedrecordskey Then
                Dim cc As New ScheduleEngine

                ' Start and end are rebuilt by joining each date picker with its time picker, and
                ' the engine counts minutes for them against the resource list.
                Dim BreakDuration As Long = cc.GetAvailableMinutes(Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), _sourceText, False, DateTime.MinValue, DateTime.MinValue)
                CategoryComboBox.SelectedIndex = 0
                FilterTextBox.Text = CStr(BreakDuration)
                ' tempupdt starts as the current end, and the end pickers are then set from
                ' whatever value it holds after CalculateEndDate.
                Dim tempupdt As DateTime = CDate(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                cc.CalculateEndDate(CDate(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), tempupdt, BreakDuration, _sourceText)
                EndDatePicker.Value = CDate(FormatDateTime(tempupdt, Microsoft.VisualBasic.DateFormat.ShortDate))
                EndTimePicker.Value = tempupdt
                cc = Nothing
                UpdateDurationDisplay()
            Else
                ' The plain length is whole minutes between start and end, so 09:00 to 10:30 gives
                ' 90.
                FilterTextBox.Text = CStr(DateDiff(DateInterval.Minute, Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))))
                UpdateDurationDisplay()
            End If
        End If

        ' This runs after any recalculation, so it measures against the possibly moved end.
        _lastModifiedTicks = DateDiff(DateInterval.Minute, Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))
        ' The stored value is 1-based and the combo index 0-based, so a stored 3 selects index 2.
        LanguageCombo.SelectedIndex = Convert.ToInt32(Convert.ToString(dr(StringDecoder.DecodeString("", 63283)))) - 1

        ' Colors are stored as Win32 color integers and converted here.
        TypeComboBox.BackColor = ColorTranslator.FromWin32(Convert.ToInt32(dr(BACKCOLOR)))
        TypeComboBox.ForeColor = ColorTranslator.FromWin32(Convert.ToInt32(dr(FORECOLOR)))
        ColorSwatch.BackColor = TypeComboBox.BackColor
        StatusLabel.BackColor = TypeComboBox.BackColor
        AccentLabel.BackColor = TypeComboBox.ForeColor
        ' The type number is 1-based, and zero or negative leaves the current selection as it is.
        If Convert.ToInt32(dr(APPOINTMENTTYPENUMBER)) - 1 >= 0 Then GroupCombo.SelectedIndex = Convert.ToInt32(dr(APPOINTMENTTYPENUMBER)) - 1
        DetailLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63201), StringDecoder.DecodeString("", 59782), "", "", "") & StringDecoder.DecodeString("", 60875) & Convert.ToString(dr(StringDecoder.DecodeString("", 60046)))
        DetailLabel.Text = AppSettings.CleanValue(DetailLabel.Text)
        ' If the stored text already began with the same prefix, the label would show it twice,
        ' and this collapses the doubled prefix to one.
        DetailLabel.Text = DetailLabel.Text.Replace(AppSettings.FormatText(StringDecoder.DecodeString("", 63201), StringDecoder.DecodeString("", 59782), "", "", "") & StringDecoder.DecodeString("", 60875) & AppSettings.FormatText(StringDecoder.DecodeString("", 63201), StringDecoder.DecodeString("", 59782), "", "", "") & StringDecoder.DecodeString("", 60875), AppSettings.FormatText(StringDecoder.DecodeString("", 63201), StringDecoder.DecodeString("", 59782), "", "", "") & StringDecoder.DecodeString("", 60875))

        NameLabel.Text = Convert.ToString(dr(SUBJECT))
        NameLabel.Text = AppSettings.CleanValue(NameLabel.Text)
        NameLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60827), StringDecoder.DecodeString("", 63173), "", "", "") & StringDecoder.DecodeString("", 60875) & NameLabel.Text
        ' A non-empty _colorTextHex replaces the computed name label entirely.
        If Len(_colorTextHex) > 0 Then NameLabel.Text = _colorTextHex

        _completeText = Convert.ToString(dr(REPEAT))
        If Len(_completeText) > 0 Then
            ' The repeat text is kept only if it starts with the separator character. Otherwise it
            ' is cleared, so the check box below shows no recurrence.
            If Not (_completeText.Substring(0, 1) = LOADAPPOINTMENTRESOURCESSEPARATECHARACTER) Then _completeText = ""
        End If

        ' _allowCollapse is forced to True only while the check box changes and is then restored,
        ' so the caller's value survives the load.
        Dim oldAllowCollapse As Boolean = _allowCollapse
        _allowCollapse = True
        If Len(_completeText) > 0 Then
            EnabledCheckBox.Checked = True
        Else
            EnabledCheckBox.Checked = False
        End If
        _allowCollapse = oldAllowCollapse

        ' The stored value is added as an item when missing, so setting Text always matches an
        ' entry.
        If Not CategoryComboBox2.Items.Contains(CStr(dr(StringDecoder.DecodeString("", 58305)))) Then CategoryComboBox2.Items.Add(CStr(dr(StringDecoder.DecodeString("", 58305))))
        CategoryComboBox2.Text = CStr(dr(StringDecoder.DecodeString("", 58305)))

        ' Only the value 1 marks a template and locks the buttons, and any other number clears
        ' both.
        If CInt(dr(EMAILTRIGGER)) = 1 Then
            _isTemplate = True
            SaveMenuItem2.Text = AppSettings.FormatText("Trigger", "Trigger", "", "", "")
            _buttonsLocked = True
        Else
            _isTemplate = False
            SaveMenuItem2.Text = AppSettings.FormatText("NoTrigger", "No Trigger", "", "", "")
            _buttonsLocked = False
        End If

        If CInt(dr(TEXTMESSAGE)) = 1 Then
            ShowHiddenCheck.Checked = True
        Else
            ShowHiddenCheck.Checked = False
        End If
        FolderCombo.Text = Convert.ToString(dr(OTHERPHONENUMBER))

        If CInt(dr(FIXEDREMINDER)) = 1 Then
            AllDayCheck.Checked = True
        Else
            AllDayCheck.Checked = False
        End If
        ValueBox.Text = Convert.ToString(dr(StringDecoder.DecodeString("", 59195)))
        ' One decimal is always shown, so 37 gives "37.0".
        CommentTextBox.Text = CDbl(dr(TEMPERATURE)).ToString("##0.0")

        ' A priority of 0 to 9 selects that index directly. Anything else, including non-numeric
        ' text, selects index 5.
        If IsNumeric(dr(PRIORITY)) Then
            If Convert.ToInt32(Convert.ToString(dr(PRIORITY))) <= 9 And Convert.ToInt32(Convert.ToString(dr(PRIORITY))) >= 0 Then
                SortCombo.SelectedIndex = Convert.ToInt32(Convert.ToString(dr(PRIORITY)))
            Else
                SortCombo.SelectedIndex = 5
            End If
        Else
            SortCombo.SelectedIndex = 5
        End If
        ViewCombo.Text = AppSettings.CleanValue(Convert.ToString(dr(Alpha4LABEL)))
        OperatorCombo.Text = AppSettings.CleanValue(Convert.ToString(dr(AlphaA_LABEL)))
        FilterComboBox.Text = AppSettings.CleanValue(Convert.ToString(dr(Alpha10LABEL)))
        NameBox.Text = AppSettings.CleanValue(Convert.ToString(dr(PHONE)))
        If CInt(dr(SEPARATETIMES)) = 1 Then
            AppState.Checked = True
        Else
            AppState.Checked = False
        End If
        ' Only exactly 1 in this column checks the box.
        If CInt(dr(FORECOLOR)) = 1 Then
            ActiveCheck.Checked = True
        Else
            ActiveCheck.Checked = False
        End If
        RegionCombo.Text = AppSettings.CleanValue(Convert.ToString(dr(ALPHAKEY5)))
        CategoryCombo.Text = AppSettings.CleanValue(Convert.ToString(dr(ALPHAKEY6)))
        StatusCombo.Text = AppSettings.CleanValue(Convert.ToString(dr(ALPHAKEY8)))
        CodeTextBox.Text = "" & Convert.ToString(dr(SEQUENCENUMBER))
        SetOption(CInt(dr(NOOFRECURRANCES)))
        ' Values below 30 become the period index and larger ones fall back to 0. The same value
        ' is used unbounded for AlarmFromComboBox below.
        If CInt(dr(INTERVALNUMBER)) < 30 Then
            AlarmPeriodComboBox.SelectedIndex = CInt(dr(INTERVALNUMBER))
        Else
            AlarmPeriodComboBox.SelectedIndex = 0
        End If

        AlarmTypeComboBox.SelectedIndex = CInt(dr(DURATIONTYPENUMBER))
        AlarmFromComboBox.SelectedIndex = CInt(dr(INTERVALNUMBER))
        ' On DBNull _currentKey2 keeps its previous value.
        If Not dr(WEBLINK) Is DBNull.Value Then _currentKey2 = CStr(dr(WEBLINK))
        _imagePath = AppSettings.CleanValue(CStr(dr(BENUMBERS)))
        ' The path is either an existing file, loaded by location, or an inline image. An inline
        ' image is longer than 22 characters, starts with the 19-character prefix, and has Base64
        ' data after it.
        If File.Exists(_imagePath) Then
            ImagePicture.ImageLocation = _imagePath
        ElseIf Len(_imagePath) > 22 Then
            If _imagePath.Substring(0, 19) = "VByte_Array_String_" Then
                ImagePicture.Image = DecodeBase64Image(_imagePath.Substring(19))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Base64 text becomes bytes in a memory stream from which the Image is built. Invalid Base64
    ''' raises a FormatException that is not caught here and passes up out of PopulateFromRow.
    ''' </summary>
    Private Function DecodeBase64Image(ByVal base64String As String) As System.Drawing.Image
        Using memoryStream As System.IO.MemoryStream = New System.IO.MemoryStream(System.Convert.FromBase64String(base64String))
            Dim decodedImage As System.Drawing.Image = System.Drawing.Image.FromStream(memoryStream)
            memoryStream.Close()
            Return decodedImage
        End Using
    End Function
End Class
