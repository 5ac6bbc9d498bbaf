' Builds the series for the form's chart at daily, weekly or monthly granularity and passes each
' to RenderChart. The daily version first gathers resource IDs from the filtered groups. It then
' cuts each event that ends in the range into per-day slices and sums the hours that
' ScheduleEngine.GetAvailableMinutes returns for each slice. In percent mode it also subtracts
' each day's full-day hours. The weekly and monthly versions move _startDate back to a period
' start and count events whose EndTime falls in each period. All three append to _dailyCounts and
' _dailyLabels while indexing them from 0, so both lists must be empty on entry.
Option Strict Off
Option Explicit On
Partial Class MainForm5
    Inherits System.Windows.Forms.Form

#Region " BuildDailyTotals "
    '
    Private Sub BuildDailyTotals(ByVal IsPercent As Boolean)
        Dim day1 As Long
        Dim i As Integer, j As Integer, lDays As Integer
        Dim n As Long, day2 As Long, ClDur As Long
        Dim ClStart As DateTime, ClEnd As DateTime, Clause As String, Clause3 As String
        Dim DSResources As DataSet, DSAppts As DataSet, DRow As DataRow, DRow2 As DataRow, DSTime As DataSet, dNow As Date
        Dim ARTemp As ArrayList, ARTotal As ArrayList
        Dim sQuery As String
        '
        _progressBar.Value = 0
        '
        ARTemp = New ArrayList
        '
        Clause3 = ""
        ' Clause3 starts as the shared resource filter, which is ANDed onto both the group
        ' selection and the per-group resource queries.
        If Len(JallaTo.modSQL.Filter_Resource_SQL) > 0 Then Clause3 = " AND (" & JallaTo.modSQL.Filter_Resource_SQL & ")"
        '
        If Len(AppSettings.ExtraFilter) > 2 Then
            ' This only applies when ExtraFilter has at least three characters. A leading "=" adds
            ' nothing here, a leading "*" is stripped before joining, and any other value is
            ' joined whole.
            If AppSettings.ExtraFilter.Substring(0, 1) = "=" Then
            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "*" Then
                Clause3 = Clause3 & " AND (" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & ")"
            Else
                Clause3 = Clause3 & " AND (" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & ")"
            End If
        End If
        '
        sQuery = "Select ResID, Resource, Capacity From Resources Order BY Resource"
        ' DataSet.Clone copies only the schema, so this read just shapes DSAppts; its rows come
        ' from the per-group queries merged below.
        DSResources = JallaTo.modSQL.SQL_Read_DataSet(sQuery, Nothing, False, False, False, False)
        '
        DSAppts = DSResources.Clone
        '
        Dim vDRows1() As DataRow = JallaTo.modSQL.Global_DataTable_Groups.Select("GroupName<>''" & Clause3, "GroupName")
        For j = 0 To vDRows1.Length - 1
            DRow2 = vDRows1(j)
            '
            sQuery = "SELECT ResID, Resource, Capacity " & _
                "From Resources WHERE ResGroup=N'" & _
                CStr(DRow2("ResID")) & "'" & Clause3 & " Order BY Resource"
            DSResources = JallaTo.modSQL.SQL_Read_DataSet(sQuery, Nothing, False, False, False, False)
            '
            DSAppts.Merge(DSResources)
        Next
        '
        Dim vDRows() As DataRow = DSAppts.Tables(0).Select
        For i = 0 To vDRows.Length - 1
            DRow = vDRows(i)
            ARTemp.Add(Convert.ToString(DRow("ResID")))
            ' Stops once the 10,000th ID has been added.
            If ARTemp.Count > 9999 Then Exit For
        Next
        '
        lDays = _dayOffset
        '
        For j = 0 To lDays
            ' Holds one slot per day for offsets 0 through _dayOffset inclusive, so a _dayOffset
            ' of 6 gives 7 days.
            _dailyCounts.Add(0)
        Next j
        '
        dNow = CDate(FormatDateTime(DateAdd(DateInterval.Day, lDays, _startDate), DateFormat.ShortDate))
        '
        DSTime = AppSettings.QueryEvents("WHERE EndTime<='" & dNow.ToString("yyyy-MM-dd") & _
            "' and EndTime>='" & _startDate.ToString("yyyy-MM-dd") & "'", True, 9999999, "")
        '
        Dim ctrl As New ScheduleEngine
        ARTotal = New ArrayList
        '
        If IsPercent Then
            '
            Clause = ""
            ' Produces "|a||b|", with every ID fenced by pipes, which is the format
            ' GetAvailableMinutes receives and that ResourcesLite is matched against below.
            For i = 0 To ARTemp.Count - 1
                Clause = Clause & "|" & CStr(ARTemp(i)) & "|"
            Next
            '
            For j = 0 To lDays
                ARTotal.Add(0)
            Next j
            '
            For n = 0 To lDays
                ' day1 has not been assigned yet, so it is 0 and each call covers the whole
                ' calendar day _startDate + n for all collected resources; the result becomes that
                ' day's baseline.
                ClDur = ctrl.GetAvailableMinutes(CDate("12:00:00 AM"), CDate("11:59:59 PM"), Clause, False, _
                    DateAdd(DateInterval.Day, n - day1, CDate(FormatDateTime(_startDate, DateFormat.ShortDate))), _
                    DateAdd(DateInterval.Day, n - day1, CDate(FormatDateTime(_startDate, DateFormat.ShortDate))))
                ' CLng rounds to the nearest even number, so 90 minutes becomes 2 hours and 150
                ' minutes also becomes 2 hours.
                ClDur = CLng(ClDur / 60)
                If CInt(ARTotal(CInt(n))) = 0 Then ARTotal(CInt(n)) = ClDur
            Next
        End If
        '
        For Each DRow In DSTime.Tables(0).Select
            '
            Clause3 = ""
            For i = 0 To ARTemp.Count - 1
                ' Keeps only those resources of the event that are also in ARTemp, in the same
                ' pipe-fenced form.
                If InStr(CStr(DRow("ResourcesLite")), "|" & ARTemp(i).ToString() & "|") > 0 Then _
                    Clause3 = Clause3 & "|" & ARTemp(i).ToString() & "|"
            Next
            '
            day1 = DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CDate(CDate(DRow("StartTime")).ToString("yyyy-MM-dd")))
            day2 = DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CDate(CDate(DRow("EndTime")).ToString("yyyy-MM-dd")))
            '
            For n = day1 To day2
                ' Events are selected by EndTime only and may start before _startDate, so offsets
                ' outside 0..lDays are skipped.
                If n > lDays Then Exit For
                If n >= 0 Then
                    ClStart = CDate(DRow("StartTime"))
                    ClEnd = CDate(DRow("EndTime"))
                    ' Every slice after the first starts at midnight of day n, and every slice
                    ' before the last ends at midnight of day n+1. For example, an event from
                    ' 22:00 on day 0 to 02:00 on day 1 gives 22:00–24:00 on day 0 and 00:00–02:00
                    ' on day 1.
                    If day1 < n Then
                        ClStart = DateAdd(DateInterval.Day, n, _startDate)
                        ClStart = CDate(ClStart.ToString("MM/dd/yyyy"))
                    End If
                    If n < day2 Then
                        ClEnd = DateAdd(DateInterval.Day, n + 1, _startDate)
                        ClEnd = CDate(ClEnd.ToString("MM/dd/yyyy"))
                    End If
                    '
                    ClDur = ctrl.GetAvailableMinutes(ClStart, ClEnd, Clause3, False, Date.MinValue, Date.MinValue)
                    ClDur = CLng(ClDur / 60)
                    ' The slice on the end day is counted only if the event ends after midnight,
                    ' so an event ending exactly at 00:00 adds nothing to the day it ends on.
                    If n <> day2 Then
                        _dailyCounts(CInt(n)) = CInt(_dailyCounts(CInt(n))) + ClDur
                    ElseIf AppSettings.MinutesFromMidnight(CDate(DRow("EndTime"))) > 0 Then
                        _dailyCounts(CInt(n)) = CInt(_dailyCounts(CInt(n))) + ClDur
                    End If
                End If
            Next n
        Next
        '
        ctrl = Nothing
        '
        For i = 0 To _dailyCounts.Count - 1
            dNow = CDate(FormatDateTime(DateAdd(DateInterval.Day, i, _startDate), DateFormat.ShortDate))
            _dailyLabels.Add(Format(dNow, "MM/dd"))
            If IsPercent Then
                ' In percent mode each day reports its sum minus the baseline, floored at 0.
                _dailyCounts(i) = CInt(_dailyCounts(i)) - CInt(ARTotal(i))
                If CInt(_dailyCounts(i)) < 0 Then _dailyCounts(i) = 0
            End If
            _dailyCounts(i) = CInt(_dailyCounts(i))
        Next
        '
        RenderChart(_dailyCounts, _dailyLabels, 0, 0)
    End Sub
