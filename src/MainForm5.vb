' RefreshReport rebuilds a report for a date range, but only while the details panel of the shared
' main-form context is open; otherwise it collapses that panel and stops. When the panel is open,
' it shows a wait cursor and a progress bar, empties the two daily lists, and builds a status
' caption from _startDate and the date _dayOffset days later. It then prefixes a title chosen by
' _viewMode and calls the builder for that mode. Any exception is shown in a message box, after
' which the progress bar is hidden and the cursor restored.
Partial Public Class MainForm5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True as each refresh gets past the panel check.
    ''' </summary>
    Dim _isLoading As Boolean
    ''' <summary>
    ''' Days past _startDate that the report covers, counted inclusively: an offset of 6 spans 7
    ''' days, matching the progress bar maximum of _dayOffset + 1.
    ''' </summary>
    Dim _dayOffset As Integer
    ''' <summary>
    ''' Cleared at the start of each refresh, so builders fill it afresh rather than appending to
    ''' older results.
    ''' </summary>
    Dim _dailyCounts As New ArrayList
    Dim _dailyLabels As New ArrayList
    Dim _startDate As Date
    ''' <summary>
    ''' Picks both the caption prefix and the builder; for a value outside 0 to 20, the caption is
    ''' the date range alone and no builder runs.
    ''' </summary>
    Dim _viewMode As Integer

    Friend WithEvents _progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents StatusLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' Passing True opens the panel and refreshes even when the details button is not pushed.
    ''' </summary>
    Public Sub RefreshReport(Optional ByVal IsEscapeReturn As Boolean = False)

        ' Or, not OrElse, so both operands are evaluated every time.
        If Reporting.MainForm.AppContext.DetailsButton.Pushed Or IsEscapeReturn Then
            Reporting.MainForm.AppContext.MainSplitContainer.Panel2Collapsed = False
        Else
            Reporting.MainForm.AppContext.MainSplitContainer.Panel2Collapsed = True
            ' Leaving here skips the cursor, progress bar and list setup, so the daily lists keep
            ' their previous contents while the panel is collapsed.
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        _isLoading = True

        Try

            _progressBar.Minimum = 0
            ' Example: a start of 1 March with _dayOffset 6 gives a maximum of 7, one step per day
            ' through 7 March.
            _progressBar.Maximum = (_dayOffset + 1)
            _progressBar.Value = 0
            _progressBar.Enabled = True
            _progressBar.Visible = True

            _dailyCounts.Clear()
            _dailyLabels.Clear()

            Dim cString As String

            ' The caption is a decoded lead, the start date, " to ", the end date, then a decoded
            ' tail; both dates use the current culture's short date format.
            cString = StringDecoder.DecodeString("", 60299) &
             FormatDateTime(_startDate, DateFormat.ShortDate) &
             " to " &
             FormatDateTime(DateAdd(DateInterval.Day, CDbl(_dayOffset), _startDate), DateFormat.ShortDate) &
             StringDecoder.DecodeString("", 59505)

            ' Each mode puts its own title in front of the date caption; mode 12 prepends one
            ' decoded string directly instead of going through FormatText.
            If _viewMode = 0 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 57459), StringDecoder.DecodeString("", 58260), "", "", "") & cString
            ElseIf _viewMode = 1 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 57784), StringDecoder.DecodeString("", 62890), "", "", "") & cString
            ElseIf _viewMode = 2 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 58073), StringDecoder.DecodeString("", 63698), "", "", "") & cString
            ElseIf _viewMode = 3 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 63000), StringDecoder.DecodeString("", 61919), "", "", "") & cString
            ElseIf _viewMode = 4 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 59899), StringDecoder.DecodeString("", 59281), "", "", "") & cString
            ElseIf _viewMode = 5 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 59485), StringDecoder.DecodeString("", 63567), "", "", "") & cString
            ElseIf _viewMode = 6 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 59748), StringDecoder.DecodeString("", 59827), "", "", "") & cString
            ElseIf _viewMode = 7 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 60261), StringDecoder.DecodeString("", 60420), "", "", "") & cString
            ElseIf _viewMode = 8 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 61922), StringDecoder.DecodeString("", 58635), "", "", "") & cString
            ElseIf _viewMode = 9 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 60110), StringDecoder.DecodeString("", 62737), "", "", "") & cString
            ElseIf _viewMode = 10 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 62154), StringDecoder.DecodeString("", 62523), "", "", "") & cString
            ElseIf _viewMode = 11 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 58901), StringDecoder.DecodeString("", 59252), "", "", "") & cString
            ElseIf _viewMode = 12 Then
                cString = StringDecoder.DecodeString("", 58403) & cString
            ElseIf _viewMode = 13 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 62920), StringDecoder.DecodeString("", 58188), "", "", "") & cString
            ElseIf _viewMode = 14 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 63697), StringDecoder.DecodeString("", 62812), "", "", "") & cString
            ElseIf _viewMode = 15 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 60368), StringDecoder.DecodeString("", 62620), "", "", "") & cString
            ElseIf _viewMode = 16 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 62673), StringDecoder.DecodeString("", 60188), "", "", "") & cString
            ElseIf _viewMode = 17 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 57379), StringDecoder.DecodeString("", 61208), "", "", "") & cString
            ElseIf _viewMode = 18 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 61330), StringDecoder.DecodeString("", 62805), "", "", "") & cString
            ElseIf _viewMode = 19 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 58415), StringDecoder.DecodeString("", 62021), "", "", "") & cString
            ElseIf _viewMode = 20 Then
                cString = AppSettings.FormatText(StringDecoder.DecodeString("", 58907), StringDecoder.DecodeString("", 60407), "", "", "") & cString
            End If

            ' Several modes share one builder. Mode 12 runs none, so only the caption changes.
            ' BuildUsageChart gets 1 for modes 6 to 9, 7 for modes 17 and 19, and 31 for modes 18
            ' and 20.
            If _viewMode = 10 Then
                BuildDailyTotals(False)
            ElseIf _viewMode = 11 Then
                BuildDailyTotals(True)
            ElseIf _viewMode = 12 Then
            ElseIf _viewMode = 0 Then
                BuildHolidayChart()
            ElseIf _viewMode = 16 Then
                BuildMonthlyTotals()
            ElseIf _viewMode = 1 Then
                CalculateWeeklyCounts()
            ElseIf _viewMode = 15 Then
                BuildWeeklyTotals()
            ElseIf _viewMode = 13 Or _viewMode = 2 Or _viewMode = 3 Or _viewMode = 4 Or _viewMode = 5 Then
                RecalculateSchedule()
            ElseIf _viewMode = 14 Then
                CalculateDailyCounts()
            ElseIf _viewMode = 6 Or _viewMode = 7 Or _viewMode = 8 Or _viewMode = 9 Then
                BuildUsageChart(1)
            ElseIf _viewMode = 17 Or _viewMode = 19 Then
                BuildUsageChart(7)
            ElseIf _viewMode = 18 Or _viewMode = 20 Then
                BuildUsageChart(31)
            End If

            ' Assigned only after the builder returns, so if a builder throws, the previous status
            ' text stays on screen.
            StatusLabel.Text = cString
        Catch ex As Exception
            ' Err.Description carries the message of the exception just caught, shown after a
            ' decoded prefix.
            MsgBox(StringDecoder.DecodeString("", 58078) & Err.Description)
        End Try

        ' Runs whether or not the Try failed, because the Catch handles the exception without
        ' rethrowing it.
        _progressBar.Enabled = False
        _progressBar.Visible = False

        Me.Cursor = Cursors.Default
    End Sub

End Class
