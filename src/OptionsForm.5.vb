' Fills the options dialog's controls from stored settings in one pass. LoadControls first reads
' values through AppSettings.SettingValue and AppSettings.IniValue, and many keys are made per
' page by appending AppSettings.DisplayPage; it then reads an IniFile under
' AppSettings.AppDataDirectory and one plain text file. Every key, default and comparison string
' comes from StringDecoder.DecodeString. The two phases run in separate Try blocks, so a failure
' inside either stops only the rest of that block and the second phase still runs after the first
' fails. _isInitialized stays True for the whole load, and UpdateControlStates runs once after
' both blocks.
#Region "Imports"
Imports System.IO
#End Region
Partial Public Class OptionsForm
    Inherits Form

#Region "Subs and Functions"
    ''' <summary>
    ''' Calls LoadCalendarList before any lookup, so FifthComboBox and _cachedItems are filled when
    ''' the saved id is matched. Most checkbox branches in the first block only ever set Checked to
    ''' True. A box whose setting does not match therefore keeps whatever state it had before this
    ''' call; only the group near the end that has Else branches clears boxes.
    ''' </summary>
    Private Sub LoadControls()
        ' Scratch flag reused by every test below; its value only matters on the line right after
        ' each assignment.
        Dim result As Boolean
        ' Set before any control is touched and cleared only after both Try blocks. It therefore
        ' stays True during every assignment below, including assignments that raise change
        ' events. Both Catch blocks swallow their exception, so the reset at the end is always
        ' reached.
        _isInitialized = True
        Try
            LoadCalendarList()
            ' Selects index 0 only when items exist, because setting SelectedIndex 0 on an empty
            ' combo throws. This is the fallback when no saved id matches below.
            result = FifthComboBox.Items.Count > 0
            If result Then FifthComboBox.SelectedIndex = 0
            ' The IsNumeric guard keeps CInt on the next line from throwing on text. When the
            ' check fails, the first item selected above stays selected.
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 63363)))
            If result Then
                Dim selectedId As Integer = CInt(AppSettings.SettingValue(StringDecoder.DecodeString("", 63363)))
                ' The position in _cachedItems is used directly as the FifthComboBox index, so
                ' both must hold the same entries in the same order. The first match wins and Exit
                ' For stops the scan; no match leaves index 0. Example: saved id 42 with
                ' _cachedItems holding 7, 42, 9 selects index 1.
                For i = 0 To _cachedItems.Count - 1
                    ' Each cached entry goes through CInt. An entry that cannot convert to Integer
                    ' throws, which skips the rest of this Try block.
                    result = (CInt(_cachedItems(i)) = selectedId)
                    If result Then
                        FifthComboBox.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
            ' There is no IsNumeric guard here, so a non-numeric value makes CDbl throw and every
            ' remaining assignment in this block is skipped. The number is shown in the largest
            ' unit it divides into exactly. The tests run in order: 7*24*60 = 10080, then 24*60 =
            ' 1440, then 60. If none divides evenly, the raw number is kept with unit index 0.
            Dim interval As Double = CDbl(AppSettings.SettingValue(StringDecoder.DecodeString("", 61466)))
            Dim unitIndex As Short = 0
            ' A quotient equals its CInt only when it has no fractional part. Example: 20160 /
            ' 10080 = 2, so the box shows 2 with unit 3. For 2880 this test gives 0.2857, but the
            ' day test gives 2, so unit 2. For 90 every test fails (the hour test gives 1.5), so
            ' it stays 90 with unit 0. A stored 0 passes this first test and shows 0 with unit 3.
            result = interval / 7 / 24 / 60 = CInt(interval / 7 / 24 / 60)
            If result Then
                interval = interval / 7 / 24 / 60
                unitIndex = 3
            Else
                result = interval / 24 / 60 = CInt(interval / 24 / 60)
                If result Then
                    interval = interval / 24 / 60
                    unitIndex = 2
                Else
                    result = interval / 60 = CInt(interval / 60)
                    If result Then
                        interval = interval / 60
                        unitIndex = 1
                    End If
                End If
            End If
            ' The Double converts implicitly to the control's Decimal Value. A result outside the
            ' control's Minimum to Maximum range throws ArgumentOutOfRangeException into the
            ' Catch.
            FifthNumericInput.Value = interval
            ' Index 3 can be chosen above, so SixthComboBox needs at least four items or this line
            ' throws.
            SixthComboBox.SelectedIndex = unitIndex
            ' Matches only the exact string decoded from 61084; any other value, including empty,
            ' leaves AddCheckBox as it was.
            result = AppSettings.SettingValue(StringDecoder.DecodeString("", 62386)) = StringDecoder.DecodeString("", 61084)
            If result Then
                AddCheckBox.Checked = True
            End If
            ' Concatenating with an empty string turns a Nothing result into an empty String, so
            ' the comparisons below always compare strings.
            Dim mode As String = "" & AppSettings.SettingValue(StringDecoder.DecodeString("", 61558))
            SelectionComboBox.SelectedIndex = 0
            ' Seven decoded values map in order to indexes 0 through 6. Any other value, including
            ' an empty one, falls through to index 1, not 0. SelectionComboBox therefore needs at
            ' least seven items.
            result = mode = StringDecoder.DecodeString("", 61084)
            If result Then
                SelectionComboBox.SelectedIndex = 0
            Else
                result = mode = StringDecoder.DecodeString("", 62558)
                If result Then
                    SelectionComboBox.SelectedIndex = 1
                Else
                    result = mode = StringDecoder.DecodeString("", 61339)
                    If result Then
                        SelectionComboBox.SelectedIndex = 2
                    Else
                        result = mode = StringDecoder.DecodeString("", 60839)
                        If result Then
                            SelectionComboBox.SelectedIndex = 3
                        Else
                            result = mode = StringDecoder.DecodeString("", 61671)
                            If result Then
                                SelectionComboBox.SelectedIndex = 4
                            Else
                                result = mode = StringDecoder.DecodeString("", 58875)
                                If result Then
                                    SelectionComboBox.SelectedIndex = 5
                                Else
                                    result = mode = StringDecoder.DecodeString("", 61277)
                                    If result Then
                                        SelectionComboBox.SelectedIndex = 6
                                    Else
                                        SelectionComboBox.SelectedIndex = 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Each box from here follows one of two rules. Tests written with = check the box only
            ' on an exact match with the string decoded from 61084. Tests written with <> against
            ' the string decoded from 60944 check the box for every value except that one string.
            ' There are eight of these: SaveCheckBox, ThirtiethCheckBox, CheckBoxFour,
            ' ThirdCheckBox, CheckBoxTwentyTwo, ThirtyFourthCheckBox, EighthCheckBox and
            ' ProxyDefaultCheck.
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61316)) = StringDecoder.DecodeString("", 61084))
            If result Then
                LockCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59708)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ImportCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58501)) = StringDecoder.DecodeString("", 61084))
            If result Then
                OutlookQueueCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61551)) = StringDecoder.DecodeString("", 61084))
            If result Then
                PrintCheckBox.Checked = True
            End If
            ' Inverted test: SaveCheckBox ends up checked unless the setting is exactly the string
            ' decoded from 60944.
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58312)) <> StringDecoder.DecodeString("", 60944))
            If result Then
                SaveCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63465)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ProxyCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 62327)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ProxyAuthCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59001)) <> StringDecoder.DecodeString("", 60944))
            If result Then
                ThirtiethCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 62791)) <> StringDecoder.DecodeString("", 60944))
            If result Then
                CheckBoxFour.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63309)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ThirtyFirstCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60354)) = StringDecoder.DecodeString("", 61084))
            If result Then
                EditCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60873)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ViewCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 62269)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxFourteen.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63559)) <> StringDecoder.DecodeString("", 60944))
            If result Then
                ThirdCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59704)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ThirteenthCheckBox2.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63012)) = StringDecoder.DecodeString("", 61084))
            If result Then
                FourteenthCheckBox2.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 57360)) = StringDecoder.DecodeString("", 61084))
            If result Then
                EventRemindersDismissCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 62055)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxSixteen.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61730)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxSeventeen.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60182)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SixteenthCheckBox2.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58828)) = StringDecoder.DecodeString("", 61084))
            If result Then
                FifteenthCheckBox2.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59003)) = StringDecoder.DecodeString("", 61084))
            If result Then
                NotifyCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 57703)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CertificateCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61093)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxEighteen.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60044)) = StringDecoder.DecodeString("", 61084))
            If result Then
                AdvancedCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 57649)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxTwenty.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59980)) <> StringDecoder.DecodeString("", 60944))
            If result Then
                CheckBoxTwentyTwo.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58444)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxTwentyThree.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59323)) = StringDecoder.DecodeString("", 61084))
            If result Then
                TwentySeventhCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63136)) = StringDecoder.DecodeString("", 61084))
            If result Then
                WebSyncQueueCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 62472)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ThirtyFifthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60945)) <> StringDecoder.DecodeString("", 60944))
            If result Then
                ThirtyFourthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61691)) = StringDecoder.DecodeString("", 61084))
            If result Then
                TwentyEighthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58613)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxNine.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59593)) = StringDecoder.DecodeString("", 61084))
            If result Then
                NineteenthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61378)) = StringDecoder.DecodeString("", 61084))
            If result Then
                EighteenthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59196)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SixteenthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61890)) = StringDecoder.DecodeString("", 61084))
            If result Then
                FifteenthCheckBox.Checked = True
            End If
            ' Keys that end with AppSettings.DisplayPage are built by concatenating the decoded
            ' prefix with the page value. Each page therefore keeps its own copy of these options,
            ' and changing DisplayPage before this call changes which values load.
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58541) & AppSettings.DisplayPage) <> StringDecoder.DecodeString("", 60944))
            If result Then
                EighthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60696) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                SecondCheckBox.Checked = True
            End If
            ' ColorTranslator.FromWin32 takes an Integer in Win32 COLORREF order (0x00BBGGRR), and
            ' the numeric string converts to it implicitly. Example: 255 yields red, 65280 yields
            ' green. A missing or non-numeric value falls back to LightGreen.
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 59482) & AppSettings.DisplayPage))
            If result Then
                TextColorLabel.BackColor = System.Drawing.ColorTranslator.FromWin32(AppSettings.SettingValue(StringDecoder.DecodeString("", 59482) & AppSettings.DisplayPage))
            Else
                TextColorLabel.BackColor = System.Drawing.Color.LightGreen
            End If
            ' Same conversion as the text color; the fallback for HeaderColorLabel is LightYellow.
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 61860) & AppSettings.DisplayPage))
            If result Then
                HeaderColorLabel.BackColor = System.Drawing.ColorTranslator.FromWin32(AppSettings.SettingValue(StringDecoder.DecodeString("", 61860) & AppSettings.DisplayPage))
            Else
                HeaderColorLabel.BackColor = System.Drawing.Color.LightYellow
            End If
            ' Same conversion again; the fallback for LinkColorLabel is LightBlue.
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 62576) & AppSettings.DisplayPage))
            If result Then
                LinkColorLabel.BackColor = System.Drawing.ColorTranslator.FromWin32(AppSettings.SettingValue(StringDecoder.DecodeString("", 62576) & AppSettings.DisplayPage))
            Else
                LinkColorLabel.BackColor = System.Drawing.Color.LightBlue
            End If
            ' The setting string is converted implicitly to the Integer index. A number below -1
            ' or at or beyond the item count throws and skips the rest of the first block.
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 60925) & AppSettings.DisplayPage))
            If result Then
                MonthStartDayCombo.SelectedIndex = AppSettings.SettingValue(StringDecoder.DecodeString("", 60925) & AppSettings.DisplayPage)
            Else
                MonthStartDayCombo.SelectedIndex = 0
            End If
            ' Both date pickers take their CustomFormat from AppSettings.DataFolder before their
            ' values are assigned below.
            EndDatePicker.CustomFormat = AppSettings.DataFolder
            StartDatePicker.CustomFormat = AppSettings.DataFolder
            ' Builds a date-time string from today's short date, the decoded separator and
            ' AppSettings.MinutesToTime of the stored number, then parses it with CDate under the
            ' current culture. Only the time of day carries the setting. When the setting is not
            ' numeric, the string holds the date alone, so the picker gets today at midnight.
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 59002) & AppSettings.DisplayPage))
            If result Then
                EndDatePicker.Value = CDate(Now.ToShortDateString & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(AppSettings.SettingValue(StringDecoder.DecodeString("", 59002) & AppSettings.DisplayPage)))
            Else
                EndDatePicker.Value = CDate(Now.ToShortDateString & "")
            End If
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 63087) & AppSettings.DisplayPage))
            If result Then
                StartDatePicker.Value = CDate(Now.ToShortDateString & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(AppSettings.SettingValue(StringDecoder.DecodeString("", 63087) & AppSettings.DisplayPage)))
            Else
                StartDatePicker.Value = CDate(Now.ToShortDateString & "")
            End If
            StartTimePicker.CustomFormat = AppSettings.DataFolder
            EndTimePicker.CustomFormat = AppSettings.DataFolder
            ' The start and end times come from AppSettings.IniValue under the section decoded
            ' from 59046 rather than from SettingValue. They are built the same way, with today's
            ' date and a midnight fallback.
            result = IsNumeric(AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 62736)))
            If result Then
                StartTimePicker.Value = CDate(Now.ToShortDateString & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 62736))))
            Else
                StartTimePicker.Value = CDate(Now.ToShortDateString & "")
            End If
            result = IsNumeric(AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 57698)))
            If result Then
                EndTimePicker.Value = CDate(Now.ToShortDateString & StringDecoder.DecodeString("", 61491) & AppSettings.MinutesToTime(AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 57698))))
            Else
                EndTimePicker.Value = CDate(Now.ToShortDateString & "")
            End If
            ' Both texts pass through AppSettings.Char10ToCRLF before display; no numeric or empty
            ' check is made here.
            TimeoutTextBox.Text = AppSettings.Char10ToCRLF(AppSettings.SettingValue(StringDecoder.DecodeString("", 61581)))
            EighthTextBox.Text = AppSettings.Char10ToCRLF(AppSettings.SettingValue(StringDecoder.DecodeString("", 57538)))
            ' Each numeric control below is assigned only when its setting passes IsNumeric;
            ' otherwise it keeps its prior value. An up-down value outside the control's Minimum
            ' to Maximum range throws ArgumentOutOfRangeException.
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 62136) & AppSettings.DisplayPage))
            If result Then RetryCountUpDown.Value = CInt(AppSettings.SettingValue(StringDecoder.DecodeString("", 62136) & AppSettings.DisplayPage))
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 62393) & AppSettings.DisplayPage))
            If result Then ZoomUpDown.Value = CInt(AppSettings.SettingValue(StringDecoder.DecodeString("", 62393) & AppSettings.DisplayPage))
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 59361) & AppSettings.DisplayPage))
            ' MaxRowsBox receives the stored string unchanged once it passes IsNumeric; no
            ' conversion or range check is applied.
            If result Then MaxRowsBox.Text = AppSettings.SettingValue(StringDecoder.DecodeString("", 59361) & AppSettings.DisplayPage)
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 61022) & AppSettings.DisplayPage))
            If result Then FirstComboBox.SelectedIndex = CInt(AppSettings.SettingValue(StringDecoder.DecodeString("", 61022) & AppSettings.DisplayPage))
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 59528)))
            ' A missing setting, or a saved index of -1, leaves FourthComboBox without a
            ' selection. The next line turns that into index 0, which requires the combo to hold
            ' at least one item.
            If result Then FourthComboBox.SelectedIndex = CInt(AppSettings.SettingValue(StringDecoder.DecodeString("", 59528)))
            If FourthComboBox.SelectedIndex < 0 Then FourthComboBox.SelectedIndex = 0
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 57830)) = StringDecoder.DecodeString("", 61084))
            If result Then
                TwentySixthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63712)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxTwo.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 57847)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxSix.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 57716)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxSeven.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63379)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxFive.Checked = True
            End If
            ' This second key can only add a check to CheckBoxSixteen. If the earlier key already
            ' checked the box, a mismatch here leaves it checked, so the box ends checked when
            ' either setting matches.
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61927)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxSixteen.Checked = True
            End If
            ' ArchiveFolderBox shows the stored path as is; an empty value gets no default.
            ArchiveFolderBox.Text = AppSettings.SettingValue(StringDecoder.DecodeString("", 61520))
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63585)) = StringDecoder.DecodeString("", 61084))
            If result Then
                TwentyFifthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58757)) = StringDecoder.DecodeString("", 61084))
            If result Then
                EleventhCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 62164)) = StringDecoder.DecodeString("", 61084))
            If result Then
                DeleteCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59601)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SecureConnectionCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58497)) = StringDecoder.DecodeString("", 61084))
            If result Then
                FifthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59222)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CompactViewCheck.Checked = True
            End If
            ' This key is read without the DisplayPage suffix. It is therefore a different lookup
            ' from the per-page ZoomUpDown key above, even though the decoded prefix is the same.
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 62393)) = StringDecoder.DecodeString("", 61084))
            If result Then
                EnableAdvancedCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61885)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SecondOptionCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58452)) = StringDecoder.DecodeString("", 61084))
            If result Then
                FirstCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59040)) = StringDecoder.DecodeString("", 61084))
            If result Then
                FourthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 57942)) = StringDecoder.DecodeString("", 61084))
            If result Then
                NinthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60660)) = StringDecoder.DecodeString("", 61084))
            If result Then
                FourteenthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 57722)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ManualSyncCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61689)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SeventeenthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59865)) = StringDecoder.DecodeString("", 61084))
            If result Then
                TwelfthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61822)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SnapCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61855)) = StringDecoder.DecodeString("", 61084))
            If result Then
                EnableCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61069)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxTen.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59377)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxEleven.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 62467)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxTwelve.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60758)) = StringDecoder.DecodeString("", 61084))
            If result Then
                NinthCheckBox2.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60499)) <> StringDecoder.DecodeString("", 60944))
            If result Then
                ProxyDefaultCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58935)) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxThree.Checked = True
            End If
            TextBoxSix.Text = AppSettings.SettingValue(StringDecoder.DecodeString("", 62614))
            ' IsDate guards the implicit String to Date conversion on the next line. A non-date
            ' value leaves WeekNumCustomPicker at its previous value.
            result = IsDate(AppSettings.SettingValue(StringDecoder.DecodeString("", 63573)))
            If result Then
                WeekNumCustomPicker.Value = AppSettings.SettingValue(StringDecoder.DecodeString("", 63573))
            End If
            EleventhTextBox.Text = AppSettings.SettingValue(StringDecoder.DecodeString("", 62987))
            ' The numeric string is converted implicitly to the index. Out-of-range numbers throw,
            ' just as for the other combos.
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 60789)))
            If result Then
                FirstComboBox2.SelectedIndex = AppSettings.SettingValue(StringDecoder.DecodeString("", 60789))
            End If
            TextBoxSeven.Text = AppSettings.SettingValue(StringDecoder.DecodeString("", 62070))
            ' The defaults test the box text after loading rather than the setting itself. A
            ' stored empty string therefore also receives the decoded default.
            result = Len(TextBoxSix.Text) = 0
            If result Then TextBoxSix.Text = StringDecoder.DecodeString("", 62855)
            result = Len(TextBoxSeven.Text) = 0
            If result Then TextBoxSeven.Text = StringDecoder.DecodeString("", 58998)
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58057) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                FifthGroupCheckTwo.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63569) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                FifthGroupCheckThree.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60645) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                EighteenthCheckBox2.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61096) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                NineteenthCheckBox2.Checked = True
            End If
            ' CDec feeds the Decimal Value directly. Each of these four per-page inputs throws if
            ' the stored number lies outside that control's range.
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 62483) & AppSettings.DisplayPage))
            If result Then SecondNumericUpDown.Value = CDec(AppSettings.SettingValue(StringDecoder.DecodeString("", 62483) & AppSettings.DisplayPage))
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 62210) & AppSettings.DisplayPage))
            If result Then FourthNumericUpDown.Value = CDec(AppSettings.SettingValue(StringDecoder.DecodeString("", 62210) & AppSettings.DisplayPage))
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 63032) & AppSettings.DisplayPage))
            If result Then FirstNumericInput.Value = CDec(AppSettings.SettingValue(StringDecoder.DecodeString("", 63032) & AppSettings.DisplayPage))
            result = IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 58548) & AppSettings.DisplayPage))
            If result Then SecondNumericInput.Value = CDec(AppSettings.SettingValue(StringDecoder.DecodeString("", 58548) & AppSettings.DisplayPage))
            ' WeekendCodeBox shows the stored string with no check or default.
            WeekendCodeBox.Text = AppSettings.SettingValue(StringDecoder.DecodeString("", 58049))
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59559) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                TwentyNinthCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61494) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                HideEmptyResourcesCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59495) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                HideEmptyGroupsCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60852) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                DrawSeriesSingleCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59348) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                CheckBoxEight.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63264) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                AutoLoadCheck.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 62611) & AppSettings.DisplayPage) = StringDecoder.DecodeString("", 61084))
            If result Then
                AutoSaveCheck2.Checked = True
            End If
            ' From here the checkboxes get an explicit Else that clears them. Unlike the earlier
            ' boxes, these always reflect the setting: checked on an exact match with the string
            ' decoded from 61084, unchecked otherwise.
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60037)) = StringDecoder.DecodeString("", 61084))
            If result Then
                TwentyFourthCheckBox.Checked = True
            Else
                TwentyFourthCheckBox.Checked = False
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58614)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SecondGroupCheckOne.Checked = True
            Else
                SecondGroupCheckOne.Checked = False
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58287)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SeventhCheckBox.Checked = True
            Else
                SeventhCheckBox.Checked = False
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 58377)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SecondGroupCheckTwo.Checked = True
            Else
                SecondGroupCheckTwo.Checked = False
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60912)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SecondGroupCheckThree.Checked = True
            Else
                SecondGroupCheckThree.Checked = False
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61585)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SixthGroupCheckTwo.Checked = True
            Else
                SixthGroupCheckTwo.Checked = False
            End If
            ' The INI value is checked with IsNumeric and converted implicitly to Decimal.
            ' Otherwise the control falls back to Decimal.Zero, which must lie within its Minimum
            ' to Maximum range or the assignment throws.
            result = IsNumeric(AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59480)))
            If result Then
                FirstNumericUpDown2.Value = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59480))
            Else
                FirstNumericUpDown2.Value = Decimal.Zero
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 60394)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ThirdOptionCheck.Checked = True
            Else
                ThirdOptionCheck.Checked = False
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59014)) = StringDecoder.DecodeString("", 61084))
            If result Then
                SecondOptionCheck.Checked = True
            Else
                SecondOptionCheck.Checked = False
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 61031)) = StringDecoder.DecodeString("", 61084))
            If result Then
                FirstOptionCheck.Checked = True
            Else
                FirstOptionCheck.Checked = False
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 59883)) = StringDecoder.DecodeString("", 61084))
            If result Then
                EmailAskCheck.Checked = True
            Else
                EmailAskCheck.Checked = False
            End If
            ' These controls take AppSettings properties directly rather than keyed lookups, so no
            ' IsNumeric or match test applies. IntervalNumeric.Value throws if
            ' AppSettings.DbVersion lies outside its range.
            EnableSyncCheckBox.Checked = AppSettings.EnableLogging
            FourthValueBox.Text = AppSettings.LastAction
            ThirdValueBox.Text = AppSettings.DatabaseName
            PasswordBox.Text = AppSettings.UserId
            FirstValueBox.Text = AppSettings.ExportFolder
            SenderNameBox.Text = AppSettings.ConfigValues
            FifthValueBox.Text = AppSettings.TimeZoneCode
            DeleteAfterSyncCheckBox.Checked = AppSettings.IsAutoStart
            IntervalNumeric.Value = AppSettings.DbVersion
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63047)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ThirtyThirdCheckBox.Checked = True
            End If
            result = (AppSettings.SettingValue(StringDecoder.DecodeString("", 63073)) = StringDecoder.DecodeString("", 61084))
            If result Then
                ThirtySecondCheckBox.Checked = True
            End If
        Catch ex As Exception
            ' Shows the decoded prefix followed by Err.Description of whichever step threw. The
            ' remaining first-block assignments are skipped, but execution continues into the
            ' second Try block.
            MsgBox(StringDecoder.DecodeString("", 58221) & Err.Description)
        End Try
        ' The second phase reads an IniFile whose path is AppSettings.AppDataDirectory joined to a
        ' decoded file name. Each ReadString call passes section, key and a default value, in that
        ' order.
        Try
            ' Holds the raw INI text for the two radio-button groups near the end of this block.
            Dim value As String = ""
            Dim ini As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
            ' Convert.ToInt16 throws FormatException on non-numeric text, and an index outside the
            ' item range also throws. Either ends this block at that line and shows the fixed
            ' message below.
            LanguageComboBox.SelectedIndex = Convert.ToInt16(ini.ReadString(StringDecoder.DecodeString("", 63267), StringDecoder.DecodeString("", 62826), StringDecoder.DecodeString("", 60944)))

            ' Checked is assigned a String, so Visual Basic converts it implicitly. The text True
            ' or False, in any case, converts directly; numeric text gives False for zero and True
            ' for any other number. Any other text throws InvalidCastException and skips the rest
            ' of this block.
            FourthCheckBox2.Checked = ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 60285), StringDecoder.DecodeString("", 60944))
            MainCheckBox.Checked = ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 61711), StringDecoder.DecodeString("", 60944))
            TenthCheckBox2.Checked = ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 63713), StringDecoder.DecodeString("", 60944))
            AuthTokenTextBox.Text = ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 59605), StringDecoder.DecodeString("", 58118))
            CheckBoxThirteen.Checked = ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 59261), StringDecoder.DecodeString("", 60944))
            ' For the proxy port, user and password keys, the default passed is the empty string,
            ' so these boxes can end up blank. Convert.ToString returns the String result
            ' unchanged.
            ProxyPortTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 59791), ""))
            ProxyUserTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 60294), ""))
            ProxyPasswordTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 62429), ""))
            ProxyHostTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 62985), StringDecoder.DecodeString("", 58095)))
            CheckBoxTwentyOne.Checked = ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 60756), StringDecoder.DecodeString("", 60944))
            LogFileNameTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 61149), StringDecoder.DecodeString("", 62809)))
            FirstTextBox2.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 62481), StringDecoder.DecodeString("", 61341)))
            AutoStartCheckBox.Checked = ini.ReadString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 59227), StringDecoder.DecodeString("", 60944))
            ' The section decoded from 59046 is the same one the first block reads through
            ' AppSettings.IniValue, but this lookup goes through the local IniFile instance.
            OutlookVersionComboBox.SelectedIndex = Convert.ToInt16(ini.ReadString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 57444), StringDecoder.DecodeString("", 61084)))
            SecondComboBox.SelectedIndex = Convert.ToInt16(ini.ReadString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 58914), StringDecoder.DecodeString("", 60944)))

            FileNameBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 63300), ""))
            EighthValueBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 63347), StringDecoder.DecodeString("", 63066)))
            NinthValueBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 63119), StringDecoder.DecodeString("", 60944)))
            FirstTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 62906), StringDecoder.DecodeString("", 60944)))
            TenthValueBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 63603), StringDecoder.DecodeString("", 62558)))
            SeventhValueBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 57544), StringDecoder.DecodeString("", 59651)))
            ' Uses Convert.ToInt32 rather than Int16; either way, non-numeric text or an index
            ' outside the items throws.
            SelectionComboBox2.SelectedIndex = Convert.ToInt32(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 59221), StringDecoder.DecodeString("", 60944)))
            ThirdComboBox2.SelectedIndex = Convert.ToInt32(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 61636), StringDecoder.DecodeString("", 61084)))
            ' The default is built from AppSettings.AppDataDirectory, so when ReadString returns
            ' its default the box shows the app-data folder path.
            EleventhValueBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60055), AppSettings.AppDataDirectory & ""))
            ThirdNumericUpDown.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60531), StringDecoder.DecodeString("", 60944)))
            CountUpDown.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62162), StringDecoder.DecodeString("", 57583), StringDecoder.DecodeString("", 60944)))
            EleventhCheckBox2.Checked = ini.ReadString(StringDecoder.DecodeString("", 62162), StringDecoder.DecodeString("", 57550), StringDecoder.DecodeString("", 61084))
            FifthGroupCheckOne.Checked = ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 62241), StringDecoder.DecodeString("", 60944))
            TwentySecondCheckBox.Checked = ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 57798), StringDecoder.DecodeString("", 61084))
            TwentyThirdCheckBox.Checked = ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60528), StringDecoder.DecodeString("", 60944))
            AutoSaveCheck.Checked = ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 61510), StringDecoder.DecodeString("", 60944))
            CheckBoxOne.Checked = ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 61457), StringDecoder.DecodeString("", 60944))
            FtpUserBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 58285), ""))
            FtpPasswordBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60692), ""))
            FtpHostBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60709), StringDecoder.DecodeString("", 59292)))
            TextBoxOne.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 59796), StringDecoder.DecodeString("", 62177)))

            FirstNumericUpDown.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 57930), StringDecoder.DecodeString("", 60944)))
            FourthTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 59679), StringDecoder.DecodeString("", 59913)))
            ThirdTextBox2.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 57507), ""))
            ' Same app-data default as above, for the section decoded from 58482.
            SixthTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 62125), AppSettings.AppDataDirectory & ""))
            SeventhTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 63130), StringDecoder.DecodeString("", 57509)))
            FifthTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 62616), StringDecoder.DecodeString("", 60944)))
            FifthCheckBox2.Checked = ini.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 60459), StringDecoder.DecodeString("", 60944))
            SeventhCheckBox2.Checked = ini.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 58180), StringDecoder.DecodeString("", 60944))
            EighthCheckBox2.Checked = ini.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 62012), StringDecoder.DecodeString("", 60944))
            SixthCheckBox.Checked = ini.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 61613), StringDecoder.DecodeString("", 60944))
            ' MaxBytesBox comes from AppSettings.RetryCount through CStr, not from the INI file.
            MaxBytesBox.Text = CStr(AppSettings.RetryCount)

            ShowGridCheck.Checked = ini.ReadString(StringDecoder.DecodeString("", 57812), StringDecoder.DecodeString("", 62422), StringDecoder.DecodeString("", 60944))

            ' Reads a separate plain-text file in the app-data directory, only when File.Exists
            ' reports it. A missing file and an empty file both lead to the decoded default on the
            ' lines after. File.ReadAllText can still throw on access errors, which ends this
            ' block.
            Dim rd As String = ""
            If File.Exists(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 59973)) Then rd = File.ReadAllText(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 59973))
            RetryDelayTextBox.Text = rd
            result = (Len(RetryDelayTextBox.Text) = 0)
            If result Then RetryDelayTextBox.Text = StringDecoder.DecodeString("", 58338)

            PasswordTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 63659), ""))
            ThirdTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 57487), StringDecoder.DecodeString("", 60381)))

            ResultTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 58908), ""))
            TwentiethCheckBox.Checked = ini.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 62563), StringDecoder.DecodeString("", 60944))
            TwentyFirstCheckBox.Checked = ini.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 59009), StringDecoder.DecodeString("", 60944))
            ' The String returned by ReadString converts implicitly to Decimal for Value.
            ' Non-numeric text or an out-of-range number throws.
            FourthNumericInput.Value = ini.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 58871), StringDecoder.DecodeString("", 60944))

            ' The default here is AppSettings.AppDataDirectory itself, with no suffix.
            OutputFolderBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 59860), AppSettings.AppDataDirectory))
            SixthGroupCheckOne.Checked = ini.ReadString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59432), StringDecoder.DecodeString("", 60944))
            WrapCheck.Checked = ini.ReadString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63680), StringDecoder.DecodeString("", 60944))

            ' These two defaults join the app-data directory with different decoded suffixes, so
            ' each box gets its own fallback path.
            FirstFolderBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 60362), AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63370)))
            CustomZoomTextBox.Text = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 59913), AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 61029)))
            TenthCheckBox.Checked = ini.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 63474), StringDecoder.DecodeString("", 60944))
            FirstCheckBox2.Checked = ini.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 58128), StringDecoder.DecodeString("", 60944))
            ThirdNumericInput.Value = ini.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 59454), StringDecoder.DecodeString("", 60944))
            ' The default is the empty string. Three decoded values select MediumRadio, SmallRadio
            ' or LargeRadio; anything else, including an empty value, selects ZoomCustomRadio.
            value = ini.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 59345), "")
            result = (value = StringDecoder.DecodeString("", 59572))
            If result Then
                MediumRadio.Checked = True
            Else
                result = (value = StringDecoder.DecodeString("", 58864))
                If result Then
                    SmallRadio.Checked = True
                Else
                    result = (value = StringDecoder.DecodeString("", 57582))
                    If result Then
                        LargeRadio.Checked = True
                    Else
                        ZoomCustomRadio.Checked = True
                    End If
                End If
            End If
            ' Same pattern for the second group: three decoded values select the width, fit or
            ' actual radio. Any other value, including an empty one, selects ZoomHeightRadio.
            value = ini.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 60447), "")
            result = (value = StringDecoder.DecodeString("", 60533))
            If result Then
                ZoomWidthRadio.Checked = True
            Else
                result = (value = StringDecoder.DecodeString("", 58321))
                If result Then
                    ZoomFitRadio.Checked = True
                Else
                    result = (value = StringDecoder.DecodeString("", 62381))
                    If result Then
                        ZoomActualRadio.Checked = True
                    Else
                        ZoomHeightRadio.Checked = True
                    End If
                End If
            End If
            ThirteenthCheckBox.Checked = ini.ReadString(StringDecoder.DecodeString("", 59630), StringDecoder.DecodeString("", 58474), StringDecoder.DecodeString("", 60944))
            ' Drops the local reference. This line is reached only when no earlier line in this
            ' block throws.
            ini = Nothing
        Catch ex As Exception
            ' Unlike the first Catch, this shows only a fixed decoded message with an exclamation
            ' icon and no error text. Assignments after the failing line are skipped.
            MsgBox(StringDecoder.DecodeString("", 59493), MsgBoxStyle.Exclamation)
        End Try
        ' Cleared after both blocks, however they ended. UpdateControlStates then runs once, after
        ' every control that loaded successfully holds its value.
        _isInitialized = False
        UpdateControlStates()
    End Sub
#End Region
End Class
