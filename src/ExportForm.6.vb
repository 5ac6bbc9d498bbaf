' Drives printing and preview of the schedule from the export form's settings. The print button
' picks a route: fit-to-page goes to Prelim_setup_printing, and otherwise an AppSettings value
' sends it to _buffers, to _imageWriter or to PrintSchedule. Prelim_setup_printing and
' PrintSchedule copy printer name, paper size, margins and orientation from the form onto the
' shared PrintJob document, then either print it or show it in a preview. Printing or previewing
' PrintJob raises BeginPrint, handled by OnPrintPage, which adjusts schedule filters, resets the
' layout counters and works out how many periods the chosen date range splits into. BuildIdList
' separately turns a query result into one joined list of values.
Imports System.IO
Imports System.Drawing.Printing

#Region "Preview Print"
Partial Public Class ExportForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

    ''' <summary>
    ''' Runs a query built around the joined ids and concatenates one column of every returned row,
    ''' sorted on that same column, with a separator string before each value; no rows gives an
    ''' empty string.
    ''' </summary>
    Private Function BuildIdList(ByVal ids As String) As String
        Dim result As String = ""
        Dim sql As String = StringDecoder.DecodeString("", 63373) & AppSettings.JoinColumnValues(Nothing, Nothing, ids, False) & StringDecoder.DecodeString("", 59505)
        Dim dataSetRead As DataSet = Nothing
        ' Only the first table of the returned DataSet is read, and Select with an empty filter
        ' keeps all rows, only ordering them.
        Dim rows As DataRow() = JallaTo.modSQL.SQL_Read_DataSet(sql, dataSetRead, False, False, False, False).Tables(0).Select("", StringDecoder.DecodeString("", 61316))
        For Each row As DataRow In rows
            result = result & StringDecoder.DecodeString("", 60849) & Convert.ToString(row(StringDecoder.DecodeString("", 61316)))
        Next
        ' Removes the first character, which is the separator placed before the first value; a
        ' result of one character or less is returned unchanged.
        If Len(result) > 1 Then
            result = result.Substring(1)
        End If
        Return result
    End Function

#Region "b) Buttons and handlers"


#Region "Start Printing"

    ''' <summary>
    ''' Clears the status text and shows a wait cursor while the chosen print route runs, then
    ''' restores the cursor and closes the form, so the form does not stay open after printing.
    ''' </summary>
    Private Sub Start_Printing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click

        _statusText = ""
        Dim oldCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' With fit-to-page selected the AppSettings value is not consulted; otherwise a
        ' CommandTimeout of 1 or 2 goes to print_timelines, 4 to print_calendar_month, and any
        ' other value to PrintSchedule, all without preview.
        If FitToPageRadio.Checked = True Then 'Timelines
            Prelim_setup_printing(False)
        Else
            If AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then
                print_timelines()
            ElseIf AppSettings.CommandTimeout = 4 Then
                print_calendar_month()
            Else
                PrintSchedule(False)
            End If
        End If

        System.Windows.Forms.Cursor.Current = oldCursor
        Close()

    End Sub


    ''' <summary>
    ''' Same cursor handling as the print button, but takes the preview path of PrintSchedule and
    ''' leaves the form open.
    ''' </summary>
    Private Sub take_snapshot_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveButton.Click

        _statusText = ""
        Dim oldCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        PrintSchedule(True)
        System.Windows.Forms.Cursor.Current = oldCursor

    End Sub

#End Region


#End Region

    ''' <summary>
    ''' Hands printing to _buffers; none of the form's printer, paper or margin settings are applied
    ''' on this route.
    ''' </summary>
    Private Sub print_timelines()
        _buffers.PrintEvents()
    End Sub

    Private Sub print_calendar_month()
        ' Subtracting the picker's day number and adding one lands on the first of its month; for
        ' a picker on day 14 the shift is -13 days, to day 1.
        Dim startDate As Date = DateAdd(DateInterval.Day, -Reporting.MainForm.AppContext.DatePicker.Value.Day + 1, Reporting.MainForm.AppContext.DatePicker.Value)
        ' Adding the month's length minus the day number lands on the last day; on day 14 of a
        ' 30-day month the shift is +16, to day 30.
        Dim endDate As Date = DateAdd(DateInterval.Day, -Reporting.MainForm.AppContext.DatePicker.Value.Day + Date.DaysInMonth(Reporting.MainForm.AppContext.DatePicker.Value.Year, Reporting.MainForm.AppContext.DatePicker.Value.Month), Reporting.MainForm.AppContext.DatePicker.Value)
        _imageWriter.PrintRange(startDate, endDate)
    End Sub

    ''' <summary>
    ''' Applies the form's print settings to PrintJob in separate Try blocks, so a failure in one
    ''' step shows a message and the later steps still run.
    ''' </summary>
    Private Sub Prelim_setup_printing(ByVal AbolViewPort As Boolean)

        Try
            PrintJob.DefaultPageSettings.PrinterSettings.PrinterName = PrinterComboBox.Text
        Catch ex As Exception
            MsgBox("Er is een probleem met uw printerdriver. Was de naam van uw printer gewijzgd ? " & PrinterComboBox.Text & vbNewLine & Err.Description)
        End Try


        Dim pkSize As New PaperSize()


        Try
            If ColorCombo.SelectedIndex > 0 Then
                Dim aBlnFound As Boolean = False
                ' The loop has no early exit, so if several paper sizes share the name the last
                ' one wins.
                For aInt = 0 To PrintJob.PrinterSettings.PaperSizes.Count - 1
                    If PrintJob.PrinterSettings.PaperSizes(aInt).PaperName = ColorCombo.Text Then
                        pkSize = PrintJob.PrinterSettings.PaperSizes(aInt)
                        aBlnFound = True
                    End If
                Next

                ' When no name matched, the message is shown and the newly constructed PaperSize
                ' from above is still assigned on the next line.
                If aBlnFound = False Then
                    MsgBox("Unknown pagesize : " & ColorCombo.Text & ". The description from Windows is not valid. Please change to a different value for paper size.")
                End If
                PrintJob.DefaultPageSettings.PaperSize = pkSize
            End If
        Catch ex As Exception
            MsgBox("Er is een probleem met uw de papergrootte. " & ColorCombo.Text & vbNewLine & Err.Description)
        End Try

        Try
            ' Margins are in hundredths of an inch; any text that Convert.ToInt32 rejects throws
            ' here and skips the rest of this block, including orientation and document name.
            PrintJob.DefaultPageSettings.Margins.Top = Convert.ToInt32(FourthInputBox.Text)
            PrintJob.DefaultPageSettings.Margins.Bottom = Convert.ToInt32(NotesBox.Text)
            PrintJob.DefaultPageSettings.Margins.Left = Convert.ToInt32(SecondInputBox.Text)
            PrintJob.DefaultPageSettings.Margins.Right = Convert.ToInt32(FirstInputBox.Text)

            PrintJob.DefaultPageSettings.Landscape = ModeRadioOne.Checked
            PrintJob.DocumentName = "Schedule TimeLine"
        Catch ex As Exception
            MsgBox("Er is een probleem met uw printerdriver. " & Err.Description)
        End Try


        Try
            If AbolViewPort = True Then
                Dim aPrintPreview As New PrintPreviewDialog()

                aPrintPreview.SetDesktopLocation(0, 0)
                ' The print dialog and the preview both work on PrintJob, so both branches below
                ' assign the same document and settings chosen in the dialog carry into the
                ' preview whether or not it was confirmed.
                Dim PrintDialog1 As New PrintDialog()
                ' Assigns the PrintDocument that the user will print 
                ' from to the PrintDialog1 object.
                PrintDialog1.Document = PrintJob
                ' Assigns the PrintDocument to the Print Preview dialog. 
                If PrintDialog1.ShowDialog() = DialogResult.OK Then
                    aPrintPreview.Document = PrintDialog1.Document

                Else
                    aPrintPreview.Document = PrintJob
                End If
                ' Places the preview at the screen origin, sized to the main window and 20 pixels
                ' taller.
                aPrintPreview.SetDesktopBounds(0, 0, Reporting.MainForm.AppContext.Width, Reporting.MainForm.AppContext.Height + 20)
                aPrintPreview.PerformAutoScale()
                aPrintPreview.ShowDialog()
            Else
                ' Printing or previewing raises PrintJob's BeginPrint, which runs OnPrintPage
                ' before any page is produced.
                PrintJob.Print()
            End If
        Catch ex As Exception
            MsgBox("Er is een probleem met uw printerdriver. " & Err.Description)

        End Try


        ' After a direct print, hides and disables MainTabs and DetailTabs2 on their second tab
        ' and shows DetailTabs; a preview leaves the tabs as they were.
        If AbolViewPort = False Then
            MainTabs.Enabled = False
            MainTabs.Visible = False
            MainTabs.SelectedIndex = 1
            DetailTabs2.Enabled = False
            DetailTabs2.Visible = False
            DetailTabs2.SelectedIndex = 1

            DetailTabs.Enabled = True
            DetailTabs.Visible = True

        End If


    End Sub

    ''' <summary>
    ''' Performs the same steps as Prelim_setup_printing in the same order, so a change made to one
    ''' of them is not picked up by the other.
    ''' </summary>
    Private Sub PrintSchedule(ByVal AbolViewPort As Boolean)
        Try
            PrintJob.DefaultPageSettings.PrinterSettings.PrinterName = PrinterComboBox.Text
        Catch ex As Exception
            MsgBox("Er is een probleem met uw printerdriver. Was de naam van uw printer gewijzgd ? " & PrinterComboBox.Text & vbNewLine & Err.Description)
        End Try


        Dim pkSize As New PaperSize()


        Try
            If ColorCombo.SelectedIndex > 0 Then

                Dim aBlnFound As Boolean = False
                ' As above, the last paper size whose name matches the combo text is used.
                For aInt = 0 To PrintJob.PrinterSettings.PaperSizes.Count - 1
                    If PrintJob.PrinterSettings.PaperSizes(aInt).PaperName = ColorCombo.Text Then
                        pkSize = PrintJob.PrinterSettings.PaperSizes(aInt)
                        aBlnFound = True
                    End If
                Next

                If aBlnFound = False Then
                    MsgBox("Unknown pagesize : " & ColorCombo.Text & ". The description from Windows is not valid. Please change to a different value for paper size.")
                End If
                PrintJob.DefaultPageSettings.PaperSize = pkSize
            End If
        Catch ex As Exception
            MsgBox("Er is een probleem met uw de papergrootte. " & ColorCombo.Text & vbNewLine & Err.Description)
        End Try


        Try
            PrintJob.DefaultPageSettings.Margins.Top = Convert.ToInt32(FourthInputBox.Text)
            PrintJob.DefaultPageSettings.Margins.Bottom = Convert.ToInt32(NotesBox.Text)
            PrintJob.DefaultPageSettings.Margins.Left = Convert.ToInt32(SecondInputBox.Text)
            PrintJob.DefaultPageSettings.Margins.Right = Convert.ToInt32(FirstInputBox.Text)

            PrintJob.DefaultPageSettings.Landscape = ModeRadioOne.Checked
            PrintJob.DocumentName = "Schedule TimeLine"
        Catch ex As Exception
            MsgBox("Er is een probleem met uw printerdriver. " & Err.Description)

        End Try


        Try
            If AbolViewPort = True Then
                Dim aPrintPreview As New PrintPreviewDialog()

                aPrintPreview.SetDesktopLocation(0, 0)
                Dim PrintDialog1 As New PrintDialog()
                ' Assigns the PrintDocument that the user will print 
                ' from to the PrintDialog1 object.
                PrintDialog1.Document = PrintJob
                ' Assigns the PrintDocument to the Print Preview dialog. 
                If PrintDialog1.ShowDialog() = DialogResult.OK Then
                    aPrintPreview.Document = PrintDialog1.Document

                Else
                    aPrintPreview.Document = PrintJob
                End If
                aPrintPreview.SetDesktopBounds(0, 0, Reporting.MainForm.AppContext.Width, Reporting.MainForm.AppContext.Height + 20)

                aPrintPreview.PerformAutoScale()
                aPrintPreview.ShowDialog()
            Else
                PrintJob.Print()
            End If
        Catch ex As Exception
            MsgBox("Er is een probleem met uw printerdriver. " & Err.Description)

        End Try


        If AbolViewPort = False Then
            MainTabs.Enabled = False
            MainTabs.Visible = False
            MainTabs.SelectedIndex = 1
            DetailTabs2.Enabled = False
            DetailTabs2.Visible = False
            DetailTabs2.SelectedIndex = 1

            DetailTabs.Enabled = True
            DetailTabs.Visible = True

        End If


    End Sub

#Region "c) Methods"

#Region "Filling tables"

    ''' <summary>
    ''' Runs at the start of every print or preview of PrintJob, so layout state is rebuilt on each
    ''' run rather than carried over from the previous one.
    ''' </summary>
    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintJob.BeginPrint

        Dim periods As Double

        ' With NupCheckBox checked, a temporary filter form saves the current filters to a file
        ' named from ConfigValues(14) and then loads _defaultFileName if it exists. With neither
        ' box checked, the filters are saved and then cleared. With only DuplexCheckBox checked,
        ' they are left alone. The main view is refreshed after any change.
        If NupCheckBox.Checked Then
            Dim filterForm As New ScheduleFilterForm()
            filterForm.SaveFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 57481) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694), True, False)
            If File.Exists(_defaultFileName) Then filterForm.LoadFile(_defaultFileName, True, False)
            filterForm.Dispose()
            Reporting.MainForm.AppContext.RefreshView()
        ElseIf Not DuplexCheckBox.Checked Then
            Dim resetForm As New ScheduleFilterForm()
            resetForm.SaveFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 57481) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694), True, False)
            resetForm.ClearFilters()
            resetForm.Dispose()
            Reporting.MainForm.AppContext.RefreshView()
        End If

        ' Resets the column, cell and margin counters and takes the image range from the schedule
        ' control's start and end dates.
        _marginLeft = 0
        _colStart = 1
        _colIndex = 1
        _colStep = 1
        _cellIndex = 1
        _imageIndex = _account.ScheduleControl.DateStart
        _imageTotal = _account.ScheduleControl.DateEnd

        ' Deletes a file under the app data directory, a different one for the double-sided and
        ' fit-to-page choices; a failed delete shows a message and printing goes on.
        If DoubleSidedRadio.Checked Then
            Try
                If File.Exists(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62166)) Then File.Delete(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62166))
            Catch ex As Exception
                MsgBox(StringDecoder.DecodeString("", 57469) & AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63081) & Err.Description)
            End Try
        ElseIf FitToPageRadio.Checked Then
            Try
                If File.Exists(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62792)) Then File.Delete(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62792))
            Catch ex As Exception
                MsgBox(StringDecoder.DecodeString("", 57469) & AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63081) & Err.Description)
            End Try
        End If

        ' Replaces a non-numeric or below-one count before it is converted on the next line and
        ' used as a divisor below.
        If Not IsNumeric(CountBox.Text) Then CountBox.Text = StringDecoder.DecodeString("", 62558)
        If CInt(CountBox.Text) < 1 Then CountBox.Text = StringDecoder.DecodeString("", 61084)

        _printStart = DatePickerStart.Value
        _endDate2 = DatePickerEnd.Value
        periods = 0

        ' Index 1 divides the day span by the count, so 30 days with a count of 7 gives about
        ' 4.29, rounded up to 5. Index 2 counts weeks, so 20 days gives 2.86 and then 3. Index 3
        ' counts months inclusively, so a span crossing two month boundaries gives 3, and it moves
        ' the start back to the first of its month. Any other index leaves 0 periods.
        If PaperSizeComboBox.SelectedIndex = 1 Then
            periods = DateDiff(DateInterval.Day, _printStart, _endDate2) / CInt(CountBox.Text)
        ElseIf PaperSizeComboBox.SelectedIndex = 2 Then
            periods = DateDiff(DateInterval.Day, _printStart, _endDate2)
            periods /= 7
        ElseIf PaperSizeComboBox.SelectedIndex = 3 Then
            periods = DateDiff(DateInterval.Month, _printStart, _endDate2)
            periods += 1
            _printStart = DateAdd(DateInterval.Day, -(_printStart.Day - 1), _printStart)
        End If

        ' Math.Ceiling makes a partial period count as a full one.
        _periodCount = CInt(Math.Ceiling(periods))
        ' Turns off the schedule control's today line and redraws the control before pages are
        ' produced.
        _account.ScheduleControl.TodayLine = False
        _account.ScheduleControl.ReDraw(True)

    End Sub

#End Region

#End Region

End Class
#End Region
