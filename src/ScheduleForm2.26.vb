' Interprets a multi-line rule script against the schedule form. Placeholders in the script are
' first filled from an optional data row and from the form's controls, then each line is split on
' pipes into an action prefix, a command, an argument, a query or comparison value, a minute
' window or message, and a control name. Commands build up a number in the shared _totalAmount
' field and text in _titleText, so earlier lines prepare the value that a later RETURN line tests.
' A RETURN line turns that value into a message, which drives control, group, tab or database side
' effects, or is shown, asked or handed back through datamember. Lines are filtered by msgrowside
' using a leading !, = or > marker, and a declined ASK or any SET ends processing at once.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the lines of the rule script msc in order. msgrow, when given, supplies per-appointment
    ''' placeholder values, and datamember receives CANCEL when the user answers No to an ASK, or
    ''' the message text of a SET line. _totalAmount and _titleText are not reset on entry, so their
    ''' values carry over from earlier calls unless a rule line resets them.
    ''' </summary>
    Private Sub ProcessRuleLine(ByVal msc As String, ByVal msgrow As DataRow, ByRef datamember As String, ByRef msgval As String, ByVal msgrowside As Integer)
        ' True only for a line that passes the msgrowside prefix filter; it is set again for each
        ' line.
        Dim rvalbl As Boolean
        ' Starts False and keeps its value across lines within one call; while True, every RETURN
        ' message is blanked, so nothing is shown or acted on.
        Dim buildmsg As Boolean
        Dim msc0() As String
        ' Fields of one rule line: 0 action prefix (MSG, ASK, SET, optionally marked), 1 command,
        ' 2 argument or operator, 3 query or comparison value, 4 minute window or message, 5
        ' control or group name.
        Dim msc1() As String
        ' Pipe-prefixed list of the numeric IDs in _sourceText, e.g. "3,x,7" gives "|3|7"; used
        ' for [SelectedResourceIDs] and by LISTSELECTRES.
        Dim msc2 As String
        Dim rval As Double
        Dim msg As String
        Dim fdow As Integer
        Dim scols As String
        Dim mscl As String
        Dim selrows() As DataRow
        Dim filterrows() As DataRow
        Dim tmpstr As String
        Dim msc3 As String
        Dim tmpdt3, tmpdt5, tmpdt6, tmpdt7, tmpdt8 As DateTime
        Dim ds As DataSet
        Dim idx As Integer
        Dim MEtime1, ETime, STime As DateTime
        Dim lstme As ArrayList
        Dim mit As Integer
        Dim idx2 As Integer
        Dim idx3 As Integer
        Dim meDR As DataRow
        Dim mtime2 As DateTime
        Dim dr As DataRow
        Dim measureDays As Integer
        Dim maxDays As Integer
        Dim mindoffset As Integer
        Dim mins As Integer
        Dim rcont As TreeNode
        Dim ucols() As DataRow
        Dim csrc As ArrayList
        Dim uid As String
        Dim tr As DataRow
        Dim ctl As Control
        Dim ex As Exception

        ' Any script longer than one character is refused outside the professional edition, with a
        ' warning and no lines run; an empty or one-character script goes on.
        If Len(msc) > 1 And Not IS_Pro Then
            MsgBox("Rules Engine Extensions Features are only available in the Professional Edition.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        msg = ""
        ds = Nothing
        rvalbl = False
        ' Row placeholders are filled only when a row is supplied; otherwise their tokens stay in
        ' the text for later lines to see.
        If Not msgrow Is Nothing Then
            msc = msc.Replace("[ScheduleId]", msgrow.Item("ScheduleID"))
            msc = msc.Replace("[ResourceID]", msgrow.Item("ResourceID"))
            msc = msc.Replace("[DayID]", msgrow.Item("DayID"))
            ' Pipes inside the notes become line breaks, which the later split on carriage returns
            ' treats as rule-line boundaries rather than field separators.
            msc = msc.Replace("[Notes]", CStr(msgrow.Item("Notes")).Replace("|", vbCrLf))
            msc = msc.Replace("[URL]", msgrow.Item("URL"))
            msc = msc.Replace("[UserId]", msgrow.Item("UserId"))
            msc = msc.Replace("[CustomerId]", msgrow.Item("CustomerID"))
            msc = msc.Replace("[Title]", msgrow.Item("Title"))
            msc = msc.Replace("[Private]", msgrow.Item("Private"))
            msc = msc.Replace("[MUserId]", msgrow.Item("MUserId"))
            msc = msc.Replace("[ResourceId2]", msgrow.Item("ResourceId2"))
            msc = msc.Replace("[ResourceId3]", msgrow.Item("ResourceId3"))
            msc = msc.Replace("[ResourceId4]", msgrow.Item("ResourceId4"))
        End If
        ' Form-level placeholders come from the current text of the form's controls and are filled
        ' whether or not a row was given.
        msc = msc.Replace("[CurrentUserId]", IdTextBox.Text)
        msc = msc.Replace("[CurrentResourceId]", TypeComboBox.Text)
        msc2 = ""
        scols = ""
        ' Non-numeric and empty entries of the comma list are skipped, so only IDs reach msc2.
        For Each scols In _sourceText.Split(","c)
            If Len(scols) >= 1 Then
                If IsNumeric(scols) Then msc2 = msc2 & "|" & scols
            End If
        Next
        msc = msc.Replace("[SelectedResourceIDs]", msc2)
        msc = msc.Replace("[CurrentServer]", ViewCombo.Text)
        msc = msc.Replace("[CurrentDatabase]", OperatorCombo.Text)
        msc = msc.Replace("[CurrentConnectionID]", FilterComboBox.Text)
        ' G: markers become line breaks and asterisks are dropped before the group text is
        ' substituted.
        msc = msc.Replace("[CurrentResGroupId]", NameBox.Text.Replace("G:", vbCrLf).Replace("*", "").Replace("G:", ""))
        msc = msc.Replace("[CurrentGroupId]", RegionCombo.Text)
        msc = msc.Replace("[CurrentDateFormat]", CategoryCombo.Text)
        msc = msc.Replace("[CurrentTimeFormat]", StatusCombo.Text)
        msc = msc.Replace("[CurrentCategory]", CategoryComboBox2.Text)
        msc = msc.Replace("[CurrentSort]", SortCombo.Text)

        ' After AppSettings.Char10ToCRLF, the script is split on carriage returns; the Trim below
        ' then strips the line feed and spaces left at the start or end of each piece.
        msc0 = AppSettings.Char10ToCRLF(msc).Split(CChar(vbCr))
        If msc0.GetUpperBound(0) >= 0 Then
            For Each mscl In msc0
                ' Appending a pipe makes Split yield at least two fields, so msc1(1) exists even
                ' for a line holding a single word.
                mscl = mscl.Trim & "|"
                msc1 = mscl.Split("|"c)
                If msc1.GetUpperBound(0) >= 0 Then
                    rvalbl = True
                    ' For example, with msgrowside 2 the line "=MSG|INCREMENT|2" runs as
                    ' "MSG|INCREMENT|2" while "!MSG|..." is skipped; with msgrowside 0 only
                    ' unmarked lines run.
                    If msgrowside = 1 Then
                        ' Appending a pipe before taking the first character keeps Substring valid
                        ' when the prefix field is empty.
                        If (msc1(0) & "|").Substring(0, 1) = "!" Then
                            msc1(0) = msc1(0).Substring(1)
                        Else
                            rvalbl = False
                        End If
                    ElseIf msgrowside = 2 Then
                        If (msc1(0) & "|").Substring(0, 1) = "=" Then
                            msc1(0) = msc1(0).Substring(1)
                        Else
                            rvalbl = False
                        End If
                    ElseIf msgrowside = -1 Then
                        If (msc1(0) & "|").Substring(0, 1) = ">" Then
                            msc1(0) = msc1(0).Substring(1)
                        Else
                            rvalbl = False
                        End If
                    ElseIf (msc1(0) & "|").Substring(0, 1) = "!" Or (msc1(0) & "|").Substring(0, 1) = "=" Or (msc1(0) & "|").Substring(0, 1) = ">" Then
                        rvalbl = False
                    End If
                    If rvalbl Then
                        ' Date placeholders in the query field are written as yyyy-MM-dd HH:mm:ss,
                        ' each built from a date picker's date joined to its time picker's time.
                        msc1(3) = msc1(3).Replace("[CurrentScheduleId]", IdTextBox.Text)
                        msc1(3) = msc1(3).Replace("[PreviousStartTime]", CDate(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)).ToString("yyyy-MM-dd HH:mm:ss"))
                        msc1(3) = msc1(3).Replace("[PreviousEndTime]", CDate(FormatDateTime(Me.EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)).ToString("yyyy-MM-dd HH:mm:ss"))
                        ' DayOfWeek gives Sunday 0, remapped to 7, so Monday is 1. For a
                        ' Wednesday, fdow is 3: [PreviousWeekSunday] becomes two days earlier (the
                        ' Monday) and [PreviousWeekSaturday] five days later (the next Monday),
                        ' both at midnight.
                        fdow = CDate(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate)).DayOfWeek
                        If fdow = 0 Then fdow = 7
                        msc1(3) = msc1(3).Replace("[PreviousWeekSunday]", DateAdd(DateInterval.Day, -fdow + 1, CDate(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate))).ToString("yyyy-MM-dd HH:mm:ss"))
                        msc1(3) = msc1(3).Replace("[PreviousWeekSaturday]", DateAdd(DateInterval.Day, -fdow + 8, CDate(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate))).ToString("yyyy-MM-dd HH:mm:ss"))

                        ' [EndPrevious] is the start plus msc1(2) minutes and [StartAfter] the end
                        ' plus msc1(2) minutes; e.g. "-30" with a 09:00 start gives an
                        ' [EndPrevious] of 08:30. A non-numeric msc1(2) leaves both tokens in
                        ' place.
                        If IsNumeric(msc1(2)) Then 'Dont calculate if not numeric
                            msc1(3) = msc1(3).Replace("[EndPrevious]", DateAdd(DateInterval.Minute, CDbl(msc1(2)), CDate(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))).ToString("yyyy-MM-dd HH:mm:ss"))
                            msc1(3) = msc1(3).Replace("[StartAfter]", DateAdd(DateInterval.Minute, CDbl(msc1(2)), CDate(FormatDateTime(Me.EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))).ToString("yyyy-MM-dd HH:mm:ss"))
                        End If

                        ' Any [TOP] token becomes a 20000-row limit clause inside the query text.
                        msc1(3) = msc1(3).Replace("[TOP]", "TOP 20000")
                        ' The argument "current" resets the total only while _isLoading2 is True,
                        ' "not current" only while it is False, and any other argument always
                        ' resets it.
                        If msc1(1) = "SETSURROUNDINGCELLCOUNT" Then
                            If msc1(2) = "current" Then
                                If _isLoading2 Then
                                    _totalAmount = 0
                                End If
                            ElseIf msc1(2) = "not current" Then
                                If Not _isLoading2 Then
                                    _totalAmount = 0
                                End If
                            Else
                                _totalAmount = 0
                            End If
                        ElseIf msc1(1) = "SETCURRENTMESSAGE" Then
                            _titleText = ""
                        ElseIf msc1(1) = "MESSAGEFTRUE" Then
                            ' MESSAGEFTRUE and MESSAGEFFALSE set buildmsg for the rest of this
                            ' call, muting or re-enabling the output of later RETURN lines.
                            buildmsg = True
                        ElseIf msc1(1) = "MESSAGEFFALSE" Then
                            buildmsg = False
                        ElseIf msc1(1) = "SQLSELECT" Then
                            Dim resdr() As DataRow
                            ' Adds the number of ScheduleRes rows whose ResourceID equals the ID
                            ' box text; SQLSELECTEXCEPT below subtracts the same count.
                            resdr = SQL_Read_DataSet("SELECT ScheduleID FROM ScheduleRes WHERE ResourceID = " & IdTextBox.Text, Nothing, False, False, False, False).Tables(0).Select()
                            _totalAmount += resdr.GetUpperBound(0) + 1
                            resdr = Nothing
                        ElseIf msc1(1) = "SQLSELECTEXCEPT" Then
                            Dim resdr() As DataRow
                            resdr = SQL_Read_DataSet("SELECT ScheduleID FROM ScheduleRes WHERE ResourceID = " & IdTextBox.Text, Nothing, False, False, False, False).Tables(0).Select()
                            _totalAmount -= resdr.GetUpperBound(0) + 1
                            resdr = Nothing
                        ElseIf msc1(1) = "LISTSELECT" And msc1(2) = "" Then
                            ' Each positive numeric entry in _sourceText adds one, so "4,0,x,9"
                            ' adds 2.
                            For Each tmpstr In _sourceText.Split(","c)
                                If IsNumeric(tmpstr) Then
                                    If CInt(tmpstr) > 0 Then
                                        _totalAmount += 1
                                    End If
                                End If
                            Next
                        ElseIf msc1(1) = "LISTSELECTRES" Then
                            ' The argument is joined to the selected IDs, e.g. msc1(2) "5" and
                            ' msc2 "|7|9" give IN (5,7,9). _titleText is rebuilt with each
                            ' description preceded by a comma, and the row count is added.
                            selrows = SQL_Read_DataSet("SELECT ResourceDescription FROM Resources where ResourceId in (" & msc1(2) & msc2.Replace("|", ",") & ") order by ResourceDescription", Nothing, False, False, False, False).Tables(0).Select()
                            _titleText = ""
                            For Each dr In selrows
                                _titleText = _titleText & "," & CStr(dr.Item("ResourceDescription"))
                            Next
                            _totalAmount += (selrows.GetUpperBound(0) + 1)
                            selrows = Nothing
                        ElseIf msc1(1) = "LISTSELECTRESINGROUP" Then
                            ' Counts resource links for the schedules listed in _sourceText that
                            ' belong to the group in msc1(2).
                            filterrows = SQL_Read_DataSet("SELECT ResourceID FROM ScheduleRes WHERE ScheduleID IN (" & AppSettings.JoinColumnValues(Nothing, Nothing, _sourceText, False) & ") AND ResGroupID = " & msc1(2), Nothing, False, False, False, False).Tables(0).Select()
                            _totalAmount += (filterrows.GetUpperBound(0) + 1)
                            If filterrows.GetUpperBound(0) < 0 Then
                                ' When no link rows are found, one is still added if _sourceText
                                ' holds the group ID enclosed in pipes.
                                If _sourceText.Contains("|" & msc1(2) & "|") Then _totalAmount += 1
                            End If
                            filterrows = Nothing
                        ElseIf msc1(1) = "LISTDESELECT" Then
                            ' Mirror of LISTSELECT: each positive numeric entry subtracts one.
                            For Each tmpstr In _sourceText.Split(","c)
                                If IsNumeric(tmpstr) Then
                                    If CInt(tmpstr) > 0 Then
                                        _totalAmount -= 1
                                    End If
                                End If
                            Next
                        ElseIf msc1(1) = "SETMESSAGE" Then
                            _titleText &= msc1(2)
                        ElseIf msc1(1) = "INCREMENT" Then
                            ' A missing or non-numeric operand defaults to 1, so a bare INCREMENT
                            ' adds one and a bare DIVIDE or MULTIPLY leaves the total unchanged.
                            If Not IsNumeric(msc1(2)) Then msc1(2) = "1"
                            _totalAmount += CInt(msc1(2))
                        ElseIf msc1(1) = "DECREMENT" Then
                            If Not IsNumeric(msc1(2)) Then msc1(2) = "1"
                            _totalAmount -= CInt(msc1(2))
                        ElseIf msc1(1) = "DIVIDE" Then
                            If Not IsNumeric(msc1(2)) Then msc1(2) = "1"
                            _totalAmount /= CInt(msc1(2))
                        ElseIf msc1(1) = "MULTIPLY" Then
                            If Not IsNumeric(msc1(2)) Then msc1(2) = "1"
                            _totalAmount *= CInt(msc1(2))
                        ElseIf msc1(1) = "TOTALMINUTES" Or msc1(1) = "TOTALHOURS" Then
                            ' Tokens written without their closing bracket are filled here from
                            ' msc1(4) instead of msc1(2): start minus the window, and end plus the
                            ' window.
                            If msc1(3).Contains("[StartAfter") Then
                                msc1(3) = msc1(3).Replace("[StartAfter", DateAdd(DateInterval.Minute, 0 - CInt(msc1(4)), CDate(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))).ToString("yyyy-MM-dd HH:mm:ss"))
                            End If
                            If msc1(3).Contains("[EndPrevious") Then
                                msc1(3) = msc1(3).Replace("[EndPrevious", DateAdd(DateInterval.Minute, CInt(msc1(4)), CDate(FormatDateTime(Me.EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))).ToString("yyyy-MM-dd HH:mm:ss"))
                            End If
                            If Using_SQL_Server Then
                                msc1(3) = msc1(3).Replace("[DECRYPT]", "DECRYPTBYPASSPHRASE")
                            End If
                            ' tmpdt5 and tmpdt6 are the form's start and end widened by the window
                            ' on each side; tmpdt7 and tmpdt3 are the form's own start and end.
                            tmpdt5 = DateAdd(DateInterval.Minute, 0 - CInt(msc1(4)), CDate(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))
                            tmpdt6 = DateAdd(DateInterval.Minute, CInt(msc1(4)), CDate(FormatDateTime(Me.EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))
                            tmpdt7 = CDate(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                            tmpdt3 = CDate(FormatDateTime(Me.EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                            ds = SQL_Read_DataSet(msc1(3), Nothing, False, False, False, False)
                            ' Each returned row is clipped to the widened range, so time outside
                            ' it is never counted.
                            For Each dr In ds.Tables(0).Select()
                                If CDate(dr("ScheduleStartTime")) < tmpdt5 Then dr("ScheduleStartTime") = tmpdt5
                                If CDate(dr("ScheduleEndTime")) > tmpdt6 Then dr("ScheduleEndTime") = tmpdt6
                            Next
                            ' Commits the clipped times as the rows' current values before the
                            ' rows are read again below.
                            ds.AcceptChanges()
                            mins = 0
                            measureDays = 0
                            maxDays = 0
                            mindoffset = 0
                            ' Candidate window starts are the distinct start times of the returned
                            ' rows plus the form's own start, each added once.
                            lstme = New ArrayList
                            For Each dr In ds.Tables(0).Select()
                                If Not lstme.Contains(dr.Item("ScheduleStartTime")) Then lstme.Add(dr.Item("ScheduleStartTime"))
                            Next
                            If Not lstme.Contains(tmpdt7) Then lstme.Add(tmpdt7)
                            ' Each candidate opens a window from its start to msc1(4) minutes
                            ' later; mit sums the overlapping minutes and measureDays counts
                            ' overlapping appointments.
                            For Each MEtime1 In lstme
                                measureDays = 0
                                mit = 0
                                STime = DateAdd(DateInterval.Minute, 0, MEtime1)
                                ETime = DateAdd(DateInterval.Minute, CInt(msc1(4)), MEtime1)
                                Debug.Write(vbCrLf & Now() & " DS start time:" & MEtime1 & " daystart: " & STime & " dayend: " & ETime & " ")
                                ' Diagnostic output only; it runs the same filter as the loop
                                ' below and changes no state.
                                Debug.Write(", resid: " & CStr(ds.Tables(0).Select("ResourceID = '" & IdTextBox.Text & "' and ScheduleStartTime < '" & ETime.ToString("yyyy-MM-dd HH:mm:ss") & "' and ScheduleEndTime > '" & STime.ToString("yyyy-MM-dd HH:mm:ss") & "'").GetUpperBound(0) + 1))
                                ' A row overlaps when it belongs to the resource in the ID box,
                                ' starts before the window ends and ends after it begins. Its span
                                ' is clipped to the window before its minutes are added.
                                For Each meDR In ds.Tables(0).Select("ResourceID = '" & IdTextBox.Text & "' and ScheduleStartTime < '" & ETime.ToString("yyyy-MM-dd HH:mm:ss") & "' and ScheduleEndTime > '" & STime.ToString("yyyy-MM-dd HH:mm:ss") & "'")
                                    tmpdt8 = CDate(meDR.Item("ScheduleStartTime"))
                                    If tmpdt8 < STime Then tmpdt8 = STime
                                    mtime2 = CDate(meDR.Item("ScheduleEndTime"))
                                    If mtime2 > ETime Then mtime2 = ETime
                                    mit += CInt(DateDiff(DateInterval.Minute, tmpdt8, mtime2, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                                    Debug.Write(vbCrLf & Now() & " start:" & tmpdt8 & ", end: " & mtime2 & ", res: " & CStr(meDR("ResourceDescription")) & " tdiff: " & CStr(CInt(DateDiff(DateInterval.Minute, tmpdt8, mtime2, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))) & ", days: " & CStr(CInt(DateDiff(DateInterval.Minute, tmpdt8, mtime2, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) / 1440))
                                    measureDays += 1
                                Next
                                ' The form's own appointment is clipped to the same window.
                                ' Lowering the end to the start keeps its minutes at zero when it
                                ' lies outside the window.
                                tmpdt8 = tmpdt7
                                If tmpdt8 < STime Then tmpdt8 = STime
                                mtime2 = tmpdt3
                                If mtime2 > ETime Then mtime2 = ETime
                                If mtime2 < tmpdt8 Then mtime2 = tmpdt8
                                mindoffset = CInt(DateDiff(DateInterval.Minute, tmpdt8, mtime2, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
                                mit += mindoffset
                                Debug.Write(vbCrLf & Now() & " start:" & tmpdt8 & ", end: " & mtime2 & ", res: " & IdTextBox.Text & ", tdiff: " & CStr(mindoffset) & ", days: " & CStr(mindoffset / 1440))
                                ' Example with window 1440, own 09:00-10:00 and one row
                                ' 08:00-09:30: the 08:00 window gives 90+60=150 minutes, the 09:00
                                ' window 30+60=90, so mins is 150 and maxDays 2.
                                If mins < mit Then mins = mit
                                measureDays += 1
                                If maxDays < measureDays Then maxDays = measureDays
                            Next
                            Debug.Write(vbCrLf & Now() & " totalmins:" & CStr(mins / 1440) & ", max: " & CStr(maxDays) & vbCrLf)
                            ' Both commands replace the total instead of adding to it.
                            If msc1(1) = "TOTALMINUTES" Then
                                _totalAmount = mins
                            Else
                                _totalAmount = maxDays
                            End If
                        ElseIf msc1(1) = "SQLFIRST" Then
                            If Using_SQL_Server Then
                                msc1(3) = msc1(3).Replace("[DECRYPT]", "DECRYPTBYPASSPHRASE")
                            End If
                            ' Adds the number of rows the query in msc1(3) returns, after the
                            ' [DECRYPT] token is mapped on SQL Server.
                            ds = SQL_Read_DataSet(msc1(3), Nothing, False, False, False, False)
                            _totalAmount += ds.Tables(0).Rows.Count
                        ElseIf msc1(1) = "SQLSUMMINUTES" Then
                            If Using_SQL_Server Then
                                msc1(3) = msc1(3).Replace("[DECRYPT]", "DECRYPTBYPASSPHRASE")
                            End If
                            ds = SQL_Read_DataSet(msc1(3), Nothing, False, False, False, False)
                            ' Adds each returned row's start-to-end span in whole minutes, so the
                            ' query must return ScheduleStartTime and ScheduleEndTime.
                            For Each dr In ds.Tables(0).Select()
                                _totalAmount += DateDiff(DateInterval.Minute, CDate(dr.Item("ScheduleStartTime")), CDate(dr.Item("ScheduleEndTime")), Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                            Next
                        ElseIf msc1(1) = "MINUTES" Or msc1(1) = "HOURS" Then
                            ' Only the first letter decides: MINUTES adds the form's start-to-end
                            ' span in minutes and HOURS subtracts the same minute count, e.g.
                            ' 09:00 to 10:30 adds or subtracts 90.
                            If msc1(1).Substring(0, 1) = "M" Then
                                _totalAmount += DateDiff(DateInterval.Minute, CDate(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), CDate(FormatDateTime(Me.EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                            Else
                                _totalAmount -= DateDiff(DateInterval.Minute, CDate(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), CDate(FormatDateTime(Me.EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), Microsoft.VisualBasic.FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                            End If
                        ElseIf msc1(1) = "ISNUMERIC" Or msc1(1) = "TOTAL" Then
                            ' Controls.Find with True searches nested containers for controls
                            ' named msc1(2); only text boxes and combo boxes count. ISNUMERIC adds
                            ' the length of their text and TOTAL subtracts it.
                            For Each ctl In Controls.Find(msc1(2), True)
                                If TypeOf ctl Is TextBox Or TypeOf ctl Is ComboBox Then
                                    If msc1(1).Substring(0, 1) = "I" Then
                                        _totalAmount += Len(ctl.Text)
                                    Else
                                        _totalAmount -= Len(ctl.Text)
                                    End If
                                End If
                            Next
                        ElseIf msc1(1) = "ISNUMERICONE" Then
                            ' The total becomes 1 if any matching text box or combo box holds
                            ' numeric text, otherwise 0.
                            _totalAmount = 0
                            For Each ctl In Controls.Find(msc1(2), True)
                                If TypeOf ctl Is TextBox Or TypeOf ctl Is ComboBox Then
                                    If IsNumeric(ctl.Text) Then
                                        _totalAmount = 1
                                    End If
                                End If
                            Next
                        ElseIf msc1(1) = "ISDATEONE" Then
                            ' Same as ISNUMERICONE, but the test is whether the text parses as a
                            ' date.
                            _totalAmount = 0
                            For Each ctl In Controls.Find(msc1(2), True)
                                If TypeOf ctl Is TextBox Or TypeOf ctl Is ComboBox Then
                                    If IsDate(ctl.Text) Then
                                        _totalAmount = 1
                                    End If
                                End If
                            Next
                        ElseIf msc1(1) = "AVERAGE" Or msc1(1) = "SUM" Then
                            ' rval is set only when a control's text is numeric, so a non-numeric
                            ' control reuses the previous value; the command's first letter picks
                            ' the add or subtract branch.
                            rval = 0
                            For Each ctl In Controls.Find(msc1(2), True)
                                If TypeOf ctl Is TextBox Or TypeOf ctl Is ComboBox Then
                                    If IsNumeric(ctl.Text) Then
                                        rval = CDbl(ctl.Text)
                                    End If
                                    If msc1(1).Substring(0, 1) = "I" Then
                                        _totalAmount += rval
                                    Else
                                        _totalAmount -= rval
                                    End If
                                End If
                            Next
                        ElseIf msc1(1) = "RETURN" Then
                            ' msc1(2) is the operator, msc1(3) the threshold and msc1(4) the
                            ' message. An empty operator returns the message unconditionally; an
                            ' unknown operator or a failed test leaves msg empty.
                            msg = ""
                            If msc1(2) = "" Then
                                msg = msc1(4)
                            ElseIf msc1(2) = ">" Then
                                If _totalAmount > CDbl(msc1(3)) Then
                                    msg = msc1(4)
                                End If
                            ElseIf msc1(2) = "<" Then
                                If _totalAmount < CDbl(msc1(3)) Then
                                    msg = msc1(4)
                                End If
                            ElseIf msc1(2) = "=" Then
                                If _totalAmount = CDbl(msc1(3)) Then
                                    msg = msc1(4)
                                End If
                            ElseIf msc1(2) = "!=" Then
                                If Not (_totalAmount = CDbl(msc1(3))) Then
                                    msg = msc1(4)
                                End If
                            End If
                            ' [VALUE] becomes the current total and [DATAMEMBER] the accumulated
                            ' _titleText, e.g. "Total [VALUE]" with a total of 3 gives "Total 3".
                            msg = msg.Replace("[VALUE]", CStr(_totalAmount))
                            msg = msg.Replace("[DATAMEMBER]", _titleText)

                            If Len(msg) = 6 Then
                                If msg.Substring(0, 6) = "TRUE" Then
                                    buildmsg = True
                                ElseIf msg.Substring(0, 6) = "FALSE" Then
                                    buildmsg = False
                                End If
                            End If

                            ' While buildmsg is True, the message is dropped before any keyword
                            ' action or display.
                            If buildmsg Then msg = ""
                            ' A message longer than 11 characters whose first 11 characters match
                            ' a keyword is a command; the text after the keyword is its argument,
                            ' and most branches clear msg so nothing is displayed.
                            If Len(msg) > 11 Then
                                'This is the controls property scripting area.
                                If msg.Substring(0, 11) = "CONTROLTEXT" Then
                                    For Each ctl In Controls.Find(msc1(5), True)
                                        If TypeOf ctl Is TextBox Or TypeOf ctl Is ComboBox Then
                                            ' Every CONTROLTEXT occurrence is removed and ~TRUE~
                                            ' becomes [ScheduleId] before ReplaceFieldCodes fills
                                            ' the text of each matching text box or combo box.
                                            msg = msg.Replace("CONTROLTEXT", "")
                                            msg = msg.Replace("~TRUE~", "[ScheduleId]")
                                            ctl.Text = ReplaceFieldCodes(msg)
                                        End If
                                    Next
                                ElseIf msg.Substring(0, 11) = "CONTROLCOLR" Then
                                    ' Color.FromName takes the argument as a known color name; the
                                    ' status label, the type combo and the swatch all get that
                                    ' back color.
                                    Me.StatusLabel.BackColor = System.Drawing.Color.FromName(msg.Substring(11))
                                    TypeComboBox.BackColor = Me.StatusLabel.BackColor
                                    Me.ColorSwatch.BackColor = Me.StatusLabel.BackColor
                                    msg = ""
                                ElseIf msg.Substring(0, 11) = "CONTROLBCOL" Then
                                    AccentLabel.BackColor = System.Drawing.Color.FromName(msg.Substring(11))
                                    msg = ""
                                ElseIf msg.Substring(0, 11) = "CONTROLSELI" Then
                                    ' The argument must convert to an integer; it becomes the
                                    ' group combo's selected index.
                                    Me.GroupCombo.SelectedIndex = CInt(msg.Substring(11))
                                    msg = ""
                                ElseIf msg.Substring(0, 11) = "CONTROLFLAG" Then
                                    ' Adds the value and the control name from msc1(5) as
                                    ' pipe-separated entries; the repeated Replace collapses
                                    ' doubled pipes, so "|a|x|" plus b and y becomes "|a|x|b|y|".
                                    _editedText = _editedText & "|" & msg.Substring(11) & "|" & msc1(5) & "|"
                                    _editedText = _editedText.Replace("||", "|").Replace("||", "|").Replace("||", "|")
                                    msg = ""
                                ElseIf msg.Substring(0, 11) = "CONTROLUNFL" Then
                                    ' Trace on "|a|x|b|y|" removing b: idx2 is 5, idx3 is 7, idx
                                    ' is 1, so Substring(5, 1) is "b" and "|b|" is replaced by
                                    ' "|", giving "|a|x|y|". Only the value entry is removed.
                                    idx2 = InStr(_editedText, "|" & msg.Substring(11) & "|", CompareMethod.Binary)
                                    idx3 = InStr(idx2 + 1, _editedText, "|", CompareMethod.Binary)
                                    If idx2 > 0 And idx3 > idx2 Then
                                        idx = InStr(_editedText.Substring(idx2 + 1), "|", CompareMethod.Binary)
                                        If idx > 0 Then
                                            _editedText = _editedText.Replace("|" & _editedText.Substring(idx2, idx) & "|", "|")
                                        End If
                                    End If
                                    msg = ""
                                ElseIf msg.Substring(0, 11) = "USERGROUPID" Then
                                    ' Reads the group's user-type rows whose member is listed in
                                    ' _sourceText; nothing is written when none match.
                                    ucols = SQL_Read_DataSet("SELECT GroupID,GroupMember FROM Groups Where GroupID ='" & msc1(5) & "' AND grouptype like '%U' AND groupMember in (" & AppSettings.JoinColumnValues(Nothing, Nothing, _sourceText, False) & ")", Nothing, False, False, False, False).Tables(0).Select()
                                    If ucols.GetUpperBound(0) >= 0 Then
                                        csrc = New ArrayList
                                        For Each tr In ucols
                                            msc3 = CStr(tr.Item("GroupMember"))
                                            ' Each numeric ID in the argument is removed from the
                                            ' member string if present, then appended again, so it
                                            ' appears once at the end.
                                            For Each uid In msg.Substring(11).Split(","c)
                                                If IsNumeric(uid) Then
                                                    idx2 = InStr(msc3, "|" & uid & "|", CompareMethod.Binary)
                                                    idx3 = InStr(idx2 + 1, msc3, "|", CompareMethod.Binary)
                                                    If idx2 > 0 And idx3 > idx2 Then
                                                        idx = InStr(msc3.Substring(idx2 + 1), "|", CompareMethod.Binary)
                                                        If idx > 0 Then
                                                            msc3 = msc3.Replace("|" & msc3.Substring(idx2, idx) & "|", "|")
                                                            msc3 = msc3.Replace("||", "|").Replace("||", "|").Replace("||", "|")
                                                        End If
                                                    End If
                                                    msc3 &= "|" & uid & "|"
                                                    ' Deleting before inserting leaves one Groups row
                                                    ' per member even when the ID was already linked.
                                                    csrc.Add("DELETE FROM Groups where GroupID = '" & CStr(tr.Item("GroupID")) & "' and GroupMember = " & uid)
                                                    csrc.Add("INSERT INTO Groups (GroupID,GroupMember,GroupType) VALUES ('" & CStr(tr.Item("GroupID")) & "', '" & uid & "','U')")
                                                End If
                                            Next
                                            msc3 = msc3.Replace("||", "|").Replace("||", "|").Replace("||", "|")
                                            ' The rebuilt member list is stored in the Users row
                                            ' whose field ID equals the group ID.
                                            csrc.Add("Update Users set UserFieldValue = '" & msc3 & "' where UserFieldId = " & CStr(tr.Item("GroupID")))
                                        Next
                                        ' All queued statements go to the database in one
                                        ' SQL_Write_DataSet call after every row is processed.
                                        SQL_Write_DataSet("", "", csrc, Nothing, False)
                                    End If
                                    msg = ""
                                    ' When the tree is visible, it is collapsed and refilled from
                                    ' the first expanded root node; with no expanded root it is
                                    ' left as is.
                                    If GroupTree.Visible Then
                                        For Each rcont In GroupTree.Nodes
                                            If rcont.IsExpanded Then
                                                GroupTree.CollapseAll()
                                                FillTreeView(rcont, 0, False)
                                                Exit For
                                            End If
                                        Next
                                    End If
                                ElseIf msg.Substring(0, 11) = "RESOURCETAG" Then
                                    ' Same steps as USERGROUPID, but members come from
                                    ' _dayIdsSecondary and IDs are only removed: no re-append and
                                    ' no INSERT.
                                    ucols = SQL_Read_DataSet("SELECT GroupID,GroupMember FROM Groups Where GroupID ='" & msc1(5) & "' AND grouptype like '%U' AND groupMember in (" & AppSettings.JoinColumnValues(Nothing, Nothing, _dayIdsSecondary, False) & ")", Nothing, False, False, False, False).Tables(0).Select()
                                    If ucols.GetUpperBound(0) >= 0 Then
                                        csrc = New ArrayList
                                        For Each tr In ucols
                                            msc3 = CStr(tr.Item("GroupMember"))
                                            For Each uid In msg.Substring(11).Split(","c)
                                                If IsNumeric(uid) Then
                                                    idx2 = InStr(msc3, "|" & uid & "|", CompareMethod.Binary)
                                                    idx3 = InStr(idx2 + 1, msc3, "|", CompareMethod.Binary)
                                                    If idx2 > 0 And idx3 > idx2 Then
                                                        idx = InStr(msc3.Substring(idx2 + 1), "|", CompareMethod.Binary)
                                                        If idx > 0 Then
                                                            msc3 = msc3.Replace("|" & msc3.Substring(idx2, idx) & "|", "|")
                                                            msc3 = msc3.Replace("||", "|").Replace("||", "|").Replace("||", "|")
                                                        End If
                                                    End If
                                                    csrc.Add("DELETE FROM Groups where GroupID = '" & CStr(tr.Item("GroupID")) & "' and GroupMember = " & uid)
                                                End If
                                            Next
                                            csrc.Add("Update Users set UserFieldValue = '" & msc3 & "' where UserFieldId = " & CStr(tr.Item("GroupID")))
                                        Next
                                        SQL_Write_DataSet("", "", csrc, Nothing, False)
                                    End If
                                    msg = ""
                                ElseIf msg.Substring(0, 11) = "MESSAGETEXT" Then
                                    ' Appends the argument to _sourceText only when it is not
                                    ' already present, then marks the form changed, resets the
                                    ' selected group, drops both cached tables and returns to the
                                    ' first tab so they reload.
                                    If Not _sourceText.Contains(msg.Substring(11)) Then
                                        _sourceText &= msg.Substring(11)
                                        _isChanged = True
                                        _selectedGroupId = 0
                                        _loadedTable = Nothing
                                        _docsTable = Nothing
                                        Me.MainTabs.SelectedIndex = 0
                                    End If
                                    msg = ""
                                ElseIf msg.Substring(0, 11) = "NOMESSAGETX" Then
                                    ' Removes every occurrence of the argument from _sourceText
                                    ' and applies the same resets as MESSAGETEXT, even when
                                    ' nothing was removed.
                                    _sourceText = _sourceText.Replace(msg.Substring(11), "")
                                    _isChanged = True
                                    _selectedGroupId = 0
                                    _loadedTable = Nothing
                                    _docsTable = Nothing
                                    Me.MainTabs.SelectedIndex = 0
                                    msg = ""
                                ElseIf msg.Substring(0, 11) = "MESSAGEPAGE" Then
                                    ' msg is not cleared here, so the full keyword text still goes
                                    ' on to the display step below.
                                    If Me.Visible Then
                                        Me.MainTabs.SelectedIndex = CInt(msg.Substring(11))
                                    End If
                                ElseIf msg.Substring(0, 11) = "CUSTSTATUS:" Then
                                    Try
                                        ' Records the argument against the customer in the ID box
                                        ' with a timestamp; quotes are doubled before being
                                        ' embedded, and a failure is reported in a message box
                                        ' while msg is still cleared.
                                        SQL_Write_DataSet("", "INSERT INTO CustomerRef (CustomerID, CustomerRefVar, CustomerRefMod, CustomerRefDTS) VALUES ('" & IdTextBox.Text.Replace("'", "''") & "', '" & AppSettings.AddSingleQuotes(msg.Substring(11)) & "', '" & AppSettings.AddSingleQuotes(AppSettings.Recipient & "@" & AppSettings.Subject) & "', '" & Now().ToString("yyyy-MM-dd HH:mm:ss") & "')", Nothing, Nothing, False)
                                    Catch ex
                                        MsgBox("Error updating Statistics: " & Err.Description)
                                    End Try
                                    msg = ""
                                End If
                            End If
                            ' Only a message left over after the keyword actions is used; its
                            ' prefix decides whether it is shown, asked or returned.
                            If Len(msg) > 0 Then
                                ' Visual Basic strings have no escape sequences, so this turns a
                                ' literal double backslash before r into a single one.
                                msg = msg.Replace("\\r", "\r")
                                If msc1(0) = "MSG" Then
                                    MessageBox.Show(msg, "Rules Engine", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ElseIf msc1(0) = "ASK" Then
                                    ' Answering No returns CANCEL through datamember and stops at
                                    ' once, so no later line runs.
                                    If MessageBox.Show(msg, "Rules Engine", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                        datamember = "CANCEL"
                                        Exit Sub
                                    End If
                                ElseIf msc1(0) = "SET" Then
                                    ' The message is handed back through datamember and processing
                                    ' stops, so any later line is not run.
                                    datamember = msg
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End If
    End Sub

End Class
