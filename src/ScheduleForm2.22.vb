' Saves the schedule record whose numeric id is in IdTextBox, after a chain of guard checks that
' each show a message and leave the method without writing anything. The guards run inside a Do
' loop that ends with Exit Do after one pass, so an Exit Sub inside it stops the save, while
' falling through reaches the database write after the loop. On the way it may warn about matching
' rows from a SQL read, add a note through DateFormatter and assign groups from _sourceText. The
' write passes SQL statement strings built around the id to modSQL.SQL_Write_DataSet. On success
' it disables SaveButton, may import records and silently show OptionsDialog, and closes the form.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits Form

#Region "Silent Data Save"
    ''' <summary>Saves the current record, asking for confirmation unless ForceSilent is set.</summary>
    Public Sub SaveSchedule(Optional ByVal ForceSilent As Boolean = False, Optional ByVal Modal As Boolean = False, Optional ByVal NoHistory As Boolean = False, Optional ByVal SkipConflictCheck As Boolean = False)
        ' The id must be non-empty, numeric and not equal to one decoded value, or the method
        ' returns at once with no message; the Convert.ToInt32 and CInt calls on the text further
        ' down depend on this check.
        If IdTextBox.Text = StringDecoder.DecodeString("", &HEE10) Or IdTextBox.Text = "" Or Not IsNumeric(IdTextBox.Text) Then Exit Sub
        ' The loop body runs once because Exit Do ends it, so it acts as a block: Exit Sub inside
        ' it skips the write, and reaching Exit Do leads on to the write.
        Do
            ' An enabled SaveButton stops the save after an information message.
            If SaveButton.Enabled Then
                MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", &HE09F), StringDecoder.DecodeString("", &HEC85), "", "", ""), StringDecoder.DecodeString("", &HE2E5), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            '*************************************
            '*** Validate the Data for the form
            '*************************************
            Dim strTitel As String = "", strError As String = ""
            ' ValidateSelection fills both ByRef strings. A non-empty title is a hard error that
            ' stops the save, while non-empty error text only warns and lets the user go on by
            ' answering Yes.
            ValidateSelection(strTitel, strError)
            If Len(strTitel) > 0 Then
                MessageBox.Show(StringDecoder.DecodeString("", &HF514) & strTitel, StringDecoder.DecodeString("", &HE2E5), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                If Not strError = "" Then
                    Dim dlgRes As DialogResult = MessageBox.Show(strError & Chr(10) & Chr(13) & AppSettings.FormatText(StringDecoder.DecodeString("", &HEF18), StringDecoder.DecodeString("", &HF47F), "", "", ""), StringDecoder.DecodeString("", &HE2E5), MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    If dlgRes = DialogResult.No Then Exit Sub
                End If
            End If
            ' Substring(2, 1) needs at least three characters, which the Len > 3 test ensures; a
            ' comment of exactly three characters is therefore never examined.
            If Len(AppSettings.Comment) > 3 Then
                If AppSettings.Comment.Substring(2, 1) = StringDecoder.DecodeString("", &HE00C) Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", &HF13E), StringDecoder.DecodeString("", &HE166), "", "", ""), MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If

            ' When CacheReady is set, the save is refused with a critical message.
            If AppSettings.CacheReady Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", &HF577), StringDecoder.DecodeString("", &HF267), "", "", ""), MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' _buttonsLocked also blocks the save, with an information message instead of a
            ' critical one.
            If _buttonsLocked Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", &HF641), StringDecoder.DecodeString("", &HF684), "", "", ""), MsgBoxStyle.Information)
                Exit Sub
            End If

            'ensure when user is just a create, they cannot change to someone else
            If AppSettings.Items(5) = StringDecoder.DecodeString("", &HEE9C) Then
                ' Both sides are compared as strings, so the DisplayPage value and the field of
                ' _currentRow must match as text.
                If Not CStr(AppSettings.DisplayPage) = CStr(_currentRow(StringDecoder.DecodeString("", &HE575))) Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", &HF7F1), StringDecoder.DecodeString("", &HE412), "", "", ""), MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If

            '***************************************
            '** Prompt to save changes if necessary
            If Not ForceSilent Then
                Dim intResult As DialogResult
                ' The id goes into the prompt through FormatText's third argument. Cancel and No
                ' both end the method, so only Yes continues.
                intResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", &HF7DB), StringDecoder.DecodeString("", &HF735), Me.IdTextBox.Text, "", ""), StringDecoder.DecodeString("", &HE2E5), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If intResult = DialogResult.Cancel Then
                    Exit Sub
                ElseIf intResult = DialogResult.No Then
                    Exit Sub   '*** They don't want to save
                Else
                    '*** They want to save do it.
                End If
            End If

            Dim strMsg As String = "", strTitle As String = ""
            '******************************
            '*** Is the Data Validated
            '******************************
            If Not Me.TryResolveSelectedDay(strMsg) Then
                ' The reason that TryResolveSelectedDay puts in strMsg is added to the end of the
                ' error message through a second FormatText call.
                MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", &HE0A4), StringDecoder.DecodeString("", &HE471), Me.IdTextBox.Text, "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", &HF87A), StringDecoder.DecodeString("", &HE276), strMsg, "", ""), StringDecoder.DecodeString("", &HE2E5), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim blnExit As Boolean = False
            Dim drx() As DataRow

            ' The conflict check reads rows from a query built around the id as an Int32.
            ' GetUpperBound(0) + 1 is the row count: an upper bound of 2 reports 3 rows, and an
            ' empty result gives -1, so no prompt appears.
            If Not SkipConflictCheck Then
                Dim dsX As DataSet = Nothing
                Dim strRecurex As String = StringDecoder.DecodeString("", &HE4A9) & CStr(Convert.ToInt32(Me.IdTextBox.Text)) & StringDecoder.DecodeString("", &HF7C5)
                drx = modSQL.SQL_Read_DataSet(strRecurex, dsX, False, False, False, False).Tables(0).Select
                If drx.GetUpperBound(0) >= 0 Then
                    Dim dlgRes As DialogResult = MessageBox.Show(drx.GetUpperBound(0) + 1 & StringDecoder.DecodeString("", &HF1B0), StringDecoder.DecodeString("", &HE2E5), MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    ' Yes abandons the save and clears _isDirty. It can then open a SearchForm for
                    ' the id on a file under the startup path, shown only if SearchFile returns
                    ' True. No sets _isDirty to True and goes on.
                    If dlgRes = DialogResult.Yes Then
                        blnExit = True
                        _isDirty = False
                        Dim dlgRex As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", &HEEC5), StringDecoder.DecodeString("", &HE4D9), "", "", ""), StringDecoder.DecodeString("", &HEA1C), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If dlgRex = DialogResult.Yes Then
                            Dim ff As New SearchForm
                            ff.PopulateForm(True, False)
                            If ff.SearchFile(Application.StartupPath & StringDecoder.DecodeString("", &HED05), Me.IdTextBox.Text) Then
                                ff.ShowDialog()
                            End If
                            ff.Dispose()
                        End If
                        Exit Sub
                    Else
                        blnExit = False
                        _isDirty = True
                    End If
                End If
                drx = Nothing

            End If
            If Len(strTitle) > 0 Then
                MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", &HE038), StringDecoder.DecodeString("", &HE3D1), Me.IdTextBox.Text, "", "") & StringDecoder.DecodeString("", &HEDCB) & strTitle, StringDecoder.DecodeString("", &HE2E5), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The id is added to the AppSettings list before the note and group steps, and again
            ' just before leaving the loop.
            Call AppSettings.AddToList(Convert.ToInt32(Me.IdTextBox.Text))

            ' The note branch runs when any of three settings equals the decoded value that this
            ' method uses as its "on" flag throughout.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", &HEBEA)) = StringDecoder.DecodeString("", &HEE9C) Or AppSettings.SettingValue(StringDecoder.DecodeString("", &HE686)) = StringDecoder.DecodeString("", &HEE9C) Or AppSettings.SettingValue(StringDecoder.DecodeString("", &HEE67)) = StringDecoder.DecodeString("", &HEE9C) Then
                Dim objBrief As New DateFormatter
                Dim strComment As String = ""
                ' The Modal flag only chooses which of two texts becomes the note comment.
                If Modal Then
                    strComment = AppSettings.FormatText(StringDecoder.DecodeString("", &HE21A), StringDecoder.DecodeString("", &HEB10), "", "", "")
                Else
                    strComment = AppSettings.FormatText(StringDecoder.DecodeString("", &HEB8A), StringDecoder.DecodeString("", &HE3AB), "", "", "")
                End If

                Dim blnCancelled As Boolean = False
                ' The optional PromptForm is shown only if ValidateLogFile returns True. Any
                ' result other than Yes, including the form's default result when it is never
                ' shown, cancels the note but not the save.
                If AppSettings.SettingValue(StringDecoder.DecodeString("", &HE9EB)) = StringDecoder.DecodeString("", &HEE9C) Then
                    Dim objTestMode As New PromptForm
                    objTestMode.Message = AppSettings.FormatText(StringDecoder.DecodeString("", &HF8AE), StringDecoder.DecodeString("", &HEBAD), "", "", "")
                    objTestMode.UserName = StringDecoder.DecodeString("", &HE576)
                    If objTestMode.ValidateLogFile() Then objTestMode.ShowDialog()
                    If Not objTestMode.DialogResult = DialogResult.Yes Then
                        objTestMode.Dispose()
                        blnCancelled = True
                    End If
                    objTestMode.Dispose()
                End If

                If Not blnCancelled Then
                    ' The comment is cut to 50 characters before the prefix built from row fields
                    ' and date keys is added, and the whole note is then cut to 250. A
                    ' 70-character comment keeps 50, and a prefix longer than 200 characters loses
                    ' the tail of the comment.
                    If Len(strComment) > 50 Then strComment = strComment.Substring(0, 50)
                    strComment = StringDecoder.DecodeString("", &HF8E0) & CStr(_currentRow(StringDecoder.DecodeString("", &HE3A9))) & StringDecoder.DecodeString("", &HE02A) & Me.BuildDateKey(CDate(_currentRow(StringDecoder.DecodeString("", &HE449)))) & StringDecoder.DecodeString("", &HE02A) & Me.BuildDateKey(CDate(_currentRow(StringDecoder.DecodeString("", &HF220)))) & StringDecoder.DecodeString("", &HE66F) & strComment
                    If Len(strComment) > 250 Then strComment = strComment.Substring(0, 250)

                    ' The note is made from the current row, one field of that row and the built
                    ' comment text.
                    objBrief.NewNoteText(_currentRow, CStr(_currentRow(StringDecoder.DecodeString("", &HF466))), strComment, "")
                End If

                '******************************
                '*** Clear the Change History
                '******************************
                objBrief = Nothing
            End If

            ' Errors from group assignment are shown in a message box and do not stop the save.
            Try
                If AppSettings.SettingValue(StringDecoder.DecodeString("", &HF06F)) = StringDecoder.DecodeString("", &HEE9C) Then
                    ' Groups are assigned only when the description contains the id between two
                    ' decoded markers. A further setting decides whether the user is asked first
                    ' or the assignment runs directly.
                    If InStr(DescriptionTextBox2.Text, StringDecoder.DecodeString("", &HF7D6) & IdTextBox.Text & StringDecoder.DecodeString("", &HE871)) > 0 Then
                        Dim dlgResult As DialogResult
                        If AppSettings.SettingValue(StringDecoder.DecodeString("", &HEF84)) = StringDecoder.DecodeString("", &HEE9C) Then
                            dlgResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", &HF52C), StringDecoder.DecodeString("", &HF553), "", "", ""), StringDecoder.DecodeString("", &HE2E5), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If dlgResult = Windows.Forms.DialogResult.Yes Then
                                AssignToGroups(True, _sourceText)
                            End If
                        Else
                            AssignToGroups(True, _sourceText)
                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox(StringDecoder.DecodeString("", &HE6C3) & Err.Description)
                'warn them of the error
            End Try
            ' Undo history is pruned only in non-modal saves.
            If Not Modal Then
                Me.PruneUndoHistory()
            End If
            Call AppSettings.AddToList(CInt(Me.IdTextBox.Text))
            Exit Do
        Loop
        ' The write is reached only through Exit Do, after every guard has passed. Any exception
        ' while building or writing the statements is shown as a message, and the form then stays
        ' open.
        Try
            Dim Fields As New ArrayList
            ' The first five statements are each a fixed text followed by the id.
            Fields.Add(StringDecoder.DecodeString("", &HF5F2) & Me.IdTextBox.Text)
            Fields.Add(StringDecoder.DecodeString("", &HE642) & Me.IdTextBox.Text)
            Fields.Add(StringDecoder.DecodeString("", &HE234) & Me.IdTextBox.Text)
            Fields.Add(StringDecoder.DecodeString("", &HEFAF) & Me.IdTextBox.Text)
            Fields.Add(StringDecoder.DecodeString("", &HEDC8) & Me.IdTextBox.Text)
            ' The sixth statement combines the quoted, normalized group list from _sourceText, the
            ' quoted recipient and subject joined by a separator, and the current time in a
            ' decoded format.
            Fields.Add(StringDecoder.DecodeString("", &HF391) & Me.IdTextBox.Text & StringDecoder.DecodeString("", &HEB62) & AppSettings.AddSingleQuotes(AppSettings.NormalizeSegments(AppSettings.BuildGroupList(_sourceText, "", StringDecoder.DecodeString("", &HEDB1)), True)) & StringDecoder.DecodeString("", &HED48) & AppSettings.AddSingleQuotes(AppSettings.Recipient & StringDecoder.DecodeString("", &HE11C) & AppSettings.Subject) & StringDecoder.DecodeString("", &HF36B) & Now.ToString(StringDecoder.DecodeString("", &HE48F)) & StringDecoder.DecodeString("", &HE91C))
            ' With NoHistory set, the seventh statement is left out, so only six are written.
            If Not NoHistory Then
                Fields.Add(StringDecoder.DecodeString("", &HF737) & Me.IdTextBox.Text & StringDecoder.DecodeString("", &HF4A8) & AppSettings.AddSingleQuotes(AppSettings.Recipient & StringDecoder.DecodeString("", &HE11C) & AppSettings.Subject) & StringDecoder.DecodeString("", &HF36B) & Now.ToString(StringDecoder.DecodeString("", &HE48F)) & StringDecoder.DecodeString("", &HE91C))
            End If
            ' When the write returns False, nothing more happens and the form stays open. On
            ' success, PageSize is reset to 0 and SaveButton is disabled, so a later call passes
            ' the enabled-button guard.
            If modSQL.SQL_Write_DataSet("", "", Fields, Nothing, False) Then
                AppSettings.PageSize = 0
                SaveButton.Enabled = False

                ' Records are imported only while _isLocked is False. _isPendingDelete is then set
                ' whether or not the import ran.
                If Not _isLocked Then
                    ImportRecords()
                End If
                _isPendingDelete = True

                ' OptionsDialog runs silently only when _completeText is non-empty, history is on,
                ' the INI type is neither empty nor one of two listed values, and one setting is
                ' not the "on" flag.
                If Len(_completeText) > 0 And Not NoHistory Then
                    Dim strType As String = AppSettings.IniValue(StringDecoder.DecodeString("", &HF045), StringDecoder.DecodeString("", &HE08F))
                    If Not (strType = "" Or strType = StringDecoder.DecodeString("", &HEBDD) Or strType = StringDecoder.DecodeString("", &HF351) Or AppSettings.SettingValue(StringDecoder.DecodeString("", &HF6A0)) = StringDecoder.DecodeString("", &HEE9C)) Then
                        Dim objPDF As New OptionsDialog
                        objPDF.SilentMode = True
                        objPDF.DoModalPOD = True
                        objPDF.ShowDialog()
                        objPDF.Dispose()
                    End If
                End If
                ' The form closes only after a successful write.
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", &HF59E) & Err.Description)
        End Try

    End Sub
#End Region

End Class
