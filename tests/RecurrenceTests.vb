' The recurrence rules of RecurrenceForm: the dates each period option generates from the
' appointment's start (the list its Save button then turns into copies of the appointment).
<TestFixture>
Public Class RecurrenceTests
    Inherits ProgramTextFiles

    ' Monday 5 January 2026, 09:30
    Private ReadOnly _start As New Date(2026, 1, 5, 9, 30, 0)
    Private _form As RecurrenceForm

    <SetUp>
    Public Sub CreateForm()
        _form = New RecurrenceForm()
        _form.StartDate = _start
    End Sub

    <TearDown>
    Public Sub DisposeForm()
        _form.Dispose()
    End Sub

    ' Runs one period rule (hourly_events, daily_events...) and returns the dates it generated.
    Private Function Generate(ByVal rule As String) As List(Of Date)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        GetType(RecurrenceForm).GetField("ItemArray", flags).GetValue(_form).Clear()
        Using guard As New ModalGuard
            GetType(RecurrenceForm).GetMethod(rule, flags).Invoke(_form, Nothing)
            Assert.AreEqual("", guard.Report, "a message box opened")
        End Using
        Dim items = CType(GetType(RecurrenceForm).GetField("ItemArray", flags).GetValue(_form), ArrayList)
        Return items.Cast(Of String)().Select(Function(s) CDate(s)).ToList()
    End Function

    Private Sub EndAfter(ByVal count As Integer)
        _form.OccurrencesBox.Text = CStr(count)
        _form.EndByCountOption.Checked = True
    End Sub

    <Test, Timeout(60000)>
    Public Sub DailyEveryNDaysAndEveryWorkingDay()
        _form.DayCountBox.Text = "3"
        EndAfter(3)
        Assert.IsTrue(_form.DailyOption.Checked)
        CollectionAssert.AreEqual({_start.AddDays(3), _start.AddDays(6), _start.AddDays(9)}, Generate("daily_events"))

        ' every working day: Friday 9 January is followed by Monday 12 January
        _form.DailyAltOption.Checked = True
        EndAfter(5)
        CollectionAssert.AreEqual({_start.AddDays(1), _start.AddDays(2), _start.AddDays(3), _start.AddDays(4), _start.AddDays(7)}, Generate("daily_events"))
    End Sub

    <Test, Timeout(60000)>
    Public Sub DailySeriesEndingOnADateEndsByThatDate()
        _form.DayCountBox.Text = "2"
        _form.EndDatePicker.Value = New Date(2026, 1, 12)
        Assert.IsTrue(_form.EndByDateOption.Checked)
        CollectionAssert.AreEqual({_start.AddDays(2), _start.AddDays(4), _start.AddDays(6)}, Generate("daily_events"))
    End Sub

    <Test, Timeout(60000)>
    Public Sub HourlySeriesEndingOnADateCoversTheDaysUpToIt()
        ' every 6 hours until Thursday 8 January: the series must go on past the first day
        _form.HoursBox.Text = "6"
        _form.EndDatePicker.Value = New Date(2026, 1, 8)
        Dim dates = Generate("hourly_events")
        Assert.AreEqual(_start.AddHours(6), dates.First())
        Assert.That(dates.Last(), Iz.GreaterThanOrEqualTo(New Date(2026, 1, 7)), String.Join(", ", dates))
        Assert.That(dates.Last(), Iz.LessThan(New Date(2026, 1, 9)))
    End Sub

    <Test, Timeout(60000)>
    Public Sub WeeklyOnChosenDaysEverySecondWeek()
        _form.MondayCheck.Checked = True
        _form.ThursdayCheck.Checked = True
        _form.WeeksBox.Text = "2"
        EndAfter(4)
        ' the rest of the start week, then every second week
        CollectionAssert.AreEqual({New Date(2026, 1, 8, 9, 30, 0), New Date(2026, 1, 19, 9, 30, 0), New Date(2026, 1, 22, 9, 30, 0), New Date(2026, 2, 2, 9, 30, 0)}, Generate("weekly_events"))
    End Sub

    <Test, Timeout(60000)>
    Public Sub MonthlyOnAFixedDayOrOnTheFirstWeekdayOfTheMonth()
        _form.MonthsBox.Text = "2"
        _form.MonthDayBox.Text = "15"
        EndAfter(2)
        Assert.IsTrue(_form.FixedDateOption.Checked)
        CollectionAssert.AreEqual({New Date(2026, 3, 15, 9, 30, 0), New Date(2026, 5, 15, 9, 30, 0)}, Generate("monthly_events"))

        ' the first Monday of each month (5 January is the start itself)
        _form.WeeksBox.Text = "1"
        _form.MonthPeriodCombo.SelectedIndex = 0
        _form.MonthDayCombo.SelectedIndex = 0
        _form.FixedMonthDayOption.Checked = True
        Assert.IsFalse(_form.FixedDateOption.Checked)
        CollectionAssert.AreEqual({New Date(2026, 2, 2, 9, 30, 0), New Date(2026, 3, 2, 9, 30, 0)}, Generate("monthly_events"))
    End Sub

    <Test, Timeout(60000)>
    Public Sub YearlyOnAFixedDate()
        _form.YearDateBox.Text = "15"
        _form.YearMonthBox.SelectedIndex = 2
        EndAfter(2)
        Assert.IsTrue(_form.YearlyFixedOption.Checked)
        CollectionAssert.AreEqual({New Date(2026, 3, 15, 9, 30, 0), New Date(2027, 3, 15, 9, 30, 0)}, Generate("yearly_events"))
    End Sub
End Class

' The resource picker (ResourcePickerForm) loads a group's children when the group is expanded; while it
' loads them, the expansions it causes itself are skipped.
<TestFixture>
Public Class ResourcePickerTests

    <Test, Timeout(60000)>
    Public Sub AGroupWhoseChildQueryReadsNoTableLeavesTheNextGroupToLoad()
        Dim groups As DataTable = JallaTo.modSQL.Global_DataTable_Groups
        JallaTo.modSQL.Global_DataTable_Groups = New DataTable
        JallaTo.modSQL.Global_DataTable_Groups.Columns.Add("ParentID", GetType(Integer))
        JallaTo.modSQL.bForceError = True ' every read gives a data set with no tables
        Try
            Using picker As New ResourcePickerForm, guard As New ModalGuard
                Dim expand = GetType(ResourcePickerForm).GetMethod("GroupTree_BeforeExpand", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Dim first = picker.GroupTree.Nodes.Add("5", "first group")
                Dim second = picker.GroupTree.Nodes.Add("6", "second group")
                first.Nodes.Add("0", "+")
                second.Nodes.Add("0", "+")
                expand.Invoke(picker, New Object() {picker.GroupTree, New TreeViewCancelEventArgs(first, False, TreeViewAction.Expand)})
                expand.Invoke(picker, New Object() {picker.GroupTree, New TreeViewCancelEventArgs(second, False, TreeViewAction.Expand)})
                Assert.AreEqual(0, second.Nodes.Count, "the second group's placeholder was not replaced by a load")
                Assert.AreEqual("", guard.Report)
            End Using
        Finally
            JallaTo.modSQL.bForceError = False
            JallaTo.modSQL.Global_DataTable_Groups = groups
        End Try
    End Sub
End Class
