' MainForm shows one of several views in MainSplitContainer.Panel1, chosen by a numeric mode
' stored in AppSettings.CommandTimeout. Each menu handler sets the mode and a decoded label in
' AppSettings.SelectedIds, then calls UpdateLayout, UpdateMenuState and RefreshView in that order.
' UpdateLayout clears view data when the mode has changed and swaps which child control sits in
' the panel. RefreshView then reloads data for the view now shown. Modes 0 and 6 share
' _calendarView, modes 1 and 2 share _eventListView, and mode 9 shows _scheduleView with both
' secondary panels collapsed.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents ContentSplitContainer As System.Windows.Forms.SplitContainer

    ''' <summary>
    ''' Runs UpdateMenuState and RefreshState first, then reloads only the view matching the current
    ''' mode; a mode other than 0, 1, 2, 3, 4, 6 or 9 reloads nothing here.
    ''' </summary>
    Public Sub RefreshView()
        UpdateMenuState()
        RefreshState()
        If AppSettings.CommandTimeout = 9 Then
            ' Vue d'accueil : rien à rafraîchir
        ElseIf AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            _calendarView.RefreshSchedule(False)
            ' The range runs from DatePicker.Value to that date plus _dayOffset days; with an
            ' offset of 6 and the picker on the 1st, the view covers the 1st through the 7th.
            _calendarView.SetupCalendarView(DatePicker.Value, DateAdd(DateInterval.Day, _dayOffset, DatePicker.Value), False, False, False)
        ElseIf AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then
            ' Modes 1 and 2 both refresh the same list view.
            _eventListView.g()
        ElseIf AppSettings.CommandTimeout = 3 Then
            _modeSettings.ReloadData()
        ElseIf AppSettings.CommandTimeout = 4 Then
            _calendarView2.LoadEvents()
        End If
    End Sub


    ''' <summary>Changement de menu</summary>
    Private Sub OnMode0Click(ByVal sender As Object, ByVal e As EventArgs) Handles ModeIdleMenuItem.Click
        ' The mode must be set before UpdateLayout, which compares it with _lastMode and uses it
        ' to pick the control to show.
        AppSettings.CommandTimeout = 0
        ' The decoded text stored in SelectedIds travels with the mode just chosen.
        AppSettings.SelectedIds = StringDecoder.DecodeString("View Day", 62633)
        UpdateLayout(False)
        UpdateMenuState()
        RefreshView()
    End Sub
    ''' <summary>
    ''' Same sequence as OnMode0Click with mode 1; the handlers below differ only in mode number and
    ''' decoded text.
    ''' </summary>
    Private Sub OnMode1Click(ByVal sender As Object, ByVal e As EventArgs) Handles CutMenuItem.Click
        AppSettings.CommandTimeout = 1
        AppSettings.SelectedIds = StringDecoder.DecodeString("View Month", 62633)
        UpdateLayout(False)
        UpdateMenuState()
        RefreshView()
    End Sub
    Private Sub OnMode2Click(ByVal sender As Object, ByVal e As EventArgs) Handles ModePauseMenuItem.Click
        AppSettings.CommandTimeout = 2
        AppSettings.SelectedIds = StringDecoder.DecodeString("View Year", 62633)
        UpdateLayout(False)
        UpdateMenuState()
        RefreshView()
    End Sub
    Private Sub OnMode3Click(ByVal sender As Object, ByVal e As EventArgs) Handles ModeStopMenuItem.Click
        AppSettings.CommandTimeout = 3
        AppSettings.SelectedIds = StringDecoder.DecodeString("View Statistics", 62633)
        UpdateLayout(False)
        UpdateMenuState()
        RefreshView()
    End Sub
    Private Sub OnMode4Click(ByVal sender As Object, ByVal e As EventArgs) Handles ModeScanMenuItem.Click
        AppSettings.CommandTimeout = 4
        AppSettings.SelectedIds = StringDecoder.DecodeString("View Ressources", 62633)
        UpdateLayout(False)
        UpdateMenuState()
        RefreshView()
    End Sub
    ''' <summary>
    ''' Mode 6 goes through the same branches as mode 0 in both UpdateLayout and RefreshView.
    ''' </summary>
    Private Sub OnMode6Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitMenuItem2.Click
        AppSettings.CommandTimeout = 6
        AppSettings.SelectedIds = StringDecoder.DecodeString("View Customized", 62633)
        UpdateLayout(False)
        UpdateMenuState()
        RefreshView()
    End Sub

    ''' <summary>Changement d'affichage demandé par l'utilisateur</summary>
    Private Sub UpdateLayout(Optional ByVal force As Boolean = False)
        Try
            _isStartupDone = True
            ' Existing data in the views is kept when the mode equals _lastMode and force is
            ' False.
            If _lastMode <> AppSettings.CommandTimeout Or force = True Then
                _calendarView.ResetSchedule()
                _eventListView.c()
                _calendarView2.ClearCalendar()
            End If
            ' Each branch adds the current mode's control to Panel1, removes the other four and
            ' sets visibility so only that view is shown.
            If AppSettings.CommandTimeout = 9 Then
                MainSplitContainer.Panel1.Controls.Remove(_calendarView)
                MainSplitContainer.Panel1.Controls.Remove(_eventListView)
                MainSplitContainer.Panel1.Controls.Remove(_modeSettings)
                MainSplitContainer.Panel1.Controls.Remove(_calendarView2)
                MainSplitContainer.Panel1.Controls.Add(_scheduleView)
                _calendarView.Hide()
                _eventListView.Hide()
                _modeSettings.Hide()
                _calendarView2.Hide()
                _scheduleView.Show()
                ' Only this branch changes the collapsed state, so leaving mode 9 does not reopen
                ' either panel here.
                MainSplitContainer.Panel2Collapsed = True
                ContentSplitContainer.Panel2Collapsed = True
            ElseIf AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
                MainSplitContainer.Panel1.Controls.Add(_calendarView)
                MainSplitContainer.Panel1.Controls.Remove(_eventListView)
                MainSplitContainer.Panel1.Controls.Remove(_modeSettings)
                MainSplitContainer.Panel1.Controls.Remove(_calendarView2)
                MainSplitContainer.Panel1.Controls.Remove(_scheduleView)
                _calendarView.Show()
                _eventListView.Hide()
                _modeSettings.Hide()
                _calendarView2.Hide()
                _scheduleView.Hide()
            ElseIf AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then
                MainSplitContainer.Panel1.Controls.Remove(_calendarView)
                MainSplitContainer.Panel1.Controls.Add(_eventListView)
                MainSplitContainer.Panel1.Controls.Remove(_modeSettings)
                MainSplitContainer.Panel1.Controls.Remove(_calendarView2)
                MainSplitContainer.Panel1.Controls.Remove(_scheduleView)
                _calendarView.Hide()
                _eventListView.Show()
                _modeSettings.Hide()
                _calendarView2.Hide()
                _scheduleView.Hide()
            ElseIf AppSettings.CommandTimeout = 3 Then
                MainSplitContainer.Panel1.Controls.Remove(_calendarView)
                MainSplitContainer.Panel1.Controls.Remove(_eventListView)
                MainSplitContainer.Panel1.Controls.Add(_modeSettings)
                MainSplitContainer.Panel1.Controls.Remove(_calendarView2)
                MainSplitContainer.Panel1.Controls.Remove(_scheduleView)
                _calendarView.Hide()
                _eventListView.Hide()
                _modeSettings.Show()
                _calendarView2.Hide()
                _scheduleView.Hide()
            ElseIf AppSettings.CommandTimeout = 4 Then
                MainSplitContainer.Panel1.Controls.Remove(_calendarView)
                MainSplitContainer.Panel1.Controls.Remove(_eventListView)
                MainSplitContainer.Panel1.Controls.Remove(_modeSettings)
                MainSplitContainer.Panel1.Controls.Add(_calendarView2)
                MainSplitContainer.Panel1.Controls.Remove(_scheduleView)
                _calendarView.Hide()
                _eventListView.Hide()
                _modeSettings.Hide()
                _calendarView2.Show()
                _scheduleView.Hide()
            End If
            ' _isStartupDone is True only while the controls are being swapped; if an exception
            ' occurs it stays True, because the Catch does not reset it.
            _isStartupDone = False
        Catch ex As Exception
            ' The error is shown in a message box rather than rethrown, so the layout may be left
            ' partly swapped; Err.Description carries the exception's message.
            MsgBox(StringDecoder.DecodeString("Error in ChangeView, ", 62327) & Err.Description)
        End Try
    End Sub
End Class
