' Drives multi-day event creation and the mouse handling of bars on a schedule control.
' ShowScheduleEntry takes keys from a picker and optionally a start date, then reads two queries.
' It either saves a batch after a Yes answer or hands over to ApplyScheduleChange. The bar
' handlers share form fields with it: OnBarAdded fills _barDateStart, _endDate, _startTime,
' _endTime and _barCargo, which ShowScheduleEntry reuses when it does not prompt for a date.
' Double-click only starts RefreshTimer, whose tick opens the editor, and the left-click handler
' stops early while that timer runs; left click, right click and double-click each store the bar's
' key in AppSettings.PageSize.
Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

#Region " MULTIDAY VARIABLES"

#End Region

#Region "Controls"


#End Region

    ''' <summary>
    ''' Runs the multi-day flow: the picked keys become AppSettings.BatchSize, two queries are read,
    ''' and then either a batch export and save runs or ApplyScheduleChange is called with
    ''' askForDate passed through. Any exception is caught and shown in a message box, so a failed
    ''' query or a non-numeric key string ends the flow without rethrowing.
    ''' </summary>
    Public Sub ShowScheduleEntry(ByVal askForDate As Boolean)
        Try
            'askForDate = flag to specify whether prompting for a start date

            Dim MySelectDate As New ResourcePickerForm
            With MySelectDate
                .Text = "Create Multi-Day Event"
                .StatusLabel.Text = AppSettings.FormatText("Click on a date to proceed with its Multi-Day creation.", "Cliquez sur une date pour continuer la création de multi-jours d'événement.", "", "", "")
                .AllowSelection = True
                .ShowByCategory = True
                .ShowDialog()
                ' SelectedKeys is read before Dispose so the selection is kept after the dialog is
                ' disposed; an empty string means nothing was picked and the whole flow is
                ' skipped.
                Dim dteTemp As String = .SelectedKeys
                .Dispose()
                If Len(dteTemp) > 0 Then
                    If askForDate Then
                        Dim Cycle_Freq As New DateRangeDialog
                        With Cycle_Freq
                            .StartDate = Reporting.MainForm.AppContext.DatePicker.Value
                            .ShowDialog()
                            If .DialogResult = DialogResult.OK Then
                                ' The picked value is cut to its short date string before
                                ' conversion, so any time part is dropped and only the day number
                                ' is kept.
                                _barDateStart = AppSettings.ToDayNumber(CDate(.DateStartPicker.Value.ToShortDateString()))
                            Else
                                ' Cancelling the date dialog leaves the method before any query
                                ' runs.
                                Exit Sub
                            End If
                            .Dispose()
                        End With
                        ' With a prompted date the bar spans exactly one day, from minute 0 of day
                        ' N to minute 0 of day N+1. When askForDate is False these fields keep
                        ' whatever OnBarAdded last stored.
                        _startTime = 0
                        _endDate = _barDateStart + 1
                        _endTime = 0
                        _barCargo = ""
                    End If
                    ' The decoded separator is stripped so CInt can parse the rest as the batch
                    ' size; text that is still not numeric throws and ends in the Catch.
                    dteTemp = dteTemp.Replace(StringDecoder.DecodeString("", 60849), "")
                    AppSettings.IsVerbose = False
                    AppSettings.BatchSize = CInt(dteTemp)

                    ' The selected keys are appended to a decoded query prefix, and the first row
                    ' of its result supplies the start-date value used to build the second query.
                    Dim strSQLmultiday As String = StringDecoder.DecodeString("", 62819) & dteTemp
                    Dim dsMD As DataSet = Nothing
                    Dim dsResult As DataSet = JallaTo.modSQL.SQL_Read_DataSet(strSQLmultiday, dsMD, False, False, False, False)
                    ' Row 0 is read without a row-count check, so an empty result raises an
                    ' exception that the Catch reports.
                    Dim strStartDate As String = CStr(dsResult.Tables(0).Rows(0).Item(StringDecoder.DecodeString("", 59195)))

                    Dim strSQLcount As String = StringDecoder.DecodeString("", 58346) & dteTemp & StringDecoder.DecodeString("", 63451) & strStartDate & StringDecoder.DecodeString("", 63393)
                    dsMD = Nothing
                    dsResult = JallaTo.modSQL.SQL_Read_DataSet(strSQLcount, dsMD, False, False, False, False)

                    ' The user is asked only when the second query returns more than one row; the
                    ' prompt text shows that row count plus one.
                    If dsResult.Tables(0).Rows.Count > 1 Then
                        Dim aDLG As New PromptForm
                        With aDLG
                            .Message = StringDecoder.DecodeString("", 59720) & CStr(dsResult.Tables(0).Rows.Count + 1) & StringDecoder.DecodeString("", 60480)
                            .UserName = StringDecoder.DecodeString("", 60751)
                            ' The dialog opens only if ValidateLogFile returns True; otherwise
                            ' DialogResult keeps its initial None value and the Yes branch is not
                            ' taken.
                            If .ValidateLogFile() Then .ShowDialog()

                            If .DialogResult = DialogResult.Yes Then
                                ' Each returned row's ID is appended after the decoded separator,
                                ' building a list that is closed with ")" in the export call
                                ' below.
                                Dim strIDs As String = StringDecoder.DecodeString("", 61277)
                                For Each row As DataRow In dsResult.Tables(0).Select()
                                    strIDs = strIDs & StringDecoder.DecodeString("", 60849) & CStr(row(StringDecoder.DecodeString("", 58281)))
                                Next

                                ' The export runs before SaveScheduleChanges, and the caption is
                                ' set again between the two calls; the save receives the
                                ' _barDateStart and _barCargo prepared earlier.
                                Dim frmProgress As New ProgressForm
                                frmProgress.Caption = AppSettings.PersonalFolder & StringDecoder.DecodeString("", 61195)
                                frmProgress.IsRunning = False
                                frmProgress.ExportReport(True, True, 99999, 0, StringDecoder.DecodeString("", 62813) & strIDs & ")", "")
                                frmProgress.Caption = AppSettings.PersonalFolder & StringDecoder.DecodeString("", 61195)
                                frmProgress.SaveScheduleChanges(True, False, False, _barDateStart, _barCargo, True, False)
                                frmProgress.Dispose()

                                ' After the batch save the schedule is refreshed only when
                                ' SelectedIds is non-empty, and the method returns without calling
                                ' ApplyScheduleChange.
                                AppSettings.AddToList(-1)
                                If Len(AppSettings.SelectedIds) > 0 Then Me.RefreshSchedule(False)
                                Exit Sub
                            End If
                        End With
                        ' Reached when the prompt is declined or never shown, so the single-change
                        ' path still runs.
                        Me.ApplyScheduleChange(0, True, askForDate)
                    Else
                        Me.ApplyScheduleChange(0, True, askForDate)
                    End If
                    dsResult.Dispose()
                End If
            End With
        Catch ex As Exception
            MsgBox("Error Setting Multiday Type: " & Err.Description)
        End Try
    End Sub

