' Handles one form's schedule edits by driving a hidden ScheduleForm2 editor. ApplyScheduleChange
' reads the editor's start and end pickers and adjusts them with AppSettings.AdjustForTimeZone. It
' compares the editor's appointment length with the span kept in _barDateStart, _endDate,
' _startTime and _endTime, asks the user how to settle any mismatch, writes the new end back into
' those fields, and then either shows the editor or saves it. The other handlers share state
' through AppSettings (IsVerbose, IsReadOnly, PageSize, BatchSize, LogFilePath, SelectedIds) and
' through ScheduleControl's selected row: they open or save the editor, set the AppSettings flags
' that ApplyScheduleChange later reads, or write a state number for the selected row with an SQL
' call.
Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

#Region " Private Variables "

#End Region

#Region "Auto Number"

    ''' <summary>
    ''' entryKind is passed unchanged to every LoadEvent call. showEditor chooses between a modal
    ''' editor and a silent SaveSchedule. isMultiDayView makes both lengths come from one DateDiff,
    ''' so the length prompts are skipped.
    ''' </summary>
    Private Sub ApplyScheduleChange(ByVal entryKind As Integer, Optional ByVal showEditor As Boolean = False, Optional ByVal isMultiDayView As Boolean = False)

        With ScheduleControl

            ' The control's timer is stopped before the editor is built, and nothing in this
            ' method starts it again.
            .StopTimer()

            Dim lFixAndDayInMin As Long
            Dim str As String

            ' In non-verbose mode PageSize is zeroed and str is one decoded constant. In verbose
            ' mode PageSize takes BatchSize and str wraps LogFilePath between two copies of the
            ' same decoded text. str is later passed to LoadEvent as its sixth argument.
            If Not AppSettings.IsVerbose Then
                AppSettings.PageSize = 0
                str = StringDecoder.DecodeString("", 62633)
            Else
                AppSettings.PageSize = AppSettings.BatchSize
                str = StringDecoder.DecodeString("", 60849) & AppSettings.LogFilePath & StringDecoder.DecodeString("", 60849)
            End If

            ' display the auto number form
            Dim obAutoNum As New ScheduleForm2

            'open the form so that all the textboxes get loaded
            obAutoNum.LoadEntry(0, 0, "", "")

            'If the form is disposed then exit sub 
            If obAutoNum.IsDisposed Then Exit Sub

            'Now find every other field in the database
            If Not AppSettings.IsVerbose Then
                ' Only in non-verbose mode is the row lock set, using BatchSize. At this point
                ' PageSize has already been set to 0.
                obAutoNum.SetRowLocked(AppSettings.BatchSize, True)
            End If

            ' Each moment is rebuilt by joining the date picker's short-date text, a decoded
            ' separator and the time picker's long-time text, then parsing the result back. This
            ' depends on the current culture's formats surviving Convert.ToDateTime.
            Dim dteAptStartDateTime As DateTime
            Dim dteAptEndDateTime As DateTime
            'read the fields of the form


            dteAptStartDateTime = Convert.ToDateTime(FormatDateTime(obAutoNum.StartDatePicker.Value, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & _
             FormatDateTime(obAutoNum.StartTimePicker.Value, DateFormat.LongTime))

            dteAptEndDateTime = Convert.ToDateTime(FormatDateTime(obAutoNum.EndDatePicker.Value, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & _
             FormatDateTime(obAutoNum.EndTimePicker.Value, DateFormat.LongTime))

            'Write the start and end times and dates to the form and adjust the fixtures on or off time
            ' accordingly.
            obAutoNum.StartDatePicker.Value = AppSettings.AdjustForTimeZone(dteAptStartDateTime, obAutoNum.CodeBox.Text, True, True, True, True, False)
            ' The date picker and the time picker of each end both receive the same full adjusted
            ' DateTime. Later code that takes the date from one picker and the time from the other
            ' therefore sees the adjusted moment.
            obAutoNum.StartTimePicker.Value = AppSettings.AdjustForTimeZone(dteAptStartDateTime, obAutoNum.CodeBox.Text, True, True, True, True, False)
            obAutoNum.EndDatePicker.Value = AppSettings.AdjustForTimeZone(dteAptEndDateTime, obAutoNum.CodeBox.Text, True, True, True, True, False)
            obAutoNum.EndTimePicker.Value = AppSettings.AdjustForTimeZone(dteAptEndDateTime, obAutoNum.CodeBox.Text, True, True, True, True, False)

            ' In read-only mode str is emptied before it reaches LoadEvent, and the type combo is
            ' painted white.
            If AppSettings.IsReadOnly Then
                str = ""
                obAutoNum.TypeComboBox.BackColor = Color.White
            End If

            ' A zero _barDateStart means no span is being tracked. It is seeded with the day
            ' number of the main form's date picker and _endDate is made equal, while _startTime
            ' and _endTime keep their values.
            If _barDateStart = 0 Then
                'this is the first update in a string of updates
                _barDateStart = AppSettings.ToDayNumber(Reporting.MainForm.AppContext.DatePicker.Value)
                _endDate = _barDateStart
            End If

            ' lgAptLength is the editor appointment's length in minutes and lFixAndDayInMin is the
            ' tracked span's length. Their comparison below decides which prompts appear and which
            ' length sets the end.
            Dim lgAptLength As Long

            'determine the length of the scheduled appointment
            If isMultiDayView Then

                ' get the length of time between the two dte
                ' this item has been moved - therefore adjust the diff between the two dte
                lgAptLength = DateDiff(DateInterval.Minute, CDate(FormatDateTime(obAutoNum.StartDatePicker.Value, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & _
                                                FormatDateTime(obAutoNum.StartTimePicker.Value, DateFormat.LongTime)), _
                            CDate(FormatDateTime(obAutoNum.EndDatePicker.Value, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & _
                                                FormatDateTime(obAutoNum.EndTimePicker.Value, DateFormat.LongTime)))

                ' Both lengths are equal here, so no length prompt appears. The span end is then
                ' taken from lFixAndDayInMin added to _barDateStart and _startTime.
                lFixAndDayInMin = lgAptLength

            ElseIf AppSettings.SettingValue(StringDecoder.DecodeString("", 58452)) = StringDecoder.DecodeString("", 61084) Then
                'the schedule view is set to day

                Dim cls As New ScheduleEngine

                ' In day view the appointment length is the count returned by
                ' ScheduleEngine.GetAvailableMinutes between the editor's start and end. The
                ' tracked span is later measured with the same call, so both sides use one
                ' measure.
                lgAptLength = cls.GetAvailableMinutes(CDate(FormatDateTime(obAutoNum.StartDatePicker.Value, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & _
                                                FormatDateTime(obAutoNum.StartTimePicker.Value, DateFormat.LongTime)), _
                            CDate(FormatDateTime(obAutoNum.EndDatePicker.Value, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & _
                                                FormatDateTime(obAutoNum.EndTimePicker.Value, DateFormat.LongTime)), _
                            obAutoNum.DateFormat, False, Nothing, Nothing)


                ' This runs only while the span is a single day with start and end both at minute
                ' 0. Because _startTime is 0, the inner test just checks whether the editor starts
                ' after midnight. For example, an editor start of 09:30 gives 570, and both
                ' _startTime and _endTime become 570.
                If _endDate = _barDateStart And _endTime = _startTime And _startTime = 0 Then
                    Dim lngStartDateInMin As Integer
                    ' find out the start time in minutes from midnight
                    lngStartDateInMin = AppSettings.MinutesFromMidnight(obAutoNum.StartTimePicker.Value)

                    'see if the current start time differs from the start time
                    If Not _startTime = lngStartDateInMin Then
                        _startTime = _startTime + lngStartDateInMin
                        _endTime = _endTime + lngStartDateInMin
                    End If
                End If

                Dim dteNewAptStartDate As DateTime

                ' The new end is the span's start day plus _startTime plus lgAptLength minutes.
                ' For example, a start of 570 and a length of 90 give 11:00 on the same day, so
                ' LoadEvent receives that day number and end minute 660.
                dteNewAptStartDate = DateAdd(DateInterval.Minute, lgAptLength, _
                      CDate(AppSettings.DateFromNumber(_barDateStart) & StringDecoder.DecodeString("", 61491) & _
                      FormatDateTime(CDate(AppSettings.MinutesToTime(_startTime)), DateFormat.LongTime)))


                ' The editor is loaded with the span start and the length-based end before the
                ' span is measured. The arguments run start day, end day, start minute, end
                ' minute, cargo, str, entryKind, then True, 0 and True.
                obAutoNum.LoadEvent(_barDateStart, _
                                    AppSettings.ToDayNumber(CDate(FormatDateTime(dteNewAptStartDate, DateFormat.ShortDate))), _
                                    _startTime, _
                                    AppSettings.MinutesFromMidnight(dteNewAptStartDate), _
                                    _barCargo, _
                                    str, _
                                    entryKind, _
                                    True, _
                                    0, _
                                    True)


                ' The tracked span is measured from _barDateStart/_startTime to _endDate/_endTime
                ' with the same engine call and the editor's DateFormat.
                lFixAndDayInMin = cls.GetAvailableMinutes(CDate(AppSettings.DateFromNumber(_barDateStart) & StringDecoder.DecodeString("", 61491) & _
                                                            AppSettings.MinutesToTime(_startTime)), _
                                 CDate(AppSettings.DateFromNumber(_endDate) & StringDecoder.DecodeString("", 61491) & _
                                                            AppSettings.MinutesToTime(_endTime)), _
                                 obAutoNum.DateFormat, False, Nothing, Nothing)

                cls = Nothing
            Else
                ' get the length of time between the two dte
                ' this item has been moved - therefore adjust the diff between the two dte
                lgAptLength = DateDiff(DateInterval.Minute, CDate(FormatDateTime(obAutoNum.StartDatePicker.Value, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & _
                                     FormatDateTime(obAutoNum.StartTimePicker.Value, DateFormat.LongTime)), _
                            CDate(FormatDateTime(obAutoNum.EndDatePicker.Value, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & _
                                                FormatDateTime(obAutoNum.EndTimePicker.Value, DateFormat.LongTime)))

                ' Outside day view the span is whole days times 1440 plus the minute difference.
                ' For example, days 100 to 101 with start 600 and end 540 give 1440 + (-60) =
                ' 1380.
                lFixAndDayInMin = (_endDate - _barDateStart) * 1440 + (_endTime - _startTime)
            End If


            Dim bMovOverlaps As Boolean = False
            Dim bMoveAll As Boolean = False

            ' A zero or negative span skips every prompt and takes the move-all path, which adds
            ' lFixAndDayInMin to the start. A span of 0 makes the end equal the start.
            If lFixAndDayInMin <= 0 Then
                bMovOverlaps = True
                bMoveAll = True
            Else

                Dim intReply As DialogResult
                ' Yes is the default, so when the start minute is unchanged the code goes on
                ' exactly as if the user had answered Yes.
                intReply = Windows.Forms.DialogResult.Yes


                'ask the user if they would like to move all the appointments if 
                'the start time has also changed
                If AppSettings.MinutesFromMidnight(obAutoNum.StartTimePicker.Value) <> _startTime Then
                    ' Yes adopts the editor's start minute into _startTime, and No keeps the
                    ' tracked start. Cancel clears bMovOverlaps below, so nothing is loaded or
                    ' saved, but the editor is still closed.
                    intReply = MessageBox.Show( _
                        AppSettings.FormatText(StringDecoder.DecodeString("", 58851), StringDecoder.DecodeString("", 60776), AppSettings.MinutesToTime(_startTime), _
                                               obAutoNum.StartTimePicker.Value.ToLongTimeString, ""), _
                        StringDecoder.DecodeString("", 58085), _
                        MessageBoxButtons.YesNoCancel)

                    If intReply = Windows.Forms.DialogResult.Yes Then
                        'set the start time to the new start time as asked by the user
                        _startTime = AppSettings.MinutesFromMidnight(obAutoNum.StartTimePicker.Value)
                    End If
                End If


                If Not intReply = DialogResult.Cancel Then

                    ' The shorter-span and longer-span branches are identical. Each passes both
                    ' minute counts, multiplied by 60, to FormatDuration for the message.
                    If lFixAndDayInMin < lgAptLength Then
                        Dim objNewD As New PromptForm

                        'confirm with the client
                        objNewD.Message = AppSettings.FormatText(StringDecoder.DecodeString("", 58077), StringDecoder.DecodeString("", 57722), AppSettings.FormatDuration(lFixAndDayInMin * 60), _
                                                    AppSettings.FormatDuration(lgAptLength * 60), "")

                        objNewD.UserName = StringDecoder.DecodeString("", 62090)

                        ' When ValidateLogFile returns False the prompt is never shown. Its
                        ' DialogResult stays None, so the Else branch clears bMovOverlaps and
                        ' nothing is saved.
                        If objNewD.ValidateLogFile() Then objNewD.ShowDialog()

                        ' No keeps the span length (move all), Yes keeps the appointment length
                        ' measured from _startTime, and any other result abandons the change.
                        If objNewD.DialogResult = DialogResult.No Then
                            bMovOverlaps = True
                            bMoveAll = True
                        ElseIf objNewD.DialogResult = DialogResult.Yes Then
                            bMovOverlaps = True
                            bMoveAll = False
                        Else
                            bMovOverlaps = False
                        End If


                        ' The prompt is disposed only after its DialogResult has been read.
                        objNewD.Dispose()

                    ElseIf lFixAndDayInMin > lgAptLength Then
                        Dim objNewD As New PromptForm

                        'confirm with the client
                        objNewD.Message = AppSettings.FormatText(StringDecoder.DecodeString("", 58077), StringDecoder.DecodeString("", 57722), AppSettings.FormatDuration(lFixAndDayInMin * 60), _
                                        AppSettings.FormatDuration(lgAptLength * 60), "")

                        objNewD.UserName = StringDecoder.DecodeString("", 62090)

                        If objNewD.ValidateLogFile() Then objNewD.ShowDialog()

                        If objNewD.DialogResult = DialogResult.No Then
                            bMovOverlaps = True
                            bMoveAll = True
                        ElseIf objNewD.DialogResult = DialogResult.Yes Then
                            bMovOverlaps = True
                            bMoveAll = False
                        Else
                            bMovOverlaps = False
                        End If

                        objNewD.Dispose()
                    Else
                        ' Equal lengths need no question and take the move-all path.
                        bMovOverlaps = True
                        bMoveAll = True
                    End If
                Else
                    bMovOverlaps = False

                End If
            End If

            ' Both paths write the computed end back into _endDate and _endTime, so the next call
            ' in a string of updates starts from this result. The only difference is whether
            ' lgAptLength or lFixAndDayInMin is added to the start.
            If bMovOverlaps Then
                If Not bMoveAll Then
                    Dim dteAptEndDate As DateTime

                    dteAptEndDate = DateAdd(DateInterval.Minute, lgAptLength, _
                          CDate(AppSettings.DateFromNumber(_barDateStart) & StringDecoder.DecodeString("", 61491) & _
                          FormatDateTime(CDate(AppSettings.MinutesToTime(_startTime)), DateFormat.LongTime)))

                    _endDate = AppSettings.ToDayNumber(CDate(FormatDateTime(dteAptEndDate, DateFormat.ShortDate)))
                    _endTime = AppSettings.MinutesFromMidnight(dteAptEndDate)

                    obAutoNum.LoadEvent(_barDateStart, _
                                        _endDate, _
                                        _startTime, _
                                        _endTime, _
                                        _barCargo, _
                                        str, _
                                        entryKind, _
                                        True, _
                                        0, _
                                        True)

                    ' Deletion is enabled and the hidden-items check is cleared only after
                    ' LoadEvent has filled the editor.
                    obAutoNum.AllowDelete = True
                    obAutoNum.ShowHiddenCheck.Checked = False
                Else
                    Dim dteAptEndDate As DateTime

                    'determine the end date time of the appointment
                    dteAptEndDate = DateAdd(DateInterval.Minute, lFixAndDayInMin, _
                          CDate(AppSettings.DateFromNumber(_barDateStart) & StringDecoder.DecodeString("", 61491) & _
                          FormatDateTime(CDate(AppSettings.MinutesToTime(_startTime)), DateFormat.LongTime)))

                    _endDate = AppSettings.ToDayNumber(CDate(FormatDateTime(dteAptEndDate, DateFormat.ShortDate)))
                    _endTime = AppSettings.MinutesFromMidnight(dteAptEndDate)

                    obAutoNum.LoadEvent(_barDateStart, _
                                        _endDate, _
                                        _startTime, _
                                        _endTime, _
                                        _barCargo, _
                                        str, _
                                        entryKind, _
                                        True, _
                                        0, _
                                        True)

                    obAutoNum.AllowDelete = True
                    obAutoNum.ShowHiddenCheck.Checked = False
                End If

                ' A modal editor lets the user confirm or change the loaded event. Otherwise
                ' SaveSchedule is called directly with fixed flags.
                If showEditor Then
                    obAutoNum.ShowDialog()
                Else
                    obAutoNum.SaveSchedule(False, True, False, False, False, False)
                End If

            End If

            'unload the form
            obAutoNum.Close()
            ' Every path that gets past the IsDisposed check closes and disposes the editor here,
            ' including Cancel.
            obAutoNum.Dispose()
            obAutoNum = Nothing


        End With

        ' The refresh runs whenever SelectedIds is non-empty, even when the change was abandoned.
        If Len(AppSettings.SelectedIds) > 0 Then Call RefreshSchedule(False)

    End Sub

#End Region

    ''' <summary>
    ''' The menu click is forwarded to ShowEditor.
    ''' </summary>
    Private Sub OnEditClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileMenuItem.Click

        ShowEditor()

    End Sub

    Private Sub ShowEditor()

        ' Nothing happens unless PageSize is positive. A non-verbose ApplyScheduleChange sets it
        ' to 0, which disables this until PageSize is set again.
        If AppSettings.PageSize > 0 Then

            With ScheduleControl
                .StopTimer()
            End With

            ' PageSize is passed to AddToList before the editor is created and loaded.
            AppSettings.AddToList(AppSettings.PageSize)

            'display the auto number form
            Dim obAutoNum As New ScheduleForm2

            'open the form so that all the textboxes get loaded
            obAutoNum.LoadEntry(0, 0, "", "")

            ' The dialog is shown only if LoadEntry left the form alive, but Dispose and
            ' RefreshSchedule run either way. Here the refresh is unconditional, unlike the
            ' SelectedIds check in ApplyScheduleChange.
            If Not obAutoNum.IsDisposed Then obAutoNum.ShowDialog()
            obAutoNum.Dispose()
            obAutoNum = Nothing

            Call RefreshSchedule(False)

        End If

    End Sub

    Private Sub OnCloseClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayViewMenuItem.Click


        CloseEditor()

    End Sub

    ''' <summary>
    ''' This works like ShowEditor, except the loaded editor is saved through the four-argument
    ''' SaveSchedule call and never shown.
    ''' </summary>
    Private Sub CloseEditor()
        If AppSettings.PageSize > 0 Then

            With ScheduleControl
                .StopTimer()
            End With

            AppSettings.AddToList(AppSettings.PageSize)

            'display the auto number form
            Dim obAutoNum As New ScheduleForm2

            'open the form so that all the textboxes get loaded
            obAutoNum.LoadEntry(0, 0, "", "")

            obAutoNum.SaveSchedule(False, False, False, False)

            obAutoNum.Close()
            obAutoNum.Dispose()
            obAutoNum = Nothing

            Call RefreshSchedule(False)

        End If
    End Sub



