' Recomputes one chart value per resource over a window that starts at _startDate and spans
' _dayOffset + 1 days, then passes the values and labels to RenderChart. Resource ids and labels
' come from booking rows merged from one query per row of Global_DataTable_Groups, and the
' window's events are fetched once and then filtered per resource. Depending on _viewMode, each
' resource gets engine-reported minutes shown as hours, a count of distinct booked days, a
' percentage of the window, or the number of free days. _dailyCounts and _dailyLabels are
' form-level lists that are read by index alongside ResourceIDs, and the progress bar follows the
' resource loop.
Imports JallaTo

Partial Public Class MainForm5
    Inherits System.Windows.Forms.Form

    Private Sub RecalculateSchedule()
        Dim BookingData As DataSet
        Dim Engine As ScheduleEngine

        Dim ResourceIDs As New ArrayList
        Dim ResIDs As System.Data.DataRow
        Dim SQLResIDs As System.Data.DataRow()

        Dim MinuteCount As Integer

        Dim SQL As String
        Dim SQLRead_Days As System.Data.DataSet
        Dim ThisDaysOverbookCount As Integer

        Dim InSQL As String
        Dim sql_drInOverBook As System.Data.DataRow()

        Dim TableSQL_Read As System.Data.DataRow()
        Dim Y As System.Data.DataRow

        Dim LowerD As Long
        Dim UpperD As Long
        Dim DayTotal As Long
        Dim l As Long

        Dim ResourceCount As Integer
        Dim PeriodBookings As System.Data.DataSet
        Dim SummaryFinishDate As Date
        Dim TimeScale As Integer
        Dim ResourceIndex As Integer

        Dim ForDay As Date

        ' The progress bar restarts at zero for each recalculation, and its maximum is set once
        ' the resource count is known.
        _progressBar.Value = 0

        Dim ViewSource As String = ""
        ' ViewSource is appended to each per-group query below, so any resource filter narrows
        ' every group's bookings.
        If Len(modSQL.Filter_Resource_SQL) > 0 Then
            ViewSource = "WHERE " & modSQL.Filter_Resource_SQL & ";"
        End If
        If Len(AppSettings.ExtraFilter) > 2 Then
            If AppSettings.ExtraFilter.Substring(0, 1) = "" Then
            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "" Then
                ' Drops the first character of ExtraFilter before joining its column values as an
                ' AND clause.
                ViewSource = ViewSource & "AND " & AppSettings.JoinColumnValues(Nothing, vbNullString, AppSettings.ExtraFilter.Substring(1), False) & ";"
            Else
                ViewSource = ViewSource & "WHERE " & AppSettings.JoinColumnValues(Nothing, vbNullString, AppSettings.ExtraFilter, False) & ";"
            End If
        End If

        'get all my bookings
        SQL = "SELECT DateTime_Start, DateTime_Finish, RecurringDates, Recurring, RecurType, RecurValue, DateTime_RecurEndDate,rowguid_dateandtime,  PreCount_Timeinterval, PostCount_Timeinterval, ResID_24e5 FROM tblDateTime UNION ALL SELECT DateTime_Start_Temporary, DateTime_Finish_Temporary, RecurringDates, Recurring, RecurType, RecurValue, DateTime_RecurEndDate,rowguid_dateandtime,  PreCount_Timeinterval, PostCount_Timeinterval, ResID_24e5 FROM tblDateTime_Temporary;"
        BookingData = modSQL.SQL_Read_DataSet(SQL, Nothing, False, False, False, False)

        ' DataSet.Clone copies only the schema, so the merged set starts empty, with the first
        ' query's table layout, and holds only the rows the group queries merge in.
        SQLRead_Days = BookingData.Clone

        'merge in users groups' bookings
        SQLResIDs = modSQL.Global_DataTable_Groups.Select("", "ResID_d97a ASC")

        For Each ResIDs In SQLResIDs
            ' Each group query is built from AppSettings.RetryCount, that group's id and
            ' ViewSource.
            SQL = StringDecoder.DecodeString("", 63206) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 59590) & CStr(ResIDs(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60585) & ViewSource & StringDecoder.DecodeString("", 62745)
            BookingData = modSQL.SQL_Read_DataSet(SQL, Nothing, False, False, False, False)
            SQLRead_Days.Merge(BookingData)
        Next

        ' Select with no arguments returns every merged row, in table order.
        TableSQL_Read = SQLRead_Days.Tables(0).Select
        Const ResArrayStorer As Integer = 9999

        'grab resource ids
        For Each Y In TableSQL_Read
            ' ResourceIDs and _dailyLabels grow together here, one entry per merged row, and later
            ' lookups use the same index in both.
            ResourceIDs.Add(Convert.ToString(Y(StringDecoder.DecodeString("", 58281))))
            _dailyLabels.Add(AppSettings.CleanValue(Convert.ToString(Y(StringDecoder.DecodeString("", 61316)))))

            ' Stops once 10000 ids are collected, because the check passes only when Count exceeds
            ' 9999.
            If ResourceIDs.Count > ResArrayStorer Then
                Exit For
            End If
        Next Y

        'do initial summary box count
        Dim dtAdded As New ArrayList
        TimeScale = _dayOffset
        _dailyCounts.Clear()

        ' Round-tripping through the short date format drops the time of day, so the window ends
        ' at midnight, TimeScale days after _startDate.
        SummaryFinishDate = CDate(FormatDateTime(DateAdd(DateInterval.Day, TimeScale, _startDate), DateFormat.ShortDate))
        ' One query covers the whole window for all resources, and the loop below filters its rows
        ' per resource.
        PeriodBookings = AppSettings.QueryEvents(StringDecoder.DecodeString("", 61115) & SummaryFinishDate.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 60884) & _startDate.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61809), False, 9999999, "")
        _progressBar.Maximum = ResourceIDs.Count

        ThisDaysOverbookCount = 0
        ' Only the free-day modes 4 and 5 use the overbook count, and only when the setting
        ' matches.
        If _viewMode = 4 Or _viewMode = 5 Then
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 62386)) = StringDecoder.DecodeString("", 61084) Then
                InSQL = StringDecoder.DecodeString("", 60466) & _startDate.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61061) & DateAdd(DateInterval.Day, TimeScale - 1, _startDate).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61809)
                ' On SQL Server one token in the query text is swapped before it runs.
                If modSQL.Using_SQL_Server Then InSQL = InSQL.Replace(StringDecoder.DecodeString("", 63562), StringDecoder.DecodeString("", 62043))
                sql_drInOverBook = modSQL.SQL_Read_DataSet(InSQL, Nothing, False, False, False, False).Tables(0).Select()
                ' GetUpperBound(0) + 1 is the row count, which gives 0 when the result is empty,
                ' since the upper bound is then -1. The same count is added to every resource.
                ThisDaysOverbookCount = sql_drInOverBook.GetUpperBound(0) + 1
            End If
        End If

        MinuteCount = 0
        ResourceCount = ResourceIDs.Count
        ' One engine instance serves every resource in the loop and is released after it.
        Engine = New ScheduleEngine

        For ResourceIndex = 0 To ResourceCount - 1
            ' dtAdded holds the days already counted for the current resource, so it is cleared
            ' for each one and overlapping bookings count a day only once.
            dtAdded.Clear()

            Dim row1 As DataRow
            Dim row As DataRow()
            MinuteCount = 0

            ' Adds a 0 placeholder so that Item(ResourceIndex) exists before it is set, and modes
            ' with no branch below keep 0.
            _dailyCounts.Add(0)

            _progressBar.Value = ResourceIndex

            row = PeriodBookings.Tables(0).Select(StringDecoder.DecodeString("", 61082) & Convert.ToString(ResourceIDs(ResourceIndex)) & StringDecoder.DecodeString("", 60720))

            For Each row1 In row
                If _viewMode = 13 Then
                    ' The start is reduced to its date string, so its time of day is dropped
                    ' before clamping.
                    LowerD = DateAndTime.DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CDate(CDate(row1(StringDecoder.DecodeString("", 58441))).ToString("MMM dd yyyy")), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                    UpperD = DateAndTime.DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CDate(row1(StringDecoder.DecodeString("", 61984))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

                    If LowerD < 0 Then
                        ' Moves a start that falls before the window forward by -LowerD days, onto
                        ' the date of _startDate.
                        row1(StringDecoder.DecodeString("", 58441)) = DateAdd(DateInterval.Day, 0 - LowerD, CDate(row1(StringDecoder.DecodeString("", 58441)))).ToString("MMM dd yyyy")
                    End If

                    If UpperD > TimeScale Then
                        ' Pulls a finish past the window back to day TimeScale + 1. For example,
                        ' with TimeScale 6 and a finish on day 10, it subtracts 10 - 6 - 1 = 3
                        ' days, landing on day 7.
                        row1(StringDecoder.DecodeString("", 61984)) = DateAdd(DateInterval.Day, 0 - CInt(UpperD - TimeScale - 1), CDate(row1(StringDecoder.DecodeString("", 61984)))).ToString("MMM dd yyyy")
                    End If

                    DayTotal = Engine.GetAvailableMinutes(CDate(row1(StringDecoder.DecodeString("", 58441))), CDate(row1(StringDecoder.DecodeString("", 61984))), Convert.ToString(ResourceIDs(ResourceIndex)), False, Date.MinValue, Date.MinValue)
                    ' In mode 13, MinuteCount is a running total of minutes, not days.
                    MinuteCount = MinuteCount + DayTotal
                Else
                    LowerD = DateAndTime.DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CDate(row1(StringDecoder.DecodeString("", 58441))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                    UpperD = DateAndTime.DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CDate(row1(StringDecoder.DecodeString("", 61984))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

                    If LowerD < 0 Then LowerD = 0
                    ' Days run from the clamped start up to TimeScale inclusive, which makes
                    ' TimeScale + 1 days and matches the TimeScale + 1 used in the percentage and
                    ' free-day modes.
                    For l = LowerD To UpperD
                        If l > TimeScale Then Exit For
                        ForDay = DateAdd(DateInterval.Day, l, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)))
                        If l <> UpperD Then
                            If dtAdded.Contains(ForDay) = False Then
                                MinuteCount = MinuteCount + 1
                                dtAdded.Add(ForDay)
                            End If
                        Else
                            ' The finish day counts only if the booking ends after midnight. For
                            ' example, a booking from day 1 to day 3 at 00:00 counts days 1 and 2.
                            If AppSettings.MinutesFromMidnight(CDate(row1(StringDecoder.DecodeString("", 61984)))) > 0 Then
                                If dtAdded.Contains(ForDay) = False Then
                                    MinuteCount = MinuteCount + 1
                                    dtAdded.Add(ForDay)
                                End If
                            End If
                        End If
                    Next l

                End If
            Next

            If _viewMode = 13 Then
                ' A value is written when the setting differs or anything was counted. Otherwise
                ' the label is replaced and the count stays 0.
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 60696) & CStr(AppSettings.DisplayPage)) <> StringDecoder.DecodeString("", 61084) Or MinuteCount > 0 Then
                    ' The zero-padded integer format rounds the hours to a whole number. For
                    ' example, 130 minutes gives 2.1667, which becomes 2.
                    _dailyCounts.Item(ResourceIndex) = CDbl((MinuteCount / 60).ToString("000000000000000"))
                Else
                    _dailyLabels.Item(ResourceIndex) = StringDecoder.DecodeString("", 60009)
                End If
            ElseIf _viewMode = 2 Or _viewMode = 17 Or _viewMode = 18 Or _viewMode = 19 Then
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 60696) & CStr(AppSettings.DisplayPage)) <> StringDecoder.DecodeString("", 61084) Or MinuteCount > 0 Then
                    _dailyCounts.Item(ResourceIndex) = MinuteCount
                Else
                    _dailyLabels.Item(ResourceIndex) = StringDecoder.DecodeString("", 60009)
                End If
            ElseIf _viewMode = 3 Then
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 60696) & CStr(AppSettings.DisplayPage)) <> StringDecoder.DecodeString("", 61084) Or MinuteCount > 0 Then
                    ' Gives the percentage of window days that are booked. For example, TimeScale
                    ' 6 with 3 booked days gives 100 / 7 * 3 = 42.86, which rounds to 43.
                    _dailyCounts.Item(ResourceIndex) = CInt(100 / (TimeScale + 1) * MinuteCount)
                Else
                    _dailyLabels.Item(ResourceIndex) = StringDecoder.DecodeString("", 60009)
                End If
            ElseIf _viewMode = 4 Then
                MinuteCount = MinuteCount + ThisDaysOverbookCount
                ' Gives the free days. For example, in a 7-day window with 3 booked days and 1
                ' overbooking, 7 - 4 = 3.
                _dailyCounts.Item(ResourceIndex) = TimeScale + 1 - MinuteCount
            ElseIf _viewMode = 5 Then
                MinuteCount = MinuteCount + ThisDaysOverbookCount
                ' Gives the same free days as a percentage of the window: 3 free out of 7 is
                ' 42.86, which rounds to 43.
                _dailyCounts.Item(ResourceIndex) = CInt(100 / (TimeScale + 1) * (TimeScale + 1 - MinuteCount))
            End If

        Next ResourceIndex
        Engine = Nothing

        'now process the values
        RenderChart(_dailyCounts, _dailyLabels, 40, 0)
    End Sub

    ''' <summary>
    ''' With Monday as the first day, Weekday returns 6 for Saturday and 7 for Sunday, so only those
    ''' two days test true.
    ''' </summary>
    Private Function IsWeekend(ByVal _Date As Date) As Boolean
        IsWeekend = Weekday(_Date, FirstDayOfWeek.Monday) = 6 Or Weekday(_Date, FirstDayOfWeek.Monday) = 7
    End Function
End Class