#End Region
    '
    Private Sub BuildWeeklyTotals()
        Dim lDay As Integer, lDays As Integer
        _progressBar.Value = 0
        lDay = _dayOffset
        ' Moves the _startDate field back to Sunday and widens lDay by the same number of days, so
        ' the range end stays where it was.
        If _startDate.DayOfWeek > 0 Then
            lDay = lDay + _startDate.DayOfWeek
            _startDate = DateAdd(DateInterval.Day, 0 - _startDate.DayOfWeek, _startDate)
        End If
        Dim EEnd As Date = DateAdd(DateInterval.Day, lDay, _startDate)
        ' The -1 and +1 cancel out. Adding 7 - EEnd.DayOfWeek carries lDay to the Sunday after
        ' EEnd, which is a multiple of 7. For example, a Wednesday start with _dayOffset 10 gives
        ' lDay 13, EEnd on a Saturday, then lDay 14, which is two weeks.
        lDay = lDay + 7 - (EEnd.DayOfWeek) - 1 + 1
        lDays = CInt(lDay / 7)
        '
        Dim DSTime As DataSet
        Dim j As Integer
        Dim StartDate As Date = _startDate
        Dim EndDate As Date
        DSTime = Nothing
        For j = 0 To lDays - 1
            _dailyCounts.Add(0)
            _dailyLabels.Add(Format(StartDate, "MM/dd"))
            EndDate = DateAdd(DateInterval.Day, 6, StartDate)
            DSTime = AppSettings.QueryEvents("WHERE EndTime<='" & EndDate.ToString("yyyy-MM-dd") & _
                "' and EndTime>='" & StartDate.ToString("yyyy-MM-dd") & "'", True, 9999999, "")
            ' Adds a count of events, not hours, whose EndTime date falls from Sunday through
            ' Saturday.
            _dailyCounts(j) = CInt(_dailyCounts(j)) + DSTime.Tables(0).Rows.Count
            StartDate = DateAdd(DateInterval.Day, 7, StartDate)
        Next j
        '
        RenderChart(_dailyCounts, _dailyLabels, 0, 0)
    End Sub
    '
    Private Sub BuildMonthlyTotals()
        Dim lDay As Integer, lDays As Integer
        _progressBar.Value = 0
        lDay = _dayOffset
        ' Day is always at least 1, so _startDate always moves to the first of its month.
        If _startDate.Day > 0 Then
            lDay = lDay + _startDate.Day
            _startDate = DateAdd(DateInterval.Day, 0 - _startDate.Day + 1, _startDate)
        End If
        ' EEnd ends up as the first day of the month after the range's last day. For example, Jan
        ' 15 with _dayOffset 20 gives lDay 35 from Jan 1, last day Feb 4, EEnd Mar 1 and lDay 60.
        Dim EEnd As Date = DateAdd(DateInterval.Day, lDay, _startDate)
        EEnd = DateAdd(DateInterval.Day, -1, EEnd)
        EEnd = DateAdd(DateInterval.Day, 0 - EEnd.Day + 1, EEnd)
        EEnd = DateAdd(DateInterval.Month, 1, EEnd)
        lDay = CInt(DateDiff(DateInterval.Day, _startDate, EEnd)) + 1
        ' CInt rounds 60 / 31 = 1.94 up to 2, which yields January and February.
        lDays = CInt(lDay / 31)
        Dim DSTime As DataSet
        Dim j As Integer
        Dim StartDate As Date = _startDate
        Dim EndDate As Date
        DSTime = Nothing
        For j = 0 To lDays - 1
            _dailyCounts.Add(0)
            _dailyLabels.Add(Format(StartDate, "MMM dd"))
            ' Going back one day and then forward one month gives the last day of StartDate's
            ' month, because DateAdd clamps: Feb 1 becomes Jan 31 and then Feb 28 in a non-leap
            ' year.
            EndDate = DateAdd(DateInterval.Month, 1, DateAdd(DateInterval.Day, -1, StartDate))
            DSTime = AppSettings.QueryEvents("WHERE EndTime<='" & EndDate.ToString("yyyy-MM-dd") & _
                "' and EndTime>='" & StartDate.ToString("yyyy-MM-dd") & "'", True, 9999999, "")
            _dailyCounts(j) = CInt(_dailyCounts(j)) + DSTime.Tables(0).Rows.Count
            StartDate = DateAdd(DateInterval.Month, 1, StartDate)
        Next j
        '
        RenderChart(_dailyCounts, _dailyLabels, 0, 0)
    End Sub
End Class
