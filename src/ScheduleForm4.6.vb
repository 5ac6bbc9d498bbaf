' Builds the resource list in ScheduleControl and fills it with schedule rows. LoadSchedule
' filters the group table and adds one header row per resource through AddResourceItem, which uses
' the shared _barSummary string to decide which headers start selected. RefreshSelection gathers
' the ids of selected headers and passes them to ReloadResourceData, which requeries
' _resourceData. It then calls LoadEvents for each selected header. PopulateItems clears the
' control and inserts one row per _scheduleData record beneath a group row.
Imports JallaTo

Partial Public Class ScheduleForm4
    Inherits Form

    Private Sub LoadSchedule(ByVal showblank As Boolean)

        ' Apply a filter from the Filter box to narrow down the list of items

        ScheduleControl.ClearSchedule()

        ' Stays empty when no resource filter applies. The " 2=2 " prefix in the Select below is
        ' always true, so every appended condition can begin with AND.
        Dim FILTER_SQL As String = ""

        If Len(Filter_Resource_SQL) > 0 Then
            FILTER_SQL = " AND ( " & Filter_Resource_SQL & " ) "
        End If

        Dim oRow As DataRow
        Try
            ' Only used when ExtraFilter is longer than two characters, and its first character
            ' picks the mode. A leading "#" adds nothing, a leading "\" matches the rest against
            ' the resource title, and anything else is used as a whole condition.
            If Len(AppSettings.ExtraFilter) > 2 Then

                If AppSettings.ExtraFilter.Substring(0, 1) = "#" Then
                ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "\" Then

                    FILTER_SQL &= " AND ( rr.resource_title like '" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & " ) "
                Else
                    FILTER_SQL &= " AND ( " & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & " ) "

                End If
            End If
            ScheduleControl.ColumnText(2) = "Resource"

            ' Rows are sorted by ix ascending, so headers appear in that order.
            Dim foundRow As DataRow() = Global_DataTable_Groups.Select(" 2=2 " & FILTER_SQL, "ix asc")

            Dim ix As Integer = 0
            While (ix < foundRow.Length)
                oRow = foundRow(ix)
                AddResourceItem(oRow, "", 0)
                ix = ix + 1
            End While
            oRow = Nothing

        Catch ex As Exception
            ' Any failure ends the loop, but the headers already added stay in the control.
            MsgBox("Resources: " & Err.Description)
        End Try

        ' With showblank False, the calendar runs from the picker date forward by CurrentTabIndex
        ' days. For example, tab index 7 gives a range from day D to D+7.
        If Not showblank Then
            SetupCalendarView(Reporting.MainForm.AppContext.DatePicker.Value, DateAdd(DateInterval.Day, Reporting.MainForm.AppContext.CurrentTabIndex, Reporting.MainForm.AppContext.DatePicker.Value), False, False, False)
        End If
    End Sub


    Private Sub AddResourceItem(ByVal oRow As DataRow, ByVal str As String, ByVal deep As Short)
        ' Display
        ' lookup the equip_id in the resource table to get the name

        With ScheduleControl
            Dim groupIndex As Integer = _groupIds.Add(Convert.ToString(oRow("session_id")))

            ' A positive deep inserts the header at that position, while zero appends it. In both
            ' cases the title is prefixed with str.
            Dim intIX As Short = If(deep > 0, .InsertItem(str & AppSettings.CleanValue(Convert.ToString(("" & Convert.ToString(oRow("resource_title"))))), deep), .AddItem(str & AppSettings.CleanValue(Convert.ToString(("" & Convert.ToString(oRow("resource_title")))))))
            .ItemHeader(intIX) = True
            .ItemReadOnly(intIX) = True
            ' The leading "R" is how RefreshSelection recognises header rows before it strips it
            ' to get the session id.
            .ItemCargo(intIX) = "R" & Convert.ToString("" & Convert.ToString(oRow("session_id")))
            .ItemData(intIX) = 0

            ' This replaces the summary rather than appending to it, so a newly matched filtered
            ' resource becomes the only remembered one.
            If Not _barSummary.Contains("|" & Convert.ToString(oRow("session_id")) & "|") And FilterResourceList.Contains(Convert.ToString(oRow("session_id"))) Then
                _barSummary = "|" & Convert.ToString(oRow("session_id")) & "|"
            End If
            ' An empty summary makes the first header added the selected one. For example, if the
            ' first row's id is 5, it gets ItemData 1 and the summary becomes "|5|". A later id 6
            ' that is not in the filter list stays at 0.
            If Len(_barSummary) = 0 Then
                .ItemData(intIX) = 1
                _barSummary = "|" & Convert.ToString(oRow("session_id")) & "|"
            Else
                If InStr(1, _barSummary, "|" & Convert.ToString(oRow("session_id")) & "|") > 0 Then .ItemData(intIX) = 1
            End If

            .ItemForeColor(intIX) = CUInt(oRow("resource_color_fg"))
            .ItemBackColor(intIX) = CUInt(oRow("resource_color_bg"))
            ' Headers get picture 8, and PopulateItems sets 9 on the group row it has filled.
            .CellPicture(intIX, 1) = 8
        End With
    End Sub

    Private Sub RefreshSelection()
        Dim IXLong As Long

        If ScheduleControl.ListCount <= 0 Then Exit Sub

        Dim resourceStr As String = ""
        Dim ix As Short

