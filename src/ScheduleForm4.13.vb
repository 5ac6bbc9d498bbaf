' Handles drag, resize and change events from the schedule control, checks the new bar position
' against the ruler layout, and saves accepted changes. BarPreDrop and BarSizing only set shared
' flags (_dragIndex, _dragRow, _canDrop, _invalidMove, _isUpdating, _barRange). Those flags are
' then read by CommitBarChange, which runs from BarVertMove and BarChanged. CommitBarChange turns
' the bar's control times into real minutes with ToRulerMinute and works out the final start and
' end. It writes them through a ScheduleForm2 instance that is never shown, or undoes the move
' when that form is gone. The snap-to-grid setting is set again after a save and again on
' unselect.
Option Strict Off
Option Explicit On
Partial Public Class ScheduleForm4
	Inherits System.Windows.Forms.Form
    Private Sub OnBarPreDrop(ByVal eventSender As System.Object, ByVal eventArgs As AxCTSCHEDULELib._DctScheduleEvents_BarPreDropEvent) Handles ScheduleControl.BarPreDrop
        Dim dtCheckData As DataTable
        Dim rsDept As System.Data.DataSet
        Dim lCheckDate As Integer
        Dim iDivs As Short
        Dim lDivTime As Integer
        Dim i As Integer

        ' While _isDirty is set, the handler returns before changing any drag state or
        ' AppSettings.IsEnabled.
        If _isDirty Then
            Exit Sub
        End If
        'Check to see if they are dragging a label
        If Mid(ScheduleControl.get_ItemCargo(eventArgs.nRow), 1, 1) = "" Then
            ScheduleControl.StopTimer()
            MsgBox(AppSettings.FormatText("Dragging labels is not permitted.", "dbodfdayselect.tt", "", "", ""), MsgBoxStyle.Information) 'labels can't be dragged
            ScheduleControl.CancelDrop()
            AppSettings.IsEnabled = False
            Exit Sub
        End If
        ' CommitBarChange later reads item cargo from these rows. _canDrop is reset so that a
        ' value left from an earlier drag cannot stop it from reading the start time.
        _dragIndex = eventArgs.nIndex
        _dragRow = eventArgs.nRow
        _canDrop = False

        If Reporting.MainForm.AppContext.GetSnapMode() = 2 Then
            'First check to see if there are dates to be selected
            lCheckDate = -1
            ' A non-numeric key skips the lookup and leaves lCheckDate at -1, so the whole
            ' validity check below is skipped.
            If IsNumeric(ScheduleControl.get_BarKeyID(ScheduleControl.ListIndex, ScheduleControl.Bar)) Then
                ' Only the first selection row is used. Its start is adjusted for time zone in
                ' place and then reduced to minutes past midnight.
                dtCheckData = JallaTo.modSQL.SQL_Read_DataSet("SELECT * FROM ResourceSelections WHERE ResourcesID=" & CLng(ScheduleControl.get_BarKeyID(ScheduleControl.ListIndex, ScheduleControl.Bar)) & "", rsDept, False, False, False, False).Tables(0)
                If dtCheckData.Rows.Count > 0 Then
                    dtCheckData.Rows(0).Item("vcDateStart") = AppSettings.AdjustForTimeZone(CDate(dtCheckData.Rows(0).Item("vcDateStart")), dtCheckData.Rows(0).Item("vcTimeStart"), True, True, False, True, False)
                    lCheckDate = AppSettings.MinutesFromMidnight(CDate(dtCheckData.Rows(0).Item("vcDateStart")))
                End If
                dtCheckData = Nothing
            End If
            If lCheckDate >= 0 Then
                'we need to check and see if this is a valid date to be moved to
                If ScheduleControl.TimeType = 1 Or ScheduleControl.TimeType = 0 Then
                    ' lDivTime is the minutes per ruler division. Example: offset 480, day end
                    ' 1080, 6 divisions gives 600/6 = 100. With zero divisions it stays the full
                    ' 600.
                    lDivTime = _dayEndMinute - _barOffset
                    iDivs = ScheduleControl.RulerDivisions
                    If iDivs > 0 Then
                        lDivTime = lDivTime / iDivs
                    End If
                    ' Time type 0 splits each division into hours. In the example, lDivTime
                    ' becomes 100/10 = 10 and iDivs becomes 6*10 = 60.
                    If ScheduleControl.TimeType = 0 Then
                        lDivTime = lDivTime / ((_dayEndMinute - _barOffset) / 60)
                        iDivs = iDivs * ((_dayEndMinute - _barOffset) / 60)
                    End If
                    ' The drop stays allowed only when the checked minute is off every grid line.
                    ' With offset 480 and step 100, a check of 580 clears _canDrop, while 590
                    ' keeps it.
                    _canDrop = True
                    If lCheckDate = _barOffset Then
                        _canDrop = False
                    Else
                        For i = 0 To iDivs - 1
                            If _barOffset + (lDivTime * i) = lCheckDate Then
                                _canDrop = False
                                GoTo Bottom1
                            End If
                        Next
                    End If
