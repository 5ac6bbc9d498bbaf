' Part of a schedule entry form that moves start/end date-times between ArrayLists and four
' pickers, builds a text summary of the form's fields and lets the user pick a file.
' SyncDatePickers loads the first start/end pair into the pickers. Before that it may ask a Yes/No
' question, which either sets _isLocked or empties StartArray so that nothing is loaded.
' OpenDifferingRecords handles the pairs from index 1 onward, saving each one through a new
' ScheduleForm2 that is then disposed. BuildSummary joins labelled field values into one string.
' ChooseFile stores the chosen path in _currentKey2 and enables SaveButton.
Partial Public Class ScheduleForm2
    Inherits Form

    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem


#Region " Sync Date Pickers "

    ''' <summary>
    ''' EndArray is read at the same indexes as StartArray, so it needs at least as many items.
    ''' Clearing StartArray empties the caller's own list, because an ArrayList is a reference type.
    ''' </summary>
    Private Sub SyncDatePickers(ByRef StartArray As ArrayList, ByRef EndArray As ArrayList)
        Try

            If StartArray.Count > 0 Then
                ' The prompt is only considered when this setting holds the expected value;
                ' otherwise the first pair is loaded without asking.
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 61378)) = StringDecoder.DecodeString("", 61084) Then
                    Dim sPrompt As Boolean
                    sPrompt = False
                    ' Formatting and reparsing each value drops part of it, so the date checks
                    ' compare calendar days only and the time checks compare time of day only.
                    ' Example: a start picker at 10:30:00 on any day matches an item dated 3/5 at
                    ' 10:30:00. A match in any one of the four checks is enough to prompt.
                    If CDate(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate)) = CDate(FormatDateTime(CDate(StartArray(0)), Microsoft.VisualBasic.DateFormat.ShortDate)) Then
                        sPrompt = True
                    ElseIf CDate(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate)) = _
                    CDate(FormatDateTime(CDate(EndArray(0)), Microsoft.VisualBasic.DateFormat.ShortDate)) Then
                        sPrompt = True
                    ElseIf CDate(FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)) = _
                    CDate(FormatDateTime(CDate(StartArray(0)), Microsoft.VisualBasic.DateFormat.LongTime)) Then
                        sPrompt = True
                    ElseIf CDate(FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)) = _
                    CDate(FormatDateTime(CDate(EndArray(0)), Microsoft.VisualBasic.DateFormat.LongTime)) Then
                        sPrompt = True
                    End If

                    If sPrompt = True Then
                        Dim oRes As DialogResult
                        oRes = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 61948), StringDecoder.DecodeString("", 60065), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If oRes = Windows.Forms.DialogResult.Yes Then
                            ' Answering Yes keeps the list and sets _isLocked. Answering No clears
                            ' StartArray, so the pickers keep their current values.
                            _isLocked = True
                        Else
                            StartArray.Clear()
                        End If
                    End If
                End If
            End If

            ' This is checked again because answering No above can empty the list.
            If StartArray.Count > 0 Then
                StartDatePicker.Value = CDate(FormatDateTime(CDate(StartArray(0)), Microsoft.VisualBasic.DateFormat.ShortDate))
                EndDatePicker.Value = CDate(FormatDateTime(CDate(EndArray(0)), Microsoft.VisualBasic.DateFormat.ShortDate))
                ' The time picker gets a full date-time rebuilt from the short date and long time
                ' text, so any fraction of a second is lost.
                StartTimePicker.Value = CDate(FormatDateTime(CDate(StartArray(0)), Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(CDate(StartArray(0)), Microsoft.VisualBasic.DateFormat.LongTime))
                EndTimePicker.Value = CDate(FormatDateTime(CDate(EndArray(0)), Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(CDate(EndArray(0)), Microsoft.VisualBasic.DateFormat.LongTime))
            End If
        Catch ex As Exception
            ' Any failure, such as a missing EndArray item or a value that is not a date, ends the
            ' method here. Pickers set before the failure keep their new values.
            MsgBox(StringDecoder.DecodeString("", 62218) & Err.Description)
        End Try
    End Sub
#End Region

#Region " Open Differing Records "
    ''' <summary>
    ''' Index 0 is skipped, since SyncDatePickers loads that pair into this form.
    ''' </summary>
    Private Sub OpenDifferingRecords(ByVal StartArray As ArrayList, ByVal EndArray As ArrayList)
        Dim i As Integer
        Dim oForm As ScheduleForm2

        Try
            If StartArray.Count > 0 Then
                If StartArray.Count > 1 Then
                    For i = 1 To StartArray.Count - 1
                        ' Only pairs whose start and end differ produce a saved entry.
                        If CDate(StartArray(i)) <> CDate(EndArray(i)) Then
                            AppSettings.PageSize = 0
                            oForm = New ScheduleForm2
                            oForm.LoadEntry(0, 0, "", "")
                            ' CInt throws if IdTextBox is not numeric. The handler below then
                            ' catches it, and the remaining pairs are not processed.
                            oForm.SetRowLocked(CInt(IdTextBox.Text), True)
                            oForm.StartDatePicker.Value = CDate(FormatDateTime(CDate(StartArray(i)), Microsoft.VisualBasic.DateFormat.ShortDate))
                            oForm.EndDatePicker.Value = CDate(FormatDateTime(CDate(EndArray(i)), Microsoft.VisualBasic.DateFormat.ShortDate))
                            oForm.StartTimePicker.Value = CDate(FormatDateTime(CDate(StartArray(i)), Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(CDate(StartArray(i)), Microsoft.VisualBasic.DateFormat.LongTime))
                            oForm.EndTimePicker.Value = CDate(FormatDateTime(CDate(EndArray(i)), Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(CDate(EndArray(i)), Microsoft.VisualBasic.DateFormat.LongTime))
                            oForm.AllowDelete = True
                            ' The entry is saved from the new form's pickers before that form is
                            ' disposed on the next line.
                            oForm.SaveSchedule(False, False, True, True, False, False)
                            oForm.Dispose()
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 61070) & Err.Description)
        End Try
    End Sub
#End Region

#Region " Build Summary "
    Public Function BuildSummary() As String
        Dim sText As String = ""
        Dim sBack As String
        Dim sAccent As String
        Dim oFormat As New DateFormatter

        sText = sText & StringDecoder.DecodeString("", 57594) & IdTextBox.Text
        ' The start value takes the day from the date picker and the time from the time picker,
        ' then formats the combined value.
        sText = sText & StringDecoder.DecodeString("", 61800) & oFormat.FormatDateShort(CDate(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))
        sText = sText & StringDecoder.DecodeString("", 60359) & oFormat.FormatDateShort(CDate(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))
        oFormat = Nothing
        sText = sText & StringDecoder.DecodeString("", 62453) & TypeComboBox.Text
        sText = sText & StringDecoder.DecodeString("", 57418) & DescriptionTextBox2.Text
        sText = sText & StringDecoder.DecodeString("", 62994) & CategoryComboBox2.Text
        ' InStr gives a 1-based position, and Substring uses it as a 0-based start, so the text
        ' begins just after the first separator. Example: a separator at position 7 gives
        ' Substring(7). If there is no separator, InStr returns 0 and the whole label text is
        ' kept.
        sText = sText & StringDecoder.DecodeString("", 61309) & DetailLabel.Text.Substring(InStr(DetailLabel.Text, StringDecoder.DecodeString("", 59467)))
        sText = sText & StringDecoder.DecodeString("", 57489) & NameLabel.Text.Substring(InStr(NameLabel.Text, StringDecoder.DecodeString("", 59467)))
        sText = sText & StringDecoder.DecodeString("", 61849) & FolderCombo.Text
        sText = sText & StringDecoder.DecodeString("", 59756) & _sourceText
        sText = sText & StringDecoder.DecodeString("", 59871) & _emailAddress
        sText = sText & StringDecoder.DecodeString("", 62021) & CStr(GroupCombo.SelectedIndex)
        ' Only the first character is kept, and empty SortCombo text makes Substring throw.
        sText = sText & StringDecoder.DecodeString("", 58471) & SortCombo.Text.Substring(0, 1)
        ' ToHtml returns a name for known colors (Color.Red gives "Red") and a hex form such as
        ' "#12AB34" for other colors.
        sBack = ColorTranslator.ToHtml(StatusLabel.BackColor)
        sText = sText & StringDecoder.DecodeString("", 61581) & sBack
        sAccent = ColorTranslator.ToHtml(AccentLabel.BackColor)
        sText = sText & StringDecoder.DecodeString("", 60039) & sAccent

        Return sText
    End Function
#End Region

#Region " Choose File "
    Private Sub ChooseFile()
        ' A stored path is reused as both the file name and the starting folder. Otherwise both
        ' come from the default name, with the folder also prefixed by AppSettings.SourceFolder.
        If Len(_currentKey2) > 0 Then
            FileDialog.FileName = _currentKey2
            FileDialog.InitialDirectory = _currentKey2
        Else
            FileDialog.FileName = StringDecoder.DecodeString("", 57902)
            FileDialog.InitialDirectory = AppSettings.SourceFolder & StringDecoder.DecodeString("", 57902)
        End If

        FileDialog.Title = AppSettings.FormatText(StringDecoder.DecodeString("", 60538), StringDecoder.DecodeString("", 61542), "", "", "")

        Dim res As DialogResult = FileDialog.ShowDialog

        ' Cancelling leaves _currentKey2 and SaveButton unchanged.
        If res = Windows.Forms.DialogResult.OK Then
            _currentKey2 = FileDialog.FileName
            SaveButton.Enabled = True
        End If
    End Sub
#End Region

End Class
