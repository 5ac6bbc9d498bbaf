' Builds one count per resource and hands the counts, with matching labels, to RenderChart.
' CalculateDailyCounts and CalculateWeeklyCounts share the same setup: they build a resource
' filter, read the resources of each matching group into one merged DataSet, and query the events
' between _startDate and _startDate plus _dayOffset days. CalculateDailyCounts then sums a number
' embedded in a text column of each resource's events. CalculateWeeklyCounts instead counts the
' events that fall inside the day range. Both append to the shared _dailyCounts and _dailyLabels
' lists and drive _progressBar once per resource.
#Region " Imports "


Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Math
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports JallaTo

#End Region
Partial Public Class MainForm5
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

#End Region



    ''' <summary>
    ''' Position i of _dailyCounts and _dailyLabels matches resourceIds(i) only if both lists are
    ''' empty on entry, because this method only appends to them and then writes by index.
    ''' </summary>
    Private Sub CalculateDailyCounts()
        _progressBar.Value = 0
        Dim isCancelled As Boolean = False
        Dim readSet As DataSet
        Dim mergedSet As DataSet
        Dim engine As ScheduleEngine
        Dim existingCount As Integer
        Dim resourceFilter As String
        Dim hasEvents As Boolean
        Dim isDone As Boolean = False
        Dim resourceCount As Integer
        Dim dayCount As Integer
        Dim dayTotals() As Double
        Dim countText As String
        Dim position As Integer
        Dim eventSet As DataSet
        Dim endDate As DateTime
        Dim total As Integer
        Dim matches As Collections.ArrayList
        Dim resourceIds As Collections.ArrayList = New Collections.ArrayList
        resourceFilter = ""

        Dim groupRow As DataRow
        Dim resourceRow As DataRow
        Dim existingRows() As DataRow
        Dim existingSql As String
        Dim index As Integer
        Dim eventRow As DataRow
        Dim errorSet As DataSet
        Dim groupIndex As Integer
        Dim groupRows() As DataRow
        Dim parts() As String
        Dim rowIndex As Integer
        Dim resourceRows() As DataRow
        Dim eventIndex As Integer
        Dim eventRows() As DataRow
        Dim condition As Boolean
        Dim test As Boolean

        ' resourceFilter gets a wrapped Filter_Resource_SQL clause when one is set. ExtraFilter
        ' adds a clause only when it is over two characters long.
        condition = Len(Filter_Resource_SQL) > 0
        If condition Then resourceFilter = String.Concat(StringDecoder.DecodeString("", 61255), Filter_Resource_SQL, StringDecoder.DecodeString("", 59505))
        condition = Len(AppSettings.ExtraFilter) > 2
        If condition Then
            ' ExtraFilter's first character picks the case: one marker adds nothing, a second
            ' marker is stripped and joined under a different prefix, and any other first
            ' character joins the whole string.
            test = AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530)
            If Not test Then
                test = AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082)
                If test Then
                    resourceFilter = String.Concat(resourceFilter, StringDecoder.DecodeString("", 60368), AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False), StringDecoder.DecodeString("", 59505))
                Else
                    resourceFilter = String.Concat(resourceFilter, StringDecoder.DecodeString("", 61255), AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False), StringDecoder.DecodeString("", 59505))
                End If
            End If
        End If

        Dim groupsSql As String = StringDecoder.DecodeString("", 59557)
        errorSet = Nothing
        readSet = SQL_Read_DataSet(groupsSql, errorSet, False, False, False, False)
        ' Clone copies only the table schema, so mergedSet starts empty with the columns that each
        ' per-group read will fill.
        mergedSet = readSet.Clone

        ' Each group row that passes the resource filter yields one SQL read, and every result is
        ' merged into mergedSet, so resources from all groups end up in a single table.
        groupRows = Global_DataTable_Groups.Select(String.Concat(StringDecoder.DecodeString("", 58911), resourceFilter), StringDecoder.DecodeString("", 62085))
        groupIndex = 0
        Do While groupIndex < groupRows.Length
            groupRow = groupRows(groupIndex)

            parts = {StringDecoder.DecodeString("", 63206), CStr(AppSettings.RetryCount), StringDecoder.DecodeString("", 59590), _
                  CStr(groupRow(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 60585), resourceFilter, StringDecoder.DecodeString("", 62745)}
            Dim groupSql As String = String.Concat(parts)

            errorSet = Nothing
            readSet = SQL_Read_DataSet(groupSql, errorSet, False, False, False, False)

            mergedSet.Merge(readSet)
            groupIndex += 1
        Loop

        ' Ids and cleaned labels are appended as a pair, which keeps the two lists the same
        ' length.
        resourceRows = mergedSet.Tables(0).Select()
        rowIndex = 0
        Do While rowIndex < resourceRows.Length
            resourceRow = resourceRows(rowIndex)

            resourceIds.Add(Convert.ToString(resourceRow(StringDecoder.DecodeString("", 58281))))
            _dailyLabels.Add(AppSettings.CleanValue(Convert.ToString(resourceRow(StringDecoder.DecodeString("", 61316)))))

            ' The check runs after the add, so at most 10000 resources are kept and any further
            ' rows are ignored.
            If resourceIds.Count > 9999 Then
                Exit Do
            End If


            rowIndex += 1
        Loop

        matches = New Collections.ArrayList
        dayCount = _dayOffset
        ' The FormatDateTime/CDate round trip drops the time of day. For example, a _startDate of
        ' 09:15 with _dayOffset 7 gives an endDate seven days later at midnight.
        endDate = CDate(FormatDateTime(DateAdd(DateInterval.Day, dayCount, _startDate), DateFormat.ShortDate))

        parts = {StringDecoder.DecodeString("", 61115), endDate.ToString(StringDecoder.DecodeString("", 60209)), StringDecoder.DecodeString("", 60884), _
              _startDate.ToString(StringDecoder.DecodeString("", 60209)), StringDecoder.DecodeString("", 61809)}

        ' One query fetches the events of every resource, and the loop below narrows them per
        ' resource with DataTable.Select, so the database is hit once rather than once per
        ' resource.
        eventSet = AppSettings.QueryEvents(String.Concat(parts), True, 9999999, "")

        ' The maximum is the resource count, while the loop sets values from 0 to count minus 1.
        _progressBar.Maximum = resourceIds.Count


        ReDim dayTotals(dayCount + 1)
        existingCount = 0

        test = _viewMode = 4 Or _viewMode = 5


        ' The extra read runs only in view modes 4 and 5 and only when the named setting matches;
        ' otherwise existingCount stays 0.
        If test Then
            condition = AppSettings.SettingValue(StringDecoder.DecodeString("", 62386)) = StringDecoder.DecodeString("", 61084)
            If condition Then
                ' This range ends at _startDate plus dayCount minus 1, one day short of the
                ' endDate used for the events query.
                parts = {StringDecoder.DecodeString("", 60466), _startDate.ToString(StringDecoder.DecodeString("", 60209)), StringDecoder.DecodeString("", 61061), _
                      DateAdd(DateInterval.Day, dayCount - 1, _startDate).ToString(StringDecoder.DecodeString("", 60209)), StringDecoder.DecodeString("", 61809)}
                existingSql = String.Concat(parts)


                ' With Using_SQL_Server set, one fragment of the query text is swapped for another
                ' before the read.
                If Using_SQL_Server Then
                    existingSql = existingSql.Replace(StringDecoder.DecodeString("", 63562), StringDecoder.DecodeString("", 62043))
                End If

                Dim existingQuery As String = existingSql
                errorSet = Nothing
                existingRows = SQL_Read_DataSet(existingQuery, errorSet, False, False, False, False).Tables(0).Select()

                ' GetUpperBound(0) is -1 for an empty array, so this gives the row count, which is
                ' 0 when no rows come back.
                existingCount = existingRows.GetUpperBound(0) + 1
            End If
        End If

        position = 0
        countText = ""
        total = 0
        hasEvents = False

        resourceCount = resourceIds.Count
        engine = New ScheduleEngine
        For index = 0 To resourceCount - 1

            matches.Clear()
            total = 0

            ' A 0 is appended first so that _dailyCounts(index) exists when the total is written
            ' back after the inner loop.
            _dailyCounts.Add(0)

            _progressBar.Value = index

            eventRows = eventSet.Tables(0).Select(String.Concat(StringDecoder.DecodeString("", 58886), Convert.ToString(resourceIds(index)), StringDecoder.DecodeString("", 61254)))
            eventIndex = 0
            Do While eventIndex < eventRows.Length
                eventRow = eventRows(eventIndex)

                ' The search looks for a marker containing this resource's id inside the text
                ' column. InStr is 1-based and 0 means not found, so events without the marker add
                ' nothing.
                position = InStr(CStr(eventRow(StringDecoder.DecodeString("", 60432))), String.Concat(StringDecoder.DecodeString("", 60849), Convert.ToString(resourceIds(index)), StringDecoder.DecodeString("", 57386)))

                If position > 0 Then
                    ' Each Substring(position) starts one character past the start of the match,
                    ' because InStr returns a 1-based position. The three steps skip to the
                    ' marker, move past the next end piece, and keep the text up to the next start
                    ' piece, so that text is the value read for this resource.
                    countText = CStr(eventRow(StringDecoder.DecodeString("", 60432))).Substring(position)
                    position = InStr(countText, StringDecoder.DecodeString("", 57386))
                    countText = countText.Substring(position)
                    position = InStr(countText, StringDecoder.DecodeString("", 60849))
                    countText = countText.Substring(0, position - 1)

                    ' Non-numeric text is skipped. A negative value is swapped for a fixed
                    ' replacement before it is added to total.
                    If IsNumeric(countText) Then
                        If CInt(countText) < 0 Then
                            countText = StringDecoder.DecodeString("", 60944)
                        End If
                        total += CInt(countText)
                    End If
                End If
                eventIndex += 1
            Loop


            _dailyCounts(index) = total

            ' Whether the setting differs from the compared value or total is positive, the label
            ' is kept. Only when the setting matches and total is 0 is the label overwritten with
            ' a fixed text; the count stays 0.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 60696) & AppSettings.DisplayPage) <> StringDecoder.DecodeString("", 61084) Or total > 0 Then
                hasEvents = True
            Else
                _dailyLabels(index) = StringDecoder.DecodeString("", 60009)
            End If

            If total > 0 Then hasEvents = True

        Next
        engine = Nothing

        ' Both lists are passed whole, so their order must match the order of resourceIds.
        Me.RenderChart(_dailyCounts, _dailyLabels, 0, 0)

    End Sub

    ''' <summary>
    ''' The setup is the same as in CalculateDailyCounts, but each resource's value is the number of
    ''' its events that touch the day range, not a sum read from text.
    ''' </summary>
    Private Sub CalculateWeeklyCounts()
        _progressBar.Value = 0
        Dim isCancelled As Boolean = False
        Dim readSet As DataSet
        Dim mergedSet As DataSet
        Dim lastDay As Long
        Dim firstDay As Long
        Dim resourceFilter As String
        Dim hasEvents As Boolean
        Dim isDone As Boolean = False
        Dim resourceCount As Integer
        Dim dayCount As Integer
        Dim eventSet As DataSet
        Dim endDate As DateTime
        Dim eventCount As Integer
        Dim resourceIds As Collections.ArrayList = New Collections.ArrayList
        resourceFilter = ""
        Dim groupRow As DataRow
        Dim resourceRow As DataRow

        Dim index As Integer

        Dim eventRow As DataRow
        Dim dayIndex As Long
        Dim errorSet As DataSet
        Dim groupIndex As Integer
        Dim groupRows() As DataRow
        Dim parts() As String
        Dim rowIndex As Integer
        Dim resourceRows() As DataRow
        Dim eventIndex As Integer
        Dim eventRows() As DataRow
        Dim condition As Boolean
        Dim test As Boolean


        condition = Len(Filter_Resource_SQL) > 0
        If condition Then resourceFilter = String.Concat(StringDecoder.DecodeString("", 61255), Filter_Resource_SQL, StringDecoder.DecodeString("", 59505))
        condition = Len(AppSettings.ExtraFilter) > 2
        If condition Then
            test = AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530)
            If Not test Then
                test = AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082)
                If test Then
                    resourceFilter = String.Concat(resourceFilter, StringDecoder.DecodeString("", 60368), AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False), StringDecoder.DecodeString("", 59505))
                Else
                    resourceFilter = String.Concat(resourceFilter, StringDecoder.DecodeString("", 61255), AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False), StringDecoder.DecodeString("", 59505))
                End If
            End If
        End If

        Dim groupsSql As String
        groupsSql = StringDecoder.DecodeString("", 59557)
        errorSet = Nothing
        readSet = SQL_Read_DataSet(groupsSql, errorSet, False, False, False, False)
        mergedSet = readSet.Clone

        groupRows = Global_DataTable_Groups.Select(String.Concat(StringDecoder.DecodeString("", 58911), resourceFilter), StringDecoder.DecodeString("", 62085))
        groupIndex = 0
        Do While groupIndex < groupRows.Length
            groupRow = groupRows(groupIndex)

            parts = {StringDecoder.DecodeString("", 63206), CStr(AppSettings.RetryCount), StringDecoder.DecodeString("", 59590), _
                  CStr(groupRow(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 60585), resourceFilter, StringDecoder.DecodeString("", 62745)}
            Dim groupSql As String = String.Concat(parts)

            errorSet = Nothing
            readSet = SQL_Read_DataSet(groupSql, errorSet, False, False, False, False)

            mergedSet.Merge(readSet)
            groupIndex += 1
        Loop

        resourceRows = mergedSet.Tables(0).Select()
        rowIndex = 0
        Do While rowIndex < resourceRows.Length
            resourceRow = resourceRows(rowIndex)

            resourceIds.Add(Convert.ToString(resourceRow(StringDecoder.DecodeString("", 58281))))
            _dailyLabels.Add(AppSettings.CleanValue(Convert.ToString(resourceRow(StringDecoder.DecodeString("", 61316)))))

            If resourceIds.Count > 9999 Then
                Exit Do
            End If

            rowIndex += 1
        Loop

        dayCount = _dayOffset
        endDate = CDate(FormatDateTime(DateAdd(DateInterval.Day, dayCount, _startDate), DateFormat.ShortDate))

        parts = {StringDecoder.DecodeString("", 61115), endDate.ToString(StringDecoder.DecodeString("", 60209)), StringDecoder.DecodeString("", 60884), _
              _startDate.ToString(StringDecoder.DecodeString("", 60209)), StringDecoder.DecodeString("", 61809)}
        ' This call passes False where CalculateDailyCounts passes True. The rest of the query
        ' text is built the same way.
        eventSet = AppSettings.QueryEvents(String.Concat(parts), False, 9999999, "")

        _progressBar.Maximum = resourceIds.Count

        eventCount = 0

        hasEvents = False

        resourceCount = resourceIds.Count
        For index = 0 To resourceCount - 1
            eventCount = 0
            _dailyCounts.Add(0)
            _progressBar.Value = index

            eventRows = eventSet.Tables(0).Select(String.Concat(StringDecoder.DecodeString("", 61082), Convert.ToString(resourceIds(index)), StringDecoder.DecodeString("", 60720)))
            eventIndex = 0
            Do While eventIndex < eventRows.Length
                eventRow = eventRows(eventIndex)

                ' Both offsets count calendar days from the midnight of _startDate. For example,
                ' with _startDate at midnight on day 0, an event from day 2 at 08:00 to day 3 at
                ' 10:00 gives firstDay 2 and lastDay 3.
                firstDay = DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CDate(eventRow(StringDecoder.DecodeString("", 58441))))
                lastDay = DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CDate(eventRow(StringDecoder.DecodeString("", 61984))))
                ' Clamping lets events that began before the range still be counted. An event that
                ' also ends before the range has a negative lastDay, so the loop never runs.
                If firstDay < 0 Then firstDay = 0

                ' Every branch that counts also exits, so each event adds at most 1. The loop only
                ' decides whether the event counts at all.
                For dayIndex = firstDay To lastDay

                    ' This stops once the range is left. An event starting after day dayCount is
                    ' never counted.
                    If dayIndex > dayCount Then
                        Exit For
                    End If

                    ' An event whose first in-range day comes before its last day counts straight
                    ' away. For example, firstDay 0 and lastDay 5 counts when dayIndex is 0.
                    If dayIndex <> lastDay Then
                        eventCount += 1
                        Exit For
                    End If

                    ' This step is reached only when dayIndex equals lastDay, meaning the event
                    ' starts and ends on that day. An end at exactly midnight (0 minutes) is not
                    ' counted, while an end at 09:30 is.
                    If AppSettings.MinutesFromMidnight(CDate(eventRow(StringDecoder.DecodeString("", 61984)))) > 0 Then
                        eventCount += 1
                        Exit For
                    End If

                Next

                eventIndex += 1
            Loop

            ' When the setting matches and eventCount is 0, the count stays at the appended 0 and
            ' the label is overwritten with the fixed text.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 60696) & AppSettings.DisplayPage) <> StringDecoder.DecodeString("", 61084) Or eventCount > 0 Then
                _dailyCounts(index) = eventCount


                If eventCount > 0 Then hasEvents = True
            Else
                _dailyLabels(index) = StringDecoder.DecodeString("", 60009)
            End If

        Next

        ' This passes 40 where CalculateDailyCounts passes 0, with the same lists built in the
        ' same order.
        Me.RenderChart(_dailyCounts, _dailyLabels, 40, 0)

    End Sub


End Class
