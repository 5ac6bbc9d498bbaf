' Snaps, shifts and checks an appointment's start and end using a ScheduleEngine, reading and
' writing the form's four date and time pickers. Every method rebuilds each DateTime by joining a
' date picker's short-date text with its time picker's long-time text. This makes the pickers the
' shared state, so they must hold the current values before any call. ProcessEntry chains the
' steps: when snap mode is 2 it may run TryApplyDates twice, first snapping in place and then to
' the next opening, and then ShiftTimes, stopping at the first failure. CheckConflicts tests each
' numeric resource in a comma list against the engine. ConfirmOverlap queries the database for
' overlapping rows and asks the user to approve an override.
Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents TimeTab As TabPage
    Friend WithEvents RefreshMenuItem2 As ToolStripMenuItem

    ''' <summary>
    ''' Snaps the appointment in the pickers through appointment_object and writes the result back.
    ''' clear_flags chooses SnapToNextOpening over SnapToSchedule. Returns False when the user
    ''' declines, when a conflict is reported with warnings suppressed, or on any exception, and
    ''' True otherwise.
    ''' </summary>
    Private Function TryApplyDates(ByVal clear_flags As Boolean, ByVal suppress_end_user_warn_msg As Boolean, ByRef appointment_object As ScheduleEngine) As Boolean

        Dim appointment_start_datetime As DateTime
        Dim appointment_end_datetime As DateTime
        ' Both counters start at zero, are handed to the snap call together with the times, and
        ' are read afterwards to decide whether a conflict was reported.
        Dim number_of_intervals As Short
        Dim number_of_minutes As Short
        Dim conflict_msg As String
        Dim conflict_vbResponse As System.Windows.Forms.DialogResult

        Try

            '*****************************************************************************************
            'Determine the date\time of the appointment start and end time.
            '*****************************************************************************************
            appointment_start_datetime = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
            ' Joining the pickers as text and parsing back means the result depends on the current
            ' culture's short-date and long-time formats round-tripping through
            ' Convert.ToDateTime; a parse failure lands in the Catch and returns False.
            appointment_end_datetime = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))

            '*****************************************************************************************
            'First let's check to ensure there's no appointment conflicts.
            '*****************************************************************************************
            If clear_flags = False Then
                appointment_object.SnapToSchedule(appointment_start_datetime, appointment_end_datetime, _sourceText, number_of_intervals, number_of_minutes)
            Else
                appointment_object.SnapToNextOpening(appointment_start_datetime, appointment_end_datetime, _sourceText, number_of_intervals, number_of_minutes)
            End If

            '*****************************************************************************************
            'If there's been a conflict found, then display details to the end user.
            '*****************************************************************************************
            conflict_msg = ""
            ' A conflict counts only when the interval count is -1 or the minute count is 9999,
            ' and the prompt below appears only if the built message text is non-empty.
            If number_of_intervals = -1 Or number_of_minutes = 9999 Then conflict_msg = AppSettings.FormatText("", "", "", "", "")
            If Len(conflict_msg) > 0 Then
                ' With suppression the user gets an OK box only, and the early return leaves all
                ' four pickers holding their old values.
                If suppress_end_user_warn_msg = True Then
                    '*****************************************************************************************
                    'If warnings are suppressed, just inform the end user and cancel without asking
                    'for their permission to continue.
                    '*****************************************************************************************
                    System.Windows.Forms.MessageBox.Show(conflict_msg, Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    TryApplyDates = False
                    Exit Function

                Else

                    conflict_vbResponse = System.Windows.Forms.MessageBox.Show(conflict_msg, Application.ProductName, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)
                    ' Answering No likewise leaves the pickers untouched; Yes falls through and
                    ' accepts the snapped times.
                    If conflict_vbResponse = System.Windows.Forms.DialogResult.No Then
                        TryApplyDates = False
                        Exit Function
                    End If

                End If

            End If


            '*****************************************************************************************
            'If the end user wants to continue with the changes, then make them.
            '*****************************************************************************************
            StartDatePicker.Value = FormatDateTime(appointment_start_datetime, Microsoft.VisualBasic.DateFormat.ShortDate)
            ' The date picker above received only short-date text, which converts back to that
            ' date at midnight, while each time picker takes the full snapped DateTime.
            StartTimePicker.Value = appointment_start_datetime
            EndDatePicker.Value = FormatDateTime(appointment_end_datetime, Microsoft.VisualBasic.DateFormat.ShortDate)
            EndTimePicker.Value = appointment_end_datetime

            '*****************************************************************************************
            'If the appointment length setting is enabled then force the duration
            'in minutes to be updated also.
            '*****************************************************************************************
            If AppSettings.SettingValue("") = "" Then
                ' The duration box gets the snapped length in whole minutes, for example 09:00 to
                ' 10:30 gives 90, and UpdateDurationDisplay runs only after that text has changed.
                FilterTextBox.Text = CStr(DateDiff(DateInterval.Minute, appointment_start_datetime, appointment_end_datetime, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                UpdateDurationDisplay()
            End If

            TryApplyDates = True

        Catch ex As Exception
            ' Any exception, such as unparsable picker text or a failure inside the engine,
            ' reports failure with no message to the user.
            TryApplyDates = False
        End Try

    End Function

    ''' <summary>
    ''' Moves the appointment to the first available start the engine gives for _sourceText while
    ''' keeping its length, and updates all four pickers. Returns False on exception or when the new
    ''' start lies more than 999 days earlier than the old one.
    ''' </summary>
    Private Function ShiftTimes(ByRef appointment_object As ScheduleEngine) As Boolean

        ' Captured before any picker changes, this duration is re-added to the new start so the
        ' appointment keeps its length.
        Dim number_of_minutes As Long
        Dim appointment_start_datetime As DateTime

        Try

            '*****************************************************************************************
            'Determine the length of the appointment in minutes.
            '*****************************************************************************************
            number_of_minutes = DateDiff(DateInterval.Minute, Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

            '*****************************************************************************************
            'Determine the new start date\time of the appointment.
            '*****************************************************************************************
            appointment_start_datetime = appointment_object.GetFirstAvailableStart(Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), _sourceText)

            '*****************************************************************************************
            'If the move would put this appt more than 999 days before its start then abort.
            '*****************************************************************************************
            If DateDiff(DateInterval.Day, Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), appointment_start_datetime, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < -999 Then Return False

            '*****************************************************************************************
            'Determine the new start and end times for this appt.
            '*****************************************************************************************
            _dateChanged = False
            ' _dateChanged is cleared first and then set only if the date part or the long-time
            ' part of the new start differs from what the pickers hold. An unchanged start leaves
            ' it False, while the 999-day early return above leaves its earlier value in place.
            If (Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate)) <> Convert.ToDateTime(FormatDateTime(appointment_start_datetime, Microsoft.VisualBasic.DateFormat.ShortDate))) Or (Convert.ToDateTime(FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)) <> Convert.ToDateTime(FormatDateTime(appointment_start_datetime, Microsoft.VisualBasic.DateFormat.LongTime))) Then _dateChanged = True
            StartDatePicker.Value = appointment_start_datetime
            ' The time picker gets the start rebuilt from its short-date and long-time text, which
            ' drops any fraction of a second.
            StartTimePicker.Value = CDate(FormatDateTime(appointment_start_datetime, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(appointment_start_datetime, Microsoft.VisualBasic.DateFormat.LongTime))
            ' Adding the saved duration gives the new end: a 60-minute appointment moved from
            ' 09:00 to 11:15 ends at 12:15.
            appointment_start_datetime = DateAdd(DateInterval.Minute, number_of_minutes, appointment_start_datetime)

            '*****************************************************************************************
            'Change the end time to keep the length of the appointment.
            '*****************************************************************************************
            EndDatePicker.Value = appointment_start_datetime
            ' The end is rebuilt the same way as the start, so both time pickers hold whole-second
            ' values.
            EndTimePicker.Value = CDate(FormatDateTime(appointment_start_datetime, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(appointment_start_datetime, Microsoft.VisualBasic.DateFormat.LongTime))

            ShiftTimes = True

        Catch ex As Exception
            ' Pickers already assigned before an exception keep their new values even though False
            ' is returned.
            ShiftTimes = False
        End Try

    End Function

    ''' <summary>
    ''' Returns True when no numeric entry in the comma-separated resource_list conflicts with the
    ''' picker times, and False as soon as one does. Non-numeric entries, including empty ones from
    ''' doubled commas, are skipped without a check.
    ''' </summary>
    Private Function CheckConflicts(ByVal resource_list As String, ByRef appointment_object As ScheduleEngine) As Boolean

        Dim conflict_found As Boolean = False
        Dim number_of_intervals As Short
        Dim number_of_minutes As Short
        Dim resources() As String
        Dim resource_index As Integer

        Try

            Dim appointment_start_datetime As DateTime = Now
            Dim appointment_end_datetime As DateTime = Now

            ' -99 acts as a sentinel: if SnapToSchedule leaves both counters at -99, the resource
            ' is treated as free.
            number_of_intervals = -99
            number_of_minutes = -99
            resource_list = "" & resource_list & ""
            resources = resource_list.Split(","c)

            '*****************************************************************************************
            'Loop through and check each resource for conflicts.
            '*****************************************************************************************
            For resource_index = 0 To resources.GetUpperBound(0)

                If IsNumeric(resources(resource_index)) Then

                    ' Resetting per resource keeps one resource's counters from leaking into the
                    ' next check.
                    number_of_intervals = -99
                    number_of_minutes = -99
                    appointment_start_datetime = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                    appointment_end_datetime = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                    conflict_found = False
                    appointment_object.SnapToSchedule(appointment_start_datetime, appointment_end_datetime, "" & resources(resource_index) & "", number_of_intervals, number_of_minutes)

                    ' Both counters must still be -99 to pass; a change to either one triggers the
                    ' start and end checks below.
                    If number_of_intervals = -99 And number_of_minutes = -99 Then
                        'No conflict was found for this resource.
                    Else

                        '*****************************************************************************************
                        'Check whether the start time has to be moved.
                        '*****************************************************************************************
                        appointment_start_datetime = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                        ' The end variable is reused to hold the engine's first available start,
                        ' and any nonzero minute difference means the start would have to move.
                        appointment_end_datetime = appointment_object.GetFirstAvailableStart(appointment_start_datetime, "" & resources(resource_index) & "")
                        If DateDiff(DateInterval.Minute, appointment_start_datetime, appointment_end_datetime, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <> 0 Then
                            conflict_found = True
                            Exit For
                        End If

                        '*****************************************************************************************
                        'Check whether the end time has to be moved.
                        '*****************************************************************************************
                        appointment_start_datetime = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                        ' Stepping back one minute tests the last minute inside the appointment
                        ' rather than the instant it ends; for an end of 10:30 the engine is asked
                        ' about 10:29.
                        appointment_start_datetime = DateAdd(DateInterval.Minute, -1.0#, appointment_start_datetime)
                        appointment_end_datetime = appointment_object.GetFirstAvailableStart(appointment_start_datetime, "" & resources(resource_index) & "")
                        If DateDiff(DateInterval.Minute, appointment_start_datetime, appointment_end_datetime, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <> 0 Then
                            conflict_found = True
                            Exit For
                        End If

                    End If

                End If

            Next

        Catch ex As Exception
            ' After the error text is shown, the return reflects only the conflicts found before
            ' the failure, so an early exception yields True.
            MsgBox("" & Err.Description)
        End Try

        ' The flag is inverted on return, so True means every checked resource is free.
        Return Not conflict_found

    End Function

    ''' <summary>
    ''' Does nothing unless the application context's snap mode is 2. While _isLoading2 is set, it
    ''' may run TryApplyDates up to twice with warnings suppressed, each pass gated by a setting. It
    ''' then may run ShiftTimes when the settings allow and _sourceText is longer than one
    ''' character. A failing step ends the sub before any later step, and no result reaches the
    ''' caller.
    ''' </summary>
    Private Sub ProcessEntry(ByRef appointment_object As ScheduleEngine)

        If Reporting.MainForm.AppContext.GetSnapMode() = 2 Then

            If _isLoading2 Then
                If AppSettings.SettingValue("") = "" Then
                    ' Passing False snaps within the schedule; a refusal here also skips the
                    ' next-opening pass and the shift.
                    If Not TryApplyDates(False, True, appointment_object) Then Exit Sub
                End If
                If AppSettings.SettingValue("") = "" Then
                    If Not TryApplyDates(True, True, appointment_object) Then Exit Sub
                End If
            End If

            If AppSettings.SettingValue("") = "" And AppSettings.SettingValue("") <> "" And Len(_sourceText) > 1 Then
                If Not ShiftTimes(appointment_object) Then Exit Sub
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True when the query finds no rows for the appointment's period, or when it finds
    ''' some and the user answers Yes in PromptForm. Returns False on refusal, when the dialog is
    ''' not shown, or on exception.
    ''' </summary>
    Private Function ConfirmOverlap() As Boolean

        Dim override_confirmed As Boolean = False
        Dim time_boundary_end As Date
        Dim select_statement As String
        Dim local_form As PromptForm

        Try

            Dim select_results() As DataRow = Nothing

            '*****************************************************************************************
            'Determine the date\time of the appointment start and end time.
            '*****************************************************************************************
            Dim time_boundary_begin As Date = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
            time_boundary_end = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))

            '*****************************************************************************************
            'Define the search criteria.
            '*****************************************************************************************
            select_statement = ""
            If AppSettings.SettingValue("") = "" Then
                ' Both date boundaries and the text box values go into the statement, with single
                ' quotes doubled as for SQL string literals; the setting decides between the two
                ' statement shapes.
                select_statement = "" & time_boundary_begin.ToString("") & "" & IdTextBox.Text.Replace("'", "''") & "" & time_boundary_end.ToString("") & "" & IdTextBox.Text.Replace("'", "''") & "" & ValueBox.Text.Replace("'", "''") & ""
            Else
                select_statement = "" & time_boundary_begin.ToString("") & "" & IdTextBox.Text.Replace("'", "''") & "" & time_boundary_end.ToString("") & "" & IdTextBox.Text.Replace("'", "''") & "" & ValueBox.Text.Replace("'", "''") & ""
            End If
            ' The statement gets one extra text replacement when the SQL Server flag is set,
            ' before it is run.
            If JallaTo.modSQL.Using_SQL_Server Then select_statement = select_statement.Replace("", "")

            '*****************************************************************************************
            'Perform the select in the datatable.
            '*****************************************************************************************
            select_results = JallaTo.modSQL.SQL_Read_DataSet(select_statement, Nothing, False, False, False, False).Tables(0).Select()

            '*****************************************************************************************
            'Display the results to the end user.
            '*****************************************************************************************
            If select_results.GetUpperBound(0) >= 0 Then
                ' Any returned row counts as an overlap, since an empty array has an upper bound
                ' of -1.
                local_form = New PromptForm
                local_form.Message = ""
                local_form.UserName = "Appointment Override"
                ' The dialog appears only if ValidateLogFile returns True; otherwise DialogResult
                ' keeps a value other than Yes, so the override is refused.
                If local_form.ValidateLogFile() = True Then local_form.ShowDialog()
                If local_form.DialogResult <> vbYes Then
                    override_confirmed = False
                Else
                    override_confirmed = True
                End If

                ' DialogResult has already been read into override_confirmed, so the form can be
                ' disposed here.
                local_form.Dispose()
            Else
                ' With no matching rows there is nothing to approve, so no prompt is shown.
                override_confirmed = True
            End If

            select_results = Nothing

        Catch ex As Exception
            ' An exception shows its description, and the method returns whatever
            ' override_confirmed held at that point, normally False.
            MsgBox("" & Err.Description)
        End Try

        Return override_confirmed

    End Function

End Class
