' Hosts a schedule control and reacts to its events. List clicks either select a row or load or
' merge its child items, then rebuild the colour bars and a summary string. Hovering over a bar
' looks up that bar's data row and shows its rendered text in a balloon tooltip. Horizontal scroll
' tracking moves the main form's date picker and reloads data near the ends of the range. Menu
' handlers set shared AppSettings values or pass the selected bar to a ScheduleEngine,
' SelectBarByKey finds a bar anywhere in the list, and the constructor builds the designer
' controls before ApplyMenuText sets every caption through AppSettings.FormatText.
Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

    Private _barCargo As String = ""
    Private _disableScaling As Boolean = False
    Private _dragStartX As Integer = 0
    Private _dialogShown As Boolean = False
    Private _isDirty As Boolean = False
    Private _autoRefresh As Boolean = True
    Private _barLengthMinutes As Integer = 0
    Private _barSummary As String = ""
    ''' <summary>
    ''' The one tooltip the hover handler fills in; it is switched off whenever the pointer leaves
    ''' all bars.
    ''' </summary>
    Private _barToolTip As New System.Windows.Forms.ToolTip
    Private _groupToolTip As New System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The hover handler switches this off before showing bar details, so the two tooltips never
    ''' show at once.
    ''' </summary>
    Private _scheduleToolTip As New System.Windows.Forms.ToolTip
    Private _lastHoverRow As Short = 0
    Private _changePending As Boolean = False
    Private _invalidMove As Boolean = False
    ''' <summary>
    ''' A VB bound of 4 gives five elements, indexes 0 through 4.
    ''' </summary>
    Private _barRange(4) As Long
    Private _isFiltered As Boolean = False
    Private _isFiltered2 As Boolean = False
    Private _filterText As String = ""
    Private _isAutoScroll As Boolean = False
    Private _canDrop As Boolean = False
    Private _hasPending As Boolean = False
    Private _hasBooked As Boolean = False
    Private _hasHoliday As Boolean = False
    Private _fullDayBars As Boolean = False
    ''' <summary>
    ''' Default colours for the three bar states. They only take effect where other code reads them.
    ''' </summary>
    Private _availableColor As System.Drawing.Color = System.Drawing.Color.LightGreen
    Private _pendingColor As System.Drawing.Color = System.Drawing.Color.LightYellow
    Private _bookedColor As System.Drawing.Color = System.Drawing.Color.LightBlue
    Private _groupIds As New System.Collections.ArrayList
    Private _savedPath As String = ""

