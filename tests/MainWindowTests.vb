' The main window (J1, J4): it starts as My.Application starts it (Reporting.MainForm.AppContext), and
' the View menu's mode items put the schedule, the event list and the month view in its pane. The database stays closed (its version and log-in queries are hidden texts), so message
' boxes on the way are answered and only the window's own work is checked.
<TestFixture>
Public Class MainWindowTests
    Inherits ProgramTextFiles

    ' The view that the window's left pane shows.
    Private Shared Function Shown(ByVal main As MainForm) As Form
        Dim views = main.MainSplitContainer.Panel1.Controls.OfType(Of Form)().Where(Function(f) f.Visible).ToList()
        Assert.AreEqual(1, views.Count, String.Join(", ", views.Select(Function(f) f.GetType().Name)))
        Return views(0)
    End Function

    <Test, Timeout(120000)>
    Public Sub StartsAndSwitchesViewModes()
        ' the start reloads the tabs' settings; the program's folder follows tab 0's path (AppSettings.SourceFolder)
        Dim tab As Integer = AppSettings.GetSelectedTab()
        Dim path As String = AppSettings.ConfigValues(1)
        Using guard As New ModalGuard
            Reporting.MainForm.AppContext = New MainForm
            Dim main As MainForm = Reporting.MainForm.AppContext
            Try
                main.Show()
                Application.DoEvents()
                main.ModeIdleMenuItem.PerformClick()
                Assert.IsInstanceOf(Of ScheduleForm4)(Shown(main), "mode 0")
                main.CutMenuItem.PerformClick()
                Assert.IsInstanceOf(Of EventListView)(Shown(main), "mode 1")
                main.ModeScanMenuItem.PerformClick()
                Assert.IsInstanceOf(Of CalendarForm)(Shown(main), "mode 4")
                Assert.AreEqual(4, AppSettings.CommandTimeout)
            Finally
                main.Dispose()
                Reporting.MainForm.AppContext = Nothing
                AppSettings.SelectTab(tab)
                AppSettings.ConfigValues(1) = path
            End Try
        End Using
    End Sub

    ' The statistics pane (MainForm5) on level 2 recalculates the schedule (RecalculateSchedule): it selects
    ' the groups whose bookings it merges from the groups that the log-in read. (The days' events then come
    ' through AppSettings.QueryEvents, whose hidden separator stops the pane with a message box.)
    <Test, Timeout(60000)>
    Public Sub StatisticsPaneSelectsTheGroupsToRecalculate()
        TestDatabase.Create()
        Using guard As New ModalGuard, main As New MainForm, pane As New MainForm5
            Reporting.MainForm.AppContext = main
            Try
                JallaTo.modSQL.Global_DataTable_Groups = JallaTo.modSQL.SQL_Read_DataSet("SELECT * FROM GroupProfiles").Tables(0)
                main.DetailsButton.Pushed = True   ' the pane is shown
                pane.CurrentLevel = 2
                Assert.AreEqual(1, guard.Shown.Count, guard.Report)
                StringAssert.DoesNotContain("operand", guard.Report)
            Finally
                Reporting.MainForm.AppContext = Nothing
                TestDatabase.Drop()
            End Try
        End Using
    End Sub
End Class
