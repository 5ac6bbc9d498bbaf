Option Strict Off
Option Explicit On

Partial Public Class PermissionsForm
    Inherits Form

    ''' <summary>
    ''' Loads the record whose numeric key is typed in NameTextBox into the form: plain columns fill
    ''' text and check boxes, two code columns pick radio buttons by their first character, a second
    ''' query builds _moduleList, and one pipe-separated column supplies both a per-character flag
    ''' string and profile settings. Text that is not numeric jumps to the FormLoad label, so
    ''' nothing on the form changes.
    ''' </summary>
    Private Sub LoadResource()
        If IsNumeric(NameTextBox.Text) = False Then GoTo FormLoad
        Try
            Dim rows As DataRow()
            Dim row As DataRow
            ' The query is a decoded prefix with the NameTextBox text appended. The IsNumeric
            ' guard above keeps that appended text numeric. The result stays in the _dataSet
            ' field.
            _dataSet = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 59431) & NameTextBox.Text, Nothing, False, False, False, False)

            'seach
            rows = _dataSet.Tables(0).Select
            ' An upper bound of 0 or more means at least one row came back, and only the first row
            ' is used. Zero rows go to the Else branch, which clears the key box.
            If rows.GetUpperBound(0) >= 0 Then
                row = rows(0)
                EmailTextBox.Text = "" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 58617)))
                CodeTextBox.Text = "" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 61316)))
                _recordKey = "" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 62422)))
                DescriptionTextBox.Text = "" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 63501)))
                ' Check boxes get the raw column value, and Option Strict Off converts it to
                ' Boolean at run time. A DBNull or a value that cannot be converted raises an
                ' error that the outer Catch reports.
                AdminCheckBox.Checked = row.Item(StringDecoder.DecodeString("", 58513))
                AllowViewCheck.Checked = row.Item(StringDecoder.DecodeString("", 57590))
                BackupCheck.Checked = row.Item(StringDecoder.DecodeString("", 57770))
                CanEditCheck.Checked = row.Item(StringDecoder.DecodeString("", 61432))
                ReportsEditCheckBox.Checked = row.Item(StringDecoder.DecodeString("", 61883))
                SettingsEditCheckBox.Checked = row.Item(StringDecoder.DecodeString("", 63509))
                CommentTextBox.Text = "" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 63266)))
                _accessCode = "" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 62403)))
                ' Only the first character decides the radio button. A code of zero or one
                ' character leaves all three radio buttons as they were.
                If Len(_accessCode) > 1 Then
                    If (_accessCode.Substring(0, 1) = StringDecoder.DecodeString("", 61530)) Then
                        CanSeeResourcesOnly.Checked = True
                    ElseIf (_accessCode.Substring(0, 1) = StringDecoder.DecodeString("", 59082)) Then
                        CanEditRadio.Checked = True
                    Else
                        CanNotSeeRadio.Checked = True
                    End If
                End If
                ' Same first-character rule as _accessCode, but with only two outcomes, and again
                ' only for values of two or more characters.
                _originalFullName = "" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 57558)))
                If Len(_originalFullName) > 1 Then
                    If (_originalFullName.Substring(0, 1) = StringDecoder.DecodeString("", 59082)) Then
                        PageReadRadio.Checked = True
                    Else
                        FourthRadioButton.Checked = True
                    End If
                End If
                ' Reset before rebuilding. Each entry is wrapped in the same decoded delimiter on
                ' both sides, so entries A and B give delimiter, A, delimiter, delimiter, B,
                ' delimiter.
                _moduleList = ""
                ' The key for this second query is the NameTextBox text followed by a closing
                ' brace.
                For Each subRow As DataRow In JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 62553) & NameTextBox.Text & "}", Nothing, False, False, False, False).Tables(0).Select
                    _moduleList = _moduleList & StringDecoder.DecodeString("", 60849) & CStr(subRow.Item(StringDecoder.DecodeString("", 57465))) & StringDecoder.DecodeString("", 60849)
                Next
                ' Index 0 is the flag string, indexes 1 to 6 are profile settings and index 7 is a
                ' group name. CStr on a DBNull column throws, and the outer Catch handles it.
                Dim parts() As String = CStr(row.Item(StringDecoder.DecodeString("", 60463))).Split("|"c)
                _originalPassword = "" & parts(0)
                If parts.GetUpperBound(0) >= 7 Then
                    If IsNumeric(parts(7)) Then
                        ' Compares each _groupNames entry with parts(7), and the last exact match
                        ' wins. A result of zero shows a warning instead of changing the
                        ' GroupComboBox selection.
                        Dim found As Integer = 0
                        For index As Integer = 0 To _groupNames.Count - 1
                            If CStr(_groupNames(index)) = parts(7) Then found = index
                        Next
                        If found = 0 Then MsgBox(StringDecoder.DecodeString("", 61370), MsgBoxStyle.Exclamation, Nothing) Else GroupComboBox.SelectedIndex = found
                    End If
                End If
                ' An empty code ticks the matching option box, and any other value unticks it.
                If Len(_accessCode) = 0 Then FifthOptionCheckBox.Checked = True Else FifthOptionCheckBox.Checked = False
                If Len(_originalFullName) = 0 Then EleventhOptionCheckBox.Checked = True Else EleventhOptionCheckBox.Checked = False
                ' A flag string shorter than 15 characters sets ReadAllCheckBox and leaves the
                ' per-character boxes untouched. Lengths 15 to 24 get a decoded suffix, because
                ' position 24 is read below and needs at least 25 characters.
                If Len(_originalPassword) < 15 Then
                    ReadAllCheckBox.Checked = True
                Else
                    If (Len(_originalPassword) < 25) Then _originalPassword = _originalPassword & StringDecoder.DecodeString("", 60291)
                    ReadAllCheckBox.Checked = False

                    ' Each box reflects one character position through IsNoneValue. Positions 3,
                    ' 14, 15, 17 and 21 to 23 are not read here.
                    ReadReportsCheckBox.Checked = IsNoneValue(_originalPassword.Substring(0, 1))
                    OwnOnlyCheck.Checked = IsNoneValue(_originalPassword.Substring(1, 1))
                    ReadInvoicesCheckBox.Checked = IsNoneValue(_originalPassword.Substring(2, 1))

                    AutoIndentCheck.Checked = IsNoneValue(_originalPassword.Substring(4, 1))
                    RecentFilesCheck.Checked = IsNoneValue(_originalPassword.Substring(5, 1))
                    ConfirmExitCheck.Checked = IsNoneValue(_originalPassword.Substring(6, 1))
                    LargeIconsCheck.Checked = IsNoneValue(_originalPassword.Substring(7, 1))
                    DeleteInvoicesCheckBox.Checked = IsNoneValue(_originalPassword.Substring(8, 1))
                    ModifyOrdersCheckBox.Checked = IsNoneValue(_originalPassword.Substring(9, 1))
                    ModifyAllCheckBox.Checked = IsNoneValue(_originalPassword.Substring(10, 1))
                    DeleteOrdersCheckBox.Checked = IsNoneValue(_originalPassword.Substring(11, 1))
                    FourthOptionCheckBox.Checked = IsNoneValue(_originalPassword.Substring(12, 1))
                    EighthOptionCheckBox.Checked = IsNoneValue(_originalPassword.Substring(13, 1))

                    ShareCheckBox.Checked = IsNoneValue(_originalPassword.Substring(16, 1))

                    ImportCheckBox.Checked = IsNoneValue(_originalPassword.Substring(18, 1))
                    PrintCheckBox.Checked = IsNoneValue(_originalPassword.Substring(19, 1))
                    ArchiveCheckBox.Checked = IsNoneValue(_originalPassword.Substring(20, 1))
                    Field7v.Checked = IsNoneValue(_originalPassword.Substring(24, 1))
                End If
                ' parts still holds the split values after the row reference is dropped.
                row = Nothing
                Try

                    ' The inner Try means an error in the profile section shows its own message
                    ' and still lets the ActionButton line below run. parts(1) is one-based, so
                    ' "3" selects index 2.
                    ProfileComboBox.SelectedIndex = 0
                    If parts.GetUpperBound(0) >= 4 Then
                        If IsNumeric(parts(1)) Then ProfileComboBox.SelectedIndex = CInt(parts(1)) - 1
                        ' parts(2) and parts(5) are tested against the same decoded value.
                        If (parts(2) = StringDecoder.DecodeString("", 61084)) Then ResizeCheckBox.Checked = True Else ResizeCheckBox.Checked = False
                        ' NumericUpDown.Value throws ArgumentOutOfRangeException for values
                        ' outside its Minimum and Maximum, and the inner Catch handles it.
                        If IsNumeric(parts(3)) Then Me.MinValueNumeric.Value = CDec(parts(3))
                        If IsNumeric(parts(4)) Then Me.FirstNumericUpDown.Value = CDec(parts(4))
                        If (parts(5) = StringDecoder.DecodeString("", 61084)) Then ActiveCheckBox.Checked = True Else ActiveCheckBox.Checked = False
                        NotesTextBox2.Text = AppSettings.CleanValue(parts(6))
                    End If


                Catch ex As Exception
                    MsgBox(StringDecoder.DecodeString("", 58164) & Err.Description)
                End Try


            Else
                MsgBox(StringDecoder.DecodeString("", 58097), MsgBoxStyle.Information, Nothing)
                NameTextBox.Text = ""
            End If
            ' Filling the controls above fires ResFlags, which enables ActionButton. Disabling it
            ' afterwards makes a freshly loaded record look unchanged.
            ActionButton.Enabled = False
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 61123) & Err.Description)
        End Try
        ActionButton.Enabled = False
FormLoad:
    End Sub

    ''' <summary>
    ''' Marks the form dirty, empties the fields through ClearResourceFields, disables the action,
    ''' cancel and delete buttons, and puts the cursor in CodeTextBox.
    ''' </summary>
    Public Sub NewResource(Optional ByVal silent As Boolean = False)
        _isDirty = True
        Me.ClearResourceFields()
        ActionButton.Enabled = False
        CancelButton.Enabled = False
        DeleteButton.Enabled = False
        CodeTextBox.Focus()
    End Sub

    ''' <summary>
    ''' Swallows every keystroke whose character is not in the decoded allowed set by setting
    ''' Handled, so the character never reaches CodeTextBox.
    ''' </summary>
    Private Sub KeyPressAllowSome(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CodeTextBox.KeyPress
        Dim allowed As String
        Dim isAllowed As Boolean
        allowed = StringDecoder.DecodeString("", 60168)
        isAllowed = (InStr(1, allowed, e.KeyChar) > 0)
        If Not isAllowed Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Any edit to these controls enables ActionButton and reapplies the dependency rules in
    ''' mResShowResource.
    ''' </summary>
    Private Sub ResFlags(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllowViewCheck.CheckedChanged, ReportsEditCheckBox.CheckedChanged, SettingsEditCheckBox.CheckedChanged, DescriptionTextBox.TextChanged, CodeTextBox.TextChanged, NotesTextBox.TextChanged, EmailTextBox.TextChanged, BackupCheck.CheckedChanged, CanEditCheck.CheckedChanged
        ActionButton.Enabled = True
        mResShowResource()
    End Sub

    Private Sub ResFlagsOnOff(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdminCheckBox.CheckedChanged
        ActionButton.Enabled = True
        mResShowResource()
    End Sub


    ''' <summary>
    ''' Unticking AdminCheckBox disables AllowViewCheck and disables and unticks the four boxes
    ''' under it. With AdminCheckBox ticked, ticking AllowViewCheck does the same to those four.
    ''' Each untick fires ResFlags, which calls this method again. The nesting stops because setting
    ''' Checked to False on a box that is already clear raises no CheckedChanged.
    ''' </summary>
    Private Sub mResShowResource()
        Dim disabled As Boolean
        disabled = Not AdminCheckBox.Checked

        If disabled Then
            AllowViewCheck.Enabled = False
            ReportsEditCheckBox.Enabled = False
            SettingsEditCheckBox.Enabled = False
            CanEditCheck.Enabled = False
            BackupCheck.Enabled = False

            BackupCheck.Checked = False
            CanEditCheck.Checked = False
            SettingsEditCheckBox.Checked = False
            ReportsEditCheckBox.Checked = False
        Else
            AllowViewCheck.Enabled = True
            BackupCheck.Enabled = (AllowViewCheck.Checked = False)
            CanEditCheck.Enabled = (AllowViewCheck.Checked = False)
            SettingsEditCheckBox.Enabled = (AllowViewCheck.Checked = False)
            ReportsEditCheckBox.Enabled = (AllowViewCheck.Checked = False)

            If AllowViewCheck.Checked Then
                BackupCheck.Checked = False
                CanEditCheck.Checked = False
                SettingsEditCheckBox.Checked = False
                ReportsEditCheckBox.Checked = False
            End If
        End If

        'following section is to disabled sub-resource avaibility if resource is in subresource mode
        If GroupComboBox.SelectedIndex > 0 Then
            BehaviorGroup.Enabled = False
            AdminGroupBox.Enabled = False
            ColorGroup.Enabled = False
            BorderGroupBox.Enabled = False
            AdvancedGroupBox.Enabled = False
            AdminCheckBox.Enabled = False
            AllowViewCheck.Enabled = False

            BackupCheck.Enabled = False
            CanEditCheck.Enabled = False
            SettingsEditCheckBox.Enabled = False
            ReportsEditCheckBox.Enabled = False

        Else
            BehaviorGroup.Enabled = True
            AdminGroupBox.Enabled = True
            ColorGroup.Enabled = True
            BorderGroupBox.Enabled = True
            AdvancedGroupBox.Enabled = True
            AdminCheckBox.Enabled = True
            AllowViewCheck.Enabled = Not disabled

            BackupCheck.Enabled = Not disabled And (AllowViewCheck.Checked = False)
            CanEditCheck.Enabled = Not disabled And (AllowViewCheck.Checked = False)
            SettingsEditCheckBox.Enabled = Not disabled And (AllowViewCheck.Checked = False)
            ReportsEditCheckBox.Enabled = Not disabled And (AllowViewCheck.Checked = False)
        End If
    End Sub

    ''' <summary>
    ''' Cancel runs the delete path with its confirmation prompt.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DeleteResource(False)
    End Sub


    ''' <summary>
    ''' When the application is neither offline nor allowed to edit, only a message is shown.
    ''' </summary>
    Public Sub DeleteResource(Optional ByVal silent As Boolean = False)
        If Not AppSettings.IsOffline And Not AppSettings.AllowEdit Then
            Dim MsgResult As MsgBoxResult
            MsgResult = MsgBox(StringDecoder.DecodeString("", 60948), MsgBoxStyle.Critical, Nothing)
            Exit Sub
        End If
        Dim resourceId As Long
        ' Text that is not an integer exits without a message. Re-formatting with the invariant
        ' culture puts only a sign and digits into the query text, so " 42 " becomes "42".
        If Not Long.TryParse(NameTextBox.Text, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, resourceId) Then Exit Sub
        Dim resourceKey As String = resourceId.ToString(System.Globalization.CultureInfo.InvariantCulture)
        ' With silent False, both Cancel and No exit, and only Yes goes on to the delete.
        If Not silent Then
            Dim answer As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 61849), StringDecoder.DecodeString("", 59967), EmailTextBox.Text, "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If answer = DialogResult.Cancel Then Exit Sub
            If answer = DialogResult.No Then
                Exit Sub
            End If
        End If
        ' All three statements go to SQL_Write_DataSet in one call. The third embeds the quoted
        ' CodeTextBox text, the subject and host name, and the current time in a decoded format.
        Dim queries As New ArrayList
        queries.Add(StringDecoder.DecodeString("", 63373) & resourceKey)
        queries.Add(StringDecoder.DecodeString("", 58167) & resourceKey)
        queries.Add(StringDecoder.DecodeString("", 59459) & resourceKey & StringDecoder.DecodeString("", 59102) & AppSettings.AddSingleQuotes(CodeTextBox.Text) & StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(AppSettings.Subject & StringDecoder.DecodeString("", 57628) & AppSettings.HostName) & StringDecoder.DecodeString("", 62315) & Now.ToString(StringDecoder.DecodeString("", 58511)) & StringDecoder.DecodeString("", 59676))
        ' On success the form closes with ActionButton disabled. On failure a message shows and
        ' the form stays open.
        If JallaTo.modSQL.SQL_Write_DataSet("", "", queries, Nothing, False) = True Then
            ActionButton.Enabled = False
            Me.Close()
        Else
            MsgBox(StringDecoder.DecodeString("", 61413), MsgBoxStyle.OkOnly, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' ActionButton saves through SaveSchedule.
    ''' </summary>
    Private Sub ActionButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActionButton.Click
        Me.SaveSchedule()
    End Sub
End Class
