' Drives the main schedule window's view commands: exporting or printing and then opening the
' produced files, stepping the date by a day, zooming the visible day span, toggling panels, and
' opening the filter, search and entry dialogs. AppSettings.CommandTimeout picks the active view.
' 0 or 6 means _calendarView, 1 or 2 means _eventListView, 3 means _modeSettings and 4 means
' _calendarView2, so most methods branch on it. Dialogs report back through shared AppSettings
' fields (DefaultLanguage, SelectedIds) and the JallaTo.modSQL filter lists, which callers read
' once the modal form closes. LoadData redraws the active view and then always syncs
' _scheduleController to the picked date.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Viewing Functions "


    Private Sub OpenDocument(Optional ByVal historyPrint As Boolean = False)
        Dim PrintOpt As ExportForm
        Dim PrintArr() As String
        Dim tmpExtension As String
        Dim tmpPath As String
        Dim tmpLoop As Integer
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DefaultLanguage is how ExportForm hands back its output. It is cleared first so that
            ' a value left from an earlier run is never opened again.
            AppSettings.DefaultLanguage = ""
            PrintOpt = New ExportForm
            If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
                PrintOpt.ConfigureExport(Me.DatePicker.Value, _dayOffset, _calendarView)
            ElseIf AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then
                PrintOpt.ConfigureExport(Me.DatePicker.Value, _dayOffset, _eventListView)
            ElseIf AppSettings.CommandTimeout = 4 Then
                PrintOpt.ConfigureExport(Me.DatePicker.Value, _dayOffset, _calendarView2)
            Else
                PrintOpt.ConfigureExport(Me.DatePicker.Value, _dayOffset, Nothing)
            End If
            ' A history print drops the view passed above and forces the daily layout, with the
            ' double-sided and icon options disabled.
            If historyPrint Then
                PrintOpt.ConfigureExport(Me.DatePicker.Value, _dayOffset, Nothing)
                PrintOpt.DoubleSidedRadio.Enabled = False
                PrintOpt.IconPictureBox2.Enabled = False
                PrintOpt.DailyRadio.Checked = True
            End If
            PrintOpt.ShowDialog()
            PrintOpt.Dispose()
            ' After the dialog, DefaultLanguage is either empty (nothing to open), a single file
            ' path, or "path|count" when the export wrote several numbered files.
            Try
                If Len(AppSettings.DefaultLanguage) > 0 Then
                    PrintArr = AppSettings.DefaultLanguage.Split("|"c)
                    If PrintArr.GetUpperBound(0) > 0 Then
                        If IsNumeric(PrintArr(1)) Then
                            tmpExtension = System.IO.Path.GetExtension(PrintArr(0))
                            ' The path's extension text is swapped for a marker. Each loop pass
                            ' then replaces the marker with a numbered suffix plus the extension.
                            ' For example, "report.pdf|3" opens three files built from "report",
                            ' the numbers 1 to 3 and ".pdf".
                            PrintArr(0) = PrintArr(0).Replace(tmpExtension, StringDecoder.DecodeString("", 57596))
                            tmpPath = ""

                            For tmpLoop = 1 To CInt(PrintArr(1))

                                tmpPath = PrintArr(0).Replace(StringDecoder.DecodeString("", 57596), StringDecoder.DecodeString("", 61940) & tmpLoop & "" & tmpExtension)

                                ' Check to see if file exists
                                If System.IO.File.Exists(tmpPath) = False Then
                                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59176), StringDecoder.DecodeString("", 62847), "The file is no longer available.", "The file", " is no longer available.") & StringDecoder.DecodeString("", 59592) & tmpPath & StringDecoder.DecodeString("", 60146), MsgBoxStyle.Exclamation)
                                Else
                                    Process.Start(tmpPath)
                                    ' The short pause spaces out the launches when several files
                                    ' are opened in a row.
                                    System.Threading.Thread.Sleep(300)
                                End If
                            Next tmpLoop

                        End If
                    Else
                        ' Check to see if file exists
                        If System.IO.File.Exists(AppSettings.DefaultLanguage) = False Then
                            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59176), StringDecoder.DecodeString("", 62847), "The file is no longer available.", "The file", " is no longer available.") & StringDecoder.DecodeString("", 59592) & AppSettings.DefaultLanguage & StringDecoder.DecodeString("", 60146), MsgBoxStyle.Exclamation)
                        Else
                            Process.Start(AppSettings.DefaultLanguage)
                        End If
                    End If
                    AppSettings.DefaultLanguage = ""
                End If
            Catch ex As Exception
                MsgBox("The following error has occured: " & Err.Description)
            End Try
            Me.Cursor = Cursors.Arrow
            GC.Collect()
        Catch ex As Exception
            MsgBox("The following error has occured: " & Err.Description)
        End Try
    End Sub

    Private Sub MoveToPreviousDay()
        Me.DatePicker.Value = DateAdd(DateInterval.Day, -1, Me.DatePicker.Value)
        Me.LoadData()
        Me._calendarView.NudgeControlSize()
        Me.UpdateScheduleState(False)
    End Sub

    Private Sub MoveToNextDay()
        Me.DatePicker.Value = DateAdd(DateInterval.Day, 1, Me.DatePicker.Value)
        Me.LoadData()
        Me._calendarView.NudgeControlSize()
        Me.UpdateScheduleState(False)
    End Sub

    ''' <summary>
    ''' Zooms out by moving _dayOffset down one step on a fixed ladder (276, 225, 180, 120, 90, 55,
    ''' 34, 27, 20, 13, 6, 4, 3, 2, 1, 0). Below zero it counts down by one and stops at -8. Each
    ''' test only matches values above the result of the test before it, so the checks run in
    ''' sequence and never cascade. For example, 100 becomes 90, 5 becomes 4, and anything above 276
    ''' (such as 650) becomes 276. List views reload their grid instead.
    ''' </summary>
    Private Sub StepZoomOut()
        Dim tmpOffset As Long = Me._dayOffset
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            If tmpOffset <= 0 And tmpOffset > -8 Then tmpOffset = tmpOffset - 1
            If tmpOffset > 0 And tmpOffset <= 1 Then tmpOffset = 0
            If tmpOffset > 1 And tmpOffset <= 2 Then tmpOffset = 1
            If tmpOffset > 1 And tmpOffset <= 3 Then tmpOffset = 2
            If tmpOffset > 3 And tmpOffset <= 4 Then tmpOffset = 3
            If tmpOffset > 3 And tmpOffset <= 6 Then tmpOffset = 4
            If tmpOffset > 6 And tmpOffset <= 13 Then tmpOffset = 6
            If tmpOffset > 13 And tmpOffset <= 20 Then tmpOffset = 13
            If tmpOffset > 20 And tmpOffset <= 27 Then tmpOffset = 20
            If tmpOffset > 27 And tmpOffset <= 34 Then tmpOffset = 27
            If tmpOffset > 34 And tmpOffset <= 55 Then tmpOffset = 34
            If tmpOffset > 55 And tmpOffset <= 90 Then tmpOffset = 55
            If tmpOffset > 90 And tmpOffset <= 120 Then tmpOffset = 90
            If tmpOffset > 120 And tmpOffset <= 180 Then tmpOffset = 120
            If tmpOffset > 180 And tmpOffset <= 225 Then tmpOffset = 180
            If tmpOffset > 225 And tmpOffset <= 276 Then tmpOffset = 225
            If tmpOffset > 276 Then tmpOffset = 276
            Me.InitializeTimes(CShort(tmpOffset))
        ElseIf AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then
            _eventListView.LoadGrid()
            _eventListView.SarDataGrid()
        End If

    End Sub

    ''' <summary>
    ''' Zooms in, mirroring StepZoomOut. The offset moves up to the next ladder value, 450 moves to
    ''' 650, and 650 stays at 650. Negative offsets rise by one, so -8 becomes -7. The tests run
    ''' from high to low, so a raised value never meets a later test again. For example, 55 becomes
    ''' 90 and 0 becomes 1.
    ''' </summary>
    Private Sub StepZoomIn()
        Dim tmpOffset As Long = Me._dayOffset
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            If tmpOffset >= 450 Then tmpOffset = 650
            If tmpOffset >= 356 And tmpOffset < 450 Then tmpOffset = 450
            If tmpOffset >= 276 And tmpOffset < 356 Then tmpOffset = 356
            If tmpOffset >= 225 And tmpOffset < 276 Then tmpOffset = 276
            If tmpOffset >= 180 And tmpOffset < 225 Then tmpOffset = 225
            If tmpOffset >= 120 And tmpOffset < 180 Then tmpOffset = 180
            If tmpOffset >= 90 And tmpOffset < 120 Then tmpOffset = 120
            If tmpOffset >= 55 And tmpOffset < 90 Then tmpOffset = 90
            If tmpOffset >= 34 And tmpOffset < 55 Then tmpOffset = 55
            If tmpOffset >= 27 And tmpOffset < 34 Then tmpOffset = 34
            If tmpOffset >= 20 And tmpOffset < 27 Then tmpOffset = 27
            If tmpOffset >= 13 And tmpOffset < 20 Then tmpOffset = 20
            If tmpOffset >= 6 And tmpOffset < 13 Then tmpOffset = 13
            If tmpOffset >= 4 And tmpOffset < 6 Then tmpOffset = 6
            If tmpOffset >= 3 And tmpOffset < 4 Then tmpOffset = 4
            If tmpOffset >= 2 And tmpOffset < 3 Then tmpOffset = 3
            If tmpOffset >= 1 And tmpOffset < 2 Then tmpOffset = 2
            If tmpOffset >= 0 And tmpOffset < 1 Then tmpOffset = 1
            If tmpOffset < 0 And tmpOffset >= -8 Then tmpOffset = tmpOffset + 1
            Me.InitializeTimes(CShort(tmpOffset))
            Me.UpdateScheduleState(False)
        ElseIf AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then
            _eventListView.ReloadGrid()
            _eventListView.SarDataGrid()
        End If
    End Sub

    ''' <summary>
    ''' Printed records whether any resource or event filter was active before the dialog. This
    ''' makes the view refresh even when the user clears every filter. With OptIn set, the dialog is
    ''' skipped and only the button state and refresh are synced.
    ''' </summary>
    Private Sub OpenFilterDialog(Optional ByVal OptIn As Boolean = False)
        Dim EventOBJ As ScheduleFilterForm
        Dim Printed As Boolean = False
        If JallaTo.modSQL.FilterResourceList.Count > 0 Or JallaTo.modSQL.FilterEventList.Count > 0 Then Printed = True
        If OptIn = False Then
            Me.Cursor = Cursors.WaitCursor
            EventOBJ = New ScheduleFilterForm
            EventOBJ.ShowDialog()
            EventOBJ.Dispose()
            Me.Cursor = Cursors.Arrow
        End If
        If JallaTo.modSQL.FilterResourceList.Count > 0 Or JallaTo.modSQL.FilterEventList.Count > 0 Then FilterButton.Pushed = True Else FilterButton.Pushed = False
        'IF HAD Resource or Event IDs then display filter.
        If Printed = True Or JallaTo.modSQL.FilterResourceList.Count > 0 Or JallaTo.modSQL.FilterEventList.Count > 0 Then
            Me._scheduleController.SelectFilter(AppSettings.DataFilePath)
            AppSettings.SelectedIds = "Find Event"
            Me.RefreshView()
        End If
    End Sub

    ''' <summary>
    ''' Each call flips the Details button and the collapsed state of the lower panel together, so
    ''' the two stay in step.
    ''' </summary>
    Public Sub ToggleDetails()
        If DetailsButton.Pushed = False Then
            DetailsButton.Pushed = True
            Me.MainSplitContainer.Panel2Collapsed = False
        Else
            DetailsButton.Pushed = False
            Me.MainSplitContainer.Panel2Collapsed = True
        End If
        UpdateScheduleState(True)
    End Sub

    Private Sub ToggleResourcePanel()
        If EditButton.Pushed = False Then
            EditButton.Pushed = True
            Me.ContentSplitContainer.Panel2Collapsed = False
            ' The splitter is placed so the second panel fits the calendar's width plus 12 pixels.
            ' An error from this sizing is swallowed, so the toggle and ResetScheduler still run.
            Try
                Me.ContentSplitContainer.SplitterDistance = Me.ContentSplitContainer.Width - _scheduleController.Calendar.Width - 12
            Catch ex As Exception

            End Try
        Else
            EditButton.Pushed = False
            Me.ContentSplitContainer.Panel2Collapsed = True
        End If
        ResetScheduler()
    End Sub

    ''' <summary>
    ''' When the extra tool button is pushed, the calendar view is re-sorted. When it is released,
    ''' duplicate rows are merged again.
    ''' </summary>
    Private Sub ToggleListView()
        If ExtraToolButton.Pushed = True Then
            ExtraToolButton.Pushed = False
            Me._calendarView.MergeDuplicateRows()
        Else
            ExtraToolButton.Pushed = True
            Me._calendarView.ResortBars(0)
        End If
    End Sub

    ''' <summary>
    ''' Starts a new entry in whichever view is active. The entry code may set SelectedIds, and a
    ''' non-empty value then triggers a full refresh.
    ''' </summary>
    Private Sub RefreshCurrentView()
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            Me._calendarView.ShowEntryDialog()
        ElseIf AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then
            Me._eventListView.NewAppointment()
        ElseIf AppSettings.CommandTimeout = 3 Then
            Me._modeSettings.ShowEntryDialog()
        ElseIf AppSettings.CommandTimeout = 4 Then
            Me._calendarView2.AddEvent()
        End If
        If Len(AppSettings.SelectedIds) > 0 Then Me.RefreshView()
    End Sub

    ''' <summary>
    ''' Same dispatch as RefreshCurrentView, but it edits or opens the selected entry in the active
    ''' view instead of creating one.
    ''' </summary>
    Private Sub ReloadView()
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            Me._calendarView.ShowScheduleEntry(True)
        ElseIf AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then
            Me._eventListView.OpenAppointment(True)
        ElseIf AppSettings.CommandTimeout = 3 Then
            Me._modeSettings.EditSelectedEntry()
        ElseIf AppSettings.CommandTimeout = 4 Then
            Me._calendarView2.CreateEventFromPrompt()
        End If
        If Len(AppSettings.SelectedIds) > 0 Then Me.RefreshView()
    End Sub

    ''' <summary>
    ''' After the search form closes, a "Find Event" marker in the event filter list or any
    ''' SelectedIds switches the view into search-result mode and refreshes it.
    ''' </summary>
    Private Sub PromptAndReload()
        Dim tmpFindEvent As SearchForm
        Me.Cursor = Cursors.WaitCursor
        tmpFindEvent = New SearchForm
        tmpFindEvent.ShowDialog()
        tmpFindEvent.Dispose()
        Me.Cursor = Cursors.Arrow
        If JallaTo.modSQL.FilterEventList.Contains("Find Event") Or Len(AppSettings.SelectedIds) > 0 Then
            AppSettings.SelectedIds = "Find Event"
            Me.RefreshView()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Only closing the date picker's drop-down reloads here. Code that sets DatePicker.Value
    ''' directly, such as MoveToNextDay, calls LoadData itself.
    ''' </summary>
    Private Sub HandleRefreshEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatePicker.CloseUp
        Me.LoadData()
    End Sub

    ''' <summary>
    ''' Returns at once while _isLoaded is set. Otherwise it resets the selection index, redraws the
    ''' active view for the picked date, and then always passes the date and _dayOffset to
    ''' _scheduleController, in every mode.
    ''' </summary>
    Public Sub LoadData()
        If _isLoaded = True Then Exit Sub
        Me._selectedIndex = 0

        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            ' A per-page setting equal to "BAA" shows search results instead of the day span.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 59348) & AppSettings.DisplayPage) = "BAA" Then
                AppSettings.SelectedIds = "Find Event"
                Me.RefreshView()
            Else
                ' The calendar spans from the picked day to _dayOffset days after it, so an offset
                ' of 6 shows seven days.
                _calendarView.SetupCalendarView(DatePicker.Value, DateAdd(DateInterval.Day, Me._dayOffset, Me.DatePicker.Value), False, False, False)
            End If
        ElseIf AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then
            Me.RefreshView()
        ElseIf AppSettings.CommandTimeout = 3 Then
            Me._modeSettings.ReloadData()

        ElseIf AppSettings.CommandTimeout = 4 Then
            Me._calendarView2.Calendar.Date = AppSettings.ToDayNumber(DatePicker.Value)
            ' The shown start date is moved back from the picked date by its day-of-month (1 to
            ' 31), measured in the interval named by the decoded string, and then turned into a
            ' day number.
            Me._calendarView2.Calendar.ShowDate(AppSettings.ToDayNumber(DateAdd(StringDecoder.DecodeString("", 61280), -DatePart(DateInterval.Day, Me.DatePicker.Value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), Me.DatePicker.Value)), True)
        End If
        Me._scheduleController.SelectDate(DatePicker.Value, _dayOffset)
    End Sub
End Class
