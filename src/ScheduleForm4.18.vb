' A Windows form partial that shows hover tooltips for a schedule control and opens dialogs from
' its menus and buttons. When the pointer moves over the list column, the handler works out which
' list row is under it, reads that row's records through SQL_Read_DataSet using the row's cargo,
' fills a title template and a tip template with record fields, and shows the result as a balloon
' tooltip. Four click handlers open one of two modal dialogs and then refresh the schedule if
' AppSettings.SelectedIds is non-empty. UpdateToolTip keeps a delimited list in
' AppSettings.Caption and shows how many entries it holds, and ClearState empties that list.
' _lastHoverRow persists between mouse moves, so a row's tooltip is rebuilt only when the hovered
' row changes.
Imports JallaTo

Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only x positions left of ListWidth are handled; anywhere else the tooltip is hidden and
    ''' _lastHoverRow is reset to 0, so re-entering the same row rebuilds its tip.
    ''' </summary>
    Private Sub OnScheduleMouseMove(ByVal sender As Object, ByVal e As AxCTSCHEDULELib._DctScheduleEvents_MouseMoveEvent) Handles ScheduleControl.MouseMoveEvent
        If e.x < ScheduleControl.ListWidth Then
            Dim rowPosition As Double
            Dim headerHeight As Integer

            headerHeight = ScheduleControl.TitleHeight + 0
            ' The row is 1-based and offset by TopRow. Example: TitleHeight 20, _rowHeight 16, y
            ' 53, TopRow 0 gives Floor((53 - 20 - 1) / 16) = 2, plus 1, so row 3.
            rowPosition = Math.Floor((e.y - headerHeight - 1) / _rowHeight) + 1 + ScheduleControl.TopRow
            ' Rows outside 1..ListCount are ignored, and comparing with _lastHoverRow skips the
            ' database read while the pointer stays within one row.
            If (rowPosition >= ScheduleControl.TopRow And rowPosition > 0 And rowPosition <= ScheduleControl.ListCount) And _lastHoverRow <> CShort(rowPosition) Then
                _lastHoverRow = CShort(rowPosition)
                Dim eventRow As DataRow
                ' Any earlier tip is hidden first and stays hidden if the new tip comes out empty.
                _groupToolTip.Active = False

                Try
                    Dim titlePrefix As String = ""
                    Dim tipPrefix As String = ""
                    Dim separatorPos As Integer

                    ' AppSettings.Database is split at the first separator: the text before it is
                    ' the title template and the text after it is the tip template. With no
                    ' separator the tip template is empty, so no tooltip is shown. InStr is
                    ' 1-based, so Substring(0, separatorPos - 1) stops just before the separator.
                    separatorPos = InStr(AppSettings.Database, StringDecoder.DecodeString("", 60622), CompareMethod.Binary)
                    If separatorPos > 0 Then
                        titlePrefix = AppSettings.Database.Substring(0, separatorPos - 1)
                        tipPrefix = AppSettings.Database.Substring(separatorPos)
                    Else
                        titlePrefix = AppSettings.Database
                        tipPrefix = ""
                    End If

                    Dim title As String = "" ' Title string
                    Dim tip As String = "" ' Tip string

                    ' Single quotes in the row's ItemCargo are doubled before it is appended to
                    ' the query text, so a quote cannot end a string literal early.
                    Dim rows() As DataRow = SQL_Read_DataSet(StringDecoder.DecodeString("", 63132) & Replace(ScheduleControl.get_ItemCargo(CShort(rowPosition)), "'", "''"), Nothing, False, False, False, False).Tables(0).Select()

                    ' title and tip are rebuilt from the templates for each record, so only the
                    ' last record's text survives the loop. With no records both stay empty and
                    ' nothing is shown.
                    For Each eventRow In rows
                        title = "" & titlePrefix & StringDecoder.DecodeString("", 61491)
                        tip = "" & tipPrefix & StringDecoder.DecodeString("", 61491)

                        ' Each Replace swaps one placeholder for one column. The first column is
                        ' inserted as read; the rest pass through AppSettings.CleanValue. A value
                        ' that contains a later placeholder would be replaced again by the later
                        ' step.
                        title = Replace(title, StringDecoder.DecodeString("", 58462), Convert.ToString(eventRow(StringDecoder.DecodeString("", 58281))))
                        title = Replace(title, StringDecoder.DecodeString("", 57535), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 61316))) & ""))
                        title = Replace(title, StringDecoder.DecodeString("", 58924), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 63501)))))
                        ' In the title, the trailing Replace of the separator runs on the whole
                        ' title built so far. In the tip, the matching Replace runs only on this
                        ' column's value.
                        title = Replace(title, StringDecoder.DecodeString("", 57376), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 60542))))).Replace(StringDecoder.DecodeString("", 60622), StringDecoder.DecodeString("", 61491))
                        title = Replace(title, StringDecoder.DecodeString("", 59660), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 62508)))))
                        title = Replace(title, StringDecoder.DecodeString("", 60839), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 58488)))))
                        title = Replace(title, StringDecoder.DecodeString("", 63278), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 59205)))))
                        title = Replace(title, StringDecoder.DecodeString("", 57557), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 62828)))))
                        title = Replace(title, StringDecoder.DecodeString("", 61907), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 58466)))))
                        title = Replace(title, StringDecoder.DecodeString("", 60510), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 59435)))))
                        title = Replace(title, StringDecoder.DecodeString("", 57979), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 61322)))))
                        title = Replace(title, StringDecoder.DecodeString("", 61057), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 57739)))))
                        title = Replace(title, StringDecoder.DecodeString("", 58077), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 57814)))))

                        title = "" & title
                        tip = Replace(tip, StringDecoder.DecodeString("", 58462), Convert.ToString(eventRow(StringDecoder.DecodeString("", 58281))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 57535), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 61316)))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 58924), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 63501)))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 57376), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 60542)))).Replace(StringDecoder.DecodeString("", 60622), StringDecoder.DecodeString("", 61491)))
                        tip = Replace(tip, StringDecoder.DecodeString("", 59660), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 62508)))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 60839), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 58488)))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 63278), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 59205)))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 57557), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 62828)))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 61907), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 58466)))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 60510), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 59435)))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 57979), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 61322)))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 61057), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 57739)))))
                        tip = Replace(tip, StringDecoder.DecodeString("", 58077), AppSettings.CleanValue("" & Convert.ToString(eventRow(StringDecoder.DecodeString("", 57814)))))
                        tip = "" & tip
                        ' The trims run in order: whitespace, then null characters, then spaces,
                        ' then commas, and only at the two ends. Example: "a, " becomes "a," after
                        ' Trim() and "a" after Trim(","c).
                        tip = tip.Trim()
                        tip = tip.Trim(Chr(0))
                        tip = tip.Trim(" "c)
                        tip = tip.Trim(","c)
                    Next

                    If Len(tip) > 0 Then
                        ' Tips longer than 1250 characters are cut to 1250 and a suffix is added.
                        ' A second suffix is then appended to every tip. The balloon stays up for
                        ' 15 seconds and reshows after 1 ms.
                        If Len(tip) > 1250 Then tip = Mid(tip, 1, 1250) & StringDecoder.DecodeString("", 60836)
                        tip &= StringDecoder.DecodeString("", 62031)
                        _groupToolTip.Active = True
                        _groupToolTip.AutoPopDelay = 15000
                        _groupToolTip.ReshowDelay = 1
                        _groupToolTip.ToolTipIcon = ToolTipIcon.Info
                        _groupToolTip.UseAnimation = False
                        _groupToolTip.UseFading = False
                        _groupToolTip.IsBalloon = True
                        _groupToolTip.ToolTipTitle = title
                        _groupToolTip.SetToolTip(ScheduleControl, tip)
                    End If

                Catch ex As Exception
                    ' A failed query or substitution is reported with Err.Description.
                    ' _lastHoverRow is already set by then, so the same row is not retried until
                    ' the pointer leaves it.
                    MsgBox(StringDecoder.DecodeString("", 61975) & Err.Description)
                End Try


            End If
        Else
            _groupToolTip.Active = False
            _lastHoverRow = 0
        End If
    End Sub

    ''' <summary>
    ''' OptionsForm2 is loaded with schedule index 0 and shown modally. The wait cursor stays on
    ''' this form while the dialog is open, and the dialog is disposed before the refresh check.
    ''' </summary>
    Private Sub OpenEditDialog()

        Dim result As System.Windows.Forms.DialogResult
        Me.Cursor = Cursors.WaitCursor
        Dim optionsForm As New OptionsForm2
        Dim scheduleIndex As Integer

        With optionsForm
            scheduleIndex = 0
            .LoadSchedule(scheduleIndex)
            result = .ShowDialog()
            .Dispose()
            Me.Cursor = Cursors.Arrow

            ' Whether to refresh depends only on AppSettings.SelectedIds after the dialog closes.
            If Len(AppSettings.SelectedIds) > 0 Then
                RefreshSchedule(False)
            Else
                Exit Sub
            End If

        End With

    End Sub

    ''' <summary>
    ''' Same flow as OpenEditDialog, but with MainForm4 and ShowRecord(0).
    ''' </summary>
    Private Sub OpenOtherDialog()
        Dim result As System.Windows.Forms.DialogResult
        Me.Cursor = Cursors.WaitCursor
        Dim recordForm As New MainForm4
        Dim recordIndex As Integer

        With recordForm
            recordIndex = 0
            .ShowRecord(recordIndex)
            result = .ShowDialog()
            .Dispose()
            Me.Cursor = Cursors.Arrow

            If Len(AppSettings.SelectedIds) > 0 Then
                RefreshSchedule(False)
            Else
                Exit Sub
            End If
        End With
    End Sub

    ''' <summary>
    ''' Both AboutMenuItem and AddGroupFromMenu clicks open the OptionsForm2 dialog.
    ''' </summary>
    Private Sub OnEditMenuClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        OpenEditDialog()
    End Sub

    Private Sub OnEditButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddGroupFromMenu.Click
        OpenEditDialog()
    End Sub

    ''' <summary>
    ''' Both AddResourceMenuItem and AddResourceFromMenu clicks open the MainForm4 dialog.
    ''' </summary>
    Private Sub OnDeleteMenuClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddResourceMenuItem.Click
        OpenOtherDialog()
    End Sub

    Private Sub OnDeleteButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddResourceFromMenu.Click
        OpenOtherDialog()
    End Sub

    ''' <summary>
    ''' Adds AppSettings.PageSize to the delimited AppSettings.Caption list if it is not already
    ''' there, then shows the number of entries as the schedule tooltip.
    ''' </summary>
    Private Sub UpdateToolTip()
        Dim entryCount As Integer
        Dim i0 As Short

        Try
            AppSettings.BatchSize = 0

            ' The tooltip is switched off before any setting changes. If an error occurs before it
            ' is switched back on, it stays hidden.
            _scheduleToolTip.Active = False

            ' Wrapping both sides in the delimiter matches whole entries only. Writing the
            ' delimiter as D: Caption "" gives "DD", which lacks "D5D", so Caption becomes "D5". A
            ' second call with 5 finds "D5D" in "DD5D" and adds nothing. A call with 15 looks for
            ' "D15D", does not find it, and Caption becomes "D5D15".
            If Not (StringDecoder.DecodeString("", 60849) & AppSettings.Caption & StringDecoder.DecodeString("", 60849)).Contains(StringDecoder.DecodeString("", 60849) & AppSettings.PageSize & StringDecoder.DecodeString("", 60849)) Then
                AppSettings.Caption = AppSettings.Caption & StringDecoder.DecodeString("", 60849) & AppSettings.PageSize
            End If

            _scheduleToolTip.Active = True
            _scheduleToolTip.AutoPopDelay = 15000
            _scheduleToolTip.ReshowDelay = 1
            _scheduleToolTip.ToolTipIcon = ToolTipIcon.Info
            _scheduleToolTip.UseAnimation = False
            _scheduleToolTip.UseFading = False
            _scheduleToolTip.IsBalloon = True

            ' Every appended entry brings exactly one leading delimiter, so counting delimiter
            ' characters counts entries. "D5D15" gives 2.
            For i0 = 0 To Len(AppSettings.Caption) - 1
                If AppSettings.Caption.Substring(i0, 1) = StringDecoder.DecodeString("", 60849) Then entryCount = entryCount + 1
            Next
            _scheduleToolTip.ToolTipTitle = StringDecoder.DecodeString("", 63455)
            _scheduleToolTip.SetToolTip(ScheduleControl, "" & entryCount & StringDecoder.DecodeString("", 60213))

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 62326) & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the schedule tooltip and empties Caption, so the next UpdateToolTip starts counting
    ''' from zero. DisplayOnly is set to match AppSettings.CacheReady.
    ''' </summary>
    Private Sub ClearState()

        _scheduleToolTip.Active = False
        AppSettings.Caption = ""
        ScheduleControl.DisplayOnly = AppSettings.CacheReady


    End Sub

End Class
