' The working-time rules of ScheduleEngine. Its loader (RefreshScheduleData) reads the schedule slots with
' hidden SQL, so the slots are placed where the loader puts them (day of week 1 = Monday, start and end in
' minutes from midnight) and the schedule id "" is passed: the engine takes them as already loaded.
<TestFixture>
Public Class ScheduleEngineTests

    Private Shared Function Engine(ByVal days As Integer(), ByVal starts As Short(), ByVal ends As Short(), ParamArray ByVal specialDays As String()) As ScheduleEngine
        Dim result As New ScheduleEngine
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim field = Function(name As String) CType(GetType(ScheduleEngine).GetField(name, flags).GetValue(result), ArrayList)
        For i As Integer = 0 To days.Length - 1
            field("_slotDays").Add(days(i))
            field("_slotStarts").Add(starts(i))
            field("_slotEnds").Add(ends(i))
        Next
        field("_specialDays").AddRange(specialDays)
        Return result
    End Function

    ' Monday to Friday 09:00-12:00 and 13:00-17:00 (a lunch break), nothing at the weekend.
    Private Shared Function OfficeWeek(ParamArray ByVal specialDays As String()) As ScheduleEngine
        Dim days As New List(Of Integer), starts As New List(Of Short), ends As New List(Of Short)
        For d As Integer = 1 To 5
            days.AddRange({d, d}) : starts.AddRange({540S, 780S}) : ends.AddRange({720S, 1020S})
        Next
        Return Engine(days.ToArray(), starts.ToArray(), ends.ToArray(), specialDays)
    End Function

    <Test>
    Public Sub AvailableMinutesCountOnlyWorkingTimeLeavingOutBreaksNightsWeekendsAndSpecialDays()
        Dim monday As New Date(2026, 12, 14)
        Dim week As ScheduleEngine = OfficeWeek()
        Using guard As New ModalGuard
            Assert.AreEqual(360, week.GetAvailableMinutes(monday.AddHours(10), monday.AddHours(17), ""), "10:00-17:00 less the lunch hour")
            Assert.AreEqual(120, week.GetAvailableMinutes(monday.AddHours(11), monday.AddHours(14), ""), "across the break")
            Assert.AreEqual(0, week.GetAvailableMinutes(monday.AddHours(12), monday.AddHours(13), ""), "inside the break")
            Assert.AreEqual(420, week.GetAvailableMinutes(monday.AddHours(10), monday.AddDays(1).AddHours(10), ""), "over night")
            Assert.AreEqual(360, week.GetAvailableMinutes(monday.AddHours(10), monday.AddDays(1), ""), "to midnight")
            Assert.AreEqual(120, week.GetAvailableMinutes(monday.AddDays(4).AddHours(16), monday.AddDays(7).AddHours(10), ""), "Friday to Monday over the weekend")
            Dim holiday As ScheduleEngine = OfficeWeek(FormatDateTime(monday.AddDays(1), DateFormat.ShortDate))
            Assert.AreEqual(420 + 420, holiday.GetAvailableMinutes(monday.AddHours(9), monday.AddDays(3).AddHours(9), ""), "Tuesday is a special day")
            Assert.AreEqual("", guard.Report)
        End Using
    End Sub

    ' An end inside a day is put together with a hidden date/time separator (it can't be parsed), so the
    ' end date is checked where the minutes fill whole working days: it ends at midnight after them.
    <Test>
    Public Sub EndDateCountsWholeWorkingDaysOverTheWeekendAndSpecialDays()
        Dim friday As New Date(2026, 12, 18)
        Dim days As Integer() = {1, 2, 3, 4, 5}
        Dim starts As Short() = {0, 0, 0, 0, 0}
        Dim ends As Short() = {1440, 1440, 1440, 1440, 1440}
        Dim endDate As Date
        Using guard As New ModalGuard
            Engine(days, starts, ends).CalculateEndDate(friday, endDate, 2 * 1440, "")
            Assert.AreEqual(friday.AddDays(4), endDate, "Friday and Monday: ends Tuesday 00:00")
            Engine(days, starts, ends, FormatDateTime(friday.AddDays(3), DateFormat.ShortDate)).CalculateEndDate(friday, endDate, 2 * 1440, "")
            Assert.AreEqual(friday.AddDays(5), endDate, "Monday is a special day: ends Wednesday 00:00")
            Assert.AreEqual("", guard.Report)
        End Using
    End Sub

End Class
