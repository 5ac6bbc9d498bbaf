' Prints a schedule export page by page, then restores the on-screen schedule when the job ends.
' On the first page HandlePrintPage fixes the bitmap size, either from a typed "width,height"
' string or from the printer margin bounds. For each page it works out a date range, has the
' schedule control or _calendarPainter render that range to an image shown in IconPictureBox, and
' draws the image or one tile of it. ContinueVerticalPages and ContinueGridPages move a tile
' cursor (_colStart row, _colIndex column, _colStep tiles on this page) across that image, and
' DrawTile copies each tile into RightPictureBox.Image. HandleEndPrint restores the schedule
' range, deletes the temporary image files and refreshes the main view.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Public Class ExportForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Runs once after the last page. It puts the schedule control back to the range from
    ''' _imageIndex/_imageTotal and shows _anchorDate through _anchorDate plus _dayOffset days.
    ''' </summary>
    Private Sub HandleEndPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintJob.EndPrint
        Dim NeedsFix As Boolean = (NupCheckBox.Checked) Or (Not DuplexCheckBox.Checked)
        If NeedsFix Then
            Dim filterForm As New ScheduleFilterForm
            filterForm.LoadFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 57481) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694), True, False)
            filterForm.Dispose()
        End If

        Try
            _account.ScheduleControl.DateStart = _imageIndex
            _account.ScheduleControl.DateEnd = _imageTotal
            _account.SetupCalendarView(_anchorDate, DateAdd(DateInterval.Day, _dayOffset, _anchorDate), False, False, False)
            _account.ScheduleControl.ReDraw(True)
        Catch ex As Exception
            ' Leaving here skips the temporary file cleanup and the RefreshView call below.
            MsgBox(StringDecoder.DecodeString("", 62914) + Err.Description)
            Exit Sub
        End Try

        Try
            _account.ScheduleControl.TodayLine = True
            ' These are the two images written during printing: the CreateJPG output of the
            ' DoubleSidedRadio branch and the file loaded in the FitToPageRadio branch.
            If File.Exists(AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 62166)) Then File.Delete(AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 62166))
            If File.Exists(AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 62792)) Then File.Delete(AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 62792))
        Catch ex As Exception
            ' A cleanup failure is only reported, and the main view is still refreshed.
            MsgBox(StringDecoder.DecodeString("", 57469) + AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 63081) + Err.Description)
        End Try
        Reporting.MainForm.AppContext.RefreshView()
    End Sub


    ''' <summary>
    ''' Called once per printed page. _marginLeft counts the pages and _printStart moves forward one
    ''' period per page, so the page content depends on the calls made before it.
    ''' </summary>
    Private Sub HandlePrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintJob.PrintPage
        Try
            Dim heightFirstPortion As Integer

            ' Sizing runs only while _marginLeft is still 0, before the first page increments it;
            ' later pages reuse the stored sizes.
            If _marginLeft = 0 Then
                If ColorCombo.SelectedIndex = 0 Then
                    ' The size text is asked for once and kept in _statusText. "800,600" gives
                    ' width 800 and height 600. A parse failure is swallowed, and the check below
                    ' rejects sizes that stay zero or negative.
                    If _statusText = "" Then
                        _statusText = InputBox(StringDecoder.DecodeString("", 61781), StringDecoder.DecodeString("", 59771), StringDecoder.DecodeString("", 60450), -1, -1)
                    End If
                    Try
                        Dim tokens() As String = _statusText.Split(","c)
                        _bitmapWidth = tokens(0)
                        _bitmapHeight = tokens(1)
                    Catch ex As Exception
                    End Try
                Else
                    ' For other colour choices the printable area inside the margins sets the
                    ' bitmap size.
                    _bitmapWidth = e.MarginBounds.Width()
                    _bitmapHeight = e.MarginBounds.Height()
                End If

                If _bitmapWidth <= 0 Or _bitmapHeight <= 0 Then
                    MsgBox(StringDecoder.DecodeString("", 58508))
                    Exit Sub
                End If

                Try
                    ' Get dpi
                    Dim g As Graphics = Me.CreateGraphics()
                    _screenDpi = g.DpiX
                    g.Dispose()
                    g = Nothing

                    ' Calculate pages
                    _pageWidth = _bitmapWidth * 96 / 96
                    ' Multiplying and dividing by 96 cancels, so the page size equals the bitmap
                    ' size, e.g. 800 stays 800.
                    _pageHeight = _bitmapHeight * 96 / 96
                Catch
                    MsgBox(StringDecoder.DecodeString("", 62658) + Err.Description)
                    Exit Sub
                End Try
            End If

            ' Aumentamos la pagina
            _marginLeft = _marginLeft + 1

            ' This value is never changed below, so every image is drawn from the top edge of the
            ' page.
            heightFirstPortion = 0

            ' Setting dates
            If _periodCount > 1 Then
                ' A per-page end date is only computed when there is more than one period. For
                ' days, a CountBox of 3 starting on day 1 ends on day 3. Weeks end 6 days after
                ' the start. Months end the day before the same day next month, so day 15 ends on
                ' day 14 of the following month.
                If PaperSizeComboBox.SelectedIndex = 1 Then 'Choose days
                    ' This page's end date
                    _endDate2 = DateAdd(DateInterval.Day, CInt(CountBox.Text) - 1, _printStart)
                ElseIf PaperSizeComboBox.SelectedIndex = 2 Then 'By weeks
                    _endDate2 = DateAdd(DateInterval.Day, 6, _printStart)
                ElseIf PaperSizeComboBox.SelectedIndex = 3 Then 'By months
                    _endDate2 = DateAdd(DateInterval.Month, 1, _printStart)
                    _endDate2 = DateAdd(DateInterval.Day, -1, _endDate2)
                End If
            End If
            ' Clamps the page range so it lies within _lastSaveDate.._endDate.
            If _printStart < _lastSaveDate Then _printStart = _lastSaveDate
            If _endDate2 > _endDate Then _endDate2 = _endDate

            ' The day count is inclusive, so a page that starts and ends on the same day counts as
            ' 1.
            _dayCount = CInt(DateDiff(DateInterval.Day, _printStart, _endDate2)) + 1

            ' This branch renders the schedule control itself for the page range and saves it as a
            ' JPG, which then becomes IconPictureBox's image.
            If DoubleSidedRadio.Checked Then
                ' Start printing
                _account.ScheduleControl.DateStart = AppSettings.ToDayNumber(_printStart)
                _account.ScheduleControl.DateEnd = AppSettings.ToDayNumber(_endDate2)
                _account.SetupCalendarView(_printStart, _endDate2, False, False, True)
                _account.ScheduleControl.ReDraw(True)

                ' If the day count is not positive, or TimeType is enum value 0, the view shrinks
                ' to a single day, totalHours becomes 24 and TimeDistance is halved.
                Dim totalHours As Long = _dayCount
                If totalHours <= 0 Or _account.ScheduleControl.TimeType = CType(0, CTSCHEDULELib.enumTimeType) Then
                    If totalHours < 0 Then totalHours = 1
                    totalHours = 24
                    _account.ScheduleControl.DateEnd = _account.ScheduleControl.DateStart
                    _account.ScheduleControl.TimeDistance = _account.ScheduleControl.TimeDistance / 2
                End If

                ' Column width example: a control width of 1000 with list widths of 200 leaves
                ' 800. A bitmap width of 900 with a right margin of 100 gives a zoom of 0.8. With
                ' 7 columns, 800 * 0.8 / (7 + 1) = 80 per column.
                If GrayscaleCheckBox.Checked Or ActiveCheckBox.Checked Then
                    ' Calculate the zoom factor of the printer with relation to the form
                    Dim printerColumnsWidth As Integer = _account.ScheduleControl.Width - _account.ScheduleControl.ListWidth - _account.ScheduleControl.ListBarWidth
                    Dim printerZoom As Double = (_bitmapWidth - e.PageSettings.Margins.Right) / _account.ScheduleControl.Width
                    Dim totalPrinterColumnWidth As Double = _account.ScheduleControl.Width * printerZoom
                    printerColumnsWidth = Convert.ToInt32(printerColumnsWidth * printerZoom / (totalHours + 1))
                    _account.ScheduleControl.TimeDistance = printerColumnsWidth
                Else
                    If ArchiveCheck.Checked Then
                        ' The text is assigned directly and converted implicitly, so a non-numeric
                        ' entry raises an error that the outer Catch reports.
                        _account.ScheduleControl.TimeDistance = PageWidthTextBox.Text
                    End If
                End If
                ' Scrolls back to the first row so the JPG starts at the top of the list.
                If _account.ScheduleControl.ListCount > 0 Then _account.ScheduleControl.ListIndex = 0
                _account.ScheduleControl.TopRow = 0
                _account.ScheduleControl.ReDraw(True)

                Try
                    _account.ScheduleControl.CreateJPG(AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 62166), -1, -1)
                Catch ex As Exception
                    MsgBox(StringDecoder.DecodeString("", 58030) + Err.Description)
                    Exit Sub
                End Try

                ' The JPG written above is then loaded from disk into IconPictureBox; the scale
                ' factors and tiles below read that picture box.
                IconPictureBox.Refresh()
                Try
                    IconPictureBox.ImageLocation = AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 62166)
                Catch
                    MsgBox(StringDecoder.DecodeString("", 63438) + AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 60850) + Err.Description)
                    Exit Sub
                End Try

            ElseIf FitToPageRadio.Checked Then
                '''''''''''''''''''''''''''''
                ' Listado

                Try
                    ' The chart covers the day span between the two day numbers and uses the
                    ' bitmap size less 75 in height. Any text file found beside it is drawn at the
                    ' page's top-left in the form's font.
                    _calendarPainter.ExportChart(_printStart, AppSettings.ToDayNumber(_endDate2) - AppSettings.ToDayNumber(_printStart), _bitmapWidth, _bitmapHeight - 75, _chunkSize)
                    IconPictureBox.ImageLocation = AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 62792)
                    Dim texto As String = ""
                    If File.Exists(AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 58649)) Then texto = System.IO.File.ReadAllText(AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 58649))
                    e.Graphics.DrawString(texto, Me.Font, Brushes.Black, 0, 0)

                    IconPictureBox.Refresh()
                Catch
                    MsgBox(StringDecoder.DecodeString("", 58649) + Err.Description)
                    Exit Sub
                End Try
            End If

            ' Scale factors
            Dim scalePrinterX As Double = _pageWidth / IconPictureBox.Width
            Dim scalePrinterY As Double = _pageHeight / IconPictureBox.Height
            e.Graphics.InterpolationMode = InterpolationMode.NearestNeighbor

            ' Fit-to-page prints the whole picture at its on-screen size and jumps to the date
            ' step, which can still ask for another page.
            If FitToPageRadio.Checked Then
                e.HasMorePages = False
                e.Graphics.DrawImage(IconPictureBox.Image, 0, 0, IconPictureBox.Width, IconPictureBox.Height)
                GoTo ChangeDate
            End If


            ' New Object
            Try
                RightPictureBox.Image = New Bitmap(_bitmapWidth, _bitmapHeight, PixelFormat.Format32bppArgb)
            Catch
                MsgBox(StringDecoder.DecodeString("", 60116) & _bitmapWidth & StringDecoder.DecodeString("", 59765) & _bitmapHeight & StringDecoder.DecodeString("", 59797) & Err.Description)
                Exit Sub
            End Try


            ' Draw the current picture
            If GrayscaleCheckBox.Checked Then 'If Reducir
                ' Vertical strips: the tile function decides whether more pages follow, and the
                ' strip it builds is drawn scaled by the horizontal factor.
                e.HasMorePages = ContinueVerticalPages(_pageWidth / scalePrinterX, _pageHeight / scalePrinterX, e.Graphics.DpiX)

                e.Graphics.DrawImage(RightPictureBox.Image, 0, heightFirstPortion, Convert.ToInt32(RightPictureBox.Width * scalePrinterX), Convert.ToInt32(RightPictureBox.Height * scalePrinterX))

            ElseIf ActiveCheckBox.Checked Then
                ' The smaller factor is used for both axes so the image fits both ways. X 0.5 and
                ' Y 0.4 draw at 0.4.
                If scalePrinterX > scalePrinterY Then scalePrinterX = scalePrinterY

                ' Fit to the page
                e.HasMorePages = False

                e.Graphics.DrawImage(IconPictureBox.Image, 0, heightFirstPortion, Convert.ToInt32(IconPictureBox.Width * scalePrinterX), Convert.ToInt32(IconPictureBox.Height * scalePrinterX))

            Else
                ' This is reached only when GrayscaleCheckBox is unchecked, so forcedScaleX is 0
                ' here and tiles are copied at their own size.
                Dim forcedScaleX As Double
                If GrayscaleCheckBox.Checked Then 'if reduce scrolling
                    forcedScaleX = _pageWidth / IconPictureBox.Width
                Else
                    forcedScaleX = 0
                End If
                e.HasMorePages = ContinueGridPages(_pageWidth, _pageHeight, e.Graphics.DpiX, forcedScaleX)
                e.Graphics.DrawImage(RightPictureBox.Image, 0, heightFirstPortion)
            End If

' This is the shared exit of every branch. It moves _printStart to the next period.
ChangeDate:
            ' Next page's start date
            If PaperSizeComboBox.SelectedIndex = 1 Then 'Choose days
                _printStart = DateAdd(DateInterval.Day, CInt(CountBox.Text), _printStart)
            ElseIf PaperSizeComboBox.SelectedIndex = 2 Then 'By weeks
                _printStart = DateAdd(DateInterval.Day, 7, _printStart)
            ElseIf PaperSizeComboBox.SelectedIndex = 3 Then 'By months
                ' Months first go back to day 1, then forward one month, so day 15 becomes day 1
                ' of the next month.
                _printStart = DateAdd(DateInterval.Day, -(_printStart.Day - 1), _printStart)
                _printStart = DateAdd(DateInterval.Month, 1, _printStart)
            End If

            ' If more days, there are more pages
            If (_printStart < _endDate) And _periodCount > 1 Then
                _colStart = 1
                _colIndex = 1
                _colStep = 1
                _cellIndex = 1
                e.HasMorePages = True
            End If


        Catch ex As Exception
            ' Any other failure is only reported. HasMorePages keeps whatever value was set before
            ' the error.
            MsgBox(StringDecoder.DecodeString("", 63366) + Err.Description)
        End Try

    End Sub

    ' Function to know the boundaries of the actual page
    Private Function ContinueVerticalPages(ByVal x As Double, ByVal y As Double, ByVal dpiPrinter As Double) As Boolean
        ' x and y are the page size in picture units. printerScale makes the strip bitmap as wide
        ' as the picture: a picture 1600 wide with x 800 gives scale 2, a bitmap 1600 wide and 2y
        ' high.
        Dim keepGoing As Boolean = True
        Dim fitString As Boolean = False
        ' Scale so it fits the width
        Dim printerScale As Double = IconPictureBox.Width / Convert.ToInt32(x)

        RightPictureBox.Image = New Bitmap(Convert.ToInt32(x * printerScale), Convert.ToInt32(y * printerScale), PixelFormat.Format32bppArgb)

        Do While keepGoing
            ' The strip's top is (_colStart - 1) * y, so row 1 starts at 0 and row 2 starts at y.
            Dim yWindow As Double = _colStart * y - y
            Dim yWindowHeight As Double

            ' Fit to the height
            If yWindow + y <= IconPictureBox.Height Then
                yWindowHeight = y
                fitString = False
            Else
                yWindowHeight = IconPictureBox.Height - yWindow
                fitString = True
            End If

            ' Destination offset: (_colStep - 1) strips plus 20 px for each extra step. Step 3
            ' with a height of 100 gives 200 + 40 = 240.
            Dim yWindowHeightP As Double = _colStep * yWindowHeight - yWindowHeight
            If _colStep > 1 Then yWindowHeightP = yWindowHeightP + (20 * _colStep) - 20

            DrawTile(RightPictureBox.Image, 0, yWindow, IconPictureBox.Width, yWindowHeight, yWindowHeightP, 1)
            _colStart = _colStart + 1
            _colIndex = 1
            _colStep = 1

            ' If we are by our limit
            If fitString Or _marginLeft > 100 Then
                ' If the PictureBox was greater than the limit
                If _marginLeft > 100 Then
                    MsgBox(StringDecoder.DecodeString("", 62035), MsgBoxStyle.Exclamation)
                End If
                keepGoing = False
                Return False
            End If
            ' Otherwise the strip was a full height y and _colStep was just reset to 1. This test
            ' is therefore always true, so each call draws one strip per page.
            If _colStep * yWindowHeight >= y Then
                _colStep = 1
                Return True
            End If
        Loop
        Return False
    End Function

    ' Function to know the boundaries of the actual page
    Private Function ContinueGridPages(ByVal x As Double, ByVal y As Double, ByVal dpiPrinter As Double, ByVal scaleByDivision As Double) As Boolean
        ' Tiles the picture left to right, then top to bottom. It can stack several short tiles on
        ' one page and returns whether another page is needed.
        Dim keepGoing As Boolean = True
        Dim fitString As Boolean = False
        Dim fitStringY As Boolean = False

        RightPictureBox.Image = New Bitmap(Convert.ToInt32(x), Convert.ToInt32(y), PixelFormat.Format32bppArgb)

        Do While keepGoing
            ' Next part
            Dim xWindow As Double = _colIndex * x - x
            Dim xWindowWidth As Double
            Dim yWindow As Double = _colStart * y - y
            Dim yWindowHeight As Double

            ' If there aren't more horizontal parts
            If xWindow + x <= IconPictureBox.Width Then
                xWindowWidth = x
                fitString = False
            Else
                xWindowWidth = IconPictureBox.Width - xWindow
                fitString = True
            End If

            ' If there aren't more vertical parts
            If yWindow + y <= IconPictureBox.Height Then
                yWindowHeight = y
                fitStringY = False
            Else
                yWindowHeight = IconPictureBox.Height - yWindow
                fitStringY = True
            End If

            ' Scale by division
            If scaleByDivision > 0 Then
                xWindowWidth = IconPictureBox.Width
                fitString = True
            End If

            ' Adjust vertical position if needed.
            Dim yWindowHeightP As Double = _colStep * yWindowHeight - yWindowHeight
            If _colStep > 1 Then yWindowHeightP = yWindowHeightP + (20 * _colStep) - 20

            If scaleByDivision > 0 Then
                DrawTile(RightPictureBox.Image, xWindow, yWindow, xWindowWidth, yWindowHeight, yWindowHeightP, scaleByDivision)
            Else
                DrawTile(RightPictureBox.Image, xWindow, yWindow, xWindowWidth, yWindowHeight, yWindowHeightP, 1)
            End If

            ' Next page
            If Not fitString Then
                _colIndex = _colIndex + 1
                _colStep = _colStep + 1
            Else
                _colStart = _colStart + 1
                _colIndex = 1
                _colStep = 1
            End If

            'Verify if it is the last portion
            If fitString And fitStringY Or _marginLeft > 100 Then
                ' If the PictureBox was greater than the limit
                If _marginLeft > 100 Then
                    MsgBox(StringDecoder.DecodeString("", 62035), MsgBoxStyle.Exclamation)
                End If
                keepGoing = False
                Return False
            End If
            ' Tests whether the page is full. With y 1000, a full tile gives 2 * 1000 >= 1000 and
            ' ends the page after one tile. Final-row tiles of height 300 stack until step 4,
            ' because 4 * 300 >= 1000.
            If _colStep * yWindowHeight >= y Then
                _colStep = 1
                Return True
            End If
            ' High quality puts one tile on each page until the bottom-right tile is reached.
            If HighQualityCheckBox.Checked And (Not fitString Or Not fitStringY) Then
                _colStep = 1
                keepGoing = False
                Return True
            End If
        Loop
        Return False
    End Function

#End Region


#Region "Areas defined"

    ''' <summary>
    ''' Copies the source rectangle of IconPictureBox's picture onto a copy of image, at vertical
    ''' offset f and scaled by sourceScaleY, then frames it in gray. Callers pass
    ''' RightPictureBox.Image and the result replaces it, so tiles drawn for the same page add up.
    ''' </summary>
    Private Sub DrawTile(ByVal image As Image, ByVal sx As Double, ByVal sy As Double, ByVal w As Double, ByVal h As Double, ByVal f As Double, ByVal sourceScaleY As Double)
        ' Save image with the screen picture
        Dim bmp As New Bitmap(IconPictureBox.Image)

        ' Setting the scale
        Dim x As Integer = Convert.ToInt32(sx)
        Dim y As Integer = Convert.ToInt32(sy)
        Dim width As Integer = Convert.ToInt32(w)
        Dim height As Integer = Convert.ToInt32(h)

        ' Calculate what to copy
        Dim sourceRectangle As Rectangle = New Rectangle(x, y, width, height)

        ' Create image and graphics
        _blankBitmap = New Bitmap(image)
        Dim pic As Graphics = Graphics.FromImage(_blankBitmap)
        With pic
            ' With scale 1 the destination matches the source size. A width of 1600 at scale 0.5
            ' is drawn 800 wide.
            Dim destinationRectangle As Rectangle = New Rectangle(0, Convert.ToInt32(f), Convert.ToInt32(w * sourceScaleY), Convert.ToInt32(h * sourceScaleY))
            .InterpolationMode = InterpolationMode.HighQualityBicubic
            .SmoothingMode = SmoothingMode.None
            .PixelOffsetMode = PixelOffsetMode.None
            .CompositingQuality = CompositingQuality.Default

            ' Draw rectangle
            .DrawImage(bmp, destinationRectangle, sourceRectangle, GraphicsUnit.Pixel)
            .DrawRectangle(Pens.Gray, destinationRectangle)

            ' Apply to the screen
            RightPictureBox.Image = _blankBitmap

            ' Dispose
            bmp.Dispose()
            bmp = Nothing
            sourceRectangle = Nothing
            destinationRectangle = Nothing
            .Dispose()
        End With
    End Sub
#End Region


End Class
