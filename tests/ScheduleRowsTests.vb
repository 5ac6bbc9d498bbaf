' The resource schedule's rows (J5, ScheduleForm4.RefreshSchedule from the groups' table that
' AppSettings.ReloadCache reads) and the filter's hidden event types (J12, ScheduleFilterForm) on MariaDB.
<TestFixture>
Public Class ScheduleRowsTests
    Inherits ProgramTextFiles

    <Test, Timeout(120000)>
    Public Sub GroupsAreListedAsResourceRowsInTheirOrder()
        TestDatabase.Create()
        Dim view As ScheduleForm4 = Nothing
        Try
            TestDatabase.Execute("INSERT INTO GroupProfiles (ID, Name, session_id, resource_title, ix) VALUES (1, 'a', 7, 'Van 2', 2), (2, 'b', 8, 'Van 1', 1)")
            Using guard As New ModalGuard ' the log-in query that ends the reload is hidden
                AppSettings.ReloadCache(False)
            End Using
            Reporting.MainForm.AppContext = New MainForm
            view = New ScheduleForm4
            Using guard As New ModalGuard
                view.RefreshSchedule(True)
                Assert.AreEqual("", guard.Report, "a message box opened")
            End Using
            Dim rows = Enumerable.Range(1, view.ScheduleControl.ListCount).Select(Function(i) view.ScheduleControl.ItemText(i) & "|" & view.ScheduleControl.ItemCargo(i)).ToList()
            CollectionAssert.AreEqual({"Van 1|R8", "Van 2|R7"}, rows)
        Finally
            view?.Dispose()
            Reporting.MainForm.AppContext?.Dispose()
            Reporting.MainForm.AppContext = Nothing
            TestDatabase.Drop()
        End Try
    End Sub

    ' Hiding event types ("N/A" and "Holiday" with an id) reads the other types' events sorted by resource_id;
    ' there are none here (each one's condition ends in the hidden date markers, see FilterTests).
    <Test, Timeout(60000)>
    Public Sub HiddenEventTypesAreLookedUpWhenTheFilterIsApplied()
        TestDatabase.Create()
        JallaTo.modSQL.FilterEventList.AddRange({"N/A", "Holiday", "4"})
        Try
            Using form As New ScheduleFilterForm With {.DialogResult = DialogResult.OK}, guard As New ModalGuard
                GetType(ScheduleFilterForm).GetMethod("SaveLayoutOnClosing", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                    .Invoke(form, New Object() {form, New FormClosingEventArgs(CloseReason.UserClosing, False)})
                Assert.AreEqual("", guard.Report, "a message box opened")
            End Using
            Assert.AreEqual("", JallaTo.modSQL.Filter_Event_SQL)
        Finally
            JallaTo.modSQL.FilterEventList.Clear()
            TestDatabase.Drop()
        End Try
    End Sub
End Class
