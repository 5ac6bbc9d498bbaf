' Shows scheduled events in a calendar control as a day grid, colours the days and opens the
' dialogs for adding, editing, searching and printing entries. ConfigureCalendar sets colours,
' names and the visible range from the page's settings. LoadEvents calls it, queries the events
' for that range into the form-level dataset and writes each event into the text of every day it
' covers. LoadSpecialDays then paints the day backgrounds. The mouse handlers read that day text
' and dataset back: hovering shows a tooltip, and double-clicking opens an edit or search dialog
' through a timer, and both dialogs reload the events afterwards.
Imports AxCTCALENDARLib

Public Class CalendarForm

#Region "Objects"

    ''' <summary>
    ''' One tooltip serves the whole calendar; Calendar_DateOver resets its text and settings on
    ''' each hover.
    ''' </summary>
    Dim CTButtonToolTip As New ToolTip
    ''' <summary>
    ''' Month of the selected date for which weekday backgrounds were last painted; zero forces
    ''' LoadSpecialDays to repaint them.
    ''' </summary>
    Dim iSelectedMonth As Integer
    ''' <summary>
    ''' These three colours hold their defaults until ConfigureCalendar replaces them with numeric
    ''' Win32 colour settings of the current display page.
    ''' </summary>
    Private prCol As Color = Color.LightGreen
    Private clrWeekend As Color = Color.LightYellow
    Private clrSpecialDay As Color = Color.LightBlue
    ''' <summary>
    ''' Result of the last event query; LoadEvents fills it, ClearCalendar drops it, and
    ''' Calendar_DateOver does nothing while it is Nothing.
    ''' </summary>
    Private ds As DataSet
#End Region


