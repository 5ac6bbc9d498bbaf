' Works out minute offsets between a parent calendar item and the dates and times entered on the
' schedule form. It also keeps a capped table of row snapshots in Global_DataTable_Undo and
' replays the newest one on request, switches editing controls on and off (using character flags
' in AppSettings.Comment), and fills lookup combo boxes from database views each time they drop
' down. PruneUndoHistory appends a snapshot of _currentRow; UndoLastChange later takes the last
' row of that table, reloads the record, deletes the snapshot and saves. The undo path also sets
' the shared flags _isLoading2, _isChanged, _isNewEvent and AllowDelete before calling
' SaveSchedule.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits Form

    ''' <summary>
    ''' Returns a signed minute offset between the parent CALENDAR_ row named by CodeTextBox and the
    ''' form's chosen start or end. Text that is not numeric or equals 0 gives 0. When _dateChanged
    ''' is set, the stored RecurInterval of _currentRow is returned without reading the database.
    ''' </summary>
    Private Function ComputeDurationMinutes() As Long
        ' Non-numeric text returns before any Convert.ToInt32 call is reached.
        If Not IsNumeric(CodeTextBox.Text) Then Return 0

        If Convert.ToInt32(CodeTextBox.Text) = 0 Then
            Return 0
        ElseIf _dateChanged Then
            Return CLng(_currentRow("RecurInterval"))
        End If

        Try
            Dim str As String = "$SELECT * FROM CALENDAR_" & Convert.ToInt32(CodeTextBox.Text) & ""
            Dim ds As DataSet = Nothing
            ' Select with no filter returns every row of the first table. When the table is empty,
            ' nothing assigns the result and the function returns the Long default of 0.
            Dim foundRows() As DataRow = modSQL.SQL_Read_DataSet(str, ds, False, False, False, False).Tables(0).Select

            'Got the parent calendar item get the duration
            If foundRows.GetUpperBound(0) >= 0 Then
                ' Each date is rebuilt by joining the picker's short date and the time picker's
                ' long time with " @ " and parsing the result. Any parse failure lands in the
                ' Catch and yields 0.
                Dim NewStartDate As Date = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " @ " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                Dim NewEndDate As Date = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " @ " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))

                ' Option 0 measures from the parent's EventStartDate to the new start, option 1
                ' from the parent's EventEndDate to the new end, and any other option returns 0.
                If GetSelectedOption() = 0 Then

                    'Parent appt vs. New Appt
                    ComputeDurationMinutes = DateDiff(DateInterval.Minute, Convert.ToDateTime(Convert.ToString(foundRows(0)("EventStartDate"))), NewStartDate, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)
                    ' The plain calendar difference set just above stands unless both settings are
                    ' exactly the string "True". For example, a parent start of 09:00 and a new
                    ' start of 10:30 on the same day give 90. When both settings hold, the result
                    ' is replaced by working minutes from ScheduleEngine.
                    If AppSettings.SettingValue("WorkingHoursOnly") = "True" Then
                        If AppSettings.SettingValue("WorkingDaysOnly") = "True" Then
                            NewStartDate = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " @ " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))

                            'Parent interval vs New appt interval
                            foundRows(0)("EventStartDate") = AppSettings.AdjustForTimeZone(CDate(foundRows(0)("EventStartDate")), CodeBox.Text, False, False, True, False, True)
                            ' The parent start is shifted through AdjustForTimeZone using
                            ' CodeBox.Text and written back into the fetched row, so the
                            ' comparison and the count below both use the adjusted value.
                            Dim EndDateTime As New ScheduleEngine
                            ' GetAvailableMinutes is always passed the earlier date first. When
                            ' the new start is before the parent, the arguments are swapped and
                            ' the result negated, so the sign matches the plain DateDiff. For
                            ' example, 60 working minutes earlier gives -60.
                            If DateDiff(DateInterval.Minute, CDate(foundRows(0)("EventStartDate")), NewStartDate, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) < 0 Then
                                ComputeDurationMinutes = -(EndDateTime.GetAvailableMinutes(NewStartDate, Convert.ToDateTime(Convert.ToString(foundRows(0)("EventStartDate"))), "1/1/1900 " & _sourceText & "1/1/1900 ", True, Nothing, Nothing))
                            Else
                                ComputeDurationMinutes = EndDateTime.GetAvailableMinutes(Convert.ToDateTime(Convert.ToString(foundRows(0)("EventStartDate"))), NewStartDate, "1/1/1900 " & _sourceText & "1/1/1900 ", True, Nothing, Nothing)
                            End If
                            EndDateTime = Nothing
                        End If
                    End If
                ElseIf GetSelectedOption() = 1 Then

                    'Parent appt vs New Appt
                    ComputeDurationMinutes = DateDiff(DateInterval.Minute, Convert.ToDateTime(Convert.ToString(foundRows(0)("EventEndDate"))), NewEndDate, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)
                    If AppSettings.SettingValue("WorkingHoursOnly") = "True" Then
                        If AppSettings.SettingValue("WorkingDaysOnly") = "True" Then
                            NewEndDate = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " @ " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))

                            'Parent interval vs New appt interval
                            foundRows(0)("EventEndDate") = AppSettings.AdjustForTimeZone(CDate(foundRows(0)("EventEndDate")), CodeBox.Text, False, False, True, False, True)
                            ' Same working-time count as the start branch, applied to the end
                            ' dates after the same time-zone adjustment of the parent's
                            ' EventEndDate.
                            Dim EndDateTime As New ScheduleEngine
                            If DateDiff(DateInterval.Minute, CDate(foundRows(0)("EventEndDate")), NewEndDate, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) < 0 Then
                                ComputeDurationMinutes = -(EndDateTime.GetAvailableMinutes(NewEndDate, Convert.ToDateTime(Convert.ToString(foundRows(0)("EventEndDate"))), "1/1/1900 " & _sourceText & "1/1/1900 ", True, Nothing, Nothing))
                            Else
                                ComputeDurationMinutes = EndDateTime.GetAvailableMinutes(Convert.ToDateTime(Convert.ToString(foundRows(0)("EventEndDate"))), NewEndDate, "1/1/1900 " & _sourceText & "1/1/1900 ", True, Nothing, Nothing)
                            End If
                            EndDateTime = Nothing
                        End If
                    End If
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            ' Any failure (query, parse or time-zone adjustment) returns 0, which callers cannot
            ' tell apart from a real zero offset.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' ImportRow adds a copy of _currentRow as the newest snapshot. When the count passes 500, the
    ''' oldest row at index 0 is removed, so a table that held 500 rows returns to 500.
    ''' AcceptChanges marks every row Unchanged, which lets a later Delete plus AcceptChanges in
    ''' UndoLastChange remove a row outright.
    ''' </summary>
    Private Sub PruneUndoHistory()
        Global_DataTable_Undo.ImportRow(_currentRow)
        Dim UndoRowCount As Integer = Global_DataTable_Undo.Rows.Count
        If UndoRowCount > 500 Then
            Global_DataTable_Undo.Rows.RemoveAt(0)
        End If
        Global_DataTable_Undo.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Works on the last row of the undo table, which is the newest snapshot because
    ''' PruneUndoHistory appends. Answering No discards that snapshot without restoring it, Cancel
    ''' leaves it in place, and Yes reloads the record, deletes the snapshot and saves.
    ''' </summary>
    Public Sub UndoLastChange()

        Try
            Dim foundRows() As DataRow = Global_DataTable_Undo.Select
            If foundRows.GetUpperBound(0) >= 0 Then
                Dim x As Integer = foundRows.GetUpperBound(0)
                ' AddToList receives the CalendarID before any prompt is shown, so it runs even
                ' when the user cancels.
                AppSettings.AddToList(Convert.ToInt32(foundRows(x)("CalendarID")))
                Dim str As String = "$SELECT * FROM EA_ATTACHMENTS WHERE EARecID = " & Convert.ToString(foundRows(x)("CalendarID"))
                Dim ds As DataSet = Nothing
                Dim SelectAttachmentsRows() As DataRow = modSQL.SQL_Read_DataSet(str, ds, False, False, False, False).Tables(0).Select

                ' The prompt and the restore path depend on whether the appointment has
                ' attachments, and then on its PasswordProtected value.
                If SelectAttachmentsRows.GetUpperBound(0) >= 0 Then

                    If Convert.ToString(foundRows(x)("PasswordProtected")) = "Yes" Then
                        Dim myYN_Rescheduled As DialogResult
                        Dim myAppt As String = AppSettings.FormatText("Do you want to undo", " the rescheduling of", Convert.ToString(foundRows(x)("CalendarID")), "", "")
                        myYN_Rescheduled = MessageBox.Show(myAppt, "Undo Reschedule", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        ' The attachment paths clear _isLoading2, while the path without
                        ' attachments sets it (see the third branch).
                        _isLoading2 = False
                        If myYN_Rescheduled = DialogResult.No Then
                            ' Because the rows were accepted earlier, Delete followed by
                            ' AcceptChanges removes the snapshot from the table instead of leaving
                            ' it marked as deleted.
                            foundRows(x).Delete()
                            Global_DataTable_Undo.AcceptChanges()
                        ElseIf myYN_Rescheduled = DialogResult.Yes Then

                            ' This path only reloads the record by its CalendarID; the snapshot's
                            ' own values are not copied onto the form before saving.
                            LoadRecord(Convert.ToInt32(foundRows(x)("CalendarID")), False)

                            foundRows(x).Delete()
                            ' When five or more snapshots exist, the oldest is dropped as well.
                            ' For example, with six rows x is 5, so rows 5 and 0 are both deleted.
                            If x > 3 Then
                                foundRows(0).Delete()
                            End If

                            Global_DataTable_Undo.AcceptChanges()

                            AllowDelete = True
                            Call SaveSchedule(True, True, False, False)
                        End If
                    Else
                        Dim myYN_Rescheduled As DialogResult
                        Dim myAppt As String = AppSettings.FormatText("Do you want to undo", " the rescheduling of an appointment with attachment(s) labeled", Convert.ToString(foundRows(x)("CalendarID")), "", "")
                        myYN_Rescheduled = MessageBox.Show(myAppt, "Undo Reschedule", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        _isLoading2 = False
                        If myYN_Rescheduled = DialogResult.No Then
                            foundRows(x).Delete()
                            Global_DataTable_Undo.AcceptChanges()
                        ElseIf myYN_Rescheduled = DialogResult.Yes Then

                            LoadRecord(CInt(foundRows(x)("CalendarID")), False)

                            ' The snapshot's values are laid over the freshly loaded record.
                            ' Setting _isChanged and _isNewEvent before SaveSchedule makes the
                            ' save treat the restored data as a changed, new event.
                            PopulateFromRow(foundRows(x), True)

                            foundRows(x).Delete()
                            Global_DataTable_Undo.AcceptChanges()

                            AllowDelete = True
                            _isChanged = True
                            _isNewEvent = True
                            Call SaveSchedule(True, False, False, False, False, False)
                        End If

                    End If
                Else
                    Dim myYN_Rescheduled As DialogResult
                    Dim myAppt As String = AppSettings.FormatText("Do you want to undo", "the historical change of the appointment with ID", Convert.ToString(foundRows(x)("CalendarID")), "", "")
                    myYN_Rescheduled = MessageBox.Show(myAppt, "Undo Reschedule", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    _isLoading2 = True
                    If myYN_Rescheduled = DialogResult.No Then
                        foundRows(x).Delete()
                        Global_DataTable_Undo.AcceptChanges()
                    ElseIf myYN_Rescheduled = DialogResult.Yes Then

                        AppSettings.PageSize = 0

                        Call LoadEntry(Convert.ToInt32(foundRows(x)("CalendarID")), 0, "", "")
                        Call PopulateFromRow(foundRows(x), True)
                        foundRows(x).Delete()
                        Global_DataTable_Undo.AcceptChanges()

                        AllowDelete = True
                        _isChanged = True
                        _isNewEvent = True
                        Call SaveSchedule(True, False, False, False, False, False)
                    End If
                End If
            Else
                ' Shown when the undo table holds no rows at all.
                MsgBox(AppSettings.FormatText("There are no records", " made in this session to be undone.", "", "", ""), MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' Err.Description carries the message of the exception caught here.
            MsgBox("Error Undoing Reschedule - " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Disables the editing tabs, ApplyButton3 and every toolbar item whose exact runtime type
    ''' matches SaveMenuItem2's type.
    ''' </summary>
    Private Sub DisableEditing()

        MainTabPage.Enabled = False

        TimeTab.Enabled = False
        PageTwoTab.Enabled = False

        PageThreeTab.Enabled = False
        DetailsTab3.Enabled = False
        DetailsTab.Enabled = False
        ApplyButton3.Enabled = False

        For Each cm As ToolStripItem In ButtonMenu.Items
            If cm.GetType Is SaveMenuItem2.GetType Then
                cm.Enabled = False
            End If
        Next

        ' This must come after the loop, because the loop would otherwise leave SaveMenuItem2
        ' disabled if it sits in ButtonMenu.Items.
        SaveMenuItem2.Enabled = True
    End Sub
    ''' <summary>
    ''' Mirrors DisableEditing, then narrows the result using the first three characters of
    ''' AppSettings.Comment. These checks can only disable controls; nothing here turns EditButton
    ''' or the context items back on.
    ''' </summary>
    Private Sub EnableEditing()
        MainTabPage.Enabled = True

        TimeTab.Enabled = True
        PageTwoTab.Enabled = True

        PageThreeTab.Enabled = True
        DetailsTab3.Enabled = True
        DetailsTab.Enabled = True
        ApplyButton3.Enabled = True

        For Each cm As ToolStripItem In ButtonMenu.Items
            If cm.GetType Is SaveMenuItem2.GetType Then
                cm.Enabled = True
            End If
        Next

        ' Requiring more than three characters keeps every Substring call below inside the string.
        If Len(AppSettings.Comment) > 3 Then
            If AppSettings.Comment.Substring(2, 1) = "0" Then
                ApplyButton3.Enabled = False
            End If
            ' EditButton is disabled only when the first two characters are both "0". With "0110",
            ' EditButton and ApplyButton3 stay enabled, but the three items below are disabled.
            If AppSettings.Comment.Substring(0, 1) = "0" And AppSettings.Comment.Substring(1, 1) = "0" Then
                EditButton.Enabled = False
            End If
            If AppSettings.Comment.Substring(0, 1) = "0" Then
                ContextDeleteItem.Enabled = False
                ContextEditItem.Enabled = False
                PasteMenuItem.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Any SelectedIndex of 0 or below, including -1 when nothing is selected, disables both the
    ''' period and the from combos. SaveButton is enabled here whatever _allowCollapse holds, even
    ''' though EnableOkWhenEditable also handles this event.
    ''' </summary>
    Private Sub UpdateButtonStates(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlarmTypeComboBox.SelectedIndexChanged
        SaveButton.Enabled = True
        If AlarmTypeComboBox.SelectedIndex > 0 Then
            AlarmPeriodComboBox.Enabled = True
            AlarmFromComboBox.Enabled = True
        Else
            AlarmPeriodComboBox.Enabled = False
            AlarmFromComboBox.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Clears target, then adds the distinct non-empty values of columnName, sorted ascending, from
    ''' the view CALENDAR_VIEW_&lt;columnName&gt;Expr1. For example, EVENT_GROUP reads
    ''' CALENDAR_VIEW_EVENT_GROUPExpr1. Clearing first keeps repeated drop-downs free of duplicates.
    ''' The SQL `&lt;&gt; ''` test also drops NULLs, and GROUP BY makes the values distinct.
    ''' </summary>
    Private Sub FillComboBox(ByVal target As System.Windows.Forms.ComboBox, ByVal columnName As String)
        Try
            Cursor = Cursors.WaitCursor
            target.Items.Clear()
            Dim str As String = "SELECT * FROM CALENDAR_VIEW_" & columnName & "Expr1 WHERE " & columnName & " <> '' GROUP BY " & columnName & " ORDER BY " & columnName & " ASC"
            Dim ds As DataSet = Nothing
            Dim foundRows() As DataRow = modSQL.SQL_Read_DataSet(str, ds, False, False, False, False).Tables(0).Select
            For Each DR As DataRow In foundRows
                target.Items.Add(DR(columnName))
            Next
        Catch
            ' On any failure, a single "View Error" entry is added after whatever items were
            ' already loaded. The Finally block always restores the cursor.
            target.Items.Add("View Error")
        Finally

            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Each drop-down handler below re-queries its view every time the list opens, so new values
    ''' appear without reopening the form.
    ''' </summary>
    Private Sub RefreshRoomList(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewCombo.DropDown
        Call FillComboBox(ViewCombo, "EVENT_GROUP")
    End Sub
    Private Sub RefreshTeacherList(ByVal sender As Object, ByVal e As System.EventArgs) Handles OperatorCombo.DropDown
        Call FillComboBox(OperatorCombo, "EVENT_LOCATION")
    End Sub
    Private Sub RefreshCourseList(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterComboBox.DropDown
        Call FillComboBox(FilterComboBox, "EVENT_PROVIDERREFERENCE")
    End Sub
    Private Sub RefreshClassList(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegionCombo.DropDown
        Call FillComboBox(RegionCombo, "EVENT_TYPE")
    End Sub
    Private Sub RefreshPeriodList(ByVal sender As Object, ByVal e As System.EventArgs) Handles CategoryCombo.DropDown
        Call FillComboBox(CategoryCombo, "VIEW_CATEGORY")
    End Sub
    Private Sub RefreshDayList(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusCombo.DropDown
        Call FillComboBox(StatusCombo, "VIEW_DETAIL")
    End Sub
    ''' <summary>
    ''' Only ever enables SaveButton, and only while _allowCollapse is False; none of these events
    ''' disables it.
    ''' </summary>
    Private Sub EnableOkWhenEditable(ByVal sender As Object, ByVal e As System.EventArgs) Handles LanguageCombo.SelectedIndexChanged, TypeComboBox.TextChanged, DescriptionTextBox2.TextChanged, FolderCombo.TextChanged, SortCombo.SelectedIndexChanged, GroupCombo.SelectedIndexChanged, AlarmPeriodComboBox.SelectedIndexChanged, AlarmFromComboBox.SelectedIndexChanged, AlarmTypeComboBox.SelectedIndexChanged
        If _allowCollapse = False Then
            SaveButton.Enabled = True
        End If
    End Sub
End Class
