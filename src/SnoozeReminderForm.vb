' Shows the current user's due event reminders in a grid and lets the user snooze or dismiss the
' selected one. RefreshReminders reads Schedule rows whose start and snooze times have passed and
' that are not completed. When logging is enabled it also sends a reminder for each flagged row
' and queues approval updates. It then rebuilds the grid columns, fills one row per flagged event
' sorted by start date, and colours each row. The Snooze and Dismiss handlers write an EventLog
' entry and update the schedule row, then either refresh the list or close the form. The grid's
' cell positions are shared by every method: cell 0 holds the event ID and cell 13 holds the Win32
' colour.
Imports JallaTo

Public Class SnoozeReminderForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result of the latest RefreshReminders query. It is replaced on each refresh and read only
    ''' inside that method.
    ''' </summary>
    Dim Tasks As DataSet

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call Update_Form()
    End Sub

    Private Sub Update_Form()

        Me.Text = AppSettings.FormatText("STR_EVENT_REMINDER", "Event Reminder", "", "", "")

        SnoozeButton.Text = AppSettings.FormatText("STR_SNOOZE", "Snooze", "", "", "")
        DismissButton.Text = AppSettings.FormatText("STR_DISMISS", "Dismiss", "", "", "")

        ' Clearing first lets the fourteen interval entries be loaded again without duplicates.
        ' Each entry is a number, one space, then a localized unit word, which is the shape
        ' SnoozeButton_Click splits on.
        IntervalComboBox.Items.Clear()
        IntervalComboBox.Items.AddRange(New Object() {"5 " & AppSettings.FormatText("STR_MINUTES", "Minutes", "", "", ""), _
                                                "15 " & AppSettings.FormatText("STR_MINUTES", "Minutes", "", "", ""), _
                                                "30 " & AppSettings.FormatText("STR_MINUTES", "Minutes", "", "", ""), _
                                                "1 " & AppSettings.FormatText("STR_MINUTES", "Minutes", "", "", ""), _
                                                "1 " & AppSettings.FormatText("STR_HOUR", "Hour", "", "", ""), _
                                                "2 " & AppSettings.FormatText("STR_HOURS", "Hours", "", "", ""), _
                                                "6 " & AppSettings.FormatText("STR_HOURS", "Hours", "", "", ""), _
                                                "12 " & AppSettings.FormatText("STR_HOURS", "Hours", "", "", ""), _
                                                "1 " & AppSettings.FormatText("STR_DAY", "Day", "", "", ""), _
                                                "2 " & AppSettings.FormatText("STR_DAYS", "Days", "", "", ""), _
                                                "3 " & AppSettings.FormatText("STR_DAYS", "Days", "", "", ""), _
                                                "6 " & AppSettings.FormatText("STR_DAYS", "Days", "", "", ""), _
                                                "1 " & AppSettings.FormatText("STR_WEEK", "Week", "", "", ""), _
                                                "2 " & AppSettings.FormatText("STR_WEEKS", "Weeks", "", "", "")})
        ' Preselects the first entry, so a snooze with no user choice uses five minutes.
        IntervalComboBox.Text = "5 " & AppSettings.FormatText("STR_MINUTES", "Minutes", "", "", "")

        PromptLabel.Text = AppSettings.FormatText("STR_REMIND_ME_THIS_IN", "Remind me to do this in", "", "", "")


        ' In read-only mode every control is disabled. RefreshReminders re-enables the two buttons
        ' only when this setting is not "True".
        If AppSettings.SettingValue("ReadOnly") = "True" Then
            PromptLabel.Enabled = False
            IntervalComboBox.Enabled = False
            DismissButton.Enabled = False
            SnoozeButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the grid holds at least one row, so a caller can decide whether to show
    ''' the form. If the query returns no tables, the grid is left as it was and the result reflects
    ''' the earlier rows.
    ''' </summary>
    Public Function RefreshReminders() As Boolean
        Me.Cursor = Cursors.WaitCursor

        Try
            Dim s As String
            Dim found As Boolean
            Dim updates As ArrayList
            Dim db As DataRow
            Dim desc As String
            Dim relatedSet As DataSet
            Dim related As DataRow
            Dim formatter As DateFormatter

            s = ""
            ' Both branches build the same filter, but only the non-SQL Server branch uses a table
            ' alias. Times are compared as 14-digit yyyyMMddHHmmss numbers, so numeric order
            ' equals chronological order. Users is matched as a semicolon-wrapped list: with
            ' DisplayPage 7, ";3;7;9;" matches but ";17;" does not.
            If Not Using_SQL_Server Then
                Tasks = SQL_Read_DataSet("Select * from Schedule AS Sched where (Sched.lngStartDateTime <= " & Now.ToString("yyyyMMddHHmmss") & _
                                        ") and (Sched.Snooze <= " & Now.ToString("yyyyMMddHHmmss") & ") and (Sched.Approved is null or Sched.Approved <> 'COMP'" & _
                                        ") and (Sched.Users like '%;" & CStr(AppSettings.DisplayPage) & ";%' or UserID = " & CStr(AppSettings.DisplayPage) & ")", Nothing, True, False, False, False)
            Else
                Tasks = SQL_Read_DataSet("Select * from Schedule where (lngStartDateTime <= " & Now.ToString("yyyyMMddHHmmss") & _
                                        ") and (Snooze <= " & Now.ToString("yyyyMMddHHmmss") & ") and (Approved is null or Approved <> 'COMP'" & _
                                        ") and (Users like '%;" & CStr(AppSettings.DisplayPage) & ";%' or UserID = " & CStr(AppSettings.DisplayPage) & ")", Nothing, True, False, False, False)
            End If

            ' Event_Reminder = -1 selects the rows flagged for a reminder; the same filter is used
            ' again when filling the grid.
            If Tasks.Tables.Count > 0 Then
                found = False
                If AppSettings.EnableLogging Then
                    updates = New ArrayList
                    For Each db In Tasks.Tables(0).Select("Event_Reminder = -1")
                        ' The message text is Notes, optionally the row's subject, and optionally
                        ' the subjects of the related rows found through the Group column, each
                        ' followed by a semicolon.
                        desc = AppSettings.Notes & ";"
                        If AppSettings.SettingValue("IncludeSubject") = "True" Then
                            desc = desc & CStr(db.Item("Subject")) & ";"
                        End If
                        If AppSettings.SettingValue("UseLC") = "True" Then
                            relatedSet = SQL_Read_DataSet("Select * from Schedule where (" & AppSettings.JoinColumnValues(Nothing, Nothing, CStr(db.Item("Group")), False) & ")", Nothing, True, False, False, False)
                            For Each related In relatedSet.Tables(0).Select("Subject <> ''")
                                desc = desc & CStr(related.Item("Subject")) & ";"
                            Next related
                            relatedSet = Nothing
                        End If
                        ' The two passes collapse runs of up to four separators into one, because
                        ' Replace works left to right without overlap: ";;;;" becomes ";;" and
                        ' then ";". Trim then removes any separator left at either end.
                        desc = desc.Replace(";;", ";")
                        desc = desc.Replace(";;", ";")
                        desc = desc.Trim(New Char() {";"c})
                        ' If only separators were left, the trimmed text has length zero, so no
                        ' reminder is sent and the row's status is left unchanged.
                        If Len(desc) > 3 Then
                            formatter = New DateFormatter
                            formatter.SendReminder(db, "", "", desc, "EventReminderText", "")
                            formatter = Nothing
                            ' The status changes are collected and written together after the
                            ' loop. A "Close" row becomes COMP, which the query excludes from the
                            ' next refresh.
                            If CStr(db.Item("EmailType")) = "Reject" Then
                                updates.Add("update [MDB.schedule] set Approved = 'NOTV' Where ID = " & CStr(db.Item("ID")))
                            ElseIf CStr(db.Item("EmailType")) = "Close" Then
                                updates.Add("update [MDB.schedule] set Approved = 'COMP' Where ID = " & CStr(db.Item("ID")))
                            End If
                            found = True
                        End If
                    Next db
                    If updates.Count > 0 Then
                        Call SQL_Write_DataSet("", "", updates, Nothing, False)
                    End If
                End If

                ' The cursor is restored before the grid is rebuilt, so the grid-filling code
                ' below still runs with a normal cursor if it fails.
                Me.Cursor = Cursors.Arrow
                Try
                    ' Clearing the columns also empties the unbound rows, so each refresh rebuilds
                    ' the grid instead of appending to it.
                    Call Setup_DGVColumn_Events()

                    Dim dr() As DataRow = Tasks.Tables(0).Select("Event_Reminder = -1", "dtmStartDate ASC")

                    ' GetUpperBound(0) is -1 for an empty result, so this branch runs only when at
                    ' least one flagged row exists.
                    If dr.GetUpperBound(0) >= 0 Then
                        If Not AppSettings.SettingValue("ReadOnly") = "True" Then
                            DismissButton.Enabled = True
                            SnoozeButton.Enabled = True
                        End If
                        Dim row As DataRow
                        For Each row In dr
                            ' The values are positional and must match the fourteen columns in the
                            ' order Setup_DGVColumn_Events adds them. In particular, ID must be
                            ' first and Color must be last at index 13.
                            Me.RemindersGrid.Rows.Add(row.Item("ID"), AppSettings.CleanValue(CStr(row.Item("LastModified"))), row.Item("Event_Reminder"), AppSettings.CleanValue(CStr(row.Item("dtmStartDate"))), _
                                                        row.Item("Event_Reminder_X_Period"), AppSettings.NormalizeSegments(AppSettings.CleanValue(CStr(row.Item("dtmEndDate"))), False), row.Item("Subject"), row.Item("Event_Reminder_Action"), _
                                                        row.Item("Description"), row.Item("Approved"), row.Item("Selected_Calandar_Color"), row.Item("Event_Reminder_Text"), row.Item("LCRecurEventID"), row.Item("Color"))
                        Next row

                        Call Set_Event_Grid_Color()

                    Else
                        DismissButton.Enabled = False
                        SnoozeButton.Enabled = False
                    End If
                Catch
                    ' The placeholder has ID 0, which the snooze and double-click handlers skip
                    ' because they require an ID above zero.
                    Me.RemindersGrid.Rows.Add(0, "Unknown Error")
                    MsgBox("Error displaying the reminder form: " & Err.Description)
                Finally


                End Try

            End If


            ' Any exception raised by the query or the reminder sending reaches the outer Catch,
            ' which reports it and returns False.
            Return RemindersGrid.Rows.Count > 0
        Catch ex As Exception
            MsgBox("Problem looking at future events to generate reminders, error: " & Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Converts the Win32 colour in cell 13 and paints the ID cell with it. Clearing the selection
    ''' afterwards stops the current row's highlight from covering its colour.
    ''' </summary>
    Private Sub Set_Event_Grid_Color()
        If Me.RemindersGrid.Rows.Count > 0 Then
            Dim Rows As DataGridViewRow
            For Each Rows In Me.RemindersGrid.Rows
                Rows.Cells(0).Style.BackColor = ColorTranslator.FromWin32(Convert.ToInt32(Rows.Cells(13).Value))
            Next

            Me.RemindersGrid.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Defines fourteen text columns in a fixed order, and the Rows.Add call in RefreshReminders
    ''' relies on that order. The last column is hidden and holds the colour value read by
    ''' Set_Event_Grid_Color.
    ''' </summary>
    Private Sub Setup_DGVColumn_Events()
        Me.RemindersGrid.Columns.Clear()

        Dim idCol As New DataGridViewTextBoxColumn
        With idCol
            .HeaderText = AppSettings.FormatText("STR_ID", "ID", "", "", "")
            .Width = 45
        End With
        Me.RemindersGrid.Columns.Add(idCol)

        Dim LastModified As New DataGridViewTextBoxColumn
        With LastModified
            .HeaderText = AppSettings.FormatText("STR_LAST_MODIFIED", "LastModified", "", "", "")
            .Width = 120
        End With
        Me.RemindersGrid.Columns.Add(LastModified)

        Dim Hidden As New DataGridViewTextBoxColumn
        With Hidden
            .HeaderText = AppSettings.FormatText("STR_HIDDEN", "Hidden", "", "", "")
            .Width = 20
        End With
        Me.RemindersGrid.Columns.Add(Hidden)

        Dim dStartCol As New DataGridViewTextBoxColumn
        With dStartCol
            .HeaderText = AppSettings.FormatText("STR_STARTS", "Starts", "", "", "")
            .Width = 120
        End With
        Me.RemindersGrid.Columns.Add(dStartCol)

        Dim NRemCol As New DataGridViewTextBoxColumn
        With NRemCol
            .HeaderText = AppSettings.FormatText("STR_FREQUENCY", "Frequency", "", "", "")
            .Width = 120
        End With
        Me.RemindersGrid.Columns.Add(NRemCol)

        Dim dEndCol As New DataGridViewTextBoxColumn
        With dEndCol
            .HeaderText = AppSettings.FormatText("STR_ENDS", "Ends", "", "", "")
            .Width = 180
        End With
        Me.RemindersGrid.Columns.Add(dEndCol)

        Dim sCol As New DataGridViewTextBoxColumn
        With sCol
            .HeaderText = AppSettings.FormatText("STR_SUBJECT", "Subject", "", "", "")
            .Width = 180
        End With
        Me.RemindersGrid.Columns.Add(sCol)

        Dim reminderCol As New DataGridViewTextBoxColumn
        With reminderCol
            .HeaderText = AppSettings.FormatText("STR_UNITS_COL_HEADING", "Rem Min", "", "", "")
            .Width = 120
        End With
        Me.RemindersGrid.Columns.Add(reminderCol)

        Dim approvedCol As New DataGridViewTextBoxColumn
        With approvedCol
            .HeaderText = AppSettings.FormatText("STR_ADMIN_TEXT_12", "ApprovedCol", "", "", "")
            .Width = 30
        End With
        Me.RemindersGrid.Columns.Add(approvedCol)

        Dim _Type As New DataGridViewTextBoxColumn
        With _Type
            .HeaderText = AppSettings.FormatText("STR_TYPE", "Type", "", "", "")
            .Width = 30
        End With
        Me.RemindersGrid.Columns.Add(_Type)

        Dim colorCol As New DataGridViewTextBoxColumn
        With colorCol
            .HeaderText = AppSettings.FormatText("STR_COLOR", "Selected_Calandar_Color", "", "", "")
            .Width = 30
        End With
        Me.RemindersGrid.Columns.Add(colorCol)

        Dim _GCol As New DataGridViewTextBoxColumn
        With _GCol
            .HeaderText = AppSettings.FormatText("STR_DESCRIPTION", "Description", "", "", "")
            .Width = 250
        End With
        Me.RemindersGrid.Columns.Add(_GCol)

        Dim _OCol As New DataGridViewTextBoxColumn
        With _OCol
            .HeaderText = AppSettings.FormatText("STR_APPOINTMENT_LOCATION", "Location", "", "", "")
            .Width = 250
        End With
        Me.RemindersGrid.Columns.Add(_OCol)

        Dim RowColorToggle As New DataGridViewTextBoxColumn
        With RowColorToggle
            .HeaderText = ""
            .Width = 100
            .Visible = False
        End With
        Me.RemindersGrid.Columns.Add(RowColorToggle)
    End Sub

    ''' <summary>
    ''' Dismissing acts on the grid's current row. Marking it COMP removes it from later refreshes,
    ''' because the query keeps only rows whose Approved value is null or not COMP.
    ''' </summary>
    Private Sub DismissButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DismissButton.Click
        Dim _Result As DialogResult

        _Result = MessageBox.Show(AppSettings.FormatText("STR_ARE_YOU_SURE_YOU_WANT_TO_DISMISS_THIS_EVENT", "Are you sure you want to dismiss this event?", "", "", ""), "Dismiss Event", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If _Result = DialogResult.Yes Then
            ' The log insert has its own empty Catch, so a logging failure does not stop the
            ' status update below.
            Try
                Dim WriteString As String
                WriteString = ""

                Call SQL_Write_DataSet(WriteString, "insert into EventLog (EventID, Action, LogEntry) values (" & CStr(Me.RemindersGrid.CurrentRow.Cells(0).Value) & _
                                       ", 'Dismissed', '" & AppSettings.AddSingleQuotes(AppSettings.Subject & "@" & AppSettings.HostName) & " using JallaTo at " & Now.ToString("yyyy/MM/dd HH:mm:ss") & "')", Nothing, Nothing, False)
            Catch ex As Exception

            End Try

            Try
                Call SQL_Write_DataSet("", "update [MDB.schedule] set Approved = 'COMP' Where ID = " & CStr(Me.RemindersGrid.CurrentRow.Cells(0).Value), Nothing, Nothing, False)

                ' With other rows still listed, the grid is reloaded from the database. If this
                ' was the last row, the form closes instead.
                If Me.RemindersGrid.Rows.Count > 1 Then
                    Call RefreshReminders()
                Else
                    Me.Close()
                End If
            Catch ex As Exception
                MsgBox("Problem dismissing event: " & Err.Description)
            End Try
        End If
    End Sub

    Private Sub RemindersGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RemindersGrid.CellDoubleClick
        ' ID 0 is the error placeholder and opens nothing.
        If Convert.ToInt32(Me.RemindersGrid.CurrentRow.Cells(0).Value) > 0 Then
            Dim dlg As New ScheduleForm2
            dlg.LoadEntry(0, CInt(Me.RemindersGrid.CurrentRow.Cells(0).Value), "", "")
            dlg.ShowDialog()
            ' A form shown with ShowDialog is hidden rather than disposed when it closes, so it is
            ' disposed explicitly here.
            dlg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Moves the current event's Snooze time forward by the chosen interval. The query shows a row
    ''' only when Snooze is at or before now, so the event stays hidden until that time.
    ''' </summary>
    Private Sub SnoozeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SnoozeButton.Click
        Dim LTime As Date
        Dim tmp As String = ""
        Dim period As Integer
        Dim mode As String

        If Convert.ToInt32(Me.RemindersGrid.CurrentRow.Cells(0).Value) > 0 Then
            mode = ""
            Try
                ' The number is the text before the first space, and Convert.ToInt32 accepts the
                ' trailing space included by Mid. The unit is the text after that space. For "15
                ' Minutes", period is 15 and mode is "Minutes". If parsing fails, period stays 0
                ' and mode stays empty.
                period = Convert.ToInt32(Mid(Me.IntervalComboBox.Text, 1, InStr(Me.IntervalComboBox.Text, " ", CompareMethod.Binary)))
                mode = Mid(Me.IntervalComboBox.Text, InStr(Me.IntervalComboBox.Text, " ", CompareMethod.Binary) + 1)
            Catch ex As Exception

            End Try

            ' If the unit word matches none of the cases below, LTime stays at now, and the event
            ' reappears on the next refresh.
            LTime = Now

            If mode = "Minutes" Or mode = "Min" Then
                LTime = DateAndTime.DateAdd(DateInterval.Minute, period, Now)
            ElseIf mode = "Hours" Or mode = "Hour" Then
                LTime = DateAndTime.DateAdd(DateInterval.Hour, period, Now)
            ElseIf mode = "Days" Or mode = "Day" Then
                LTime = DateAndTime.DateAdd(DateInterval.Day, period, Now)
            ElseIf mode = "Weeks" Or mode = "Week" Then
                ' Weeks are added as days, so "2 Weeks" becomes 14 days.
                period = period * 7
                LTime = DateAndTime.DateAdd(DateInterval.Day, period, Now)
            ElseIf mode = "Year" Or mode = "Years" Then
                LTime = DateAndTime.DateAdd(DateInterval.Year, period, Now)
            End If

            Try
                ' As in dismiss, a failure to write the log entry is ignored and does not block
                ' the Schedule update.
                Call SQL_Write_DataSet(tmp, "insert into EventLog (EventID, Action, SnoozeUntil, LogEntry) values (" & CStr(Me.RemindersGrid.CurrentRow.Cells(0).Value) & _
                                        ", 'Snoozed', '" & LTime.ToString("yyyy/MM/dd HH:mm:ss") & "', '" & _
                                        AppSettings.AddSingleQuotes(AppSettings.Subject & "@" & AppSettings.HostName) & " using JallaTo at " & Now.ToString("yyyy/MM/dd HH:mm:ss") & "')", Nothing, Nothing, False)

            Catch ex As Exception

            End Try

            ' Snooze is stored in the same 14-digit numeric form that the query compares against.
            Call SQL_Write_DataSet("", "update Schedule set Snooze = " & LTime.ToString("yyyyMMddHHmmss") & " Where ID = " & CStr(Me.RemindersGrid.CurrentRow.Cells(0).Value), Nothing, Nothing, False)

            If Me.RemindersGrid.Rows.Count > 1 Then
                Call RefreshReminders()
            Else
                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sorting reorders the rows, so the colours are re-applied and the selection cleared again.
    ''' </summary>
    Private Sub RemindersGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemindersGrid.Sorted
        Call Set_Event_Grid_Color()
    End Sub

End Class