#Region "Schedule Config Event Code"
    Private Sub HandleListClick(ByVal sender As Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_ListClickEvent) Handles ScheduleControl.ListClick
        ' Snap mode 0 turns grid snapping off and any other value turns it on.
        If Reporting.MainForm.AppContext.GetSnapMode() = 0 Then
            ScheduleControl.SnapToGrid = False
        Else
            ScheduleControl.SnapToGrid = True
        End If
        If Reporting.MainForm.AppContext.GetSnapMode() = 1 Then ScheduleControl.SnapToGrid = True

        Dim mousePt As System.Drawing.Point = Control.MousePosition
        ' The cursor's screen X minus the main form's and this form's left edges is compared with
        ' the list width, so only clicks over the list column do anything.
        If mousePt.X - Reporting.MainForm.AppContext.Left - Me.Left < ScheduleControl.ListWidth Then
            ' Rows other than row 0 whose cargo lacks the leading marker character are simply
            ' selected. Row 0 and marker rows fall through to the load-or-merge branch.
            If e.nIndex <> 0 And Mid(ScheduleControl.ItemCargo(e.nIndex), 1, 1) <> StringDecoder.DecodeString("", 60944) Then
                ScheduleControl.ListIndex = e.nIndex
            Else
                ' ItemData 0 loads events for the cargo after its first character, with False as
                ' the last argument. A non-zero value merges empty items instead.
                If ScheduleControl.ItemData(e.nIndex) = 0 Then
                    LoadEvents(e.nIndex, Mid(ScheduleControl.ItemCargo(e.nIndex), 2), False)
                    ' The filter is re-applied before the colour bars are rebuilt, so the bars
                    ' match the filtered list. This happens only while the filter button is
                    ' pushed.
                    If Reporting.MainForm.AppContext.FilterButton.Pushed Then ApplyFilter(0)
                    ApplyColorBars()
                Else
                    MergeEmptyItems(e.nIndex)
                    ApplyColorBars()
                End If

                If ScheduleControl.ListCount > 0 Then
                    ' The summary is rebuilt from scratch on each such click. It collects every
                    ' marker row whose ItemData text starts with a second decoded character.
                    _barSummary = ""
                    For idx As Short = 1 To ScheduleControl.ListCount
                        If Mid(ScheduleControl.ItemCargo(idx), 1, 1) = StringDecoder.DecodeString("", 60944) And Mid(System.Convert.ToString(ScheduleControl.ItemData(idx)), 1, 1) = StringDecoder.DecodeString("", 61084) Then
                            ' Each entry is wrapped in the delimiter on both sides. For cargo made
                            ' of the marker followed by 12, the summary gains delimiter, 12,
                            ' delimiter, and adjacent entries therefore show two delimiters in a
                            ' row.
                            _barSummary = _barSummary & StringDecoder.DecodeString("", 60849) & Mid(ScheduleControl.ItemCargo(idx), 2) & StringDecoder.DecodeString("", 60849)
                        End If
                    Next
                End If
                ' Clears the selection so the clicked marker row is not left highlighted.
                ScheduleControl.Selected = 0
            End If
        End If
    End Sub
    Private Sub HandleScheduleOver(ByVal sender As Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_ScheduleOverEvent) Handles ScheduleControl.ScheduleOver
        ' A bar number above zero means the pointer is over a bar. Zero or less resets the hover
        ' cache below.
        If e.nBar > 0 Then
            ' The cached row and bar stop the tooltip from being queried and rendered again while
            ' the pointer stays on the same bar.
            If _timeZoneOffset <> e.nIndex Or _slotMinutes <> e.nBar Then
                Dim tmp As String = ""
                _barToolTip.Active = False
                _scheduleToolTip.Active = False
                Dim dRow1() As Data.DataRow
                ' The bar's key is put straight into the filter expression, and the sort argument
                ' is empty.
                dRow1 = _scheduleData.Tables(0).Select("BarKeyID=" & ScheduleControl.BarKeyID(e.nIndex, e.nBar) & "", "")
                ' An upper bound of 0 or more means at least one row matched. Only the first row
                ' is rendered.
                If dRow1.GetUpperBound(0) >= 0 Then
                    Dim newTTip As New DateFormatter
                    Try
                        tmp = newTTip.RenderTemplate("", 0, AppSettings.Host, dRow1(0))

                        ' Text over 1250 characters is cut to 1250 and followed by an ellipsis, so
                        ' at most 1253 characters are shown.
                        If Len(tmp) > 1250 Then
                            tmp = Mid(tmp, 1, 1250) & "..."
                        End If

                        _barToolTip.Active = True
                        _barToolTip.AutoPopDelay = 15000
                        _barToolTip.ReshowDelay = 1
                        _barToolTip.ToolTipIcon = ToolTipIcon.Info
                        _barToolTip.UseAnimation = False
                        _barToolTip.UseFading = False
                        _barToolTip.IsBalloon = True

                        ' The appended CRLF guarantees at least one line feed, so the two-part
                        ' split always yields an element 1.
                        tmp += vbCrLf

                        ' Splits only at the first line feed. For "Title" CRLF "Body", element 0
                        ' is "Title" plus a carriage return, which Trim removes, and element 1 is
                        ' "Body" with the trailing CRLF.
                        Dim tmp2() As String = tmp.Split(vbLf.ToCharArray(), 2)
                        ' A first line of one character or less leaves the title and text
                        ' unchanged.
                        If Len(tmp2(0)) > 1 Then
                            tmp2(0) = tmp2(0).Trim()
                            _barToolTip.ToolTipTitle = tmp2(0)
                            _barToolTip.SetToolTip(ScheduleControl, tmp2(1))
                        End If

                        ' The cache is updated only after rendering succeeds. After an exception
                        ' the same bar is tried again on the next hover event.
                        _timeZoneOffset = e.nIndex
                        _slotMinutes = e.nBar

                    Catch ex As Exception
                        MsgBox("ToolTip is unavailable at this time. Please try again." & Err.Description)
                    End Try
                    newTTip = Nothing
                End If
            End If
        Else
            ' Setting both caches to -1 makes re-entering any bar, even the last one, show its
            ' tooltip again.
            _slotMinutes = -1
            _timeZoneOffset = -1
            _barToolTip.Active = False

        End If

    End Sub
    Private Sub HandleScrollTrack(ByVal sender As Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_ScrollTrackEvent) Handles ScheduleControl.ScrollTrack
        ' Only scrollbar 1 is handled. Other scrollbars are ignored.
        If e.nScrollBar = 1 Then
            Dim tdiff As Double = e.nValue
            ' TimeType 0 reports the position in hours, so it is divided by 24. A value of 36
            ' becomes 1.5 days.
            If ScheduleControl.TimeType = 0 Then tdiff = tdiff / 24
            Dim xmark As Integer = Reporting.MainForm.AppContext.CurrentTabIndex
            ' Data is reloaded within 10 days of the start or near the end, where the end margin
            ' is CurrentTabIndex plus 10. For a 100-day range and index 5, it reloads when tdiff
            ' is under 10 or at least 85.
            If tdiff < 10 Or tdiff >= ((ScheduleControl.DateEnd - ScheduleControl.DateStart) - xmark - 10) Then
                Reporting.MainForm.AppContext.DatePicker.Value = DateAdd(DateInterval.Day, tdiff, AppSettings.DateFromNumber(ScheduleControl.DateStart))
                Reporting.MainForm.AppContext.LoadData()
            Else
                Reporting.MainForm.AppContext.DatePicker.Value = DateAdd(DateInterval.Day, tdiff, AppSettings.DateFromNumber(ScheduleControl.DateStart))
                ' In the middle of the range, data is reloaded only when this page's setting reads
                ' "Detail".
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 59348) & AppSettings.DisplayPage) = "Detail" Then
                    Reporting.MainForm.AppContext.LoadData()
                End If
            End If
            ' Runs after either branch, once the date picker has moved.
            Reporting.MainForm.AppContext.UpdateScheduleState(False)
        End If

    End Sub
    Private Sub HandleStopTimer(sender As Object, e As EventArgs) Handles ScheduleControl.LostFocus
        ' Stops the control's timer whenever it loses focus.
        ScheduleControl.StopTimer()
    End Sub
