' Print/export, backup/restore, booking import and bulk e-mail (J15, J16, J17, J20) and the appointment
' editor's save path and hours (J6, J7, J24). Their SQL, file names, template markers and column names are
' hidden strings, so each of these jobs stops at a message box before it produces anything (printing also
' needs an installed printer); these tests cover the plain code the jobs rest on.

' The booking import (ProgressForm.SaveScheduleChanges) moves each booking's alarm with AddInterval: the
' padding index picks the interval (5..105 minutes, 2..12 hours, 1..21 days) and the mode adds or subtracts it.
<TestFixture>
Public Class BookingImportTests

    ' Monday 5 January 2026, 09:30
    Private ReadOnly _start As New Date(2026, 1, 5, 9, 30, 0)

    Private Function AddInterval(ByVal form As ProgressForm, ByVal index As Integer, ByVal mode As String) As Date
        Dim method = GetType(ProgressForm).GetMethod("AddInterval", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Using guard As New ModalGuard
            Dim result = CDate(method.Invoke(form, New Object() {index, mode, _start}))
            Assert.AreEqual("", guard.Report, "a message box opened for index " & index)
            Return result
        End Using
    End Function

    <Test, Timeout(60000)>
    Public Sub PaddingAfterABookingAddsTheChosenMinutesHoursOrDays()
        Using form As New ProgressForm
            Assert.AreEqual(_start.AddMinutes(15), AddInterval(form, 2, "extend after booking"))
            Assert.AreEqual(_start.AddHours(2), AddInterval(form, 9, "extend after booking"))
            Assert.AreEqual(_start.AddDays(1), AddInterval(form, 15, "extend after booking"))
            Assert.AreEqual(_start.AddMinutes(-15), AddInterval(form, 2, "reduce after booking"))
        End Using
    End Sub
End Class

' The schedule's export to web pages (J16, ScheduleExportForm.RunExport as MainForm.GenerateReport joins it to
' the schedule view) stops when its template files are missing, and leaves the view free again.
<TestFixture>
Public Class ScheduleExportTests
    Inherits ProgramTextFiles

    <Test, Timeout(60000)>
    Public Sub ExportWithoutItsTemplatesLeavesTheScheduleFree()
        Using guard As New ModalGuard, main As New MainForm, view As New ScheduleForm4, export As New ScheduleExportForm
            Reporting.MainForm.AppContext = main
            Try
                export.AttachScheduleHost(True, view)
                guard.Shown.Clear()
                export.RunExport(False, False)
                StringAssert.Contains("ScheduleExportForm.RunExport", guard.Report)
                Assert.IsFalse(view.IsBusy)
            Finally
                Reporting.MainForm.AppContext = Nothing
            End Try
        End Using
    End Sub
End Class

' A print template's repeated blocks (DateFormatter.RenderTemplate) are cut out between their markers and
' replaced by a placeholder, so that the loop over them ends.
<TestFixture>
Public Class PrintTemplateTests

    <Test>
    Public Sub BlocksAreTakenOutWholeBetweenTheirMarkers()
        Dim formatter As New DateFormatter
        For Each block In {({"ExtractAndRemoveSegment", "<LText>", "</LID>", "<LDDummy/>"}),
                           ({"ExtractAndRemoveSpan", "<MText>", "</MID>", "<MDummy/>"}),
                           ({"ExtractAndRemoveBlock", "<LName>", "</LastName>", "<LDDummy/>"})}
            Dim template As Object() = {"head " & block(1) & "row [Name]" & block(2) & " foot"}
            Dim content = GetType(DateFormatter).GetMethod(block(0), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(formatter, template)
            Assert.AreEqual("row [Name]", content, block(0))
            Assert.AreEqual("head " & block(3) & " foot", template(0), block(0))
        Next
    End Sub
End Class

' The appointment editor ScheduleForm2: its save path and its hours tab (J6, J7, J24).
<TestFixture>
Public Class AppointmentEditorTests
    Inherits ProgramTextFiles

    Private Shared Function CreateEditor() As ScheduleForm2
        Using guard As New ModalGuard
            Dim form As New ScheduleForm2
            Assert.AreEqual("", guard.Report, "a message box opened when the editor was created")
            Return form
        End Using
    End Function

    ' FillRecord (run by LoadEntry for a new appointment and by SaveSchedule) first works out the alarm time
    ' from the alarm period and "from" choice, then copies the fields into the row under their (hidden) names.
    <Test, Timeout(60000)>
    Public Sub AlarmBeforeTheStartIsWorkedOutWithoutAMessageBox()
        Using form As ScheduleForm2 = CreateEditor()
            form.StartDatePicker.Value = New Date(2026, 1, 5)
            form.AlarmPeriodComboBox.SelectedIndex = 2 ' 15 minutes
            form.AlarmFromComboBox.SelectedIndex = 0   ' before the start
            Dim fillRecord = GetType(ScheduleForm2).GetMethod("FillRecord", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Using guard As New ModalGuard
                Try
                    fillRecord.Invoke(form, New Object() {New DataTable().NewRow()})
                Catch ex As Reflection.TargetInvocationException
                    ' after the alarm the hidden separators and column names ("") stop the copy
                    Assert.IsInstanceOf(Of ArgumentException)(ex.InnerException, ex.InnerException.ToString())
                End Try
                Assert.AreEqual("", guard.Report, "a message box opened while the alarm time was worked out")
            End Using
        End Using
    End Sub

    ' Opening an appointment that no one is editing writes its edit lock: this session at this computer.
    <Test, Timeout(60000)>
    Public Sub OpeningAnAppointmentWritesItsEditLock()
        TestDatabase.Create()
        Try
            Using form As ScheduleForm2 = CreateEditor(), main As New MainForm
                Reporting.MainForm.AppContext = main
                form.IdTextBox.Text = "7"
                Using guard As New ModalGuard
                    form.Show()
                End Using
                Reporting.MainForm.AppContext = Nothing
                Assert.AreEqual("session_" & AppSettings.DisplayPage & "@" & Environment.MachineName, TestDatabase.Execute("SELECT `use` FROM am_appointment WHERE idam_appointment = 7"))
            End Using
        Finally
            TestDatabase.Drop()
        End Try
    End Sub

    ' The hours tab of an event (RefreshHours, run when the tab is chosen) lists the event's cost entries from
    ' Projects_Employees and shows their total in the price box.
    <Test, Timeout(60000)>
    Public Sub HoursTabListsTheEventsEntriesAndTheirTotal()
        TestDatabase.Create()
        Try
            Dim user As String = CStr(AppSettings.DisplayPage)
            TestDatabase.Execute("INSERT INTO Projects_Employees (Project_Employee_ID, Project_ID, Start_Date, Activity, Is_On_Leave, Rate, Person_Name, Calculation_Type) VALUES " &
                                 "(7, " & user & ", '2026-01-05', 'Setup', 0, 12.5, 'Ann', 'FIXED'), (7, " & user & ", '2026-01-06', 'Breakdown', 0, 7.5, 'Bob', 'FIXED'), " &
                                 "(8, " & user & ", '2026-01-05', 'Other event', 0, 100, 'Cy', 'FIXED')")
            Using form As ScheduleForm2 = CreateEditor()
                form.IdTextBox.Text = "7"
                form.CommentTextBox.Text = "0"
                Using guard As New ModalGuard
                    GetType(ScheduleForm2).GetMethod("RefreshHours", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, New Object() {True})
                    Assert.AreEqual("", guard.Report, "a message box opened")
                End Using
                Dim activities = form.ResultsGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow AndAlso CStr(r.Cells(1).Value) <> "").Select(Function(r) CStr(r.Cells(2).Value))
                CollectionAssert.AreEquivalent({"Setup", "Breakdown"}, activities.ToList())
                Assert.AreEqual((20.0).ToString("c"), form.CommentTextBox.Text)
            End Using
        Finally
            TestDatabase.Drop()
        End Try
    End Sub

    ' Saving checks the chosen reservations, a comma list of their numbers, for overlapping bookings
    ' (CollectConflicts); with two numbers its queries run, and reservations with no bookings give no conflict.
    <Test, Timeout(60000)>
    Public Sub ConflictCheckRunsForTwoReservations()
        TestDatabase.Create()
        Try
            TestDatabase.Execute("INSERT INTO reservations (ReservationNumber, Name) VALUES (1, 'Room A'), (2, 'Room B')")
            Using form As ScheduleForm2 = CreateEditor()
                form.CodeBox.Text = "0,0,0,0,0" ' the event's time zone code: none
                Using guard As New ModalGuard
                    Dim found = GetType(ScheduleForm2).GetMethod("CollectConflicts", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, New Object() {"", "", "1,2"})
                    Assert.AreEqual("", guard.Report, "a message box opened")
                    Assert.IsFalse(CBool(found))
                End Using
            End Using
        Finally
            TestDatabase.Drop()
        End Try
    End Sub
End Class
