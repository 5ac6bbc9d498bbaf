' Moves the appointments in the form's first data table by a user-chosen amount, one record at a
' time. Both routines take the earliest Begin_Time as the anchor, let the user pick a new start in
' DateRangeDialog, and turn the gap into a minute offset. Each row is then opened in its own
' ScheduleForm2, moved by that offset, saved and disposed. When a save leaves that form not dirty,
' the user is asked before the next row is handled. Afterwards the results are refreshed or the
' form closes, depending on _closeAfterSave.
Option Strict On

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Moves every row, not only the recurring ones, by one shared offset or by whole days only, as
    ''' the user chooses.
    ''' </summary>
    Private Sub RescheduleAppointments()
        If Len(AppSettings.Comment) > 3 Then
            If AppSettings.Comment.Substring(1, 1) = "" Then
                MsgBox(AppSettings.FormatText("", "", "", "", ""), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        'load recurring appointments
        Dim x As DataRow() = Me._dataSet.Tables(0).Select("Recurring > 0")

        ' GetUpperBound(0) is the row count minus one, so it is -1 when no row is recurring; in
        ' that case no question is asked. Only a Yes answer goes on.
        If x.GetUpperBound(0) >= 0 Then
            'check if we proceed..

            Dim DialogReply As DialogResult = MessageBox.Show(AppSettings.FormatText("", "", _
            CStr(x.GetUpperBound(0) + 1), "", ""), "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If DialogReply = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            ElseIf DialogReply = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

        End If

        Dim offsetup As Double = 0.0

        Try

            AppSettings.AddToList(-1)
            ' The start value lies far ahead of any stored Begin_Time, so the first row replaces
            ' it and the loop leaves the earliest start. On an empty table the start value stays.
            Dim tbef As DateTime = DateAdd(DateInterval.Year, 199, Now()) 'we can reschedule an appointment in the past.. 
            Dim dr As DataRow
            For Each dr In Me._dataSet.Tables(0).Select
                If DateDiff(DateInterval.Minute, tbef, CType(dr("Begin_Time"), DateTime)) < 0 Then
                    tbef = CType(dr("Begin_Time"), DateTime)
                End If
            Next

            Dim frm As New DateRangeDialog
            frm.StartDate = tbef

            frm.ShowTime = True
            frm.ShowDialog()

            If frm.DialogResult = DialogResult.OK Then
                ' The body runs at most once, so the offset is computed once from the anchor. With
                ' no rows it stays 0.
                For Each dr In Me._dataSet.Tables(0).Select("", "Begin_Time")
                    offsetup = DateAndTime.DateDiff(DateInterval.Minute, tbef, CDate(frm.DateStartPicker.Value.ToShortDateString & " " & frm.TimeStartPicker.Value.ToShortTimeString), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                    Exit For
                Next
            End If
            frm.Dispose()

            ' A cancelled dialog, or a new start equal to the anchor, leaves the offset at 0 and
            ' ends the routine before anything is saved.
            If offsetup = 0.0 Then Exit Sub

            Dim Dialog As DialogResult = MessageBox.Show(AppSettings.FormatText("", "", "", "", ""), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            AppSettings.BatchSize = 0

            AppSettings.AddToList(-1)
            Dim ans As Boolean = False

            For Each dr In Me._dataSet.Tables(0).Select

                ' ans was set because the previous save left its form not dirty. The user must
                ' confirm before more rows are processed; No stops the loop.
                If ans = True Then
                    If MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit For
                    ans = False
                End If

                Dim d As New ScheduleForm2
                ' Column 5 holds the entry id that is loaded into the schedule form.
                d.LoadEntry(0, CInt(dr(5)), "", "")

                ' The date is taken from the date picker and the time of day from the time picker.
                ' LongTime keeps the seconds.
                Dim bt As Date = CDate(FormatDateTime(d.StartDatePicker.Value, DateFormat.ShortDate) & " " & FormatDateTime(d.StartTimePicker.Value, DateFormat.LongTime))
                Dim et As Date = CDate(FormatDateTime(d.EndDatePicker.Value, DateFormat.ShortDate) & " " & FormatDateTime(d.EndTimePicker.Value, DateFormat.LongTime))

                ' On No, the shared offset is replaced for each row by the gap between midnight of
                ' the row's date and midnight of the picked date, so only whole days shift. For
                ' example, a row at 3 Mar 14:30 with 5 Mar picked gets 2880 minutes and moves to 5
                ' Mar 14:30.
                If Dialog = DialogResult.Yes Then
                    'reschedule with the time which is calculated
                ElseIf Dialog = DialogResult.No Then
                    'reschedule with the time which is stored in the db.. 

                    offsetup = DateAndTime.DateDiff(DateInterval.Minute, CDate(CDate(dr("Begin_Time")).ToShortDateString), CDate(frm.DateStartPicker.Value.ToShortDateString), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

                End If

                ' With Yes, anchor 1 Mar 09:00 and a pick of 4 Mar 10:00 give 4380 minutes, and
                ' every start and end moves by that amount.
                bt = DateAdd(DateInterval.Minute, offsetup, bt)
                et = DateAdd(DateInterval.Minute, offsetup, et)

                d.StartDatePicker.Value = bt
                d.StartTimePicker.Value = bt
                d.EndDatePicker.Value = et
                d.EndTimePicker.Value = et


                d.SaveSchedule(False, False, False, False, False, False)
                If d.IsDirty = False Then ans = True
                d.Close()
                d.Dispose()
                d = Nothing

            Next

            MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' The table is refreshed only while the form stays open.
            If _closeAfterSave = False Then
                RefreshResults("")
            Else
                Me.Close()
            End If

        Catch ex As Exception
            ' Any failure ends the whole batch. Rows saved before the failure keep their new
            ' times.
            MsgBox("" & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as RescheduleAppointments, with no recurring-row question and no way to keep times
    ''' of day.
    ''' </summary>
    Private Sub ShiftAllAppointments()
        If Len(AppSettings.Comment) > 3 Then
            If AppSettings.Comment.Substring(1, 1) = "" Then
                MsgBox(AppSettings.FormatText("", "", "", "", ""), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        Try

            Dim tbef As DateTime = DateAdd(DateInterval.Year, 199, Now()) 'we can reschedule an appointment in the past.. 
            Dim dr As DataRow
            For Each dr In Me._dataSet.Tables(0).Select()
                If DateDiff(DateInterval.Minute, tbef, CType(dr("Begin_Time"), DateTime)) < 0 Then
                    tbef = CType(dr("Begin_Time"), DateTime)
                End If
            Next

            Dim offsetup As Double = 0.0

            Dim Dialog As DialogResult = MessageBox.Show(AppSettings.FormatText("", "", "", "", ""), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' On No the offset stays 0, yet every row is still opened and saved with its current
            ' times.
            If Dialog = DialogResult.Yes Then
                Dim frm As New DateRangeDialog
                frm.StartDate = tbef

                frm.ShowTime = True
                frm.ShowDialog()

                If frm.DialogResult = DialogResult.OK Then
                    For Each dr In Me._dataSet.Tables(0).Select("", "Begin_Time")
                        offsetup = DateAndTime.DateDiff(DateInterval.Minute, tbef, CDate(frm.DateStartPicker.Value.ToShortDateString & " " & frm.TimeStartPicker.Value.ToShortTimeString), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                        Exit For
                    Next
                End If
                frm.Dispose()
            End If

            AppSettings.BatchSize = 0

            AppSettings.AddToList(-1)
            Dim ans As Boolean = False

            For Each dr In Me._dataSet.Tables(0).Select

                If ans = True Then
                    If MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit For
                    ans = False
                End If

                Dim d As New ScheduleForm2
                d.LoadEntry(0, -1, "", "")
                d.SetRowLocked(CInt(dr(5)), True)

                ' The times come from the row's own columns, not from the pickers of the loaded
                ' entry.
                d.StartDatePicker.Value = DateAdd(DateInterval.Minute, offsetup, CDate(dr("Begin_Time")))
                d.StartTimePicker.Value = DateAdd(DateInterval.Minute, offsetup, CDate(dr("Begin_Time")))
                d.EndDatePicker.Value = DateAdd(DateInterval.Minute, offsetup, CDate(dr("")))
                d.EndTimePicker.Value = DateAdd(DateInterval.Minute, offsetup, CDate(dr("")))


                d.SaveSchedule(False, False, False, False, False, False)
                ' Gives the same confirm-before-continuing check as in RescheduleAppointments.
                If d.IsDirty = False Then ans = True
                d.Close()
                d.Dispose()
                d = Nothing

            Next

            MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If _closeAfterSave = False Then
                RefreshResults("")
            Else
                Me.Close()
            End If

        Catch ex As Exception
            ' Err.Description carries the caught exception's message.
            MsgBox("" & Err.Description)
        End Try

    End Sub

End Class
