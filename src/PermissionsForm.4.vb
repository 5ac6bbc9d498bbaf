' Saves the record being edited on this form in one pass: it checks the text fields, folds many
' option check boxes and controls into a delimited flag string, and cleans up two marker-prefixed
' strings. It then hands an ordered list of command strings to SQL_Write_DataSet, from the
' imported modSQL module. _isDirty picks the path: either a new ID is fetched with SQL_Get_NextID
' and written into NameTextBox, or the ID already there is reused, and every statement after that
' is keyed by NameTextBox.Text. State is shared through the form fields _originalPassword,
' _accessCode, _originalFullName, _moduleList and _isDirty, and through AppSettings.SelectedIds,
' which the first check reads and the last line resets.
Imports JallaTo.modSQL

Partial Public Class PermissionsForm
    Inherits Form


    Private Sub SaveSchedule()

        ' Set of allowed characters, decoded once and used for both the Notes and Email character
        ' checks.
        Dim l_ValidChars As String

        Dim l_StringCommand As String
        ' Holds the result of SQL_Write_DataSet; because it is an Integer, a Boolean True stored
        ' here becomes -1, and that is the value the success test later compares against.
        Dim l_ReturnValue As Integer
        Dim l_NextID As Integer

        ' Ordered list of command strings; the order they are added is the order SQL_Write_DataSet
        ' receives them.
        Dim l_ArrayList As New System.Collections.ArrayList

        Dim l_String As String
        ' Reused twice: first for the hashed or fallback resource value in the main statement,
        ' then as the loop variable for each _moduleList entry.
        Dim l_ResourceID As String

        Dim i As Integer
        Dim l_Item As String


        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' We want to do an INSERT or UPDATE into the database
        '''''''''''''''''''''''''''''''''''''''''''''''''''''

        '-----------------
        ' Set some values
        '-----------------
        l_NextID = 0
        l_ReturnValue = False


        '''''''''''''''''''''''''''''''''
        ' Validate - Must hav description
        '''''''''''''''''''''''''''''''''
        If (CodeTextBox.Text = AppSettings.SelectedIds) And (AppSettings.IsPrinting = False) And (AppSettings.IsImporting = False) Then
            ' When the code field still equals AppSettings.SelectedIds, outside printing and
            ' importing, the method stops here before building or writing anything.
            Dim result As MsgBoxResult = MsgBox(StringDecoder.DecodeString("ASS_MTAawrDDMD4rQjE+LlAPJh4gBw4iED5YHx01DGoGGnYLEXENC2gdDE0ANjseBD8ZfR8lIC4PKC8eMkMfKTA", 60948), MsgBoxStyle.Critical)
            Exit Sub
        End If

        '''''''''''''''''''''''''''''''''
        ' Validate - Check Hours field
        '''''''''''''''''''''''''''''''''
        l_ValidChars = StringDecoder.DecodeString("Ag==", 58948)

        ' Each character must occur in l_ValidChars; InStr returns a 1-based position and 0 when
        ' not found. For "ab" where "b" is missing, the loop fails at i = 1, shows the message and
        ' returns. Empty text runs the loop zero times and passes.
        For i = 0 To Len(NotesTextBox.Text) - 1
            If InStr(l_ValidChars, NotesTextBox.Text.Substring(i, 1)) <= 0 Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("JTQ6FwwODSk/JxkzJFMSISciEzQgLA==", 63645), StringDecoder.DecodeString("FA4IAxEMFxYCGAMF", 62323)))
                Exit Sub
            End If
        Next

        '''''''''''''''''''''''''''''''''''
        ' Validate - Check Minutes field
        '''''''''''''''''''''''''''''''''''
        For i = 0 To Len(EmailTextBox.Text) - 1
            ' Same character check, with the same allowed set and message, applied to
            ' EmailTextBox.
            If InStr(l_ValidChars, EmailTextBox.Text.Substring(i, 1)) <= 0 Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("JTQ6FwwODSk/JxkzJFMSISciEzQgLA==", 63645), StringDecoder.DecodeString("FA4IAxEMFxYCGAMF", 62323)))
                Exit Sub
            End If
        Next

        '''''''''''''''''''''''''''''''''
        ' Validate - Check Subject field
        '''''''''''''''''''''''''''''''''
        If (InStr(CodeTextBox.Text, StringDecoder.DecodeString("LxIeCA==", 63518)) > 0) Or (InStr(CodeTextBox.Text, StringDecoder.DecodeString("AREqBRsdGDY=", 59505)) > 0) _
        Or (InStr(EmailTextBox.Text, StringDecoder.DecodeString("LxIeCA==", 63518)) > 0) Or (InStr(EmailTextBox.Text, StringDecoder.DecodeString("AREqBRsdGDY=", 59505)) > 0) Then
            ' All four InStr tests run because Or does not short-circuit; if either decoded
            ' substring appears in CodeTextBox or EmailTextBox, an information message is shown
            ' and nothing is saved.
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("FwMIFw07KCAyGSFAFTEoHS0HJRchMA==", 61081), StringDecoder.DecodeString("NTs3KhQbERIiNjgjKxcR", 57438)), MsgBoxStyle.Information)
            Exit Sub
        End If

        '''''''''''''''''''''
        ' Convert text to id
        '''''''''''''''''''''
        l_ResourceID = ""
        ' Non-empty notes are turned into the resource value through ScheduleSession.Hash; empty
        ' notes fall back to _recordKey.
        If (Len(NotesTextBox.Text) > 0) Then
            Dim l_Resource As New ScheduleSession
            l_ResourceID = l_Resource.Hash(NotesTextBox.Text)
            l_Resource = Nothing
        Else
            l_ResourceID = _recordKey
        End If

        '''''''''''''''''''''''
        ' Build Recurrence Info
        '''''''''''''''''''''''
        If (ReadAllCheckBox.Checked = True) Then
            ' With ReadAllCheckBox checked, the flag list is left empty and only the delimited
            ' fields appended below are stored.
            _originalPassword = ""
        Else
            ' The flags are positional: 25 segments in a fixed order. Positions 4, 15, 16, 18, 22,
            ' 23 and 24 are filled by the same decoded constant, and the rest come from
            ' CheckToFlag. Inserting or reordering a line shifts every later flag.
            _originalPassword = CheckToFlag(ReadReportsCheckBox)
            _originalPassword = _originalPassword & CheckToFlag(OwnOnlyCheck)
            _originalPassword = _originalPassword & CheckToFlag(ReadInvoicesCheckBox)
            _originalPassword = _originalPassword & StringDecoder.DecodeString("LDYMGzU=", 57786)
            _originalPassword = _originalPassword & CheckToFlag(AutoIndentCheck)
            _originalPassword = _originalPassword & CheckToFlag(RecentFilesCheck)
            _originalPassword = _originalPassword & CheckToFlag(ConfirmExitCheck)
            _originalPassword = _originalPassword & CheckToFlag(LargeIconsCheck)
            _originalPassword = _originalPassword & CheckToFlag(DeleteInvoicesCheckBox)
            _originalPassword = _originalPassword & CheckToFlag(ModifyOrdersCheckBox)
            _originalPassword = _originalPassword & CheckToFlag(ModifyAllCheckBox)
            _originalPassword = _originalPassword & CheckToFlag(DeleteOrdersCheckBox)
            _originalPassword = _originalPassword & CheckToFlag(FourthOptionCheckBox)
            _originalPassword = _originalPassword & CheckToFlag(EighthOptionCheckBox)
            _originalPassword = _originalPassword & StringDecoder.DecodeString("LDYMGzU=", 57786) '' Future Use 
            _originalPassword = _originalPassword & StringDecoder.DecodeString("LDYMGzU=", 57786) '' Future Use
            _originalPassword = _originalPassword & CheckToFlag(ShareCheckBox)
            _originalPassword = _originalPassword & StringDecoder.DecodeString("LDYMGzU=", 57786) '' Future Use
            _originalPassword = _originalPassword & CheckToFlag(ImportCheckBox)
            _originalPassword = _originalPassword & CheckToFlag(PrintCheckBox)
            _originalPassword = _originalPassword & CheckToFlag(ArchiveCheckBox)
            _originalPassword = _originalPassword & StringDecoder.DecodeString("LDYMGzU=", 57786) '' Future Use
            _originalPassword = _originalPassword & StringDecoder.DecodeString("LDYMGzU=", 57786) '' Future Use
            _originalPassword = _originalPassword & StringDecoder.DecodeString("LDYMGzU=", 57786) '' Future Use
            _originalPassword = _originalPassword & CheckToFlag(Field7v)
        End If
        ' Runs on both branches. ProfileComboBox.SelectedIndex + 1 maps the first item to 1 and no
        ' selection (-1) to 0.
        _originalPassword = _originalPassword & StringDecoder.DecodeString("BHWFF8USQXPYG80EJFh7PopKNmToLHdSCN==", 57386) & (ProfileComboBox.SelectedIndex + 1) & StringDecoder.DecodeString("BHWFF8USQXPYG80EJFh7PopKNmToLHdSCN==", 57386) & AppSettings.BoolToShort(ResizeCheckBox.Checked) & StringDecoder.DecodeString("BHWFF8USQXPYG80EJFh7PopKNmToLHdSCN==", 57386) & MinValueNumeric.Value
        _originalPassword = _originalPassword & StringDecoder.DecodeString("BHWFF8USQXPYG80EJFh7PopKNmToLHdSCN==", 57386) & FirstNumericUpDown.Value & StringDecoder.DecodeString("BHWFF8USQXPYG80EJFh7PopKNmToLHdSCN==", 57386) & AppSettings.BoolToShort(ActiveCheckBox.Checked)
        _originalPassword = _originalPassword & StringDecoder.DecodeString("BHWFF8USQXPYG80EJFh7PopKNmToLHdSCN==", 57386) & AppSettings.AddSingleQuotes(NotesTextBox2.Text)
        ' Index 0 or no selection appends only the separator, so the number of fields stays the
        ' same. For example, index 2 appends separator & _groupNames(2).
        If (GroupComboBox.SelectedIndex > 0) Then
            _originalPassword = _originalPassword & StringDecoder.DecodeString("BHWFF8USQXPYG80EJFh7PopKNmToLHdSCN==", 57386) & _groupNames(GroupComboBox.SelectedIndex)
        Else
            _originalPassword = _originalPassword & StringDecoder.DecodeString("BHWFF8USQXPYG80EJFh7PopKNmToLHdSCN==", 57386)
        End If
        _originalPassword = _originalPassword & StringDecoder.DecodeString("BHWFF8USQXPYG80EJFh7PopKNmToLHdSCN==", 57386) & AppSettings.AddSingleQuotes(NewResourcesTextBox.Text)
        ' This last segment is decoded with a different key from the separators above, so its
        ' value need not match theirs.
        _originalPassword = _originalPassword & StringDecoder.DecodeString("BHWFF8USQXPYG80EJFh7PopKNmToLHdSCN==", 59250) ' Future Use for an EXDATE

        '''''''''''''''''''
        ' Build Reminder
        '''''''''''''''''''
        If (FifthOptionCheckBox.Checked = True) Then
            ' No Reminder
            _accessCode = ""
        Else
            ' Only values longer than one character are stripped and re-prefixed; shorter values
            ' go straight to the collapse loop below.
            If (Len(_accessCode) > 1) Then
                ' Strip any occurence of [+][-]
                _accessCode = _accessCode.Replace(StringDecoder.DecodeString("AQo=", 59082), "")
                ' Each marker is decoded with two different keys, and the results of both
                ' decodings are removed from the string.
                _accessCode = _accessCode.Replace(StringDecoder.DecodeString("AQo=", 63566), "")
                _accessCode = _accessCode.Replace(StringDecoder.DecodeString("CwoV", 58281), "")
                _accessCode = _accessCode.Replace(StringDecoder.DecodeString("CwoV", 61530), "")

                ' Put symbol back in
                If (CanEditRadio.Checked = True) Then
                    ' CanEditRadio takes priority over CanSeeResourcesOnly. If neither is checked,
                    ' the value stays without a prefix.
                    _accessCode = StringDecoder.DecodeString("AQo=", 59082) & _accessCode
                Else
                    If (CanSeeResourcesOnly.Checked = True) Then
                        _accessCode = StringDecoder.DecodeString("CwoV", 61530) & _accessCode
                    End If
                End If
            End If

            ' String has possibly extra +--+- on it, remove any occurence 
            Do While (_accessCode.Contains(StringDecoder.DecodeString("CwoVDA80EiE1", 58359)) = True)
                ' A single Replace can leave new matches where the pieces join, so the loop
                ' repeats until no match remains.
                _accessCode = _accessCode.Replace(StringDecoder.DecodeString("CwoVDA80EiE1", 58359), StringDecoder.DecodeString("CwoVFg==", 60849))
            Loop
            ' A value reduced to exactly the collapse result holds nothing else, so it is cleared
            ' to empty.
            If (_accessCode = StringDecoder.DecodeString("CwoVFg==", 60849)) Then _accessCode = ""
        End If

        '''''''''''''''''''
        ' Build Alarm Cue
        '''''''''''''''''''
        If (EleventhOptionCheckBox.Checked = True) Then
            ' No Reminder
            _originalFullName = ""
        Else
            ' Substring(0, 1) below is safe because this branch needs at least two characters.
            If (Len(_originalFullName) > 1) Then
                ' The prefix is added only if it is not already the first character, so repeated
                ' saves do not stack it.
                If (PageReadRadio.Checked = True) Then
                    If (Not _originalFullName.Substring(0, 1) = StringDecoder.DecodeString("AQo=", 59082)) Then
                        _originalFullName = StringDecoder.DecodeString("AQo=", 59082) & _originalFullName
                    End If
                Else
                    ' The second marker is added only when PageReadRadio is off and
                    ' CanSeeResourcesOnly is on.
                    If (CanSeeResourcesOnly.Checked = True) Then
                        If (Not _originalFullName.Substring(0, 1) = StringDecoder.DecodeString("CwoV", 61530)) Then
                            _originalFullName = StringDecoder.DecodeString("CwoV", 61530) & _originalFullName
                        End If
                    Else
                        ' When neither radio is checked, only a leading first-kind marker is
                        ' removed; other content is left as it is.
                        If (_originalFullName.Substring(0, 1) = StringDecoder.DecodeString("AQo=", 59082)) Then
                            _originalFullName = _originalFullName.Substring(1)
                        End If
                    End If
                End If

            End If
        End If


        '''''''''''''''''''''''''''''''''''''''''''''''
        ' Replace Postfix char hides with the actual +-
        '''''''''''''''''''''''''''''''''''''''''''''''
        ' Reminder
        Do While (_accessCode.Contains(StringDecoder.DecodeString("CwoHLA==", 61857)) = True)
            ' This runs after the stripping step above, so markers restored here from placeholders
            ' are not removed again.
            _accessCode = _accessCode.Replace(StringDecoder.DecodeString("CwoHLA==", 61857), StringDecoder.DecodeString("CwoV", 61530))
        Loop
        ' Reminder
        Do While (_accessCode.Contains(StringDecoder.DecodeString("CWE0", 61260)) = True)
            ' Second placeholder kind, turned into the other marker with the same
            ' repeat-until-gone loop.
            _accessCode = _accessCode.Replace(StringDecoder.DecodeString("CWE0", 61260), StringDecoder.DecodeString("AQo=", 59082))
        Loop

        ' Alarm Cue
        Do While (_originalFullName.Contains(StringDecoder.DecodeString("CwoHLA==", 61857)) = True)
            ' The same placeholder replacement, applied to _originalFullName.
            _originalFullName = _originalFullName.Replace(StringDecoder.DecodeString("CwoHLA==", 61857), StringDecoder.DecodeString("CwoV", 61530))
        Loop
        ' Alarm Cue
        Do While (_originalFullName.Contains(StringDecoder.DecodeString("CWE0", 61260)) = True)
            ' The second placeholder kind for _originalFullName.
            _originalFullName = _originalFullName.Replace(StringDecoder.DecodeString("CWE0", 61260), StringDecoder.DecodeString("AQo=", 59082))
        Loop
        ' Alarm Cue
        Do While (_originalFullName.Contains(StringDecoder.DecodeString("CwoVDA80EiE1", 58359)) = True)
            ' For this string the collapse runs after the placeholder replacement, whereas for
            ' _accessCode it ran before it.
            _originalFullName = _originalFullName.Replace(StringDecoder.DecodeString("CwoVDA80EiE1", 58359), StringDecoder.DecodeString("CwoVFg==", 60849))
        Loop
        ' Cleared when nothing remains but the collapsed marker sequence.
        If (_originalFullName = StringDecoder.DecodeString("CwoVFg==", 60849)) Then _originalFullName = ""

        ''''''''''''''''''''''''''''''
        ' Init The String And Params
        ''''''''''''''''''''''''''''''
        l_ArrayList = New System.Collections.ArrayList
        ' Both are reset here so the chosen branch starts from an empty command and an empty list.
        l_StringCommand = ""

        ' True selects the path that takes a fresh ID. The else path updates using the ID already
        ' in NameTextBox.
        If _isDirty = True Then
            ''''''''''''''''''''''''''''''''''''
            ' Get The Next 'Appointments' Index
            ''''''''''''''''''''''''''''''''''''
            l_NextID = SQL_Get_NextID(1, , 0)
            ' A non-positive ID counts as failure: the form is closed and nothing is written.
            If l_NextID <= 0 Then
                MsgBox(StringDecoder.DecodeString("EBAQGxhGNTY=", 58504), MsgBoxStyle.Critical)
                Me.Close()
                Exit Sub
            Else
                ' Storing the ID in NameTextBox lets every later statement, and the tab check at
                ' the end, read the same key.
                NameTextBox.Text = l_NextID
            End If

            ' The main statement is built from decoded fragments concatenated in a fixed column
            ' order that must match the values appended after them.
            l_StringCommand = StringDecoder.DecodeString("BTxBCgMcFTIsBCIzAlEGMDsuIV8iMB0=", 60150)

            '''''''''''''''''''''''
            ' Calender-Extra-Field
            '''''''''''''''''''''''
            l_StringCommand += StringDecoder.DecodeString("FwYQEx8GEkMHPjs5Thk9AA==", 62237)

            ' Value order: NameTextBox, comment, resource value, email, code, description, six
            ' BoolToShort flags, _accessCode, _originalFullName, _moduleList, then
            ' _originalPassword. The free-text boxes go through AppSettings.AddSingleQuotes.
            l_StringCommand += StringDecoder.DecodeString("ADw8GVEU", 57694) & NameTextBox.Text & StringDecoder.DecodeString("NWg=", 61092) & AppSettings.AddSingleQuotes(CommentTextBox.Text) & StringDecoder.DecodeString("GHkeFw==", 62315) & l_ResourceID & StringDecoder.DecodeString("GHkeFw==", 62315) & AppSettings.AddSingleQuotes(EmailTextBox.Text) & StringDecoder.DecodeString("GHkeFw==", 62315) & AppSettings.AddSingleQuotes(CodeTextBox.Text) & StringDecoder.DecodeString("GHkeFw==", 62315) & AppSettings.AddSingleQuotes(DescriptionTextBox.Text) & StringDecoder.DecodeString("FTY2DE8cFw==", 61462) & AppSettings.BoolToShort(AdminCheckBox.Checked) & StringDecoder.DecodeString("ZBY=", 60849) & AppSettings.BoolToShort(BackupCheck.Checked) & StringDecoder.DecodeString("ZBY=", 60849) & AppSettings.BoolToShort(CanEditCheck.Checked) & StringDecoder.DecodeString("ZBY=", 60849) & AppSettings.BoolToShort(ReportsEditCheckBox.Checked) & StringDecoder.DecodeString("ZBY=", 60849) & AppSettings.BoolToShort(SettingsEditCheckBox.Checked) & StringDecoder.DecodeString("ZBY=", 60849) & AppSettings.BoolToShort(AllowViewCheck.Checked) & StringDecoder.DecodeString("NWg=", 61092) & _accessCode & StringDecoder.DecodeString("GHkeFw==", 62315) & _originalFullName & StringDecoder.DecodeString("GHkeFw==", 62315) & _moduleList & StringDecoder.DecodeString("GHkeFw==", 62315) & _originalPassword & _
                StringDecoder.DecodeString("IDMfCiMuQQ==", 62043)
            l_StringCommand += StringDecoder.DecodeString("EBAhHQ00CSk8AjMELFwTIyI7DDItECsbHw==", 59505)
            ' This companion statement, built from the ID, the code, AppSettings.Recipient and
            ' Subject, and the current time in a decoded format, is added before the main
            ' statement.
            l_ArrayList.Add(StringDecoder.DecodeString("EBAhHQ00CSk8AjMELFAaNis0IB8VOzw1DywZVhc1OEor", 63502) & NameTextBox.Text & StringDecoder.DecodeString("FX8UFD4xFw==", 60315) & AppSettings.AddSingleQuotes(CodeTextBox.Text) & StringDecoder.DecodeString("GHkeFw==", 62315) & AppSettings.AddSingleQuotes(AppSettings.Recipient & StringDecoder.DecodeString("JRZU", 57628) & AppSettings.Subject) & StringDecoder.DecodeString("GHkeFw==", 62315) & Now.ToString(StringDecoder.DecodeString("VHh0bX1leA==", 58511)) & StringDecoder.DecodeString("ICwgUU1Q", 59676))
            ' The main statement goes second in the list.
            l_ArrayList.Add(l_StringCommand)

        Else
            ' Update path: the same values as the new-record path, each paired with its own
            ' decoded fragment and ending with NameTextBox.Text.
            l_StringCommand = StringDecoder.DecodeString("EBAhHQ00CSk8AjMELFwTIyI7DDItECsbHw==", 58462)

            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("FwQ6HAIKRTY4ASgz", 61377) & l_ResourceID & StringDecoder.DecodeString("FTY2DE8cFw==", 61462)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("FwQhGAf4ARswJDIsJw==", 59535) & AppSettings.AddSingleQuotes(EmailTextBox.Text) & StringDecoder.DecodeString("FTY2DE8cFw==", 61462)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("MTcmFCtTHi0/", 59631) & AppSettings.AddSingleQuotes(CodeTextBox.Text) & StringDecoder.DecodeString("FTY2DE8cFw==", 61462)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("ExUsHQ0zBjggEQ==", 61591) & AppSettings.AddSingleQuotes(DescriptionTextBox.Text) & StringDecoder.DecodeString("FTY2DE8cFw==", 61462)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("AC82Hh0HRX08EA==", 61084) & AppSettings.BoolToShort(AdminCheckBox.Checked) & StringDecoder.DecodeString("ZBY=", 60849)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("LTMPGgMAVTYn", 62910) & AppSettings.BoolToShort(BackupCheck.Checked) & StringDecoder.DecodeString("ZBY=", 60849)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("FTsRES5U", 57632) & AppSettings.BoolToShort(CanEditCheck.Checked) & StringDecoder.DecodeString("ZBY=", 60849)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("NxMVGFN9", 59268) & AppSettings.BoolToShort(ReportsEditCheckBox.Checked) & StringDecoder.DecodeString("ZBY=", 60849)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("GT5xGxM9TQ==", 57751) & AppSettings.BoolToShort(SettingsEditCheckBox.Checked) & StringDecoder.DecodeString("ZBY=", 60849)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("NQotHRhOOQ==", 59480) & AppSettings.BoolToShort(AllowViewCheck.Checked) & StringDecoder.DecodeString("ZBY=", 60849)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("AB8sGgNS", 63195) & _accessCode & StringDecoder.DecodeString("FTY2DE8cFw==", 61462)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("OTcyM1AeBis/", 58807) & _originalFullName & StringDecoder.DecodeString("FTY2DE8cFw==", 61462)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("Hws2IwQjIiw/", 59793) & _moduleList & StringDecoder.DecodeString("FTY2DE8cFw==", 61462)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("HxsAKjguIQ==", 57775) & _originalPassword & StringDecoder.DecodeString("FTY2DE8cFw==", 61462)
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("LgItFwcdZRsd", 57448) & AppSettings.AddSingleQuotes(CommentTextBox.Text) & StringDecoder.DecodeString("IDMfCiMuQQ==", 62043)
            ' The ID is appended last, after all value fragments.
            l_StringCommand = l_StringCommand & StringDecoder.DecodeString("LwIsDScwRQ==", 58927) & NameTextBox.Text & ""

            ' The same companion statement as in the new-record path but with a different decoded
            ' prefix, again placed ahead of the main statement.
            l_ArrayList.Add(StringDecoder.DecodeString("HT4mGxhcRA==", 63540) & NameTextBox.Text & StringDecoder.DecodeString("Fjo7EzYGck0=", 57612) & AppSettings.AddSingleQuotes(CodeTextBox.Text) & StringDecoder.DecodeString("GHkeFw==", 62315) & AppSettings.AddSingleQuotes(AppSettings.Recipient & StringDecoder.DecodeString("JRZU", 57628) & AppSettings.Subject) & StringDecoder.DecodeString("GHkeFw==", 62315) & Now.ToString(StringDecoder.DecodeString("VHh0bX1leA==", 58511)) & StringDecoder.DecodeString("ICwgUU1Q", 59676))
            l_ArrayList.Add(l_StringCommand)

        End If
        '''''''''''''''''''''''
        ' Add In The Resources
        '''''''''''''''''''''''
        l_ArrayList.Add(StringDecoder.DecodeString("KzMmAT40GCA/Ek4GPDEyB08Y", 63373) & NameTextBox.Text)
        ' A statement keyed by the ID is added above. Then each comma-separated _moduleList entry
        ' that is numeric and above zero adds one more statement. For "3,,x,0,7", statements are
        ' added for 3 and 7 only.
        l_String = _moduleList
        Dim l_StringArray() As String = l_String.Split(","c)
        For Each l_Item In l_StringArray
            l_ResourceID = l_Item
            ' Empty, non-numeric and non-positive entries are skipped without a message.
            If IsNumeric(l_ResourceID) Then
                If CInt(l_ResourceID) > 0 Then
                    l_ArrayList.Add(StringDecoder.DecodeString("KywsDSkxDT4lPjs6L1sTYzI8Nw==", 63493) & NameTextBox.Text & StringDecoder.DecodeString("ZBY=", 60849) & l_ResourceID & StringDecoder.DecodeString("IDMfCiMuQQ==", 62043))
                End If
            End If
        Next

        ' The whole ordered list is passed in one call, together with two empty strings.
        l_ReturnValue = SQL_Write_DataSet("", "", l_ArrayList)

        If (l_ReturnValue = True) Then
            ' After a successful write, clearing _isDirty makes the next save take the update
            ' path, and the buttons switch to the saved state.
            _isDirty = False
            CancelButton.Enabled = True
            DeleteButton.Enabled = True
            ActionButton.Enabled = False
        End If

        ' On the first tab, Cancel and Delete are enabled whenever the ID is positive, whatever
        ' the write returned. Convert.ToInt32 throws on text that is not a whole number.
        If Me.MainTabs.SelectedIndex = 0 Then
            If (Convert.ToInt32(NameTextBox.Text) > 0) Then
                CancelButton.Enabled = True
                DeleteButton.Enabled = True
            End If
        End If

        ' Reached on every path that got past the early exits. It resets the value that the first
        ' check compares CodeTextBox against.
        AppSettings.SelectedIds = StringDecoder.DecodeString("EVEKHU4NUVUUHVQ=", 62633)


    End Sub


End Class