Bottom1:
                    If _canDrop Then

                        ' Start and end are both set to the selection minute. Because _canDrop is
                        ' true, CommitBarChange keeps this start and derives the end from the
                        ' stored span.
                        _startTime = lCheckDate
                        _endTime = lCheckDate
                        Dim f1 As New TipDialog
                        ' The tip dialog is shown only when LoadEntry returns a positive value,
                        ' and it is disposed either way.
                        If f1.LoadEntry(8, "", "") > 0 Then
                            f1.ShowDialog()
                        End If
                        f1.Dispose()
                    End If
                End If
            End If
        End If

        ' For an existing bar, _isUpdating records whether the drop row differs from the source
        ' index. CommitBarChange uses it to choose the cargo arguments passed to LoadEvent.
        If Not eventArgs.bNewApp Then
            If eventArgs.nRow <> eventArgs.nIndex Then
                _isUpdating = True
            Else
                _isUpdating = False
            End If
            'if the bar the move came from is at the same location as current then skip
            If ScheduleControl.ListIndex > 0 And ScheduleControl.Bar > 0 Then
                ' When the selected bar already has exactly the dropped dates and times, the
                ' handler leaves early. Both paths end with IsEnabled cleared.
                If ScheduleControl.get_BarDateStart(ScheduleControl.ListIndex, ScheduleControl.Bar) = eventArgs.nStartDate And ScheduleControl.get_BarTimeStart(ScheduleControl.ListIndex, ScheduleControl.Bar) = eventArgs.nStartTime And ScheduleControl.get_BarDateEnd(ScheduleControl.ListIndex, ScheduleControl.Bar) = eventArgs.nEndDate And ScheduleControl.get_BarTimeEnd(ScheduleControl.ListIndex, ScheduleControl.Bar) = eventArgs.nEndTime Then
                    AppSettings.IsEnabled = False
                    Exit Sub
                End If
            End If
        End If
        AppSettings.IsEnabled = False
    End Sub
	Private Sub OnBarVertMove(ByVal eventSender As System.Object, ByVal eventArgs As AxCTSCHEDULELib._DctScheduleEvents_BarVertMoveEvent) Handles ScheduleControl.BarVertMove
		CommitBarChange()
	End Sub
    Private Sub OnBarSizing(ByVal eventSender As System.Object, ByVal eventArgs As AxCTSCHEDULELib._DctScheduleEvents_BarSizingEvent) Handles ScheduleControl.BarSizing
        ' Editing is enabled only while the sized bar has a non-zero length in date or time.
        If eventArgs.lDateEnd <> eventArgs.lDateStart Or eventArgs.lTimeEnd <> eventArgs.lTimeStart Then
            AppSettings.IsEnabled = True
        Else
            AppSettings.IsEnabled = False
        End If

        _isUpdating = False
        _dragIndex = eventArgs.nIndex
        ' Both indexes take nIndex, so CommitBarChange reads cargo from one row, and _isUpdating
        ' is false for resizes.
        _dragRow = eventArgs.nIndex
        _canDrop = False

        'check for a valid end time
        _invalidMove = False
        If eventArgs.nBar > 0 And ScheduleControl.Bar >= 0 Then

            ' lSizeDif is the raw length in minutes between the event's start and end, before any
            ' ruler scaling.
            Dim lSizeDif As Long = DateDiff(Microsoft.VisualBasic.DateInterval.Minute, CDate(AppSettings.DateFromNumber(eventArgs.lDateStart) & " " & AppSettings.MinutesToTime(eventArgs.lTimeStart)), CDate(AppSettings.DateFromNumber(eventArgs.lDateEnd) & " " & AppSettings.MinutesToTime(eventArgs.lTimeEnd)))
            ' A length within five minutes of _barLengthMinutes marks the resize invalid. For
            ' example, 60 against a new length of 63 is invalid.
            If _barLengthMinutes >= (lSizeDif - 5) And _barLengthMinutes <= (lSizeDif + 5) Then _invalidMove = True
            ' lNewLen is the same length measured with ruler-mapped times. lNewDif below is its
            ' absolute distance from _barSpanMinutes.
            Dim lNewLen As Long = DateDiff(Microsoft.VisualBasic.DateInterval.Minute, CDate(AppSettings.DateFromNumber(eventArgs.lDateStart) & " " & AppSettings.MinutesToTime(ToRulerMinute(eventArgs.lTimeStart))), CDate(AppSettings.DateFromNumber(eventArgs.lDateEnd) & " " & AppSettings.MinutesToTime(ToRulerMinute(eventArgs.lTimeEnd))))
            Dim lNewDif As Long = _barSpanMinutes - lNewLen
            If lNewDif < 0 Then lNewDif = -(lNewDif)
            ' In holiday or full-day bar mode, any size change of more than 10 minutes is refused
            ' with a message.
            If lNewDif > 10 And (_hasHoliday Or _fullDayBars) Then
                MsgBox("An appointment cannot be sized in Area/Supplier View.")
                _invalidMove = True
            End If
            ' This is the minutes per ruler division. With a 600-minute day and 6 divisions it is
            ' 100, so changes between 11 and 24 minutes are invalid when TimeType is not 0.
            Dim iTempInterval As Integer = 1440 'set default just in case
            If ScheduleControl.RulerDivisions > 0 Then
                iTempInterval = (_dayEndMinute - _barOffset) / ScheduleControl.RulerDivisions
            End If
            If lNewDif < iTempInterval / 4 And lNewDif > 10 And ScheduleControl.TimeType <> 0 Then
                _invalidMove = True
            End If
            ' The stored start and end minutes must both lie within the visible day, from
            ' _barOffset to _dayEndMinute.
            If _barRange(2) < _barOffset Or _barRange(2) > _dayEndMinute Or _barRange(3) < _barOffset Or _barRange(3) > _dayEndMinute Then
                _invalidMove = True
            End If
            ' Together with the check above, any change under 14 minutes is invalid when TimeType
            ' is not 0.
            If lNewDif < 14 And ScheduleControl.TimeType <> 0 Then
                _invalidMove = True
            End If
        Else
            ' With no bar, the span and the stored range are zeroed, so OnBarChanged compares the
            ' next event against zeros.
            _barSpanMinutes = 0
            _barRange(0) = 0
            _barRange(1) = 0
            _barRange(2) = 0
            _barRange(3) = 0
        End If


        ' ClearState runs only for a valid resize and only when AppSettings.Caption is longer than
        ' two characters.
        If Not _invalidMove Then
            If Len(AppSettings.Caption) > 2 Then
                ClearState()
            End If
        End If
    End Sub
	Private Sub OnBarChanged(ByVal eventSender As System.Object, ByVal eventArgs As AxCTSCHEDULELib._DctScheduleEvents_BarChangedEvent) Handles ScheduleControl.BarChanged
		' A pending change suppresses the handler entirely.
		If _changePending Then
			Exit Sub
		End If
		' An event whose dates and times all match _barRange is ignored as an unchanged bar. While
		' _isUpdating is set, nothing is committed here.
		If _isUpdating = False Then
			If _barRange(0) = eventArgs.lDateStart Then
				If _barRange(1) = eventArgs.lDateEnd Then
					If _barRange(2) = eventArgs.lTimeStart Then
						If _barRange(3) = eventArgs.lTimeEnd Then
							Exit Sub
						End If
					End If
				End If
			End If
		End If
		If _isUpdating = False Then
            CommitBarChange()
		End If
	End Sub
    ''' <summary>
    ''' Maps a time from the scaled ruler back to minutes past midnight. Example: offset 480 and day
    ''' end 1080 give 1440/600 = 2.4, so 720 becomes 300 + 480 = 780. The input is returned
    ''' unchanged when the scale is 1 or scaling is disabled.
    ''' </summary>
    Private Function ToRulerMinute(ByVal iTime As Integer) As Integer
        Dim iDifPerDiv As Double
        Dim iDifDays As Integer
        Dim iTimeDif As Integer
        If _scaleFactor <> 1 And _disableScaling = False Then
            iTimeDif = _dayEndMinute - _barOffset
            iDifDays = iTimeDif
            iDifPerDiv = 1440 / iDifDays
            iTime = iTime / iDifPerDiv
            iTime = iTime + _barOffset
        End If
        ToRulerMinute = iTime
    End Function
    Private Sub CommitBarChange()
        Try
            ScheduleControl.StopTimer()
            Dim lBarLength As Long
            _barDateStart = ScheduleControl.get_BarDateStart(ScheduleControl.ListIndex, ScheduleControl.Bar)
            ' A drop approved in BarPreDrop keeps the selection minute as the start. It also
            ' forces the invalid path, so the end comes from the span.
            If Not _canDrop Then
                _startTime = ToRulerMinute(ScheduleControl.get_BarTimeStart(ScheduleControl.ListIndex, ScheduleControl.Bar))
            Else
                _invalidMove = True
            End If
            'check for a non zero day, that is moved to the next day at midnight
            If AppSettings.SettingValue("vcScheduleRange") = "Non-Zero" And AppSettings.SettingValue("vcScheduleDisplay") = "Non-Zero" Then
                If Not _invalidMove Then
                    MsgBox("Can not move now per current schedule settings.", MsgBoxStyle.Information) 'moving problem if moving appointments in non zero
                    _invalidMove = True
                End If
            End If
            ' On an invalid move the original length is kept and lBarLength stays 0. Example: a
            ' start at 09:00 with a 90-minute span ends at 10:30. A span that passes midnight
            ' rolls the end date forward.
            If _invalidMove Then
                lBarLength = 0
                Dim d1 As Date
                d1 = CDate(AppSettings.DateFromNumber(_barDateStart) & " " & AppSettings.MinutesToTime(_startTime))
                d1 = DateAdd(Microsoft.VisualBasic.DateInterval.Minute, _barSpanMinutes, d1)
                _endDate = AppSettings.ToDayNumber(FormatDateTime(d1, DateFormat.ShortDate))
                _endTime = AppSettings.MinutesFromMidnight(d1)
            Else
                'need to check here to see if the date/time for the bar is valid or not
                lBarLength = DateDiff(Microsoft.VisualBasic.DateInterval.Minute, CDate(AppSettings.DateFromNumber(ScheduleControl.get_BarDateStart(ScheduleControl.ListIndex, ScheduleControl.Bar)) & " " & AppSettings.MinutesToTime(ToRulerMinute(ScheduleControl.get_BarTimeStart(ScheduleControl.ListIndex, ScheduleControl.Bar)))), CDate(AppSettings.DateFromNumber(ScheduleControl.get_BarDateEnd(ScheduleControl.ListIndex, ScheduleControl.Bar)) & " " & AppSettings.MinutesToTime(ToRulerMinute(ScheduleControl.get_BarTimeEnd(ScheduleControl.ListIndex, ScheduleControl.Bar)))))
                ' lBarLength becomes how many minutes longer or shorter the bar now is than
                ' _barSpanMinutes.
                lBarLength = lBarLength - _barSpanMinutes
                _endDate = ScheduleControl.get_BarDateEnd(ScheduleControl.ListIndex, ScheduleControl.Bar)
                _endTime = ToRulerMinute(ScheduleControl.get_BarTimeEnd(ScheduleControl.ListIndex, ScheduleControl.Bar))
                'Check and see if the end time is the end of the day
                If _scaleFactor <> 1 And _endTime = _barOffset Then
                    _endDate = _endDate - 1
                    _endTime = _dayEndMinute
                End If

            End If

            'OK, we are going to check for multi-day appointments and see if they
            'overlap
            If _hasHoliday Or _fullDayBars Then
                Dim iDifBetDays As Long
                Dim row() As DataRow = _scheduleData.Tables(0).Select("lRecurseParent = " & AppSettings.PageSize & "")
                If row.GetUpperBound(0) >= 0 Then
                    row(0).Item("vcDateStart") = AppSettings.AdjustForTimeZone(CDate(row(0).Item("vcDateStart")), row(0).Item("vcTimeStart"), True, True, False, True, False)
                    row(0).Item("vcDateEnd") = AppSettings.AdjustForTimeZone(CDate(row(0).Item("vcDateEnd")), row(0).Item("vcTimeStart"), True, True, False, True, False)
                    iDifBetDays = _barDateStart - AppSettings.ToDayNumber(FormatDateTime(CDate(row(0).Item("vcDateStart")), DateFormat.ShortDate))
                    _barDateStart = AppSettings.ToDayNumber(FormatDateTime(CDate(row(0).Item("vcDateStart")), DateFormat.ShortDate)) + iDifBetDays
                    _endDate = AppSettings.ToDayNumber(FormatDateTime(CDate(row(0).Item("vcDateEnd")), DateFormat.ShortDate)) + iDifBetDays
                    _startTime = AppSettings.MinutesFromMidnight(FormatDateTime(CDate(row(0).Item("vcDateStart")), DateFormat.LongTime))
                    _endTime = AppSettings.MinutesFromMidnight(FormatDateTime(CDate(row(0).Item("vcDateEnd")), DateFormat.LongTime))
                Else
                    MsgBox("Problem getting appointment information.")
                End If
            End If
            ' _barCargo is rebuilt only when auto-refresh is off. It is passed to LoadEvent only
            ' when _isUpdating is set.
            If Not _autoRefresh Then
                _barCargo = StringDecoder.DecodeString("", 60849) & ScheduleControl.get_ItemCargo(_dragRow) & StringDecoder.DecodeString("", 60849)
            End If
            ' Convert.ToInt32 throws on a non-numeric key. The Catch below reports that and
            ' refreshes.
            AppSettings.AddToList(Convert.ToInt32(ScheduleControl.get_BarKeyID(ScheduleControl.ListIndex, ScheduleControl.Bar)))
            If _isBarSelectionPending Then
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 58757)) = "Non-Zero" Then
                    _isBarSelectionPending = False
                    ScheduleControl.StopTimer()
                    ' Answering No or Cancel undoes the move in the control and leaves without
                    ' saving.
                    Dim z As DialogResult = System.Windows.Forms.MessageBox.Show(AppSettings.FormatText("You are moving an application that has an email timer on it. The timer will not be moved. Would you like to continue?", StringDecoder.DecodeString("", 59711), AppSettings.DateFromNumber(_barDateStart) & " " & AppSettings.MinutesToTime(_startTime), AppSettings.DateFromNumber(_endDate) & " " & AppSettings.MinutesToTime(_endTime), ""), "System Message", MessageBoxButtons.YesNoCancel)
                    If z = System.Windows.Forms.DialogResult.No Or z = System.Windows.Forms.DialogResult.Cancel Then
                        ScheduleControl.Undo()
                        AppSettings.IsEnabled = False
                        Exit Sub
                    End If
                End If
            End If
            Dim f1 As New ScheduleForm2

            ' If the form disposes itself during LoadEntry, nothing is saved and the control's
            ' move is undone instead.
            f1.LoadEntry(0, ScheduleControl.get_BarKeyID(ScheduleControl.ListIndex, ScheduleControl.Bar), "", "")
            If Not f1.IsDisposed Then
                If Not _isUpdating Then
                    ' When not updating, the source-row cargo goes in the fifth argument. When
                    ' updating, _barCargo goes there and the source cargo moves to the sixth.
                    f1.LoadEvent(_barDateStart, _endDate, _startTime, _endTime, StringDecoder.DecodeString("", 60849) & ScheduleControl.get_ItemCargo(_dragIndex) & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 62633), 0, False, lBarLength, False)
                Else
                    f1.LoadEvent(_barDateStart, _endDate, _startTime, _endTime, _barCargo, StringDecoder.DecodeString("", 60849) & ScheduleControl.get_ItemCargo(_dragIndex) & StringDecoder.DecodeString("", 60849), 0, False, lBarLength, False)
                End If
                If Not f1.IsDisposed Then
                    f1.SaveSchedule(False, False, False, False, False, False)
                End If
                f1.Close()
                f1.Dispose()
                f1 = Nothing
                ' Snap mode 0 turns snapping off and every other mode turns it on. The mode 1
                ' check repeats the same value.
                If Reporting.MainForm.AppContext.GetSnapMode() = 0 Then
                    ScheduleControl.SnapToGrid = False
                Else
                    ScheduleControl.SnapToGrid = True
                End If
                If Reporting.MainForm.AppContext.GetSnapMode() = 1 Then
                    ScheduleControl.SnapToGrid = True
                End If
            Else
                ScheduleControl.Undo()
            End If
            AppSettings.IsEnabled = False
            ' The date picker follows the date at the left edge of the bar area, just past the
            ' list and list-bar widths.
            Reporting.MainForm.AppContext.DatePicker.Value = AppSettings.DateFromNumber(ScheduleControl.DateAt(ScheduleControl.ListWidth + ScheduleControl.ListBarWidth))
            Reporting.MainForm.AppContext.UpdateDatePicker()
            If Len(AppSettings.SelectedIds) > 0 Then
                RefreshSchedule(False)
            End If
        Catch ex As Exception
            ' Any failure reports Err.Description and refreshes the schedule.
            MsgBox("Error setting appointment info: " & Err.Description)
            RefreshSchedule(False)
        End Try
    End Sub
    Private Sub OnBarUnSelect(ByVal eventSender As System.Object, ByVal eventArgs As AxCTSCHEDULELib._DctScheduleEvents_BarUnSelectEvent) Handles ScheduleControl.BarUnSelect
        ' Unselecting a bar applies the snap mode in the same way as after a save.
        If Reporting.MainForm.AppContext.GetSnapMode() = 0 Then
            ScheduleControl.SnapToGrid = False
        Else
            ScheduleControl.SnapToGrid = True
        End If
        If Reporting.MainForm.AppContext.GetSnapMode() = 1 Then
            ScheduleControl.SnapToGrid = True
        End If
    End Sub
End Class
