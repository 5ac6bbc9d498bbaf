' Turns the recurrence pattern chosen on the form into a list of occurrence dates, then creates
' one schedule entry per date through a single ScheduleForm2 instance. Pressing Save clears
' ItemArray and picks one generator from PeriodSelector: hourly, daily, weekly, monthly or yearly.
' The generator fills ItemArray with GeneralDate strings after StartDate, capped at 5000 scan
' steps. After the user confirms the count, CreateEvents copies each date into the schedule form,
' keeps the loaded entry's duration, and links entries to SeriesId according to the series check
' boxes. Callers must set StartDate and SeriesId before the form loads, because Load pre-ticks the
' weekday of StartDate. The series check boxes are saved to an INI file on Save and restored on
' Load.
Partial Public Class RecurrenceForm
    ''' <summary>
    ''' Backing field of SeriesId. CreateEvents passes it to SetRowLocked, writes it into ValueBox
    ''' or CodeTextBox, and uses it as the first link of a ParentMany chain.
    ''' </summary>
    Private CreatedItem As Integer
    ''' <summary>
    ''' Occurrence dates as GeneralDate strings, in the order the generators add them. CreateEvents
    ''' converts them back with CDate in the same culture.
    ''' </summary>
    Private ItemArray As New ArrayList
    ''' <summary>
    ''' Backing field of StartDate and the anchor every generator counts from. Each generator adds
    ''' only dates after it, either by starting at offset 1 or by testing DateDiff against it for
    ''' less than 0.
    ''' </summary>
    Private ItemHour As Date
    ''' <summary>
    ''' Number of entries CreateEvents reports as saved. It is reset on every Save so the "x of y"
    ''' message covers only the current run.
    ''' </summary>
    Private CreatedCount As Integer = 0

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it fills combo boxes and captions on controls
        ' that only exist once the designer code has run.
        ApplyTexts()
    End Sub

    Public Property SeriesId() As Integer
        Get
            Return CreatedItem
        End Get
        Set(ByVal value As Integer)
            CreatedItem = value
        End Set
    End Property
    Public Property StartDate() As Date
        Get
            Return ItemHour
        End Get
        Set(ByVal value As Date)
            ItemHour = value
        End Set
    End Property
    ''' <summary>
    ''' Save handler: build the list, confirm, create, report. A PeriodSelector index outside 0–4
    ''' calls no generator, so the list stays empty and the "No event is generated" branch runs.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Try
            With ItemArray
                ' Clearing the list and the counter first means repeated Save clicks, for example
                ' after cancelling at the confirmation, do not pile up dates from earlier runs.
                .Clear()
            End With
            CreatedCount = 0
            If PeriodSelector.SelectedIndex = 0 Then
                hourly_events()
            ElseIf PeriodSelector.SelectedIndex = 1 Then
                daily_events()
            ElseIf PeriodSelector.SelectedIndex = 2 Then
                weekly_events()
            ElseIf PeriodSelector.SelectedIndex = 3 Then
                monthly_events()
            ElseIf PeriodSelector.SelectedIndex = 4 Then
                yearly_events()
            End If
            If ItemArray.Count > 0 Then
                ' The confirmation shows ItemArray.Count, so the user sees the exact number of
                ' entries before anything is written.
                Dim MNG As DialogResult = MessageBox.Show(AppSettings.FormatText("", "Events will be created. Are you sure?", CStr(ItemArray.Count), "", ""), "... Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                ' Exit Sub leaves the whole method, so answering No also skips the INI writes
                ' after End Try.
                If MNG = Windows.Forms.DialogResult.No Then Exit Sub
                Dim RET As Boolean = CreateEvents()
                If RET = True Then
                    ' Reports saved against generated. If the user declines to continue after two
                    ' failed saves out of 10 dates, this reads "8 of 10".
                    MsgBox(AppSettings.FormatText("", "Records updated successfully:", CStr(CreatedCount) & " of " & CStr(ItemArray.Count), "", ""), MsgBoxStyle.Information)
                    ' Setting DialogResult to Yes tells the calling form that entries were
                    ' created. The form then closes whether or not CreateEvents succeeded.
                    Me.DialogResult = Windows.Forms.DialogResult.Yes
                Else
                    MsgBox("An error occurred. Cannot save.", MsgBoxStyle.Information)
                End If
                Me.Close()
            Else
                MsgBox(AppSettings.FormatText("", "No event is generated.", "", "", ""), MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Save: " & Err.Description)
        End Try
        ' Runs after the Try block in every path except the No answer. The series check box states
        ' are written as numbers from AppSettings.BoolToShort, which Load reads back with CBool.
        Dim AuditRecord As New IniFile(AppSettings.AppDataDirectory & "")
        AuditRecord.WriteString("test9", "chkJoinSeries", CStr(CInt(AppSettings.BoolToShort(JoinSeriesCheck.Checked))))
        AuditRecord.WriteString("test9", "chkParentOne", CStr(CInt(AppSettings.BoolToShort(ParentOneCheck.Checked))))
        AuditRecord.WriteString("test9", "chkParentMany", CStr(CInt(AppSettings.BoolToShort(ParentManyCheck.Checked))))
        AuditRecord = Nothing
    End Sub

#Region "Fixed Period"

    ''' <summary>
    ''' Generates an occurrence every HoursBox hours, starting one step after the anchor. With an
    ''' anchor of 09:00, a step of 8 and 3 occurrences, it gives 17:00, 01:00 the next day and 09:00
    ''' the next day.
    ''' </summary>
    Private Sub hourly_events()
        Try
            Dim Offset, NumberOfItems As Integer
            Dim Block As Integer
            ' In count mode a non-numeric OccurrencesBox leaves the target at 0, so the loop body
            ' never runs.
            NumberOfItems = 0
            If EndByCountOption.Checked = True Then
                If IsNumeric(OccurrencesBox.Text) = True Then
                    NumberOfItems = Convert.ToInt32(OccurrencesBox.Text)
                End If
            End If
            Offset = 0
            ' A non-numeric value becomes "0", and the next line turns any value of 0 or less into
            ' "1". Either way the step is at least one hour, and the corrected text is written
            ' back into the box.
            If IsNumeric(HoursBox.Text) = False Then HoursBox.Text = "0"
            If CInt(HoursBox.Text) <= 0 Then HoursBox.Text = "1"
            Block = 0
            ' And binds tighter than Or, so the loop runs while under the cap and either the count
            ' is not yet reached or the next slot's day is on or before EndDatePicker's day. The
            ' end test works in whole days, so every hour of the end date still qualifies.
            Do While (Offset < 5000) And ((EndByCountOption.Checked = True) And (Block < NumberOfItems) Or (EndByCountOption.Checked = False) And (DateDiff(DateInterval.Day, DateAdd(DateInterval.Hour, Offset + CInt(HoursBox.Text), ItemHour), EndDatePicker.Value) >= 0))
                Block = Block + 1
                ' Offset counts hours, not items, so the 5000 cap here limits the span to 5000
                ' hours after the anchor.
                Offset = Offset + CInt(HoursBox.Text)
                ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Hour, Offset, ItemHour), DateFormat.GeneralDate)))
            Loop
            If Offset > 4999 Then
                MsgBox(AppSettings.FormatText("", "Too many items. Stopping.", "", "", ""), MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            MsgBox("Daily: " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Two modes. DailyOption gives every DayCountBox days; otherwise Flg is set and only Monday to
    ''' Friday dates are produced, one day apart.
    ''' </summary>
    Private Sub daily_events()
        Try
            Dim Flg As Boolean
            Dim Interval, NumberOfItems, Days, Offset, Block As Integer
            Interval = 0
            If DailyOption.Checked = True Then
                If IsNumeric(DayCountBox.Text) = True Then
                    ' A non-numeric DayCountBox leaves Interval at 0. The guard further down then
                    ' skips generation, which also means the date-mode division never runs the
                    ' loop.
                    Interval = Convert.ToInt32(DayCountBox.Text)
                End If
            Else
                Interval = 1
                Flg = True
            End If
            NumberOfItems = 0
            If EndByCountOption.Checked = True Then
                If IsNumeric(OccurrencesBox.Text) = True Then
                    NumberOfItems = Convert.ToInt32(OccurrencesBox.Text)
                End If
            Else
                ' Date mode turns the span into an item count. CInt rounds, so 10 days at interval
                ' 3 gives 3.33 and then 3, producing anchor+3, anchor+6 and anchor+9.
                NumberOfItems = CInt(DateDiff(DateInterval.Day, ItemHour, EndDatePicker.Value) / Interval)
            End If
            If Interval > 0 And NumberOfItems > 0 Then
                If Flg = False Then
                    ' The loop runs exactly NumberOfItems times because Days steps from Interval
                    ' to NumberOfItems×Interval by Interval.
                    For Days = Interval To NumberOfItems * Interval Step Interval
                        If EndByCountOption.Checked = True Then
                            ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Days, ItemHour), DateFormat.GeneralDate)))
                        Else
                            ' Keeps a date only if the day after it is still on or before the end
                            ' date. With an anchor of Jan 1 and an end of Jan 11, Jan 10 passes
                            ' because Jan 11 is not after Jan 11.
                            If DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Days + 1, ItemHour), EndDatePicker.Value) >= 0 Then
                                ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Days, ItemHour), DateFormat.GeneralDate)))
                            End If
                        End If
                    Next
                Else
                    Offset = 0
                    Block = 0
                    ' Weekday scan: step one day at a time and count only weekdays. In date mode
                    ' NumberOfItems is the number of calendar days, so the Exit Do below is what
                    ' normally ends the scan.
                    Do While (Block < NumberOfItems) And (Offset < 5000)
                        Offset = Offset + 1
                        If EndByCountOption.Checked = True Then
                            ' With Monday as the first day, Weekday returns 1 to 5 for Monday to
                            ' Friday and 6 or 7 for the weekend, so less than 6 keeps working
                            ' days.
                            If Weekday(DateAdd(DateInterval.Day, Offset, ItemHour), FirstDayOfWeek.Monday) < 6 Then
                                Block = Block + 1
                                ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset, ItemHour), DateFormat.GeneralDate)))
                            End If
                        Else
                            If DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Offset + 1, ItemHour), EndDatePicker.Value) >= 0 Then
                                If Weekday(DateAdd(DateInterval.Day, Offset, ItemHour), FirstDayOfWeek.Monday) < 6 Then
                                    Block = Block + 1
                                    ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset, ItemHour), DateFormat.GeneralDate)))
                                End If
                            Else
                                Exit Do
                            End If
                        End If
                    Loop
                    If Offset > 4999 Then
                        MsgBox(AppSettings.FormatText("", "Too many items. Stopping.", "", "", ""), MsgBoxStyle.OkOnly)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Weekly: " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Scans day by day from the day after the anchor and adds each ticked weekday in weeks where
    ''' WeekCounter is 0, producing a date every WeeksBox weeks.
    ''' </summary>
    Private Sub weekly_events()
        Try
            Dim Offset, Block, NumberOfItems, WeekCounter As Integer
            WeekCounter = 0
            NumberOfItems = 0
            If EndByCountOption.Checked = True Then
                If IsNumeric(OccurrencesBox.Text) = True Then
                    NumberOfItems = Convert.ToInt32(OccurrencesBox.Text)
                End If
            End If
            Offset = 0
            Block = 0
            ' In date mode the scan continues while the day after the candidate is still on or
            ' before the end date, the same boundary the daily generator uses.
            Do While (Offset < 5000) And ((EndByCountOption.Checked = True) And (Block < NumberOfItems) Or (EndByCountOption.Checked = False) And (DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Offset + 1, ItemHour), EndDatePicker.Value) >= 0))
                Offset = Offset + 1
                ' Each Monday reloads the counter when it has reached 0 and then decrements it.
                ' With WeeksBox=2, the first Monday loads 2 and drops to 1, so that week is
                ' skipped; the next Monday drops to 0, so that week is used; and the cycle
                ' repeats. WeekCounter starts at 0, so the days before the first Monday are
                ' eligible.
                If Weekday(DateAdd(DateInterval.Day, Offset, ItemHour), FirstDayOfWeek.Monday) = 1 Then
                    If WeekCounter = 0 Then
                        If IsNumeric(WeeksBox.Text) = True Then WeekCounter = Convert.ToInt32(WeeksBox.Text)
                    End If
                    WeekCounter = WeekCounter - 1
                End If
                If WeekCounter = 0 Then
                    ' The weekday tests are exclusive through ElseIf, so each scanned day adds at
                    ' most one date. Weekday numbering is 1 for Monday through 7 for Sunday.
                    If Weekday(DateAdd(DateInterval.Day, Offset, ItemHour), FirstDayOfWeek.Monday) = 1 And MondayCheck.Checked Then
                        ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset, ItemHour), DateFormat.GeneralDate)))
                        Block = Block + 1
                    ElseIf Weekday(DateAdd(DateInterval.Day, Offset, ItemHour), FirstDayOfWeek.Monday) = 2 And TuesdayCheck.Checked Then
                        ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset, ItemHour), DateFormat.GeneralDate)))
                        Block = Block + 1
                    ElseIf Weekday(DateAdd(DateInterval.Day, Offset, ItemHour), FirstDayOfWeek.Monday) = 3 And WednesdayCheck.Checked Then
                        ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset, ItemHour), DateFormat.GeneralDate)))
                        Block = Block + 1
                    ElseIf Weekday(DateAdd(DateInterval.Day, Offset, ItemHour), FirstDayOfWeek.Monday) = 4 And ThursdayCheck.Checked Then
                        ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset, ItemHour), DateFormat.GeneralDate)))
                        Block = Block + 1
                    ElseIf Weekday(DateAdd(DateInterval.Day, Offset, ItemHour), FirstDayOfWeek.Monday) = 5 And FridayCheck.Checked Then
                        ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset, ItemHour), DateFormat.GeneralDate)))
                        Block = Block + 1
                    ElseIf Weekday(DateAdd(DateInterval.Day, Offset, ItemHour), FirstDayOfWeek.Monday) = 6 And SaturdayCheck.Checked Then
                        ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset, ItemHour), DateFormat.GeneralDate)))
                        Block = Block + 1
                    ElseIf Weekday(DateAdd(DateInterval.Day, Offset, ItemHour), FirstDayOfWeek.Monday) = 7 And SundayCheck.Checked Then
                        ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset, ItemHour), DateFormat.GeneralDate)))
                        Block = Block + 1
                    End If
                End If
            Loop
            If Offset > 4999 Then
                MsgBox(AppSettings.FormatText("", "Too many items. Stopping.", "", "", ""), MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            MsgBox("Daily: " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Monthly generation. FixedDateOption gives day MonthDayBox every MonthsBox months; otherwise
    ''' it gives the nth or last MonthDayCombo weekday of each month, with n chosen in
    ''' MonthPeriodCombo.
    ''' </summary>
    Private Sub monthly_events()
        Dim C As Integer
        Try
            Dim Offset, Block, NumberOfItems, MonthCounter As Integer
            Dim MonthDay As String
            Dim SelectedDate As Date
            ' Convert.ToInt32 throws on empty or non-numeric text. The Catch then shows the
            ' Monthly error and no dates are produced.
            MonthCounter = Convert.ToInt32(MonthsBox.Text)
            MonthDay = ""
            NumberOfItems = 0
            If EndByCountOption.Checked = True Then
                If IsNumeric(OccurrencesBox.Text) = True Then
                    NumberOfItems = Convert.ToInt32(OccurrencesBox.Text)
                End If
            End If
            ' Moves back to day 1 of the anchor's month and keeps its time. For example, Mar 17
            ' 10:00 becomes Mar 1 10:00. All later offsets count from this date, so the whole
            ' anchor month is scanned.
            SelectedDate = DateAdd(DateInterval.Day, -DatePart(DateInterval.Day, ItemHour, FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1) + 1, ItemHour)
            Offset = 0
            Block = 0
            Do While (Offset < 5000) And ((EndByCountOption.Checked = True) And (Block < NumberOfItems) Or (EndByCountOption.Checked = False) And (DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Offset + 1, SelectedDate), EndDatePicker.Value) >= 0))
                Offset = Offset + 1
                If FixedDateOption.Checked = True Then
                    ' The month counter ticks when the scan position reaches a 1st, while the
                    ' candidate tested below is the day before, at Offset−1. With MonthsBox=2,
                    ' MonthDayBox=15 and an anchor of Mar 17, Apr 1 drops the counter to 1 and May
                    ' 1 drops it to 0, so May 15 is added. Jun 1 reloads the counter to 2 and then
                    ' 1, Jul 1 brings it to 0, and Jul 15 follows.
                    If DateAndTime.Day(DateAdd(DateInterval.Day, Offset, SelectedDate)) = 1 Then
                        If MonthCounter = 0 Then
                            If IsNumeric(MonthsBox.Text) = True Then
                                MonthCounter = Convert.ToInt32(MonthsBox.Text)
                            Else
                                MonthCounter = 1
                            End If
                        End If
                        MonthCounter = MonthCounter - 1
                    End If
                    If MonthCounter = 0 Then
                        If IsNumeric(MonthDayBox.Text) = True Then
                            ' Only an exact day-of-month match is added, so a value such as 31
                            ' produces nothing in shorter months.
                            If DatePart(DateInterval.Day, DateAdd(DateInterval.Day, Offset - 1, SelectedDate), FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1) = CDbl(MonthDayBox.Text) Then
                                If DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Offset - 1, SelectedDate), ItemHour) < 0 Then
                                    ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset - 1, SelectedDate), DateFormat.GeneralDate)))
                                    Block = Block + 1
                                End If
                            End If
                        Else
                            ' A non-numeric MonthDayBox in an active month sets the target to 0,
                            ' which ends the loop in count mode.
                            NumberOfItems = 0
                        End If
                    End If
                Else
                    ' At each month's 1st, C is reloaded with the ordinal from MonthPeriodCombo,
                    ' but only while WeeksBox holds a number. The scan starts on a 1st, so C is
                    ' set before any weekday test.
                    If DatePart(DateInterval.Day, DateAdd(DateInterval.Day, Offset - 1, SelectedDate), FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1) = 1 Then
                        If IsNumeric(WeeksBox.Text) = True Then C = MonthPeriodCombo.SelectedIndex
                        ' Index 4 means the last such weekday. The latest match from the month
                        ' just finished is held in MonthDay and added only when the scan reaches
                        ' the next 1st.
                        If ((C = 4) And (Len(MonthDay) > 0)) Then
                            ItemArray.Add(MonthDay)
                            Block = Block + 1
                        End If
                    End If
                    ' MonthDayCombo lists Monday first, so its index+1 matches Weekday with Monday
                    ' as the first day.
                    If Weekday(DateAdd(DateInterval.Day, Offset - 1, SelectedDate), FirstDayOfWeek.Monday) = MonthDayCombo.SelectedIndex + 1 Then
                        If C = 4 Then
                            If DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Offset - 1, SelectedDate), ItemHour) < 0 Then
                                MonthDay = Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset - 1, SelectedDate), DateFormat.GeneralDate))
                            End If
                        Else
                            ' C counts down matching weekdays. With C=1 and Tuesday, the first
                            ' Tuesday takes C to 0 and the second Tuesday is added. Setting C to
                            ' −1 then stops further matches until the next 1st reloads it.
                            If C = 0 Then
                                If DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Offset - 1, SelectedDate), ItemHour) < 0 Then
                                    ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset - 1, SelectedDate), DateFormat.GeneralDate)))
                                    Block = Block + 1
                                    C = -1
                                Else
                                    C = -1
                                End If
                            Else
                                C = C - 1
                            End If
                        End If
                    End If
                End If
            Loop
            If Offset > 4999 Then
                MsgBox(AppSettings.FormatText("", "Too many items. Stopping.", "", "", ""), MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            MsgBox("Monthly: " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Yearly generation. The fixed mode adds day YearDateBox of the YearMonthBox month each year.
    ''' The relative mode adds the nth or last YearDayBox weekday of the YearMonthBox2 month.
    ''' </summary>
    Private Sub yearly_events()
        Dim C As Integer
        Try
            Dim Offset, Block, NumberOfItems, DOM As Integer
            Dim ItemDate As String
            Dim SelectedDate As Date
            ItemDate = ""
            NumberOfItems = 0
            If EndByCountOption.Checked = True Then
                If IsNumeric(OccurrencesBox.Text) = True Then
                    NumberOfItems = Convert.ToInt32(OccurrencesBox.Text)
                End If
            End If
            DOM = 0
            ' A non-numeric YearDateBox leaves DOM at 0, a day of month that never matches, so the
            ' fixed mode adds nothing.
            If IsNumeric(YearDateBox.Text) = True Then DOM = Convert.ToInt32(YearDateBox.Text)
            ' As in the monthly generator, the scan starts at day 1 of the anchor's month. The
            ' 5000-day cap covers about 13.7 years, so count mode yields at most about 13 yearly
            ' dates.
            SelectedDate = DateAdd(DateInterval.Day, -DatePart(DateInterval.Day, ItemHour, FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1) + 1, ItemHour)
            Offset = 0
            Block = 0
            Do While (Offset < 5000) And ((EndByCountOption.Checked = True) And (Block < NumberOfItems) Or (EndByCountOption.Checked = False) And (DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Offset + 1, SelectedDate), EndDatePicker.Value) >= 0))
                Offset = Offset + 1
                If YearlyFixedOption.Checked = True Then
                    ' The fixed mode tests the date at Offset itself, requiring the day to match,
                    ' the date to be after the anchor, and the month to equal the YearMonthBox
                    ' index+1. With DOM=4 and July this gives Jul 4 of each year after the anchor.
                    If DatePart(DateInterval.Day, DateAdd(DateInterval.Day, Offset, SelectedDate), FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1) = DOM Then
                        If DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Offset, SelectedDate), ItemHour) < 0 Then
                            If DatePart(DateInterval.Month, DateAdd(DateInterval.Day, Offset, SelectedDate), FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1) = YearMonthBox.SelectedIndex + 1 Then
                                ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset, SelectedDate), DateFormat.GeneralDate)))
                                Block = Block + 1
                            End If
                        End If
                    End If
                Else
                    If DatePart(DateInterval.Day, DateAdd(DateInterval.Day, Offset - 1, SelectedDate), FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1) = 1 Then
                        ' The ordinal from YearPeriodBox is reloaded at every month's 1st, but the
                        ' month checks below mean only the YearMonthBox2 month can add a date.
                        If IsNumeric(WeeksBox.Text) = True Then C = YearPeriodBox.SelectedIndex
                        If ((C = 4) And (Len(ItemDate) > 0)) Then
                            ItemArray.Add(ItemDate)
                            Block = Block + 1
                        End If
                    End If
                    If Weekday(DateAdd(DateInterval.Day, Offset - 1, SelectedDate), FirstDayOfWeek.Monday) = YearDayBox.SelectedIndex + 1 Then
                        If C = 4 Then
                            If DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Offset - 1, SelectedDate), ItemHour) < 0 Then
                                If DatePart(DateInterval.Month, DateAdd(DateInterval.Day, Offset - 1, SelectedDate), FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1) = YearMonthBox2.SelectedIndex + 1 Then
                                    ItemDate = Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset - 1, SelectedDate), DateFormat.GeneralDate))
                                End If
                            End If
                        Else
                            If C = 0 Then
                                If DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Offset - 1, SelectedDate), ItemHour) < 0 Then
                                    ' In the C=0 case C is set to −1 only when the month matches,
                                    ' so in other months it simply stays at 0 until the next 1st
                                    ' reloads it.
                                    If DatePart(DateInterval.Month, DateAdd(DateInterval.Day, Offset - 1, SelectedDate), FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1) = YearMonthBox2.SelectedIndex + 1 Then
                                        ItemArray.Add(Convert.ToString(FormatDateTime(DateAdd(DateInterval.Day, Offset - 1, SelectedDate), DateFormat.GeneralDate)))
                                        Block = Block + 1
                                        C = -1
                                    End If
                                Else
                                    C = -1
                                End If
                            Else
                                C = C - 1
                            End If
                        End If
                    End If
                End If
            Loop
            If Offset > 4999 Then
                MsgBox(AppSettings.FormatText("", "Too many items. Stopping.", "", "", ""), MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            MsgBox("Yearly: " & Err.Description)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Creates one schedule entry per date in ItemArray using a single ScheduleForm2 that is
    ''' reloaded for every date. It returns True after the loop, even if the user stops early, and
    ''' returns False when the list is empty or an exception is caught.
    ''' </summary>
    Private Function CreateEvents() As Boolean
        Try
            If ItemArray.Count > 0 Then
                ' ChainId starts at the series id. In ParentMany mode it then follows each created
                ' entry, so every entry's code points to the one before it.
                Dim ChainId As Integer = CreatedItem
                Dim Parent As New ScheduleForm2()
                Dim i As Integer
                For i = 0 To ItemArray.Count - 1
                    AppSettings.PageSize = 0
                    ' LoadEntry and SetRowLocked run again for every date so that each save starts
                    ' from the same loaded state rather than from the previous entry's values.
                    Parent.LoadEntry(0, -1, "", "")
                    Parent.SetRowLocked(CreatedItem, True)
                    If JoinSeriesCheck.Checked = True Then
                        Parent.ValueBox.Text = CStr(CreatedItem)
                    Else
                        Parent.ValueBox.Text = ""
                    End If
                    If ParentOneCheck.Checked = True Then
                        Parent.CodeTextBox.Text = CStr(CreatedItem)
                    ElseIf ParentManyCheck.Checked = True Then
                        Parent.CodeTextBox.Text = CStr(ChainId)
                        ' After the current entry gets the previous link, ChainId takes the
                        ' IdTextBox value read here, and the next iteration writes that value as
                        ' its code.
                        ChainId = CInt(Parent.IdTextBox.Text)
                    Else
                        Parent.CodeTextBox.Text = ""
                    End If
                    ' The loaded entry's duration in whole minutes, from its start and end pickers
                    ' combined. For 09:00 to 10:30 this is 90.
                    Dim DifferenceInMinutes As Double = DateDiff(DateInterval.Minute, Convert.ToDateTime(FormatDateTime(Parent.StartDatePicker.Value, DateFormat.ShortDate) & " " & FormatDateTime(Parent.StartTimePicker.Value, DateFormat.LongTime)), Convert.ToDateTime(FormatDateTime(Parent.EndDatePicker.Value, DateFormat.ShortDate) & " " & FormatDateTime(Parent.EndTimePicker.Value, DateFormat.LongTime)))
                    Parent.StartDatePicker.Value = CDate(FormatDateTime(CDate(ItemArray(i)), DateFormat.GeneralDate))
                    Parent.StartTimePicker.Value = CDate(FormatDateTime(CDate(ItemArray(i)), DateFormat.GeneralDate))
                    ' The new end is the new start plus the same duration, so an item at 23:00
                    ' with 90 minutes ends at 00:30 on the next date.
                    Dim NewDate As Date = DateAdd(DateInterval.Minute, DifferenceInMinutes, CDate(FormatDateTime(Parent.StartDatePicker.Value, DateFormat.ShortDate) & " " & FormatDateTime(Parent.StartTimePicker.Value, DateFormat.LongTime)))
                    Parent.EndDatePicker.Value = CDate(FormatDateTime(NewDate, DateFormat.ShortDate))
                    Parent.EndTimePicker.Value = CDate(FormatDateTime(NewDate, DateFormat.ShortDate) & " " & FormatDateTime(NewDate, DateFormat.LongTime))
                    Parent.AllowDelete = True
                    ' IsDirty is cleared before the save, and finding it True afterwards is what
                    ' counts as a saved entry.
                    Parent.IsDirty = False
                    Parent.SaveSchedule(False, False, False, False, False, False)
                    If Parent.IsDirty = True Then
                        CreatedCount = CreatedCount + 1
                    Else
                        Dim MNG As DialogResult = MessageBox.Show("Cannot save another appointment. Continue?", "... Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If MNG = Windows.Forms.DialogResult.No Then
                            ' Answering No stops creating the remaining dates, but the method
                            ' still closes the helper form and returns True.
                            Exit For
                        End If
                    End If
                Next
                ' The helper form is closed and disposed once, after the loop, because it is
                ' shared by every iteration.
                Parent.Close()
                Parent.Dispose()
                GC.Collect()
                CreateEvents = True
            End If
        Catch ex As Exception
            MsgBox("Create: " & Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Changing the end date selects the end-by-date option. The assignment in Load can fire this
    ''' when the value actually changes.
    ''' </summary>
    Private Sub EndDatePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndDatePicker.ValueChanged
        EndByDateOption.Checked = True
    End Sub
    ''' <summary>
    ''' Lets through only the digits 0–9 and backspace (character code 8); every other key press is
    ''' marked handled and dropped.
    ''' </summary>
    Private Sub OccurrencesBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OccurrencesBox.KeyPress
        Dim ValidChars As String = "0123456789"
        If (InStr(1, ValidChars, e.KeyChar) <= 0 And Convert.ToInt32(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub
    Private Sub OccurrencesBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OccurrencesBox.TextChanged
        ' Typing a count selects the end-by-count option, which the generators check first.
        EndByCountOption.Checked = True
    End Sub
    ''' <summary>
    ''' Restores the series check boxes, sets the end date to today with no time part, and pre-ticks
    ''' the weekday of StartDate. StartDate must therefore be set before the form is shown.
    ''' </summary>
    Private Sub RecurrenceForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim F As New IniFile(AppSettings.AppDataDirectory & "")
            ' CBool accepts the numeric strings written on Save. Any value it cannot convert
            ' raises an exception that the empty Catch swallows, leaving that box and the ones
            ' after it at their designer state.
            Me.JoinSeriesCheck.Checked = CBool(F.ReadString("test9", "chkJoinSeries", "0"))
            Me.ParentOneCheck.Checked = CBool(F.ReadString("test9", "chkParentOne", ""))
            Me.ParentManyCheck.Checked = CBool(F.ReadString("test9", "chkParentMany", ""))
            F = Nothing
        Catch ex As Exception
        End Try
        EndDatePicker.Value = CDate(FormatDateTime(Now, DateFormat.ShortDate))
        ' With Sunday as the first day, Weekday returns 1 for Sunday through 7 for Saturday, so
        ' this chain maps each value to its check box.
        If Weekday(StartDate, FirstDayOfWeek.Sunday) = 1 Then
            Me.SundayCheck.Checked = True
        ElseIf Weekday(StartDate, FirstDayOfWeek.Sunday) = 2 Then
            Me.MondayCheck.Checked = True
        ElseIf Weekday(StartDate, FirstDayOfWeek.Sunday) = 3 Then
            Me.TuesdayCheck.Checked = True
        ElseIf Weekday(StartDate, FirstDayOfWeek.Sunday) = 4 Then
            Me.WednesdayCheck.Checked = True
        ElseIf Weekday(StartDate, FirstDayOfWeek.Sunday) = 5 Then
            Me.ThursdayCheck.Checked = True
        ElseIf Weekday(StartDate, FirstDayOfWeek.Sunday) = 6 Then
            Me.FridayCheck.Checked = True
        ElseIf Weekday(StartDate, FirstDayOfWeek.Sunday) = 7 Then
            Me.SaturdayCheck.Checked = True
        Else
            Me.MondayCheck.Checked = True
        End If
    End Sub
    Private Sub MonthPeriodCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthPeriodCombo.SelectedIndexChanged
        ' Picking an ordinal or weekday checks FixedMonthDayOption. monthly_events takes its
        ' relative branch whenever FixedDateOption is unchecked.
        FixedMonthDayOption.Checked = True
    End Sub
    Private Sub MonthDayCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthDayCombo.SelectedIndexChanged
        FixedMonthDayOption.Checked = True
    End Sub
    Private Sub MonthDayBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MonthDayBox.KeyPress
        Dim ValidChars As String = "0123456789"
        If (InStr(1, ValidChars, e.KeyChar) <= 0 And Convert.ToInt32(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub
    Private Sub MonthDayBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthDayBox.TextChanged
        ' Editing the day or the month interval selects FixedDateOption, the branch that reads
        ' these boxes.
        FixedDateOption.Checked = True
    End Sub
    Private Sub MonthsBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MonthsBox.KeyPress
        Dim ValidChars As String = "0123456789"
        If (InStr(1, ValidChars, e.KeyChar) <= 0 And Convert.ToInt32(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub
    Private Sub MonthsBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonthsBox.TextChanged
        FixedDateOption.Checked = True
    End Sub
    Private Sub DayCountBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DayCountBox.KeyPress
        Dim ValidChars As String = "0123456789"
        If (InStr(1, ValidChars, e.KeyChar) <= 0 And Convert.ToInt32(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub
    Private Sub DayCountBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayCountBox.TextChanged
        ' Typing a day interval selects DailyOption, so daily_events uses the every-N-days mode
        ' instead of the weekday-only mode.
        DailyOption.Checked = True
    End Sub
    Private Sub WeeksBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles WeeksBox.KeyPress
        Dim ValidChars As String = "0123456789"
        If (InStr(1, ValidChars, e.KeyChar) <= 0 And Convert.ToInt32(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub
    Private Sub YearDateBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles YearDateBox.KeyPress
        Dim ValidChars As String = ""
        If (InStr(1, ValidChars, e.KeyChar) <= 0 And Convert.ToInt32(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub
    Private Sub YearDateBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearDateBox.TextChanged
        ' Editing the day or month of a fixed yearly date selects YearlyFixedOption, the branch
        ' that reads them.
        YearlyFixedOption.Checked = True
    End Sub
    Private Sub YearMonthBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearMonthBox.SelectedIndexChanged
        YearlyFixedOption.Checked = True
    End Sub
    Private Sub YearPeriodBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearPeriodBox.SelectedIndexChanged
        ' Changing any of the relative yearly combos selects YearlyRelativeOption.
        YearlyRelativeOption.Checked = True
    End Sub
    Private Sub YearDayBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearDayBox.SelectedIndexChanged
        YearlyRelativeOption.Checked = True
    End Sub
    Private Sub YearMonthBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YearMonthBox2.SelectedIndexChanged
        YearlyRelativeOption.Checked = True
    End Sub
    ''' <summary>
    ''' Fills the combos and captions. The order of items matters: both period lists have five
    ''' entries whose index the generators read as the ordinal, with 4 meaning last. The month lists
    ''' run January to December, so index+1 is the month number. The weekday lists start on Monday,
    ''' so index+1 matches Weekday with Monday as the first day.
    ''' </summary>
    Private Sub ApplyTexts()
        Me.MonthPeriodCombo.Items.Clear()
        Me.MonthPeriodCombo.Items.AddRange(New Object() {AppSettings.FormatText("", "", "", "", ""), AppSettings.FormatText("", "", "", "", ""), AppSettings.FormatText("", "", "", "", ""), AppSettings.FormatText("", "", "", "", ""), AppSettings.FormatText("", "", "", "", "")})
        Me.YearMonthBox2.Items.Clear()
        Me.YearMonthBox.Items.Clear()
        For I As Short = 1 To 12
            Me.YearMonthBox2.Items.Add(MonthName(I, False))
            Me.YearMonthBox.Items.Add(MonthName(I, False))
        Next
        Me.YearDayBox.Items.Clear()
        Me.MonthDayCombo.Items.Clear()
        For I As Short = 1 To 7
            Me.YearDayBox.Items.Add(WeekdayName(I, False, FirstDayOfWeek.Monday))
            Me.MonthDayCombo.Items.Add(WeekdayName(I, False, FirstDayOfWeek.Monday))
        Next
        Me.YearPeriodBox.Items.Clear()
        Me.YearPeriodBox.Items.AddRange(New Object() {AppSettings.FormatText("", "", "", "", ""), AppSettings.FormatText("", "", "", "", ""), AppSettings.FormatText("", "", "", "", ""), AppSettings.FormatText("", "", "", "", ""), AppSettings.FormatText("", "", "", "", "")})
        Me.CloseButton.Text = AppSettings.FormatText("", "", "", "", "")
        Me.SaveButton.Text = AppSettings.FormatText("", "", "", "", "")
        Me.Text = AppSettings.FormatText("", "", "", "", "")
        Me.MonthPeriodCombo.Text = AppSettings.FormatText("", "", "", "", "")
        Me.EndByDateOption.Text = AppSettings.FormatText("", "", "", "", "")
        Me.EndByCountOption.Text = AppSettings.FormatText("", "", "", "", "")
        Me.NoEndOption.Text = AppSettings.FormatText("", "", "", "", "")
        Me.EndGroup.Text = AppSettings.FormatText("", "", "", "", "")
        Me.MonthOfLabel.Text = AppSettings.FormatText("", "", "", "", "")
        Me.MonthlyDayLabel.Text = AppSettings.FormatText("", "", "", "", "")
        Me.MonthsLabel.Text = AppSettings.FormatText("", "", "", "", "")
        Me.FixedDateOption.Text = AppSettings.FormatText("", "", "", "", "")
        Me.YearlyPage.Text = AppSettings.FormatText("", "", "", "", "")
        Me.OccurrencesLabel.Text = AppSettings.FormatText("", "", "", "", "")
        Me.FixedMonthDayOption.Text = AppSettings.FormatText("", "", "", "", "")
        Me.YearlyFixedOption.Text = AppSettings.FormatText("", "", "", "", "")
        Me.MonthlyPage.Text = AppSettings.FormatText("", "", "", "", "")
        Me.YearlyLabel.Text = AppSettings.FormatText("", "", "", "", "")
        Me.YearPeriodBox.Text = AppSettings.FormatText("", "", "", "", "")
        Me.YearlyRelativeOption.Text = AppSettings.FormatText("", "", "", "", "")
        Me.DailyPage.Text = AppSettings.FormatText("", "", "", "", "")
        Me.DailyAltOption.Text = AppSettings.FormatText("", "", "", "", "")
        Me.DailyLabel.Text = AppSettings.FormatText("", "", "", "", "")
        Me.DailyOption.Text = AppSettings.FormatText("", "", "", "", "")
        Me.HoursOption.Text = AppSettings.FormatText("", "", "", "", "")
        Me.WeeklyPage.Text = AppSettings.FormatText("", "", "", "", "")
        Me.WeeksLabel.Text = AppSettings.FormatText("", "", "", "", "")
        Me.EveryWeeksLabel.Text = AppSettings.FormatText("", "", "", "", "")
        Me.HoursLabel.Text = AppSettings.FormatText("", "", "", "", "")
        Me.HoursPage.Text = AppSettings.FormatText("", "", "", "", "")
        ' The initial combo texts are only shown text. The generators read SelectedIndex, which
        ' these assignments do not set.
        Me.MonthDayCombo.Text = WeekdayName(1, False, FirstDayOfWeek.Monday)
        Me.MondayCheck.Text = WeekdayName(1, False, FirstDayOfWeek.Monday)
        Me.TuesdayCheck.Text = WeekdayName(2, False, FirstDayOfWeek.Monday)
        Me.WednesdayCheck.Text = WeekdayName(3, False, FirstDayOfWeek.Monday)
        Me.ThursdayCheck.Text = WeekdayName(4, False, FirstDayOfWeek.Monday)
        Me.FridayCheck.Text = WeekdayName(5, False, FirstDayOfWeek.Monday)
        Me.SaturdayCheck.Text = WeekdayName(6, False, FirstDayOfWeek.Monday)
        Me.SundayCheck.Text = WeekdayName(7, False, FirstDayOfWeek.Monday)
        Me.YearMonthBox.Text = MonthName(1, False)
        Me.YearMonthBox2.Text = MonthName(1, False)
        Me.YearDayBox.Text = WeekdayName(1, False, FirstDayOfWeek.Monday)
        Me.SeriesOptionsGroup.Text = AppSettings.FormatText("", "", "", "", "")
        Me.JoinSeriesCheck.Text = AppSettings.FormatText("", "", "", "", "")
        Me.ParentOneCheck.Text = AppSettings.FormatText("", "", "", "", "")
        Me.ParentManyCheck.Text = AppSettings.FormatText("", "", "", "", "")
    End Sub
    Private Sub ParentOneCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParentOneCheck.CheckedChanged
        ' Keeps the two parent options exclusive while still allowing both to be unchecked.
        ' Setting the other box to False runs its handler, which does nothing for an unchecked
        ' box, so the two handlers cannot loop.
        If ParentOneCheck.Checked = True Then ParentManyCheck.Checked = False
    End Sub
    Private Sub ParentManyCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParentManyCheck.CheckedChanged
        If ParentManyCheck.Checked = True Then ParentOneCheck.Checked = False
    End Sub
End Class
