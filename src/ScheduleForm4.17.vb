' Handles mouse and menu events for a schedule grid control on a Windows Forms form. A mouse-down
' works out the clicked date and row. A right-click then picks a bar menu, a row menu or a group
' menu from the first character of the row's cargo string. A plain click in the bar area shows a
' balloon tooltip built from a shared special-days DataTable. Most menu handlers act on the
' current ListIndex and call RefreshSchedule(False) when AppSettings.SelectedIds is non-empty. The
' import handler reads _barDateStart and _barCargo, which only a mouse-down sets.
Imports System.IO

Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

    Private Sub OnScheduleMouseDown(ByVal sender As Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_MouseDownEvent) Handles ScheduleControl.MouseDownEvent
        Dim row As Double
        Dim titleHeight As Integer
        ' The date under the cursor is stored before any branch, so the tooltip lookup, _endDate
        ' and the import handler all see the clicked date.
        _barDateStart = ScheduleControl.DateAt(CShort(e.x))
        If _dragStartX <> Keys.ControlKey Then
            Call ClearState()
        End If
        If e.button = 2 Then
            ' On a right-click, a Caption longer than two characters ends the handler before the
            ' second ClearState and before any menu logic.
            If Len(AppSettings.Caption) > 2 Then Exit Sub
            Call ClearState()
        End If

        titleHeight = ScheduleControl.TitleHeight + 0
        ' Converts the pixel y into a row index. With title height 20, _rowHeight 18, e.y 57 and
        ' TopRow 3: Floor((57 - 20 - 1) / 18) = 2, plus 1 gives 3, plus TopRow gives row 6.
        row = Math.Floor(CDbl(e.y - titleHeight - 1) / (_rowHeight)) + 1 + ScheduleControl.TopRow
        ' A set _isAutoScroll suppresses only this one right-click menu, because the flag is reset
        ' at the end of the handler.
        If e.button = 2 And _isAutoScroll = False Then
            ScheduleControl.ListIndex = CShort(row)
            ' Clicks more than 10 pixels past the list column land on the bar area; clicks nearer
            ' the list go to the row and group menus below.
            If e.x - (ScheduleControl.ListWidth + 10) > 0 Then
                ' Rows whose cargo starts with the marker character get an information message
                ' instead of the bar menu.
                If Mid(ScheduleControl.ItemCargo(CShort(row)), 1, 1) <> StringDecoder.DecodeString("", 60944) Then
                    ' Edit and Delete are enabled only for a positive BatchSize; zero or negative
                    ' disables both.
                    If AppSettings.BatchSize > 0 Then
                        EditMenuItem2.Enabled = True
                        DeleteMenuItem.Enabled = True
                    Else
                        EditMenuItem2.Enabled = False
                        DeleteMenuItem.Enabled = False
                    End If
                    Dim menuX As Integer = MousePosition.X - Reporting.MainForm.AppContext.Left + 6
                    Dim menuY As Integer = MousePosition.Y - Reporting.MainForm.AppContext.Top - 29
                    Dim tip As New TipDialog
                    ' The tip dialog is shown only when LoadEntry returns a positive value, and it
                    ' is disposed either way.
                    If tip.LoadEntry(6, "", "") > 0 Then tip.ShowDialog()
                    tip.Dispose()
                    ' A right-click on the bar area sets a zero-length span: the end date equals
                    ' the clicked date and both times are zero.
                    _endDate = _barDateStart
                    _startTime = 0
                    _endTime = 0
                    ' The row cargo is wrapped between two copies of the same delimiter, and the
                    ' import handler later passes this value to SaveScheduleChanges.
                    _barCargo = StringDecoder.DecodeString("", 60849) & CStr(ScheduleControl.ItemCargo(ScheduleControl.ListIndex)) & StringDecoder.DecodeString("", 60849)
                    BarInfoMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57759), StringDecoder.DecodeString("", 60700), "", "", "")
                    ' The fields above are set even when CacheReady is True, but the menu appears
                    ' only when it is False.
                    If AppSettings.CacheReady = False Then
                        BarAddedMenu.Show(Reporting.MainForm.AppContext, menuX, menuY)
                    End If
                Else
                    'information
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 62956), StringDecoder.DecodeString("", 57577), "", "", ""), MsgBoxStyle.Information)
                End If
            Else
                ' In the list column, non-marker rows use ShowContextMenu; marker rows get the
                ' group menu, whose three items copy EnableAllMenuItem.Enabled.
                If Not Mid(ScheduleControl.ItemCargo(CShort(row)), 1, 1) = StringDecoder.DecodeString("", 60944) Then
                    Call ShowContextMenu()
                Else
                    EditGroupMenuItem.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
                    AboutMenuItem.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
                    AddResourceMenuItem.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
                    GroupContextMenu.Show(Reporting.MainForm.AppContext, MousePosition.X - Reporting.MainForm.AppContext.Left + 6, MousePosition.Y - Reporting.MainForm.AppContext.Top - 29)
                End If
            End If
        ElseIf e.x > ScheduleControl.ListWidth Then
            ' The tooltip is turned off first so that a date with no note shows nothing left over
            ' from an earlier date.
            _barToolTip.Active = False
            Dim note As String
            note = GetSpecialDayNote(AppSettings.DateFromNumber(_barDateStart))
            If Len(note) > 0 Then
                _barToolTip.Active = True
                ' 15000 ms keeps the balloon up for 15 seconds.
                _barToolTip.AutoPopDelay = 15000
                _barToolTip.ReshowDelay = 1
                _barToolTip.ToolTipIcon = ToolTipIcon.Info
                _barToolTip.UseAnimation = False
                _barToolTip.UseFading = False
                _barToolTip.IsBalloon = True
                _barToolTip.ToolTipTitle = StringDecoder.DecodeString("", 63737)
                _barToolTip.SetToolTip(ScheduleControl, note)
            End If
        End If
        _isAutoScroll = False
    End Sub

    ''' <summary>
    ''' Filters the special-days table with the day inserted twice into the filter and joins the
    ''' matching notes with a separator. An empty string comes back when nothing matches, and any
    ''' exception is swallowed so that the note built so far is returned.
    ''' </summary>
    Private Function GetSpecialDayNote(ByVal day As Date) As String
        Dim note As String = ""
        GetSpecialDayNote = note
        Try
            Dim table As DataTable = JallaTo.modSQL.Global_DataTable_SpecialDays
            Dim rows() As DataRow = table.Select(StringDecoder.DecodeString("", 63584) & CStr(day) & StringDecoder.DecodeString("", 62095) & CStr(day) & StringDecoder.DecodeString("", 60178))
            Dim specialRow As DataRow
            Dim dueDate As Date
            For Each specialRow In rows
                If Len(note) > 0 Then note = note & StringDecoder.DecodeString("", 60622)
                ' When the flag column is true, the stored month and day are moved into the year
                ' of day. A stored 29 February in a non-leap year makes New Date throw, which ends
                ' the loop through the empty Catch.
                If CBool(specialRow.Item(StringDecoder.DecodeString("", 59203))) Then
                    dueDate = New Date(DatePart(DateInterval.Year, day), _
                     DatePart(DateInterval.Month, CDate(specialRow.Item(StringDecoder.DecodeString("", 58441)))), _
                     DatePart(DateInterval.Day, CDate(specialRow.Item(StringDecoder.DecodeString("", 58441)))), _
                     0, 0, 0)
                    ' Both comparisons together hold only when dueDate equals day.
                    If dueDate >= day And dueDate <= day Then
                        note = note & Convert.ToString(FormatDateTime(CDate(specialRow.Item(StringDecoder.DecodeString("", 58441))), DateFormat.ShortDate) & StringDecoder.DecodeString("", 57543) & Convert.ToString(specialRow.Item(StringDecoder.DecodeString("", 61618))))
                    End If
                Else
                    ' Rows without the flag rely on the Select filter alone and are appended with
                    ' a different separator.
                    note = note & Convert.ToString(FormatDateTime(CDate(specialRow.Item(StringDecoder.DecodeString("", 58441))), DateFormat.ShortDate) & StringDecoder.DecodeString("", 61880) & Convert.ToString(specialRow.Item(StringDecoder.DecodeString("", 61618))))
                End If
            Next specialRow
        Catch
        Finally
        End Try
        Return note
    End Function

    ''' <summary>
    ''' Opens the options dialog only for a marker row past index 0, passing the cargo converted to
    ''' Int32.
    ''' </summary>
    Private Sub OnOpenItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles EditGroupMenuItem.Click
        If ScheduleControl.ListIndex > 0 Then
            If Mid(ScheduleControl.ItemCargo(ScheduleControl.ListIndex), 1, 1) = StringDecoder.DecodeString("", 60944) Then
                Dim options As New OptionsForm2
                options.LoadSchedule(Convert.ToInt32(ScheduleControl.ItemCargo(ScheduleControl.ListIndex)))
                options.ShowDialog()
                options.Dispose()
                If Len(AppSettings.SelectedIds) > 0 Then Call RefreshSchedule(False)
            End If
        End If
    End Sub

    Private Sub OnRefreshClick2(ByVal sender As Object, ByVal e As EventArgs) Handles AddEventFromTemplateMenuItem.Click
        ShowScheduleEntry(False)
        If Len(AppSettings.SelectedIds) > 0 Then Call RefreshSchedule(False)
    End Sub

    ''' <summary>
    ''' Takes the first row of the first table whose filter uses AppSettings.PageSize. If no row
    ''' matches, indexing (0) throws, and the message shows Err.Description.
    ''' </summary>
    Private Sub OnCheckClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim scheduleForm As New ScheduleForm
            Dim entryRow As DataRow = _scheduleData.Tables(0).Select(StringDecoder.DecodeString("", 63385) & CStr(AppSettings.PageSize))(0)
            Dim processed As Boolean = scheduleForm.ProcessScheduleRow(entryRow, False, "")
            scheduleForm.Dispose()
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 60164) & Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub OnSaveItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles GoToDateMenuItem.Click
        Dim engine As New ScheduleEngine
        ' Passes the key of the current bar on the selected row, plus that row's cargo, both
        ' converted with CInt.
        engine.MoveBookingChain(CInt(ScheduleControl.BarKeyID(ScheduleControl.ListIndex, ScheduleControl.Bar)), CInt(ScheduleControl.ItemCargo(ScheduleControl.ListIndex)))
        engine = Nothing
        If Len(AppSettings.SelectedIds) > 0 Then Call RefreshSchedule(False)
    End Sub

    Private Sub OnTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer2.Tick
        ' The timer is disabled before the menu is shown, so each enable gives exactly one tick.
        RefreshTimer2.Enabled = False
        Call ShowContextMenu()
    End Sub

    Private Sub OnImportClick(ByVal sender As Object, ByVal e As EventArgs) Handles FilterMenuItem.Click
        Try
            Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
            ' The default folder is the directory of ConfigValues(1) when the INI entry is absent.
            Dim folder As String = settingsFile.ReadString(StringDecoder.DecodeString("", 58004), StringDecoder.DecodeString("", 59972), Path.GetDirectoryName(AppSettings.ConfigValues(1)))
            settingsFile = Nothing
            OpenFileDialog.Title = AppSettings.FormatText(StringDecoder.DecodeString("", 60610), StringDecoder.DecodeString("", 60194), "", "", "")
            OpenFileDialog.FileName = ""
            OpenFileDialog.Filter = StringDecoder.DecodeString("", 58677)
            OpenFileDialog.InitialDirectory = folder
            OpenFileDialog.ShowDialog()
            ' FileName was cleared above, so an empty name here means the dialog was cancelled.
            If OpenFileDialog.FileName.Length = 0 Then Exit Sub
            If OpenFileDialog.CheckFileExists = True Then
                folder = Path.GetFullPath(OpenFileDialog.FileName)
                Dim settingsFile2 As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
                ' The full path of the chosen file is written back under the same section and key.
                settingsFile2.WriteString(StringDecoder.DecodeString("", 58004), StringDecoder.DecodeString("", 59972), folder)
                settingsFile2 = Nothing
                Dim answer As DialogResult = MessageBox.Show(StringDecoder.DecodeString("", 63597), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Refresh()
                Dim progress As New ProgressForm
                progress.Caption = OpenFileDialog.FileName
                ' A No answer is passed as the last argument, together with the date and cargo
                ' from the last mouse-down.
                progress.SaveScheduleChanges(True, False, False, _barDateStart, _barCargo, False, answer = Windows.Forms.DialogResult.No)
                progress.Dispose()
                AppSettings.AddToList(-1)
                If Len(AppSettings.SelectedIds) > 0 Then Call RefreshSchedule(False)
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 63342) & Err.Description, MsgBoxStyle.OkOnly)
        End Try
    End Sub
End Class
