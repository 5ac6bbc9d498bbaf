' Builds a per-day resource usage series and passes it to RenderChart. BuildUsageChart reads
' resource rows group by group and merges them into one list. It loads events over the date range
' and marks each day a resource is busy, then sums those marks per day. The sums may be converted
' according to _viewMode and folded into multi-day or monthly buckets before rendering. It reads
' _startDate, _dayOffset and _viewMode, appends to or replaces _dailyCounts and _dailyLabels, and
' advances _progressBar once per resource.
Partial Public Class MainForm5
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Private Sub BuildUsageChart(ByVal days As Integer)
        _progressBar.Value = 0

        Dim dtsPart, dtsMerged As DataSet
        Dim sResourceFilterSQL As String
        Dim iDaysOut As Integer
        Dim dtsEvents As DataSet
        Dim dtDay As Date
        Dim arResources As New ArrayList
        sResourceFilterSQL = ""

        ' The base filter becomes a WHERE clause only when it is non-empty, and the ExtraFilter
        ' code below relies on this to choose between AND and WHERE.
        If Len(JallaTo.modSQL.Filter_Resource_SQL) > 0 Then sResourceFilterSQL = " WHERE (" & JallaTo.modSQL.Filter_Resource_SQL & ")"

        ' ExtraFilter is used only when it is longer than two characters. Its first character
        ' picks the mode: "+" ORs the joined values onto the filter, and any other character ANDs
        ' them, or starts a WHERE when no filter exists yet.
        If Len(AppSettings.ExtraFilter) > 2 Then
            If AppSettings.ExtraFilter.Substring(0, 1) = "!" Then
            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "+" Then
                sResourceFilterSQL &= " OR " & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & ")"
            Else
                sResourceFilterSQL &= If(Len(sResourceFilterSQL) > 0, " AND (", " WHERE (") & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & ")"
            End If
        End If

        dtsPart = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 59557), Nothing, False, False, False, False)
        ' Clone copies only the schema, so dtsMerged starts empty and gathers each group's rows
        ' through Merge.
        dtsMerged = dtsPart.Clone()

        For Each dtrGroup As DataRow In JallaTo.modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 58911) & sResourceFilterSQL, StringDecoder.DecodeString("", 62085))
            Dim sQuery As String = StringDecoder.DecodeString("", 63206) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 59590) & CStr(dtrGroup(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60585) & sResourceFilterSQL & StringDecoder.DecodeString("", 62745)
            dtsPart = JallaTo.modSQL.SQL_Read_DataSet(sQuery, Nothing, False, False, False, False)
            dtsMerged.Merge(dtsPart)
        Next

        For Each dtrResource As DataRow In dtsMerged.Tables(0).Select()
            arResources.Add(Convert.ToString(dtrResource(StringDecoder.DecodeString("", 58281))))
            ' The resource list stops growing at 10000 entries.
            If arResources.Count > 9999 Then Exit For
        Next

        iDaysOut = _dayOffset
        ' Converting to a short date string and back through CDate drops the time of day, so dtDay
        ' is midnight _dayOffset days after _startDate.
        dtDay = CDate(FormatDateTime(DateAdd(DateInterval.Day, iDaysOut, _startDate), DateFormat.ShortDate))
        dtsEvents = AppSettings.QueryEvents(StringDecoder.DecodeString("", 61115) & dtDay.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 60884) & _startDate.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61809), False, 9999999, "")

        _progressBar.Maximum = arResources.Count

        If arResources.Count > 0 Then
            ' _dailyCounts gets iDaysOut + 1 slots, with index 0 being _startDate. For example, a
            ' _dayOffset of 6 gives seven days.
            For i As Integer = 0 To iDaysOut
                _dailyCounts.Add(0)
            Next

            ' arDayUsed holds one resource's busy flags. A day is set to 1 rather than
            ' incremented, so overlapping events never count the same resource twice on one day.
            Dim arDayUsed(iDaysOut + 1) As Double

            For iResource As Integer = 0 To arResources.Count - 1
                _progressBar.Value = iResource
                Dim arEventRows As DataRow() = dtsEvents.Tables(0).Select(StringDecoder.DecodeString("", 61082) & Convert.ToString(arResources(iResource)) & StringDecoder.DecodeString("", 60720))

                For Each dtrEvent As DataRow In arEventRows
                    Dim lFirstDay As Long = DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CDate(dtrEvent(StringDecoder.DecodeString("", 58441))))
                    Dim lLastDay As Long = DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CDate(dtrEvent(StringDecoder.DecodeString("", 61984))))
                    ' Events that start before _startDate are clamped to day 0.
                    If lFirstDay < 0 Then lFirstDay = 0

                    For lDay As Long = lFirstDay To lLastDay
                        If lDay > iDaysOut Then Exit For
                        ' The final day of an event counts only if the event ends after midnight.
                        ' For example, an event ending at 00:00 on day 3 marks days up to day 2.
                        If Not (lDay = lLastDay) Then
                            arDayUsed(CInt(lDay)) = 1
                        ElseIf AppSettings.MinutesFromMidnight(CDate(dtrEvent(StringDecoder.DecodeString("", 61984)))) > 0 Then
                            arDayUsed(CInt(lDay)) = 1
                        End If
                    Next
                Next

                ' Adds this resource's flags to the daily totals and clears them for the next
                ' resource.
                For i As Integer = 0 To _dailyCounts.Count - 1
                    _dailyCounts(i) = CInt(_dailyCounts(i)) + arDayUsed(i)
                    arDayUsed(i) = 0
                Next
            Next

            If arResources.Count > 0 Then
                ' Mode 6 gives percent free: with 10 resources and 4 busy, 100 - 100/(10/4) = 60.
                ' Mode 7 gives the free count, 6. Modes 8, 19 and 20 give percent busy, 40. Modes
                ' 9, 17 and 18 keep the raw counts.
                If _viewMode = 6 Then
                    For i As Integer = 0 To _dailyCounts.Count - 1
                        _dailyCounts(i) = CInt(100 - 100 / (arResources.Count / CInt(_dailyCounts(i))))
                    Next
                ElseIf _viewMode = 7 Then
                    For i As Integer = 0 To _dailyCounts.Count - 1
                        _dailyCounts(i) = arResources.Count - CInt(_dailyCounts(i))
                    Next
                ElseIf _viewMode = 8 Or _viewMode = 19 Or _viewMode = 20 Then
                    For i As Integer = 0 To _dailyCounts.Count - 1
                        _dailyCounts(i) = CInt(100 / (arResources.Count / CInt(_dailyCounts(i))))
                    Next
                ElseIf _viewMode = 9 Or _viewMode = 17 Or _viewMode = 18 Then
                End If

                For i As Integer = 0 To _dailyCounts.Count - 1
                    dtDay = CDate(FormatDateTime(DateAdd(DateInterval.Day, i, _startDate), DateFormat.ShortDate))
                    _dailyLabels.Add(Format(dtDay, StringDecoder.DecodeString("", 61058)))
                Next

                ' Below 31, each run of `days` consecutive days becomes one bucket labelled by its
                ' first day. For example, days = 7 over 14 days gives two buckets, and leftover
                ' days after the last full run form no bucket. At 31 or more, a bucket closes on
                ' each day whose next day is the first of a month.
                If days > 1 Then
                    Dim arGroupCounts As New ArrayList
                    Dim dGroupTotal As Double = 0
                    Dim iGroupDays As Integer = 0
                    Dim arGroupLabels As New ArrayList

                    For i As Integer = 0 To _dailyCounts.Count - 1
                        iGroupDays += 1
                        dGroupTotal += CDbl(_dailyCounts(i))

                        If iGroupDays >= days And days < 31 Then
                            ' Mode 19 turns the bucket total into a rounded average per day.
                            If _viewMode = 19 Then dGroupTotal = CInt(dGroupTotal / days)
                            arGroupCounts.Add(dGroupTotal)
                            dtDay = CDate(FormatDateTime(DateAdd(DateInterval.Day, i - (days - 1), _startDate), DateFormat.ShortDate))
                            arGroupLabels.Add(Format(dtDay, StringDecoder.DecodeString("", 61058)))
                            dGroupTotal = 0
                            iGroupDays = 0
                        ElseIf days >= 31 And DatePart(DateInterval.Day, DateAdd(DateInterval.Day, i + 1, _startDate)) = 1 Then
                            ' Mode 20 divides by days, not by the number of days actually in the
                            ' bucket.
                            If _viewMode = 20 Then dGroupTotal = CInt(dGroupTotal / days)
                            arGroupCounts.Add(dGroupTotal)
                            dGroupTotal = 0
                            iGroupDays = 0
                            dtDay = CDate(FormatDateTime(DateAdd(DateInterval.Day, i - (days - 15), _startDate), DateFormat.ShortDate))
                            arGroupLabels.Add(Format(dtDay, StringDecoder.DecodeString("", 63091)))
                        End If
                    Next

                    _dailyCounts = arGroupCounts
                    _dailyLabels = arGroupLabels
                End If
            End If

            ' The single-day view passes 0 and GetTimeDistance to RenderChart, while grouped views
            ' pass 40 and 0.
            If days = 1 Then
                Me.RenderChart(_dailyCounts, _dailyLabels, 0, Reporting.MainForm.AppContext.GetTimeDistance())
            Else
                Me.RenderChart(_dailyCounts, _dailyLabels, 40, 0)
            End If
        End If
    End Sub

End Class