#Region "Case Track"

    Private Sub OnRowSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondMenuItem.Click

        'check the database to see if this work order is in the case track table

        Dim crt() As DataRow

        ' The row filter is decoded text wrapped around PageSize, with an empty sort.
        crt = _scheduleData.Tables(0).Select( _
            StringDecoder.DecodeString("", 63385) & AppSettings.PageSize & StringDecoder.DecodeString("", 58393), "")

        ' An empty Select result has upper bound -1, so this branch needs at least one matching
        ' row.
        If crt.GetUpperBound(0) >= 0 Then

            'there is already a casetrack relationship set up for this order
            AppSettings.IsVerbose = True
            ' Verbose mode captures the current PageSize and the selected row's cargo.
            ' ApplyScheduleChange later reads them to restore PageSize and to build str.
            AppSettings.BatchSize = AppSettings.PageSize
            AppSettings.LogFilePath = ScheduleControl.get_ItemCargo(ScheduleControl.ListIndex)

        Else
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 63041), StringDecoder.DecodeString("", 63108), _
                        "", "", ""), MsgBoxStyle.Information)

        End If

    End Sub

    ''' <summary>
    ''' Verbose and read-only are cleared, and LogFilePath is set to the same decoded value that the
    ''' cargo checks below compare against.
    ''' </summary>
    Private Sub ClearSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FourthMenuItem.Click

        AppSettings.IsVerbose = False
        AppSettings.IsReadOnly = False
        AppSettings.BatchSize = AppSettings.PageSize
        AppSettings.LogFilePath = StringDecoder.DecodeString("", 60944)


    End Sub

    Private Sub OnListIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EighthMenuItem.Click

        ' Row index 0 is excluded, and so are rows whose cargo starts with the decoded marker
        ' character.
        If ScheduleControl.ListIndex > 0 Then
            If Not Mid(ScheduleControl.get_ItemCargo(ScheduleControl.ListIndex), 1, 1) = StringDecoder.DecodeString("", 60944) Then
                ResortBars(ScheduleControl.ListIndex)
            End If
        End If


    End Sub

    Private Sub OnRefreshClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditBarMenuItem.Click

        ' The menu click only runs MergeDuplicateRows.
        MergeDuplicateRows()

    End Sub

    Private Sub OnOpenDetailClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesMenuItem.Click


        ' The same row-index and cargo-marker guard applies before a detail form is opened.
        If ScheduleControl.ListIndex > 0 Then
            If Not Mid(ScheduleControl.get_ItemCargo(ScheduleControl.ListIndex), 1, 1) = StringDecoder.DecodeString("", 60944) Then


                'add an existing comment
                Dim objComment As New MainForm4


                'add an existing comment to checklist
                ' the number being passed is the work task auto number 
                objComment.ShowRecord(Convert.ToInt32(ScheduleControl.get_ItemCargo(ScheduleControl.ListIndex)))

                objComment.ShowDialog()
                objComment.Dispose()

                ' After the modal form is disposed, the schedule is refreshed only when
                ' SelectedIds is non-empty.
                If Len(AppSettings.SelectedIds) > 0 Then
                    RefreshSchedule(False)

                End If
            End If
        End If


    End Sub

