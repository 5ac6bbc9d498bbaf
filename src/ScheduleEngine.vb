Public Class ScheduleEngine

    Private _specialDays As New ArrayList
    Private _slotDays As New ArrayList
    Private _slotStarts As New ArrayList
    Private _slotEnds As New ArrayList
    Private _loadedScheduleId As String
    Private _loadedIncludeAll As Boolean
    Private _costScheduleId As Integer = CInt(AppSettings.SettingValue(StringDecoder.DecodeString("", 63363)))
    Private _scheduleData As DataSet


    ''' <summary>
    ''' Searches for the available space(s) between two dates and returns them
    ''' </summary>
    ''' <param name="startDate">DateTime : The start time and date</param>
    ''' <param name="endDate">DateTime : The end time and date</param>
    ''' <param name="scheduleId">String : The Schedule ID</param>
    ''' <param name="freeStarts">ArrayList : Arraylist for the start times of the available time</param>
    ''' <param name="freeEnds">ArrayList : Arraylist for the end times of the available time</param>
    ''' <remarks></remarks>
    Public Sub FindFreePeriods(ByVal startDate As Date, ByVal endDate As Date, ByVal scheduleId As String, ByRef freeStarts As ArrayList, ByRef freeEnds As ArrayList)
        Try
            '**************************************************************************************
            'Create arraylists
            '  Start & End time of all available time slots
            '**************************************************************************************

            'refresh the schedule required data
            RefreshScheduleData(scheduleId, False)

            Dim dayKey As String = ""
            Dim endFound As Boolean, startFound As Boolean, inFreeSpace As Boolean
            Dim currentWeekday As Integer
            Dim slotEnd As Short, slotStart As Short, endTime As Short   'Store the finding day start/end times in minutes from midnight
            Dim dayCount As Int32                                         'Calculate number of days between start & end 
            Dim startTime As Short                                        'Store the finding start time in minutes from midnight
            Dim dayMap As String                                          'Hold string which represents the available times for one day.
            Dim startWeekday As Integer
            Dim blockEnd As Short, blockStart As Short


            If Me._slotDays.Count > 0 Then
                'Standard Schedule needs  ID, StartTime, EndTime, Department & Users
                '**************************************************************************************
                currentWeekday = 0

                'Reset schedule working day start/end to 00:00
                startWeekday = Weekday(startDate, FirstDayOfWeek.Monday) '1: Day from start
                blockStart = 0
                blockEnd = 0


                '--------------------------------------------
                ' 1) Loop for the number of days between start
                '    and end to find booked/available day
                '--------------------------------------------
                Dim startTimes As New ArrayList
                Dim endTimes As New ArrayList

                'work out the start and end times in minutes after midnight

                startTime = AppSettings.MinutesFromMidnight(startDate)
                endTime = AppSettings.MinutesFromMidnight(endDate)
                dayCount = CInt(DateDiff(DateInterval.Day, CDate(FormatDateTime(startDate, DateFormat.ShortDate)), CDate(FormatDateTime(endDate, DateFormat.ShortDate))))

                If (dayCount > 0) And (endTime = 0) And (startTime > 0) Then
                    endTime = 1440
                    dayCount -= 1
                End If

                'reset first day time
                dayMap = ""
                inFreeSpace = False
                Dim dayIndex As Int32
                Dim slotIndex As Integer
                Dim minuteIndex As Integer
                For dayIndex = 0 To dayCount
                    'Get day of week for start date on first run
                    currentWeekday = startWeekday + dayIndex
                    'Day of week can only be 1-7
                    Do While currentWeekday > 7
                        currentWeekday -= 7
                    Loop

                    'get full day string of free time
                    dayMap = "".PadRight(1441, "0"c)

                    dayKey = StringDecoder.DecodeString("", 61921) & (CDate(FormatDateTime(DateAdd(DateInterval.Day, dayIndex, startDate), DateFormat.ShortDate)).Day & StringDecoder.DecodeString("", 60849) & CDate(FormatDateTime(DateAdd(DateInterval.Day, dayIndex, startDate), DateFormat.ShortDate)).Month)

                    If (Not Me._specialDays.Contains(dayKey)) And (Not Me._specialDays.Contains(FormatDateTime(DateAdd(DateInterval.Day, (dayIndex + 0), startDate), DateFormat.ShortDate))) Then


                        '--------------------------------------------
                        ' 2) Loop for the number of booked items
                        '    today
                        '--------------------------------------------
                        'For each item for today in the schedule make sure the Item test time is clear
                        For slotIndex = 0 To Me._slotDays.Count - 1
                            If CInt(Me._slotDays(slotIndex)) = currentWeekday Then

                                'Are there any booking for this day?
                                slotStart = CShort(Me._slotStarts(slotIndex))
                                slotEnd = CShort(Me._slotEnds(slotIndex))
                                If slotEnd = 0 Then slotEnd = 1440

                                'now remove booked times
                                blockStart = 0
                                blockEnd = 0
                                If dayIndex = 0 Then
                                    'First Day
                                    If dayCount = 0 Then
                                        'First Day = Last Day

                                        'Does Schedule overlap the start time?
                                        If startTime <= slotStart Then
                                            blockStart = slotStart
                                        Else
                                            blockStart = startTime
                                        End If

                                        'Does Candidate overlap the end time?
                                        If endTime >= slotEnd Then
                                            blockEnd = slotEnd
                                        Else
                                            blockEnd = endTime
                                        End If

                                        'dissallow bookings overlaping start or end of day
                                        'Solves bug with > 24 hr attenadnces
                                        If startTime > blockEnd Or endTime < blockStart Then
                                            blockStart = 0
                                            blockEnd = 0
                                        End If

                                    Else
                                        'First Day of Many Days

                                        'Does Schedule overlap the start time?
                                        If startTime <= slotStart Then
                                            blockStart = slotStart
                                        Else
                                            blockStart = startTime
                                        End If

                                        'no need to check anything as its the last booked time
                                        blockEnd = slotEnd

                                        'dissallow bookings overlaping start or end of day
                                        'Solves bug with > 24 hr attenadnces
                                        If startTime > blockEnd Then
                                            blockStart = 0
                                            blockEnd = 0
                                        End If

                                    End If


                                ElseIf dayIndex = dayCount Then
                                    'Last Day

                                    'last day not first day
                                    blockStart = slotStart
                                    'Does Candidate overlap the end time?
                                    If endTime >= slotEnd Then
                                        blockEnd = slotEnd
                                    Else
                                        blockEnd = endTime
                                    End If
                                    'dissallow bookings overlaping start or end of day
                                    'Solves bug with > 24 hr attenadnces
                                    If endTime < blockStart Then
                                        blockStart = 0
                                        blockEnd = 0
                                    End If

                                Else

                                    'all other days are wholy booked up
                                    blockStart = slotStart
                                    blockEnd = slotEnd

                                End If

                                dayMap = dayMap.Substring(0, blockStart) & "".PadRight(blockEnd - blockStart, "1"c) & dayMap.Substring(blockEnd)

                            End If

                            'If this is the last booked item for today
                            If slotIndex = Me._slotDays.Count - 1 Then
                                'if last from list then

                                inFreeSpace = False
                                For minuteIndex = 0 To 1439
                                    If Not inFreeSpace Then
                                        'Has a clear space at start of clear space been found
                                        If dayMap.Substring(minuteIndex, 1) = StringDecoder.DecodeString("", 61084) Then
                                            'A clear space has started but hasn't ended
                                            inFreeSpace = True
                                            startTimes.Add(CDate(DateAdd(DateInterval.Day, dayIndex, CDate(FormatDateTime(startDate, DateFormat.ShortDate))) & StringDecoder.DecodeString("", 61491) & FormatDateTime(CDate(AppSettings.MinutesToTime(minuteIndex)), DateFormat.LongTime)))
                                        End If
                                    End If

                                    'Has the free space just ended
                                    If inFreeSpace Then
                                        If dayMap.Substring(minuteIndex, 1) = StringDecoder.DecodeString("", 60944) Then
                                            'Booked Time - the free space ends before the end of the schedule day
                                            'Reset the start time and find another start
                                            endTimes.Add(CDate(DateAdd(DateInterval.Day, dayIndex, CDate(FormatDateTime(startDate, DateFormat.ShortDate))) & StringDecoder.DecodeString("", 61491) & FormatDateTime(CDate(AppSettings.MinutesToTime(minuteIndex)), DateFormat.LongTime)))

                                            inFreeSpace = False

                                        End If
                                    End If
                                Next

                                'If we have reached 1439 and the space is still free then it ends at midnight
                                If inFreeSpace Then endTimes.Add(CDate(DateAdd(DateInterval.Day, dayIndex + 1, CDate(FormatDateTime(startDate, DateFormat.ShortDate))) & StringDecoder.DecodeString("", 61491) & FormatDateTime(CDate(AppSettings.MinutesToTime(0)), DateFormat.LongTime)))

                            End If

                        Next

                    End If

                Next


                'determine the start and end of each free time period

                freeStarts.Clear()
                freeEnds.Clear()

                startFound = False
                endFound = False
                For periodIndex As Integer = 0 To (startTimes.Count - 1)
                    If Not startFound Then
                        freeStarts.Add(startTimes(periodIndex))
                        startFound = True
                    End If

                    If periodIndex < startTimes.Count - 1 Then
                        If CDate(endTimes(periodIndex)) = CDate(startTimes(periodIndex + 1)) Then
                            'next run take next free time
                        Else
                            freeEnds.Add(endTimes(periodIndex))
                            endFound = True
                        End If
                    Else
                        freeEnds.Add(endTimes(periodIndex))
                        endFound = True
                    End If

                    'free slot found, start seeking for another
                    If (startFound And endFound) Then
                        startFound = False
                        endFound = False
                    End If

                Next
            End If

            'catch any errors
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 58484) & Err.Description)
        End Try


    End Sub


    ''' <summary>
    ''' Gets the earliest start and the latest end of the schedule on the day of the given date
    ''' </summary>
    ''' <param name="searchDate">ByRef DateTime : The date whose day of week is used</param>
    ''' <param name="scheduleId">String : the ID of the schedule</param>
    ''' <param name="dayStart">Short : Returns the earliest start in minutes from midnight</param>
    ''' <param name="dayEnd">Short : Returns the latest end in minutes from midnight</param>
    ''' <remarks></remarks>
    Public Sub GetDayStartEnd(ByRef searchDate As Date, ByVal scheduleId As String, ByRef dayStart As Short, ByRef dayEnd As Short)

        'refresh the schedule required data
        RefreshScheduleData(scheduleId, False)

        'Standard Schedule needs  ID, StartTime, EndTime, Department & Users
        '**************************************************************************************
        If Me._slotDays.Count > 0 Then

            dayStart = 1440
            dayEnd = 0

            Dim slotIndex As Integer
            For slotIndex = 0 To Me._slotDays.Count - 1
                If Weekday(searchDate, FirstDayOfWeek.Monday) = CInt(Me._slotDays(slotIndex)) Then
                    If CInt(Me._slotStarts(slotIndex)) < dayStart Then dayStart = CShort(Me._slotStarts(slotIndex))
                    If dayEnd < CInt(Me._slotEnds(slotIndex)) Then dayEnd = CShort(Me._slotEnds(slotIndex))
                End If
            Next

            'nothing found for this day
            If dayStart = 1440 And dayEnd = 0 Then
                dayStart = 0
                dayEnd = 60
            End If

        Else
            'working day is one day
            dayStart = 0
            dayEnd = 1440
        End If

    End Sub

    ''' <summary>
    ''' Moves the start and end to the boundaries of the schedule slots they fall in
    ''' </summary>
    ''' <param name="startDate">ByRef DateTime : The start time and date</param>
    ''' <param name="endDate">ByRef DateTime : The end time and date</param>
    ''' <param name="scheduleId">String : the ID of the schedule</param>
    ''' <param name="startMinute">Short : Returns the slot start in minutes from midnight (-1 if none found)</param>
    ''' <param name="endMinute">Short : Returns the slot end in minutes from midnight (9999 if none found)</param>
    ''' <remarks></remarks>
    Public Sub SnapToSchedule(ByRef startDate As Date, ByRef endDate As Date, ByVal scheduleId As String, ByRef startMinute As Short, ByRef endMinute As Short)
        Try
            'refresh the schedule required data
            RefreshScheduleData(scheduleId, False)

            If Me._slotDays.Count > 0 Then
                'Standard Schedule needs  ID, StartTime, EndTime, Department & Users
                '**************************************************************************************

                Dim startWeekday As Integer
                startWeekday = Weekday(startDate, FirstDayOfWeek.Monday)

                'minutes from midnight
                Dim startTime As Integer
                startTime = AppSettings.MinutesFromMidnight(startDate)

                'clear
                startMinute = -1

                Dim lastSlot As Integer
                Dim startIndex As Integer
                lastSlot = Me._slotDays.Count - 1
                For startIndex = 0 To lastSlot
                    If CInt(Me._slotDays(startIndex)) = startWeekday Then
                        If CInt(Me._slotEnds(startIndex)) > 0 Then
                            'get the slot that contains the start time
                            If CInt(Me._slotStarts(startIndex)) <= startTime And CInt(Me._slotEnds(startIndex)) > startTime Then
                                startMinute = CShort(Me._slotStarts(startIndex))
                                GoTo part_two
                            End If

                        Else
                            If CInt(Me._slotStarts(startIndex)) <= AppSettings.MinutesFromMidnight(startDate) Then
                                startMinute = CShort(Me._slotStarts(startIndex))
                                GoTo part_two
                            End If
                        End If

                    End If
                Next

