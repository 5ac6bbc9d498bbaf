' Copies the options form's control state into persistent storage in a single pass. Most values go
' through AppSettings.SettingValue under decoded keys, and some of those keys are made per display
' page by appending AppSettings.DisplayPage. A few values are set as AppSettings properties, and
' the rest go by section and key into an IniFile in the application data directory. Checkboxes are
' saved as the short from AppSettings.BoolToShort, most combo boxes as SelectedIndex and text
' boxes as their raw text, while some combos and radio groups are first mapped to a derived value.
' Everything runs in one Try block, so a failure partway keeps the writes already made and skips
' the rest.
Imports System.Net.Mail
Imports System.DirectoryServices
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports Infralution.Licensing
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports AxMULTIDAYLib
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every option in a fixed order and shows a message instead of throwing when any step
    ''' fails. Afterwards, if _isDirty is set, it reloads AppSettings.Entries. The setting on the
    ''' last line of the method is written on both the success and the failure path.
    ''' </summary>
    Private Sub SaveSettings()
BEGIN:
        Try
            ' This write comes before any value is read from a control, so it happens even when a
            ' later step throws.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62066)) = ""
            ' NumericUpDown.Value is a Decimal, and Convert.ToInt64 rounds it to the nearest whole
            ' number, with halves going to the even neighbour, before any scaling.
            Dim interval As Long = System.Convert.ToInt64(FifthNumericInput.Value)
            ' The interval is scaled to the unit of index 0. Index 1 multiplies by 60, index 2 by
            ' 1440 and index 3 by 10080, and any other index, including -1 for no selection,
            ' leaves it unchanged. For example, 2 with index 3 is stored as 20160.
            If SixthComboBox.SelectedIndex = 1 Then
                interval = interval * 60
            ElseIf SixthComboBox.SelectedIndex = 2 Then
                interval = interval * 60 * 24
            ElseIf SixthComboBox.SelectedIndex = 3 Then
                interval = interval * 60 * 24 * 7
            End If
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61466)) = System.Convert.ToString(interval)
            ' Appending AppSettings.DisplayPage gives each display page its own copy of the key,
            ' so this and the other suffixed writes only change the page that is current now. Keys
            ' without the suffix are shared across pages.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59559) & AppSettings.DisplayPage) = System.Convert.ToString(AppSettings.BoolToShort(TwentyNinthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61494) & AppSettings.DisplayPage) = System.Convert.ToString(AppSettings.BoolToShort(HideEmptyResourcesCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59495) & AppSettings.DisplayPage) = System.Convert.ToString(AppSettings.BoolToShort(HideEmptyGroupsCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59348) & AppSettings.DisplayPage) = System.Convert.ToString(AppSettings.BoolToShort(CheckBoxEight.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60852) & AppSettings.DisplayPage) = System.Convert.ToString(AppSettings.BoolToShort(DrawSeriesSingleCheck.Checked))
            ' This and the following unsuffixed writes store a single global flag each, in the
            ' form that AppSettings.BoolToShort returns for the checkbox state.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60354)) = CStr(AppSettings.BoolToShort(EditCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63309)) = CStr(AppSettings.BoolToShort(ThirtyFirstCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63047)) = CStr(AppSettings.BoolToShort(ThirtyThirdCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63073)) = CStr(AppSettings.BoolToShort(ThirtySecondCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63379)) = CStr(AppSettings.BoolToShort(CheckBoxFive.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61927)) = CStr(AppSettings.BoolToShort(CheckBoxSixteen.Checked))
            ' Maps the selected range to a day count. Index 1 gives 7, 2 gives 31, 3 gives 93, 4
            ' gives 186, 5 gives 376 and 6 gives -1. Index 0, no selection (-1) and any higher
            ' index keep the default of 1.
            Dim days As Integer = 1
            If SelectionComboBox.SelectedIndex = 1 Then
                days = 7
            ElseIf SelectionComboBox.SelectedIndex = 2 Then
                days = 31
            ElseIf SelectionComboBox.SelectedIndex = 3 Then
                days = 93
            ElseIf SelectionComboBox.SelectedIndex = 4 Then
                days = 186
            ElseIf SelectionComboBox.SelectedIndex = 5 Then
                days = 376
            ElseIf SelectionComboBox.SelectedIndex = 6 Then
                days = -1
            End If
            ' The day count is stored as text, so a selection at index 6 is saved as the string
            ' "-1".
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61558)) = CStr(days)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62386)) = CStr(AppSettings.BoolToShort(AddCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63264) & AppSettings.DisplayPage) = CStr(AppSettings.BoolToShort(AutoLoadCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62611) & AppSettings.DisplayPage) = CStr(AppSettings.BoolToShort(AutoSaveCheck2.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61316)) = CStr(AppSettings.BoolToShort(LockCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59708)) = CStr(AppSettings.BoolToShort(ImportCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58501)) = CStr(AppSettings.BoolToShort(OutlookQueueCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61551)) = CStr(AppSettings.BoolToShort(PrintCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58312)) = CStr(AppSettings.BoolToShort(SaveCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63465)) = CStr(AppSettings.BoolToShort(ProxyCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62327)) = CStr(AppSettings.BoolToShort(ProxyAuthCheck.Checked))
            ' Dates are not saved as text. They are stored as the number AppSettings.ToDayNumber
            ' returns for the picker's value, per display page.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59002) & AppSettings.DisplayPage) = CStr(AppSettings.ToDayNumber(EndDatePicker.Value))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63087) & AppSettings.DisplayPage) = CStr(AppSettings.ToDayNumber(StartDatePicker.Value))
            ' ColorTranslator.ToWin32 packs the colour as red + green×256 + blue×65536 and drops
            ' alpha. Pure red saves as 255 and pure blue as 16711680.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59482) & AppSettings.DisplayPage) = System.Convert.ToString(ColorTranslator.ToWin32(TextColorLabel.BackColor))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61860) & AppSettings.DisplayPage) = System.Convert.ToString(ColorTranslator.ToWin32(HeaderColorLabel.BackColor))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62576) & AppSettings.DisplayPage) = System.Convert.ToString(ColorTranslator.ToWin32(LinkColorLabel.BackColor))
            ' Only the position in the list is kept, so reordering the combo's items changes what
            ' an already saved value refers to.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60925) & AppSettings.DisplayPage) = CStr(MonthStartDayCombo.SelectedIndex)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59001)) = System.Convert.ToString(AppSettings.BoolToShort(ThirtiethCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62791)) = System.Convert.ToString(AppSettings.BoolToShort(CheckBoxFour.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60873)) = CStr(AppSettings.BoolToShort(ViewCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62269)) = CStr(AppSettings.BoolToShort(CheckBoxFourteen.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63559)) = CStr(AppSettings.BoolToShort(ThirdCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59704)) = CStr(AppSettings.BoolToShort(ThirteenthCheckBox2.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63012)) = CStr(AppSettings.BoolToShort(FourteenthCheckBox2.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 57360)) = CStr(AppSettings.BoolToShort(EventRemindersDismissCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62055)) = CStr(AppSettings.BoolToShort(CheckBoxSixteen.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61730)) = CStr(AppSettings.BoolToShort(CheckBoxSeventeen.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60182)) = CStr(AppSettings.BoolToShort(SixteenthCheckBox2.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58828)) = CStr(AppSettings.BoolToShort(FifteenthCheckBox2.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59003)) = CStr(AppSettings.BoolToShort(NotifyCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 57703)) = CStr(AppSettings.BoolToShort(CertificateCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61093)) = CStr(AppSettings.BoolToShort(CheckBoxEighteen.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60044)) = CStr(AppSettings.BoolToShort(AdvancedCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 57649)) = CStr(AppSettings.BoolToShort(CheckBoxTwenty.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59980)) = CStr(AppSettings.BoolToShort(CheckBoxTwentyTwo.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58444)) = CStr(AppSettings.BoolToShort(CheckBoxTwentyThree.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63136)) = CStr(AppSettings.BoolToShort(WebSyncQueueCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62472)) = CStr(AppSettings.BoolToShort(ThirtyFifthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60945)) = CStr(AppSettings.BoolToShort(ThirtyFourthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61691)) = System.Convert.ToString(AppSettings.BoolToShort(TwentyEighthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58613)) = System.Convert.ToString(AppSettings.BoolToShort(CheckBoxNine.Checked))
            ' Stores the element of _cachedItems at the combo's selected index rather than the
            ' index itself. The list must line up item for item with the combo. With no selection
            ' the index is -1, the lookup throws, and the Catch ends the save here.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63363)) = CStr(_cachedItems(FifthComboBox.SelectedIndex))
            ' An empty selection is saved as "-1". The same holds for every other combo that is
            ' saved by SelectedIndex.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59528)) = CStr(FourthComboBox.SelectedIndex)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59323)) = CStr(AppSettings.BoolToShort(TwentySeventhCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 57830)) = CStr(AppSettings.BoolToShort(TwentySixthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63712)) = CStr(AppSettings.BoolToShort(CheckBoxTwo.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 57847)) = CStr(AppSettings.BoolToShort(CheckBoxSix.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 57716)) = CStr(AppSettings.BoolToShort(CheckBoxSeven.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63585)) = System.Convert.ToString(AppSettings.BoolToShort(TwentyFifthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59593)) = System.Convert.ToString(AppSettings.BoolToShort(NineteenthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61378)) = System.Convert.ToString(AppSettings.BoolToShort(EighteenthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61689)) = System.Convert.ToString(AppSettings.BoolToShort(SeventeenthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59865)) = System.Convert.ToString(AppSettings.BoolToShort(TwelfthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61822)) = System.Convert.ToString(AppSettings.BoolToShort(SnapCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61890)) = System.Convert.ToString(AppSettings.BoolToShort(FifteenthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61022) & AppSettings.DisplayPage) = CStr(FirstComboBox.SelectedIndex)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58541) & AppSettings.DisplayPage) = CStr(AppSettings.BoolToShort(EighthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60696) & AppSettings.DisplayPage) = CStr(AppSettings.BoolToShort(SecondCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58757)) = System.Convert.ToString(AppSettings.BoolToShort(EleventhCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59196)) = System.Convert.ToString(AppSettings.BoolToShort(SixteenthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58497)) = System.Convert.ToString(AppSettings.BoolToShort(FifthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62164)) = System.Convert.ToString(AppSettings.BoolToShort(DeleteCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59601)) = System.Convert.ToString(AppSettings.BoolToShort(SecureConnectionCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62393)) = System.Convert.ToString(AppSettings.BoolToShort(EnableAdvancedCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58452)) = System.Convert.ToString(AppSettings.BoolToShort(FirstCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59222)) = System.Convert.ToString(AppSettings.BoolToShort(CompactViewCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61885)) = System.Convert.ToString(AppSettings.BoolToShort(SecondOptionCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59040)) = System.Convert.ToString(AppSettings.BoolToShort(FourthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61855)) = System.Convert.ToString(AppSettings.BoolToShort(EnableCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60499)) = System.Convert.ToString(AppSettings.BoolToShort(ProxyDefaultCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58935)) = System.Convert.ToString(AppSettings.BoolToShort(CheckBoxThree.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62614)) = TextBoxSix.Text
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62070)) = TextBoxSeven.Text
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60789)) = CStr(FirstComboBox2.SelectedIndex)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63573)) = CStr(WeekNumCustomPicker.Value)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62987)) = EleventhTextBox.Text
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61069)) = System.Convert.ToString(AppSettings.BoolToShort(CheckBoxTen.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59377)) = System.Convert.ToString(AppSettings.BoolToShort(CheckBoxEleven.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62467)) = System.Convert.ToString(AppSettings.BoolToShort(CheckBoxTwelve.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60758)) = System.Convert.ToString(AppSettings.BoolToShort(NinthCheckBox2.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58057) & AppSettings.DisplayPage) = System.Convert.ToString(AppSettings.BoolToShort(FifthGroupCheckTwo.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63569) & AppSettings.DisplayPage) = System.Convert.ToString(AppSettings.BoolToShort(FifthGroupCheckThree.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61096) & AppSettings.DisplayPage) = System.Convert.ToString(AppSettings.BoolToShort(NineteenthCheckBox2.Checked))
            ' CStr and Convert.ToString format these Decimal values with the current culture, so a
            ' fractional value is written with that culture's decimal separator.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62483) & AppSettings.DisplayPage) = System.Convert.ToString(SecondNumericUpDown.Value)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62210) & AppSettings.DisplayPage) = System.Convert.ToString(FourthNumericUpDown.Value)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58049)) = WeekendCodeBox.Text
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58548) & AppSettings.DisplayPage) = System.Convert.ToString(SecondNumericInput.Value)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60660)) = System.Convert.ToString(AppSettings.BoolToShort(FourteenthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 57722)) = System.Convert.ToString(AppSettings.BoolToShort(ManualSyncCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60645) & AppSettings.DisplayPage) = System.Convert.ToString(AppSettings.BoolToShort(EighteenthCheckBox2.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 63032) & AppSettings.DisplayPage) = System.Convert.ToString(FirstNumericInput.Value)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58614)) = System.Convert.ToString(AppSettings.BoolToShort(SecondGroupCheckOne.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58287)) = System.Convert.ToString(AppSettings.BoolToShort(SeventhCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60037)) = System.Convert.ToString(AppSettings.BoolToShort(TwentyFourthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58377)) = System.Convert.ToString(AppSettings.BoolToShort(SecondGroupCheckTwo.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60912)) = System.Convert.ToString(AppSettings.BoolToShort(SecondGroupCheckThree.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61585)) = System.Convert.ToString(AppSettings.BoolToShort(SixthGroupCheckTwo.Checked))
            ' This value goes through AppSettings.IniValue with an explicit section and key. It is
            ' written before the settingsIni object below is created and does not use that object.
            AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59480)) = System.Convert.ToString(FirstNumericUpDown2.Value)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 57942)) = System.Convert.ToString(AppSettings.BoolToShort(NinthCheckBox.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60394)) = System.Convert.ToString(AppSettings.BoolToShort(ThirdOptionCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59014)) = System.Convert.ToString(AppSettings.BoolToShort(SecondOptionCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61031)) = System.Convert.ToString(AppSettings.BoolToShort(FirstOptionCheck.Checked))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59883)) = System.Convert.ToString(AppSettings.BoolToShort(EmailAskCheck.Checked))
            ' Text box contents are saved exactly as typed, with no trimming or validation, except
            ' for RetryDelayTextBox further down.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61520)) = ArchiveFolderBox.Text
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62136) & AppSettings.DisplayPage) = CStr(RetryCountUpDown.Value)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62393) & AppSettings.DisplayPage) = CStr(ZoomUpDown.Value)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59361) & AppSettings.DisplayPage) = MaxRowsBox.Text
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61581)) = TimeoutTextBox.Text
            AppSettings.SettingValue(StringDecoder.DecodeString("", 57538)) = EighthTextBox.Text
            ' Both conditions are evaluated because And does not short-circuit, but neither can
            ' fail. The lookup runs only when something is selected and _pendingItems is not
            ' empty. The selected index must still be below _pendingItems.Count, otherwise the
            ' lookup throws into the Catch.
            If ThemeComboBox.SelectedIndex >= 0 And _pendingItems.Count > 0 Then AppSettings.SettingValue(StringDecoder.DecodeString("", 63339)) = CStr(_pendingItems(ThemeComboBox.SelectedIndex))
            ' EnableLogging must be set here, before the INI block, because a later line writes
            ' AppSettings.EnableLogging, not the checkbox, into the file.
            AppSettings.EnableLogging = EnableSyncCheckBox.Checked
            AppSettings.LastAction = FourthValueBox.Text
            AppSettings.DatabaseName = ThirdValueBox.Text
            AppSettings.UserId = PasswordBox.Text
            AppSettings.ConfigValues = SenderNameBox.Text
            AppSettings.ExportFolder = FirstValueBox.Text
            AppSettings.TimeZoneCode = FifthValueBox.Text
            ' IsAutoStart takes its value from DeleteAfterSyncCheckBox. AutoStartCheckBox is
            ' written separately into the INI file further down.
            AppSettings.IsAutoStart = DeleteAfterSyncCheckBox.Checked
            ' Convert.ToInt32 on the Decimal value rounds halves to even, so 2.5 becomes 2 and 3.5
            ' becomes 4.
            AppSettings.DbVersion = System.Convert.ToInt32(IntervalNumeric.Value)
            ' The path is plain string concatenation with no separator added, so AppDataDirectory
            ' and the decoded file name must join into a valid path between them.
            Dim settingsIni As IniFile = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
            ' Each WriteString call names its own section, so sections can be written in any
            ' order. The writes below move back and forth between sections.
            settingsIni.WriteString(StringDecoder.DecodeString("", 63267), StringDecoder.DecodeString("", 62826), CStr(LanguageComboBox.SelectedIndex))
            ' This and the following writes to this section store, in order, several flags, the
            ' proxy port, user, password and host, and the text of the log file name box.
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 61711), System.Convert.ToString(AppSettings.BoolToShort(MainCheckBox.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 63713), System.Convert.ToString(AppSettings.BoolToShort(TenthCheckBox2.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 59605), System.Convert.ToString(AuthTokenTextBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 59261), System.Convert.ToString(AppSettings.BoolToShort(CheckBoxThirteen.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 59791), ProxyPortTextBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 60294), ProxyUserTextBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 62429), ProxyPasswordTextBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 62985), ProxyHostTextBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 60756), CStr(AppSettings.BoolToShort(CheckBoxTwentyOne.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 60285), CStr(AppSettings.BoolToShort(FourthCheckBox2.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 61149), LogFileNameTextBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 62481), FirstTextBox2.Text)
            ' Writes the EnableLogging value set from EnableSyncCheckBox above, not a control
            ' value, so the line that sets it must stay first.
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 58490), System.Convert.ToString(AppSettings.BoolToShort(AppSettings.EnableLogging)))
            ' These values repeat into the INI file the same text and flags that were just set as
            ' AppSettings properties, so both places hold the same values after a successful save.
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 57546), FourthValueBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 60877), ThirdValueBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 61056), PasswordBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 63037), SenderNameBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 58943), FirstValueBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 61510), FifthValueBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 61779), CStr(AppSettings.BoolToShort(DeleteAfterSyncCheckBox.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 59812), System.Convert.ToString(IntervalNumeric.Value))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 59227), System.Convert.ToString(AppSettings.BoolToShort(AutoStartCheckBox.Checked)))
            ' The raw text is written to the file before it is converted on the next line. If the
            ' conversion fails, the file keeps this text and the property is left unchanged.
            settingsIni.WriteString(StringDecoder.DecodeString("", 62805), StringDecoder.DecodeString("", 60213), MaxBytesBox.Text)
            ' CInt on a string parses with the current culture and rounds fractions. Empty or
            ' non-numeric text throws, and the Catch then skips every write that follows.
            AppSettings.RetryCount = CInt(MaxBytesBox.Text)
            ' This and the following writes to this section store, in order, several free-text
            ' boxes and two combo indexes as strings.
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 63300), System.Convert.ToString(FileNameBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 63347), System.Convert.ToString(EighthValueBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 63119), System.Convert.ToString(NinthValueBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 59707), System.Convert.ToString(FirstTextBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 63603), System.Convert.ToString(TenthValueBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 57544), System.Convert.ToString(SeventhValueBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 59221), System.Convert.ToString(SelectionComboBox2.SelectedIndex))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 61636), System.Convert.ToString(ThirdComboBox2.SelectedIndex))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60055), System.Convert.ToString(EleventhValueBox.Text))
            ' Saves the control's displayed Text rather than its Decimal Value, so the stored form
            ' is whatever the control currently shows.
            settingsIni.WriteString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 57930), System.Convert.ToString(FirstNumericUpDown.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 59679), System.Convert.ToString(FourthTextBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 57507), System.Convert.ToString(ThirdTextBox2.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 62125), System.Convert.ToString(SixthTextBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 63130), System.Convert.ToString(SeventhTextBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 62616), System.Convert.ToString(FifthTextBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 60459), System.Convert.ToString(AppSettings.BoolToShort(FifthCheckBox2.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 58180), System.Convert.ToString(AppSettings.BoolToShort(SeventhCheckBox2.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 62012), System.Convert.ToString(AppSettings.BoolToShort(EighthCheckBox2.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 61613), System.Convert.ToString(AppSettings.BoolToShort(SixthCheckBox.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60531), System.Convert.ToString(ThirdNumericUpDown.Text))
            ' Saves the displayed text of CountUpDown, not its numeric value, under its own
            ' section.
            settingsIni.WriteString(StringDecoder.DecodeString("", 62162), StringDecoder.DecodeString("", 57583), System.Convert.ToString(CountUpDown.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62162), StringDecoder.DecodeString("", 57550), CStr(AppSettings.BoolToShort(EleventhCheckBox2.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 62241), System.Convert.ToString(AppSettings.BoolToShort(FifthGroupCheckOne.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 57798), System.Convert.ToString(AppSettings.BoolToShort(TwentySecondCheckBox.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60528), System.Convert.ToString(AppSettings.BoolToShort(TwentyThirdCheckBox.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 61510), System.Convert.ToString(AppSettings.BoolToShort(AutoSaveCheck.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 61457), System.Convert.ToString(AppSettings.BoolToShort(CheckBoxOne.Checked)))
            ' The FTP user, password and host are stored as typed, alongside the text of
            ' TextBoxOne, in this section.
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 58285), FtpUserBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60692), FtpPasswordBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60709), FtpHostBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 59796), TextBoxOne.Text)
            ' These writes group two flags, three text boxes, a numeric value and a folder path
            ' under one section.
            settingsIni.WriteString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 59009), CStr(AppSettings.BoolToShort(TwentyFirstCheckBox.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 62563), CStr(AppSettings.BoolToShort(TwentiethCheckBox.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 63659), PasswordTextBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 57487), ThirdTextBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 58908), ResultTextBox.Text)
            settingsIni.WriteString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 58871), CStr(FourthNumericInput.Value))
            settingsIni.WriteString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 59860), OutputFolderBox.Text)
            ' Section 59046 also receives the two time pickers. Their values are converted by
            ' AppSettings.ToDayNumber, the same conversion used for the date pickers.
            settingsIni.WriteString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59432), CStr(AppSettings.BoolToShort(SixthGroupCheckOne.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63680), CStr(AppSettings.BoolToShort(WrapCheck.Checked)))
            ' The time pickers pass through AppSettings.ToDayNumber like the date pickers, so only
            ' what that conversion keeps is stored.
            settingsIni.WriteString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 62736), CStr(AppSettings.ToDayNumber(StartTimePicker.Value)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 57698), CStr(AppSettings.ToDayNumber(EndTimePicker.Value)))
            ' Folder and zoom text are saved as typed. The flags here go through BoolToShort and
            ' the numeric value through Convert.ToString.
            settingsIni.WriteString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 60362), System.Convert.ToString(FirstFolderBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 59913), System.Convert.ToString(CustomZoomTextBox.Text))
            settingsIni.WriteString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 63474), System.Convert.ToString(AppSettings.BoolToShort(TenthCheckBox.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 58128), System.Convert.ToString(AppSettings.BoolToShort(FirstCheckBox2.Checked)))
            settingsIni.WriteString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 59454), System.Convert.ToString(ThirdNumericInput.Value))
            ' The flag is always written. The two related keys below are overwritten only when it
            ' is off.
            settingsIni.WriteString(StringDecoder.DecodeString("", 59630), StringDecoder.DecodeString("", 58474), System.Convert.ToString(AppSettings.BoolToShort(ThirteenthCheckBox.Checked)))
            ' When the box is checked, the two keys keep whatever value they already had in the
            ' file. When it is unchecked, both are reset to the same decoded constant.
            If Not ThirteenthCheckBox.Checked Then
                settingsIni.WriteString(StringDecoder.DecodeString("", 59630), StringDecoder.DecodeString("", 58386), StringDecoder.DecodeString("", 62511))
                settingsIni.WriteString(StringDecoder.DecodeString("", 59630), StringDecoder.DecodeString("", 62174), StringDecoder.DecodeString("", 62511))
            End If
            ' Both combo indexes are stored as strings, so no selection is saved as "-1".
            settingsIni.WriteString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 57444), System.Convert.ToString(OutlookVersionComboBox.SelectedIndex))
            settingsIni.WriteString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 58914), System.Convert.ToString(SecondComboBox.SelectedIndex))
            settingsIni.WriteString(StringDecoder.DecodeString("", 57812), StringDecoder.DecodeString("", 62422), CStr(AppSettings.BoolToShort(ShowGridCheck.Checked)))
            ' File.WriteAllText creates the file or replaces it entirely, so the file holds
            ' exactly the trimmed box text, UTF-8 encoded. An empty box leaves an empty file
            ' rather than removing it.
            System.IO.File.WriteAllText(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 59973), RetryDelayTextBox.Text.Trim)
            ' The code list starts with the separator string decoded from 60849. Each accepted
            ' code is then followed by the same separator, so every code is enclosed on both
            ' sides.
            Dim codeList As String = StringDecoder.DecodeString("", 60849)
            ' The six-element array is replaced by each Split result, so its size does not limit
            ' how many fields a line may have.
            Dim parts(5) As String
            Dim text As String = RetryDelayTextBox.Text.Trim
            ' Lines are split on line feeds only. In text with CR LF line ends, each line except
            ' the last keeps a trailing carriage return.
            Dim lineBreak() As Char = {Chr(10)}
            ' Empty text splits into one empty line, which the length test skips, so the list
            ' stays as just the leading separator.
            Dim lines() As String = text.Split(lineBreak)
            Dim index As Integer
            For index = 0 To lines.Length - 1
                Dim line As String = CType(lines(index), String)
                ' Lines of three characters or fewer, such as blank lines or a stray carriage
                ' return, are ignored rather than treated as an error.
                If Len(line) > 3 Then
                    Dim pipe() As Char = {"|"c}
                    ' Only the text before the first pipe is used as the code. A line with no pipe
                    ' uses the whole line.
                    parts = line.Split(pipe)
                    ' Any non-numeric first field makes the whole list invalid. The codes gathered
                    ' so far are discarded and the loop stops at the first bad line.
                    If Not IsNumeric(parts(0)) Then
                        ' The failure value replaces the list entirely, so nothing from the
                        ' earlier valid lines is stored.
                        codeList = StringDecoder.DecodeString("", 62633)
                        GoTo OUT0
                    Else
                        ' For the text "12|a" on one line and "7|b" on the next, the result is the
                        ' separator, 12, the separator, 7 and the separator once more.
                        codeList = codeList & parts(0) & StringDecoder.DecodeString("", 60849)
                    End If
                End If
            Next
OUT0:
            ' Stores either the built list or the failure value. Both paths of the loop arrive
            ' here, including the early jump.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61744)) = codeList
            ' When no radio is checked, the default decoded from 62070 is saved. Otherwise the
            ' first checked radio in the order Medium, Small, Large decides the value.
            Dim currMeth As String = StringDecoder.DecodeString("", 62070)
            If MediumRadio.Checked Then
                currMeth = StringDecoder.DecodeString("", 59572)
            ElseIf SmallRadio.Checked Then
                currMeth = StringDecoder.DecodeString("", 58864)
            ElseIf LargeRadio.Checked Then
                currMeth = StringDecoder.DecodeString("", 57582)
            End If
            settingsIni.WriteString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 59345), currMeth)
            ' The variable is reset before the second group, so the size choice above cannot carry
            ' over when no zoom radio is checked.
            currMeth = StringDecoder.DecodeString("", 62070)
            ' Checks ZoomWidthRadio, then ZoomFitRadio, then ZoomActualRadio, and the first one
            ' checked decides the stored value.
            If ZoomWidthRadio.Checked Then
                currMeth = StringDecoder.DecodeString("", 60533)
            ElseIf ZoomFitRadio.Checked Then
                currMeth = StringDecoder.DecodeString("", 58321)
            ElseIf ZoomActualRadio.Checked Then
                currMeth = StringDecoder.DecodeString("", 62381)
            End If
            settingsIni.WriteString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 60447), currMeth)
            ' The reload runs only when _isDirty is set, and only after every write above has
            ' succeeded. Any exception earlier jumps past it.
            If _isDirty Then
                MsgBox(StringDecoder.DecodeString("", 63000), MsgBoxStyle.Information)
                ' Clearing first means that after LoadEntries the collection holds no entries from
                ' before the save.
                AppSettings.Entries.Clear()
                AppSettings.LoadEntries()
            End If
            settingsIni = Nothing
        Catch ex As Exception
            ' Err.Description carries the caught exception's message. No write made before the
            ' failure is rolled back.
            MsgBox(StringDecoder.DecodeString("", 59150) & Err.Description)
        End Try
        ' This runs after the Try block whether or not an exception was caught, so this setting is
        ' reset on both paths.
        AppSettings.SettingValue(StringDecoder.DecodeString("", 57403)) = ""
        Exit Sub
    End Sub
End Class