' ix starts at 0 and is incremented before use, so items are visited from 1 to ListCount.
NextRes:
        ix += 1

        If Mid(ScheduleControl.ItemCargo(ix), 1, 1) = "R" Then

            ' search for a resource lookup
            If ScheduleControl.ItemData(ix) = 1 Then
                ' Ids are joined with a trailing "|", so selected ids 5 and 9 give "5|9|".
                resourceStr &= ScheduleControl.ItemCargo(ix).Substring(1) & "|"

            End If
        End If

        If ix < ScheduleControl.ListCount Then GoTo NextRes


        ReloadResourceData(resourceStr)


        ix = 0

NextHead:
        ix += 1
        If Mid(ScheduleControl.ItemCargo(ix), 1, 1) = "R" Then
            ' search for a resource lookup
            If ScheduleControl.ItemData(ix) = 1 Then
                ' The truncated result of LoadEvents is added to ix, so the scan resumes that many
                ' rows further on and skips the rows beneath this header.
                IXLong = Int(LoadEvents(ix, Mid(ScheduleControl.ItemCargo(ix), 2), True))
                ix += IXLong

            End If
        End If

ThisCat:
        If ix < ScheduleControl.ListCount Then GoTo NextHead
    End Sub
    ''' <summary>
    ''' Returns the number of rows inserted, and that count also positions each new row.
    ''' </summary>
    Private Function PopulateItems(ByVal Grp As Short, ByVal fldname As String) As Long
        ' fill the schedule object with orders and the related events

        Dim IX As Short
        Dim RowNumber As Integer
        Cursor = Cursors.WaitCursor
        Try

            With ScheduleControl

                .ClearSchedule()

                PopulateItems = 0
                LoadProgress.Enabled = True
                LoadProgress.Visible = True

                Reporting.MainForm.AppContext.StatusLabel2.Text = "Filling resource schedule"

                LoadEventData("Resource Refresh")

                Dim Appt_Subject As String = ""
                Dim Appt_Tag As String = ""

                ' The subject template is the Charset text before the first "@@$$". Without the
                ' marker, all of Charset is the subject and the tag is empty.
                Dim POS = InStr(AppSettings.Charset, "@@$$", CompareMethod.Binary)
                If POS > 0 Then
                    Appt_Subject = AppSettings.Charset.Substring(0, POS - 1)
                    Appt_Tag = AppSettings.Charset.Substring(POS)
                Else
                    Appt_Subject = AppSettings.Charset
                    Appt_Tag = ""
                End If

                Dim events As New DateFormatter
                Appt_Tag = Appt_Tag.Replace("@@$$", "|").Trim

                Dim Appt_Subject_Out As String = ""
                Dim Appt_Tag_Out As String = ""
                LoadProgress.Value = 0

                ' add the data items
                LoadProgress.Maximum = _scheduleData.Tables(0).Rows.Count

                ' An empty filter selects every row, ordered by timeinx.
                Dim FoundRows As DataRow() = _scheduleData.Tables(0).Select("", "timeinx")
                For Each r As DataRow In FoundRows
                    RowNumber += 1
                    LoadProgress.Value = RowNumber

                    Appt_Subject_Out = events.RenderTemplate("", 0, Appt_Subject, r)
                    Appt_Tag_Out = events.RenderTemplate("", 0, Appt_Tag, r)

                    ' Each row goes at Grp + count + 1, so rows stack below the group in time
                    ' order. With Grp 4, the first row lands at 5 and the second at 6.
                    IX = .InsertItem(Appt_Subject_Out & StringDecoder.DecodeString("", 61925) & Appt_Tag_Out, Grp + PopulateItems + 1)
                    PopulateItems += 1
                    .ItemCargo(IX) = Convert.ToString(r("session_id"))
                    .ItemBackColor(IX) = CUInt(Convert.ToString(r("resource_color_bg")))
                    .ItemForeColor(IX) = CUInt(Convert.ToString(r("resource_color_fg")))

                    ' create an item in the list formatted correctly

                    DateFill(CLng(r("session_id")), IX)


                Next
                ' Marks the group as selected once its rows are filled.
                .ItemData(Grp) = 1
                .CellPicture(Grp, 1) = 9
                events = Nothing

            End With
            LoadProgress.Enabled = False
            LoadProgress.Visible = False
            Reporting.MainForm.AppContext.StatusLabel2.Text = ""

        Catch ex As Exception
            MsgBox("create Resource Time Lines error: " & Err.Description)
        End Try
        ' Runs after the Try block, so the cursor is restored whether or not filling failed.
        Me.Cursor = Cursors.Arrow

    End Function

    Private Sub ReloadResourceData(ByVal filterOut As String)

        ' display all the items that match a location id

        If AppSettings.SelectedIds = StringDecoder.DecodeString("", 61220) Then Exit Sub

        ' Depending on the content of SelectedIds, _resourceData is first read with a query built
        ' around RetryCount.
        If AppSettings.SelectedIds.Contains(StringDecoder.DecodeString("", 62633)) Then
            _resourceData = SQL_Read_DataSet(StringDecoder.DecodeString("", 63206) & AppSettings.RetryCount & StringDecoder.DecodeString("", 59823), Nothing, False, False, False, False)
        End If

        ' With no data set or no tables, an error is shown and _resourceData is left as it was.
        If _resourceData Is Nothing Then
            MessageBox.Show("Select count date " & "There is No connection to the Appointment table." & vbCrLf, "ShowResources", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        If _resourceData.Tables.Count = 0 Then
            MessageBox.Show("Select count date " & "There is No connection to the Appointment table." & vbCrLf, "ShowResources", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return

        End If

        Dim whereStr As String = ""

        If Len(Filter_Resource_SQL) > 0 Then
            whereStr = " AND ( " & Filter_Resource_SQL & " ) "
        End If

        Dim Filter_text_send As String = ""

        ' Uses the same ExtraFilter rules as LoadSchedule.
        If Len(AppSettings.ExtraFilter) > 2 Then

            If AppSettings.ExtraFilter.Substring(0, 1) = "#" Then
                Filter_text_send = ""
            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "\" Then

                Filter_text_send = " AND ( rr.resource_title like '" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & " ) "
            Else
                Filter_text_send = " AND ( " & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & " ) "

            End If
        End If

        ' The query combines RetryCount, the pipe-joined ids from RefreshSelection passed through
        ' JoinColumnValues, the resource filter and the extra filter.
        Dim sSQL As String = StringDecoder.DecodeString("", 63206) & AppSettings.RetryCount & StringDecoder.DecodeString("", 59981) & AppSettings.JoinColumnValues(Nothing, Nothing, filterOut, False) & StringDecoder.DecodeString("", 62197) & whereStr & Filter_text_send & StringDecoder.DecodeString("", 63556)

        ' Replaces _resourceData with the result of the filtered query.
        _resourceData = SQL_Read_DataSet(sSQL, Nothing, False, False, False, False)
    End Sub


End Class