part_two:
                'next part of the day - the end date/time
                If startMinute >= 0 Then
                    startDate = CDate(CDate(FormatDateTime(startDate, DateFormat.ShortDate)) & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(startMinute))
                End If

                Dim endWeekday As Integer
                Dim endTime As Integer
                endWeekday = Weekday(endDate, FirstDayOfWeek.Monday)
                endTime = AppSettings.MinutesFromMidnight(endDate)

                'if the end time is midnight then move back to the day before
                Dim endAtMidnight As Boolean
                endAtMidnight = False
                If (endTime = 0 And DateDiff(DateInterval.Day, CDate(FormatDateTime(startDate, DateFormat.ShortDate)), CDate(FormatDateTime(endDate, DateFormat.ShortDate))) > 0) Then
                    endWeekday -= 1
                    endAtMidnight = True
                    endTime = 1440
                End If

                'reset
                endMinute = 9999

                Dim endIndex As Integer
                lastSlot = Me._slotDays.Count - 1
                For endIndex = 0 To lastSlot
                    If CInt(Me._slotDays(endIndex)) = endWeekday Then
                        'get the first slot that ends after the end time
                        If CShort(Me._slotEnds(endIndex)) > endTime Then
                            endMinute = CShort(Me._slotEnds(endIndex))
                            GoTo part_three
                        End If
                        If CInt(Me._slotEnds(endIndex)) > 0 Then
                            'get the closest end to end time
                            If CInt(Me._slotStarts(endIndex)) <= endTime And CInt(Me._slotEnds(endIndex)) >= endTime Then
                                endMinute = -2
                                GoTo part_three

                            End If
                        Else
                            If CInt(Me._slotStarts(endIndex)) <= endTime Then
                                endMinute = -2
                                GoTo part_three
                            End If
                        End If

                    End If
                Next

