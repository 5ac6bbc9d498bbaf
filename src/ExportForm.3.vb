' The form saves its option controls to the "Replace" section of settings.txt in the application
' data directory when it closes, and restores them when it loads. Loading also sets the date range
' from the stored anchor date and day offset. It then limits which controls can be used according
' to AppSettings.CommandTimeout, and when _busy is set it forces fixed options and runs
' ExportReport straight away. The checkbox handlers keep GrayscaleCheckBox, ActiveCheckBox and
' ArchiveCheck mutually exclusive. Picture-box clicks select radio buttons, and two buttons either
' apply the date selection or reset it.
Imports JallaTo

Partial Public Class ExportForm
    Inherits Form

    ''' <summary>
    ''' The bitmap and print job are released before anything else. Settings are written only while
    ''' _disposed is False. Each Boolean is stored as its BoolToShort value converted to a string.
    ''' </summary>
    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If _blankBitmap IsNot Nothing Then
            _blankBitmap.Dispose()
            _blankBitmap = Nothing
        End If
        If _calendarPainter IsNot Nothing Then _calendarPainter = Nothing
        If _account IsNot Nothing Then _account = Nothing
        If IconPictureBox IsNot Nothing Then IconPictureBox = Nothing
        If RightPictureBox IsNot Nothing Then RightPictureBox = Nothing
        If PrintJob IsNot Nothing Then
            PrintJob.Dispose()
            PrintJob = Nothing
        End If
        ' Any write error is shown in a message box and not rethrown, so the form still closes.
        If Not _disposed Then
            Try
                Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & "settings.txt")
                settingsFile.WriteString("Replace", "LunchBreak", Convert.ToString(AppSettings.BoolToShort(ArchiveCheck.Checked)))
                settingsFile.WriteString("Replace", "AllDayEvents", Convert.ToString(AppSettings.BoolToShort(ActiveCheckBox.Checked)))
                settingsFile.WriteString("Replace", "RepeatingEvents", Convert.ToString(AppSettings.BoolToShort(GrayscaleCheckBox.Checked)))
                settingsFile.WriteString("Replace", "SingleEvents", Convert.ToString(AppSettings.BoolToShort(HighQualityCheckBox.Checked)))
                ' The two resource-filter flags are written only when FilterResourceList has
                ' entries. With an empty list these keys are not written at all.
                If modSQL.FilterResourceList.Count > 0 Then
                    settingsFile.WriteString("Replace", "FilterResources", Convert.ToString(AppSettings.BoolToShort(CollateCheckBox.Checked)))
                    settingsFile.WriteString("Replace", "AllResources", Convert.ToString(AppSettings.BoolToShort(NupCheckBox.Checked)))
                End If
                settingsFile.WriteString("Replace", "Preserve", Convert.ToString(AppSettings.BoolToShort(AutoSaveCheck.Checked)))
                settingsFile.WriteString("Replace", "Subject", Convert.ToString(PageWidthTextBox.Text))
                settingsFile.WriteString("Replace", "Category", Convert.ToString(ModeComboBox.SelectedIndex))
                settingsFile.WriteString("Replace", "Timezone", Convert.ToString(DayCombo.SelectedIndex))
                settingsFile.WriteString("Replace", "GroupingName", Convert.ToString(PaperSizeComboBox.SelectedIndex))
                settingsFile.WriteString("Replace", "ReplaceOpt", Convert.ToString(AppSettings.BoolToShort(DailyRadio.Checked) & "" & AppSettings.BoolToShort(DoubleSidedRadio.Checked) & "" & AppSettings.BoolToShort(FitToPageRadio.Checked)))
                settingsFile.WriteString("Replace", "RoomFind", FourthInputBox.Text)
                settingsFile.WriteString("Replace", "RoomNew", NotesBox.Text)
                settingsFile.WriteString("Replace", "EventFind", SecondInputBox.Text)
                settingsFile.WriteString("Replace", "EventNew", FirstInputBox.Text)
                settingsFile.WriteString("Replace", "TimeZoneList", ColorCombo.Text)
                settingsFile.WriteString("Replace", "TimeVal", PrinterComboBox.Text)
                settingsFile.WriteString("Replace", "HoversEnabled", Convert.ToString(AppSettings.BoolToShort(ModeRadioOne.Checked)))
                settingsFile.WriteString("Replace", "Backgroundpic", AppSettings.ConfigPath)
                settingsFile.WriteString("Replace", "SearchViewPic", _lastDirectory)
                settingsFile = Nothing
            Catch ex As Exception
                MsgBox("Could not write setting(s)" & vbCrLf & vbCrLf & Err.Description)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Order matters here: printers are loaded, then dates, then stored settings, then the
    ''' filter-list and CommandTimeout restrictions, which override restored values, and finally the
    ''' _busy auto-export.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadInstalledPrinters()
        ModeComboBox.SelectedIndex = 0

        Try
            If EndDatePicker.Enabled Then
                EndDatePicker.Value = _anchorDate
                StartDatePicker.Value = DateAdd(DateInterval.Day, _dayOffset, EndDatePicker.Value)
            End If
            ' An offset below 1 shows a fixed text instead of a computed count.
            If _dayOffset < 1 Then
                DaysPerTextReportTextBox.Text = StringDecoder.DecodeString("", 61084)
            Else
                DaysPerTextReportTextBox.Text = CStr(_dayOffset + 1)
            End If
            _previousDate = _anchorDate
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 62044) & Err.Description)
        End Try

        ' Both tab controls are hidden and disabled, but their selected page is still set to index
        ' 1.
        MainTabs.Enabled = False
        MainTabs.Visible = False
        MainTabs.SelectedIndex = 1
        DetailTabs2.Enabled = False
        DetailTabs2.Visible = False
        DetailTabs2.SelectedIndex = 1

        ' A 1x1 32bpp ARGB bitmap owned by the form and disposed in HandleFormClosing.
        _blankBitmap = New Bitmap(1, 1, System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & "settings.txt")
        Try
            Dim VarOption As String
            VarOption = ""
            VarOption = settingsFile.ReadString("Replace", "ReplaceOpt", StringDecoder.DecodeString("", 58384))
            ' The FitToPage option is restored only if its radio button is enabled.
            If VarOption = StringDecoder.DecodeString("", 61590) And FitToPageRadio.Enabled = True Then FitToPageRadio.Checked = True
            If VarOption = StringDecoder.DecodeString("", 62368) Then DailyRadio.Checked = True
            If VarOption = StringDecoder.DecodeString("", 58259) Then DoubleSidedRadio.Checked = True
            PageWidthTextBox.Text = Convert.ToString(settingsFile.ReadString("Replace", "Subject", StringDecoder.DecodeString("", 60549)))
            ArchiveCheck.Checked = settingsFile.ReadString("Replace", "LunchBreak", StringDecoder.DecodeString("", 60944))
            ActiveCheckBox.Checked = settingsFile.ReadString("Replace", "AllDayEvents", StringDecoder.DecodeString("", 60944))
            GrayscaleCheckBox.Checked = settingsFile.ReadString("Replace", "RepeatingEvents", StringDecoder.DecodeString("", 60944))
            HighQualityCheckBox.Checked = settingsFile.ReadString("Replace", "SingleEvents", StringDecoder.DecodeString("", 60944))
            CollateCheckBox.Checked = settingsFile.ReadString("Replace", "FilterResources", StringDecoder.DecodeString("", 60944))
            NupCheckBox.Checked = settingsFile.ReadString("Replace", "AllResources", StringDecoder.DecodeString("", 60944))
            AutoSaveCheck.Checked = settingsFile.ReadString("Replace", "Preserve", StringDecoder.DecodeString("", 61084))
            ModeComboBox.SelectedIndex = Convert.ToInt32(settingsFile.ReadString("Replace", "Category", StringDecoder.DecodeString("", 60944)))
            DayCombo.SelectedIndex = Convert.ToInt32(settingsFile.ReadString("Replace", "Timezone", StringDecoder.DecodeString("", 60944)))
            PaperSizeComboBox.SelectedIndex = Convert.ToInt32(settingsFile.ReadString("Replace", "GroupingName", StringDecoder.DecodeString("", 60944)))
            ' The stored GroupingName index is read but then replaced by index 0, and the combo is
            ' locked.
            PaperSizeComboBox.SelectedIndex = 0
            PaperSizeComboBox.Enabled = False
            AppSettings.ConfigPath = settingsFile.ReadString("Replace", "Backgroundpic", AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 61143))
            _lastDirectory = settingsFile.ReadString("Replace", "SearchViewPic", AppSettings.SourceLabel)
        Catch ex As Exception
            MsgBox("SearchAndReplace Setup" & vbCrLf & vbCrLf & Err.Description)
        End Try

        ' This runs after the restore, so when both filter lists are empty it clears any saved
        ' collate or duplex choice.
        If modSQL.FilterResourceList.Count = 0 And modSQL.FilterEventList.Count = 0 Then
            CollateCheckBox.Enabled = False
            CollateCheckBox.Checked = False
            DuplexCheckBox.Enabled = False
            DuplexCheckBox.Checked = False
        End If


        ' These reads sit outside the Try block, so a failure here is not caught by the handler
        ' above.
        SecondInputBox.Text = Convert.ToString(settingsFile.ReadString("Replace", "EventFind", StringDecoder.DecodeString("", 62166)))
        FirstInputBox.Text = Convert.ToString(settingsFile.ReadString("Replace", "EventNew", StringDecoder.DecodeString("", 62166)))
        FourthInputBox.Text = Convert.ToString(settingsFile.ReadString("Replace", "RoomFind", StringDecoder.DecodeString("", 62166)))
        NotesBox.Text = Convert.ToString(settingsFile.ReadString("Replace", "RoomNew", StringDecoder.DecodeString("", 62166)))
        ModeRadioOne.Checked = settingsFile.ReadString("Replace", "HoversEnabled", StringDecoder.DecodeString("", 60944))
        ' CommandTimeout selects a restriction mode from 0 to 4. Any other value leaves every
        ' control as loaded.
        If AppSettings.CommandTimeout = 0 Then

            ' The end date is the start's day number plus CurrentTabIndex. For example, tab index
            ' 2 gives an end date two days after the start and a count of "3".
            DatePickerStart.Value = Reporting.MainForm.AppContext.DatePicker.Value
            DatePickerEnd.Value = AppSettings.DateFromNumber(AppSettings.ToDayNumber(Reporting.MainForm.AppContext.DatePicker.Value) + Reporting.MainForm.AppContext.CurrentTabIndex)
            CountBox.Text = CStr(Reporting.MainForm.AppContext.CurrentTabIndex + 1)

        ElseIf AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then

            'allow all events
            For Each etype As Control In EventTab.Controls
                ' Every control on EventTab and DetailPageTwo is disabled. AddButton and
                ' CloseButton are re-enabled afterwards so they stay usable even if they sit on
                ' those pages.
                etype.Enabled = False
            Next

            For Each etype As Control In Me.DetailPageTwo.Controls
                etype.Enabled = False
            Next

            AddButton.Enabled = True
            CloseButton.Enabled = True

        ElseIf AppSettings.CommandTimeout = 3 Then
            'allow only publics

            DailyRadio.Checked = True
            DoubleSidedRadio.Enabled = False
            IconPictureBox2.Enabled = False


        ElseIf AppSettings.CommandTimeout = 4 Then
            'allow only selected department


            For Each etype As Control In EventTab.Controls
                ' Mode 4 disables EventTab, the event-type checkboxes, PageWidthTextBox and
                ' DetailPageTwo, and also hides RemoveButton.
                etype.Enabled = False
            Next


            GrayscaleCheckBox.Enabled = False
            ArchiveCheck.Enabled = False
            ActiveCheckBox.Enabled = False
            HighQualityCheckBox.Enabled = False
            PageWidthTextBox.Enabled = False
            RemoveButton.Enabled = False
            RemoveButton.Visible = False


            For Each etype As Control In Me.DetailPageTwo.Controls
                etype.Enabled = False
            Next
            AddButton.Enabled = True
            CloseButton.Enabled = True

        End If
        settingsFile = Nothing

        ' In busy mode the saved choices are overridden with fixed ones, the date range is reset,
        ' and the export runs during load itself.
        If _busy = True Then
            CollateCheckBox.Checked = False
            PrintToFileCheckBox.Checked = False
            DayCombo.SelectedIndex = 0
            DefaultCheck.Checked = True
            DailyRadio.Checked = True
            AutoSaveCheck.Checked = False

            ResetDateRange(False)

            ExportReport()
        End If
    End Sub

    ''' <summary>
    ''' Clearing ActiveCheckBox fires its handler, and its Else branch re-enables
    ''' HighQualityCheckBox. Disabling HighQualityCheckBox last ensures it still ends up disabled.
    ''' </summary>
    Private Sub HandleGrayscaleChanged(sender As Object, e As EventArgs) Handles GrayscaleCheckBox.CheckedChanged

        If GrayscaleCheckBox.Checked = True Then
            HighQualityCheckBox.Checked = False
            ActiveCheckBox.Checked = False
            ArchiveCheck.Checked = False
            PageWidthTextBox.Enabled = False
            HighQualityCheckBox.Enabled = False
        Else
            HighQualityCheckBox.Enabled = True
        End If

    End Sub
    Private Sub HandleReportChanged(sender As Object, e As EventArgs) Handles ActiveCheckBox.CheckedChanged

        ' Same pattern as the grayscale handler: clearing GrayscaleCheckBox triggers its Else
        ' branch, so HighQualityCheckBox is disabled only after the clears.
        If ActiveCheckBox.Checked = True Then
            GrayscaleCheckBox.Checked = False
            HighQualityCheckBox.Checked = False
            ArchiveCheck.Checked = False
            PageWidthTextBox.Enabled = False
            HighQualityCheckBox.Enabled = False
        Else
            HighQualityCheckBox.Enabled = True
        End If

    End Sub
    Private Sub HandleArchiveChanged(sender As Object, e As EventArgs) Handles ArchiveCheck.CheckedChanged

        ' This is the only option that enables PageWidthTextBox. Unchecking does nothing, so the
        ' text box keeps its state until another option is checked.
        If ArchiveCheck.Checked = True Then
            ActiveCheckBox.Checked = False
            GrayscaleCheckBox.Checked = False
            HighQualityCheckBox.Checked = False
            PageWidthTextBox.Enabled = True
            HighQualityCheckBox.Enabled = True
        Else
        End If

    End Sub
    ''' <summary>
    ''' Clicking the picture selects DailyRadio, which unselects the other radios in its group.
    ''' </summary>
    Private Sub HandleDailyChecked(sender As Object, e As EventArgs) Handles PreviewPictureBox.Click
        DailyRadio.Checked = True
    End Sub
    Private Sub HandleWeeklyChecked(sender As Object, e As EventArgs) Handles IconPictureBox2.Click
        DoubleSidedRadio.Checked = True
    End Sub
    ''' <summary>
    ''' Shared by OpenButton and ResetButton. Without the daily option the chosen dates are applied,
    ''' and with it the range is reset instead.
    ''' </summary>
    Private Sub HandleDailyChanged(sender As Object, e As EventArgs) Handles OpenButton.Click, ResetButton.Click
        If DailyRadio.Checked = False Then
            ApplyDateSelection()
        Else
            ResetDateRange(False)
        End If
    End Sub

End Class