#End Region

#Region "Menu Assignments"
    Private Sub ResetViewState(sender As Object, e As EventArgs) Handles CopyDetailsMenuItem.Click
        ' Sets verbose off, read-only on, batch size to page size, and a fixed decoded log path.
        AppSettings.IsVerbose = False
        AppSettings.IsReadOnly = True
        AppSettings.BatchSize = AppSettings.PageSize
        AppSettings.LogFilePath = StringDecoder.DecodeString("", 60944)

    End Sub
    Private Sub HandleEditBar(sender As Object, e As EventArgs) Handles InsertMenuItem.Click
        Dim XPF As New ScheduleEngine
        ' The selected bar's key and the selected row's cargo are both converted with CInt, which
        ' throws on non-numeric cargo.
        XPF.MoveLinkedBookings(CInt(ScheduleControl.BarKeyID(ScheduleControl.ListIndex, ScheduleControl.Bar)), CInt(ScheduleControl.ItemCargo(ScheduleControl.ListIndex)), "", False)
        XPF = Nothing
        ' The schedule is refreshed only when SelectedIds is non-empty after the move.
        If Len(AppSettings.SelectedIds) > 0 Then
            RefreshSchedule(False)
        End If

    End Sub
    Private Sub HandleSelectItem(sender As Object, e As EventArgs) Handles CopySimpleMenuItem.Click
        ' The same settings as ResetViewState except that read-only is off and the log path is
        ' taken from the selected row's cargo.
        AppSettings.IsVerbose = False
        AppSettings.IsReadOnly = False
        AppSettings.BatchSize = AppSettings.PageSize
        AppSettings.LogFilePath = ScheduleControl.ItemCargo(ScheduleControl.ListIndex)

    End Sub
