' Copies the schedule editor's control values into a DataRow and returns that same row, mutated in
' place. FillRecord first turns the alarm period and anchor selections into an alarm DateTime. It
' then normalises the shared text fields and writes one column per control. It also keeps a cached
' group list that is rebuilt only when the source text changes, and appends an entry to the text
' held in NameLabel. BuildDateKey and PadTwoDigits format a timestamp that goes into that entry.
' Fields such as _sourceText and _emailAddress keep their values between calls, so each save
' builds on the one before.
Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so handlers elsewhere in the partial class can use Handles; FillRecord
    ''' reads only their Text or Checked values.
    ''' </summary>
    Friend WithEvents OperatorCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ActiveCheck As System.Windows.Forms.CheckBox
    Friend WithEvents NameBox As System.Windows.Forms.TextBox
    Friend WithEvents ShowHiddenCheck As System.Windows.Forms.CheckBox
    Friend WithEvents RegionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents StatusCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CategoryCombo As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Writes into the caller's row rather than a copy, so the caller sees every change even before
    ''' the row is returned. Columns are addressed by decoded names, and some names are written
    ''' twice, so the later assignment wins.
    ''' </summary>
    Private Function FillRecord(ByVal row As DataRow) As DataRow
        Dim alarmDate As DateTime
        Dim intervalText As String = "Minute"
        Dim intervalCount As Integer = 5
        ' Maps the period list position to a DateInterval name and amount: 0 to 8 are 5 to 105
        ' minutes, 9 to 14 are 2 to 12 hours, 15 to 22 are 1 to 21 days, and 23 to 24 are 1 or 2
        ' months. Any other index, such as -1 for no selection, keeps the default of 5 minutes.
        Select Case AlarmPeriodComboBox.SelectedIndex
            Case 0
                intervalText = "Minute"
                intervalCount = 5
                Exit Select
            Case 1
                intervalText = "Minute"
                intervalCount = 10
                Exit Select
            Case 2
                intervalText = "Minute"
                intervalCount = 15
                Exit Select
            Case 3
                intervalText = "Minute"
                intervalCount = 30
                Exit Select
            Case 4
                intervalText = "Minute"
                intervalCount = 45
                Exit Select
            Case 5
                intervalText = "Minute"
                intervalCount = 60
                Exit Select
            Case 6
                intervalText = "Minute"
                intervalCount = 75
                Exit Select
            Case 7
                intervalText = "Minute"
                intervalCount = 90
                Exit Select
            Case 8
                intervalText = "Minute"
                intervalCount = 105
                Exit Select
            Case 9
                intervalText = "Hour"
                intervalCount = 2
                Exit Select
            Case 10
                intervalText = "Hour"
                intervalCount = 3
                Exit Select
            Case 11
                intervalText = "Hour"
                intervalCount = 4
                Exit Select
            Case 12
                intervalText = "Hour"
                intervalCount = 5
                Exit Select
            Case 13
                intervalText = "Hour"
                intervalCount = 6
                Exit Select
            Case 14
                intervalText = "Hour"
                intervalCount = 12
                Exit Select
            Case 15
                intervalText = "Day"
                intervalCount = 1
                Exit Select
            Case 16
                intervalText = "Day"
                intervalCount = 2
                Exit Select
            Case 17
                intervalText = "Day"
                intervalCount = 3
                Exit Select
            Case 18
                intervalText = "Day"
                intervalCount = 4
                Exit Select
            Case 19
                intervalText = "Day"
                intervalCount = 5
                Exit Select
            Case 20
                intervalText = "Day"
                intervalCount = 7
                Exit Select
            Case 21
                intervalText = "Day"
                intervalCount = 14
                Exit Select
            Case 22
                intervalText = "Day"
                intervalCount = 21
                Exit Select
            Case 23
                intervalText = "Month"
                intervalCount = 1
                Exit Select
            Case 24
                intervalText = "Month"
                intervalCount = 2
                Exit Select
        End Select
        ' The anchor list chooses the reference time: index 0 is before start, 1 before end, 2
        ' after start and 3 after end. The "before" cases pass a negated count. For example,
        ' period 9 with anchor 0 gives two hours before the start. The date and time pickers are
        ' joined as short date plus long time and parsed back with the current culture.
        Try
            If AlarmFromComboBox.SelectedIndex = 0 Then
                alarmDate = DateAdd([Enum].Parse(GetType(DateInterval), intervalText, True), -intervalCount,
                            Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) + " " +
                                               FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))
            ElseIf AlarmFromComboBox.SelectedIndex = 1 Then
                alarmDate = DateAdd([Enum].Parse(GetType(DateInterval), intervalText, True), -intervalCount,
                            Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) + " " +
                                               FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))
            ElseIf AlarmFromComboBox.SelectedIndex = 2 Then
                alarmDate = DateAdd([Enum].Parse(GetType(DateInterval), intervalText, True), intervalCount,
                            Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) + " " +
                                               FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))
            ElseIf AlarmFromComboBox.SelectedIndex = 3 Then
                alarmDate = DateAdd([Enum].Parse(GetType(DateInterval), intervalText, True), intervalCount,
                            Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) + " " +
                                               FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))
            End If
        Catch ex As Exception
            MsgBox("Day Filter Field is empty. Reset to All.", MsgBoxStyle.Information)
        End Try

        ' Replaces repeatedly until the searched text no longer occurs, since a single Replace
        ' pass can leave new occurrences behind. The same normalisation runs on the three shared
        ' text fields.
        Do While _highlightKeys.Contains(StringDecoder.DecodeString("", 58359))
            _highlightKeys = _highlightKeys.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
        Loop

        Do While _editedText.Contains(StringDecoder.DecodeString("", 58359))
            _editedText = _editedText.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
        Loop

        Do While _sourceText.Contains(StringDecoder.DecodeString("", 58359))
            _sourceText = _sourceText.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
        Loop
        ' Prefixing with an empty string turns a Nothing field into an empty string before it is
        ' stored.
        row(StringDecoder.DecodeString("", 61344)) = "" + _highlightKeys
        row(StringDecoder.DecodeString("", 60432)) = "" + _editedText
        ' The column written here is read back when adjusting the start and end times, so this
        ' assignment has to come first.
        row(StringDecoder.DecodeString("", 63266)) = CodeBox.Text
        row(StringDecoder.DecodeString("", 59729)) = TypeComboBox.Text
        ' Substring(24, 1) is reached only when the text has at least 25 characters. When that
        ' character matches, the existing column value is kept instead of the description box
        ' text.
        If Len(AppSettings.Comment) > 24 Then
            If AppSettings.Comment.Substring(24, 1) = StringDecoder.DecodeString("", 57356) Then
                row(StringDecoder.DecodeString("", 58421)) = row(StringDecoder.DecodeString("", 58421))
            Else
                row(StringDecoder.DecodeString("", 58421)) = DescriptionTextBox2.Text
            End If
        Else
            row(StringDecoder.DecodeString("", 58421)) = DescriptionTextBox2.Text
        End If
        ' Start and end are stored first as formatted text, then converted back with CDate and
        ' replaced by the AdjustForTimeZone result.
        row(StringDecoder.DecodeString("", 58441)) = FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) + " " +
                                FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)
        row(StringDecoder.DecodeString("", 61984)) = FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) + " " +
                                 FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)

        row(StringDecoder.DecodeString("", 58441)) = AppSettings.AdjustForTimeZone(CDate(row(StringDecoder.DecodeString("", 58441))), CStr(row(StringDecoder.DecodeString("", 63266))), False, False, True, False, False)
        row(StringDecoder.DecodeString("", 61984)) = AppSettings.AdjustForTimeZone(CDate(row(StringDecoder.DecodeString("", 61984))), CStr(row(StringDecoder.DecodeString("", 63266))), False, False, True, False, False)

        ' SelectedIndex is stored one-based, so no selection (-1) is stored as 0.
        row(StringDecoder.DecodeString("", 63283)) = LanguageCombo.SelectedIndex + 1
        ' ToWin32 gives the colour as an integer, which is stored as its decimal string.
        row(StringDecoder.DecodeString("", 62441)) = Convert.ToString(ColorTranslator.ToWin32(StatusLabel.BackColor))
        row(StringDecoder.DecodeString("", 57706)) = Convert.ToString(ColorTranslator.ToWin32(AccentLabel.BackColor))

        ' _dayIdsSecondary caches the last source text that was processed. The group list is
        ' rebuilt and _isChanged is set only when the normalised source text differs, so repeated
        ' saves of the same text skip BuildGroupList.
        If _dayIdsSecondary <> _sourceText Then
            _isChanged = True
            _emailAddress = AppSettings.BuildGroupList(_sourceText, _editedText, StringDecoder.DecodeString("", 60849))
            _dayIdsSecondary = _sourceText
        End If

        row(StringDecoder.DecodeString("", 62642)) = _emailAddress

        Do While _sourceText.Contains(StringDecoder.DecodeString("", 58359))
            _sourceText = _sourceText.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
        Loop

        ' A value made up only of the replacement text is stored as empty.
        If _sourceText = StringDecoder.DecodeString("", 60849) Then _sourceText = ""

        row(StringDecoder.DecodeString("", 62566)) = "" + _sourceText
        row(StringDecoder.DecodeString("", 59127)) = GroupCombo.SelectedIndex + 1
        ' The decoded suffix is appended before splitting on "|", and indexes 1 to 3 are read
        ' afterwards, so the split must yield at least four pieces. Piece 1 works as a counter: it
        ' is incremented when numeric, otherwise reset to a decoded default. Piece 2 is replaced
        ' with the current date key.
        Dim itms() As String = (NameLabel.Text + StringDecoder.DecodeString("", 60143)).Split("|"c)
        If Not IsNumeric(itms(1)) Then
            itms(1) = StringDecoder.DecodeString("", 61084)
        Else
            itms(1) = CStr(CInt(itms(1)) + 1)
        End If
        itms(2) = BuildDateKey(Now)
        ' Builds the entry from the current time, subject, display page, counter, date key and
        ' piece 3, joined by decoded separators.
        row(StringDecoder.DecodeString("", 63724)) = Now.ToString() + StringDecoder.DecodeString("", 57628) + AppSettings.Subject + StringDecoder.DecodeString("", 58050) +
                                 CStr(AppSettings.DisplayPage) + StringDecoder.DecodeString("", 63318) + itms(1) + StringDecoder.DecodeString("", 57386) + itms(2) +
                                 StringDecoder.DecodeString("", 57386) + itms(3) + StringDecoder.DecodeString("", 57386)
        ' NameLabel is rewritten from the new entry, and the next call splits this rewritten text.
        ' The counter carried over depends on the entry's layout after splitting.
        NameLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60827), StringDecoder.DecodeString("", 63173), "", "",
                            "") + StringDecoder.DecodeString("", 60875) + AppSettings.CleanValue(CStr(row(StringDecoder.DecodeString("", 63724))))

        row(StringDecoder.DecodeString("", 63210)) = AppSettings.DisplayPage

        ' These columns are set only while DetailLabel is empty. Filling the label here means
        ' later calls leave them unchanged for as long as the label keeps its text.
        If DetailLabel.Text = "" Then
            row(StringDecoder.DecodeString("", 58741)) = AppSettings.DisplayPage

            row(StringDecoder.DecodeString("", 60046)) = AppSettings.FormatText(StringDecoder.DecodeString("", 63201), StringDecoder.DecodeString("", 59782), "",
                                        "", "") + StringDecoder.DecodeString("", 60875) +
                                    CStr(row(StringDecoder.DecodeString("", 63724)))
            DetailLabel.Text =
                AppSettings.FormatText(StringDecoder.DecodeString("", 63201), StringDecoder.DecodeString("", 59782), "", "",
                    "") + StringDecoder.DecodeString("", 60875) + CStr(row(StringDecoder.DecodeString("", 63724)))
        End If

        row(StringDecoder.DecodeString("", 58878)) = _completeText
        row(StringDecoder.DecodeString("", 58305)) = CategoryComboBox2.Text
        row(StringDecoder.DecodeString("", 58607)) = AppSettings.BoolToShort(_buttonsLocked)
        row(StringDecoder.DecodeString("", 63501)) = FolderCombo.Text
        row(StringDecoder.DecodeString("", 57794)) = AppSettings.BoolToShort(AllDayCheck.Checked)
        row(StringDecoder.DecodeString("", 60373)) = AppSettings.BoolToShort(ShowHiddenCheck.Checked)
        ' A non-numeric box is reset before storing, so the form and the row hold the same value.
        ' The same pattern appears below, where CDbl converts the reset text.
        If Not IsNumeric(CodeTextBox.Text) Then CodeTextBox.Text = StringDecoder.DecodeString("", 60944)
        row(StringDecoder.DecodeString("", 62739)) = CodeTextBox.Text
        row(StringDecoder.DecodeString("", 59865)) = ComputeDurationMinutes()
        row(StringDecoder.DecodeString("", 62406)) = GetSelectedOption()
        If Not IsNumeric(CommentTextBox.Text) Then CommentTextBox.Text = StringDecoder.DecodeString("", 60944)
        row(StringDecoder.DecodeString("", 63539)) = CDbl(CommentTextBox.Text)
        row(StringDecoder.DecodeString("", 61173)) = SortCombo.SelectedIndex
        If Not IsNumeric(ValueBox.Text) Then ValueBox.Text = StringDecoder.DecodeString("", 60944)
        row(StringDecoder.DecodeString("", 59195)) = ValueBox.Text
        row(StringDecoder.DecodeString("", 60612)) = StringDecoder.DecodeString("", 60944)
        row(StringDecoder.DecodeString("", 57815)) = StringDecoder.DecodeString("", 60944)
        row(StringDecoder.DecodeString("", 61544)) = ViewCombo.Text
        row(StringDecoder.DecodeString("", 59680)) = OperatorCombo.Text
        row(StringDecoder.DecodeString("", 61160)) = FilterComboBox.Text
        row(StringDecoder.DecodeString("", 57677)) = NameBox.Text
        row(StringDecoder.DecodeString("", 58291)) = AppSettings.BoolToShort(AppState.Checked)
        row(StringDecoder.DecodeString("", 57706)) = AppSettings.BoolToShort(ActiveCheck.Checked)
        row(StringDecoder.DecodeString("", 57811)) = RegionCombo.Text
        row(StringDecoder.DecodeString("", 59993)) = CategoryCombo.Text
        row(StringDecoder.DecodeString("", 59138)) = StatusCombo.Text
        ' Stores alarmDate as computed above, which is the default value when no anchor matched or
        ' the calculation failed.
        row(StringDecoder.DecodeString("", 61037)) = alarmDate
        row(StringDecoder.DecodeString("", 57848)) = AlarmTypeComboBox.SelectedIndex
        row(StringDecoder.DecodeString("", 61653)) = AlarmPeriodComboBox.SelectedIndex
        row(StringDecoder.DecodeString("", 61653)) = AlarmFromComboBox.SelectedIndex
        row(StringDecoder.DecodeString("", 58192)) = _currentKey2

        row(StringDecoder.DecodeString("", 58189)) = 0
        row(StringDecoder.DecodeString("", 61606)) = AppSettings.CleanValue(_imagePath)
        ' Both checks are evaluated, because And does not short-circuit. The column changes only
        ' when the box holds a positive number that differs from the stored one. Equal or
        ' non-positive values leave it as it is.
        If IsNumeric(IdTextBox.Text) And IsNumeric(row(StringDecoder.DecodeString("", 58281))) Then
            If (CLng(IdTextBox.Text) > 0) Then
                If CLng(IdTextBox.Text) = CLng(row(StringDecoder.DecodeString("", 58281))) Then
                Else
                    row(StringDecoder.DecodeString("", 58281)) = IdTextBox.Text
                End If
            End If
        End If
        Return row
    End Function

    ''' <summary>
    ''' Produces a year, month, day, space, hour, minute, second key. For example, month 3, day 5
    ''' and hour 9 contribute "03", "05" and "09", and the space sits between the date and time
    ''' digits. The week arguments do not affect these intervals.
    ''' </summary>
    Private Function BuildDateKey(ByVal value As DateTime) As String

        ' parts(6) declares seven slots, indexes 0 to 6, one for each piece concatenated below.
        Dim parts(6) As String

        parts(0) = CStr(DatePart(DateInterval.Year, value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        parts(1) = PadTwoDigits(DatePart(DateInterval.Month, value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        parts(2) = PadTwoDigits(DatePart(DateInterval.Day, value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        parts(3) = " "
        parts(4) = PadTwoDigits(DatePart(DateInterval.Hour, value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        parts(5) = PadTwoDigits(DatePart(DateInterval.Minute, value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
        parts(6) = PadTwoDigits(DatePart(DateInterval.Second, value, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))

        Return parts(0) + parts(1) + parts(2) + parts(3) + parts(4) + parts(5) + parts(6)
    End Function

    ''' <summary>
    ''' Formats with zero decimals and prepends a decoded prefix when the result is a single
    ''' character. For example, 7 gets the prefix while 12 is returned unchanged. FormatNumber uses
    ''' culture grouping, which does not occur for the date parts passed here.
    ''' </summary>
    Private Function PadTwoDigits(ByVal value As Integer) As String
        Dim digits As String = FormatNumber(value, 0)

        If Len(digits) < 2 Then digits = StringDecoder.DecodeString("", 60944) + digits

        Return digits
    End Function
End Class
