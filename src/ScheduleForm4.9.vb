' Loads event rows from the form's in-memory schedule data set into the schedule grid control as
' bars, one bar per matching grid row. DateFill picks either a single event by pkiScheduleID or
' every event whose department matches one list item's cargo. It then decides, per grid row,
' whether the event belongs there and adds a bar, either as whole days or as minute ranges within
' a day. Each bar is then styled from the row's columns and the text templates in
' AppSettings.ManifestText. In by-day loads, bars that fall within one day are re-timed so that
' several of them share that day in slices. The method depends on _scheduleData being filled and
' on each list item's cargo holding an ID that can be compared with department and attendee
' values.
Imports AxCTSCHEDULELib

Partial Public Class ScheduleForm4
    Inherits Form

    ''' <summary>
    ''' With lngID &gt; 0 a single event is placed; otherwise intEventList picks the list item whose
    ''' cargo selects the department's events. A nonzero intEventList also limits the grid-row loop
    ''' to that one item.
    ''' </summary>
    Private Sub DateFill(ByVal lngID As Long, Optional ByVal intEventList As Short = 0)
        'PURPOSE: Fill Data Into Schedule Grid tables
        Dim strSQL As String
        Dim drRows As DataRow()
        Dim y As DataRow
        Dim intLineCount As Short
        Dim intStartImage As Short
        Dim strText As String
        Dim blnOK As Boolean
        Dim i As Short
        Dim fastDS As DataSet
        Dim arrItems() As Integer
        Dim arrSortItems() As Integer
        Dim intCount As Integer
        Dim blnSameDay As Boolean
        Dim intTimeIncrement As Integer
        Dim intRecCount As Integer
        Dim intBar As Integer
        Dim intIncrementMinutes As Integer
        Dim e As Exception
        Dim ctlThisSchedule As AxctSchedule
        Dim EventStart As Date
        Dim EventEnd As Date

        'Build sql for desired event load
        strSQL = "select * from tblSchedule where chvEventDateStart <= '" & AppSettings.DateFromNumber(ScheduleControl.DateEnd).ToString("yyyy-MM-dd") & "' and '" & _
                AppSettings.DateFromNumber(ScheduleControl.DateStart).ToString("yyyy-MM-dd") & "' <= chvEventDateEnd"
        ' On SQL Server the end column is wrapped in Convert(DateTime, ..., 105) (dd-mm-yyyy) by
        ' rewriting the literal fragment that closes the second comparison, so that fragment must
        ' stay exactly as built above.
        If JallaTo.modSQL.Using_SQL_Server Then
            strSQL = strSQL.Replace("' <= chvEventDateEnd", "' <= Convert(DateTime,chvEventDateEnd,105)")
        End If


        strSQL = strSQL & " and fkiSourceID = " & CStr(AppSettings.DisplayPage) & _
                      " and imaGroupID = " & CStr(AppSettings.DisplayPage) & _
                      " and imaRecurring = 0"

        ' When _hasPending is set, rows are further limited to imaUserCanSee = 1.
        If _hasPending = True Then
            strSQL = strSQL & " and imaUserCanSee = 1"
        End If

        ctlThisSchedule = Me.ScheduleControl
        strText = ""


        If JallaTo.modSQL.FilterEventList.Contains("Month") Then
            If Len(AppSettings.CurrentSql) > 0 Then
                ' The same Convert rewrite is written back into AppSettings.CurrentSql itself, so
                ' the change persists after this call, not just in strSQL.
                If JallaTo.modSQL.Using_SQL_Server Then
                    AppSettings.CurrentSql = AppSettings.CurrentSql.Replace("' <= chvEventDateEnd", "' <= Convert(DateTime,chvEventDateEnd,105)")
                End If
                ' The appended text is the tail of CurrentSql, positioned from where InStr finds
                ' the "(and chvEventDateStart <=" fragment.
                strSQL = strSQL & " and " & AppSettings.CurrentSql.Substring(InStr(AppSettings.CurrentSql, "(and chvEventDateStart <=") + 6)
            End If
        End If


        fastDS = _scheduleData


        Dim strSqlStart As String
        Dim strClientStart As String
        Dim intFirstParen As Integer
        strSqlStart = ""
        strClientStart = ""
        ' ManifestText is split at its first "(": text before it becomes the bar main-text
        ' template, text after it the sub-text template. For example, "ABC(DEF" gives InStr 4,
        ' then "ABC" and "DEF". With no "(", the whole text is the main template and the sub-text
        ' template is empty.
        intFirstParen = InStr(AppSettings.ManifestText, "(")
        If intFirstParen > 0 Then
            strSqlStart = AppSettings.ManifestText.Substring(0, intFirstParen - 1)
            strClientStart = AppSettings.ManifestText.Substring(intFirstParen)
        Else
            strSqlStart = AppSettings.ManifestText
            strClientStart = ""
        End If


        Dim k As New DateFormatter
        ' 1440 is the number of minutes in a day. In by-day loads this variable is reused as a 0/1
        ' end-day adjustment.
        intTimeIncrement = 1440
        Dim strTempStart As String = ""
        If lngID > 0 Then
            ' Rows are filtered in memory from _scheduleData, not fetched with strSQL. Both
            ' branches sort by chvEventDateStart, so later bars on a row are added in start order.
            drRows = _scheduleData.Tables(0).Select("pkiScheduleID = " & lngID & "", "chvEventDateStart")
        Else
            drRows = _scheduleData.Tables(0).Select("fkiDepartmentID = " & ctlThisSchedule.get_ItemCargo(intEventList) & "", "chvEventDateStart")
        End If


        For Each y In drRows

            intLineCount = 1

            ' When intEventList > 0, i is forced to that item, and the Exit For at the bottom ends
            ' the loop after that single pass.
            For i = 1 To ctlThisSchedule.ListCount


                If intEventList > 0 Then
                    i = intEventList
                End If

                blnOK = False

                If lngID > 0 And _autoRefresh = False Then

                    ' Attendees are stored pipe-delimited, so the cargo is matched with pipes on
                    ' both sides to avoid partial-ID hits, for example "|12|" not matching
                    ' "|112|".
                    If CStr(y.Item("chvAttendees")).Contains("|" & ctlThisSchedule.get_ItemCargo(i) & "|") = True Then
                        blnOK = True
                    End If

                Else

                    blnOK = True

                End If

                ' Auto-refresh overrides the attendee result: the event is kept only on the row
                ' whose cargo equals the event's department.
                If _autoRefresh = True Then
                    If CStr(y.Item("fkiDepartmentID")) <> ctlThisSchedule.get_ItemCargo(i) Then
                        blnOK = False
                    End If

                End If

                If blnOK = True Then

                    ' Consecutive list items with the same cargo get the bar only once, on the
                    ' first of them.
                    If ctlThisSchedule.get_ItemCargo(i) <> ctlThisSchedule.get_ItemCargo(i - 1) Then

                        blnSameDay = False
                        EventStart = CDate(y.Item("chvEventDateStart"))
                        EventEnd = CDate(y.Item("chvEventDateEnd"))

                        EventStart = AppSettings.AdjustForTimeZone(EventStart, CStr(y.Item("chvTimeStart")), True, True, False, True, False)
                        EventEnd = AppSettings.AdjustForTimeZone(EventEnd, CStr(y.Item("chvTimeStart")), True, True, False, True, False)

                        If True Then

                            ' By-day loads pass zero times and work in whole day numbers. If the
                            ' end time is past midnight, the end day is bumped by one so the
                            ' partial final day is covered. For example, 3rd 00:00 to 4th 10:00
                            ' spans days 3 to 5, while an end of 4th 00:00 spans 3 to 4.
                            If (_hasHoliday Or _fullDayBars) = True Then 'By Day/By Month load
                                'Dont assign times in eventbar for by day loads only dates
                                intTimeIncrement = AppSettings.MinutesFromMidnight(EventEnd)
                                If intTimeIncrement > 0 Then
                                    intTimeIncrement = 1
                                Else
                                    intTimeIncrement = 0
                                End If
                                '***NEXT LINE IS KEY LINE ADDING New EventBar for DAY load
                                intLineCount = ctlThisSchedule.AddKeyTimeBar(i, 0, 0, AppSettings.ToDayNumber(EventStart), AppSettings.ToDayNumber(EventEnd) + intTimeIncrement, Convert.ToString(y.Item("fkiDepartmentID")))
                                'Same day or ending at midnight of the next day
                                If AppSettings.ToDayNumber(EventStart) = AppSettings.ToDayNumber(EventEnd) Then
                                    blnSameDay = True
                                End If
                                ' An event ending exactly at midnight of the following day counts
                                ' as a single day, which makes it eligible for the same-day
                                ' spreading below.
                                If AppSettings.ToDayNumber(EventStart) = AppSettings.ToDayNumber(EventEnd) - 1 And AppSettings.MinutesFromMidnight(EventEnd) = 0 Then
                                    blnSameDay = True
                                End If
                            Else 'Day/Week load
                                Dim intNewTimeEnd As Integer
                                Dim intNewTimeStart As Integer
                                intNewTimeStart = AppSettings.MinutesFromMidnight(EventStart)
                                intNewTimeEnd = AppSettings.MinutesFromMidnight(EventEnd)



                                '************* SPECIAL APPLICATION *******
                                'Some clients use varying display sizes on the schedule grid.
                                'Convert the time of each event bar from the client size
                                'to the standard display size.
                                If _scaleFactor <> 1 And _disableScaling = False Then
                                    ' Scaled minutes are (minutes − _barOffset) × _scaleFactor.
                                    ' With factor 2 and offset 480, 09:00 (540) becomes 120 and
                                    ' 17:00 (1020) becomes 1080. The results are then clamped: a
                                    ' start above 1440 becomes 1439, an end above 1440 becomes
                                    ' 1440, a negative start becomes 0, and a negative end becomes
                                    ' 1.
                                    intNewTimeStart = CInt(AppSettings.MinutesFromMidnight(EventStart) * _scaleFactor)
                                    intNewTimeEnd = CInt(AppSettings.MinutesFromMidnight(EventEnd) * _scaleFactor)
                                    intNewTimeStart = CInt(intNewTimeStart - (_barOffset * _scaleFactor))
                                    intNewTimeEnd = CInt(intNewTimeEnd - (_barOffset * _scaleFactor))

                                    If intNewTimeStart > 1440 Then
                                        'if start of bar exceeds day total, set to last minute of day
                                        intNewTimeStart = 1439
                                    End If
                                    If intNewTimeEnd > 1440 Then
                                        'if New end of bar exceed day total set to 1440 minutes
                                        intNewTimeEnd = 1440
                                    End If
                                    If intNewTimeStart < 0 Then intNewTimeStart = 0
                                    If intNewTimeEnd < 0 Then intNewTimeEnd = 1
                                End If
                                '*****************************************
                                'Load eventbar to schedule with proper date and time settings
                                '***NEXT LINE IS KEY LINE ADDING New EventBar for STANDARD EVENT TIME BAR LOAD
                                intLineCount = ctlThisSchedule.AddKeyTimeBar(i, intNewTimeStart, intNewTimeEnd, AppSettings.ToDayNumber(EventStart), AppSettings.ToDayNumber(EventEnd), Convert.ToString(y.Item("fkiDepartmentID")))
                            End If

                            ' The cargo holds the unscaled start minute as text. The spreading
                            ' code reads it back as the sort key that orders same-day bars by
                            ' start time.
                            ctlThisSchedule.set_BarCargo(i, intLineCount, CStr(AppSettings.MinutesFromMidnight(EventStart)))

                            ' strText is not applied yet. It is prefixed to the marker suffixes
                            ' added below when the bar text is finally set.
                            strText = k.RenderTemplate("", 0, strSqlStart, y)
                            strText = Replace(strText, "19000101", "")

                            'Insert Percent completed rating for Event
                            If Convert.ToInt32(y.Item("intPercentage")) > 0 And Convert.ToInt32(y.Item("intPercentage")) < 100 Then
                                ctlThisSchedule.set_BarText(i, intLineCount, ctlThisSchedule.get_BarText(i, intLineCount) & "||" & Convert.ToString(y.Item("intPercentage")) & "|%|")
                            End If
                            'Check if event is completed
                            If Convert.ToInt32(y.Item("intPercentage")) = 100 Then
                                If InStr(1, Convert.ToString(y.Item("chvText")), "[*Complete*]") <= 0 Then
                                    ctlThisSchedule.set_BarText(i, intLineCount, ctlThisSchedule.get_BarText(i, intLineCount) & "||")
                                End If
                            End If
                            'If the completed marker is in the sub text place the completed image
                            If InStr(1, ctlThisSchedule.get_BarSubText(i, intLineCount), "[*Complete*]") > 0 Then
                                ctlThisSchedule.set_BarStartImage(i, intLineCount, 7)
                                intStartImage = 7
                            End If
                            'Change text to bold if Read_Only
                            If CBool(y.Item("imaReadOnly")) = True Then
                                ctlThisSchedule.set_BarReadOnly(i, intLineCount, True)
                                ctlThisSchedule.set_BarText(i, intLineCount, ctlThisSchedule.get_BarText(i, intLineCount) & "||b")
                            End If

                            ' The sub-text comes from the part of ManifestText after the "(" and
                            ' is trimmed, with the same "19000101" stripping as the main text.
                            ctlThisSchedule.set_BarSubText(i, intLineCount, k.RenderTemplate("", 0, strClientStart, y).Trim.Replace("19000101", ""))
                            ctlThisSchedule.set_BarStyle(i, intLineCount, CShort(y.Item("intStyleID")))
                            ' The back colour is read through its string form into an unsigned
                            ' value. A non-numeric value makes CUInt throw, and because this is
                            ' outside the Try below, the exception leaves DateFill. The fore
                            ' colour is guarded with IsNumeric instead.
                            ctlThisSchedule.set_BarBackColor(i, intLineCount, CUInt(Convert.ToString(y.Item("intBarBackColor"))))
                            'See if there is a foreground color for text
                            If IsNumeric(y.Item("intBarForeColor")) Then
                                ctlThisSchedule.set_BarForeColor(i, intLineCount, CUInt(Convert.ToString(y.Item("intBarForeColor"))))
                            End If

                            'Check if event is recurring. If true place the key image and mark the text
                            If IsNumeric(y.Item("imaRecurring")) Then
                                If Convert.ToInt32(y.Item("imaRecurring")) > 0 Then
                                    ctlThisSchedule.set_BarStartImage(i, intLineCount, 10)
                                    strText = "[*Recurring Event*]" & strText
                                End If

                            End If

                            ' A DBNull intEndStyleID converts to an empty string and defaults to
                            ' 1. This reassignment replaces the 7 possibly set for a completed
                            ' event above.
                            If "" & Convert.ToString(y.Item("intEndStyleID")) = "" Then
                                intStartImage = 1
                            Else
                                intStartImage = CShort(y.Item("intEndStyleID"))
                            End If

                            ' Place a End bar on End of Day
                            If "" & Convert.ToString(y.Item("intStyleID")) = "Day" Then
                                ' End images are applied only when the style text is "Day", and
                                ' only values above 1 are shown. Otherwise the end image is
                                ' cleared to 0.
                                If intStartImage > 1 Then
                                    ctlThisSchedule.set_BarEndImage(i, intLineCount, intStartImage)
                                Else
                                    ctlThisSchedule.set_BarEndImage(i, intLineCount, 0)
                                End If
                            End If

                            ' The final text is the rendered template, possibly prefixed with the
                            ' recurring marker, followed by whatever markers were appended to the
                            ' bar so far.
                            ctlThisSchedule.set_BarText(i, intLineCount, strText & ctlThisSchedule.get_BarText(i, intLineCount))

                            ' The length check guarantees index 5 exists before Substring reads
                            ' it.
                            If Len(AppSettings.Comment) > 5 Then
                                If AppSettings.Comment.Substring(5, 1) = "$" Then
                                    'The sixth character is the remote flag where a branch application is reading this schedule

                                    ctlThisSchedule.set_BarReadOnly(i, intLineCount, True)

                                End If
                            End If
                        End If

                        ' Spreading runs only in by-day or full-day loads and only for an event
                        ' that fits in one day.
                        If (_hasHoliday Or _fullDayBars) And blnSameDay = True Then
                            'This Routine will spot and modify (multiple) same day items to spread them across
                            'By day schedule grid date fill is complete

                            Try

                                Dim blnConsecutiveFound As Boolean
                                Dim intTempi As Integer

                                ' ReDim (12) gives 13 slots, 0–12. Unused slots stay 0 and are
                                ' skipped later because their bar index is 0.
                                ReDim arrItems(12)
                                ReDim arrSortItems(12)

                                intCount = 0
                                blnConsecutiveFound = False
                                '******************************
                                '*Check if there is another item on same day
                                intBar = ctlThisSchedule.FindFirstBar(i, intLineCount, i)
                                If intBar > 0 Then
                                    ' The new bar goes in slot 0, and further qualifying bars
                                    ' found on the same grid row are added after it. The loop
                                    ' stops when no bar is returned or the count passes 12.
                                    arrItems(intCount) = intLineCount
                                    arrSortItems(intCount) = CInt(ctlThisSchedule.get_BarCargo(i, intLineCount))
                                    intCount = intCount + 1
                                    Do While intBar > 0 And intCount <= 12
                                        blnConsecutiveFound = False

                                        If ctlThisSchedule.get_BarDateStart(i, intBar) = ctlThisSchedule.get_BarDateEnd(i, intBar) Then
                                            blnConsecutiveFound = True
                                        End If

                                        If ctlThisSchedule.get_BarDateStart(i, intBar) = ctlThisSchedule.get_BarDateEnd(i, intBar) - 1 And ctlThisSchedule.get_BarTimeEnd(i, intBar) = 0 Then
                                            blnConsecutiveFound = True
                                        End If

                                        If blnConsecutiveFound = True Then
                                            arrItems(intCount) = intBar
                                            arrSortItems(intCount) = CInt(ctlThisSchedule.get_BarCargo(i, intBar))
                                            intCount = intCount + 1
                                        End If
                                        intBar = ctlThisSchedule.FindNextBar(i, intLineCount, i)

                                    Loop
                                    ' If 13 bars were collected the group is left unchanged; up to
                                    ' 12 are spread. Array.Sort reorders the bar indexes by their
                                    ' start-minute keys, and empty slots (key 0) sort to the
                                    ' front.
                                    If intCount <= 12 Then
                                        Array.Sort(arrSortItems, arrItems)

                                        intRecCount = 0


                                        For intTempi = 0 To 12

                                            If arrItems(intTempi) > 0 Then
                                                ' Each bar gets an equal slice of the day. With 3
                                                ' bars the increment is 480, giving 0–480, 480–960
                                                ' and 960–1440. With 7 bars, CInt(205.71) is 206, so
                                                ' the seventh slice would end at 1442 and is clamped
                                                ' to 1440 below.
                                                intIncrementMinutes = CInt(1440 / intCount)

                                                ' _changePending is held True only while this bar's
                                                ' setters run and is cleared after each bar.
                                                _changePending = True

                                                ' Full-day mode gives every bar the whole day
                                                ' instead of a slice. In both modes the end date is
                                                ' pulled back to the start date, which collapses
                                                ' bars that ended at midnight of the next day.
                                                If _fullDayBars = True Then
                                                    ctlThisSchedule.set_BarDateEnd(i, arrItems(intTempi), ctlThisSchedule.get_BarDateStart(i, arrItems(intTempi)))
                                                    ctlThisSchedule.set_BarTimeStart(i, arrItems(intTempi), 0)
                                                    ctlThisSchedule.set_BarTimeEnd(i, arrItems(intTempi), 1440)
                                                Else
                                                    ctlThisSchedule.set_BarDateEnd(i, arrItems(intTempi), ctlThisSchedule.get_BarDateStart(i, arrItems(intTempi)))
                                                    ctlThisSchedule.set_BarTimeStart(i, arrItems(intTempi), intIncrementMinutes * intRecCount)
                                                    ctlThisSchedule.set_BarTimeEnd(i, arrItems(intTempi), intIncrementMinutes * (intRecCount + 1))
                                                End If
                                                If ctlThisSchedule.get_BarTimeEnd(i, arrItems(intTempi)) > 1440 Then
                                                    ctlThisSchedule.set_BarTimeEnd(i, arrItems(intTempi), 1440)
                                                End If

                                                _changePending = False

                                                intRecCount = intRecCount + 1
                                            End If

                                        Next

                                    End If
                                End If
                            Catch e
                                ' A failure in spreading only shows a message box. The row loop
                                ' continues, and the bars already added stay as they are.
                                MsgBox("Error Adjusting Bars..." & Err.Description)
                            End Try


                        End If
                    End If
                End If


                If intEventList > 0 Then
                    Exit For
                End If

            Next

        Next

        ' These references are cleared before return. The grid keeps the bars that were added.
        k = Nothing
        fastDS = Nothing
        drRows = Nothing

        ctlThisSchedule = Nothing
    End Sub


End Class
