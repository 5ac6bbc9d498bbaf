' Handles events raised by the schedule ActiveX control on this form. Double-clicking a list row
' opens a record dialog, right-clicking shows one of two context menus, rows after a given item
' can be folded into it, and week numbers are appended to the ruler text. Before showing modal
' dialogs, the handlers stop a timer (RefreshTimer2 or the control's own) and do not restart it
' here. Afterwards they refresh the schedule only when AppSettings.SelectedIds is non-empty.
Imports System.Drawing.Printing, System.Data.OleDb, System.Globalization, System.IO, System.Math, System.Windows.Forms, AxCTSCHEDULELib, System.Threading, System.Data.SqlClient, System.Collections.Generic, System.Diagnostics.Process, System.Text

Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

#Region " Class Level Declarations "
#End Region

    Private Sub OnListDoubleClick(ByVal sender As Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_ListDblClickEvent) Handles ScheduleControl.ListDblClick
        Dim recordForm As MainForm4
        ' The mouse X is made relative to the app context and form left edges and compared with
        ' ListWidth, so only double-clicks over the list pane act.
        If (MousePosition.X - Reporting.MainForm.AppContext.Left - Me.Left) < ScheduleControl.ListWidth Then
            RefreshTimer2.Enabled = False
            ' Both the clicked row and the selected row (ListIndex) are tested, and rows whose
            ' cargo begins with the decoded marker character are ignored.
            If e.nIndex <> 0 And Mid(ScheduleControl.get_ItemCargo(e.nIndex), 1, 1) <> StringDecoder.DecodeString("", 60944) Then
                If ScheduleControl.ListIndex > 0 Then
                    If Mid(ScheduleControl.get_ItemCargo(ScheduleControl.ListIndex), 1, 1) <> StringDecoder.DecodeString("", 60944) Then

                        recordForm = New MainForm4
                        ' The row's cargo is the record id and must parse as Int32, or
                        ' Convert.ToInt32 throws.
                        recordForm.ShowRecord(Convert.ToInt32(ScheduleControl.get_ItemCargo(ScheduleControl.ListIndex)))
                        recordForm.ShowDialog()
                        ' A form shown with ShowDialog is not disposed on close, so it is disposed
                        ' explicitly here.
                        recordForm.Dispose()
                        If Len(AppSettings.SelectedIds) > 0 Then
                            Me.RefreshSchedule(False)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub ShowContextMenu()
        ' In auto-refresh mode, the selected row's cargo is stored as an integer in
        ' AppSettings.PageSize before the bar menu is shown.
        If _autoRefresh Then
            AppSettings.PageSize = CInt(ScheduleControl.get_ItemCargo(ScheduleControl.ListIndex))
            BarContextMenu.Show(Reporting.MainForm.AppContext, MousePosition.X - Reporting.MainForm.AppContext.Left + 6, MousePosition.Y - Reporting.MainForm.AppContext.Top - 29)
        Else
            ' Each of these nine items simply mirrors EnableAllMenuItem.Enabled on the main
            ' context.
            AddGroupFromMenu.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
            AddResourceFromMenu.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
            PropertiesMenuItem.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
            CopyMenuItem.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
            DuplicateMenuItem.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
            LockBarMenuItem.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
            EleventhMenuItem.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
            FourteenthMenuItem.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
            CopyBarMenuItem.Enabled = Reporting.MainForm.AppContext.EnableAllMenuItem.Enabled
            ' Unlike the bar menu, the Y offset also subtracts ScheduleControl.Top.
            ScheduleContextMenu.Show(Reporting.MainForm.AppContext, MousePosition.X - Reporting.MainForm.AppContext.Left + 6, MousePosition.Y - Reporting.MainForm.AppContext.Top - ScheduleControl.Top - 29)
        End If
    End Sub

    Private Sub MergeEmptyItems(ByVal itemIndex As Short)
        ' The merged text starts with the decoded prefix followed by this row's cargo without its
        ' first character.
        Dim mergedCargo As String = String.Concat(StringDecoder.DecodeString("", 60849), ScheduleControl.get_ItemCargo(itemIndex).Substring(1))
        Dim index As Long
        ' Rows after itemIndex are scanned. Each row not starting with the marker is overwritten
        ' with a placeholder value, and the scan stops at a row starting with the marker.
        For index = itemIndex + 1 To ScheduleControl.ListCount
            If Mid(ScheduleControl.get_ItemCargo(CShort(index)), 1, 1) <> StringDecoder.DecodeString("", 60944) Then
                ScheduleControl.set_ItemCargo(CShort(index), StringDecoder.DecodeString("", 61657))
            Else
                If ScheduleControl.get_ItemCargo(CShort(index)).Substring(0, 1) = StringDecoder.DecodeString("", 60944) Then
                    Exit For
                End If
                mergedCargo = String.Concat(mergedCargo, StringDecoder.DecodeString("", 60849), ScheduleControl.get_ItemCargo(CShort(index)).Substring(1))
                ScheduleControl.set_ItemCargo(CShort(index), StringDecoder.DecodeString("", 61657))
            End If
        Next index

        ' Placeholder rows are deleted at itemIndex + 1 repeatedly, because each deletion shifts
        ' the next row into that position.
        Do While ScheduleControl.get_ItemCargo(CShort(itemIndex + 1)) = StringDecoder.DecodeString("", 61657)
            ScheduleControl.DeleteItem(CShort(itemIndex + 1))
        Loop

        ScheduleControl.set_ItemData(itemIndex, 0)

        ScheduleControl.set_CellPicture(itemIndex, 1, 8)
    End Sub

    Private Sub UpdateRuler(ByVal sender As Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_ValuePointEvent) Handles ScheduleControl.ValuePoint
        If Len(_filterText) > 7 Then
            ' _filterText is parsed as a date, reformatted to short-date form with a decoded
            ' suffix, and parsed again.
            Dim filterStart As Date = CDate(FormatDateTime(CDate(_filterText), DateFormat.ShortDate) & StringDecoder.DecodeString("", 61104))
            Dim weekIndex As Integer
            Dim dayCount As Double
            Dim startDate As Date
            Dim isWholeWeek As Boolean

            startDate = filterStart
            dayCount = DateDiff(DateInterval.Day, startDate, AppSettings.DateFromNumber(e.nValue1))
            ' CInt rounds to the nearest integer, so isWholeWeek is true only when dayCount is an
            ' exact multiple of 7. For example, 14 gives week 2 and is whole, while 10 gives 10/7
            ' ≈ 1.43, rounds to 1, and is not whole.
            weekIndex = CInt(dayCount / 7)
            isWholeWeek = dayCount / 7 = weekIndex
            If isWholeWeek = True Then
                If IsNumeric(ScheduleControl.RulerText) = True Then
                    ' The value is wrapped into 0..51, so 53 becomes 1 and -3 becomes 49. The
                    ' label shows weekIndex + 1.
                    If weekIndex > 51 Then weekIndex = weekIndex - 52
                    If weekIndex < 0 Then weekIndex = weekIndex + 52
                    ScheduleControl.RulerText = ScheduleControl.RulerText & StringDecoder.DecodeString("", 58050) & CStr(weekIndex + 1) & StringDecoder.DecodeString("", 59505)
                End If
            End If
        Else
            ' Without a filter date, only Mondays get a label.
            If Weekday(AppSettings.DateFromNumber(e.nValue1), FirstDayOfWeek.Monday) = 1 Then
                Dim weekNumber As Integer = 0
                If _isFiltered2 = False Then
                    ' Weeks start on Monday, and the first week of the year is the first with four
                    ' days in the new year.
                    weekNumber = DatePart(DateInterval.WeekOfYear, AppSettings.DateFromNumber(e.nValue1), FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays)
                    If weekNumber = 51 Or weekNumber = 52 Or weekNumber = 53 Or weekNumber = 54 Then
                        ' If the date one week later falls in week 2, this year-end week is
                        ' relabelled week 1.
                        If DatePart(DateInterval.WeekOfYear, AppSettings.DateFromNumber(e.nValue1 + 7), FirstDayOfWeek.Monday, FirstWeekOfYear.FirstFourDays) = 2 Then weekNumber = 1
                    End If
                Else
                    ' When filtered, weeks start on Sunday and week 1 is the week containing
                    ' January 1. Values above 53 are reduced by 53.
                    weekNumber = DatePart(DateInterval.WeekOfYear, AppSettings.DateFromNumber(e.nValue1), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                    If weekNumber > 53 Then weekNumber = weekNumber - 53
                    If weekNumber = 51 Or weekNumber = 52 Or weekNumber = 53 Or weekNumber = 54 Then
                        If DatePart(DateInterval.WeekOfYear, AppSettings.DateFromNumber(e.nValue1 + 7), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) = 2 Then weekNumber = 1
                    End If
                End If
                If IsNumeric(ScheduleControl.RulerText) = True Then ScheduleControl.RulerText = ScheduleControl.RulerText & StringDecoder.DecodeString("", 58050) & CStr(weekNumber) & StringDecoder.DecodeString("", 59505)
            End If
        End If
    End Sub

    Private Sub OnMenuClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles BarAddedMenu.Closing
        ' RemoveNonNumericBars is called every time BarAddedMenu closes, whether or not an item
        ' was chosen.
        RemoveNonNumericBars()
    End Sub

    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As EventArgs) Handles BarInfoMenuItem.Click
        OpenScheduleEditor()
    End Sub

    Private Sub OpenScheduleEditor()
        ' The control's timer is stopped before the modal editor opens and is not restarted in
        ' this method.
        ScheduleControl.StopTimer()
        Dim editor As ScheduleForm2 = New ScheduleForm2
        editor.LoadEntry(0, -1, "", "")
        ' The editor is loaded with the clicked bar's stored start and end dates and times and its
        ' cargo.
        editor.LoadEvent(_barDateStart, _endDate, _startTime, _endTime, _barCargo, "", 0, True, 0, False)
        ' The dialog is shown only if the editor was not disposed while loading.
        If editor.IsDisposed = False Then
            editor.ShowDialog()
        End If
        editor.Dispose()
        editor = Nothing
        If Not Len(AppSettings.SelectedIds) > 0 Then Exit Sub
        Me.RefreshSchedule(False)
    End Sub

    Private Sub OnNavigateForward(ByVal sender As Object, ByVal e As EventArgs) Handles EditMenuItem2.Click
        ' The same method is called with AppSettings.BatchSize here and with 0 from the other menu
        ' item, with both flags False.
        ApplyScheduleChange(AppSettings.BatchSize, False, False)
    End Sub

    Private Sub OnNavigateToday(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteMenuItem.Click
        ApplyScheduleChange(0, False, False)
    End Sub
End Class
