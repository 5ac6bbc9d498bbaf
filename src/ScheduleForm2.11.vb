' Validates and saves the appointment being edited on this form. It runs a long chain of guard
' checks, and any failing check shows a message (unless suppressed) and returns without saving.
' The checks read the database through modSQL, settings through AppSettings, and form controls
' plus private fields such as _isLoading2, _sourceText and _currentRow that the rest of the
' partial class shares. Once every check passes, notes are built through a DateFormatter and
' PropagateAppt is called. Linked appointments are then re-timed and saved by recursing through a
' second ScheduleForm2, and AddScheduleWithLog or AddNewSchedule and AssignToGroups may run before
' the main view is refreshed. The Optional flags let callers skip prompts, refresh-time checks,
' slot searching and history pruning.
Imports System.Windows.Forms

Imports System.Data
Imports System.Data.Common
Imports MySql.Data.MySqlClient
Imports AxCTSCHEDULELib
Imports CTSCHEDULELib
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

#Region "Save Appointment"
    ''' <summary>
    ''' Flags as the body uses them. NoRefresh skips the rule, lock, required-field, page, conflict
    ''' and summary checks. DisableMSG hides most errors and turns some Yes/No prompts into an
    ''' automatic cancel, though several messages ignore it. DontClear skips the free-slot search
    ''' and OpenDifferingRecords. NoMinReturn skips the slot search, picks an alternative note text
    ''' and is passed to PropagateAppt. NoMinReturn or WaitList skips PruneUndoHistory. Hidden only
    ''' blocks ProcessEntry.
    ''' </summary>
    Public Sub SaveSchedule(Optional ByVal NoMinReturn As Boolean = False, Optional ByVal Hidden As Boolean = False, Optional ByVal DisableMSG As Boolean = False, Optional ByVal DontClear As Boolean = False, Optional ByVal WaitList As Boolean = False, Optional ByVal NoRefresh As Boolean = False)
        ' The outer handler catches failures from the checks and reports Err.Description. The
        ' saving steps further down have their own inner handler, so a failure there never reaches
        ' this one.
        Try

            ' This is the first gate, so when CacheReady is True nothing else is queried or
            ' validated.
            If AppSettings.CacheReady = True Then
                MsgBox(StringDecoder.DecodeString("", 57910), MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' CLng(Val(...)) turns the ID text into a number without throwing: "12a" becomes 12
            ' and empty or non-numeric text becomes 0.
            Dim rsVerifyCategory As DataRow() = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 58401) & CLng(Val(IdTextBox.Text)), Nothing, False, False, True, False).Tables(0).Select

            ' The save is refused when the first row's column differs from the expected text built
            ' from DisplayPage and the machine name, or when more than one row comes back. For
            ' example, two rows block the save even if the first one matches. No rows lets the
            ' save continue.
            If rsVerifyCategory.GetUpperBound(0) >= 0 Then
                If CStr(rsVerifyCategory(0).Item(StringDecoder.DecodeString("", 61116))) <> StringDecoder.DecodeString("", 62432) & CStr(AppSettings.DisplayPage) & StringDecoder.DecodeString("", 61940) & Environment.MachineName Or rsVerifyCategory.GetUpperBound(0) > 0 Then
                    ' The warning quotes the typed ID and two columns of the first returned row.
                    MessageBox.Show(StringDecoder.DecodeString("", 61421) & IdTextBox.Text & StringDecoder.DecodeString("", 59036) & CStr(rsVerifyCategory(0).Item(StringDecoder.DecodeString("", 61185))) & StringDecoder.DecodeString("", 57628) & CStr(rsVerifyCategory(0).Item(StringDecoder.DecodeString("", 61333))) & StringDecoder.DecodeString("", 57591), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    rsVerifyCategory = Nothing
                    Exit Sub
                End If
            End If
            rsVerifyCategory = Nothing

            ' The rule block needs NoRefresh False and a rules setting longer than one character,
            ' so a one-character value counts as no rules.
            If NoRefresh = False And Len(AppSettings.SettingValue(StringDecoder.DecodeString("", 61581))) > 1 Then
                ' The rules query result receives a copy of _currentRow through ImportRow, and
                ' AcceptChanges leaves that copied row in the Unchanged state.
                Dim rsRules As DataTable = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 60877), Nothing, False, False, False, False).Tables(0)
                rsRules.ImportRow(_currentRow)
                rsRules.AcceptChanges()
                Dim RuleMsg As String = ""
                ' The setting is split on CR alone. When lines are CRLF-separated, each later
                ' piece starts with the LF, which the Trim on each rule line removes.
                Dim RuleLines() As String = AppSettings.Char10ToCRLF(AppSettings.SettingValue(StringDecoder.DecodeString("", 61581))).Split(ControlChars.Cr)
                If RuleLines.GetUpperBound(0) >= 0 Then
                    For Each RuleLine As String In RuleLines
                        ' A fixed suffix is appended before splitting on "|", so the number of
                        ' parts depends on that suffix as well as on the rule text.
                        RuleLine = RuleLine.Trim() & StringDecoder.DecodeString("", 59524)
                        Dim RuleParts() As String = RuleLine.Split("|"c)
                        If RuleParts.GetUpperBound(0) >= 0 Then
                            ' RuleMsg is reset for every rule line, so a message never carries
                            ' over from one rule to the next.
                            RuleMsg = ""
                            ' Part 1 must be numeric to become the limit. Part 3 chooses which
                            ' field's length is measured, TypeComboBox or DescriptionTextBox2. Any
                            ' other value leaves FieldLength at 0.
                            If IsNumeric(RuleParts(1)) = True Then
                                Dim RuleLimit As Double = CDbl(RuleParts(1))
                                Dim FieldLength As Double
                                If RuleParts(3) = StringDecoder.DecodeString("", 62064) Then
                                    FieldLength = Len(TypeComboBox.Text)
                                ElseIf RuleParts(3) = StringDecoder.DecodeString("", 61220) Then
                                    FieldLength = Len(DescriptionTextBox2.Text)
                                End If
                            End If
                            If Len(RuleMsg) > 0 Then
                                ' Part 0 chooses the severity: one value asks Yes/No, where No
                                ' cancels the save, and another shows an error and always cancels.
                                ' Any other value lets the save continue.
                                If RuleParts(0) = StringDecoder.DecodeString("", 61084) Then
                                    If MessageBox.Show(RuleMsg & StringDecoder.DecodeString("", 63176), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                                        Exit Sub
                                    End If
                                ElseIf RuleParts(0) = StringDecoder.DecodeString("", 60246) Then
                                    MessageBox.Show(RuleMsg, StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                End If
            End If

            Dim i As Integer

            ' When _sourceText has two characters or fewer, tip entry 5 is shown, but only if
            ' LoadEntry returns a positive count. The dialog is disposed either way and the save
            ' continues.
            If Len(_sourceText) <= 2 Then
                Dim I2 As New TipDialog
                If I2.LoadEntry(5, "", "") > 0 Then I2.ShowDialog()
                I2.Dispose()
            End If

            ' AppSettings.Comment is read as per-position flag characters. Position 0 blocks
            ' saving while _isLoading2 is True, and position 1 blocks it while _isLoading2 is
            ' False. The length test above 2 keeps Substring(1, 1) in range.
            If Len(AppSettings.Comment) > 2 Then
                If AppSettings.Comment.Substring(0, 1) = StringDecoder.DecodeString("", 57356) Then
                    If _isLoading2 = True Then
                        MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 59351), StringDecoder.DecodeString("", 61033), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
                If AppSettings.Comment.Substring(1, 1) = StringDecoder.DecodeString("", 57356) Then
                    If _isLoading2 = False Then
                        MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 63502), StringDecoder.DecodeString("", 61149), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
            End If

            ' Start and end are rebuilt by joining the short-date text of each date picker with
            ' the long-time text of its time picker, then parsed back. A span of more than 27375
            ' days is refused, while exactly 27375 passes. An end before the start gives a
            ' negative count and passes this check.
            If DateDiff(DateInterval.Day, Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))) > 27375 Then
                MessageBox.Show(StringDecoder.DecodeString("", 58558), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' This check runs only when AllowEmptyValues and _isLoading2 are both True. It is
            ' triggered when the query returns 25 rows or more, since GetUpperBound 24 means 25
            ' rows. The save is abandoned whichever answer is given; fewer rows let it continue.
            If AppSettings.AllowEmptyValues = True And _isLoading2 = True Then
                Dim rsMultipleSurgeons As DataRow() = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 63336), Nothing, True, False, True, False).Tables(0).Select
                If rsMultipleSurgeons.GetUpperBound(0) >= 24 Then
                    If MessageBox.Show(StringDecoder.DecodeString("", 61838), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Dim strAppPath As String = ""
                        Try
                            ' A failure reading the INI file leaves strAppPath empty, and the
                            ' process below is still started with that empty value.
                            Dim fsolde As New IniFile(AppSettings.Company & StringDecoder.DecodeString("", 61016))
                            strAppPath = Convert.ToString(fsolde.ReadString(StringDecoder.DecodeString("", 59289), StringDecoder.DecodeString("", 61512), ""))
                            fsolde = Nothing
                        Catch myException As Exception
                        End Try
                        Try
                            Dim AppInfo As Version = Reflection.Assembly.GetExecutingAssembly().GetName().Version
                            ' The version parts are joined with no separator, so Major 1, Minor 2,
                            ' Build 30 gives "1230". Any failure to start the process is ignored.
                            Process.Start(StringDecoder.DecodeString("", 59631) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 60996) & AppInfo.Major.ToString & AppInfo.Minor.ToString & AppInfo.Build.ToString & StringDecoder.DecodeString("", 60547) & strAppPath)
                        Catch myException As Exception
                        End Try
                    End If
                    Exit Sub
                End If
                rsMultipleSurgeons = Nothing
            End If

            ' While not loading, and when AppSettings.Items(5) holds the flag value, only a row
            ' whose page column equals the current DisplayPage may be saved.
            If _isLoading2 = False Then
                If AppSettings.Items(5) = StringDecoder.DecodeString("", 61084) Then
                    If CStr(AppSettings.DisplayPage) <> CStr(_currentRow(StringDecoder.DecodeString("", 58741))) Then
                        MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 63473), StringDecoder.DecodeString("", 58386), "", "", ""), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            End If

            If NoRefresh = False Then

                ' The lock query is built from the column values that JoinColumnValues produces
                ' from _sourceText.
                Dim rsLock As DataRow() = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 61830) & AppSettings.JoinColumnValues(Nothing, Nothing, _sourceText, False) & StringDecoder.DecodeString("", 63175), Nothing, False, False, False, False).Tables(0).Select

                If rsLock.GetUpperBound(0) >= 0 Then

                    ' The lock column is padded with the same text on both sides. Substring(1, 1)
                    ' then reads the character after the leading padding, and Substring(2) reads
                    ' the rest.
                    Dim LockStatus As String = StringDecoder.DecodeString("", 62043) & CStr(rsLock(0).Item(StringDecoder.DecodeString("", 60611))) & StringDecoder.DecodeString("", 62043)

                    ' A matching status character is a hard stop. Any other lock row still raises
                    ' a Yes/No warning, so a returned lock always needs at least a confirmation.
                    If LockStatus.Substring(1, 1) = StringDecoder.DecodeString("", 59082) Then
                        MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 63210), StringDecoder.DecodeString("", 60310) & CStr(rsLock(0).Item(StringDecoder.DecodeString("", 61316))) & StringDecoder.DecodeString("", 58553) & LockStatus.Substring(2) & "", rsLock(0).Item(StringDecoder.DecodeString("", 61316)), StringDecoder.DecodeString("", 62043) & LockStatus.Substring(2), ""), MsgBoxStyle.Exclamation)
                        Exit Sub
                    Else
                        If MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 63210), StringDecoder.DecodeString("", 60310) & CStr(rsLock(0).Item(StringDecoder.DecodeString("", 61316))) & StringDecoder.DecodeString("", 61417) & LockStatus & "", rsLock(0).Item(StringDecoder.DecodeString("", 61316)), LockStatus, "") & StringDecoder.DecodeString("", 59121) & AppSettings.FormatText(StringDecoder.DecodeString("", 61208), StringDecoder.DecodeString("", 62591), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit Sub
                    End If

                    LockStatus = Nothing
                End If

                rsLock = Nothing

                ' Each private flag here decides whether one field is required. While _isDragging
                ' is True, a white StatusLabel counts as missing input. With DisableMSG the save
                ' still stops, just silently.
                If _isDragging = True Then
                    If StatusLabel.BackColor = Color.White Then
                        If DisableMSG = False Then MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 62160), StringDecoder.DecodeString("", 61086), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If

                ' _hasLinkChanges makes TypeComboBox required, _isLoaded below makes FolderCombo
                ' required, and _suppressRefresh makes DescriptionTextBox2 required.
                If _hasLinkChanges = True And Len(TypeComboBox.Text) = 0 Then
                    If DisableMSG = False Then MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 57368), StringDecoder.DecodeString("", 60054), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If _isLoaded = True And Len(FolderCombo.Text) = 0 Then
                    If DisableMSG = False Then MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 62625), StringDecoder.DecodeString("", 63047), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If _suppressRefresh = True And Len(DescriptionTextBox2.Text) = 0 Then
                    If DisableMSG = False Then MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 63019), StringDecoder.DecodeString("", 63560), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' While _isResizing is True, CommentTextBox must hold a non-zero number.
                ' Non-numeric text leaves DoubleTest at 0 and is refused like "0", while "-3"
                ' passes.
                If _isResizing = True Then
                    Dim DoubleTest As Double
                    If IsNumeric(CommentTextBox.Text) = True Then
                        DoubleTest = CDbl(CommentTextBox.Text)
                    End If
                    If DoubleTest = 0 Then
                        If DisableMSG = False Then MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 62730), StringDecoder.DecodeString("", 63613), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If

                ' CInt throws on non-numeric ValueBox text, which ends in the outer handler. A
                ' negative value needs ConfirmOverlap to return True before the save continues.
                If CInt(ValueBox.Text) < 0 Then
                    If ConfirmOverlap() = False Then Exit Sub
                End If

                ' AddMissingGroups runs here, before the remaining checks, so it has already run
                ' even if a later check cancels the save.
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 59323)) = StringDecoder.DecodeString("", 61084) Then AddMissingGroups(_sourceText)
            End If

            Dim strVerifyCat As String = ""
            ' This check runs even when NoRefresh is True. TryResolveSelectedDay fills
            ' strVerifyCat, which is then shown inside the error text.
            If TryResolveSelectedDay(strVerifyCat) = False Then
                If DisableMSG = False Then MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 63610), StringDecoder.DecodeString("", 57974), strVerifyCat, "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If NoRefresh = False Then
                Dim OtherMsg As String = ""
                ' i is reset to 0 before the call, and after a failure it is passed to
                ' FillTreeView to rebuild the tree.
                i = 0
                If ValidatePageList(_sourceText, OtherMsg, i) = False Then
                    ' A hidden form only gets the combined message. A visible form also switches
                    ' to tab 1 and redraws the collapsed tree. Both paths cancel the save.
                    If Me.Visible = False Then
                        If DisableMSG = False Then MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & OtherMsg & StringDecoder.DecodeString("", 59121) & AppSettings.FormatText(StringDecoder.DecodeString("", 63473), StringDecoder.DecodeString("", 57402), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        If DisableMSG = False Then
                            MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & OtherMsg, StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Try
                            MainTabs.SelectedIndex = 1
                            GroupTree.CollapseAll()
                            FillTreeView(Nothing, i, False)
                        Catch myException As Exception
                            MsgBox(StringDecoder.DecodeString("", 63574) & Err.Description)
                        End Try
                    End If
                    Exit Sub
                End If
            End If

            ' This one engine instance is shared by ProcessEntry, CheckConflicts, ShiftTimes and
            ' CalculateEndDate, and it is released once the duration step is done.
            Dim NewAttendingPhys As New ScheduleEngine()

            If Reporting.MainForm.AppContext.GetSnapMode() = 2 Then
                If Hidden = False Then
                    ' ProcessEntry runs only in snap mode 2, when the caller did not pass Hidden
                    ' and the form itself is not visible.
                    If Me.Visible = False Then ProcessEntry(NewAttendingPhys)
                End If
            End If

            ' The first setting makes any conflict a hard stop. The ElseIf setting turns conflicts
            ' into a Yes/No warning, and with DisableMSG that warning becomes an automatic cancel.
            ' When both settings are on, the first one wins.
            If NoRefresh = False And AppSettings.SettingValue(StringDecoder.DecodeString("", 60873)) = StringDecoder.DecodeString("", 61084) Then
                If CheckConflicts(_sourceText, NewAttendingPhys) = False Then
                    If DisableMSG = False Then MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 63012), "", "", "") & StringDecoder.DecodeString("", 59121) & AppSettings.FormatText(StringDecoder.DecodeString("", 58878), StringDecoder.DecodeString("", 61288), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            ElseIf NoRefresh = False And AppSettings.SettingValue(StringDecoder.DecodeString("", 59601)) = StringDecoder.DecodeString("", 61084) Then
                If CheckConflicts(_sourceText, NewAttendingPhys) = False Then

                    If DisableMSG = False Then
                        If MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 59700), StringDecoder.DecodeString("", 63266), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If

                End If
            End If

            ' In duration mode a duration text is required and ShiftTimes must succeed. The end
            ' time is then recalculated from the start plus the duration instead of being taken
            ' from the end pickers.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 58452)) = StringDecoder.DecodeString("", 61084) Then
                If Len(FilterTextBox.Text) = 0 Then
                    If DisableMSG = False Then MessageBox.Show(StringDecoder.DecodeString("", 63493), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                ElseIf ShiftTimes(NewAttendingPhys) = False Then
                    Exit Sub
                Else
                    Dim TmpDate As Date = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                    ' The implicit String-to-Double conversion throws on non-numeric text.
                    ' CategoryComboBox scales the value: index 0 keeps it, index 1 multiplies by
                    ' 60 and index 2 by 1440. For example, "2" at index 2 gives 2880.
                    Dim TmpDuration As Double = FilterTextBox.Text
                    If CategoryComboBox.SelectedIndex = 1 Then TmpDuration = TmpDuration * 60
                    If CategoryComboBox.SelectedIndex = 2 Then TmpDuration = TmpDuration * 60 * 24
                    ' A zero duration needs a Yes to continue, and DisableMSG turns it into a
                    ' cancel.
                    If TmpDuration = 0 Then
                        If DisableMSG = False Then
                            If MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 61445), StringDecoder.DecodeString("", 62655), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then Exit Sub
                        Else
                            Exit Sub
                        End If
                    End If

                    Dim TmpDate2 As Date = CDate(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                    ' CLng rounds half to even, so 1.5 gives 2 and 2.5 also gives 2. The pickers
                    ' are then set from whatever TmpDate2 holds after CalculateEndDate returns.
                    NewAttendingPhys.CalculateEndDate(CDate(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), TmpDate2, CLng(TmpDuration), _sourceText)
                    ' The end date picker takes only the date part, while the time picker takes
                    ' the whole value.
                    EndDatePicker.Value = CDate(FormatDateTime(TmpDate2, Microsoft.VisualBasic.DateFormat.ShortDate))
                    EndTimePicker.Value = TmpDate2
                End If

            End If
            NewAttendingPhys = Nothing

            If NoRefresh = False Then
                ' A non-empty summary needs a Yes through PromptForm. If ValidateLogFile is False
                ' the dialog is not shown, and the save continues only when DialogResult already
                ' holds Yes. With DisableMSG the prompt is skipped and the save goes on.
                Dim SurveyMSG As String = BuildSpecialDaysSummary()
                If Len(SurveyMSG) > 0 Then
                    If DisableMSG = False Then
                        Dim popup As New PromptForm
                        popup.Message = StringDecoder.DecodeString("", 61900) & SurveyMSG & StringDecoder.DecodeString("", 59121) & AppSettings.FormatText(StringDecoder.DecodeString("", 61208), StringDecoder.DecodeString("", 62591), "", "", "")
                        popup.UserName = StringDecoder.DecodeString("", 59337)
                        If popup.ValidateLogFile = True Then popup.ShowDialog()
                        If popup.DialogResult <> Windows.Forms.DialogResult.Yes Then
                            popup.Dispose()
                            Exit Sub
                        End If
                        popup.Dispose()
                    End If
                End If
            End If

            If NoRefresh = False Then
                Dim LostMsg As String = "", BusyMsg As String = ""
                ' When ValidateSelection returns True, LostMsg is a hard stop that is shown even
                ' under DisableMSG. BusyMsg is a warning that needs Yes, or is skipped when
                ' DisableMSG is set.
                If ValidateSelection(LostMsg, BusyMsg) = True Then
                    If Len(LostMsg) > 0 Then
                        ' A two-character leading separator is stripped so the list does not start
                        ' with it.
                        If LostMsg.Substring(0, 2) = StringDecoder.DecodeString("", 57628) Then LostMsg = LostMsg.Substring(2)
                        MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & LostMsg, StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    ElseIf Len(BusyMsg) > 0 Then
                        If DisableMSG = False Then
                            If MessageBox.Show(BusyMsg & StringDecoder.DecodeString("", 59121) & AppSettings.FormatText(StringDecoder.DecodeString("", 61208), StringDecoder.DecodeString("", 62591), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                BusyMsg = ""
                LostMsg = ""

                ' _category holds an ID list and a time-range text separated by "|". The suffix
                ' keeps RN(1) present even when _category has no "|".
                Dim RN() As String = (_category & StringDecoder.DecodeString("", 59212)).Split("|"c)
                Dim AllFields As String = _sourceText

                ' Only when the stored range equals the current start and end, formatted the same
                ' way, are the listed IDs excluded from the first conflict pass.
                If RN(1) = StartDatePicker.Value.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61491) & CDate(StartTimePicker.Value.ToString(StringDecoder.DecodeString("", 61039))) & StringDecoder.DecodeString("", 60849) & EndDatePicker.Value.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61491) & CDate(EndTimePicker.Value.ToString(StringDecoder.DecodeString("", 61039))) Then
                    Dim ExcludeFields() As String = RN(0).Split(","c)
                    For Each eachexcel As String In ExcludeFields
                        If IsNumeric(eachexcel) = True Then
                            ' Each numeric ID found between two separators collapses to a single
                            ' separator, so that ID drops out of the list. Non-numeric entries are
                            ' ignored.
                            AllFields = AllFields.Replace(StringDecoder.DecodeString("", 60849) & eachexcel & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 60849))
                        End If
                    Next
                End If

                ' AllFields must be longer than two characters, so an empty or emptied list skips
                ' the first conflict pass.
                If Len(AllFields) > 2 Then
                    If CollectConflicts(BusyMsg, LostMsg, AllFields) = True Then
                        If Len(LostMsg) > 0 Then
                            If LostMsg.Substring(0, 2) = StringDecoder.DecodeString("", 57628) Then LostMsg = LostMsg.Substring(2)
                            ' The suffix on the message depends on _isLoading2: a fixed text while
                            ' loading, otherwise the typed ID wrapped in fixed text.
                            If _isLoading2 = True Then
                                LostMsg = LostMsg & StringDecoder.DecodeString("", 58142)
                            Else
                                LostMsg = LostMsg & StringDecoder.DecodeString("", 63358) & IdTextBox.Text & StringDecoder.DecodeString("", 59505)
                            End If
                            MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 59637), StringDecoder.DecodeString("", 62301), StartDatePicker.Value, EndDatePicker.Value, LostMsg), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        If Len(BusyMsg) > 0 Then
                            If BusyMsg.Substring(0, 2) = StringDecoder.DecodeString("", 57628) Then BusyMsg = BusyMsg.Substring(2)
                            If _isLoading2 = True Then
                                BusyMsg = BusyMsg & StringDecoder.DecodeString("", 58142)
                            Else
                                BusyMsg = BusyMsg & StringDecoder.DecodeString("", 63358) & IdTextBox.Text & StringDecoder.DecodeString("", 59505)
                            End If
                            ' Busy conflicts need a Yes through PromptForm. With DisableMSG the
                            ' prompt is skipped and the save continues.
                            If DisableMSG = False Then
                                Dim popup As New PromptForm
                                popup.Message = AppSettings.FormatText(StringDecoder.DecodeString("", 59637), StringDecoder.DecodeString("", 62301), StartDatePicker.Value, EndDatePicker.Value, BusyMsg) & StringDecoder.DecodeString("", 59121) & AppSettings.FormatText(StringDecoder.DecodeString("", 61208), StringDecoder.DecodeString("", 62591), "", "", "")
                                popup.UserName = StringDecoder.DecodeString("", 60140)
                                If popup.ValidateLogFile = True Then popup.ShowDialog()
                                If popup.DialogResult <> Windows.Forms.DialogResult.Yes Then
                                    popup.Dispose()
                                    Exit Sub
                                End If
                                popup.Dispose()
                            End If
                        End If
                    End If
                End If

                ' A second pass runs over the full _sourceText, ignoring the exclusions above. Its
                ' LostMsg stops the save and its BusyMsg asks Yes/No, and neither looks at
                ' DisableMSG.
                BusyMsg = ""
                LostMsg = ""
                CollectConflicts(LostMsg, BusyMsg, _sourceText)
                If Len(LostMsg) > 0 Then
                    MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57508), StringDecoder.DecodeString("", 59226), "", "", "") & LostMsg, StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                If Len(BusyMsg) > 0 Then
                    If MessageBox.Show(BusyMsg & "" & AppSettings.FormatText(StringDecoder.DecodeString("", 61208), StringDecoder.DecodeString("", 62591), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' Both lists are filled by FindFreePeriods and then consumed by SyncDatePickers and
            ' OpenDifferingRecords. They stay empty when the slot search is skipped.
            Dim CheckTryCase As New ArrayList
            Dim ModalityArray As New ArrayList

            If Reporting.MainForm.AppContext.GetSnapMode() = 2 Then
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 59593)) = StringDecoder.DecodeString("", 61084) Then
                    If NoMinReturn = False Then
                        If DontClear = False Then
                            Dim SlotEngine As New ScheduleEngine()
                            SlotEngine.FindFreePeriods(CDate(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), CDate(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), _sourceText, CheckTryCase, ModalityArray)
                            SlotEngine = Nothing
                            ' When no free period is found the user may still continue with Yes,
                            ' and SyncDatePickers then receives the empty lists.
                            If NoRefresh = False And CheckTryCase.Count = 0 Then
                                If MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 61813), StringDecoder.DecodeString("", 58306), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                                    Exit Sub
                                End If
                                SyncDatePickers(CheckTryCase, ModalityArray)
                            Else
                                SyncDatePickers(CheckTryCase, ModalityArray)
                            End If
                        End If
                    End If
                End If
            End If

            _dataSet2 = Nothing
            Dim UseAnyway As Boolean = False
            ' UseAnyway copies _isLoading2 at this point. It chooses the note texts and suppresses
            ' the later notification prompt and status note.
            If _isLoading2 = True Then UseAnyway = True

            ' Undo history is pruned only for a normal save, never when NoMinReturn or WaitList is
            ' set.
            If NoMinReturn = False And WaitList = False Then PruneUndoHistory()

            Dim CustomNote As New DateFormatter
            Dim ApptNote As String = ""
            Dim OtherInfoNotes As String = ""
            ' Note texts are prepared only for non-all-day items when at least one of three
            ' settings is on. Otherwise OtherInfoNotes and ApptNote stay empty.
            If _isAllDayEvent = False Then
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 60394)) = StringDecoder.DecodeString("", 61084) Or AppSettings.SettingValue(StringDecoder.DecodeString("", 59014)) = StringDecoder.DecodeString("", 61084) Or AppSettings.SettingValue(StringDecoder.DecodeString("", 61031)) = StringDecoder.DecodeString("", 61084) Then
                    ' The UseAnyway path leaves ApptNote empty. The other path renders ApptNote
                    ' from a template file in SourceFolder against _currentRow, unless the
                    ' template setting equals the fixed skip value.
                    If UseAnyway = True Then
                        If NoMinReturn = True Then
                            OtherInfoNotes = AppSettings.FormatText(StringDecoder.DecodeString("", 61719), StringDecoder.DecodeString("", 60729), "", "", "")
                        Else
                            OtherInfoNotes = AppSettings.FormatText(StringDecoder.DecodeString("", 58086), StringDecoder.DecodeString("", 58515), "", "", "")
                        End If
                        ApptNote = ""
                    Else
                        If NoMinReturn = True Then
                            OtherInfoNotes = AppSettings.FormatText(StringDecoder.DecodeString("", 61719), StringDecoder.DecodeString("", 60729), "", "", "")
                        Else
                            OtherInfoNotes = AppSettings.FormatText(StringDecoder.DecodeString("", 59850), StringDecoder.DecodeString("", 63308), "", "", "")
                        End If
                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 59980)) <> StringDecoder.DecodeString("", 60944) Then
                            Dim NoteTitle As String = ""
                            Dim NoteTemplate As String = ""
                            CustomNote.LoadTemplate(AppSettings.SourceFolder & StringDecoder.DecodeString("", 57902), NoteTitle, NoteTemplate)
                            ApptNote = CustomNote.RenderTemplate(Nothing, 0, NoteTemplate, _currentRow)
                        End If
                    End If
                End If
            End If

            ' From here failures go to the inner handler, which only reports them. Steps already
            ' completed before the failure stay done.
            Try
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 61031)) = StringDecoder.DecodeString("", 61084) Then
                    If CStr(_currentRow(StringDecoder.DecodeString("", 58741))) <> CStr(AppSettings.DisplayPage) Then
                        If CStr(_currentRow(StringDecoder.DecodeString("", 58607))) = StringDecoder.DecodeString("", 61084) And _buttonsLocked = False Then
                            ' Single quotes in the page value are doubled so the value can sit
                            ' inside an SQL string literal. NotifyOtherUser runs only when the
                            ' lookup returns a row.
                            Dim rsItemRes As DataRow() = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 57778) & CStr(_currentRow(StringDecoder.DecodeString("", 58741))).Replace("'", "''") & StringDecoder.DecodeString("", 60611), Nothing, False, False, False, False).Tables(0).Select
                            If rsItemRes.GetUpperBound(0) >= 0 Then CustomNote.NotifyOtherUser(_currentRow, StringDecoder.DecodeString("", 59168) & AppSettings.Recipient & StringDecoder.DecodeString("", 57628), ApptNote, rsItemRes(0).Item(StringDecoder.DecodeString("", 63501)), AppSettings.SettingValue(StringDecoder.DecodeString("", 63379)), "")
                            rsItemRes = Nothing
                        End If
                    End If
                End If

                ' The previous ID list is captured before PropagateAppt, so the note-propagation
                ' calls can compare the old list with the current _sourceText.
                Dim CurrentResults As String = _dayIdsSecondary

                ' An unchecked box with existing text longer than one character sets one mode, and
                ' a checked box sets the other. An unchecked box with short text leaves
                ' _completeText unchanged, so the matching add call later may not run.
                If EnabledCheckBox.Checked = False And Len(_completeText) > 1 Then
                    _completeText = StringDecoder.DecodeString("", 63179)
                ElseIf EnabledCheckBox.Checked = True Then
                    _completeText = StringDecoder.DecodeString("", 59283)
                End If

                Dim ReNotify As Boolean = False

                ' Notification is offered again when the ID list changed or _isChanged is set.
                If _dayIdsSecondary <> _sourceText Or _isChanged = True Then ReNotify = True

                PropagateAppt(NoMinReturn)

                Dim ApptNoteOLD As String = CustomNote.PropagateNotesAppointment(CurrentResults, _sourceText)

                ' Convert.ToInt32 throws on non-numeric ID text, which the inner handler catches.
                ' Notes, button states and AddToList apply only to a positive ID.
                If Convert.ToInt32(IdTextBox.Text) > 0 Then
                    If _isAllDayEvent = False Then
                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 60394)) = StringDecoder.DecodeString("", 61084) Or AppSettings.SettingValue(StringDecoder.DecodeString("", 59014)) = StringDecoder.DecodeString("", 61084) Or AppSettings.SettingValue(StringDecoder.DecodeString("", 61031)) = StringDecoder.DecodeString("", 61084) Then
                            Dim Can As Boolean = False
                            ' If the optional confirmation is shown and not answered Yes, Can is
                            ' set and every note step for this save is skipped.
                            If NoRefresh = False And AppSettings.SettingValue(StringDecoder.DecodeString("", 59883)) = StringDecoder.DecodeString("", 61084) Then
                                Dim popup As New PromptForm
                                popup.Message = AppSettings.FormatText(StringDecoder.DecodeString("", 63662), StringDecoder.DecodeString("", 60333), "", "", "")
                                popup.UserName = StringDecoder.DecodeString("", 59804)
                                If popup.ValidateLogFile = True Then popup.ShowDialog()
                                If popup.DialogResult <> Windows.Forms.DialogResult.Yes Then
                                    popup.Dispose()
                                    Can = True
                                End If
                                popup.Dispose()
                            End If
                            If Can = False Then
                                Dim ApptNotePreSeries As String = CustomNote.PropagateNotesAppointmentSeries(CurrentResults, _sourceText)
                                Dim DoNotify As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
                                ' The second prompt appears only when not loading, the list
                                ' changed, the combined notes reach three characters and the
                                ' series text differs from _sourceText. Otherwise DoNotify stays
                                ' Yes.
                                If UseAnyway = False And ReNotify = True And Len(ApptNotePreSeries & ApptNoteOLD) >= 3 And ApptNotePreSeries <> _sourceText Then
                                    Dim popup As New PromptForm
                                    popup.Message = AppSettings.FormatText(StringDecoder.DecodeString("", 61562), StringDecoder.DecodeString("", 57617), "", "", "")
                                    popup.UserName = StringDecoder.DecodeString("", 62352)
                                    If popup.ValidateLogFile = True Then popup.ShowDialog()
                                    DoNotify = popup.DialogResult
                                    popup.Dispose()
                                End If
                                ' Yes writes notes over the current _sourceText, and any other
                                ' answer writes over the series text. Either way the text must be
                                ' longer than two characters.
                                If DoNotify <> Windows.Forms.DialogResult.Yes Then
                                    If Len(ApptNotePreSeries) > 2 Then CustomNote.NewNoteText(_currentRow, ApptNotePreSeries, OtherInfoNotes, ApptNote)
                                Else
                                    If Len(_sourceText) > 2 Then CustomNote.NewNoteText(_currentRow, _sourceText, OtherInfoNotes, ApptNote)
                                End If
                                If AppSettings.SettingValue(StringDecoder.DecodeString("", 59014)) = StringDecoder.DecodeString("", 61084) And UseAnyway = False Then
                                    ' The status text combines the row's ID with date keys for two
                                    ' row dates and is cut to 250 characters before use.
                                    Dim ItemStatusMsg As String = StringDecoder.DecodeString("", 63712) & CStr(_currentRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57386) & BuildDateKey(CDate(_currentRow(StringDecoder.DecodeString("", 58441)))) & StringDecoder.DecodeString("", 57386) & BuildDateKey(CDate(_currentRow(StringDecoder.DecodeString("", 61984)))) & StringDecoder.DecodeString("", 58490)
                                    If Len(ItemStatusMsg) > 250 Then ItemStatusMsg = ItemStatusMsg.Substring(0, 250)

                                    If Len(ApptNoteOLD) > 2 Then CustomNote.NewNoteText(_currentRow, ApptNoteOLD, ItemStatusMsg, ApptNote)
                                End If
                            End If

                        End If
                    End If
                    ' Buttons are re-enabled unless _buttonsLocked is set, then Comment flags
                    ' disable some again. Position 2 disables Apply, positions 0 and 1 together
                    ' disable Edit, and position 0 alone disables the context and paste items. The
                    ' length test above 3 keeps Substring(2, 1) in range.
                    If _buttonsLocked = False Then
                        ApplyButton3.Enabled = True
                        EditButton.Enabled = True
                        ContextDeleteItem.Enabled = True
                        ContextEditItem.Enabled = True
                        PasteMenuItem.Enabled = True

                        If Len(AppSettings.Comment) > 3 Then
                            If AppSettings.Comment.Substring(2, 1) = StringDecoder.DecodeString("", 57356) Then ApplyButton3.Enabled = False
                            If AppSettings.Comment.Substring(0, 1) = StringDecoder.DecodeString("", 57356) And AppSettings.Comment.Substring(1, 1) = StringDecoder.DecodeString("", 57356) Then EditButton.Enabled = False

                            If AppSettings.Comment.Substring(0, 1) = StringDecoder.DecodeString("", 57356) Then
                                ContextDeleteItem.Enabled = False
                                ContextEditItem.Enabled = False
                                PasteMenuItem.Enabled = False
                            End If
                        End If
                    End If
                    SaveMenuItem2.Enabled = True
                    AppSettings.AddToList(Convert.ToInt32(IdTextBox.Text))
                End If

                CustomNote = Nothing

                ' OpenDifferingRecords receives the slot lists unless DontClear is set.
                If DontClear = False Then OpenDifferingRecords(CheckTryCase, ModalityArray)

                ' Each linked row is loaded into one reused hidden form and keeps its own
                ' duration. Its new start is this form's time-zone-adjusted end when the flag
                ' column is 0, otherwise the adjusted start, plus the row's offset in minutes. For
                ' example, an adjusted end of 10:00, an offset of 15 and a duration of 30 give
                ' 10:15 to 10:45.
                If _isDirty2 = True Then
                    Try
                        Dim SeriesForm As New ScheduleForm2()
                        Dim rsLinked As DataRow() = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 61025) & CLng(Val(IdTextBox.Text)) & StringDecoder.DecodeString("", 61692) & CLng(Val(IdTextBox.Text)), Nothing, False, False, False, False).Tables(0).Select
                        For Each LinkedRow As DataRow In rsLinked
                            SeriesForm.LoadEntry(0, CInt(LinkedRow(StringDecoder.DecodeString("", 58281))), "", "")
                            Dim DurationMinutes As Double = DateDiff(DateInterval.Minute, CDate(FormatDateTime(SeriesForm.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(SeriesForm.StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), CDate(FormatDateTime(SeriesForm.EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(SeriesForm.EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))
                            Dim BaseStart As Date = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                            BaseStart = AppSettings.AdjustForTimeZone(BaseStart, CodeBox.Text, False, False, True, False, False)
                            Dim BaseEnd As Date = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                            BaseEnd = AppSettings.AdjustForTimeZone(BaseEnd, CodeBox.Text, False, False, True, False, False)
                            Dim NewStart As Date
                            If CInt(LinkedRow(StringDecoder.DecodeString("", 62406))) = 0 Then
                                NewStart = DateAdd(DateInterval.Minute, CDbl(LinkedRow(StringDecoder.DecodeString("", 59865))), BaseEnd)
                            Else
                                NewStart = DateAdd(DateInterval.Minute, CDbl(LinkedRow(StringDecoder.DecodeString("", 59865))), BaseStart)
                            End If
                            SeriesForm.StartDatePicker.Value = CDate(FormatDateTime(NewStart, Microsoft.VisualBasic.DateFormat.ShortDate))
                            SeriesForm.StartTimePicker.Value = CDate(FormatDateTime(NewStart, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(NewStart, Microsoft.VisualBasic.DateFormat.LongTime))
                            NewStart = DateAdd(DateInterval.Minute, DurationMinutes, NewStart)
                            SeriesForm.EndDatePicker.Value = CDate(FormatDateTime(NewStart, Microsoft.VisualBasic.DateFormat.ShortDate))
                            SeriesForm.EndTimePicker.Value = CDate(FormatDateTime(NewStart, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(NewStart, Microsoft.VisualBasic.DateFormat.LongTime))
                            SeriesForm.AllowDelete = True
                            ' The linked form saves through this same method with WaitList True,
                            ' so its undo history is not pruned. A failure in any row stops the
                            ' remaining rows.
                            SeriesForm.SaveSchedule(False, False, False, False, True, False)
                        Next
                        SeriesForm.Dispose()
                        SeriesForm = Nothing
                    Catch myException As Exception
                        MsgBox(StringDecoder.DecodeString("", 62815) & Err.Description)
                    End Try
                End If

                ' The flags are reset only after the linked saves, so a failure that reaches the
                ' inner handler leaves them unchanged.
                _isDirty2 = False
                _isPendingSave = True

                If _completeText = StringDecoder.DecodeString("", 63179) Then
                    AddScheduleWithLog()
                ElseIf _completeText = StringDecoder.DecodeString("", 59283) Then
                    AddNewSchedule()
                End If

                ' Group assignment is skipped for all-day items and when _colorBackHex equals the
                ' fixed value. A second setting decides whether the user is asked first or the
                ' assignment runs directly.
                If _isAllDay = False And _colorBackHex <> StringDecoder.DecodeString("", 60944) Then
                    If UseAnyway = True Then
                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 59708)) = StringDecoder.DecodeString("", 61084) Then
                            If AppSettings.SettingValue(StringDecoder.DecodeString("", 61316)) = StringDecoder.DecodeString("", 61084) Then
                                If MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 59416), StringDecoder.DecodeString("", 60677), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then AssignToGroups(False, "")
                            Else
                                AssignToGroups(False, "")
                            End If
                        End If
                    Else
                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 61551)) = StringDecoder.DecodeString("", 61084) Then
                            ' Outside loading, groups are assigned only when the description
                            ' contains the typed ID wrapped in the fixed marker texts. ApptNoteOLD
                            ' is passed on in that case.
                            If InStr(DescriptionTextBox2.Text, StringDecoder.DecodeString("", 63446) & IdTextBox.Text & StringDecoder.DecodeString("", 59505)) > 0 Then
                                If AppSettings.SettingValue(StringDecoder.DecodeString("", 61316)) = StringDecoder.DecodeString("", 61084) Then
                                    If MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 59104), StringDecoder.DecodeString("", 59911), IdTextBox.Text, TypeComboBox.Text, ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then AssignToGroups(False, ApptNoteOLD)
                                Else
                                    AssignToGroups(False, ApptNoteOLD)
                                End If
                            End If
                        End If
                    End If
                End If

                ' Only saves that get through every check and the inner steps reach this refresh,
                ' and every early exit leaves the main view as it was.
                Reporting.MainForm.AppContext.RefreshView()
            Catch myException As Exception
                MsgBox(StringDecoder.DecodeString("", 59949) & Err.Description)
            End Try
        Catch myException As Exception
            MsgBox(StringDecoder.DecodeString("", 60413) & Err.Description)
        End Try
    End Sub
#End Region

End Class
