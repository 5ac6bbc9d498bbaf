' Builds one text report file per date slice by filling a template file with schedule data and
' writing it to the file named in the form. The range is split into periods, and for each period
' the template is re-read, its day, detail and group blocks are cut out, and groups, then the
' resources in each group, then the events of each resource are walked. A copy of the detail block
' is filled for each event and collected inside a copy of the group block for each resource.
' Per-resource sums feed the group markers, and grand sums are written into the whole document
' after the loops. Form fields such as _printStart, _endDate2, _imagePath and _periodCount carry
' state between the steps and from one period to the next.
#Region "Imports"
Imports System.IO
Imports System.Text
#End Region

Partial Public Class ExportForm
    Inherits Form

    ''' <summary>
    ''' Problems are reported through message boxes rather than to a caller, and any exception not
    ''' handled inside reaches the outer Catch, which clears AppSettings.DefaultLanguage. Set the
    ''' date pickers, combos, check boxes, FileNameTextBox and _filterPath before calling, since all
    ''' of them are read here.
    ''' </summary>
    Private Sub GenerateScheduleFile()
        ' Once stopAfterFirst is set, the resource and group loops stop after their first pass. It
        ' is set when _outputPath is non-empty or when the row cap below is hit, and it is not
        ' cleared between periods. rawResourceKey records that the template carried the flag
        ' marker that is stripped after loading.
        Dim stopAfterFirst As Boolean, rawResourceKey As Boolean
        Dim rowCounter As Integer
        Dim slashPos As Integer
        Dim periods As Double
        Dim templateName As String
        Dim largeConfirmed As Boolean
        Dim extraFilter As String
        ' In each block array, element 1 holds the block cut from the template and element 2 the
        ' working copy being filled. For the detail block, element 3 holds the copy already filled
        ' with the current resource's fields. Element 0 is never read.
        Dim daySection() As String
        Dim filteredSet, eventSet As DataSet
        Dim minutes As Long
        Dim engine As ScheduleEngine
        Dim detailSection() As String
        Dim itemTotal As Double
        Dim spareSection() As String
        Dim fileNumber As Integer
        Dim headerText, groupFilter, output, groupName, separator As String
        Dim typeCounts() As Integer
        Dim pageIndex, quantityTotal As Integer
        ' statusCounts holds per-resource tallies and is reset for each resource, with slot 0 the
        ' sum of slots 1 to 5. grandStatusCounts keeps slots 1 to 5 across every resource of the
        ' period.
        Dim grandStatusCounts(), statusCounts() As Integer
        Dim grandItemTotal, grandEventCount, resourceCount, grandCharge As Double
        Dim quantityMinutes As Integer
        Dim noDaySection, noDetailSection, noGroupSection As Boolean
        Dim eventCount As Integer
        Dim reader As StreamReader
        Dim startPos, endPos As Integer
        Dim columnList As String
        Dim groupSection() As String
        Dim footerText As String
        Dim headerSection() As String
        Dim sortOrder As String
        Dim formatter As DateFormatter
        Dim filterText As String
        Dim amount, price As Double
        Dim template As String
        Dim totalMinutes As Long
        ' savedDays holds the page window's current tab index so it can be passed back once the
        ' day list has been gathered.
        Dim savedDays As Integer
        Dim styleText As String
        Dim itemIndex As Integer
        Dim resources As DataSet
        Dim groupRow As DataRow
        Dim idList As String
        Dim answer As DialogResult
        Dim resourceRow As DataRow
        Dim rate As Double
        Dim groupNames, idFilter, idPart As String
        Dim nameRow, eventRow, itemRow As DataRow
        Dim customerRows() As DataRow
        Dim customerColumns, customerKey As String
        Dim parts() As String
        Dim part As String
        Dim titleText, encodingName, fileName As String

        Try
            ' The two pickers are read into the period start and end fields. Every later date
            ' calculation, the event query and the date markers use these fields, not the pickers.
            _printStart = EndDatePicker.Value
            _endDate2 = StartDatePicker.Value
            ' A days value that is not numeric or is below one is overwritten in the text box
            ' itself. The later CInt conversions of that box therefore read the corrected text,
            ' and the user sees the change.
            If Not IsNumeric(DaysPerTextReportTextBox.Text) Then DaysPerTextReportTextBox.Text = StringDecoder.DecodeString("", 62558)
            If CInt(DaysPerTextReportTextBox.Text) < 1 Then DaysPerTextReportTextBox.Text = StringDecoder.DecodeString("", 61084)
            periods = 0
            ' DayCombo picks the slicing: index 1 slices by the days box, 2 by weeks and 3 by
            ' calendar months. Any other index leaves periods at 0, which becomes a single period
            ' covering the whole range. Example for index 1: a 10-day range with 3 days per report
            ' gives 10 / 3 = 3.33, rounded up to 4 files.
            If DayCombo.SelectedIndex = 1 Then
                periods = DateDiff(DateInterval.Day, _printStart, _endDate2) / CInt(DaysPerTextReportTextBox.Text)
            ElseIf DayCombo.SelectedIndex = 2 Then
                ' Weekly slicing: a 9-day range gives 9 / 7 = 1.29, which becomes 2 weeks after
                ' rounding up.
                periods = DateDiff(DateInterval.Day, _printStart, _endDate2)
                periods /= 7
            ElseIf DayCombo.SelectedIndex = 3 Then
                ' DateDiff by month counts the month boundaries crossed, so one is added to
                ' include the starting month. The start is then moved back to the first of its
                ' month (the 17th becomes the 1st by subtracting 16 days), so each slice covers
                ' whole months.
                periods = DateDiff(DateInterval.Month, _printStart, _endDate2)
                periods += 1
                _printStart = DateAdd(DateInterval.Day, -(_printStart.Day - 1), _printStart)
            End If
            ' Math.Ceiling turns any partial slice into a full one. The guard after it keeps at
            ' least one pass when the range is empty or the mode does not slice.
            _periodCount = CInt(Math.Ceiling(periods))
            _dayCount = CInt(DaysPerTextReportTextBox.Text)
            If _periodCount = 0 Then _periodCount = 1
            ' InStrRev finds the last occurrence of the separator. When the separator is absent it
            ' returns 0, and Mid from position 1 keeps the whole path. A path ending in the
            ' separator yields an empty name and the second message.
            slashPos = InStrRev(_filterPath, StringDecoder.DecodeString("", 59042))
            templateName = Mid(_filterPath, slashPos + 1)
            If Not File.Exists(_filterPath) Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60905), StringDecoder.DecodeString("", 58975), "", "", ""), MsgBoxStyle.Information)
            ElseIf Len(templateName) = 0 Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59190), StringDecoder.DecodeString("", 61868), "", "", ""), MsgBoxStyle.Information)
            Else
                If Not File.Exists(_filterPath) Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58211), StringDecoder.DecodeString("", 61957), "", "", ""), MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                ' Each pass writes one file, and _printStart is advanced at the end of the pass.
                ' _endDate2 is recomputed at the top only when there is more than one slice;
                ' otherwise the range read from the pickers is used as it stands.
                For pageIndex = 1 To _periodCount
                    If _periodCount > 1 Then
                        If DayCombo.SelectedIndex = 1 Then
                            ' Day slices end dayCount - 1 days after their start, so a 3-day slice
                            ' starting on the 1st ends on the 3rd, inclusive.
                            _endDate2 = DateAdd(DateInterval.Day, _dayCount - 1, _printStart)
                        ElseIf DayCombo.SelectedIndex = 2 Then
                            _endDate2 = DateAdd(DateInterval.Day, 6, _printStart)
                        ElseIf DayCombo.SelectedIndex = 3 Then
                            ' Moving one month forward and then one day back gives the last day of
                            ' the month, so a slice starting 1 March ends 31 March.
                            _endDate2 = DateAdd(DateInterval.Month, 1, _printStart)
                            _endDate2 = DateAdd(DateInterval.Day, -1, _endDate2)
                        End If
                    End If
                    ' Each slice is clamped to the stored bounds: the start may not be earlier
                    ' than _lastSaveDate and the end may not pass _endDate. The first and last
                    ' slices can therefore be shorter than the rest.
                    If _printStart < _lastSaveDate Then _printStart = _lastSaveDate
                    If _endDate2 > _endDate Then _endDate2 = _endDate
                    ' New arrays are made for each period, so nothing filled for a previous file
                    ' carries over. Element 1 of each array is set only when its block is found in
                    ' the template.
                    groupSection = New String(2) {}
                    headerSection = New String(2) {}
                    detailSection = New String(3) {}
                    spareSection = New String(2) {}
                    daySection = New String(2) {}
                    template = ""
                    fileNumber = FreeFile()
                    ' The template is re-read for every period because output is consumed by the
                    ' Replace calls below and must start again from the unfilled text.
                    reader = File.OpenText(_filterPath)
                    template = reader.ReadToEnd()
                    reader.Dispose()
                    output = template
                    ' Line endings pass through AppSettings.Char10ToCRLF before any marker search,
                    ' so block boundaries are matched on the normalised text.
                    output = AppSettings.Char10ToCRLF(output)
                    ' The flag marker is stripped so it never reaches the file. Its presence later
                    ' makes the available-minutes calculation key on the event's own column
                    ' instead of the resource id.
                    If output.Contains(StringDecoder.DecodeString("", 61457)) Then
                        output = Replace(output, StringDecoder.DecodeString("", 61457), "")
                        rawResourceKey = True
                    End If
                    ' These markers are replaced everywhere in the document, including inside the
                    ' blocks cut out below, so every block copy already holds the dates,
                    ' generation time and recipient.
                    output = Replace(output, StringDecoder.DecodeString("", 57459), _printStart.ToShortDateString())
                    output = Replace(output, StringDecoder.DecodeString("", 62397), _endDate2.ToShortDateString())
                    output = Replace(output, StringDecoder.DecodeString("", 58072), StringDecoder.DecodeString("", 57505))
                    output = Replace(output, StringDecoder.DecodeString("", 59969), Convert.ToString(Now))
                    output = Replace(output, StringDecoder.DecodeString("", 61675), Convert.ToString(Now.Date))
                    output = Replace(output, StringDecoder.DecodeString("", 62243), AppSettings.Recipient)

                    ' In the header block, Mid starts 13 characters past the opening marker, so
                    ' that offset must equal the opening marker's length. Example: an opening
                    ' marker at 100 and a closing marker at 150 give Mid(output, 113, 37), the
                    ' characters 113 to 149. If the closing marker comes before the opening one,
                    ' the block is left in the text untouched.
                    startPos = InStr(1, output, StringDecoder.DecodeString("", 60084))
                    endPos = InStr(1, output, StringDecoder.DecodeString("", 59865))
                    If startPos > 0 Then
                        If endPos > startPos Then
                            headerSection(1) = Mid(output, startPos + 13, endPos - startPos - 13)
                            ' An alternative closing marker is first rewritten to the standard
                            ' one, so the removal that follows matches the exact text between the
                            ' markers. The header block is then deleted from the document without
                            ' leaving an insertion marker.
                            output = Replace(output, StringDecoder.DecodeString("", 62187), StringDecoder.DecodeString("", 59865))
                            output = Replace(output, StringDecoder.DecodeString("", 60084) & headerSection(1) & StringDecoder.DecodeString("", 59865), "")
                        End If
                    End If

                    ' The day block uses the same scheme with a 12-character opening marker. It is
                    ' replaced by an insertion marker at which the day rows are added one after
                    ' another.
                    startPos = InStr(1, output, StringDecoder.DecodeString("", 60411))
                    endPos = InStr(1, output, StringDecoder.DecodeString("", 63221))
                    If startPos > 0 Then
                        noDaySection = False
                        If endPos > startPos Then
                            daySection(1) = Mid(output, startPos + 12, endPos - startPos - 12)
                            output = Replace(output, StringDecoder.DecodeString("", 59732), StringDecoder.DecodeString("", 63221))
                            output = Replace(output, StringDecoder.DecodeString("", 60411) & daySection(1) & StringDecoder.DecodeString("", 63221), StringDecoder.DecodeString("", 60390))
                        End If
                    Else
                        noDaySection = True
                    End If
                    If Not noDaySection Then
                        ' The day list comes from the calendar page window. The CType cast throws
                        ' into the outer Catch if that window is not a MainForm5.
                        savedDays = Reporting.MainForm.AppContext.CurrentTabIndex
                        _calendarPainter = CType(Reporting.MainForm.AppContext.GetPageWindow(), MainForm5)
                        ' SaveSettings is called with the slice length in days and its start date,
                        ' and then GetLeftItems and GetRightItems are read by the same index. The
                        ' right list must therefore have at least as many entries as the left one.
                        ' Afterwards the window is called again with the saved tab index and
                        ' Date.MinValue.
                        _calendarPainter.SaveSettings(CInt(DateDiff(DateInterval.Day, _printStart, _endDate2)), True, _printStart)
                        ' The style text is inserted only when day items exist; otherwise its
                        ' marker is removed by the clean-up below. It is read from the
                        ' AppSettings.SourceLabel path plus a fixed suffix, and a missing file
                        ' simply clears the marker.
                        If _calendarPainter.GetLeftItems().Count > 0 Then
                            If File.Exists(AppSettings.SourceLabel & StringDecoder.DecodeString("", 58649)) Then
                                styleText = File.ReadAllText(AppSettings.SourceLabel & StringDecoder.DecodeString("", 58649))
                                output = Replace(output, StringDecoder.DecodeString("", 58643), styleText)
                            Else
                                output = Replace(output, StringDecoder.DecodeString("", 58643), "")
                            End If
                            For itemIndex = 0 To _calendarPainter.GetLeftItems().Count - 1
                                ' Every item starts from the unfilled day block, so values from
                                ' the previous item never remain.
                                daySection(2) = daySection(1)
                                If daySection(2).Contains(StringDecoder.DecodeString("", 59441)) Then daySection(2) = Replace(daySection(2), StringDecoder.DecodeString("", 59441), CStr(_calendarPainter.GetRightItems()(itemIndex)))
                                If daySection(2).Contains(StringDecoder.DecodeString("", 58207)) Then daySection(2) = Replace(daySection(2), StringDecoder.DecodeString("", 58207), CStr(_calendarPainter.GetLeftItems()(itemIndex)))
                                If daySection(2).Contains(StringDecoder.DecodeString("", 60933)) Then daySection(2) = Replace(daySection(2), StringDecoder.DecodeString("", 60933), "")
                                If daySection(2).Contains(StringDecoder.DecodeString("", 57747)) Then daySection(2) = Replace(daySection(2), StringDecoder.DecodeString("", 57747), "")
                                ' Each filled day block is placed in front of the insertion
                                ' marker, which stays at the end, so items keep list order: after
                                ' two items the text reads block0, block1, marker.
                                output = Replace(output, StringDecoder.DecodeString("", 60390), daySection(2) & StringDecoder.DecodeString("", 60390))
                            Next
                        End If
                        _calendarPainter.SaveSettings(savedDays, True, Date.MinValue)
                    End If
                    ' These clean-ups run whether or not a day block was found or filled, so no
                    ' day marker reaches the file.
                    output = Replace(output, StringDecoder.DecodeString("", 58643), "")
                    output = Replace(output, StringDecoder.DecodeString("", 60390), "")
                    output = Replace(output, StringDecoder.DecodeString("", 59441), "")
                    output = Replace(output, StringDecoder.DecodeString("", 58207), "")
                    output = Replace(output, StringDecoder.DecodeString("", 60933), "")
                    output = Replace(output, StringDecoder.DecodeString("", 57747), "")

                    ' The detail block has a 12-character opening marker. It is replaced by the
                    ' detail insertion marker, which is also where the filled rows are collected
                    ' inside each group copy.
                    noDetailSection = False
                    startPos = InStr(1, output, StringDecoder.DecodeString("", 59671))
                    endPos = InStr(1, output, StringDecoder.DecodeString("", 59344))
                    If startPos > 0 Then
                        noDetailSection = False
                        If endPos > startPos Then
                            detailSection(1) = Mid(output, startPos + 12, endPos - startPos - 12)
                            output = Replace(output, StringDecoder.DecodeString("", 57635), StringDecoder.DecodeString("", 59344))
                            output = Replace(output, StringDecoder.DecodeString("", 59671) & detailSection(1) & StringDecoder.DecodeString("", 59344), StringDecoder.DecodeString("", 60925))
                        End If
                    Else
                        noDetailSection = True
                    End If

                    ' The group block has a 15-character opening marker and is replaced by the
                    ' group insertion marker. A special marker inside the block switches to
                    ' single-pass mode, which uses a fixed event filter instead of one per
                    ' resource and leaves the resource loop after its first row.
                    startPos = InStr(1, output, StringDecoder.DecodeString("", 63548))
                    endPos = InStr(1, output, StringDecoder.DecodeString("", 60397))
                    If startPos > 0 Then
                        noGroupSection = False
                        If endPos > startPos Then
                            groupSection(1) = Mid(output, startPos + 15, endPos - startPos - 15)
                            output = Replace(output, StringDecoder.DecodeString("", 59045), StringDecoder.DecodeString("", 60397))
                            output = Replace(output, StringDecoder.DecodeString("", 63548) & groupSection(1) & StringDecoder.DecodeString("", 60397), StringDecoder.DecodeString("", 62624))
                            If InStr(1, groupSection(1), StringDecoder.DecodeString("", 60174)) > 0 Then
                                noGroupSection = True
                                groupSection(1) = Replace(groupSection(1), StringDecoder.DecodeString("", 60174), "")
                            End If
                        End If
                    Else
                        ' Without a group block, the group copy is just the detail insertion
                        ' marker, so the filled detail rows land where the detail block stood.
                        noGroupSection = True
                        groupSection(1) = StringDecoder.DecodeString("", 60925)
                    End If

                    ' A column name is appended for each marker the group block uses.
                    columnList = ""
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 58924)) Then columnList &= StringDecoder.DecodeString("", 60101)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 59660)) Then columnList &= StringDecoder.DecodeString("", 61631)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 60839)) Then columnList &= StringDecoder.DecodeString("", 61222)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 63278)) Then columnList &= StringDecoder.DecodeString("", 60169)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 57557)) Then columnList &= StringDecoder.DecodeString("", 62020)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 61907)) Then columnList &= StringDecoder.DecodeString("", 61092)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 60510)) Then columnList &= StringDecoder.DecodeString("", 58406)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 57979)) Then columnList &= StringDecoder.DecodeString("", 62635)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 61057)) Then columnList &= StringDecoder.DecodeString("", 60595)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 58077)) Then columnList &= StringDecoder.DecodeString("", 60965)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 57376)) Then columnList &= StringDecoder.DecodeString("", 60764)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 59090)) Then columnList &= StringDecoder.DecodeString("", 62619)
                    If groupSection(1).Contains(StringDecoder.DecodeString("", 60785)) Then columnList &= StringDecoder.DecodeString("", 63623)
                    ' The resource query below selects the columns named by this final assignment.
                    columnList = StringDecoder.DecodeString("", 61493)

                    filterText = ""
                    ' ModeComboBox indexes 0 to 2 choose fixed sort expressions. Any other index
                    ' asks the user, offering the value last stored in the settings file (or the
                    ' first fixed order when none is stored), and saves the answer back. InputBox
                    ' returns an empty string on Cancel, which is stored and then gives
                    ' DataTable.Select its default row order.
                    If ModeComboBox.SelectedIndex = 0 Then
                        sortOrder = StringDecoder.DecodeString("", 59384)
                    ElseIf ModeComboBox.SelectedIndex = 1 Then
                        sortOrder = StringDecoder.DecodeString("", 58133)
                    ElseIf ModeComboBox.SelectedIndex = 2 Then
                        sortOrder = StringDecoder.DecodeString("", 57830)
                    Else
                        sortOrder = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 62595))
                        If sortOrder = "" Then sortOrder = StringDecoder.DecodeString("", 59384)
                        sortOrder = InputBox(AppSettings.FormatText(StringDecoder.DecodeString("", 61149), StringDecoder.DecodeString("", 59522), "", "", ""), StringDecoder.DecodeString("", 58085), sortOrder)
                        AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 62595)) = sortOrder
                    End If

                    footerText = ""
                    headerText = ""
                    formatter = New DateFormatter()
                    engine = New ScheduleEngine()
                    ' A non-empty _outputPath turns on single output: the group name becomes a
                    ' fixed text, and only the first resource of the first group is processed.
                    If Len(_outputPath) > 0 Then stopAfterFirst = True
                    separator = StringDecoder.DecodeString("", 59815)
                    price = 0
                    groupFilter = ""
                    extraFilter = ""
                    ' Grand totals and counters are reset for each period, so each file reports
                    ' only its own slice.
                    grandEventCount = 0
                    grandItemTotal = 0
                    grandCharge = 0
                    resourceCount = 0
                    quantityTotal = 0
                    quantityMinutes = 0
                    statusCounts = New Integer(5) {}
                    typeCounts = New Integer(5) {}
                    grandStatusCounts = New Integer(5) {}
                    largeConfirmed = False
                    _progressBar.Visible = True
                    _progressBar.Show()
                    Me.Show()
                    ' When a resource filter exists and collating or printing to file is chosen,
                    ' the groups themselves are narrowed by it. Inside the loop the same variable
                    ' is rebuilt with a different prefix for use in the SQL text.
                    If Len(JallaTo.modSQL.Filter_Resource_SQL) > 0 And (CollateCheckBox.Checked Or PrintToFileCheckBox.Checked) Then groupFilter = StringDecoder.DecodeString("", 62813) & JallaTo.modSQL.Filter_Resource_SQL & StringDecoder.DecodeString("", 59505)

                    ' Groups come from the in-memory Global_DataTable_Groups, filtered and sorted
                    ' by DataTable.Select.
                    For Each groupRow In JallaTo.modSQL.Global_DataTable_Groups.Select(groupFilter, StringDecoder.DecodeString("", 62085))
                        _progressBar.Value = 0
                        If CollateCheckBox.Checked Or PrintToFileCheckBox.Checked Then
                            ' groupFilter and extraFilter are appended as text to the resource-id
                            ' query below, so each one must begin with its own joining prefix.
                            If Len(JallaTo.modSQL.Filter_Resource_SQL) > 0 Then groupFilter = StringDecoder.DecodeString("", 62239) & JallaTo.modSQL.Filter_Resource_SQL & StringDecoder.DecodeString("", 59505)
                        Else
                            groupFilter = ""
                        End If
                        ' ExtraFilter is used only when it is longer than two characters, and its
                        ' first character picks the form. One marker disables it. Another means
                        ' the rest of the string is joined under one prefix. Anything else joins
                        ' the whole string under the other prefix. Shorter values leave
                        ' extraFilter at the empty string set for the period.
                        If Len(AppSettings.ExtraFilter) > 2 Then
                            If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530) Then
                                extraFilter = ""
                            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                                extraFilter = StringDecoder.DecodeString("", 60665) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & StringDecoder.DecodeString("", 59505)
                            Else
                                extraFilter = StringDecoder.DecodeString("", 62239) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
                            End If
                        End If
                        If stopAfterFirst Then
                            ' With single output, the group name marker receives a fixed text
                            ' instead of the group row's name column.
                            groupName = StringDecoder.DecodeString("", 59042)
                        Else
                            groupName = CStr(groupRow(StringDecoder.DecodeString("", 61316)))
                        End If
                        ' Without a detail block, _imagePath is set to a fixed text, which sends
                        ' every following event query down the SQL branch. The field is not reset,
                        ' so that choice persists into later periods and later calls.
                        If noDetailSection Then _imagePath = StringDecoder.DecodeString("", 58076)
                        If Len(_imagePath) = 0 Then
                            ' The date-range query passes the slice end before the slice start,
                            ' each formatted with the same date pattern, with a row limit of
                            ' 9999999.
                            eventSet = AppSettings.QueryEvents(StringDecoder.DecodeString("", 61115) & _endDate2.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 62364) & _printStart.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 58129), True, 9999999, "")
                        Else
                            filterText = StringDecoder.DecodeString("", 57713) & _imagePath
                            eventSet = JallaTo.modSQL.SQL_Read_DataSet(filterText, Nothing, False, False, False, False)
                        End If
                        ' The large-result check asks once per period: Yes sets largeConfirmed
                        ' until the period ends. No unticks DefaultCheck and leaves the group
                        ' loop, but the grand totals and the file write for the period still run
                        ' with whatever has been filled so far.
                        If eventSet.Tables(0).Rows.Count > 500 And Not largeConfirmed Then
                            answer = MessageBox.Show(StringDecoder.DecodeString("", 58408) & CStr(eventSet.Tables(0).Rows.Count) & StringDecoder.DecodeString("", 58394), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo)
                            If answer = DialogResult.No Then
                                DefaultCheck.Checked = False
                                Exit For
                            End If
                            largeConfirmed = True
                        End If
                        idList = ""
                        If Not AutoSaveCheck.Checked Then
                            ' The resource ids for this group come from a query built from the
                            ' group id, the group and extra filters, and, while AutoSaveCheck is
                            ' clear, the ids of every event row in eventSet. With the box ticked,
                            ' the event part is dropped, so resources without events are kept.
                            ' This pairs with the later rule that blanks a zero-event resource
                            ' only when the box is clear.
                            idList = AppSettings.JoinColumnValues(JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 57457) & CStr(groupRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 58808) & AppSettings.JoinColumnValues(eventSet.Tables(0).Select(), StringDecoder.DecodeString("", 58281), "", False) & StringDecoder.DecodeString("", 60600) & groupFilter & extraFilter, Nothing, False, False, False, False).Tables(0).Select(), StringDecoder.DecodeString("", 57465), "", False)
                        Else
                            idList = AppSettings.JoinColumnValues(JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 57457) & CStr(groupRow(StringDecoder.DecodeString("", 58281))) & "" & groupFilter & extraFilter, Nothing, False, False, False, False).Tables(0).Select(), StringDecoder.DecodeString("", 57465), "", False)
                        End If
                        resources = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 58111) & columnList & StringDecoder.DecodeString("", 61999) & idList & StringDecoder.DecodeString("", 57633), Nothing, False, False, False, False)
                        ' The progress maximum is the resource count plus one, matching one step
                        ' per resource. In single-pass mode it is first set high and later reset
                        ' to the event count.
                        _progressBar.Maximum = resources.Tables(0).Rows.Count + 1
                        If Not noGroupSection Then
                            resourceCount += resources.Tables(0).Rows.Count
                        Else
                            _progressBar.Maximum = 99999
                            ' In single-pass mode, an empty resource result is replaced by a
                            ' fallback query, so the resource loop below still runs once, provided
                            ' that query returns a row.
                            If resources.Tables(0).Rows.Count = 0 Then
                                resources = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 61465), Nothing, False, False, False, False)
                            End If
                        End If

                        ' There is one pass per resource. Select("", "") returns every row in
                        ' table order.
                        For Each resourceRow In resources.Tables(0).Select("", "")
                            ' The working copies are restored from the unfilled blocks for each
                            ' resource, so no field of the previous resource remains.
                            detailSection(3) = detailSection(1)
                            groupSection(2) = groupSection(1)
                            If Not noGroupSection Then
                                _progressBar.Value += 1
                                _progressBar.Refresh()
                                _progressBar.Show()
                                ' The group markers receive the group name and the resource's
                                ' values, with text columns passed through AppSettings.CleanValue.
                                ' Convert.ToString turns DBNull into an empty string. CStr on a
                                ' DBNull column throws instead and ends the whole run through the
                                ' outer Catch.
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58405), groupName)
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60785), CStr(resourceRow(StringDecoder.DecodeString("", 62472))))
                                ' The group-name list is built by splitting the resource's column
                                ' on commas, keeping the numeric parts as an id filter, and
                                ' reading the matching names from Global_DataTable_Groups. The
                                ' last two characters are trimmed, so the separator appended after
                                ' each name must be two characters long.
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 58903)) Then
                                    idFilter = StringDecoder.DecodeString("", 61277)
                                    For Each idPart In CStr(resourceRow(StringDecoder.DecodeString("", 62472))).Split(","c)
                                        If IsNumeric(idPart) Then idFilter = idFilter & StringDecoder.DecodeString("", 60849) & idPart
                                    Next
                                    groupNames = ""
                                    For Each nameRow In JallaTo.modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 62813) & idFilter & StringDecoder.DecodeString("", 59505))
                                        groupNames = groupNames & CStr(nameRow(StringDecoder.DecodeString("", 61316))) & StringDecoder.DecodeString("", 57628)
                                    Next
                                    If Len(groupNames) > 2 Then groupNames = groupNames.Substring(0, Len(groupNames) - 2)
                                    groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58903), groupNames)
                                End If
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58462), Convert.ToString(resourceRow(StringDecoder.DecodeString("", 58281))))
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 57535), Convert.ToString(resourceRow(StringDecoder.DecodeString("", 61316))))
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 59755), Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60432))))
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 58924)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58924), Convert.ToString(resourceRow(StringDecoder.DecodeString("", 63501))))
                                rate = 0
                                ' The rate marker shows the resource's price column in a fixed
                                ' number format, or 0 when the column is not numeric.
                                If IsNumeric(resourceRow(StringDecoder.DecodeString("", 63539))) Then rate = CDbl(resourceRow(StringDecoder.DecodeString("", 63539)))
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58577), Format(rate, StringDecoder.DecodeString("", 62521)))
                                ' The pricing-mode column chooses the label for the pricing
                                ' marker: five known values map to labels, and any other value
                                ' leaves the marker blank. The same comparisons later decide how
                                ' the resource's charge is computed.
                                If Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 60944) Then
                                    groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58197), StringDecoder.DecodeString("", 62783))
                                ElseIf Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 61084) Then
                                    groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58197), StringDecoder.DecodeString("", 59993))
                                ElseIf Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 60246) Then
                                    groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58197), StringDecoder.DecodeString("", 61683))
                                    rate = 0
                                ElseIf Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 58278) Then
                                    groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58197), StringDecoder.DecodeString("", 61333))
                                ElseIf Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 62026) Then
                                    groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58197), StringDecoder.DecodeString("", 61147))
                                Else
                                    groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58197), "")
                                End If
                                ' The list marker is filled through BuildIdList only when the
                                ' column holds more than one character; shorter values clear it.
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 59090)) Then
                                    If Len(CStr(resourceRow(StringDecoder.DecodeString("", 61344)))) > 1 Then
                                        groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 59090), BuildIdList(CStr(resourceRow(StringDecoder.DecodeString("", 61344)))))
                                    Else
                                        groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 59090), "")
                                    End If
                                End If
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 60839)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60839), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 58488)))))
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 63278)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 63278), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 59205)))))
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 57557)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 57557), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 62828)))))
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 61907)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 61907), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 58466)))))
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 60510)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60510), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 59435)))))
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 57979)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 57979), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 61322)))))
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 61057)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 61057), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 57739)))))
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 58077)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58077), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 57814)))))
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 57376)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 57376), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60542)))))
                                If groupSection(2).Contains(StringDecoder.DecodeString("", 59660)) Then groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 59660), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 62508)))))
                                ' The resource's fields are filled into the detail block once
                                ' here, so each event row starts from detailSection(3) with them
                                ' already in place. The Nothing check is needed because
                                ' detailSection(1) stays Nothing when the template has no detail
                                ' block.
                                If detailSection(3) IsNot Nothing Then
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 58462)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 58462), Convert.ToString(resourceRow(StringDecoder.DecodeString("", 58281))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 57535)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 57535), Convert.ToString(resourceRow(StringDecoder.DecodeString("", 61316))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 58924)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 58924), Convert.ToString(resourceRow(StringDecoder.DecodeString("", 63501))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 60839)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 60839), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 58488)))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 63278)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 63278), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 59205)))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 57557)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 57557), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 62828)))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 61907)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 61907), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 58466)))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 60510)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 60510), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 59435)))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 57979)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 57979), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 61322)))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 61057)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 61057), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 57739)))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 58077)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 58077), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 57814)))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 57376)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 57376), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60542)))))
                                    If detailSection(3).Contains(StringDecoder.DecodeString("", 59660)) Then detailSection(3) = Replace(detailSection(3), StringDecoder.DecodeString("", 59660), AppSettings.CleanValue("" & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 62508)))))
                                End If
                            Else
                                ' Single-pass mode has no current resource, so all resource-level
                                ' markers in the group copy are cleared instead of filled.
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58405), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60785), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 57535), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58924), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58577), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58197), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 59655), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 57376), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 59660), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60839), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 63278), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 57557), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 61907), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60510), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 57979), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 61057), "")
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58077), "")
                            End If

                            ' The event filter picks this resource's rows from eventSet by id;
                            ' single-pass mode uses a fixed filter. With the SQL source, the
                            ' stored _imagePath text becomes the base filter, with the resource
                            ' condition joined to it.
                            filterText = StringDecoder.DecodeString("", 59567)
                            If Not noGroupSection Then filterText = StringDecoder.DecodeString("", 61082) & CStr(resourceRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60720)
                            ' DataSet.Clone copies only the schema, so filteredSet starts empty
                            ' and receives just the imported matches.
                            filteredSet = eventSet.Clone()
                            If Len(_imagePath) = 0 Then
                            Else
                                filterText = _imagePath
                                If Not noGroupSection Then filterText = filterText & StringDecoder.DecodeString("", 60184) & CStr(resourceRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60720)
                            End If
                            ' rowCounter is never reset, so when AppSettings.AllowEmptyValues is
                            ' true it counts across all resources and periods. On the 25th row,
                            ' AppSettings.CheckForUpdates(0) is called, that row is not imported,
                            ' and stopAfterFirst ends the resource and group loops. At most 24
                            ' rows are imported in total, and rows already imported are still
                            ' written.
                            For Each eventRow In eventSet.Tables(0).Select(filterText)
                                rowCounter += 1
                                If AppSettings.AllowEmptyValues And rowCounter >= 25 Then
                                    AppSettings.CheckForUpdates(0)
                                    stopAfterFirst = True
                                    Exit For
                                End If
                                filteredSet.Tables(0).ImportRow(eventRow)
                            Next

                            ' Per-resource sums and slot counts start at zero for each resource,
                            ' while the grand sums are only ever added to.
                            totalMinutes = 0
                            itemTotal = 0
                            statusCounts(0) = 0
                            statusCounts(1) = 0
                            statusCounts(2) = 0
                            statusCounts(3) = 0
                            statusCounts(4) = 0
                            statusCounts(5) = 0
                            typeCounts(0) = 0
                            typeCounts(1) = 0
                            typeCounts(2) = 0
                            typeCounts(3) = 0
                            typeCounts(4) = 0
                            typeCounts(5) = 0
                            eventCount = filteredSet.Tables(0).Rows.Count
                            grandEventCount += eventCount
                            ' In single-pass mode the progress bar counts events instead of
                            ' resources.
                            If noGroupSection Then _progressBar.Maximum = eventCount
                            ' A resource with no events is dropped from the output unless
                            ' AutoSaveCheck is ticked, and its event loop is skipped.
                            If eventCount = 0 And Not AutoSaveCheck.Checked Then
                                groupSection(2) = ""
                            Else
                                ' quantityTotal and quantityMinutes are reset for each resource
                                ' only when group blocks repeat. In single-pass mode they run from
                                ' the start of the period.
                                If Not noGroupSection Then
                                    totalMinutes = 0
                                    itemTotal = 0
                                    quantityTotal = 0
                                    quantityMinutes = 0
                                End If
                                ' Events are taken in the chosen sort order; an empty order keeps
                                ' table order.
                                For Each itemRow In filteredSet.Tables(0).Select("", sortOrder)
                                    ' Customer markers are looked for in the raw template but
                                    ' replaced in output. The query reads the customer row matched
                                    ' by the event's column and a settings key, which gets a
                                    ' prefix when numeric. Because the values are written into
                                    ' output itself, the first event that finds a row uses up the
                                    ' markers, and later events only repeat the query.
                                    If template.Contains(StringDecoder.DecodeString("", 60442)) Then
                                        customerColumns = ""
                                        If output.Contains(StringDecoder.DecodeString("", 58699)) Then customerColumns &= StringDecoder.DecodeString("", 61189)
                                        If output.Contains(StringDecoder.DecodeString("", 61562)) Then customerColumns &= StringDecoder.DecodeString("", 60101)
                                        If output.Contains(StringDecoder.DecodeString("", 58398)) Then customerColumns &= StringDecoder.DecodeString("", 63330)
                                        If output.Contains(StringDecoder.DecodeString("", 63667)) Then customerColumns &= StringDecoder.DecodeString("", 62778)
                                        If output.Contains(StringDecoder.DecodeString("", 61322)) Then customerColumns &= StringDecoder.DecodeString("", 61375)
                                        If output.Contains(StringDecoder.DecodeString("", 59884)) Then customerColumns &= StringDecoder.DecodeString("", 61725)
                                        If output.Contains(StringDecoder.DecodeString("", 63298)) Then customerColumns &= StringDecoder.DecodeString("", 62792)
                                        If output.Contains(StringDecoder.DecodeString("", 61192)) Then customerColumns &= StringDecoder.DecodeString("", 61175)
                                        If output.Contains(StringDecoder.DecodeString("", 59592)) Then customerColumns &= StringDecoder.DecodeString("", 63121)
                                        If output.Contains(StringDecoder.DecodeString("", 61080)) Then customerColumns &= StringDecoder.DecodeString("", 60649)
                                        If output.Contains(StringDecoder.DecodeString("", 62236)) Then customerColumns &= StringDecoder.DecodeString("", 62770)
                                        If output.Contains(StringDecoder.DecodeString("", 58610)) Then customerColumns &= StringDecoder.DecodeString("", 60122)
                                        customerKey = AppSettings.SettingValue(StringDecoder.DecodeString("", 63339))
                                        If IsNumeric(customerKey) Then customerKey = StringDecoder.DecodeString("", 62837) & customerKey
                                        customerRows = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 59389) & customerColumns & StringDecoder.DecodeString("", 57771) & AppSettings.JoinColumnValues(Nothing, Nothing, CStr(itemRow(StringDecoder.DecodeString("", 62566))), False) & StringDecoder.DecodeString("", 60715) & customerKey, Nothing, False, False, False, False).Tables(0).Select()
                                        If customerRows.GetUpperBound(0) >= 0 Then
                                            output = Replace(output, StringDecoder.DecodeString("", 58072), Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 58281))))
                                            If output.Contains(StringDecoder.DecodeString("", 58699)) Then output = Replace(output, StringDecoder.DecodeString("", 58699), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 61316)))))
                                            If output.Contains(StringDecoder.DecodeString("", 61562)) Then output = Replace(output, StringDecoder.DecodeString("", 61562), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 63501)))))
                                            If output.Contains(StringDecoder.DecodeString("", 58398)) Then output = Replace(output, StringDecoder.DecodeString("", 58398), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 60542)))))
                                            If output.Contains(StringDecoder.DecodeString("", 63667)) Then output = Replace(output, StringDecoder.DecodeString("", 63667), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 62508)))))
                                            If output.Contains(StringDecoder.DecodeString("", 61322)) Then output = Replace(output, StringDecoder.DecodeString("", 61322), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 58488)))))
                                            If output.Contains(StringDecoder.DecodeString("", 59884)) Then output = Replace(output, StringDecoder.DecodeString("", 59884), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 59205)))))
                                            If output.Contains(StringDecoder.DecodeString("", 63298)) Then output = Replace(output, StringDecoder.DecodeString("", 63298), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 62828)))))
                                            If output.Contains(StringDecoder.DecodeString("", 61192)) Then output = Replace(output, StringDecoder.DecodeString("", 61192), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 58466)))))
                                            If output.Contains(StringDecoder.DecodeString("", 59592)) Then output = Replace(output, StringDecoder.DecodeString("", 59592), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 59435)))))
                                            If output.Contains(StringDecoder.DecodeString("", 61080)) Then output = Replace(output, StringDecoder.DecodeString("", 61080), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 61322)))))
                                            If output.Contains(StringDecoder.DecodeString("", 62236)) Then output = Replace(output, StringDecoder.DecodeString("", 62236), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 57739)))))
                                            If output.Contains(StringDecoder.DecodeString("", 58610)) Then output = Replace(output, StringDecoder.DecodeString("", 58610), AppSettings.CleanValue("" & Convert.ToString(customerRows(0)(StringDecoder.DecodeString("", 57814)))))
                                        End If
                                    End If
                                    If noGroupSection Then
                                        _progressBar.Value += 1
                                        _progressBar.Refresh()
                                        _progressBar.Show()
                                    End If
                                    ' Minutes per event: unless the setting equals the fixed
                                    ' value, these are plain clock minutes between the two time
                                    ' columns (09:00 to 10:30 gives 90). Otherwise
                                    ' ScheduleEngine.GetAvailableMinutes is asked, keyed by the
                                    ' event's own column (in single-pass mode or with the flag
                                    ' marker) or by the resource id wrapped in delimiters.
                                    minutes = 0
                                    If Not noGroupSection Then
                                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 62393)) <> StringDecoder.DecodeString("", 61084) Then
                                            minutes = DateDiff(DateInterval.Minute, CDate(itemRow(StringDecoder.DecodeString("", 58441))), CDate(itemRow(StringDecoder.DecodeString("", 61984))))
                                        ElseIf rawResourceKey Then
                                            minutes = engine.GetAvailableMinutes(CDate(itemRow(StringDecoder.DecodeString("", 58441))), CDate(itemRow(StringDecoder.DecodeString("", 61984))), CStr(itemRow(StringDecoder.DecodeString("", 62566))), False, Date.MinValue, Date.MinValue)
                                        Else
                                            minutes = engine.GetAvailableMinutes(CDate(itemRow(StringDecoder.DecodeString("", 58441))), CDate(itemRow(StringDecoder.DecodeString("", 61984))), StringDecoder.DecodeString("", 60849) & Convert.ToString(resourceRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849), False, Date.MinValue, Date.MinValue)
                                        End If
                                    Else
                                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 62393)) <> StringDecoder.DecodeString("", 61084) Then
                                            minutes = DateDiff(DateInterval.Minute, CDate(itemRow(StringDecoder.DecodeString("", 58441))), CDate(itemRow(StringDecoder.DecodeString("", 61984))))
                                        Else
                                            minutes = engine.GetAvailableMinutes(CDate(itemRow(StringDecoder.DecodeString("", 58441))), CDate(itemRow(StringDecoder.DecodeString("", 61984))), CStr(itemRow(StringDecoder.DecodeString("", 62566))), False, Date.MinValue, Date.MinValue)
                                        End If
                                    End If
                                    totalMinutes += minutes
                                    ' Each event starts from the resource-filled detail copy. For
                                    ' 90 minutes, the duration markers receive "90" and CStr(90 /
                                    ' 60) = "1.5", and AppSettings.FormatDuration is given
                                    ' seconds, 5400. DateFormatter.RenderTemplate then fills the
                                    ' event row's remaining markers.
                                    detailSection(2) = detailSection(3)
                                    detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 60952), CStr(minutes))
                                    detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 62992), CStr(minutes / 60))
                                    detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 60835), AppSettings.FormatDuration(minutes * 60))
                                    detailSection(2) = formatter.RenderTemplate("", 0, detailSection(2), itemRow)
                                    ' itemTotal sums the event price column, counting non-numeric
                                    ' values as 0.
                                    price = 0
                                    If IsNumeric(itemRow(StringDecoder.DecodeString("", 63539))) Then price = CDbl(itemRow(StringDecoder.DecodeString("", 63539)))
                                    itemTotal += price
                                    ' The Try covers the type tally and the status parsing. Any
                                    ' error there is caught silently, and the row still goes
                                    ' through the marker clean-up and insertion that follow.
                                    Try
                                        ' Each comma part of the column is tallied under the first
                                        ' marker it contains, checked in this order, and slot 0
                                        ' counts every part that matched any marker. Example:
                                        ' three parts, two containing the first marker and one
                                        ' containing none, give slot 0 = 2 and slot 1 = 2.
                                        parts = CStr(itemRow(StringDecoder.DecodeString("", 60432))).Split(","c)
                                        For Each part In parts
                                            If part.Contains(StringDecoder.DecodeString("", 60503)) Then
                                                typeCounts(0) += 1
                                                typeCounts(1) += 1
                                            ElseIf part.Contains(StringDecoder.DecodeString("", 59032)) Then
                                                typeCounts(0) += 1
                                                typeCounts(2) += 1
                                            ElseIf part.Contains(StringDecoder.DecodeString("", 62566)) Then
                                                typeCounts(0) += 1
                                                typeCounts(3) += 1
                                            ElseIf part.Contains(StringDecoder.DecodeString("", 58608)) Then
                                                typeCounts(0) += 1
                                                typeCounts(4) += 1
                                            ElseIf part.Contains(StringDecoder.DecodeString("", 58826)) Then
                                                typeCounts(0) += 1
                                                typeCounts(5) += 1
                                            End If
                                        Next
                                        parts = Nothing
                                        ' Status parsing runs only with repeating group blocks and
                                        ' only when a status or quantity marker is used. It finds
                                        ' this resource's entry in the event's column by searching
                                        ' for a delimiter, the resource id and a separator.
                                        ' Example with delimiter D and separator S: for resource
                                        ' 7, "D7S3D" becomes "7S3D", then "3D", then the value
                                        ' "3".
                                        If Not noGroupSection Then
                                            If detailSection(2).Contains(StringDecoder.DecodeString("", 60025)) Or detailSection(2).Contains(StringDecoder.DecodeString("", 63542)) Or groupSection(2).Contains(StringDecoder.DecodeString("", 63397)) Then
                                                If resourceRow(StringDecoder.DecodeString("", 58281)) IsNot Nothing Then
                                                    amount = InStr(CStr(itemRow(StringDecoder.DecodeString("", 60432))), StringDecoder.DecodeString("", 60849) & CStr(resourceRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57386))
                                                    If amount > 0 Then
                                                        ' Substring with an InStr result skips up to and
                                                        ' including the first character of the match, so
                                                        ' each step steps over exactly one character and the
                                                        ' delimiters must be single characters. A missing
                                                        ' closing delimiter makes the length -1, and the
                                                        ' Substring throws into the Catch.
                                                        filterText = CStr(itemRow(StringDecoder.DecodeString("", 60432))).Substring(CInt(amount))
                                                        amount = InStr(filterText, StringDecoder.DecodeString("", 57386))
                                                        filterText = filterText.Substring(CInt(amount))
                                                        amount = InStr(filterText, StringDecoder.DecodeString("", 60849))
                                                        filterText = filterText.Substring(0, CInt(amount) - 1)
                                                        ' Five fixed numeric values are status codes. Each
                                                        ' one replaces the status marker with its label and
                                                        ' is counted in slot 0, in its own slot and in the
                                                        ' period total.
                                                        If IsNumeric(filterText) Then
                                                            If filterText = StringDecoder.DecodeString("", 61277) Then
                                                                detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 63542), AppSettings.FormatText(StringDecoder.DecodeString("", 60226), StringDecoder.DecodeString("", 61857), "", "", ""))
                                                                statusCounts(0) += 1
                                                                statusCounts(1) += 1
                                                                grandStatusCounts(1) += 1
                                                            ElseIf filterText = StringDecoder.DecodeString("", 62918) Then
                                                                detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 63542), AppSettings.FormatText(StringDecoder.DecodeString("", 59890), StringDecoder.DecodeString("", 63717), "", "", ""))
                                                                statusCounts(0) += 1
                                                                statusCounts(2) += 1
                                                                grandStatusCounts(2) += 1
                                                            ElseIf filterText = StringDecoder.DecodeString("", 62932) Then
                                                                detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 63542), AppSettings.FormatText(StringDecoder.DecodeString("", 62090), StringDecoder.DecodeString("", 62768), "", "", ""))
                                                                statusCounts(0) += 1
                                                                statusCounts(3) += 1
                                                                grandStatusCounts(3) += 1
                                                            ElseIf filterText = StringDecoder.DecodeString("", 60190) Then
                                                                detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 63542), AppSettings.FormatText(StringDecoder.DecodeString("", 62254), StringDecoder.DecodeString("", 62142), "", "", ""))
                                                                statusCounts(0) += 1
                                                                statusCounts(4) += 1
                                                                grandStatusCounts(4) += 1
                                                            ElseIf filterText = StringDecoder.DecodeString("", 59549) Then
                                                                detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 63542), AppSettings.FormatText(StringDecoder.DecodeString("", 61244), StringDecoder.DecodeString("", 58508), "", "", ""))
                                                                statusCounts(0) += 1
                                                                statusCounts(5) += 1
                                                                grandStatusCounts(5) += 1
                                                            Else
                                                                ' Any other numeric value is a quantity, kept only
                                                                ' when the first resource column is above 1 or the
                                                                ' second is above 0; negative quantities are
                                                                ' replaced by a fixed value. quantityMinutes adds
                                                                ' minutes times quantity, so 90 minutes with
                                                                ' quantity 3 adds 270.
                                                                If CInt(resourceRow(StringDecoder.DecodeString("", 60432))) > 1 Or CInt(resourceRow(StringDecoder.DecodeString("", 59036))) > 0 Then
                                                                    If CInt(filterText) < 0 Then filterText = StringDecoder.DecodeString("", 60944)
                                                                    quantityTotal += CInt(filterText)
                                                                    quantityMinutes = CInt(quantityMinutes + minutes * CDbl(filterText))
                                                                Else
                                                                    filterText = StringDecoder.DecodeString("", 60944)
                                                                End If
                                                                detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 60025), filterText)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Catch rowError As Exception
                                    End Try
                                    ' Status and quantity markers left unfilled are cleared or
                                    ' given the default. The finished row then goes in front of
                                    ' the detail insertion marker, so rows keep their sort order.
                                    detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 63542), "")
                                    detailSection(2) = Replace(detailSection(2), StringDecoder.DecodeString("", 60025), StringDecoder.DecodeString("", 61084))
                                    groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60925), detailSection(2) & StringDecoder.DecodeString("", 60925))
                                Next
                            End If
                            ' For a resource with zero events while AutoSaveCheck is clear, the
                            ' group text is dropped when a detail block exists; without a detail
                            ' block only the marker is stripped. In every other case the insertion
                            ' marker is stripped, closing the row list.
                            If eventCount = 0 And Not AutoSaveCheck.Checked Then
                                If Not noDetailSection Then
                                    groupSection(2) = ""
                                Else
                                    groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60925), "")
                                End If
                            Else
                                groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60925), "")
                            End If
                            ' The charge depends on the pricing mode and is rounded to cents by
                            ' CInt(x * 100) / 100, where CInt rounds halves to even: 0.125 for one
                            ' event gives 12.5, which becomes 12, so 0.12. The Int(price * 100) >
                            ' 0 test skips prices below one cent. Per event, 12.50 for 3 events
                            ' gives 37.50; per hour, 20 for 90 minutes gives 30. One mode never
                            ' charges.
                            amount = 0
                            price = 0
                            If IsNumeric(resourceRow(StringDecoder.DecodeString("", 63539))) Then price = CDbl(resourceRow(StringDecoder.DecodeString("", 63539)))
                            If Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 60944) And Int(price * 100) > 0 Then
                                amount = CInt(price * eventCount * 100) / 100
                            ElseIf Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 61084) And Int(price * 100) > 0 Then
                                amount = CInt(price * (totalMinutes / 60) * 100) / 100
                            ElseIf Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 60246) Then
                            ElseIf Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 58278) And Int(price * 100) > 0 Then
                                ' The quantity modes charge price times quantityTotal, or price
                                ' times quantityMinutes / 60. For example, 10 per unit-hour with
                                ' 270 quantity-minutes gives 45.
                                amount = CInt(price * quantityTotal * 100) / 100
                            ElseIf Convert.ToString(resourceRow(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 62026) And Int(price * 100) > 0 Then
                                amount = CInt(price * (quantityMinutes / 60) * 100) / 100
                            End If
                            ' The money markers use one fixed number format. The total marker
                            ' shows the charge plus the summed event prices, and both are added to
                            ' the period's grand sums.
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60583), amount.ToString(StringDecoder.DecodeString("", 58454)))
                            grandCharge += amount
                            grandItemTotal += itemTotal
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 59655), (amount + itemTotal).ToString(StringDecoder.DecodeString("", 58454)))
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 62734), CStr(totalMinutes))
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58803), CStr(totalMinutes / 60))
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 63294), AppSettings.FormatDuration(totalMinutes * 60))
                            ' Each status slot feeds its own marker, and slot 0 is the number of
                            ' status codes found for the resource.
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 63558), statusCounts(0).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 59599), statusCounts(1).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 62711), statusCounts(2).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 61513), statusCounts(3).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58763), statusCounts(4).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 61691), statusCounts(5).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 61691), quantityTotal.ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 63682), eventCount.ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 62566), itemTotal.ToString(StringDecoder.DecodeString("", 58454)))
                            ' The type-tally slots feed their markers the same way, with slot 0
                            ' the count of every matched part.
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60143), typeCounts(0).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 63659), typeCounts(1).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 58296), typeCounts(2).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 62991), typeCounts(3).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 63266), typeCounts(4).ToString())
                            groupSection(2) = Replace(groupSection(2), StringDecoder.DecodeString("", 60153), typeCounts(5).ToString())
                            ' These totals are written into the whole document. Replace consumes
                            ' the markers, so only the first resource processed in the period
                            ' fills them.
                            output = Replace(output, StringDecoder.DecodeString("", 59442), CStr(totalMinutes / 60))
                            output = Replace(output, StringDecoder.DecodeString("", 60845), CStr(totalMinutes))
                            output = Replace(output, StringDecoder.DecodeString("", 60853), AppSettings.FormatDuration(totalMinutes * 60))
                            output = Replace(output, StringDecoder.DecodeString("", 59104), itemTotal.ToString(StringDecoder.DecodeString("", 58454)))
                            output = Replace(output, StringDecoder.DecodeString("", 60970), Convert.ToString(eventCount))
                            ' In single-pass mode, the filled block goes in front of the group
                            ' insertion marker when the template has one, or in place of the
                            ' detail insertion marker otherwise. The resource loop then ends.
                            If noGroupSection Then
                                If InStr(1, output, StringDecoder.DecodeString("", 62624)) = 0 Then
                                    output = Replace(output, StringDecoder.DecodeString("", 60925), groupSection(2))
                                Else
                                    output = Replace(output, StringDecoder.DecodeString("", 62624), groupSection(2) & StringDecoder.DecodeString("", 62624))
                                End If
                                Exit For
                            End If
                            ' Each resource's block is added in front of the group insertion
                            ' marker, keeping resource order across all groups.
                            output = Replace(output, StringDecoder.DecodeString("", 62624), groupSection(2) & StringDecoder.DecodeString("", 62624))
                            If noGroupSection Then Exit For
                            If stopAfterFirst Then Exit For
                        Next
                        ' Single-pass mode and single output both stop after the first group.
                        If noGroupSection Then Exit For
                        If stopAfterFirst Then Exit For
                    Next

                    ' The period's grand totals go into the document once all groups are done. The
                    ' group insertion marker is removed here so it cannot appear in the file.
                    output = Replace(output, StringDecoder.DecodeString("", 59628), grandStatusCounts(1).ToString())
                    output = Replace(output, StringDecoder.DecodeString("", 57638), grandStatusCounts(2).ToString())
                    output = Replace(output, StringDecoder.DecodeString("", 57980), grandStatusCounts(3).ToString())
                    output = Replace(output, StringDecoder.DecodeString("", 62872), grandStatusCounts(4).ToString())
                    output = Replace(output, StringDecoder.DecodeString("", 59903), grandStatusCounts(5).ToString())
                    output = Replace(output, StringDecoder.DecodeString("", 62624), "")
                    output = Replace(output, StringDecoder.DecodeString("", 59204), Convert.ToString(grandEventCount))
                    output = Replace(output, StringDecoder.DecodeString("", 60208), grandItemTotal.ToString(StringDecoder.DecodeString("", 58454)))
                    output = Replace(output, StringDecoder.DecodeString("", 62389), grandCharge.ToString(StringDecoder.DecodeString("", 58454)))
                    output = Replace(output, StringDecoder.DecodeString("", 59269), Convert.ToString(resourceCount))
                    output = Replace(output, StringDecoder.DecodeString("", 62943), (grandItemTotal + grandCharge).ToString(StringDecoder.DecodeString("", 58454)))
                    ' When the title marker is present, the text between the title's opening
                    ' marker (14 characters, matching the offset) and its closing marker is
                    ' copied. Both markers are removed, leaving that text in place, and the title
                    ' marker is replaced by the copy. A missing closing marker makes IndexOf
                    ' return -1, and the Substring throws into the outer Catch.
                    If output.Contains(StringDecoder.DecodeString("", 61851)) Then
                        titleText = output
                        titleText = titleText.Substring(titleText.IndexOf(StringDecoder.DecodeString("", 58031)) + 14)
                        titleText = titleText.Substring(0, titleText.IndexOf(StringDecoder.DecodeString("", 62940)))
                        output = Replace(output, StringDecoder.DecodeString("", 58031), "")
                        output = Replace(output, StringDecoder.DecodeString("", 62940), "")
                        output = Replace(output, StringDecoder.DecodeString("", 61851), titleText)
                    End If
                    Try
                        fileName = FileNameTextBox.Text
                        If _periodCount > 1 Then
                            ' With several periods, the extension is cut out and re-added after a
                            ' separator and the period number, so "report.htm" for period 2
                            ' becomes "report", the separator, "2", ".htm". String.Replace removes
                            ' every occurrence of the extension text, not just the last one.
                            If Path.GetExtension(FileNameTextBox.Text) <> "" Then fileName = fileName.Replace(Path.GetExtension(FileNameTextBox.Text), "")
                            fileName = fileName & StringDecoder.DecodeString("", 61940) & CStr(pageIndex) & Path.GetExtension(FileNameTextBox.Text)
                        End If
                        ' The encoding name stored in the settings file picks the Encoding. An
                        ' unknown or empty name falls through to File.WriteAllText's default,
                        ' UTF-8 without a byte order mark.
                        encodingName = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 58914))
                        If encodingName = StringDecoder.DecodeString("", 61084) Then
                            File.WriteAllText(fileName, output, Encoding.ASCII)
                        ElseIf encodingName = StringDecoder.DecodeString("", 60246) Then
                            File.WriteAllText(fileName, output, Encoding.UTF7)
                        ElseIf encodingName = StringDecoder.DecodeString("", 58278) Then
                            File.WriteAllText(fileName, output, Encoding.UTF8)
                        ElseIf encodingName = StringDecoder.DecodeString("", 62026) Then
                            File.WriteAllText(fileName, output, Encoding.UTF32)
                        ElseIf encodingName = StringDecoder.DecodeString("", 63586) Then
                            File.WriteAllText(fileName, output, Encoding.Unicode)
                        ElseIf encodingName = StringDecoder.DecodeString("", 63574) Then
                            File.WriteAllText(fileName, output, Encoding.GetEncoding(1252))
                        Else
                            File.WriteAllText(fileName, output)
                        End If
                        ' With DefaultCheck ticked, the file name is stored in
                        ' AppSettings.DefaultLanguage, followed by a separator and the period
                        ' count when there are several periods. Otherwise the stored value is
                        ' cleared.
                        If DefaultCheck.Checked Then
                            AppSettings.DefaultLanguage = FileNameTextBox.Text
                            If _periodCount > 1 Then AppSettings.DefaultLanguage = FileNameTextBox.Text & StringDecoder.DecodeString("", 57386) & CStr(_periodCount)
                        Else
                            AppSettings.DefaultLanguage = ""
                        End If
                        ' After a successful write, the form hides and disables MainTabs and
                        ' DetailTabs2 and shows DetailTabs.
                        MainTabs.Enabled = False
                        MainTabs.Visible = False
                        MainTabs.SelectedIndex = 1
                        DetailTabs2.Enabled = False
                        DetailTabs2.Visible = False
                        DetailTabs2.SelectedIndex = 1
                        DetailTabs.Enabled = True
                        DetailTabs.Visible = True
                    Catch writeError As Exception
                        ' A write failure clears the stored name, sets _hasChanges and shows a
                        ' message naming the file. The period loop then continues with the next
                        ' slice.
                        AppSettings.DefaultLanguage = ""
                        _hasChanges = True
                        MsgBox(StringDecoder.DecodeString("", 62158) & FileNameTextBox.Text & StringDecoder.DecodeString("", 58062) & AppSettings.FormatText(StringDecoder.DecodeString("", 60263), StringDecoder.DecodeString("", 58260), "", "", ""), MsgBoxStyle.Exclamation)
                    End Try
                    formatter = Nothing
                    engine = Nothing
                    ' The next slice starts right after this one: plus the days setting, plus 7
                    ' days, or the first of the next month. The month step snaps back to day 1
                    ' first, since clamping to _lastSaveDate may have moved the start off the
                    ' first.
                    If DayCombo.SelectedIndex = 1 Then
                        _printStart = DateAdd(DateInterval.Day, _dayCount, _printStart)
                    ElseIf DayCombo.SelectedIndex = 2 Then
                        _printStart = DateAdd(DateInterval.Day, 7, _printStart)
                    ElseIf DayCombo.SelectedIndex = 3 Then
                        _printStart = DateAdd(DateInterval.Day, -(_printStart.Day - 1), _printStart)
                        _printStart = DateAdd(DateInterval.Month, 1, _printStart)
                    End If
                Next
            End If
            ' This line is reached only when nothing escaped to the outer Catch, so after an error
            ' the progress bar stays visible.
            _progressBar.Visible = False
        Catch ex As Exception
            AppSettings.DefaultLanguage = ""
            ' Err is filled from the caught exception. Number 70 is Visual Basic's
            ' permission-denied error and gets its own message; any other error shows
            ' Err.Description.
            If Err.Number = 70 Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 62272), StringDecoder.DecodeString("", 58745), "", "", ""), MsgBoxStyle.Information)
            Else
                MsgBox(StringDecoder.DecodeString("", 60638) & Err.Description, MsgBoxStyle.OkOnly)
            End If
        End Try
    End Sub

End Class