part_three:
                If endMinute >= 0 And endMinute < 9999 Then

                    'set end date/time
                    If Not endAtMidnight Then
                        endDate = CDate(CDate(FormatDateTime(endDate, DateFormat.ShortDate)) & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(endMinute))
                    Else
                        endDate = CDate(DateAdd(DateInterval.Day, -1, CDate(FormatDateTime(endDate, DateFormat.ShortDate))) & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(endMinute))
                    End If

                    'if the end time was midnight then add a day
                    If endMinute = 1440 Then
                        endDate = DateAdd(DateInterval.Day, 1, endDate)
                    End If
                End If
            End If


            'catch any errors
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 59487) & Err.Description)
        End Try


    End Sub

    ''' <summary>
    ''' Moves the start to the next slot start and the end to the end of the slot before it
    ''' </summary>
    ''' <param name="startDate">ByRef DateTime : The start time and date</param>
    ''' <param name="endDate">ByRef DateTime : The end time and date</param>
    ''' <param name="scheduleId">String : the ID of the schedule</param>
    ''' <param name="startMinute">Short : Returns the slot start in minutes from midnight (-1 if none found)</param>
    ''' <param name="endMinute">Short : Returns the slot end in minutes from midnight (9999 if none found)</param>
    ''' <remarks></remarks>
    Public Sub SnapToNextOpening(ByRef startDate As Date, ByRef endDate As Date, ByVal scheduleId As String, ByRef startMinute As Short, ByRef endMinute As Short)
        Try
            'refresh the schedule required data
            RefreshScheduleData(scheduleId, False)

            If Me._slotDays.Count > 0 Then
                'Standard Schedule needs  ID, StartTime, EndTime, Department & Users
                '**************************************************************************************

                Dim startWeekday As Integer
                startWeekday = Weekday(startDate, FirstDayOfWeek.Monday)

                'minutes from midnight
                Dim startTime As Integer
                startTime = AppSettings.MinutesFromMidnight(startDate)

                'clear
                startMinute = -1

                Dim lastSlot As Integer
                Dim startIndex As Integer
                lastSlot = Me._slotDays.Count - 1
                For startIndex = 0 To lastSlot
                    If CInt(Me._slotDays(startIndex)) = startWeekday Then
                        'first part of the day
                        If startMinute < CShort(Me._slotStarts(startIndex)) And CShort(Me._slotStarts(startIndex)) >= startTime Then
                            startMinute = CShort(Me._slotStarts(startIndex))
                            GoTo part_two
                        End If
                        If CInt(Me._slotEnds(startIndex)) > 0 Then
                            'the start time is inside a slot
                            If CInt(Me._slotStarts(startIndex)) <= startTime And CInt(Me._slotEnds(startIndex)) > startTime Then
                                startMinute = -2
                                GoTo part_two
                            End If

                        Else
                            If CInt(Me._slotStarts(startIndex)) <= AppSettings.MinutesFromMidnight(startDate) Then
                                startMinute = -2
                                GoTo part_two
                            End If
                        End If

                    End If
                Next

part_two:
                'next part of the day - the end date/time
                If startMinute >= 0 Then
                    startDate = CDate(CDate(FormatDateTime(startDate, DateFormat.ShortDate)) & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(startMinute))
                End If

                Dim endWeekday As Integer
                Dim endTime As Integer
                endWeekday = Weekday(endDate, FirstDayOfWeek.Monday)
                endTime = AppSettings.MinutesFromMidnight(endDate)

                'if the end time is midnight then move back to the day before
                Dim endAtMidnight As Boolean
                endAtMidnight = False
                If (endTime = 0 And DateDiff(DateInterval.Day, CDate(FormatDateTime(startDate, DateFormat.ShortDate)), CDate(FormatDateTime(endDate, DateFormat.ShortDate))) > 0) Then
                    endWeekday -= 1
                    endAtMidnight = True
                    endTime = 1440
                End If

                'reset
                endMinute = 9999

                Dim endIndex As Integer
                lastSlot = Me._slotDays.Count - 1
                For endIndex = 0 To lastSlot
                    If CInt(Me._slotDays(endIndex)) = endWeekday Then
                        'take a slot end before the end time
                        If CShort(Me._slotEnds(endIndex)) < endTime Then endMinute = CShort(Me._slotEnds(endIndex))
                        If CInt(Me._slotEnds(endIndex)) > 0 Then
                            'the end time is inside a slot
                            If CInt(Me._slotStarts(endIndex)) <= endTime And CInt(Me._slotEnds(endIndex)) >= endTime Then
                                endMinute = -2
                                GoTo part_three
                            End If
                        Else
                            If CInt(Me._slotStarts(endIndex)) <= endTime Then
                                endMinute = -2
                                GoTo part_three
                            End If
                        End If

                    End If
                Next

part_three:
                If endMinute >= 0 And endMinute < 9999 Then

                    'set end date/time
                    If Not endAtMidnight Then
                        endDate = CDate(CDate(FormatDateTime(endDate, DateFormat.ShortDate)) & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(endMinute))
                    Else
                        endDate = CDate(DateAdd(DateInterval.Day, -1, CDate(FormatDateTime(endDate, DateFormat.ShortDate))) & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(endMinute))
                    End If
                End If
            End If


            'catch any errors
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 59487) & Err.Description)
        End Try


    End Sub


    ''' <summary>
    ''' Edits one booking by the minutes and updates all associated database entries
    ''' </summary>
    ''' <param name="bookingId">String: unused</param>
    ''' <remarks></remarks>
    Public Sub EditBooking(ByVal bookingId As String)

    End Sub


    ''' <summary>
    ''' Refreshs a set of class level arrays with the available schedule data
    ''' </summary>
    ''' <param name="scheduleId">String : Schedule Unique ID</param>
    ''' <param name="includeAll">Boolean : Should we include all booking types?</param>
    ''' <remarks>
    ''' _slotDays, _slotStarts, _slotEnds = day of week, start & end time of each schedule slot
    ''' _specialDays = Special Days, as fixed dates or as recurring day/month keys
    ''' </remarks>
    Private Sub RefreshScheduleData(ByVal scheduleId As String, Optional ByVal includeAll As Boolean = False)

        If IsNumeric(scheduleId) Then scheduleId = StringDecoder.DecodeString("", 60849) & scheduleId & StringDecoder.DecodeString("", 60849)
        If scheduleId = Me._loadedScheduleId And includeAll = Me._loadedIncludeAll Then
            Exit Sub
        Else
            Me._loadedScheduleId = scheduleId
            Me._loadedIncludeAll = includeAll
        End If

        '******************************************
        '1) Create Special Days ArrayList
        '******************************************
        Try
            Me._specialDays.Clear()
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 62386)) = StringDecoder.DecodeString("", 61084) Then
                Dim specialDays As DataRow()
                specialDays = JallaTo.modSQL.Global_DataTable_SpecialDays.Select()

                For Each specialDay As DataRow In specialDays
                    If CInt(specialDay(StringDecoder.DecodeString("", 59203))) = 0 Then
                        Me._specialDays.Add(CStr(specialDay(StringDecoder.DecodeString("", 58441))))
                    Else
                        Me._specialDays.Add(StringDecoder.DecodeString("", 61921) & (CDate(specialDay(StringDecoder.DecodeString("", 58441))).Day & StringDecoder.DecodeString("", 60849) & CDate(specialDay(StringDecoder.DecodeString("", 58441))).Month))
                    End If
                Next
            End If

            '******************************************
            ' 2) Get Schedule Data & Populate Arrays
            '******************************************
            Me._slotDays.Clear()
            Me._slotStarts.Clear()
            Me._slotEnds.Clear()

            Dim typeFilter As String = StringDecoder.DecodeString("", 58136)
            If includeAll Then typeFilter = ""

            Dim idParts As String() = scheduleId.Split(Convert.ToChar(StringDecoder.DecodeString("", 60849)))
            Dim results As DataSet

            'The selected schedules or the schedules of the total cost
            If Me._costScheduleId = 0 Then

                Dim remainingIds As String
                results = Nothing
                remainingIds = scheduleId
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 62393)) = StringDecoder.DecodeString("", 61084) Then

                    '== A ==
                    ' Get a list of the schedules & times for the selected schedules
                    Dim sql As String = StringDecoder.DecodeString("", 61705) & AppSettings.JoinColumnValues(Nothing, Nothing, scheduleId, False) & StringDecoder.DecodeString("", 60715) & typeFilter & StringDecoder.DecodeString("", 63487)
                    results = JallaTo.modSQL.SQL_Read_DataSet(sql, Nothing, False, False, False, False)

                    '== B ==
                    ' Remove the found schedules from the id string
                    For Each row As DataRow In results.Tables(0).Select()
                        remainingIds = remainingIds.Replace(StringDecoder.DecodeString("", 60849) & CStr(row(StringDecoder.DecodeString("", 62566))) & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 60849))

                        'find the associated times 
                        Dim slotStart As Short
                        Dim slotEnd As Short
                        slotStart = AppSettings.MinutesFromMidnight(CDate(row(StringDecoder.DecodeString("", 59181))))
                        slotEnd = AppSettings.MinutesFromMidnight(CDate(row(StringDecoder.DecodeString("", 58907))))
                        If (slotEnd = 0) Then
                            slotEnd = 1440
                        End If

                        Me._slotDays.Add(CInt(row(StringDecoder.DecodeString("", 62476))))
                        Me._slotStarts.Add(slotStart)
                        Me._slotEnds.Add(slotEnd)
                    Next
                End If


                '== C ==
                ' Collapse the empty entries
                Do Until Not remainingIds.Contains(StringDecoder.DecodeString("", 58359))
                    remainingIds = remainingIds.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
                Loop

                '== E : normal option ==
                ' The schedules left have no times, so they are open all day
                If (Len(remainingIds) > 2) Then

                    Dim sql As String = StringDecoder.DecodeString("", 57570) & AppSettings.JoinColumnValues(Nothing, Nothing, remainingIds, False) & StringDecoder.DecodeString("", 60715) & typeFilter & ""

                    results = JallaTo.modSQL.SQL_Read_DataSet(sql, Nothing, False, False, False, False)
                    For Each row As DataRow In results.Tables(0).Select()
                        Dim weekdayNumber As Short

                        For weekdayNumber = 1 To 7
                            'add full days
                            Me._slotDays.Add(weekdayNumber)
                            Me._slotStarts.Add(0)
                            Me._slotEnds.Add(1440)
                        Next

                    Next

                End If

            Else
                'base the schedules on the total cost of the activity

                Dim sql As String = StringDecoder.DecodeString("", 57570) & AppSettings.JoinColumnValues(Nothing, Nothing, scheduleId, False) & StringDecoder.DecodeString("", 60715) & typeFilter & ""
                results = JallaTo.modSQL.SQL_Read_DataSet(sql, Nothing, False, False, False, False)

                Dim scheduleCount As Integer = results.Tables(0).Rows.Count
                If scheduleCount > 0 Then
                    If AppSettings.SettingValue(StringDecoder.DecodeString("", 62393)) = StringDecoder.DecodeString("", 61084) Then

                        'specific times for each schedule
                        Dim timesSql As String = StringDecoder.DecodeString("", 61109) & Me._costScheduleId & StringDecoder.DecodeString("", 61491) & typeFilter & StringDecoder.DecodeString("", 63487)
                        results = JallaTo.modSQL.SQL_Read_DataSet(timesSql, Nothing, False, False, False, False)

                        If results.Tables(0).Rows.Count > 0 Then
                            For Each row As DataRow In results.Tables(0).Select()
                                For copyIndex As Integer = 1 To scheduleCount
                                    Dim slotStart As Short
                                    Dim slotEnd As Short
                                    slotStart = AppSettings.MinutesFromMidnight(CDate(row(StringDecoder.DecodeString("", 59181))))
                                    slotEnd = AppSettings.MinutesFromMidnight(CDate(row(StringDecoder.DecodeString("", 58907))))
                                    If slotEnd = 0 Then slotEnd = 1440

                                    Me._slotDays.Add(CInt(row(StringDecoder.DecodeString("", 62476))))
                                    Me._slotStarts.Add(slotStart)
                                    Me._slotEnds.Add(slotEnd)
                                Next
                            Next
                        Else
                            For copyIndex As Integer = 1 To scheduleCount
                                Dim weekdayNumber As Short
                                For weekdayNumber = 1 To 7
                                    Me._slotDays.Add(weekdayNumber)
                                    Me._slotStarts.Add(0)
                                    Me._slotEnds.Add(1440)
                                Next
                            Next
                        End If

                    Else
                        For copyIndex As Integer = 1 To scheduleCount
                            Dim weekdayNumber As Short
                            For weekdayNumber = 1 To 7
                                Me._slotDays.Add(weekdayNumber)
                                Me._slotStarts.Add(0)
                                Me._slotEnds.Add(1440)
                            Next
                        Next
                    End If

                End If

            End If


        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 59715) & Err.Description)
        End Try

    End Sub


    ''' <summary>
    ''' Works out the end date and time after the given number of schedule minutes from the start
    ''' </summary>
    ''' <param name="startDate">DateTime : The start time and date to count from</param>
    ''' <param name="endDate">ByRef DateTime : Returns the end time and date</param>
    ''' <param name="requiredMinutes">Long : The number of schedule minutes needed</param>
    ''' <param name="scheduleId">String : The Schedule ID</param>
    ''' <remarks></remarks>
    Public Sub CalculateEndDate(ByVal startDate As Date, ByRef endDate As Date, ByVal requiredMinutes As Long, ByVal scheduleId As String)
        '******************************************************************************************
        'Get a list of specific date and times where schedule is and is not available
        '******************************************************************************************

        'refresh the schedule required data
        RefreshScheduleData(scheduleId, False)

        Dim dayKey As String = ""

        Dim startOfDay As Short
        startOfDay = AppSettings.MinutesFromMidnight(startDate)

        '=============================================================
        ' 2) calculate start each day until end
        '=============================================================
        Dim currentWeekday As Integer
        Dim dailyMinutes As ArrayList
        Dim slotEnd As Short
        Dim slotStart As Short
        Dim dayIndex As Integer, totalMinutes As Long

        currentWeekday = 0

        'Get day of week for start date on first run
        Dim startWeekday As Integer
        startWeekday = Weekday(startDate, FirstDayOfWeek.Monday)

        'Loop each day until we have enough minutes
        ' 2.1 Loop each row (part of a day) of current day
        '     Get the free time and add it

        'blat for first run
        dayIndex = 0
        totalMinutes = 0

        'reset end variable
        Dim dayMinutes As Long
        Dim freeEnd As Short
        Dim freeStart As Short = 0
        freeEnd = 0

        'hold each day duration as we get full result
        dailyMinutes = New ArrayList

        Dim slotIndex As Integer
        For dayIndex = 0 To 5000

            'Only exit when we have found enough free time!!
            If totalMinutes >= requiredMinutes Then
                Exit For
            End If

            'each day find out where the start is (1 - 7)
            'and if the day is blocked or clear
            dayMinutes = 0

            currentWeekday = startWeekday + dayIndex
            'if we renter for next day this will be incremented first
            Do While currentWeekday > 7
                currentWeekday -= 7
            Loop

            'Is the day a special day?
            dayKey = StringDecoder.DecodeString("", 61921) & (CDate(FormatDateTime(DateAdd(DateInterval.Day, dayIndex, startDate), DateFormat.ShortDate)).Day & StringDecoder.DecodeString("", 60849) & CDate(FormatDateTime(DateAdd(DateInterval.Day, dayIndex, startDate), DateFormat.ShortDate)).Month)

            If (Not Me._specialDays.Contains(dayKey)) And (Not Me._specialDays.Contains(FormatDateTime(DateAdd(DateInterval.Day, (dayIndex + 0), startDate), DateFormat.ShortDate))) Then

                'loop current day and work out the free times
                For slotIndex = 0 To Me._slotDays.Count - 1
                    'reset for each slot
                    freeStart = 0
                    freeEnd = 0
                    slotStart = CShort(Me._slotStarts(slotIndex))
                    slotEnd = CShort(Me._slotEnds(slotIndex))

                    'first day? of possible many
                    If dayIndex = 0 Then
                        'start of first day?
                        If CInt(Me._slotDays(slotIndex)) = currentWeekday Then
                            If startOfDay <= slotStart Then
                                freeStart = slotStart
                            Else
                                freeStart = startOfDay
                            End If
                            freeEnd = slotEnd
                            If startOfDay > freeEnd Then
                                freeStart = 0
                                freeEnd = 0
                            End If
                        End If
                    Else

                        'any other days then this is matched as day of week
                        If CInt(Me._slotDays(slotIndex)) = currentWeekday Then
                            'all other matching days take total minutes
                            freeStart = slotStart
                            freeEnd = slotEnd
                        End If

                    End If

                    'how many minutes are free
                    totalMinutes += freeEnd - freeStart
                    dayMinutes += freeEnd - freeStart

                Next

                '2.1.5 Add total for day to array
                dailyMinutes.Add(dayMinutes)

            End If

        Next

        If dayIndex < 5000 Then

            'the last day counted
            dayIndex -= 1

            'minutes found before the last day
            Dim minutesBefore As Long
            minutesBefore = 0
            If dayIndex > 0 Then
                Dim dayListIndex As Integer
                For dayListIndex = 0 To dailyMinutes.Count - 2
                    minutesBefore += CInt(dailyMinutes(dayListIndex))
                Next
            End If

            Dim remaining As Short
            remaining = CShort(requiredMinutes - minutesBefore)
            If remaining = 0 Then
                endDate = CDate(DateAdd(DateInterval.Day, dayIndex + 1, CDate(FormatDateTime(startDate, DateFormat.ShortDate))) & StringDecoder.DecodeString("", 61104))
            Else
                'count the open slots on each minute of the last day
                Dim minuteCounts(1440) As Short
                Dim minuteIndex As Short
                Dim slotMinute As Short
                For minuteIndex = 0 To CShort(Me._slotDays.Count - 1)
                    freeStart = 0
                    freeEnd = 0
                    slotStart = CShort(Me._slotStarts(minuteIndex))
                    slotEnd = CShort(Me._slotEnds(minuteIndex))
                    slotEnd -= 1
                    If CInt(Me._slotDays(minuteIndex)) = currentWeekday Then
                        For slotMinute = slotStart To slotEnd
                            minuteCounts(slotMinute) += 1
                        Next
                    End If
                Next

                'walk the day until the remaining minutes are used up
                Dim lastOpenMinute As Integer
                lastOpenMinute = 0
                For minuteIndex = 0 To 1439
                    If minuteCounts(minuteIndex) > 0 Then lastOpenMinute = minuteIndex
                    If dayIndex = 0 Then
                        If minuteIndex > AppSettings.MinutesFromMidnight(startDate) Then remaining -= minuteCounts(minuteIndex)
                        If remaining <= 0 Then
                            Exit For
                        End If
                    Else
                        remaining -= minuteCounts(minuteIndex)
                        If remaining < 0 Then
                            Exit For
                        End If
                    End If
                Next

                If minuteIndex < 1440 Then
                    endDate = CDate(DateAdd(DateInterval.Day, dayIndex, CDate(FormatDateTime(startDate, DateFormat.ShortDate))) & StringDecoder.DecodeString("", 61491) & FormatDateTime(CDate(AppSettings.MinutesToTime(minuteIndex)), DateFormat.LongTime))
                ElseIf lastOpenMinute = 1439 Then
                    endDate = CDate(DateAdd(DateInterval.Day, dayIndex + 1, CDate(FormatDateTime(startDate, DateFormat.ShortDate))) & StringDecoder.DecodeString("", 61104))
                Else
                    endDate = CDate(DateAdd(DateInterval.Day, dayIndex, CDate(FormatDateTime(startDate, DateFormat.ShortDate))) & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(lastOpenMinute + 1))
                End If
            End If

        Else
            MsgBox(StringDecoder.DecodeString("", 59695), MsgBoxStyle.OkOnly)
        End If

    End Sub


    ''' <summary>
    ''' Get the number of minutes between two dates and time accounting for the Schedule dates and times.
    ''' </summary>
    ''' <param name="startDate">DateTime : The start time and date to count from</param>
    ''' <param name="endDate">DateTime : The end time and date to count to</param>
    ''' <param name="scheduleId">String : The Schedule ID</param>
    ''' <param name="includeAll">Optional Boolean : Include all the booking types in the calculations</param>
    ''' <param name="groupStart">DateTime : The grouped start time and date to count from (should be same as main if length of group is 1 day)</param>
    ''' <param name="groupEnd">DateTime : The grouped end time and date to count to (should be same as main if length of group is 1 day)</param>
    ''' <returns>Long : The available minutes</returns>
    ''' <remarks>
    ''' This function assumes end date is not before start date/time. 
    ''' Neither boundary testing or locale testing will fire an error its the users responsibility to 
    ''' pass a start and end that follow business rules.
    ''' </remarks>
    Public Function GetAvailableMinutes(ByVal startDate As Date, ByVal endDate As Date, ByVal scheduleId As String, Optional ByVal includeAll As Boolean = False, Optional ByVal groupStart As Date = Nothing, Optional ByVal groupEnd As Date = Nothing) As Long
        Try
            'refresh the schedule required data
            RefreshScheduleData(scheduleId, includeAll)

            Dim dayKey As String = ""

            If Me._slotDays.Count > 0 Then
                Dim totalMinutes As Long
                Dim currentWeekday As Integer
                Dim startWeekday As Integer
                Dim blockEnd As Short, blockStart As Short
                Dim slotEnd As Short, slotStart As Short
                Dim startTime As Short, endTime As Short
                Dim dayCount As Integer

                totalMinutes = 0
                currentWeekday = 0
                startWeekday = Weekday(startDate, FirstDayOfWeek.Monday)
                blockStart = 0
                blockEnd = 0

                'work out the start and end times in minutes after midnight
                startTime = AppSettings.MinutesFromMidnight(startDate)
                endTime = AppSettings.MinutesFromMidnight(endDate)
                dayCount = CInt(DateDiff(DateInterval.Day, CDate(FormatDateTime(startDate, DateFormat.ShortDate)), CDate(FormatDateTime(endDate, DateFormat.ShortDate))))

                If (dayCount > 0) And (endTime = 0) And (startTime > 0) Then
                    endTime = 1440
                    dayCount -= 1
                End If

                'without a group the group is the whole period
                If groupStart = Nothing Then groupStart = startDate
                If groupEnd = Nothing Then groupEnd = endDate

                Dim groupStartDay As Integer
                Dim groupEndDay As Integer
                groupStartDay = CInt(DateDiff(DateInterval.Day, CDate(FormatDateTime(startDate, DateFormat.ShortDate)), CDate(FormatDateTime(groupStart, DateFormat.ShortDate))))
                groupEndDay = CInt(DateDiff(DateInterval.Day, CDate(FormatDateTime(startDate, DateFormat.ShortDate)), CDate(FormatDateTime(groupEnd, DateFormat.ShortDate))))

                Dim dayIndex As Integer
                Dim slotIndex As Integer
                For dayIndex = 0 To dayCount
                    If dayIndex >= groupStartDay And dayIndex <= groupEndDay Then

                        dayKey = StringDecoder.DecodeString("", 61921) & (CDate(FormatDateTime(DateAdd(DateInterval.Day, dayIndex, startDate), DateFormat.ShortDate)).Day & StringDecoder.DecodeString("", 60849) & CDate(FormatDateTime(DateAdd(DateInterval.Day, dayIndex, startDate), DateFormat.ShortDate)).Month)

                        If (Not Me._specialDays.Contains(dayKey)) And (Not Me._specialDays.Contains(FormatDateTime(DateAdd(DateInterval.Day, (dayIndex + 0), startDate), DateFormat.ShortDate))) Then

                            currentWeekday = startWeekday + dayIndex
                            'Day of week can only be 1-7
                            Do While currentWeekday > 7
                                currentWeekday -= 7
                            Loop

                            For slotIndex = 0 To Me._slotDays.Count - 1
                                If CInt(Me._slotDays(slotIndex)) = currentWeekday Then

                                    slotStart = CShort(Me._slotStarts(slotIndex))
                                    slotEnd = CShort(Me._slotEnds(slotIndex))
                                    If slotEnd = 0 Then slotEnd = 1440

                                    blockStart = 0
                                    blockEnd = 0
                                    If dayIndex = 0 Then
                                        If dayCount = 0 Then
                                            'First Day = Last Day
                                            If startTime <= slotStart Then
                                                blockStart = slotStart
                                            Else
                                                blockStart = startTime
                                            End If
                                            If endTime >= slotEnd Then
                                                blockEnd = slotEnd
                                            Else
                                                blockEnd = endTime
                                            End If
                                            If startTime > blockEnd Or endTime < blockStart Then
                                                blockStart = 0
                                                blockEnd = 0
                                            End If
                                        Else
                                            'First Day of Many Days
                                            If startTime <= slotStart Then
                                                blockStart = slotStart
                                            Else
                                                blockStart = startTime
                                            End If
                                            blockEnd = slotEnd
                                            If startTime > blockEnd Then
                                                blockStart = 0
                                                blockEnd = 0
                                            End If
                                        End If
                                    ElseIf dayIndex = dayCount Then
                                        'Last Day
                                        blockStart = slotStart
                                        If endTime >= slotEnd Then
                                            blockEnd = slotEnd
                                        Else
                                            blockEnd = endTime
                                        End If
                                        If endTime < blockStart Then
                                            blockStart = 0
                                            blockEnd = 0
                                        End If
                                    Else
                                        'all other days take the whole slot
                                        blockStart = slotStart
                                        blockEnd = slotEnd
                                    End If

                                    totalMinutes += blockEnd - blockStart
                                End If
                            Next
                        End If
                    End If
                Next

                Return totalMinutes
            End If

            Return 0

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 61573) & Err.Description)
            Return DateDiff(DateInterval.Minute, startDate, endDate)
        End Try

    End Function

    ''' <summary>
    ''' Gets the earliest available time from the given date and returns the date & time it occurs
    ''' </summary>
    ''' <param name="searchDate">Date : Date to search from</param>
    ''' <param name="scheduleId">String: The unique schedule ID</param>
    ''' <returns>Date : The first available date & time, or the search date if none is found</returns>
    ''' <remarks>
    ''' Skips special days and searches up to a year ahead.
    ''' </remarks>
    Public Function GetFirstAvailableStart(ByVal searchDate As Date, ByVal scheduleId As String) As Date

        Try

            'refresh the schedule required data
            RefreshScheduleData(scheduleId, False)
            '******************************************************************************************
            'Get a list of specific date and times where schedule is and is not available
            '******************************************************************************************

            Dim dayKey As String = ""

            '=============================================================
            ' 2) Loop each day until a valid opening is found
            '=============================================================
            If Me._slotDays.Count > 0 Then
                Dim currentWeekday As Integer
                Dim startWeekday As Integer

                'Loop the days until a valid opening is found
                currentWeekday = 0

                Dim dayOffset As Integer
                Dim slotIndex As Integer

                startWeekday = Weekday(searchDate, FirstDayOfWeek.Monday)

                'is the search time itself inside an open slot?
                For slotIndex = 0 To (Me._slotDays.Count - 1)
                    If CInt(Me._slotDays(slotIndex)) = startWeekday Then
                        dayKey = StringDecoder.DecodeString("", 61921) & (CDate(FormatDateTime(DateAdd(DateInterval.Day, (slotIndex - startWeekday + 1), searchDate), DateFormat.ShortDate)).Day & StringDecoder.DecodeString("", 60849) & CDate(FormatDateTime(DateAdd(DateInterval.Day, (slotIndex - startWeekday + 1), searchDate), DateFormat.ShortDate)).Month)
                        If (Not Me._specialDays.Contains(dayKey)) And (Not Me._specialDays.Contains(FormatDateTime(DateAdd(DateInterval.Day, CDbl(Me._slotDays(slotIndex)) - startWeekday, searchDate), DateFormat.ShortDate))) Then

                            If CInt(Me._slotEnds(slotIndex)) > 0 Then
                                If CInt(Me._slotStarts(slotIndex)) <= AppSettings.MinutesFromMidnight(searchDate) And CInt(Me._slotEnds(slotIndex)) > AppSettings.MinutesFromMidnight(searchDate) Then

                                    Return searchDate

                                End If
                            Else
                                If CInt(Me._slotStarts(slotIndex)) <= AppSettings.MinutesFromMidnight(searchDate) Then

                                    Return searchDate

                                End If
                            End If
                        End If
                    End If
                Next


                'check each of the next 365 days
                For dayOffset = 0 To 365

                    'get day of week that date and time
                    'construct times from date + start

                    For nextSlot As Integer = 0 To Me._slotDays.Count - 1

                        currentWeekday = startWeekday + dayOffset
                        If currentWeekday > 7 Then currentWeekday -= 7

                        dayKey = StringDecoder.DecodeString("", 61921) & (CDate(FormatDateTime(DateAdd(DateInterval.Day, CDbl(Me._slotDays(nextSlot)) - startWeekday, searchDate), DateFormat.ShortDate)).Day & StringDecoder.DecodeString("", 60849) & CDate(FormatDateTime(DateAdd(DateInterval.Day, (nextSlot - startWeekday + 1), searchDate), DateFormat.ShortDate)).Month)

                        If (Not Me._specialDays.Contains(dayKey)) And (Not Me._specialDays.Contains(FormatDateTime(DateAdd(DateInterval.Day, (dayOffset), searchDate), DateFormat.ShortDate))) Then

                            If CInt(Me._slotDays(nextSlot)) = currentWeekday Then
                                If dayOffset = 0 Then
                                    If CInt(Me._slotStarts(nextSlot)) >= AppSettings.MinutesFromMidnight(searchDate) Then
                                        Return CDate(FormatDateTime(DateAdd(DateInterval.Day, (dayOffset), searchDate), DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(CDate(AppSettings.MinutesToTime(CDbl(Me._slotStarts(nextSlot)))), DateFormat.LongTime))

                                    End If
                                Else
                                    Return CDate(FormatDateTime(DateAdd(DateInterval.Day, (dayOffset), searchDate), DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(CDate(AppSettings.MinutesToTime(CDbl(Me._slotStarts(nextSlot)))), DateFormat.LongTime))

                                End If

                            End If

                        End If

                    Next
                Next

                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 63034), StringDecoder.DecodeString("", 60027), "", "", ""), MsgBoxStyle.Critical)

            Else
                MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 58685), StringDecoder.DecodeString("", 57426), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            End If


        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 62412) & Err.Description)
        End Try


        Return searchDate

    End Function


    ''' <summary>
    ''' Moves a booking and every booking linked to it
    ''' </summary>
    ''' <param name="bookingId">Integer : The booking to start from</param>
    ''' <param name="targetId">Integer : The ID the moved bookings are assigned to</param>
    Public Sub MoveBookingChain(ByVal bookingId As Integer, ByVal targetId As Integer)

        Dim pendingIds As String
        pendingIds = bookingId & StringDecoder.DecodeString("", 60849)
        Dim passes As Int32

        passes = 0
        Do While Len(pendingIds) > 1
            Dim currentId As Int32
            currentId = CInt(pendingIds.Substring(0, pendingIds.IndexOf(StringDecoder.DecodeString("", 60849))))

            MoveLinkedBookings(currentId, targetId, pendingIds, True)

            pendingIds = pendingIds.Substring(pendingIds.IndexOf(StringDecoder.DecodeString("", 60849)) + 1)

            passes += 1
            If passes > 1000 Then
                MsgBox(StringDecoder.DecodeString("", 61745))
                Exit Sub
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Moves the bookings linked to a booking by the same offset
    ''' </summary>
    ''' <param name="bookingId">Integer : The booking whose linked bookings are moved</param>
    ''' <param name="targetId">Integer : The ID the moved bookings are assigned to</param>
    ''' <param name="movedIds">String : The list of booking IDs still to process, extended with the moved ones</param>
    ''' <param name="silent">Boolean : Move without asking</param>
    Public Sub MoveLinkedBookings(ByVal bookingId As Integer, ByVal targetId As Integer, ByRef movedIds As String, ByVal silent As Boolean)

        Dim targetClause As String = ""
        Dim rows As DataRow()
        Dim newStart As DateTime

        rows = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 60602) & bookingId & "", Nothing, False, False, False, False).Tables(0).Select()

        If rows.GetUpperBound(0) >= 0 Then
            newStart = CDate(rows(0)(StringDecoder.DecodeString("", 61984)))
        Else
            MsgBox(StringDecoder.DecodeString("", 57462), MsgBoxStyle.Critical)
            Exit Sub
        End If

        targetClause = StringDecoder.DecodeString("", 57567) & targetId & StringDecoder.DecodeString("", 60585)
        AppSettings.AddToList(bookingId)

        Dim sql As String
        sql = StringDecoder.DecodeString("", 59427) & CDate(rows(0)(StringDecoder.DecodeString("", 61984))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 60414) & CDate(rows(0)(StringDecoder.DecodeString("", 58441))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 62271) & bookingId & StringDecoder.DecodeString("", 61491) & targetClause & StringDecoder.DecodeString("", 58192)

        If JallaTo.modSQL.Using_SQL_Server Then sql = sql.Replace(StringDecoder.DecodeString("", 63562), StringDecoder.DecodeString("", 62043))

        rows = JallaTo.modSQL.SQL_Read_DataSet(sql, Nothing, False, False, False, False).Tables(0).Select("", StringDecoder.DecodeString("", 58441))

        If rows.GetUpperBound(0) >= 0 Then
            Dim answer As DialogResult

            answer = DialogResult.Yes
            If Not silent Then answer = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 59786), StringDecoder.DecodeString("", 60422), CStr(rows.GetUpperBound(0) + 1), "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If answer = DialogResult.Yes Then

                Dim offsetMinutes As Long
                Dim editForm As ScheduleForm2

                'reset for each new booking
                offsetMinutes = 0
                For Each row As DataRow In rows
                    AppSettings.AddToList(CInt(row(StringDecoder.DecodeString("", 58281))))

                    offsetMinutes = DateDiff(DateInterval.Minute, CDate(row(StringDecoder.DecodeString("", 58441))), newStart)

                    '**************************************************
                    '1. Load the linked booking and move it by the offset
                    editForm = New ScheduleForm2
                    editForm.LoadEntry(0, CInt(row(StringDecoder.DecodeString("", 58281))), "", "")

                    If Len(movedIds) > 1 Then editForm.RowLimit = targetId
                    editForm.EndDatePicker.Value = DateAdd(DateInterval.Minute, offsetMinutes, editForm.EndDatePicker.Value)

                    editForm.EndTimePicker.Value = DateAdd(DateInterval.Minute, offsetMinutes, editForm.EndTimePicker.Value)

                    editForm.StartDatePicker.Value = DateAdd(DateInterval.Minute, offsetMinutes, editForm.StartDatePicker.Value)

                    editForm.StartTimePicker.Value = DateAdd(DateInterval.Minute, offsetMinutes, editForm.StartTimePicker.Value)

                    editForm.SaveSchedule(False, False, silent, False, False, False)

                    editForm.Close()
                    editForm.Dispose()
                    editForm = Nothing

                    If Not String.Concat(StringDecoder.DecodeString("", 60849), movedIds).Contains(String.Concat(StringDecoder.DecodeString("", 60849), CStr(row(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 60849))) Then movedIds &= CStr(row(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)

                Next
            End If
        End If

        rows = Nothing

    End Sub

End Class