#Region " BAR SELECT"

    ''' <summary>
    ''' Handles a bar drawn with the mouse: it records the bar's days and minutes in the shared
    ''' fields, converts them to real minutes when the grid is scaled, and opens BarAddedMenu near
    ''' the mouse. Nothing happens while _isDirty is set or when the bar did not come from the
    ''' mouse.
    ''' </summary>
    Private Sub OnBarAdded(ByVal sender As Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_BarAddedEvent) Handles ScheduleControl.BarAdded
        If _isDirty Then Exit Sub
        If e.bMouseBar Then

            If Len(AppSettings.Comment) > 5 Then

                ' When the sixth character of AppSettings.Comment is "p", the new bar is undone at
                ' once; the length check above keeps Substring(5, 1) in range.
                If AppSettings.Comment.Substring(5, 1) = "p" Then
                    ScheduleControl.Undo()
                    Exit Sub
                End If
            End If

            Dim diffMinutes2 As Integer
            ' The edit and delete items are enabled only when a positive batch size is set, for
            ' example by ShowScheduleEntry.
            If AppSettings.BatchSize > 0 Then
                EditMenuItem2.Enabled = True
                DeleteMenuItem.Enabled = True
            Else
                EditMenuItem2.Enabled = False
                DeleteMenuItem.Enabled = False
            End If

            _barDateStart = ScheduleControl.get_BarDateStart(e.nIndex, e.nBar)
            _endDate = ScheduleControl.get_BarDateEnd(e.nIndex, e.nBar)
            _startTime = ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar)
            _endTime = ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar)

            Dim barmdtimestart As Integer
            ' Example: with _scaleFactor 2 and _barOffset 360, a bar at grid minutes 0 to 600
            ' becomes 360 to 660. The start is then clamped to no earlier than _barOffset and the
            ' end to no later than _dayEndMinute.
            If _scaleFactor <> 1 And _disableScaling = False Then
                'set times according to grid on resize
                If _endTime = 0 Then
                    ' An end at minute 0 is read as minute 1440 of the previous day, so after
                    ' division the bar ends at the end of the scaled day instead of at the offset.
                    _endTime = 1440
                    _endDate = _endDate - 1 'pushes end of a bar at 2400 till the next day, so need to shift down 1
                End If
                barmdtimestart = CInt(_startTime / _scaleFactor)
                diffMinutes2 = CInt(_endTime / _scaleFactor)

                barmdtimestart = barmdtimestart + _barOffset
                diffMinutes2 = diffMinutes2 + _barOffset
                If barmdtimestart < _barOffset Then barmdtimestart = _barOffset
                If diffMinutes2 > _dayEndMinute Then diffMinutes2 = _dayEndMinute

                _startTime = barmdtimestart
                _endTime = diffMinutes2
            End If

            ' The cargo of the current list item is wrapped in the decoded separator on both sides
            ' before it is stored.
            _barCargo = StringDecoder.DecodeString("", 60849) & ScheduleControl.get_ItemCargo(ScheduleControl.ListIndex) & StringDecoder.DecodeString("", 60849)

            ' The menu caption shows start and end as dates built from the day numbers and minute
            ' values stored above, so it reflects the scaled times.
            BarInfoMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57759), StringDecoder.DecodeString("", 60700), "", "", "") & " (" & CDate(AppSettings.DateFromNumber(_barDateStart) & " " & AppSettings.MinutesToTime(_startTime)) & " - " & CDate(AppSettings.DateFromNumber(_endDate) & " " & AppSettings.MinutesToTime(_endTime)) & ")"

            ' The screen mouse position is made relative to the main form and shifted by fixed
            ' offsets of 6 and -29 pixels.
            BarAddedMenu.Show(Reporting.MainForm.AppContext, MousePosition.X - Reporting.MainForm.AppContext.Left + 6, MousePosition.Y - Reporting.MainForm.AppContext.Top - 29)

        End If
    End Sub

    ''' <summary>
    ''' Selects the bar, stores its key in AppSettings.PageSize and starts RefreshTimer instead of
    ''' opening the editor directly. Earlier state is cleared first when AppSettings.Caption is
    ''' longer than two characters.
    ''' </summary>
    Private Sub OnBarDoubleClick(ByVal sender As System.Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_BarDblClickEvent) Handles ScheduleControl.BarDblClick

        If Len(AppSettings.Caption) > 2 Then
            Me.ClearState()
        End If

        ScheduleControl.ListIndex = e.nIndex
        ScheduleControl.Bar = e.nBar
        AppSettings.PageSize = Convert.ToInt32(ScheduleControl.get_BarKeyID(e.nIndex, e.nBar))
        RefreshTimer.Enabled = True

    End Sub

    Private Sub OnClickTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        ' The timer is stopped first so each double-click opens the editor only once.
        RefreshTimer.Enabled = False
        Me.ShowEditor()
        AppSettings.IsEnabled = False
    End Sub

#Region " CONTROL BAR LEFT CLICK"
    ''' <summary>
    ''' Selects the bar, reads its record and works out its length. It then checks whether the bar's
    ''' ends lie off the coarse grid lines and sets SnapToGrid from that.
    ''' </summary>
    Private Sub OnBarLeftClick(ByVal sender As System.Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_BarLeftClickEvent) Handles ScheduleControl.BarLeftClick
        Me._isBarSelectionPending = True
        ScheduleControl.ListIndex = e.nIndex
        ScheduleControl.Bar = e.nBar

        Dim rst2 As System.Data.DataTable
        Dim rstID2 As DataSet
        Dim strSQL2 As String

        ' The bar's key ID is inserted into a decoded query, and the query is closed with a double
        ' quote.
        strSQL2 = StringDecoder.DecodeString("", 59335) & ScheduleControl.get_BarKeyID(ScheduleControl.ListIndex, ScheduleControl.Bar) & """"

        rstID2 = Nothing
        rst2 = JallaTo.modSQL.SQL_Read_DataSet(strSQL2, rstID2, False, False, False, False).Tables(0)

        If rst2.Rows.Count > 0 Then

            ' Both stored times are passed through AdjustForTimeZone using the row's own zone
            ' column before the span and _barRange are taken from them.
            rst2.Rows(0).Item(StringDecoder.DecodeString("", 58441)) = AppSettings.AdjustForTimeZone(CDate(rst2.Rows(0).Item(StringDecoder.DecodeString("", 58441))), CStr(rst2.Rows(0).Item(StringDecoder.DecodeString("", 63266))), True, True, False, True, False)
            rst2.Rows(0).Item(StringDecoder.DecodeString("", 61984)) = AppSettings.AdjustForTimeZone(CDate(rst2.Rows(0).Item(StringDecoder.DecodeString("", 61984))), CStr(rst2.Rows(0).Item(StringDecoder.DecodeString("", 63266))), True, True, False, True, False)

            ' _barRange holds start day, end day, start minute and end minute, in that order. When
            ' no row is found, these fields keep their earlier values.
            _barSpanMinutes = DateDiff(DateInterval.Minute, CDate(rst2.Rows(0).Item(StringDecoder.DecodeString("", 58441))), CDate(rst2.Rows(0).Item(StringDecoder.DecodeString("", 61984))))
            _barRange(0) = AppSettings.ToDayNumber(CDate(rst2.Rows(0).Item(StringDecoder.DecodeString("", 58441))))
            _barRange(1) = AppSettings.ToDayNumber(CDate(rst2.Rows(0).Item(StringDecoder.DecodeString("", 61984))))
            _barRange(2) = AppSettings.MinutesFromMidnight(CDate(rst2.Rows(0).Item(StringDecoder.DecodeString("", 58441))))
            _barRange(3) = AppSettings.MinutesFromMidnight(CDate(rst2.Rows(0).Item(StringDecoder.DecodeString("", 61984))))
        End If

        rst2 = Nothing
        Dim temparr(3) As Integer

        temparr(0) = ScheduleControl.get_BarDateStart(ScheduleControl.ListIndex, ScheduleControl.Bar)
        temparr(1) = ScheduleControl.get_BarDateEnd(ScheduleControl.ListIndex, ScheduleControl.Bar)

        temparr(2) = ScheduleControl.get_BarTimeStart(ScheduleControl.ListIndex, ScheduleControl.Bar)
        temparr(3) = ScheduleControl.get_BarTimeEnd(ScheduleControl.ListIndex, ScheduleControl.Bar)

        ' A time of 1440 becomes minute 0 of the next day, for example day 10 at 1440 becomes day
        ' 11 at 0, so the length formula below sees consistent values.
        If temparr(2) = 1440 Then
            temparr(0) = temparr(0) + 1
            temparr(2) = 0
        End If
        If temparr(3) = 1440 Then
            temparr(1) = temparr(1) + 1
            temparr(3) = 0
        End If

        _barLengthMinutes = CInt(DateDiff(DateInterval.Minute, CDate(AppSettings.DateFromNumber(ScheduleControl.get_BarDateStart(ScheduleControl.ListIndex, ScheduleControl.Bar)) & " " & AppSettings.MinutesToTime(ScheduleControl.get_BarTimeStart(ScheduleControl.ListIndex, ScheduleControl.Bar))), CDate(AppSettings.DateFromNumber(ScheduleControl.get_BarDateEnd(ScheduleControl.ListIndex, ScheduleControl.Bar)) & " " & AppSettings.MinutesToTime(ScheduleControl.get_BarTimeEnd(ScheduleControl.ListIndex, ScheduleControl.Bar)))))

        ' The length is whole days times 1440 plus the minute difference. Example: from day 10 at
        ' 1320 to day 11 at 120 gives 1440 + (120 - 1320) = 240 minutes.
        _barLengthMinutes = (1440 * (temparr(1) - temparr(0))) + (temparr(3) - temparr(2))

        ' A negative length is wrapped by adding 1440 once.
        If _barLengthMinutes < 0 Then
            _barLengthMinutes = 1440 + _barLengthMinutes
        End If

        AppSettings.PageSize = Convert.ToInt32(ScheduleControl.get_BarKeyID(e.nIndex, e.nBar))

        ' With a positive key and _dragStartX equal to 17, only the tooltip and a border colour of
        ' 255 are applied, and snapping is left unchanged.
        If AppSettings.PageSize > 0 And _dragStartX = 17 Then
            UpdateToolTip()
            ScheduleControl.set_BarBorderColor(e.nIndex, e.nBar, 255)
            Exit Sub
        End If

        ' While the double-click timer is running, this click is part of a double-click, so the
        ' snap logic is skipped.
        If RefreshTimer.Enabled Then
            Exit Sub

        End If

        RefreshTimer.Enabled = False
        Dim blnMove2 As Boolean = False

        ' The ratio picks which minutes count as grid lines: 4 means multiples of 360, 2 means 0,
        ' 720 and 1440, and 1 means only 0 and 1440. Example: with ratio 4, a bar from 360 to 700
        ' has an end off the lines, so blnMove2 becomes True.
        Dim MinuteInt As Int64 = Convert.ToInt64(ScheduleControl.TimeDistance / ScheduleControl.GridFrequency) 'if equals 15,
        ' then 240/15=16 rows.  16 rows that are fixed.  This wil return the number of rows.
        If MinuteInt = 4 Then
            If ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar) <> 0 And ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar) <> 360 And ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar) <> 720 And ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar) <> 1080 And ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar) <> 1440 Or ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar) <> 0 And ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar) <> 360 And ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar) <> 720 And ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar) <> 1080 And ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar) <> 1440 Then

                blnMove2 = True

            End If
        ElseIf MinuteInt = 2 Then
            If ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar) <> 0 And ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar) <> 720 And ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar) <> 1440 Or ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar) <> 0 And ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar) <> 720 And ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar) <> 1440 Then

                blnMove2 = True
            End If
        ElseIf MinuteInt = 1 Then
            If ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar) <> 0 And ScheduleControl.get_BarTimeStart(e.nIndex, e.nBar) <> 1440 Or ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar) <> 0 And ScheduleControl.get_BarTimeEnd(e.nIndex, e.nBar) <> 1440 Then

                blnMove2 = True
            End If
        End If
        ' For a bar off the lines with a positive snap mode, only mode 1 snaps. In every other
        ' case snapping is turned off only for mode 0.
        If blnMove2 And (Reporting.MainForm.AppContext.GetSnapMode() > 0) Then

            If Reporting.MainForm.AppContext.GetSnapMode() = 1 Then
                ScheduleControl.SnapToGrid = True
            Else
                ScheduleControl.SnapToGrid = False
            End If
        Else
            If Reporting.MainForm.AppContext.GetSnapMode() = 0 Then
                ScheduleControl.SnapToGrid = False
            Else
                ScheduleControl.SnapToGrid = True
            End If
            If Reporting.MainForm.AppContext.GetSnapMode() = 1 Then
                ScheduleControl.SnapToGrid = True
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Clears state the same way as double-click and empties AppSettings.Caption. It then selects
    ''' the bar, stores its key in PageSize and shows BarContextMenu at the mouse.
    ''' </summary>
    Private Sub OnBarRightClick(ByVal sender As System.Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_BarRightClickEvent) Handles ScheduleControl.BarRightClick
        If Len(AppSettings.Caption) > 2 Then
            Me.ClearState()
        End If

        AppSettings.Caption = "" 'ok this lets bar left click have access to this
        _isAutoScroll = True
        ScheduleControl.ListIndex = e.nIndex
        ScheduleControl.Bar = e.nBar
        AppSettings.PageSize = Convert.ToInt32(ScheduleControl.get_BarKeyID(e.nIndex, e.nBar))
        BarContextMenu.Show(Reporting.MainForm.AppContext, MousePosition.X - Reporting.MainForm.AppContext.Left + 6, MousePosition.Y - Reporting.MainForm.AppContext.Top - 29)

    End Sub
#End Region

End Class
