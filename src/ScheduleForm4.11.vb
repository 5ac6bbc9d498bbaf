' A form that lays out a schedule control and reorganises its rows. SetupCalendarView works out a
' zoom level from the requested date span and the control's current TimeDistance, then sets the
' ruler, date format, visible minutes and grid. MergeDuplicateRows and ResortBars follow the same
' pattern. They raise _isDirty, note the cargo of the current top row, move bars between rows by
' copying every bar property and re-adding the bar, and finish through SelectRowByCargo and
' ApplyColorBars. ShowEntryDialog opens a ScheduleForm2 modally and disposes it afterwards.
Imports Microsoft.Office.Interop
Imports System.Web.Mail
Imports System.io
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports MySql.Data
Imports MySql.Data.MysqlClient

Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

#Region " Automatic code via wizard "

#End Region

#Region "Private/public functions/sub routines"

    ''' <summary>
    ''' sets up the visible appearance of the calendar control
    ''' </summary>
    Public Sub SetupCalendarView(ByVal startDate As Date, ByVal endDate As Date, Optional ByVal skipSetView As Boolean = False, Optional ByVal skipRefresh As Boolean = False,
                 Optional ByVal keepDateRange As Boolean = False)

        ' Layout runs only while _isBusy is True; otherwise the call returns with the control
        ' untouched.
        If _isBusy = False Then Exit Sub

        Dim l As Long

        Dim endMinute, startMinute As Integer
        Dim divisions As Long
        Dim timeDistance As Long

        'convert input dates to short date format
        startDate = FormatDateTime(startDate, DateFormat.ShortDate)
        ' Converting through a short-date string and back drops any time of day, so the DateDiff
        ' calls below count whole calendar days.
        endDate = FormatDateTime(endDate, DateFormat.ShortDate)

        'get date difference
        Dim i As Integer = DateDiff(DateInterval.Day, startDate, endDate)

        'offset timebar start and end so it starts at midnight
        If i >= 0 Then
            ' With a forward or equal range the timebar starts at minute 0. With a reversed range
            ' the end is pulled back to the start, and each day of reversal shifts the visible
            ' window by 60 minutes at both ends. For example, a start of the 5th and an end of the
            ' 3rd give i = 120 and a 120 to 1320 minute window.
            i = 0
        Else
            endDate = startDate
            i = -i * 60
        End If

        With ScheduleControl 'position calendar

            'set start/end date
            If keepDateRange = False Then
                ' When the range is not kept, the scrollable range gets a 90-day margin on each
                ' side of the requested dates.
                .DateStart = CInt(AppSettings.ToDayNumber(startDate)) - 90
                .DateEnd = CInt(AppSettings.ToDayNumber(endDate)) + 90
                ' This adds 8 minus the Monday-based weekday (1 for Monday through 7 for Sunday).
                ' A Wednesday start (3) moves forward 5 days to the following Monday, and a Monday
                ' start moves a full 7 days.
                .DateStart = .DateStart + 8 - Weekday(AppSettings.DateFromNumber(.DateStart), FirstDayOfWeek.Monday) 'backtrack to monday so whole weeks will be displayed
            End If

            ' A full-day view (0 to 1440 minutes) of the requested dates is applied first, so the
            ' TimeDistance read on the next lines reflects that span unless skipSetView is set.
            If skipSetView = False Then .SetView(0, 1440, CInt(AppSettings.ToDayNumber(startDate)), CInt(AppSettings.ToDayNumber(endDate)), 0)
            l = 1
            timeDistance = .TimeDistance

            'set barhours and number of days
            If DateDiff(DateInterval.Day, startDate, endDate) <> 0 Then

                ' In minute mode the distance is multiplied by 24 before the thresholds, so a
                ' value of 2 becomes 48 and selects the two-day layout.
                If .TimeType = CTSCHEDULELib.enumTimeType.TimeTypeMinutes Then timeDistance *= 24

                ' The thresholds map the distance to a layout code: up to 4 gives 7 (month), 5 to
                ' 6 gives 6, 7 to 17 gives 5, 18 to 30 gives 4, 31 to 60 gives 3, 61 to 120 gives
                ' 22 and above 120 gives 2. Zero or negative values also fall into the month case.
                If timeDistance <= 4 Then 'month
                    l = 7
                ElseIf timeDistance > 4 And timeDistance <= 6 Then 'two weeks
                    l = 6
                ElseIf timeDistance > 6 And timeDistance <= 17 Then 'week
                    l = 5
                ElseIf timeDistance > 17 And timeDistance <= 30 Then 'four days
                    l = 4
                ElseIf timeDistance > 30 And timeDistance <= 60 Then 'two days
                    l = 3
                ElseIf timeDistance > 60 And timeDistance <= 120 Then 'one day
                    l = 22
                ElseIf timeDistance > 120 Then 'one day
                    l = 2
                End If

                ' Any pending offset is cleared for multi-day views. A single-day view keeps the
                ' stored value, capped further down.
                _pendingOffsetValue = -1
            Else
                ' A single day, including a reversed range, always uses the minute-based layout.
                l = 1
            End If

            .TimeLines = True
            If l = 7 Then
                'show monthly schedule
                .TimeType = CTSCHEDULELib.enumTimeType.TimeTypeMonthly
                .MonthlyType = CTSCHEDULELib.enumMonthlyType.MonthlyTypeDaily
                ' Each layout block keeps the local divisions in step with RulerDivisions, because
                ' divisions drives the grid calculation at the end.
                .RulerDivisions = 0 'hour lines
                divisions = 0
                .RulerDaySize = 1
                .DateFormat = StringDecoder.DecodeString("", 61921)
                .TimeLines = True

            ElseIf l = 6 Then
                'two weeks
                .TimeType = CTSCHEDULELib.enumTimeType.TimeTypeWeekly
                .MonthlyType = CTSCHEDULELib.enumMonthlyType.MonthlyTypeDaily
                .RulerDivisions = 0 'hour lines
                divisions = 0
                .RulerDaySize = 1
                .DateFormat = StringDecoder.DecodeString("", 61958)

            ElseIf l = 5 Then
                'week
                .TimeType = CTSCHEDULELib.enumTimeType.TimeTypeWeekly
                .MonthlyType = CTSCHEDULELib.enumMonthlyType.MonthlyTypeDaily
                ' The week layout gives the ruler 7 divisions but leaves divisions at 0, so its
                ' grid frequency ends up equal to the whole TimeDistance.
                .RulerDivisions = 7
                divisions = 0
                .RulerDaySize = 1
                .DateFormat = StringDecoder.DecodeString("", 61958)
            ElseIf l = 4 Then
                'four days
                .TimeType = CTSCHEDULELib.enumTimeType.TimeTypeHours
                .RulerDivisions = 0
                divisions = 0
                .RulerDaySize = 1
                .DateFormat = StringDecoder.DecodeString("", 57878)
            ElseIf l = 3 Then
                'two days
                .TimeType = CTSCHEDULELib.enumTimeType.TimeTypeHours
                .RulerDivisions = 2 'every two hours
                divisions = 2
                .RulerDaySize = 3
                .DateFormat = StringDecoder.DecodeString("", 57878)
            ElseIf l = 2 Then
                'one day
                .TimeType = CTSCHEDULELib.enumTimeType.TimeTypeHours
                .RulerDivisions = 8 'every 3 hours
                divisions = 8
                .RulerDaySize = 12
                .DateFormat = StringDecoder.DecodeString("", 57878)

            ElseIf l = 22 Then
                'one day all day
                .TimeType = CTSCHEDULELib.enumTimeType.TimeTypeHours
                .RulerDivisions = 4 ' every four hours
                divisions = 4
                .RulerDaySize = 12
                .DateFormat = StringDecoder.DecodeString("", 57878)

            ElseIf l = 1 Then
                'one day by minutes
                .TimeType = CTSCHEDULELib.enumTimeType.TimeTypeMinutes
                ' The minute layout sets no RulerDaySize, so the control keeps whatever size the
                ' previous layout left.
                .RulerDivisions = 4 ' every 15 minutes
                divisions = 4
                .DateFormat = StringDecoder.DecodeString("", 58301)
                ' A reversed range may have produced a nonzero i, so the end date is forced back
                ' to the start to keep a single day.
                endDate = startDate 'reset since i might be more than 1 day

            End If

            ' The pending offset is capped at 480.
            If _pendingOffsetValue > 480 Then _pendingOffsetValue = 480

            ' With i = 0 the window is the full day, 0 to 1440. For example, i = 60 gives 60 to
            ' 1380.
            startMinute = 0 + i
            endMinute = 1440 - i

            'if just showing hours set hours to business hours
            If _scaleFactor <> 1 And AppSettings.ToDayNumber(startDate) = AppSettings.ToDayNumber(endDate) Then
                ' A scaled single-day view replaces the window with _barOffset to _dayEndMinute
                ' and sets _disableScaling. Every other case clears that flag.
                startMinute = _barOffset
                endMinute = _dayEndMinute
                _disableScaling = True
            Else
                _disableScaling = False
            End If

            ' This second SetView applies the final minute window. When skipSetView is True,
            ' neither view call is made and only the properties above change.
            If skipSetView = False Then .SetView(startMinute, endMinute, CInt(AppSettings.ToDayNumber(startDate)), CInt(AppSettings.ToDayNumber(endDate)), 0)

            'adjust gridlines to the ruler divisions
            If divisions > 0 Then
                ' For example, a TimeDistance of 24 with 8 divisions gives a grid frequency of 3.
                .GridFrequency = ((.TimeDistance / divisions))
                ' TimeDistance is written back as the grid frequency times the divisions, keeping
                ' the distance an exact multiple of the grid step.
                .TimeDistance = (.GridFrequency * divisions)
            Else
                .GridFrequency = .TimeDistance
            End If
        End With

    End Sub

    ''' <summary>
    ''' Selects the row whose cargo matches, otherwise the first row
    ''' </summary>
    ''' <param name="cargo">Cargo value of the cell</param>
    Private Sub SelectRowByCargo(ByVal cargo As String)
        'attempts to load the same row as the selected row if it exists - used for refreshing while in a field
        If Not cargo = StringDecoder.DecodeString("", 60944) And ScheduleControl.ListCount > 1 Then
            ' The same value from DecodeString with 60944 is what MergeDuplicateRows and
            ' ResortBars pass when the list is empty. A match is only searched for when the cargo
            ' differs from that value and there are at least two rows.
            Dim k As Short
            ' The search runs from row 1 to ListCount and stops at the first row whose cargo
            ' matches, so with duplicate cargo the earliest row wins.
            For k = 1 To ScheduleControl.ListCount
                If ScheduleControl.ItemCargo(k) = cargo Then 'if the cargo matches
                    ScheduleControl.Selected = k
                    ' TopRow is one lower than the row index used by ItemCargo; the callers read
                    ' ItemCargo(TopRow + 1), so this restores the same top row.
                    ScheduleControl.TopRow = k - 1
                    Exit Sub
                End If
            Next k
        End If
        ' This is reached when no row matched, or when the search was skipped. With more than one
        ' row, the view resets to the top.
        If ScheduleControl.ListCount > 1 Then
            ScheduleControl.TopRow = 0
            ScheduleControl.Selected = 0
        End If
    End Sub

    ''' <summary>
    ''' Moves the bars of rows with the same cargo into one row, then jumps back to the previous top item
    ''' </summary>
    Public Sub MergeDuplicateRows()
        _isDirty = True
        ' The cargo of the current top row is captured before rows are deleted, so the view can
        ' return to it afterwards.
        Dim cellid As String = StringDecoder.DecodeString("", 60944) 'if just resorting
        If ScheduleControl.ListCount > 0 Then cellid = ScheduleControl.ItemCargo(ScheduleControl.TopRow + 1)
        Reporting.MainForm.AppContext.Refresh()
        Dim jc, jText As Integer
        ' Each bar's properties are held here while it is moved. Slots 8 and 11 both take BarText
        ' and slot 9 stays empty; the colours go to jc and jText as Win32 values.
        Dim jBarInfo(13) As String
        Dim A, Q, k As Short

        Cursor = Cursors.WaitCursor
        If ScheduleControl.ListCount > 1 Then
