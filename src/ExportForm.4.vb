' Runs the export dialog's layout and its export. ApplyDateSelection checks which of three radio
' modes is selected. It either switches among three tab panels (MainTabs, DetailTabs, DetailTabs2)
' while copying the date pickers into _lastSaveDate and _endDate, or it hands printing to other
' objects and closes the form. ResetDateRange and ResetTabLayout each set one layout directly. The
' OK button runs ExportReport, which, when printing to file, saves filter state, loads
' _defaultFileName if it exists, runs GenerateScheduleFile, then loads the saved file back and
' closes unless _hasChanges is set.
Imports System.Windows.Forms
Imports System.IO

Partial Public Class ExportForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

#Region "Form Events"

    Public Sub ApplyDateSelection()

        'get dates
        If _account Is Nothing And DoubleSidedRadio.Checked = True Then
            DailyRadio.Checked = True
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60102), StringDecoder.DecodeString("", 61454), "", "", ""), MsgBoxStyle.Information)
        Else
            If _account Is Nothing And FitToPageRadio.Checked = True Then
                DailyRadio.Checked = True
                MsgBox(StringDecoder.DecodeString("", 59693), MsgBoxStyle.Information)
            Else
                ' Daily mode copies the two date pickers and leaves MainTabs as the only visible,
                ' enabled panel. Each layout branch leaves exactly one of the three tab panels
                ' shown.
                If DailyRadio.Checked Then
                    _lastSaveDate = EndDatePicker.Value
                    _endDate = StartDatePicker.Value
                    DetailTabs.Enabled = False
                    DetailTabs.Visible = False
                    DetailTabs2.Enabled = False
                    DetailTabs2.Visible = False
                    MainTabs.Visible = True
                    MainTabs.Enabled = True
                Else
                    If DoubleSidedRadio.Checked Then
                        ' AppSettings.CommandTimeout picks the double-sided action: 1 or 2 print
                        ' through _buffers and close, 4 prints a whole month and closes, and any
                        ' other value copies the range pickers and shows DetailTabs2.
                        Select Case AppSettings.CommandTimeout
                            Case 1, 2
                                _buffers.PrintEvents()
                                Me.Close()
                            Case 4
                                ' The range runs from the first to the last day of the month in
                                ' the main date picker. For the 15th of a 30-day month the day
                                ' offsets are -15+1 = -14, giving day 1, and -15+30 = +15, giving
                                ' day 30.
                                _imageWriter.PrintRange(DateAdd(DateInterval.Day, 0 - Reporting.MainForm.AppContext.DatePicker.Value.Day + 1, Reporting.MainForm.AppContext.DatePicker.Value), DateAdd(DateInterval.Day, 0 - Reporting.MainForm.AppContext.DatePicker.Value.Day + Date.DaysInMonth(Reporting.MainForm.AppContext.DatePicker.Value.Year, Reporting.MainForm.AppContext.DatePicker.Value.Month), Reporting.MainForm.AppContext.DatePicker.Value))
                                Me.Close()
                            Case Else
                                _lastSaveDate = DatePickerStart.Value
                                _endDate = DatePickerEnd.Value
                                MainTabs.Enabled = False
                                MainTabs.Visible = False
                                DetailTabs.Enabled = False
                                DetailTabs.Visible = False
                                DetailTabs2.Enabled = True
                                DetailTabs2.Visible = True
                                ' Only a value of 0 enables and shows the option controls; other
                                ' values leave them as they were.
                                If AppSettings.CommandTimeout = 0 Then
                                    GrayscaleCheckBox.Enabled = True
                                    ArchiveCheck.Enabled = True
                                    PageWidthTextBox.Enabled = True
                                    ActiveCheckBox.Enabled = True
                                    HighQualityCheckBox.Enabled = True
                                    GrayscaleCheckBox.Visible = True
                                    PageWidthTextBox.Visible = True
                                    ArchiveCheck.Visible = True
                                    HighQualityCheckBox.Visible = True
                                End If
                        End Select
                    Else
                        ' Fit-to-page uses the same panel as double-sided but disables and hides
                        ' the option controls; ActiveCheckBox is disabled but its visibility is
                        ' not changed.
                        If FitToPageRadio.Checked Then
                            ' _chunkSize is refreshed from the main context's page count each time
                            ' this mode is applied.
                            _chunkSize = Reporting.MainForm.AppContext.GetPageCount()
                            _lastSaveDate = DatePickerStart.Value
                            _endDate = DatePickerEnd.Value
                            MainTabs.Enabled = False
                            MainTabs.Visible = False
                            DetailTabs.Enabled = False
                            DetailTabs.Visible = False
                            DetailTabs2.Enabled = True
                            DetailTabs2.Visible = True
                            GrayscaleCheckBox.Enabled = False
                            ArchiveCheck.Enabled = False
                            PageWidthTextBox.Enabled = False
                            ActiveCheckBox.Enabled = False
                            HighQualityCheckBox.Enabled = False
                            GrayscaleCheckBox.Visible = False
                            PageWidthTextBox.Visible = False
                            ArchiveCheck.Visible = False
                            HighQualityCheckBox.Visible = False
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub SelectOptionsTab(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click
        ' The index is zero-based, so this selects the third tab of DetailTabs2.
        DetailTabs2.SelectedIndex = 2
    End Sub

    ''' <summary>
    ''' Copies the dates and sets a default file name, then switches to the MainTabs layout unless
    ''' keepLayout is True.
    ''' </summary>
    Private Sub ResetDateRange(ByVal keepLayout As Boolean)
        _lastSaveDate = EndDatePicker.Value
        _endDate = StartDatePicker.Value
        _filterPath = AppSettings.ConfigPath
        ' An existing file name is kept. Otherwise it becomes the temp directory plus the
        ' file-name part of AppSettings.ConfigPath, so a path ending in \cfg\a.xml gives
        ' <temp>\a.xml.
        If FileNameTextBox.Text = "" Then FileNameTextBox.Text = Path.Combine(Path.GetTempPath(), Path.GetFileName(_filterPath))
        If keepLayout Then Exit Sub
        DetailTabs.Enabled = False
        DetailTabs.Visible = False
        DetailTabs2.Enabled = False
        DetailTabs2.Visible = False
        MainTabs.Visible = True
        MainTabs.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows DetailTabs alone, a layout that ApplyDateSelection never sets.
    ''' </summary>
    Private Sub ResetTabLayout()
        MainTabs.Enabled = False
        MainTabs.Visible = False
        DetailTabs2.Enabled = False
        DetailTabs2.Visible = False
        DetailTabs.Enabled = True
        DetailTabs.Visible = True
    End Sub

    Private Sub OnExportClick2(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ExportReport()

    End Sub

    Private Sub ExportReport()

        ' Filter state is saved to a file under AppDataDirectory whose name includes
        ' ConfigValues(14). _defaultFileName is then loaded only if it exists, before generation.
        If PrintToFileCheckBox.Checked Then
            Dim filterForm As New ScheduleFilterForm
            Dim path As String = AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 57481) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694)
            filterForm.SaveFile(path, True, False)
            If System.IO.File.Exists(_defaultFileName) = True Then
                filterForm.LoadFile(_defaultFileName, True, False)
            End If
            filterForm.Dispose()
        End If
        ' The wait cursor covers only GenerateScheduleFile, and the previous cursor is put back
        ' right after it.
        Dim oldCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        GenerateScheduleFile()
        Cursor.Current = oldCursor

        ' The same path that was saved before generation is loaded back, and then the main view is
        ' refreshed.
        If PrintToFileCheckBox.Checked Then
            Dim reloadForm As New ScheduleFilterForm
            Dim reloadPath As String = AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 57481) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694)
            reloadForm.LoadFile(reloadPath, True, False)
            reloadForm.Dispose()
            Reporting.MainForm.AppContext.RefreshView()
        End If

        ' The dialog closes only when _hasChanges is False; otherwise it stays open.
        If Not _hasChanges Then
            Me.Close()
        Else
            Exit Sub
        End If

    End Sub

#End Region

End Class