#End Region


#Region "Checklist Tick Boxes"

    ''' <summary>
    ''' Each of the six menu handlers passes a fixed state from 0 to 5 to SetCellState.
    ''' </summary>
    Private Sub OnMarkFreeClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
        SetCellState(0)
    End Sub

    Private Sub AppState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EleventhMenuItem.Click
        SetCellState(1)
    End Sub

    Private Sub OnMarkTentativeClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyBarMenuItem.Click
        SetCellState(2)
    End Sub

    Private Sub OnMarkOutClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockBarMenuItem.Click
        SetCellState(3)
    End Sub

    Private Sub OnMarkWorkingClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FourteenthMenuItem.Click
        SetCellState(4)
    End Sub

    Private Sub OnMarkHoldClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateMenuItem.Click
        SetCellState(5)
    End Sub

    ''' <summary>
    ''' Guarded by the same row-index and cargo-marker checks, the state and the row's cargo are
    ''' concatenated into decoded SQL text and written. A failed write shows an error, and a
    ''' successful one updates the row's picture.
    ''' </summary>
    Private Sub SetCellState(ByVal cellState As Short)

        'first see if there is anything in the list box 
        If Not ScheduleControl.ListIndex <= 0 Then


            'First see if the ID being used is category autonumber or a work task number
            If Not Mid(ScheduleControl.get_ItemCargo(ScheduleControl.ListIndex), 1, 1) = StringDecoder.DecodeString("", 60944) Then
                ' the item selected is an auto number for a work order

                If Not JallaTo.modSQL.SQL_Write_DataSet("", _
                    StringDecoder.DecodeString("", 62723) & cellState & StringDecoder.DecodeString("", 58927) & ScheduleControl.get_ItemCargo(ScheduleControl.ListIndex), _
                    Nothing, Nothing, False) Then


                    MsgBox(StringDecoder.DecodeString("", 57410), MsgBoxStyle.Critical)

                Else

                    ' State 0 sets picture -1 in column 1, and any other state uses state + 1, so
                    ' state 3 shows picture 4.
                    If cellState = 0 Then
                        ScheduleControl.set_CellPicture(ScheduleControl.ListIndex, 1, -1)
                    Else
                        ScheduleControl.set_CellPicture(ScheduleControl.ListIndex, 1, cellState + 1)
                    End If

                End If

            End If

        End If
    End Sub

#End Region

End Class