jResort:
            ' Only neighbouring rows are compared, so rows sharing cargo must already sit next to
            ' each other to be merged.
            For A = 2 To ScheduleControl.ListCount
                If ScheduleControl.ItemCargo(A - 1) = ScheduleControl.ItemCargo(A) Then
                    ' A duplicate row with no bars is neither merged nor deleted.
                    If ScheduleControl.BarCount(A) > 0 Then
                        ' BarCount(A) passes are made, and each pass reads and deletes bar 1 of
                        ' row A, then re-adds it to row A - 1 under the index Q returned there.
                        For k = 1 To ScheduleControl.BarCount(A)

                            jBarInfo(1) = ScheduleControl.BarKeyID(A, 1)
                            jBarInfo(2) = ScheduleControl.BarDateStart(A, 1)
                            jBarInfo(3) = ScheduleControl.BarDateEnd(A, 1)
                            jBarInfo(4) = ScheduleControl.BarTimeStart(A, 1)
                            jBarInfo(5) = ScheduleControl.BarTimeEnd(A, 1)
                            jBarInfo(6) = ScheduleControl.BarEndImage(A, 1)
                            jBarInfo(7) = ScheduleControl.BarStyle(A, 1)
                            jBarInfo(8) = ScheduleControl.BarText(A, 1)
                            jc = ColorTranslator.ToWin32(ScheduleControl.BarBackColor(A, 1))
                            jText = ColorTranslator.ToWin32(ScheduleControl.BarForeColor(A, 1))
                            jBarInfo(10) = ScheduleControl.BarSubText(A, 1)
                            jBarInfo(11) = ScheduleControl.BarText(A, 1)
                            jBarInfo(12) = ScheduleControl.BarReadOnly(A, 1)
                            jBarInfo(13) = ScheduleControl.BarStartImage(A, 1)
                            ScheduleControl.DeleteTimeBar(A, 1)
                            Q = ScheduleControl.AddTimeBar(A - 1, jBarInfo(4), jBarInfo(5), jBarInfo(2), jBarInfo(3))
                            ScheduleControl.BarKeyID(A - 1, Q) = jBarInfo(1)
                            ScheduleControl.BarEndImage(A - 1, Q) = jBarInfo(6)
                            ScheduleControl.BarStyle(A - 1, Q) = jBarInfo(7)
                            ScheduleControl.BarText(A - 1, Q) = jBarInfo(8)
                            ScheduleControl.BarBackColor(A - 1, Q) = jc
                            ScheduleControl.BarForeColor(A - 1, Q) = jText
                            ScheduleControl.BarSubText(A - 1, Q) = jBarInfo(10)
                            ScheduleControl.BarText(A - 1, Q) = jBarInfo(11)
                            ScheduleControl.BarReadOnly(A - 1, Q) = jBarInfo(12)
                            ScheduleControl.BarStartImage(A - 1, Q) = jBarInfo(13)

                        Next k
                        ' After its bars are moved the duplicate row is removed. The scan restarts
                        ' from row 2 because the row indices after A have shifted; each restart
                        ' removes a row, so the loop ends.
                        ScheduleControl.DeleteItem(A)
                        GoTo jResort
                    End If
                End If
            Next A
        End If
        ' The row saved at the start is restored, then the bar colours are reapplied.
        SelectRowByCargo(cellid)
        ScheduleControl.Visible = True

        ApplyColorBars()

        Cursor = Cursors.Arrow
        _isDirty = False

    End Sub

    ''' <summary>
    ''' Moves each bar found by its row order into a row below its own, then jumps back to the previous top item
    ''' </summary>
    ''' <param name="onlyRow">when greater than zero only this row is sorted</param>
    Public Sub ResortBars(Optional ByVal onlyRow As Integer = 0)
        _isDirty = True
        Me.Cursor = Cursors.WaitCursor
        Dim cellid As String = StringDecoder.DecodeString("", 60944) 'if just resorting
        ' As in MergeDuplicateRows, the top row's cargo is kept for restoring the view at the end.
        If ScheduleControl.ListCount > 0 Then cellid = ScheduleControl.ItemCargo(ScheduleControl.TopRow + 1)
        Reporting.MainForm.AppContext.StatusLabel.Text = StringDecoder.DecodeString("", 58879)
        Reporting.MainForm.AppContext.Refresh()
        ScheduleControl.ConflictOffset = -1

        Dim jc, jText As Integer
        Dim jBarInfo(13) As String

        Dim A, Q, k, ThisOrder As Short
        Dim n As Integer
        ThisOrder = 1
        k = 0
        n = Reporting.MainForm.AppContext.RowOrderBase + AppSettings.ToDayNumber(Reporting.MainForm.AppContext.DatePicker.Value) 'roworder
        ' An extra row is appended so that ThisOrder + 1 exists when the last real row is
        ' processed. It is removed again after the loop.
        ScheduleControl.AddItem(StringDecoder.DecodeString("", 62853))

        ' ListCount is re-read on each pass, so rows inserted during the loop are visited as well.
        Do While ThisOrder < ScheduleControl.ListCount + 1
            ' With onlyRow set, every other row is skipped, though the loop still walks them all.
            If onlyRow > 0 And Not (ThisOrder = onlyRow) Then
                'if trying to go to a different bar
            Else
                'Get info of first bar with order
                For k = 1 To ScheduleControl.BarCount(ThisOrder)
                    ' A positive result means a bar matching ThisOrder was found in this row. The
                    ' bar is then copied, deleted and re-created in the row below.
                    A = ScheduleControl.FindFirstBar(ThisOrder, k, ThisOrder)

                    If A > 0 Then 'if found a bar with this roworder

                        jBarInfo(1) = ScheduleControl.BarKeyID(ThisOrder, A)
                        jBarInfo(2) = ScheduleControl.BarDateStart(ThisOrder, A)
                        jBarInfo(3) = ScheduleControl.BarDateEnd(ThisOrder, A)
                        jBarInfo(4) = ScheduleControl.BarTimeStart(ThisOrder, A)
                        jBarInfo(5) = ScheduleControl.BarTimeEnd(ThisOrder, A)
                        jBarInfo(6) = ScheduleControl.BarEndImage(ThisOrder, A)
                        jBarInfo(7) = ScheduleControl.BarStyle(ThisOrder, A)
                        jBarInfo(8) = ScheduleControl.BarText(ThisOrder, A)
                        jc = ColorTranslator.ToWin32(ScheduleControl.BarBackColor(ThisOrder, A))
                        jText = ColorTranslator.ToWin32(ScheduleControl.BarForeColor(ThisOrder, A))
                        jBarInfo(10) = ScheduleControl.BarSubText(ThisOrder, A)
                        jBarInfo(11) = ScheduleControl.BarText(ThisOrder, A)
                        jBarInfo(12) = ScheduleControl.BarReadOnly(ThisOrder, A)
                        jBarInfo(13) = ScheduleControl.BarStartImage(ThisOrder, A)
                        ScheduleControl.DeleteTimeBar(ThisOrder, A)

                        ' If the next row belongs to different cargo, an empty row is inserted
                        ' below and given this row's cargo, so the moved bar stays with its cargo.
                        If Not ScheduleControl.ItemCargo(ThisOrder + 1) = ScheduleControl.ItemCargo(ThisOrder + 1 - 1) Then
                            ScheduleControl.InsertItem("", ThisOrder + 1)
                            ScheduleControl.ItemCargo(ThisOrder + 1) = ScheduleControl.ItemCargo(ThisOrder)
                        End If
                        ' AddKeyTimeBar carries the key ID with the new bar, so only the remaining
                        ' properties are set afterwards.
                        Q = ScheduleControl.AddKeyTimeBar(ThisOrder + 1, jBarInfo(4), jBarInfo(5), jBarInfo(2), jBarInfo(3), jBarInfo(1))
                        ScheduleControl.BarEndImage(ThisOrder + 1, Q) = jBarInfo(6)
                        ScheduleControl.BarStyle(ThisOrder + 1, Q) = jBarInfo(7)
                        ScheduleControl.BarText(ThisOrder + 1, Q) = jBarInfo(8)
                        ScheduleControl.BarBackColor(ThisOrder + 1, Q) = jc
                        ScheduleControl.BarForeColor(ThisOrder + 1, Q) = jText
                        ScheduleControl.BarSubText(ThisOrder + 1, Q) = jBarInfo(10)
                        ScheduleControl.BarText(ThisOrder + 1, Q) = jBarInfo(11)
                        ScheduleControl.BarReadOnly(ThisOrder + 1, Q) = jBarInfo(12)
                        ScheduleControl.BarStartImage(ThisOrder + 1, Q) = jBarInfo(13)

                        A = ScheduleControl.FindNextBar(ThisOrder, k, ThisOrder)
                        ' After a bar is removed, k is stepped back so the next pass examines the
                        ' same bar index again.
                        k -= 1

                    End If
                Next k

            End If
            ThisOrder += 1
        Loop

        ' This removes the extra row appended before the loop.
        ScheduleControl.DeleteItem(ScheduleControl.ListCount)
        Reporting.MainForm.AppContext.StatusLabel.Text = ""
        ScheduleControl.Visible = True

        SelectRowByCargo(cellid)
        ApplyColorBars()

        Cursor = Cursors.Arrow
        _isDirty = False
    End Sub

    ''' <summary>
    ''' Opens the entry dialog without a filter
    ''' </summary>
    Public Sub ShowEntryDialog()
        Dim f As New ScheduleForm2
        With f
            ' The entry is loaded with zero, -1 and empty strings before the dialog is shown.
            .LoadEntry(0, -1, "", "")
        End With
        ' If loading already disposed the form, it is not shown.
        If Not f.IsDisposed Then f.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        f.Dispose()
    End Sub

#End Region

End Class