#Region "Control Procedures"

    Private Sub cmdToday_Click()
        ConfigureCalendar()
        ' Weekday counts from Sunday, so subtracting it lands on the Saturday before the picker's
        ' date, for example a Wednesday moves back four days.
        Calendar.ShowDate(AppSettings.ToDayNumber(DateAdd("d", -Weekday(Reporting.MainForm.AppContext.DatePicker.Value), Reporting.MainForm.AppContext.DatePicker.Value)), True)
    End Sub

    Public Sub ClearCalendar()
        Calendar.ClearDays() : ds = Nothing
    End Sub

    Public Sub ConfigureCalendar()
        ' A setting that is missing or not numeric falls back to the same default the field starts
        ' with.
        If IsNumeric(AppSettings.SettingValue(MyGV_strCalendarAppearanceSettings & AppSettings.DisplayPage)) Then prCol = ColorTranslator.FromWin32(AppSettings.SettingValue(MyGV_strCalendarAppearanceSettings & AppSettings.DisplayPage)) Else prCol = Color.LightGreen
        If IsNumeric(AppSettings.SettingValue(MyGV_strCalendarWeekendAppearanceSettings & AppSettings.DisplayPage)) Then clrWeekend = ColorTranslator.FromWin32(AppSettings.SettingValue(MyGV_strCalendarWeekendAppearanceSettings & AppSettings.DisplayPage)) Else clrWeekend = Color.LightYellow
        If IsNumeric(AppSettings.SettingValue(MyGV_strCalendarSpecialDateSettings & AppSettings.DisplayPage)) Then clrSpecialDay = ColorTranslator.FromWin32(AppSettings.SettingValue(MyGV_strCalendarSpecialDateSettings & AppSettings.DisplayPage)) Else clrSpecialDay = Color.LightBlue

        Calendar.WeekendColor = clrWeekend
        ' DateDiff returns the second date minus the first, so the start works out to today minus
        ' 550 days.
        Calendar.DateStart = AppSettings.ToDayNumber(Date.Today) - DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, -550, Date.Today), Date.Today)
        ' Here DateDiff gives -750, so the end is today plus 750 days.
        Calendar.DateEnd = AppSettings.ToDayNumber(Date.Today) - DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, 750, Date.Today), Date.Today)

        ' Number of days per displayed week row, seven unless the page sets its own count.
        Dim iDays As Short = 7
        If IsNumeric(AppSettings.SettingValue(MyGV_strCalendarAppearanceSettingsWorkdays & AppSettings.DisplayPage)) Then 'number of days
            iDays = AppSettings.SettingValue(MyGV_strCalendarAppearanceSettingsWorkdays & AppSettings.DisplayPage)
            ' With layout type "2" the count is lowered here and raised again when weekends are
            ' grouped below, so a setting of 5 ends up as 5; with no setting it ends up as 8.
            If AppSettings.SettingValue(MyGV_strCalendarAppearanceSettingsType) = "2" Then iDays = iDays - 1
        End If

        Calendar.MultiText = False : Calendar.DateTextWrap = True
        Calendar.TaskBarTop = 0 : Calendar.TaskBarHeight = 16 : Calendar.LockDateHeight = True

        If AppSettings.SettingValue(MyGV_strCalendarAppearanceSettingsType) = "2" Then
            Calendar.GroupWeekends = True : iDays += 1
        Else
            Calendar.GroupWeekends = False
        End If
        ' Moves the start forward from its weekday to day iDays of the same Monday-based week:
        ' with iDays 7 a Wednesday start (3) moves four days to Sunday, with iDays 5 it moves two
        ' days to Friday.
        Calendar.DateStart = Calendar.DateStart + iDays - Weekday(AppSettings.DateFromNumber(Calendar.DateStart), FirstDayOfWeek.Monday)

        ' Splits the space below the header evenly over the configured number of rows, six if none
        ' is set.
        If IsNumeric(AppSettings.SettingValue(MyGV_strCalendarAppearanceSettingsRows & AppSettings.DisplayPage)) Then Calendar.DateHeight = (Calendar.Height / 1 - Calendar.HeaderHeight) / CDec(AppSettings.SettingValue(MyGV_strCalendarAppearanceSettingsRows & AppSettings.DisplayPage)) Else Calendar.DateHeight = (Calendar.Height / 1 - Calendar.HeaderHeight) / 6

        Dim dn As String = ""
        ' Builds a newline-separated list of the twelve month names in the current culture, then
        ' cuts it one character short of its end.
        For i As Short = 1 To 12 : dn = dn & MonthName(i, False) & vbNewLine : Next
        Calendar.MonthNames = dn.Substring(0, (Len(dn) - 1))

        dn = ""
        ' Starting the week on Sunday lists the day names from Sunday to Saturday.
        For i As Short = 1 To 7 : dn = dn & WeekdayName(i, False, vbSunday) & vbNewLine : Next
        ' Only Saturday is shortened, and only for these three spellings; other day names stay
        ' full length.
        dn = dn.Replace("Samstag", "Sa") : dn = dn.Replace("Samedi", "Sa") : dn = dn.Replace("Saturday", "Sa")
        Calendar.DayNames = dn.Substring(0, (Len(dn) - 1))


        ' Prefixing "" turns a Nothing result into an empty string, so a missing or one-character
        ' translation keeps the culture's names.
        Dim sString As String = "" & AppSettings.Translation(MyGV_strLanguageFile, "10200")
        If Len(sString) > 1 Then
            Calendar.MonthNames = sString
        End If

        sString = "" & AppSettings.Translation(MyGV_strLanguageFile, "10240")
        If Len(sString) > 1 Then
            Calendar.DayNames = sString
        End If

    End Sub

    Public Sub LoadEvents()
        ' The calendar becomes display-only whenever the application is locked.
        If Calendar.DisplayOnly <> AppSettings.IsLocked Then Calendar.DisplayOnly = AppSettings.IsLocked

        If IsNumeric(AppSettings.SettingValue(MyGV_strCalendarAppearanceSettingsRows & AppSettings.DisplayPage)) Then Calendar.DateHeight = (Calendar.Height / 1 - Calendar.HeaderHeight) / CDec(AppSettings.SettingValue(MyGV_strCalendarAppearanceSettingsRows & AppSettings.DisplayPage)) Else Calendar.DateHeight = (Calendar.Height / 1 - Calendar.HeaderHeight) / 6

        ' The bar is shown at 0 of 100 here and rescaled to the row count once the query returns.
        LoadProgress.Minimum = 0 : LoadProgress.Value = 0 : LoadProgress.Maximum = 100 : LoadProgress.Visible = True : LoadProgress.Enabled() = True

        Try
            ConfigureCalendar()
            ' Days are cleared after reconfiguring so text from an earlier load never piles up on
            ' the new one.
            Calendar.ClearDays()

            ' The range end goes into the first quoted date and the range start into the second,
            ' both in the SQL date format.
            Dim statusSQL() As String = {MyGV_strSQLCalendarEntries & "'", AppSettings.DateFromNumber(Calendar.DateEnd).ToString(MyGV_strSQL_Format), "' AND '", AppSettings.DateFromNumber(Calendar.DateStart).ToString(MyGV_strSQL_Format), "'"}
            ds = AppSettings.QueryEvents(String.Concat(statusSQL), True, 9999999, "")

            Dim ctCalendar1 As AxctCalendar
            ctCalendar1 = Calendar
            LoadProgress.Maximum = ds.Tables(0).Rows.Count : LoadProgress.Value() = 0

            Dim dr As DataRow
            Dim oFunctions As New DateFormatter
            Dim iAnzahlTage As Integer, iDayPos As Integer, i As Integer
            Dim iStartTime As Integer, iEndTime As Integer
            Dim StrTagInformation As String

            ' Rows are visited in order of their start field, so a day's text lists events by
            ' start time.
            For Each dr In ds.Tables(0).Select("", MyGV_strFelderStart)
                LoadProgress.Value = LoadProgress.Value + 1
                iStartTime = AppSettings.MinutesFromMidnight(dr(MyGV_strFelderStart)) : iEndTime = AppSettings.MinutesFromMidnight(dr(MyGV_strFelderEnde))
                ' Number of calendar days between start and end date, zero for an event within one
                ' day.
                iAnzahlTage = AppSettings.ToDayNumber(dr(MyGV_strFelderEnde)) - AppSettings.ToDayNumber(dr(MyGV_strFelderStart))

                ' An event ending exactly at midnight does not reach the following day: 09:00
                ' Monday to 00:00 Wednesday gives 2 days, lowered to 1 so only Monday and Tuesday
                ' are marked, with the end read as 1440 minutes.
                If iAnzahlTage > 0 And iEndTime = 0 Then iAnzahlTage = iAnzahlTage - 1 : iEndTime = 1440

                For i = 0 To iAnzahlTage
                    iDayPos = AppSettings.ToDayNumber(dr(MyGV_strFelderStart)) + i
                    If iAnzahlTage = 1 And i = iAnzahlTage And iEndTime = 0 Then 'only one day

                    Else
                        If iAnzahlTage = 1 And iStartTime = 0 And iEndTime = 0 Then 'one day 24h event due to different timezone

                            StrTagInformation = "00:00-24:00"

                        ElseIf (iAnzahlTage = 0 Or (iAnzahlTage = 1 And iEndTime = 0)) Then ' one day due to event

                            ' A one-day event is prefixed with its start and end time in the
                            ' configured format, then a space.
                            StrTagInformation = CStr(String.Concat(Format(CDate(dr.Item(MyGV_strFelderStart)), AppSettings.DataFolder), "-", Format(CDate(dr.Item(MyGV_strFelderEnde)), AppSettings.DataFolder))) & " "
                        ElseIf i = 0 Then 'erster Tag
                            ' The first day of a multi-day event shows its start time followed by
                            ' "+".
                            StrTagInformation = "" & CStr(Format(CDate(dr.Item(MyGV_strFelderStart)), AppSettings.DataFolder)) + "+"

                        ElseIf i = iAnzahlTage Then

                            ' The last day shows "-" and the end time; days in between get no time
                            ' prefix.
                            StrTagInformation = "-" & CStr(Format(CDate(dr.Item(MyGV_strFelderEnde)), AppSettings.DataFolder)) & " "
                        Else
                            StrTagInformation = ""
                        End If
                        ' The row's rendered text follows the prefix; carriage returns become
                        ' spaces so each event stays on one line of the day text.
                        StrTagInformation = StrTagInformation & oFunctions.RenderTemplate("", 0, AppSettings.ManifestText, dr)
                        StrTagInformation = Replace(StrTagInformation, Chr(13), " ")
                        ' Appending keeps the events already written to this day, one per line.
                        ctCalendar1.DateText(iDayPos) = ctCalendar1.DateText(iDayPos) & StrTagInformation & vbNewLine

                        ctCalendar1.TaskBarColor1(iDayPos) = ColorTranslator.ToWin32(Color.LightGreen)

                        ' DateText2 holds the row's number for the first event of a day and is
                        ' replaced by a bullet once a second event arrives; Calendar_DateDblClick
                        ' relies on this to tell one event from several.
                        If Len(ctCalendar1.DateText2(iDayPos)) > 0 Then
                            ctCalendar1.DateText2(iDayPos) = ChrW(8226)
                        Else
                            ctCalendar1.DateText2(iDayPos) = dr(MyGV_strFelderNummer)
                        End If

                        ' Either branch adds one leading marker character, so each event written
                        ' to a day adds one more.
                        If Mid(ctCalendar1.DateText(iDayPos), 1, 1) = ChrW(9632) Then
                            ctCalendar1.DateText(iDayPos) = ChrW(9632) & ctCalendar1.DateText(iDayPos)
                        Else
                            ctCalendar1.DateText(iDayPos) = ChrW(9472) & ctCalendar1.DateText(iDayPos)
                        End If
                    End If

                Next
            Next

            ' Zeroing the cached month makes LoadSpecialDays repaint every weekday after this
            ' reload.
            oFunctions = Nothing : ctCalendar1 = Nothing : iSelectedMonth = 0
            LoadSpecialDays()

            Calendar.Refresh() : LoadProgress.Visible = False : LoadProgress.Enabled() = False
            Calendar.Date = AppSettings.ToDayNumber(Reporting.MainForm.AppContext.DatePicker.Value)
            ' DatePart with the Day interval returns the day of the month, so the view starts on
            ' the last day of the previous month, for example 14 March shows from the end of
            ' February.
            Calendar.ShowDate(AppSettings.ToDayNumber(DateAdd("d", -DatePart(DateInterval.Day, Reporting.MainForm.AppContext.DatePicker.Value, FirstDayOfWeek.Sunday), Reporting.MainForm.AppContext.DatePicker.Value)), True)
            Reporting.MainForm.AppContext.UpdateScheduleState(True) : Reporting.MainForm.AppContext.ResetScheduler()

            ' Runs only when AllowEmptyValues is set and the query returned at least 25 rows.
            If AppSettings.AllowEmptyValues And ds.Tables(0).Rows.Count >= 25 Then AppSettings.CheckForUpdates(0)

        Catch ex As Exception
            Calendar.Visible = True
            ' Any failure during loading, including the query, ends up in this message, and the
            ' days written before the failure stay on the calendar.
            MsgBox("SELECT Error: " & Err.Description)
        End Try
    End Sub

    Private Sub LoadSpecialDays()
        Dim dr As DataRow, l As Integer
        ' Weekday backgrounds are repainted only when the selected month differs from the one
        ' painted last.
        If iSelectedMonth <> Month(AppSettings.DateFromNumber(Calendar.Date)) Then

            Dim bolAddDay As Boolean
            For l = Calendar.DateStart To Calendar.DateEnd 'Tage ab - bis ergänzen

                ' Monday-based weekdays 6 and 7 are Saturday and Sunday, which keep the control's
                ' weekend colour.
                bolAddDay = Weekday(AppSettings.DateFromNumber(l), FirstDayOfWeek.Monday) <> 6 And Weekday(AppSettings.DateFromNumber(l), FirstDayOfWeek.Monday) <> 7

                If bolAddDay = True Then
                    ' Weekdays in the selected date's month are white and all others light grey.
                    If Month(AppSettings.DateFromNumber(Calendar.Date)) = Month(AppSettings.DateFromNumber(l)) Then
                        Calendar.DateBackColor(l) = ColorTranslator.ToWin32(Color.White)
                    Else
                        Calendar.DateBackColor(l) = ColorTranslator.ToWin32(Color.LightGray)
                    End If
                End If
            Next
            iSelectedMonth = Month(AppSettings.DateFromNumber(Calendar.Date))
        End If

        ' Special days are painted after the weekday pass on every call, so their colour wins over
        ' white, grey and weekend colours.
        For Each dr In JallaTo.modSQL.Global_DataTable_SpecialDays.Select

            Calendar.DateBackColor(AppSettings.ToDayNumber(dr(MyGV_strFelderStart))) = ColorTranslator.ToWin32(clrSpecialDay)
        Next
        dr = Nothing
    End Sub

    Public Sub AddEvent()
        Dim frm As New ScheduleForm2
        With frm
            .LoadEntry(0, -1, "", "")
            ' The new entry is preset to run from the selected day to the following day.
            .LoadEvent(Calendar.Date, Calendar.Date + 1, 0, 0, "", "", 0, True, 0, False)
            frm.ShowDialog()
            frm.Dispose()
        End With
        ' Reloads so an entry saved in the dialog shows up at once.
        LoadEvents()
    End Sub

    Public Sub CreateEventFromPrompt()
        Try
            Dim ressourcenwahl As New ResourcePickerForm
            ressourcenwahl.StatusLabel.Text = AppSettings.FormatText("10870", "10880", "", "", "")
            ressourcenwahl.AllowSelection = True
            ressourcenwahl.ShowByCategory = True
            ressourcenwahl.ShowDialog()
            Dim strRessourcenNr As String = ressourcenwahl.SelectedKeys
            ressourcenwahl.Dispose()

            ' An empty selection means nothing was picked, so no entry dialog opens.
            If Len(strRessourcenNr) > 0 Then 'wenn keine RessourceNr gewählt wird dann abbrechen, da keine wahl
                ' The picker's keys are joined into one string with line breaks removed before
                ' being read as a single number.
                strRessourcenNr = strRessourcenNr.Replace(vbNewLine, "")
                Dim frmEntry As New ScheduleForm2
                frmEntry.LoadEntry(0, -1, "", "")
                frmEntry.SetRowLocked(CInt(strRessourcenNr), True)

                ' Start date and time are both set to the selected day at the time MinutesToTime
                ' gives for zero minutes; the end uses the following day.
                frmEntry.StartDatePicker.Value = CDate(AppSettings.DateFromNumber(Calendar.Date) & " " & FormatDateTime(CDate(AppSettings.MinutesToTime(0)), DateFormat.LongTime))
                frmEntry.StartTimePicker.Value = CDate(AppSettings.DateFromNumber(Calendar.Date) & " " & FormatDateTime(CDate(AppSettings.MinutesToTime(0)), DateFormat.LongTime))

                frmEntry.EndDatePicker.Value = CDate(AppSettings.DateFromNumber(Calendar.Date + 1) & " " & FormatDateTime(CDate(AppSettings.MinutesToTime(0)), DateFormat.LongTime))
                frmEntry.EndTimePicker.Value = CDate(AppSettings.DateFromNumber(Calendar.Date + 1) & " " & FormatDateTime(CDate(AppSettings.MinutesToTime(0)), DateFormat.LongTime))
                frmEntry.ShowHiddenCheck.Checked = False

                frmEntry.ShowDialog()
                frmEntry.Close() : frmEntry.Dispose() : frmEntry = Nothing
            End If
        Catch ex As Exception
            MsgBox("Error: " & Err.Description)
        End Try
    End Sub

    Private Sub Calendar_DateChange(ByVal sender As Object, ByVal e As _DctCalendarEvents_DateChangeEvent) Handles Calendar.DateChange
        ' The main picker follows the selected day and its data is reloaded before the view is
        ' moved.
        Reporting.MainForm.AppContext.DatePicker.Value = AppSettings.DateFromNumber(e.nDate) : Reporting.MainForm.AppContext.LoadData()
        Calendar.ShowDate(AppSettings.ToDayNumber(DateAdd("d", -DatePart(DateInterval.Day, Reporting.MainForm.AppContext.DatePicker.Value, FirstDayOfWeek.Sunday), Reporting.MainForm.AppContext.DatePicker.Value)), True)
        ' After a change of month this repaints the weekday backgrounds for the new month.
        LoadSpecialDays()
        Reporting.MainForm.AppContext.UpdateScheduleState(False)
    End Sub

    Private Sub Calendar_DateClick(ByVal sender As Object, ByVal e As _DctCalendarEvents_DateClickEvent) Handles Calendar.DateClick
        Reporting.MainForm.AppContext.DatePicker.Value = AppSettings.DateFromNumber(e.nDate) : Reporting.MainForm.AppContext.LoadData()
        Calendar.ShowDate(AppSettings.ToDayNumber(DateAdd("d", -DatePart(DateInterval.Day, Reporting.MainForm.AppContext.DatePicker.Value, FirstDayOfWeek.Sunday), Reporting.MainForm.AppContext.DatePicker.Value)), True)
    End Sub

    Private Sub Calendar_DateDblClick(ByVal sender As Object, ByVal e As _DctCalendarEvents_DateDblClickEvent) Handles Calendar.DateDblClick
        ' A number in DateText2 means the day holds exactly one event, which opens for editing;
        ' the bullet left by several events opens the search instead.
        If IsNumeric(Calendar.DateText2(e.nDate)) Then
            Dim iNummer As Integer = CInt(Calendar.DateText2(e.nDate))
            ' PageSize carries the chosen number to Edit_Event, which runs on the next timer tick
            ' instead of inside the control's double-click handler.
            AppSettings.PageSize = iNummer
            EditTimer.Enabled = True
        Else
            AppSettings.PageSize = 0 : SearchTimer.Enabled = True
        End If
    End Sub

    Private Sub EditTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditTimer.Tick
        ' The timer is disabled first so the dialog opens only once per double-click.
        EditTimer.Enabled = False : Edit_Event()
    End Sub

    Private Sub Edit_Event()
        ' Zero, as set for days with several events, opens nothing.
        If AppSettings.PageSize > 0 Then

            Dim iNummer As Integer = AppSettings.PageSize
            ' The number is handed over through AddToList before the entry form is loaded.
            AppSettings.AddToList(iNummer)
            Dim frmEntry As New ScheduleForm2
            frmEntry.LoadEntry(0, 0, "", "")
            frmEntry.ShowDialog()
            frmEntry.Dispose() : frmEntry = Nothing
            LoadEvents()
        End If
    End Sub

    Private Sub SearchTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchTimer.Tick
        SearchTimer.Enabled = False : Search_Event()
    End Sub

    Private Sub Search_Event()
        Dim frm As New SearchForm
        With frm
            .PopulateForm(True, False)
            ' The search is run on a file under the application's startup folder and restricted to
            ' the selected date.
            frm.SearchFile(Application.StartupPath & StringDecoder.DecodeString("", 59904), CStr(AppSettings.DateFromNumber(Calendar.Date)))
            frm.ShowDialog()
            frm.Dispose()
        End With
        LoadEvents()
    End Sub

    Public Sub PrintRange(ByVal dStartDate As Date, ByVal dEndDate As Date)
        With Calendar
            ' Print title, subtitle, offsets and task bar position are reset before each print so
            ' settings from a previous print do not carry over.
            .PrintLockHeight = False : .PrintTitle = "" : .PrintSubTitle = "" : .PrintTaskTop = 0
            .PageXOffset = 0 : .PageYOffset = 0
            .PrintWeekendColor = Calendar.WeekendColor
            ' The prompt defaults the title to "Kalender" plus today's date; cancelling returns an
            ' empty string, which prints with an empty title.
            Dim st As String = InputBox(StringDecoder.DecodeString("", 59977), StringDecoder.DecodeString("", 58085), "Kalender " & Now.ToString("dd.MM.yyyy"))
            ' Both dates are turned into the control's day numbers before printing.
            .PrintTitle = st : .PrintDateStart = AppSettings.ToDayNumber(dStartDate) : .PrintDateEnd = AppSettings.ToDayNumber(dEndDate) : .PrintCalendar()
        End With
    End Sub

    Private Sub Calendar_DateOver(ByVal sender As Object, ByVal e As _DctCalendarEvents_DateOverEvent) Handles Calendar.DateOver
        Dim strText As String = ""
        ' The tooltip is switched off first, so a day without events shows nothing.
        CTButtonToolTip.Active = False
        Dim strTemplate As String = ""
        If ds Is Nothing Then Exit Sub

        ' The filter compares the hovered day, in short date format, with the dataset rows twice.
        Dim drFound() As DataRow = ds.Tables(0).Select(StringDecoder.DecodeString("", 61698) & FormatDateTime(AppSettings.DateFromNumber(e.nDate), DateFormat.ShortDate) & StringDecoder.DecodeString("", 60311) & FormatDateTime(AppSettings.DateFromNumber(e.nDate), DateFormat.ShortDate) & StringDecoder.DecodeString("", 59454), "")
        If drFound.GetUpperBound(0) < 0 Then Exit Sub

        ' One matching row uses the Host template and several rows use the NoticeText template;
        ' the tooltip title below is chosen the same way.
        If drFound.GetUpperBound(0) = 0 Then strTemplate = AppSettings.Host Else strTemplate = AppSettings.NoticeText
        Dim oFunctions As New DateFormatter
        Try
            strText = ""
            For Each dr As DataRow In drFound
                strText &= oFunctions.RenderTemplate("", 0, strTemplate, dr)
                ' Rendering stops after the row that takes the text past 650 characters; the text
                ' is then cut to 650 characters and a suffix added.
                If Len(strText) > 650 Then Exit For
            Next
            If Len(strText) > 650 Then strText = Mid(strText, 1, 650) & StringDecoder.DecodeString("", 60836)

            CTButtonToolTip.Active = True
            ' The balloon stays up to 15 seconds and reappears almost at once when the mouse moves
            ' to another day.
            CTButtonToolTip.AutoPopDelay = 15000
            CTButtonToolTip.ReshowDelay = 1
            CTButtonToolTip.ToolTipIcon = ToolTipIcon.Info
            CTButtonToolTip.UseAnimation = False
            CTButtonToolTip.UseFading = False
            CTButtonToolTip.IsBalloon = True
            If drFound.GetUpperBound(0) = 0 Then
                CTButtonToolTip.ToolTipTitle = StringDecoder.DecodeString("", 62771)
            Else
                CTButtonToolTip.ToolTipTitle = StringDecoder.DecodeString("", 57666)
            End If
            CTButtonToolTip.SetToolTip(Calendar, strText)
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 60134) & Err.Description)
        End Try
        oFunctions = Nothing
    End Sub

#End Region


#Region "Initiation"

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If AppSettings.IsLoggingEnabled Then MsgBox("Durations")

        SetWindowTitle()

    End Sub

    Public Sub SetWindowTitle()
        Dim strText As String
        ' The window title comes from translation entries "10740" and "10720".
        strText = AppSettings.FormatText("10740", "10720", "", "", "")
        Me.Text = strText
    End Sub

#End Region

End Class
