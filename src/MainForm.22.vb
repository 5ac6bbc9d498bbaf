Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    '*************************************************************************************************
    'Members the views reach through Reporting.MainForm.AppContext.
    '*************************************************************************************************

    ''' <summary>Snap mode of the schedule: the snap option saved by the options dialog (0 off, 1 on).</summary>
    Public Function GetSnapMode() As Integer
        Return CInt(Val(AppSettings.SettingValue(StringDecoder.DecodeString("", 61822))))
    End Function

    ''' <summary>First row order number of the schedule rows.</summary>
    Public Property RowOrderBase As Integer

    ''' <summary>Shows or hides the list beside the schedule, as the toolbar button does.</summary>
    Public Sub ShowInventoryList(ByVal isVisible As Boolean)
        ExtraToolButton.Pushed = Not isVisible
        ToggleListView()
    End Sub

    '*************************************************************************************************
    'Helpers of the menus and the toolbar.
    '*************************************************************************************************

    ''' <summary>Undoes the last change of this session.</summary>
    Private Sub RunAuxTool()
        Dim editor As New ScheduleForm2
        editor.UndoLastChange()
        editor.Dispose()
        If Len(AppSettings.SelectedIds) > 0 Then Me.RefreshView()
    End Sub

    ''' <summary>Shows the given number of days from the picked date.</summary>
    Private Sub InitializeTimes(ByVal dayCount As Short)
        Me.CurrentTabIndex = dayCount
        Me.LoadData()
    End Sub

    ''' <summary>Shows the reminders that are due.</summary>
    Private Sub ShowReminders(ByVal isAutomatic As Boolean, ByVal showEmpty As Boolean, ByVal isQuiet As Boolean)
        Dim reminders As New SnoozeReminderForm
        If reminders.RefreshReminders() Or showEmpty Then
            reminders.ShowDialog()
        End If
        reminders.Dispose()
    End Sub

    ''' <summary>True when the local database file is read-only (a job that changes it can't save).</summary>
    Private Function CheckReadOnly() As Boolean
        If IO.File.Exists(AppSettings.ConfigValues(1)) Then
            Return (IO.File.GetAttributes(AppSettings.ConfigValues(1)) And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly
        End If
        Return False
    End Function

    ''' <summary>The status bar names the user who is logged in.</summary>
    Private Sub UpdateStatusBar()
        StatusLabelTwo.Text = AppSettings.LoginNameValue
    End Sub

    '*************************************************************************************************
    'Timers.
    '*************************************************************************************************

    ''' <summary>The clock of the status bar.</summary>
    Private Sub OnPollTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles PollTimer.Tick
        ClockLabel.Text = Now.ToShortTimeString()
    End Sub

    ''' <summary>Runs the startup check once, a few ticks after the data source is loaded.</summary>
    Private Sub OnRefreshTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
        _startupTicks = _startupTicks - 1
        If _startupTicks > 0 Then Exit Sub
        RefreshTimer.Enabled = False
        RunStartupCheck()
    End Sub

    '*************************************************************************************************
    'Menu items whose windows nothing else opens.
    '*************************************************************************************************

    Private Sub OnSpecialDaysClick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemNineteen.Click
        Dim specialDays As New SpecialDaysForm
        specialDays.ShowDialog()
        specialDays.Dispose()
        If Len(AppSettings.SelectedIds) > 0 Then Me.RefreshView()
    End Sub

    Private Sub OnSkillsClick(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemSeven.Click
        Dim skills As New SkillRequirementForm
        skills.ShowDialog()
        skills.Dispose()
    End Sub

    Private Sub OnMailingsClick(ByVal sender As Object, ByVal e As EventArgs) Handles PasteMenuItem.Click
        ShowProgressDialog()
    End Sub

    Private Sub OnCheckUpdateClick(ByVal sender As Object, ByVal e As EventArgs) Handles SaveMenuItem2.Click
        RunUpdateCheck(False)
    End Sub

    Private Sub OnSettingsClick(ByVal sender As Object, ByVal e As EventArgs) Handles SettingsMenuItem.Click
        Dim settings As New SettingsDialog
        settings.ShowDialog()
        settings.Dispose()
    End Sub

End Class
