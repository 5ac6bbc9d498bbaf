' Draws a bar chart of how many holidays fall on each day of a date range by writing HTML into an
' embedded WebBrowser, and can save that chart as an image. BuildHolidayChart queries holiday
' spans, counts them per day and hands the counts and day labels to RenderChart, which sizes the
' browser, builds the page and waits until it has loaded. ExportChart sets _isBusy, sizes the
' browser and calls RefreshReport(True), then captures the browser to a bitmap and writes the
' status text beside it. Resizing the form restarts _pollTimer, and its tick refreshes the report
' once.
Imports System.IO
Imports System.Text

Partial Public Class MainForm5
    Inherits System.Windows.Forms.Form

    Friend WithEvents _reportBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents _pollTimer As System.Windows.Forms.Timer
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents _actionMenu As System.Windows.Forms.ContextMenuStrip

    ''' <summary>
    ''' Set to True by RenderChart; until then resizing the form does not restart the refresh timer.
    ''' </summary>
    Private _chartLoaded As Boolean
    Private _minBarWidth As Integer ' to hold minimum width of chart columns
    Private _fixedWidth As Integer
    ''' <summary>
    ''' True only while ExportChart runs; RenderChart then ignores the width arguments and pins the
    ''' browser to the left edge.
    ''' </summary>
    Private _isBusy As Boolean

#Region " Other Methods, for GUI: "
    ''' <summary>
    ''' Builds one count per day from _startDate to _startDate + _dayOffset inclusive, where each
    ''' count is the number of holiday spans that cover that day.
    ''' </summary>
    Private Sub BuildHolidayChart()
        Dim counter As Integer
        _progressBar.Value = 0
        Dim dayCount As Integer = _dayOffset
        Dim fromOffset As Long
        Dim toOffset As Long
        Dim hasHolidays As Boolean
        Dim holidays As DataSet
        Dim dayDate As Date
        ' Appends _dayOffset + 1 zero slots, one per day offset from 0 to _dayOffset; the list is
        ' not cleared first.
        For counter = 0 To dayCount
            _dailyCounts.Add(0)
        Next
        ' The last day of the range, with any time of day dropped, is used to limit the query.
        dayDate = CDate(FormatDateTime(DateAdd(DateInterval.Day, dayCount, _startDate), DateFormat.ShortDate))
        holidays = AppSettings.QueryEvents(StringDecoder.DecodeString("select holidayfrom, holidayto from holidays where ('", 61115) & dayDate.ToString(StringDecoder.DecodeString("yyyy-MM-dd", 60209)) & StringDecoder.DecodeString("' between holidayfrom and holidayto) or (holidayfrom between '", 60884) & _startDate.ToString(StringDecoder.DecodeString("yyyy-MM-dd", 60209)) & StringDecoder.DecodeString("') order by holidayfrom", 61809), True, 9999999, "")
        For Each row As DataRow In holidays.Tables(0).Select()
            ' Both offsets are whole days counted from the date part of _startDate, so 0 is the
            ' first bar and dayCount is the last.
            fromOffset = DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CType(row(StringDecoder.DecodeString("holidayfrom", 58441)), Date), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            toOffset = DateDiff(DateInterval.Day, CDate(FormatDateTime(_startDate, DateFormat.ShortDate)), CType(row(StringDecoder.DecodeString("holidayto", 61984)), Date), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            ' Spans that began before the range are clamped so their counting starts at the first
            ' bar.
            If fromOffset < 0 Then fromOffset = 0
            Dim dayIndex As Long
            For dayIndex = fromOffset To toOffset
                ' Days beyond the range end the loop, because the list has no slots past dayCount.
                If dayIndex > dayCount Then
                    Exit For
                ElseIf dayIndex = toOffset Then
                    If AppSettings.MinutesFromMidnight(CType(row(StringDecoder.DecodeString("holidayto", 61984)), Date)) > 0 Then
                        _dailyCounts.Item(CInt(dayIndex)) = CInt(_dailyCounts.Item(CInt(dayIndex))) + 1
                    End If
                Else
                    _dailyCounts.Item(CInt(dayIndex)) = CInt(_dailyCounts.Item(CInt(dayIndex))) + 1
                End If
            Next
        Next
        hasHolidays = False
        For labelIndex As Integer = 0 To _dailyCounts.Count - 1
            dayDate = CDate(FormatDateTime(DateAdd(DateInterval.Day, labelIndex, _startDate), DateFormat.ShortDate))
            ' One label per count slot, each the matching day formatted with a decoded pattern, so
            ' labels and counts stay index-aligned.
            _dailyLabels.Add(Format(dayDate, StringDecoder.DecodeString("y\'mb\'dbp}\'", 61058)))
            If CInt(_dailyCounts(labelIndex)) > 0 Then hasHolidays = True
        Next
        ' Passes a minimum width of 0, so only the fixed width from GetTimeDistance can override
        ' the computed bar width.
        RenderChart(_dailyCounts, _dailyLabels, 0, Reporting.MainForm.AppContext.GetTimeDistance())
    End Sub

    ''' <summary>
    ''' Lays out the browser, normalises the counts and writes one HTML page with bars, values and
    ''' labels, then blocks while the page loads. On return, counts and labels are the same lists
    ''' held in _dailyCounts and _dailyLabels.
    ''' </summary>
    Private Sub RenderChart(ByVal counts As ArrayList, ByVal labels As ArrayList, ByVal minWidth As Integer, ByVal fixedWidth As Integer)
        If _isBusy Then
            minWidth = 0
            fixedWidth = 0
            _reportBrowser.Left = 0
        Else
            ' For the listed view modes, and only when CommandTimeout is 0 or 6, the browser sits
            ' to the right of the list area and fills the rest of the form's width.
            If (_viewMode = 0 Or _viewMode = 15 Or _viewMode = 9 Or _viewMode = 8 Or _viewMode = 7 Or _viewMode = 6 Or _viewMode = 10 Or _viewMode = 11) And (AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6) Then
                _reportBrowser.Left = Reporting.MainForm.AppContext.GetListWidth() - 5
                _reportBrowser.Width = Width - _reportBrowser.Left
            Else
                _reportBrowser.Left = 0
                _reportBrowser.Width = Width
            End If
        End If

        ' These assignments share the caller's lists rather than copying them, so the removals
        ' below also change the caller's lists.
        _dailyCounts = counts
        _dailyLabels = labels
        _minBarWidth = minWidth
        _fixedWidth = fixedWidth
        _chartLoaded = True
        _reportBrowser.IsWebBrowserContextMenuEnabled = False
        _reportBrowser.WebBrowserShortcutsEnabled = False

        Dim maxValue As Integer = 1
        Dim lastIndex As Integer
        Dim chartHeight As Integer
        Dim barWidth As Integer
        Dim rowHeight As Double 'row height
        Dim barHeight As Integer
        Dim tableWidth As Integer
        Dim lastBar As Integer
        Dim html As StringBuilder
        Dim index As Integer

        lastIndex = _dailyCounts.Count - 1
        For index = 0 To lastIndex
            If index > lastIndex Then Exit For
            ' Rounds each value to one decimal, e.g. 2.34 becomes 23 / 10 = 2.3. maxValue starts
            ' at 1, so the division by it below never divides by zero.
            _dailyCounts.Item(index) = CInt(CDbl(_dailyCounts.Item(index)) * 10) / 10
            If CInt(_dailyCounts.Item(index)) > maxValue Then
                maxValue = CInt(_dailyCounts.Item(index))
            End If
            ' Entries whose label equals the decoded value are removed. The index and upper bound
            ' are then moved back by one so the next item, which shifts into this slot, is not
            ' skipped.
            If CStr(labels(index)) = StringDecoder.DecodeString("", 60009) Then
                counts.RemoveAt(index)
                labels.RemoveAt(index)
                lastIndex = lastIndex - 1
                index = index - 1
            End If
        Next
        ' An empty list gets one placeholder bar, which keeps the bar-width division below from
        ' dividing by zero.
        If _dailyCounts.Count = 0 Then
            _dailyCounts.Add(0)
            _dailyLabels.Add(StringDecoder.DecodeString("...", 60743))
        End If
        ' Vertical pixels per unit of count. Example: a 375 px browser with maxValue 3 gives
        ' rowHeight 100 and chartHeight 300.
        rowHeight = CInt(_reportBrowser.Height - 75) / maxValue
        chartHeight = CInt(rowHeight * maxValue)
        ' Splits the browser width, less a 45 px margin, evenly across the bars. Example: 745 px
        ' for 7 bars gives 100 px each, so tableWidth below is 705.
        barWidth = CInt(Math.Floor(CInt((_reportBrowser.Width - 45)) / _dailyCounts.Count))
        If minWidth > 0 And barWidth < minWidth Then
            barWidth = minWidth
        End If
        ' A positive fixed width overrides both the computed width and the minimum width.
        If fixedWidth > 0 Then
            barWidth = fixedWidth
        End If
        tableWidth = (_dailyCounts.Count * barWidth) + 5
        ' With a fixed width, the browser is widened whenever the table would not fit, and scroll
        ' bars are enabled for the overflow.
        If fixedWidth > 0 And tableWidth > _reportBrowser.Width - 35 Then
            _reportBrowser.Width = tableWidth + 100
        End If
        _reportBrowser.ScrollBarsEnabled = True
        barHeight = 0
        html = New StringBuilder
        html.Append(StringDecoder.DecodeString("The header field 0", 63428) & barWidth & StringDecoder.DecodeString("> or 1", 61741) & barWidth - 3 & StringDecoder.DecodeString("The header field 2", 63080))
        html.Append(StringDecoder.DecodeString("p{brb2\'b", 62251) & tableWidth & StringDecoder.DecodeString("`hht]'v>", 58271))
        html.Append(StringDecoder.DecodeString("</head>", 59229))
        lastBar = _dailyCounts.Count - 1
        ' Caps output at 10000 bars; all three loops below use the same cap so the columns stay
        ' aligned.
        If lastBar > 9999 Then lastBar = 9999
        For index = 0 To lastBar
            If CStr(labels(index)) <> StringDecoder.DecodeString("", 60009) Then
                barHeight = CInt(CInt(_dailyCounts.Item(index)) * rowHeight)
                ' A zero-count day gets only a spacer cell of chartHeight + 1. Other days get a
                ' spacer of chartHeight - barHeight above a bar barHeight tall, built from
                ' Application.StartupPath, the label and the count.
                If CInt(_dailyCounts.Item(index)) = 0 Then
                    html.Append(StringDecoder.DecodeString("<tr><td>.</td><td height=""", 58621) & chartHeight + 1 & StringDecoder.DecodeString("%""><table border=""0"" width=""", 61372))
                Else
                    html.Append(StringDecoder.DecodeString("<tr><td>.</td><td height=""", 58621) & chartHeight - barHeight & StringDecoder.DecodeString("><td height=59022a", 60271) & Application.StartupPath & StringDecoder.DecodeString("\", 57586) & CStr(labels(index)) & StringDecoder.DecodeString("-", 57628) & CStr(_dailyCounts(index)) & StringDecoder.DecodeString("&nbsp;", 58594) & barHeight & StringDecoder.DecodeString("%""></td>", 60044))
                End If
            End If
        Next

        html.Append(StringDecoder.DecodeString("</table></td></tr>", 63738))
        html.Append(StringDecoder.DecodeString("a//3t0rtD//trD<tD</table></td></tr>", 59229))

        ' Second row: one cell per bar built from the label and its count.
        For index = 0 To lastBar
            If CStr(labels(index)) <> StringDecoder.DecodeString("", 60009) Then
                html.Append(StringDecoder.DecodeString("", 59708) & CStr(labels(index)) & StringDecoder.DecodeString("-", 57628) & CStr(_dailyCounts(index)) & StringDecoder.DecodeString("", 61352) & CStr(_dailyCounts(index)) & StringDecoder.DecodeString("</font></td>", 63054))
            End If
        Next
        html.Append(StringDecoder.DecodeString("</tr>", 58457))
        html.Append(StringDecoder.DecodeString("<tr><t0r/0td>D</td><", 59229))

        ' Third row: one cell per bar built from the label and its count, showing the label.
        For index = 0 To lastBar
            If CStr(labels(index)) <> StringDecoder.DecodeString("", 60009) Then
                html.Append(StringDecoder.DecodeString("", 59708) & CStr(labels(index)) & StringDecoder.DecodeString("-", 57628) & CStr(_dailyCounts(index)) & StringDecoder.DecodeString("", 58901) & CStr(labels(index)) & StringDecoder.DecodeString("</td>", 60642))
            End If
        Next
        html.Append(StringDecoder.DecodeString("</tr>", 58457))
        html.Append(StringDecoder.DecodeString("</table></td>D</tr>", 62302))

        html.Append(StringDecoder.DecodeString(",a00/bo0dy/1tm<,", 59031))

        _reportBrowser.DocumentText = html.ToString

        ' Pumps window messages until the page has loaded, so callers such as ExportChart can draw
        ' the finished document as soon as this returns.
        Do Until _reportBrowser.ReadyState = WebBrowserReadyState.Complete Or _reportBrowser.ReadyState = WebBrowserReadyState.Uninitialized
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Renders the chart at the requested size and, if the document has a body, saves a bitmap 20
    ''' px narrower and 50 px taller than the browser, plus the status label text, under
    ''' AppSettings.AppDataDirectory.
    ''' </summary>
    Public Sub ExportChart(ByVal startDate As Date, ByVal dayOffset As Integer, ByVal chartWidth As Integer, ByVal chartHeight As Integer, ByVal viewMode As Integer)
        Dim busy As Boolean = True
        ' Set before RefreshReport runs, so that RenderChart ignores width limits during the
        ' export.
        Me._isBusy = busy

        Me._startDate = startDate
        Me._dayOffset = dayOffset
        Me._viewMode = viewMode
        _reportBrowser.Visible = True
        _reportBrowser.Left = 0
        _reportBrowser.Height = chartHeight
        _reportBrowser.Width = chartWidth
        _reportBrowser.Refresh()
        Me.RefreshReport(True)
        With _reportBrowser
            Dim chartImage As Bitmap
            If Not .Document.Body Is Nothing Then
                chartImage = New Bitmap(CInt(.Width) - 20, CInt(.Height) + 50)
                .DrawToBitmap(chartImage, .Bounds)
                chartImage.Save(AppSettings.AppDataDirectory & StringDecoder.DecodeString("y~brqb~b-tm,{}c,{}{", 62792))
                chartImage.Dispose()
                File.WriteAllText(AppSettings.AppDataDirectory & StringDecoder.DecodeString("The header field #@", 58649), Me.StatusLabel.Text)
            End If
        End With
        Me._isBusy = False
    End Sub

    Private Sub LoadViewMode(ByVal sender As Object, ByVal e As EventArgs)
        ' Reads the view mode from an INI file under the app data directory; the value is
        ' converted with CInt, which throws if it is not numeric.
        Me._viewMode = CInt(New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("CubitSettings4.dll", 62059)).ReadString(StringDecoder.DecodeString("ObjectRoleType", 59796), StringDecoder.DecodeString("y~brqb~b-tm,{}c,{}{", 58260), StringDecoder.DecodeString("{}c,{}c=~d,{}c,{}c+~brqb~b.", 60944)))
    End Sub

    ''' <summary>
    ''' Turning the timer off and on again restarts its interval, so a burst of resize events leads
    ''' to a single refresh after resizing stops.
    ''' </summary>
    Private Sub RestartPollTimer(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        If _chartLoaded Then
            _pollTimer.Enabled = False
            _pollTimer.Enabled = True
        End If
    End Sub

    Private Sub PollTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles _pollTimer.Tick
        ' Disabled first so each restart produces one refresh, not a repeating one.
        _pollTimer.Enabled = False
        RefreshReport()
    End Sub

    Private Sub ShowActionMenu(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.Click
        ' Opens the action menu just below the button's bottom edge.
        _actionMenu.Show(ActionButton, New Point(1, ActionButton.Height))
    End Sub

    ''' <summary>
    ''' Each menu handler here sets CurrentLevel to the fixed number in its name.
    ''' </summary>
    Private Sub SelectLevel5(ByVal sender As Object, ByVal e As EventArgs) Handles Level5MenuItem.Click
        Me.CurrentLevel = 5
    End Sub

    Private Sub SelectLevel0(ByVal sender As Object, ByVal e As EventArgs) Handles Level0MenuItem.Click
        Me.CurrentLevel = 0
    End Sub

    Private Sub SelectLevel15(ByVal sender As Object, ByVal e As EventArgs) Handles Level15MenuItem.Click
        Me.CurrentLevel = 15
    End Sub

    Private Sub SelectLevel16(ByVal sender As Object, ByVal e As EventArgs) Handles Level16MenuItem.Click
        Me.CurrentLevel = 16
    End Sub

    Private Sub SelectLevel1(ByVal sender As Object, ByVal e As EventArgs) Handles Level1MenuItem.Click
        Me.CurrentLevel = 1
    End Sub

    Private Sub SelectLevel2(ByVal sender As Object, ByVal e As EventArgs) Handles Level2MenuItem.Click
        Me.CurrentLevel = 2
    End Sub

    Private Sub SelectLevel3(ByVal sender As Object, ByVal e As EventArgs) Handles Level3MenuItem.Click
        Me.CurrentLevel = 3
    End Sub

    Private Sub SelectLevel4(ByVal sender As Object, ByVal e As EventArgs) Handles Level4MenuItem.Click
        Me.CurrentLevel = 4
    End Sub

    Private Sub SelectLevel9(ByVal sender As Object, ByVal e As EventArgs) Handles Level9MenuItem.Click
        Me.CurrentLevel = 9
    End Sub

    Private Sub SelectLevel8(ByVal sender As Object, ByVal e As EventArgs) Handles Level8MenuItem.Click
        Me.CurrentLevel = 8
    End Sub

    Private Sub SelectLevel7(ByVal sender As Object, ByVal e As EventArgs) Handles Level7MenuItem.Click
        Me.CurrentLevel = 7
    End Sub

    Private Sub SelectLevel6(ByVal sender As Object, ByVal e As EventArgs) Handles Level6MenuItem.Click
        Me.CurrentLevel = 6
    End Sub

    Private Sub SelectLevel10(ByVal sender As Object, ByVal e As EventArgs) Handles Level10MenuItem.Click
        Me.CurrentLevel = 10
    End Sub
#End Region
End Class
