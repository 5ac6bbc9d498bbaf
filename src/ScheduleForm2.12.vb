' Looks up day-related text for the form from its controls and shared data. TryGetDayName reads
' one row by the id typed in IdTextBox. BuildSpecialDaysSummary filters the shared
' Global_DataTable_SpecialDays by the picked date range. TryResolveSelectedDay walks
' comma-separated ids from AppSettings.AppName2 and the form's _sourceText and _dayIdsSecondary
' fields. Both Try functions hand their text back through a ByRef dayName argument and report with
' a Boolean, while the summary comes back as a string.
Option Strict Off
Option Explicit On
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
    Private Function TryGetDayName(ByRef dayName As String) As Boolean

        Try

            Dim ResultList() As DataRow
            Dim nameText As String = NameLabel.Text
            ' CLng makes empty or non-numeric IdTextBox text throw, which lands in the Catch, and
            ' the id is appended as a whole number.
            Dim SqlString As String = StringDecoder.DecodeString("", 63311) + CStr(CLng(IdTextBox.Text))

            ResultList = SQL_Read_DataSet(SqlString, Nothing, False, False, True, False).Tables(0).Select

            ' GetUpperBound(0) is -1 for an empty result, so dayName is set only when a row comes
            ' back, and the first row wins.
            If ResultList.GetUpperBound(0) >= 0 Then
                dayName = CStr(ResultList(0)(StringDecoder.DecodeString("", 63724)))
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            ' After the message the function falls off its end, so the caller gets False and
            ' dayName keeps its incoming value.
            MsgBox(StringDecoder.DecodeString("", 62614) & Err.Description)

        End Try

    End Function
    Private Function BuildSpecialDaysSummary() As String

        BuildSpecialDaysSummary = ""

        Try
            Dim DateFrom As Date = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate))
            Dim DateUntil As Date = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate))
            ' The end date and end time are joined by a decoded separator and compared with the
            ' date-only value to detect an end time of midnight.
            Dim DateUntil1 As Date = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
            ' Example: an end of 10 March at 00:00:00 gives equal values, so the upper bound
            ' becomes 9 March 23:59, while any other time keeps 10 March 00:00; DateAdd by zero
            ' days changes nothing.
            If DateUntil = DateUntil1 Then
                DateUntil = DateAdd(DateInterval.Minute, -1, DateAdd(DateInterval.Day, 0, DateUntil))
            Else
                DateUntil = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate))
            End If

            ' The filter expression is built from decoded pieces placed around both bounds, each
            ' formatted with the same decoded pattern.
            Dim ResultList() As DataRow = Global_DataTable_SpecialDays.Select(StringDecoder.DecodeString("", 58958) & DateFrom.ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 62095) & DateUntil.ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 60986))
            Dim rowIndex As Integer = 0
            While rowIndex < ResultList.Length
                Dim ResultLine As DataRow = ResultList(rowIndex)
                ' When the row's flag column is true, only its month and day count: they are
                ' placed in DateFrom's year and re-tested. Example: a row dated 5 Jan 2019 with a
                ' range of 1 to 31 Jan 2024 becomes 5 Jan 2024 and matches. A 29 February moved
                ' into a non-leap year throws, and the empty Catch returns whatever text was set
                ' so far.
                If CBool(ResultLine(StringDecoder.DecodeString("", 59203))) Then
                    Dim tdate As New Date(DatePart(DateInterval.Year, DateFrom), DatePart(DateInterval.Month, CDate(ResultLine(StringDecoder.DecodeString("", 58441)))), DatePart(DateInterval.Day, CDate(ResultLine(StringDecoder.DecodeString("", 58441)))))
                    If tdate >= DateFrom And tdate <= DateUntil Then
                        ' Each match overwrites the result, so only the last matching row in
                        ' Select order is returned.
                        BuildSpecialDaysSummary = Convert.ToString(FormatDateTime(CDate(ResultLine(StringDecoder.DecodeString("", 58441))), Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61880) & Convert.ToString(ResultLine(StringDecoder.DecodeString("", 61618))))
                    End If
                Else
                    ' Unflagged rows are taken as already chosen by the filter, with no further
                    ' range test.
                    BuildSpecialDaysSummary = Convert.ToString(FormatDateTime(CDate(ResultLine(StringDecoder.DecodeString("", 58441))), Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61880) & Convert.ToString(ResultLine(StringDecoder.DecodeString("", 61618))))
                End If
                rowIndex = rowIndex + 1
            End While

            Exit Function

        Catch

        End Try

    End Function
    Private Function TryResolveSelectedDay(ByRef dayName As String) As Boolean

        Dim ResultList() As DataRow
        Dim uid As String
        Dim uids() As String
        Dim s As String
        Dim ss() As String
        Dim DS As DataSet
        Dim i As Integer
        Dim m As String
        Dim c As Boolean

        ' An AppName2 of zero or one character skips all lookups, so the result then rests only on
        ' the dayName passed in.
        If Len(AppSettings.AppName2) > 1 Then
            ' A decoded leading marker picks the mode: listed ids are used only when found,
            ' delimited, in the combined source text; otherwise the listed ids are removed from
            ' that text and the remaining ids are looked up.
            If AppSettings.AppName2.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                uids = AppSettings.AppName2.Split(","c)
                i = 0
                While i < uids.Length
                    uid = uids(i)
                    If IsNumeric(uid) Then
                        ' CInt throws on numeric text beyond Integer range, and with no Try here
                        ' the exception reaches the caller.
                        c = CInt(uid) > 0
                        If c Then
                            If (_sourceText & _dayIdsSecondary).Contains(StringDecoder.DecodeString("", 60849) & uid & StringDecoder.DecodeString("", 60849)) Then
                                Dim Filter As String = StringDecoder.DecodeString("", 60019) + uid
                                DS = Nothing
                                ResultList = SQL_Read_DataSet(Filter, DS, False, False, False, False).Tables(0).Select
                                If ResultList.GetUpperBound(0) >= 0 Then
                                    dayName = CStr(ResultList(0)(StringDecoder.DecodeString("", 61316)))
                                    Exit While
                                End If
                            End If
                        End If
                    End If
                    i = i + 1
                End While
            Else
                s = _sourceText & _dayIdsSecondary
                ss = AppSettings.AppName2.Split(","c)
                i = 0
                While i < ss.Length
                    m = ss(i)
                    If IsNumeric(m) Then
                        c = CInt(m) > 0
                        If c Then
                            ' Replacing the delimited id with a single delimiter keeps its
                            ' neighbours separated.
                            s = s.Replace(StringDecoder.DecodeString("", 60849) & m & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 60849))
                        End If
                    End If
                    i = i + 1
                End While

                ' The remaining text is split on commas, and empty or non-numeric pieces are
                ' skipped by IsNumeric.
                uids = s.Split(","c)
                i = 0
                While i < uids.Length
                    uid = uids(i)
                    If IsNumeric(uid) Then
                        c = CInt(uid) > 0
                        If c Then
                            Dim Filter As String = StringDecoder.DecodeString("", 60019) + uid
                            DS = Nothing
                            ResultList = SQL_Read_DataSet(Filter, DS, False, False, False, False).Tables(0).Select
                            If ResultList.GetUpperBound(0) >= 0 Then
                                dayName = CStr(ResultList(0)(StringDecoder.DecodeString("", 61316)))
                                Exit While
                            End If
                        End If
                    End If
                    i = i + 1
                End While
            End If
        End If

        ' Returns False once dayName holds text and True when it stays empty.
        If Len(dayName) > 0 Then
            Return False
        End If
        Return True

    End Function

End Class