#End Region

    Public Sub SelectBarByKey(ByVal barKey As Integer)
        Try
            ' Row 1 is never searched. The loop starts at row 2, and a list with one row or none
            ' goes straight to the not-found message.
            Dim listRow As Short = 1
            Dim barIdx As Short = 1
            If ScheduleControl.ListCount > 1 Then
                For listRow = 2 To ScheduleControl.ListCount
                    For barIdx = 1 To ScheduleControl.BarCount(listRow)
                        ' The first matching bar wins. Its row is selected by cargo and the method
                        ' returns without the message.
                        If CInt(ScheduleControl.BarKeyID(listRow, barIdx)) = barKey Then
                            SelectRowByCargo(ScheduleControl.ItemCargo(listRow))
                            Return
                        End If
                    Next
                Next
            End If
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 61758), StringDecoder.DecodeString("", 61457), "", "", ""), MsgBoxStyle.Information)
        Catch ex As Exception
            ' Any exception during the search or the selection ends up here with the error
            ' description.
            MsgBox(StringDecoder.DecodeString("", 57640) & Err.Description)
        End Try
    End Sub

#Region "Load/Config"
    Public Sub New()
        ' InitializeComponent must run first, because ApplyMenuText writes to menu items it
        ' creates.
        Me.InitializeComponent()
        If AppSettings.IsLoggingEnabled Then
            MsgBox(StringDecoder.DecodeString("", 62650))
        End If
        ApplyMenuText()

    End Sub
    ''' <summary>
    ''' Each caption comes from FormatText with two decoded strings and three empty arguments. It
    ''' can be called again later to refresh every caption.
    ''' </summary>
    Public Sub ApplyMenuText()
        Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59587), StringDecoder.DecodeString("", 58716), "", "", "")

        FileMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61307), StringDecoder.DecodeString("", 59635), "", "", "")
        SecondMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58002), StringDecoder.DecodeString("", 61112), "", "", "")
        CopySimpleMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63102), StringDecoder.DecodeString("", 60904), "", "", "")
        FourthMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57977), StringDecoder.DecodeString("", 59193), "", "", "")
        DayViewMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58478), StringDecoder.DecodeString("", 60546), "", "", "")
        CopyDetailsMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60127), StringDecoder.DecodeString("", 60912), "", "", "")
        EighthMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61560), StringDecoder.DecodeString("", 63140), "", "", "")
        EditBarMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60474), StringDecoder.DecodeString("", 63731), "", "", "")
        InsertMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60930), StringDecoder.DecodeString("", 60187), "", "", "")
        GoToDateMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59009), StringDecoder.DecodeString("", 60531), "", "", "")
        ViewMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62286), StringDecoder.DecodeString("", 59682), "", "", "")
        BarInfoMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57759), StringDecoder.DecodeString("", 60700), "", "", "")
        EditMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60884), StringDecoder.DecodeString("", 61533), "", "", "")
        DeleteMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61735), StringDecoder.DecodeString("", 58823), "", "", "")
        EditMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63709), StringDecoder.DecodeString("", 59682), "", "", "")

        CopyMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62751), StringDecoder.DecodeString("", 57484), "", "", "")
        EleventhMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58799), StringDecoder.DecodeString("", 58632), "", "", "")
        CopyBarMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59656), StringDecoder.DecodeString("", 60317), "", "", "")
        LockBarMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61731), StringDecoder.DecodeString("", 57411), "", "", "")
        FourteenthMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62988), StringDecoder.DecodeString("", 59522), "", "", "")
        DuplicateMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63109), StringDecoder.DecodeString("", 60782), "", "", "")
        PropertiesMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60218), StringDecoder.DecodeString("", 61499), "", "", "")
        ScheduleMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62025), StringDecoder.DecodeString("", 59682), "", "", "")

        EditGroupMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60587), StringDecoder.DecodeString("", 57422), "", "", "")
        AddEventFromTemplateMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58761), StringDecoder.DecodeString("", 60905), "", "", "")
        FilterMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62617), StringDecoder.DecodeString("", 58971), "", "", "")
        ' AboutMenuItem and AddGroupFromMenu get identical arguments and so the same caption.
        ' AddResourceMenuItem and AddResourceFromMenu likewise share one caption.
        AboutMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58141), StringDecoder.DecodeString("", 60826), "", "", "")
        AddGroupFromMenu.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58141), StringDecoder.DecodeString("", 60826), "", "", "")
        AddResourceMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57709), StringDecoder.DecodeString("", 57382), "", "", "")
        AddResourceFromMenu.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57709), StringDecoder.DecodeString("", 57382), "", "", "")

    End Sub
#End Region

End Class
