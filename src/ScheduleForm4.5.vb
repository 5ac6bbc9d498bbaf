' Rebuilds the schedule grid on this form. RefreshSchedule reads per-page Yes/No settings into
' form flags and loads the active inventory table, caching it keyed on propertyid. It then fills
' ScheduleControl through LoadSchedule or PopulateItems. After the load it can add older duplicate
' rows to AppSettings.SelectedIds and reload, apply color bars, collapse vacancy rows, reapply the
' resource filter and scroll back to the earlier top row. RemoveEmptyItems and ApplyFilter delete
' from the bottom up, so a deletion never shifts rows still to be visited. The cached
' _scheduleData survives between calls until the selection contains the reload marker.
Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' JustDisplay only matters on the full-load path without auto-refresh, where it skips
    ''' RefreshSelection.
    ''' </summary>
    Public Sub RefreshSchedule(Optional ByVal JustDisplay As Boolean = False)
        ' Returns before any flag or control changes when the selection equals this decoded value.
        If AppSettings.SelectedIds = StringDecoder.DecodeString("", 58929) Then
            Exit Sub
        End If
        AppSettings.GetDayWindow(_barOffset, _dayEndMinute, _scaleFactor)

        ' Each flag below reads a setting whose key ends with DisplayPage, so every page keeps its
        ' own options, and only an exact "Yes" sets a flag. _hasPendingChanges also requires
        ' _hasBooked to be False.
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 59348) & AppSettings.DisplayPage) = "Yes" And Not _hasBooked Then
            _hasPendingChanges = True
        Else
            _hasPendingChanges = False
        End If
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 63264) & AppSettings.DisplayPage) = "Yes" Then
            _hasHoliday = True
        Else
            _hasHoliday = False
        End If
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 62611) & AppSettings.DisplayPage) = "Yes" Then
            _fullDayBars = True
        Else
            _fullDayBars = False
        End If
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 59559) & AppSettings.DisplayPage) = "Yes" Then
            _checkActiveEvents = True
        Else
            _checkActiveEvents = False
        End If
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 61494) & AppSettings.DisplayPage) = "Yes" Then
            _checkDuplicateEvents = True
        Else
            _checkDuplicateEvents = False
        End If
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 59495) & AppSettings.DisplayPage) = "Yes" Then
            _allowEdit = True
        Else
            _allowEdit = False
        End If
        ' This key has no DisplayPage suffix, so one value covers all pages.
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 57942)) = "Yes" Then
            _hasPending = True
        Else
            _hasPending = False
        End If
        ' A CommandTimeout of 6 turns on auto-refresh and writes the marker into the selection.
        ' The next test then finds that marker and drops the cached data, forcing a reread.
        If AppSettings.CommandTimeout = 6 Then
            _autoRefresh = True
            AppSettings.SelectedIds = StringDecoder.DecodeString("", 62633)
        Else
            _autoRefresh = False
        End If
        If AppSettings.SelectedIds.Contains(StringDecoder.DecodeString("", 62633)) Then
            _scheduleData = Nothing
        End If

        ' Inventory is queried only when no cached copy exists. On a null or table-less result the
        ' method exits before touching the control or _isBusy.
        If _scheduleData Is Nothing Then
            Dim SQLString As String = "SELECT *"
            SQLString = "SELECT * FROM inventory WHERE ActiveStatus=1 ORDER BY name,bldgNum;"
            _scheduleData = JallaTo.modSQL.SQL_Read_DataSet(SQLString, Nothing, False, False, False, False)
            If _scheduleData Is Nothing Then
                MessageBox.Show("Error Reading Database, Retrying, Restart App if Problem Persists", "Error Schedule Read", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If _scheduleData.Tables.Count = 0 Then
                MessageBox.Show("Error Reading Database, Retrying, Restart App if Problem Persists", "Error Schedule Read", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' Making propertyid the primary key requires each value to be unique, so a result with
            ' a repeated propertyid makes this assignment throw.
            _scheduleData.Tables(0).PrimaryKey = New DataColumn() {_scheduleData.Tables(0).Columns("propertyid")}
            _scheduleData.Tables(0).Columns("propertyid").Unique = True
        End If

        ' Vertical repositioning is off during auto-refresh, and AvoidVerticalReposition set to
        ' Yes forces it off in every mode.
        ScheduleControl.VertReposition = Not _autoRefresh
        If AppSettings.SettingValue("AvoidVerticalReposition") = "Yes" Then
            ScheduleControl.VertReposition = False
        End If

        Dim ShowInvListing As Boolean = False
        If AppSettings.SelectedIds.Contains(StringDecoder.DecodeString("", 62633)) Or AppSettings.SelectedIds = StringDecoder.DecodeString("", 61220) Or AppSettings.SelectedIds = "" Then
            ShowInvListing = True
        Else
            ShowInvListing = True
        End If

        If AppSettings.SettingValue("GroupByPropertyName") = "Yes" Then
            _isFiltered2 = True
        Else
            _isFiltered2 = False
        End If

        ' _filterText holds AvailColor only when a color is set and HighlightAvailVacantDays is
        ' Yes. Otherwise it stays empty.
        _filterText = ""
        If AppSettings.SettingValue("AvailColor") <> "" Then
            If AppSettings.SettingValue("HighlightAvailVacantDays") = "Yes" Then
                _filterText = AppSettings.SettingValue("AvailColor")
            End If
        End If

        ' The cargo of the top visible row is saved before reloading so SelectRowByCargo can
        ' scroll back to it. "|" is used when the list is empty. TopRow + 1 reflects a zero-based
        ' TopRow against one-based item indexes.
        Dim SchedItmCargCur As String = "|"
        Call PlaySchedulesSound()
        Dim LoadedItems As Boolean = False
        _isBusy = True
        With ScheduleControl
            .DisplayOnly = AppSettings.IsLocked

            If .ListCount > 0 Then
                SchedItmCargCur = .get_ItemCargo(CShort(.TopRow + 1))
            End If
            .StopTimer()

            ' A specific selection (non-empty, without the marker and not equal to the other
            ' decoded value) goes to LoadSchedule with default arguments. Every other selection
            ' rebuilds the whole list.
            If Len(AppSettings.SelectedIds) > 0 And Not AppSettings.SelectedIds.Contains(StringDecoder.DecodeString("", 62633)) And AppSettings.SelectedIds <> StringDecoder.DecodeString("", 61220) Then
                Call LoadSchedule()
            Else
                If AppSettings.AllowEmptyValues Then
                    ' Only the row count matters here. CheckForUpdates(0) is called when the upper
                    ' bound is 25 or more, that is 26 or more rows; 25 rows give an upper bound of
                    ' 24 and no call.
                    Dim SQL As String = "SELECT * FROM inventory where ((propertyOwner<>315 and propertyowner >0) OR propertycontact<>'') order by propertyName,bldgNum"

                    Dim RSInv As DataRow() = JallaTo.modSQL.SQL_Read_DataSet(SQL, Nothing, True, False, False, False).Tables(0).Select()
                    If RSInv.GetUpperBound(0) >= 25 Then
                        AppSettings.CheckForUpdates(0)
                    End If
                    RSInv = Nothing
                End If
                ' LoadedItems records a full rebuild, and color bars are applied later only in
                ' that case.
                LoadedItems = True
                If _autoRefresh Then
                    Call PopulateItems(0, "|")
                Else
                    Call LoadSchedule(False)
                    If Not JustDisplay Then
                        Call RefreshSelection()
                    End If
                End If
            End If
            ' The selection is cleared after every load, so it is empty afterwards unless the
            ' duplicate scan below appends ids.
            AppSettings.SelectedIds = ""
            .ReDraw(True)
        End With

        Dim DuplicatesFound As Boolean = False
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 60852) & AppSettings.DisplayPage) = "Yes" Then
            ' Every pair of rows is compared. When two different propertyids share a value in the
            ' first named column, the row with the earlier date in the second named column is
            ' appended once to SelectedIds, wrapped in delimiters. For example, if rows 7 and 9
            ' match and 9 has the later date, 7 is added; equal dates add neither.
            Dim Rows As DataRow() = _scheduleData.Tables(0).Select(StringDecoder.DecodeString("", 60172), StringDecoder.DecodeString("", 58441))
            For Each OuterRow As DataRow In Rows
                For Each InnerRow As DataRow In Rows
                    If CInt(InnerRow(StringDecoder.DecodeString("", 59195))) = CInt(OuterRow(StringDecoder.DecodeString("", 59195))) Then
                        If CInt(InnerRow("propertyid")) <> CInt(OuterRow("propertyid")) Then
                            If CDate(InnerRow(StringDecoder.DecodeString("", 61984))) > CDate(OuterRow(StringDecoder.DecodeString("", 61984))) Then
                                If Not AppSettings.SelectedIds.Contains(StringDecoder.DecodeString("", 60849) & CStr(OuterRow("propertyid")) & StringDecoder.DecodeString("", 60849)) Then
                                    AppSettings.SelectedIds = AppSettings.SelectedIds & StringDecoder.DecodeString("", 60849) & CStr(OuterRow("propertyid")) & StringDecoder.DecodeString("", 60849)
                                End If
                                DuplicatesFound = True
                            End If
                        End If
                    End If
                Next
            Next
        End If

        ' SelectedIds now holds the older duplicates, so LoadSchedule shows that selection.
        If DuplicatesFound Then
            Call LoadSchedule()
        End If
        If LoadedItems Then
            Call ApplyColorBars()
        End If
        If _allowEdit Then
            Call RemoveEmptyItems()
        End If
        ' A pending _restoreRow is one-based. It sets TopRow and Selected to one less and is then
        ' reset to 0, so it applies only once.
        If _restoreRow > 0 Then
            ScheduleControl.TopRow = CShort(_restoreRow - 1)
            ScheduleControl.Selected = CShort(_restoreRow - 1)
            _restoreRow = 0
        Else
            Call SelectRowByCargo(SchedItmCargCur)
        End If
        ' Passing 0 makes the filter check every row.
        If Reporting.MainForm.AppContext.FilterButton.Pushed Then
            Call ApplyFilter(0)
        End If
        Reporting.MainForm.AppContext.UpdateMenuState()
        If ShowInvListing Then
            Reporting.MainForm.AppContext.ShowInventoryList(True)
        End If
        ScheduleControl.Refresh()

        Try
            ' Font height maps to a row height through this table, and heights outside 11 to 27
            ' fall back to 19 with a message. Then 7 plus HeightOffset is added; font 14 with an
            ' offset of 0 gives 23 + 7 = 30.
            _rowHeight = Me.Font.Height
            If _rowHeight = 11 Then
                _rowHeight = 17
            ElseIf _rowHeight = 12 Then
                _rowHeight = 19
            ElseIf _rowHeight = 13 Then
                _rowHeight = 19
            ElseIf _rowHeight = 14 Then
                _rowHeight = 23
            ElseIf _rowHeight = 15 Then
                _rowHeight = 27
            ElseIf _rowHeight = 16 Then
                _rowHeight = 27
            ElseIf _rowHeight = 17 Then
                _rowHeight = 29
            ElseIf _rowHeight = 18 Then
                _rowHeight = 33
            ElseIf _rowHeight = 19 Then
                _rowHeight = 33
            ElseIf _rowHeight = 20 Then
                _rowHeight = 33
            ElseIf _rowHeight = 21 Then
                _rowHeight = 37
            ElseIf _rowHeight = 22 Then
                _rowHeight = 41
            ElseIf _rowHeight = 23 Then
                _rowHeight = 43
            ElseIf _rowHeight = 24 Then
                _rowHeight = 43
            ElseIf _rowHeight = 25 Then
                _rowHeight = 45
            ElseIf _rowHeight = 26 Then
                _rowHeight = 51
            ElseIf _rowHeight = 27 Then
                _rowHeight = 51
            Else
                _rowHeight = 19
                MsgBox("Unknown Zoom Level")
            End If
            _rowHeight = _rowHeight + (7 + ScheduleControl.HeightOffset)
        Catch ex As Exception
            MsgBox("Error Changing Zoom Level (or resizing screen) - will resume regular size schedule" & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Walks from the last row up to row 1 and treats cargo starting with "|" as a vacancy. A
    ''' vacancy is deleted when it is the last row or when the row after it is also a vacancy. So a
    ''' trailing run of vacancies vanishes completely, and a middle run keeps only its final row.
    ''' For example, with rows 2 and 3 vacant and row 4 data, row 3 stays and row 2 goes.
    ''' </summary>
    Private Sub RemoveEmptyItems()
        Try
            Dim cur As Short = ScheduleControl.ListCount
            While (cur >= 1)
                If (cur > ScheduleControl.ListCount) Then
                Else
                    If cur = ScheduleControl.ListCount Then
                        If Mid(ScheduleControl.get_ItemCargo(cur), 1, 1) = "|" Then
                            ScheduleControl.DeleteItem(cur)
                        End If
                    Else
                        If (Mid(ScheduleControl.get_ItemCargo(cur), 1, 1) = "|") Then
                            If (Mid(ScheduleControl.get_ItemCargo(CShort(cur + 1)), 1, 1) = "|") Then
                                ScheduleControl.DeleteItem(cur)
                            End If
                        End If
                    End If
                End If
                cur = CShort(cur - 1)
            End While
        Catch ex As Exception
            MsgBox("Error Deleting Vacancies (show vacancies option) - " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Shrinking each dimension by one pixel and restoring it changes the size twice, which raises
    ''' the resize events so the control lays itself out again. The final size is unchanged.
    ''' </summary>
    Public Sub NudgeControlSize()
        ScheduleControl.Width = (ScheduleControl.Width - 1)
        ScheduleControl.Width = (ScheduleControl.Width + 1)
        ScheduleControl.Height = (ScheduleControl.Height - 1)
        ScheduleControl.Height = (ScheduleControl.Height + 1)
    End Sub

    ''' <summary>
    ''' Clears all bars, then gives each non-white row a bar in its own back color spanning day
    ''' numbers from today minus 100 to today plus 5000. Vacancy rows obey ShowStartActionBar and
    ''' other rows ShowActionBarDaysSince, both per page. LoadSpecialDays runs after the bars are
    ''' added.
    ''' </summary>
    Private Sub ApplyColorBars()
        Dim I As Short
        With ScheduleControl
            .ClearColorBars()
            For I = 1 To ScheduleControl.ListCount
                If .get_ItemBackColor(I) <> Drawing.Color.White Then

                    If (Mid(ScheduleControl.get_ItemCargo(I), 1, 1) = "|") Then

                        If (AppSettings.SettingValue("ShowStartActionBar" & AppSettings.DisplayPage) = "Yes") Then
                            .AddColorBar(0, 0, AppSettings.ToDayNumber(Now) - 100, AppSettings.ToDayNumber(Now) + 5000, CUInt(ColorTranslator.ToWin32(.get_ItemBackColor(I))), I)
                        End If
                    Else
                        If (AppSettings.SettingValue("ShowActionBarDaysSince" & AppSettings.DisplayPage) = "Yes") Then
                            .AddColorBar(0, 0, AppSettings.ToDayNumber(Now) - 100, AppSettings.ToDayNumber(Now) + 5000, CUInt(ColorTranslator.ToWin32(.get_ItemBackColor(I))), I)
                        End If
                    End If

                End If

            Next
            Call LoadSpecialDays()
        End With

    End Sub

    Private Sub ApplyFilter(ByVal firstRow As Integer)
        'remove the resource rows that the resource filter leaves out
        If JallaTo.modSQL.FilterResourceList.Count = 0 Then Exit Sub
        ' Only numeric cargo marks a resource row. The loop stops above firstRow, so rows up to
        ' firstRow are kept, and an empty filter list leaves every row.
        Dim row As Integer = ScheduleControl.ListCount
        Do While row > firstRow
            If IsNumeric(ScheduleControl.get_ItemCargo(CShort(row))) AndAlso Not JallaTo.modSQL.FilterResourceList.Contains(ScheduleControl.get_ItemCargo(CShort(row))) Then
                ScheduleControl.DeleteItem(CShort(row))
            End If
            row -= 1
        Loop
    End Sub

    ''' <summary>
    ''' Plays the system asterisk sound at the start of each reload.
    ''' </summary>
    Private Sub PlaySchedulesSound()
        System.Media.SystemSounds.Asterisk.Play()
    End Sub

End Class
