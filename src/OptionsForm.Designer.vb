Partial Class OptionsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTab2 As System.Windows.Forms.TabPage
    Friend WithEvents PrimaryButton As System.Windows.Forms.Button
    Friend WithEvents EnableCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FirstGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FirstOptionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SecondOptionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ThirdOptionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EnableSyncCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FirstValueBox As System.Windows.Forms.TextBox
    Friend WithEvents ColorSampleLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdValueBox As System.Windows.Forms.TextBox
    Friend WithEvents AccountLabel As System.Windows.Forms.Label
    Friend WithEvents FourthValueBox As System.Windows.Forms.TextBox
    Friend WithEvents FileLabel As System.Windows.Forms.Label
    Friend WithEvents FifthValueBox As System.Windows.Forms.TextBox
    Friend WithEvents FifthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SecondGroup2 As System.Windows.Forms.GroupBox
    Friend WithEvents SecondGroupCheckOne As System.Windows.Forms.CheckBox
    Friend WithEvents SecondGroupCheckTwo As System.Windows.Forms.CheckBox
    Friend WithEvents SecondGroupCheckThree As System.Windows.Forms.CheckBox
    Friend WithEvents ThirdGroup2 As System.Windows.Forms.GroupBox
    Friend WithEvents SixthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FirstNumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IntervalLabel As System.Windows.Forms.Label
    Friend WithEvents IntervalNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecondTab As System.Windows.Forms.TabPage
    Friend WithEvents FourthGroup As System.Windows.Forms.GroupBox
    Friend WithEvents EighthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FileNameBox As System.Windows.Forms.TextBox
    Friend WithEvents NinthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecondButton3 As System.Windows.Forms.Button
    Friend WithEvents TenthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SeventhValueBox As System.Windows.Forms.TextBox
    Friend WithEvents EleventhCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents TwelfthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents EighthValueBox As System.Windows.Forms.TextBox
    Friend WithEvents SelectionComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ThirteenthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents NinthValueBox As System.Windows.Forms.TextBox
    Friend WithEvents FourteenthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents TenthValueBox As System.Windows.Forms.TextBox
    Friend WithEvents FolderDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ThirdButton As System.Windows.Forms.Button
    Friend WithEvents FifteenthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents EleventhValueBox As System.Windows.Forms.TextBox
    Friend WithEvents FourthButton As System.Windows.Forms.Button
    Friend WithEvents FifthGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FifthGroupCheckOne As System.Windows.Forms.CheckBox
    Friend WithEvents FifthGroupCheckTwo As System.Windows.Forms.CheckBox
    Friend WithEvents FifthGroupCheckThree As System.Windows.Forms.CheckBox
    Friend WithEvents SixthGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ThirdTab As System.Windows.Forms.TabPage
    Friend WithEvents SeventhGroup As System.Windows.Forms.GroupBox
    Friend WithEvents EighthGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FifthButton As System.Windows.Forms.Button
    Friend WithEvents SixteenthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FirstFolderBox As System.Windows.Forms.TextBox
    Friend WithEvents SixthGroupCheckOne As System.Windows.Forms.CheckBox
    Friend WithEvents SixthGroupCheckTwo As System.Windows.Forms.CheckBox
    Friend WithEvents SeventeenthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FourthNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents FourthTab As System.Windows.Forms.TabPage
    Friend WithEvents EighteenthCaptionLabel As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeState()
        Me._components = New System.ComponentModel.Container
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.MainTabControl = New System.Windows.Forms.TabControl
        Me.NavigationTree = New System.Windows.Forms.TreeView
        Me.PrimaryButton = New System.Windows.Forms.Button
        Me.GeneralTab2 = New System.Windows.Forms.TabPage
        Me.TabPageFive = New System.Windows.Forms.TabPage
        Me.SecondTab = New System.Windows.Forms.TabPage
        Me.ThirdTab = New System.Windows.Forms.TabPage
        Me.FourthTab = New System.Windows.Forms.TabPage
        Me.FirstTabPage = New System.Windows.Forms.TabPage
        Me.SecondTabPage = New System.Windows.Forms.TabPage
        Me.TabPageSix = New System.Windows.Forms.TabPage
        Me.LogTab = New System.Windows.Forms.TabPage
        Me.AdvancedTab = New System.Windows.Forms.TabPage
        Me.TabPageEight = New System.Windows.Forms.TabPage
        Me.TabPageOne = New System.Windows.Forms.TabPage
        Me.TabPageTwo = New System.Windows.Forms.TabPage
        Me.TabPageThree = New System.Windows.Forms.TabPage
        Me.TabPageSeven = New System.Windows.Forms.TabPage
        Me.TabPageFour = New System.Windows.Forms.TabPage
        Me.EnableCheck = New System.Windows.Forms.CheckBox
        Me.SecondGroup2 = New System.Windows.Forms.GroupBox
        Me.SecondGroupCheckOne = New System.Windows.Forms.CheckBox
        Me.SecondGroupCheckTwo = New System.Windows.Forms.CheckBox
        Me.SecondGroupCheckThree = New System.Windows.Forms.CheckBox
        Me.ThirdGroup2 = New System.Windows.Forms.GroupBox
        Me.SixthCaptionLabel = New System.Windows.Forms.Label
        Me.FirstNumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.IntervalLabel = New System.Windows.Forms.Label
        Me.IntervalNumeric = New System.Windows.Forms.NumericUpDown
        Me.FirstOptionCheck = New System.Windows.Forms.CheckBox
        Me.SecondOptionCheck = New System.Windows.Forms.CheckBox
        Me.ThirdOptionCheck = New System.Windows.Forms.CheckBox
        Me.EnableSyncCheckBox = New System.Windows.Forms.CheckBox
        Me.FirstValueBox = New System.Windows.Forms.TextBox
        Me.ColorSampleLabel = New System.Windows.Forms.Label
        Me.PasswordBox = New System.Windows.Forms.TextBox
        Me.SecondCaptionLabel = New System.Windows.Forms.Label
        Me.ThirdValueBox = New System.Windows.Forms.TextBox
        Me.AccountLabel = New System.Windows.Forms.Label
        Me.FourthValueBox = New System.Windows.Forms.TextBox
        Me.FileLabel = New System.Windows.Forms.Label
        Me.FifthValueBox = New System.Windows.Forms.TextBox
        Me.FifthCaptionLabel = New System.Windows.Forms.Label
        Me.FourthGroup = New System.Windows.Forms.GroupBox
        Me.EighthCaptionLabel = New System.Windows.Forms.Label
        Me.FileNameBox = New System.Windows.Forms.TextBox
        Me.NinthCaptionLabel = New System.Windows.Forms.Label
        Me.ThirdNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.SecondButton3 = New System.Windows.Forms.Button
        Me.TenthCaptionLabel = New System.Windows.Forms.Label
        Me.SeventhValueBox = New System.Windows.Forms.TextBox
        Me.EleventhCaptionLabel = New System.Windows.Forms.Label
        Me.TwelfthCaptionLabel = New System.Windows.Forms.Label
        Me.EighthValueBox = New System.Windows.Forms.TextBox
        Me.SelectionComboBox2 = New System.Windows.Forms.ComboBox
        Me.ThirteenthCaptionLabel = New System.Windows.Forms.Label
        Me.NinthValueBox = New System.Windows.Forms.TextBox
        Me.FourteenthCaptionLabel = New System.Windows.Forms.Label
        Me.TenthValueBox = New System.Windows.Forms.TextBox
        Me.ThirdButton = New System.Windows.Forms.Button
        Me.FifteenthCaptionLabel = New System.Windows.Forms.Label
        Me.EleventhValueBox = New System.Windows.Forms.TextBox
        Me.FourthButton = New System.Windows.Forms.Button
        Me.FifthGroup = New System.Windows.Forms.GroupBox
        Me.FifthGroupCheckOne = New System.Windows.Forms.CheckBox
        Me.FifthGroupCheckTwo = New System.Windows.Forms.CheckBox
        Me.FifthGroupCheckThree = New System.Windows.Forms.CheckBox
        Me.SixthGroup = New System.Windows.Forms.GroupBox
        Me.SeventhGroup = New System.Windows.Forms.GroupBox
        Me.EighthGroup = New System.Windows.Forms.GroupBox
        Me.FifthButton = New System.Windows.Forms.Button
        Me.SixteenthCaptionLabel = New System.Windows.Forms.Label
        Me.FirstFolderBox = New System.Windows.Forms.TextBox
        Me.SixthGroupCheckOne = New System.Windows.Forms.CheckBox
        Me.SixthGroupCheckTwo = New System.Windows.Forms.CheckBox
        Me.SeventeenthCaptionLabel = New System.Windows.Forms.Label
        Me.FourthNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.ThirdComboBox2 = New System.Windows.Forms.ComboBox
        Me.ThirteenthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.FourteenthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.FifteenthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.SixteenthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.NotifyCheckBox = New System.Windows.Forms.CheckBox
        Me.EighteenthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.NineteenthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.SecondNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.ResultTextBox = New System.Windows.Forms.TextBox
        Me.SixthButton = New System.Windows.Forms.Button
        Me.EleventhTextBox = New System.Windows.Forms.TextBox
        Me.SixteenthLabel = New System.Windows.Forms.Label
        Me.WeekendCodeBox = New System.Windows.Forms.TextBox
        Me.SecondaryButton = New System.Windows.Forms.Button
        Me.SenderNameBox = New System.Windows.Forms.TextBox
        Me.OutlookQueueCheck = New System.Windows.Forms.CheckBox
        Me.WebSyncQueueCheck = New System.Windows.Forms.CheckBox
        Me.EighteenthCaptionLabel = New System.Windows.Forms.Label
        Me.FirstNumericInput = New System.Windows.Forms.NumericUpDown
        Me.FirstLabel = New System.Windows.Forms.Label
        Me.SecondNumericInput = New System.Windows.Forms.NumericUpDown
        Me.FirstGroupBox = New System.Windows.Forms.GroupBox
        Me.FirstCheckBox = New System.Windows.Forms.CheckBox
        Me.EnableAdvancedCheck = New System.Windows.Forms.CheckBox
        Me.SecondOptionCheckBox = New System.Windows.Forms.CheckBox
        Me.SecondGroupBox2 = New System.Windows.Forms.GroupBox
        Me.ProxyDefaultCheck = New System.Windows.Forms.CheckBox
        Me.DrawSeriesSingleCheck = New System.Windows.Forms.CheckBox
        Me.AutoStartCheckBox = New System.Windows.Forms.CheckBox
        Me.ManualSyncCheckBox = New System.Windows.Forms.CheckBox
        Me.WeekNumCustomPicker = New System.Windows.Forms.DateTimePicker
        Me.CustomizeButton = New System.Windows.Forms.Button
        Me.EmailAskCheck = New System.Windows.Forms.CheckBox
        Me.StartTimePicker = New System.Windows.Forms.DateTimePicker
        Me.EndTimePicker = New System.Windows.Forms.DateTimePicker
        Me.HideEmptyGroupsCheck = New System.Windows.Forms.CheckBox
        Me.HideEmptyResourcesCheck = New System.Windows.Forms.CheckBox
        Me.MonthStartDayCombo = New System.Windows.Forms.ComboBox
        Me.EventRemindersDismissCheck = New System.Windows.Forms.CheckBox
        Me.FilterIntervalKeyPress = New System.Windows.Forms.GroupBox
        Me.ThirdGroupBox2 = New System.Windows.Forms.GroupBox
        Me.FourthCheckBox = New System.Windows.Forms.CheckBox
        Me.FourthGroupBox2 = New System.Windows.Forms.GroupBox
        Me.FifthCheckBox = New System.Windows.Forms.CheckBox
        Me.CompactViewCheck = New System.Windows.Forms.CheckBox
        Me.FirstTextBox = New System.Windows.Forms.TextBox
        Me.SecondLabel = New System.Windows.Forms.Label
        Me.SeventhCheckBox = New System.Windows.Forms.CheckBox
        Me.FifthGroupBox2 = New System.Windows.Forms.GroupBox
        Me.FirstComboBox = New System.Windows.Forms.ComboBox
        Me.ThirdLabel = New System.Windows.Forms.Label
        Me.EighthCheckBox = New System.Windows.Forms.CheckBox
        Me.NinthCheckBox = New System.Windows.Forms.CheckBox
        Me.TenthCheckBox = New System.Windows.Forms.CheckBox
        Me.EleventhCheckBox = New System.Windows.Forms.CheckBox
        Me.SecureConnectionCheck = New System.Windows.Forms.CheckBox
        Me.ThirteenthCheckBox = New System.Windows.Forms.CheckBox
        Me.FourteenthCheckBox = New System.Windows.Forms.CheckBox
        Me.FifteenthCheckBox = New System.Windows.Forms.CheckBox
        Me.FourthLabel = New System.Windows.Forms.Label
        Me.ThirdNumericInput = New System.Windows.Forms.NumericUpDown
        Me.SixteenthCheckBox = New System.Windows.Forms.CheckBox
        Me.FifthLabel = New System.Windows.Forms.Label
        Me.OutlookVersionComboBox = New System.Windows.Forms.ComboBox
        Me.ThirdComboBox = New System.Windows.Forms.ComboBox
        Me.SixthLabel = New System.Windows.Forms.Label
        Me.SeventeenthCheckBox = New System.Windows.Forms.CheckBox
        Me.EighteenthCheckBox = New System.Windows.Forms.CheckBox
        Me.NineteenthCheckBox = New System.Windows.Forms.CheckBox
        Me.SeventhGroupBox = New System.Windows.Forms.GroupBox
        Me.RetryLabel = New System.Windows.Forms.Label
        Me.ThirtiethCheckBox = New System.Windows.Forms.CheckBox
        Me.ThirtyFirstCheckBox = New System.Windows.Forms.CheckBox
        Me.EighthGroupBox = New System.Windows.Forms.GroupBox
        Me.ThirtySecondCheckBox = New System.Windows.Forms.CheckBox
        Me.ThirtyThirdCheckBox = New System.Windows.Forms.CheckBox
        Me.ThirteenthLabel = New System.Windows.Forms.Label
        Me.ThirtyFourthCheckBox = New System.Windows.Forms.CheckBox
        Me.ThirtyFifthCheckBox = New System.Windows.Forms.CheckBox
        Me.SixthGroupBox = New System.Windows.Forms.GroupBox
        Me.PasswordTextBox = New System.Windows.Forms.TextBox
        Me.ThirdTextBox = New System.Windows.Forms.TextBox
        Me.SeventhLabel = New System.Windows.Forms.Label
        Me.EighthLabel = New System.Windows.Forms.Label
        Me.TwentiethCheckBox = New System.Windows.Forms.CheckBox
        Me.NinthLabel = New System.Windows.Forms.Label
        Me.FourthNumericInput = New System.Windows.Forms.NumericUpDown
        Me.FirstButton = New System.Windows.Forms.Button
        Me.TwentyFirstCheckBox = New System.Windows.Forms.CheckBox
        Me.TwentySecondCheckBox = New System.Windows.Forms.CheckBox
        Me.TwentyThirdCheckBox = New System.Windows.Forms.CheckBox
        Me.TwentyFourthCheckBox = New System.Windows.Forms.CheckBox
        Me.TwentyFifthCheckBox = New System.Windows.Forms.CheckBox
        Me.TwentySixthCheckBox = New System.Windows.Forms.CheckBox
        Me.TwentySeventhCheckBox = New System.Windows.Forms.CheckBox
        Me.FourthComboBox = New System.Windows.Forms.ComboBox
        Me.FifthComboBox = New System.Windows.Forms.ComboBox
        Me.DetailsLabel = New System.Windows.Forms.Label
        Me.TwentyEighthCheckBox = New System.Windows.Forms.CheckBox
        Me.EleventhLabel = New System.Windows.Forms.Label
        Me.SixthComboBox = New System.Windows.Forms.ComboBox
        Me.FifthNumericInput = New System.Windows.Forms.NumericUpDown
        Me.TwentyNinthCheckBox = New System.Windows.Forms.CheckBox
        Me.GeneralGroup = New System.Windows.Forms.GroupBox
        Me.AutoLoadCheck = New System.Windows.Forms.CheckBox
        Me.AddCheckBox = New System.Windows.Forms.CheckBox
        Me.EditCheckBox = New System.Windows.Forms.CheckBox
        Me.DeleteCheckBox = New System.Windows.Forms.CheckBox
        Me.ViewCheckBox = New System.Windows.Forms.CheckBox
        Me.DeleteAfterSyncCheckBox = New System.Windows.Forms.CheckBox
        Me.ImportCheckBox = New System.Windows.Forms.CheckBox
        Me.PrintCheckBox = New System.Windows.Forms.CheckBox
        Me.SaveCheckBox = New System.Windows.Forms.CheckBox
        Me.LockCheckBox = New System.Windows.Forms.CheckBox
        Me.TextColorLabel = New System.Windows.Forms.Label
        Me.LinkColorLabel = New System.Windows.Forms.Label
        Me.HeaderColorLabel = New System.Windows.Forms.Label
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.HintLabel = New System.Windows.Forms.Label
        Me.MaxRowsBox = New System.Windows.Forms.TextBox
        Me.MaxBytesBox = New System.Windows.Forms.TextBox
        Me.WidthLabel = New System.Windows.Forms.Label
        Me.HeightLabel = New System.Windows.Forms.Label
        Me.AdvancedGroup = New System.Windows.Forms.GroupBox
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.SizeLabel = New System.Windows.Forms.Label
        Me.ThemeComboBox = New System.Windows.Forms.ComboBox
        Me.ShowGridCheck = New System.Windows.Forms.CheckBox
        Me.SnapCheck = New System.Windows.Forms.CheckBox
        Me.WrapCheck = New System.Windows.Forms.CheckBox
        Me.TimeoutTextBox = New System.Windows.Forms.TextBox
        Me.TimeoutLabel = New System.Windows.Forms.Label
        Me.LanguageComboBox = New System.Windows.Forms.ComboBox
        Me.LanguageLabel = New System.Windows.Forms.Label
        Me.RetryCountUpDown = New System.Windows.Forms.NumericUpDown
        Me.AutoSaveCheck = New System.Windows.Forms.CheckBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.OutputFolderBox = New System.Windows.Forms.TextBox
        Me.ProxyCheck = New System.Windows.Forms.CheckBox
        Me.ProxyAuthCheck = New System.Windows.Forms.CheckBox
        Me.SmallRadio = New System.Windows.Forms.RadioButton
        Me.MediumRadio = New System.Windows.Forms.RadioButton
        Me.LargeRadio = New System.Windows.Forms.RadioButton
        Me.ZoomFitRadio = New System.Windows.Forms.RadioButton
        Me.ZoomActualRadio = New System.Windows.Forms.RadioButton
        Me.ZoomWidthRadio = New System.Windows.Forms.RadioButton
        Me.ZoomHeightRadio = New System.Windows.Forms.RadioButton
        Me.ZoomCustomRadio = New System.Windows.Forms.RadioButton
        Me.CancelButton = New System.Windows.Forms.Button
        Me.CustomZoomTextBox = New System.Windows.Forms.TextBox
        Me.ZoomLabel = New System.Windows.Forms.Label
        Me.ZoomUnitLabel = New System.Windows.Forms.Label
        Me.ZoomUpDown = New System.Windows.Forms.NumericUpDown
        Me.AutoSaveCheck2 = New System.Windows.Forms.CheckBox
        Me.ResetButton = New System.Windows.Forms.Button
        Me.ArchiveFolderBox = New System.Windows.Forms.TextBox
        Me.ButtonPanel = New System.Windows.Forms.Panel
        Me.FooterPanel = New System.Windows.Forms.Panel
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.TextBoxOne = New System.Windows.Forms.TextBox
        Me.LabelOne = New System.Windows.Forms.Label
        Me.CheckBoxOne = New System.Windows.Forms.CheckBox
        Me.FtpPasswordBox = New System.Windows.Forms.TextBox
        Me.FtpUserBox = New System.Windows.Forms.TextBox
        Me.LabelTwo = New System.Windows.Forms.Label
        Me.LabelThree = New System.Windows.Forms.Label
        Me.LabelFour = New System.Windows.Forms.Label
        Me.FtpHostBox = New System.Windows.Forms.TextBox
        Me.CheckBoxTwo = New System.Windows.Forms.CheckBox
        Me.LabelFive = New System.Windows.Forms.Label
        Me.TextBoxFive = New System.Windows.Forms.TextBox
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker
        Me.LabelSix = New System.Windows.Forms.Label
        Me.CheckBoxThree = New System.Windows.Forms.CheckBox
        Me.TextBoxSix = New System.Windows.Forms.TextBox
        Me.TextBoxSeven = New System.Windows.Forms.TextBox
        Me.CheckBoxFour = New System.Windows.Forms.CheckBox
        Me.CheckBoxFive = New System.Windows.Forms.CheckBox
        Me.RetryDelayTextBox = New System.Windows.Forms.TextBox
        Me.LabelTen = New System.Windows.Forms.Label
        Me.CountUpDown = New System.Windows.Forms.NumericUpDown
        Me.CheckBoxSix = New System.Windows.Forms.CheckBox
        Me.LabelEleven = New System.Windows.Forms.Label
        Me.CheckBoxSeven = New System.Windows.Forms.CheckBox
        Me.LabelTwelve = New System.Windows.Forms.Label
        Me.SelectionComboBox = New System.Windows.Forms.ComboBox
        Me.CheckBoxEight = New System.Windows.Forms.CheckBox
        Me.CheckBoxNine = New System.Windows.Forms.CheckBox
        Me.CheckBoxTen = New System.Windows.Forms.CheckBox
        Me.CheckBoxEleven = New System.Windows.Forms.CheckBox
        Me.ThirdGroupBox = New System.Windows.Forms.GroupBox
        Me.CheckBoxTwelve = New System.Windows.Forms.CheckBox
        Me.FourthGroupBox = New System.Windows.Forms.GroupBox
        Me.SecondButton = New System.Windows.Forms.Button
        Me.CheckBoxThirteen = New System.Windows.Forms.CheckBox
        Me.LabelThirteen = New System.Windows.Forms.Label
        Me.LabelFourteen = New System.Windows.Forms.Label
        Me.ProxyPortTextBox = New System.Windows.Forms.TextBox
        Me.ProxyHostTextBox = New System.Windows.Forms.TextBox
        Me.LabelFifteen = New System.Windows.Forms.Label
        Me.ProxyUserTextBox = New System.Windows.Forms.TextBox
        Me.LabelSixteen = New System.Windows.Forms.Label
        Me.ProxyPasswordTextBox = New System.Windows.Forms.TextBox
        Me.FifthGroupBox = New System.Windows.Forms.GroupBox
        Me.SixthGroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBoxFourteen = New System.Windows.Forms.CheckBox
        Me.CertificateCheckBox = New System.Windows.Forms.CheckBox
        Me.CheckBoxSixteen = New System.Windows.Forms.CheckBox
        Me.CheckBoxSeventeen = New System.Windows.Forms.CheckBox
        Me.CheckBoxEighteen = New System.Windows.Forms.CheckBox
        Me.AdvancedCheckBox = New System.Windows.Forms.CheckBox
        Me.CheckBoxTwenty = New System.Windows.Forms.CheckBox
        Me.CheckBoxTwentyOne = New System.Windows.Forms.CheckBox
        Me.CheckBoxTwentyTwo = New System.Windows.Forms.CheckBox
        Me.CheckBoxTwentyThree = New System.Windows.Forms.CheckBox
        Me.FirstCheckBox2 = New System.Windows.Forms.CheckBox
        Me.SecondCheckBox = New System.Windows.Forms.CheckBox
        Me.ThirdCheckBox = New System.Windows.Forms.CheckBox
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.MainCheckBox = New System.Windows.Forms.CheckBox
        Me.FirstComboBox2 = New System.Windows.Forms.ComboBox
        Me.FirstTextBox2 = New System.Windows.Forms.TextBox
        Me.LogFileNameTextBox = New System.Windows.Forms.TextBox
        Me.FourthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.FirstNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.FirstButton2 = New System.Windows.Forms.Button
        Me.SecondButton2 = New System.Windows.Forms.Button
        Me.ThirdTextBox2 = New System.Windows.Forms.TextBox
        Me.FourthTextBox = New System.Windows.Forms.TextBox
        Me.FifthTextBox = New System.Windows.Forms.TextBox
        Me.FifthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.ThirdButton2 = New System.Windows.Forms.Button
        Me.SixthTextBox = New System.Windows.Forms.TextBox
        Me.SeventhTextBox = New System.Windows.Forms.TextBox
        Me.SixthCheckBox = New System.Windows.Forms.CheckBox
        Me.SeventhCheckBox2 = New System.Windows.Forms.CheckBox
        Me.EighthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.EighthTextBox = New System.Windows.Forms.TextBox
        Me.NinthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.TenthCheckBox2 = New System.Windows.Forms.CheckBox
        Me.AuthMethodLabel = New System.Windows.Forms.Label
        Me.AuthTokenTextBox = New System.Windows.Forms.TextBox
        Me.FourthButton2 = New System.Windows.Forms.Button
        Me.FifthButton2 = New System.Windows.Forms.Button
        Me.EleventhCheckBox2 = New System.Windows.Forms.CheckBox
        Me.TwelfthCheckBox = New System.Windows.Forms.CheckBox
        Me.SecondComboBox = New System.Windows.Forms.ComboBox
        Me.IconList = New System.Windows.Forms.ImageList(Me._components)
        Me.ColorPicker = New System.Windows.Forms.ColorDialog
        Me.FolderDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog
        Me.MainTabs.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.GeneralTab2.SuspendLayout()
        Me.TabPageFive.SuspendLayout()
        Me.SecondTab.SuspendLayout()
        Me.ThirdTab.SuspendLayout()
        Me.FourthTab.SuspendLayout()
        Me.FirstTabPage.SuspendLayout()
        Me.SecondTabPage.SuspendLayout()
        Me.TabPageSix.SuspendLayout()
        Me.LogTab.SuspendLayout()
        Me.AdvancedTab.SuspendLayout()
        Me.TabPageEight.SuspendLayout()
        Me.TabPageOne.SuspendLayout()
        Me.TabPageTwo.SuspendLayout()
        Me.TabPageThree.SuspendLayout()
        Me.TabPageSeven.SuspendLayout()
        Me.TabPageFour.SuspendLayout()
        Me.SecondGroup2.SuspendLayout()
        Me.ThirdGroup2.SuspendLayout()
        Me.FourthGroup.SuspendLayout()
        Me.FifthGroup.SuspendLayout()
        Me.SixthGroup.SuspendLayout()
        Me.SeventhGroup.SuspendLayout()
        Me.EighthGroup.SuspendLayout()
        Me.FirstGroupBox.SuspendLayout()
        Me.SecondGroupBox2.SuspendLayout()
        Me.FilterIntervalKeyPress.SuspendLayout()
        Me.ThirdGroupBox2.SuspendLayout()
        Me.FourthGroupBox2.SuspendLayout()
        Me.FifthGroupBox2.SuspendLayout()
        Me.SeventhGroupBox.SuspendLayout()
        Me.EighthGroupBox.SuspendLayout()
        Me.SixthGroupBox.SuspendLayout()
        Me.GeneralGroup.SuspendLayout()
        Me.AdvancedGroup.SuspendLayout()
        Me.ButtonPanel.SuspendLayout()
        Me.FooterPanel.SuspendLayout()
        Me.ThirdGroupBox.SuspendLayout()
        Me.FourthGroupBox.SuspendLayout()
        Me.FifthGroupBox.SuspendLayout()
        Me.SixthGroupBox2.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        CType(Me.FirstNumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IntervalNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThirdNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FourthNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FirstNumericInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondNumericInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThirdNumericInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FourthNumericInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FifthNumericInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RetryCountUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CountUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FirstNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.GeneralTab2)
        Me.MainTabs.Controls.Add(Me.TabPageFive)
        Me.MainTabs.Controls.Add(Me.SecondTab)
        Me.MainTabs.Controls.Add(Me.ThirdTab)
        Me.MainTabs.Controls.Add(Me.FourthTab)
        Me.MainTabs.Controls.Add(Me.FirstTabPage)
        Me.MainTabs.Controls.Add(Me.SecondTabPage)
        Me.MainTabs.Controls.Add(Me.TabPageSix)
        Me.MainTabs.Controls.Add(Me.LogTab)
        Me.MainTabs.Controls.Add(Me.AdvancedTab)
        Me.MainTabs.Controls.Add(Me.TabPageEight)
        Me.MainTabs.Controls.Add(Me.TabPageOne)
        Me.MainTabs.Controls.Add(Me.TabPageTwo)
        Me.MainTabs.Controls.Add(Me.TabPageThree)
        Me.MainTabs.Controls.Add(Me.TabPageSeven)
        Me.MainTabs.Controls.Add(Me.TabPageFour)
        Me.MainTabs.Location = New System.Drawing.Point(216, 8)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(560, 440)
        Me.MainTabs.TabIndex = 3
        Me.MainTabs.Visible = False
        '
        'MainTabControl
        '
        Me.MainTabControl.Location = New System.Drawing.Point(216, 8)
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.Size = New System.Drawing.Size(560, 440)
        Me.MainTabControl.TabIndex = 1
        '
        'NavigationTree
        '
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode1.Name = StringDecoder.DecodeString("", 61142)
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode2.Name = StringDecoder.DecodeString("", 60507)
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode3.Name = StringDecoder.DecodeString("", 57740)
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode4.Name = StringDecoder.DecodeString("", 62986)
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode5.Name = StringDecoder.DecodeString("", 59465)
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode6.Name = StringDecoder.DecodeString("", 62724)
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6})
        TreeNode7.Name = StringDecoder.DecodeString("", 61142)
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode8.Name = StringDecoder.DecodeString("", 59138)
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode9.Name = StringDecoder.DecodeString("", 61232)
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("", New System.Windows.Forms.TreeNode() {TreeNode8, TreeNode9})
        TreeNode10.Name = StringDecoder.DecodeString("", 59138)
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode11.Name = StringDecoder.DecodeString("", 63676)
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode12.Name = StringDecoder.DecodeString("", 59072)
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("", New System.Windows.Forms.TreeNode() {TreeNode11, TreeNode12})
        TreeNode13.Name = StringDecoder.DecodeString("", 63676)
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode14.Name = StringDecoder.DecodeString("", 63174)
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode15.Name = StringDecoder.DecodeString("", 58448)
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("", New System.Windows.Forms.TreeNode() {TreeNode14, TreeNode15})
        TreeNode16.Name = StringDecoder.DecodeString("", 63174)
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode17.Name = StringDecoder.DecodeString("", 60159)
        Dim TreeNode18 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode18.Name = StringDecoder.DecodeString("", 62767)
        Dim TreeNode19 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("")
        TreeNode19.Name = StringDecoder.DecodeString("", 59010)
        Dim TreeNode20 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("", New System.Windows.Forms.TreeNode() {TreeNode17, TreeNode18, TreeNode19})
        TreeNode20.Name = StringDecoder.DecodeString("", 60159)
        Me.NavigationTree.HideSelection = False
        Me.NavigationTree.Location = New System.Drawing.Point(8, 8)
        Me.NavigationTree.Name = "NavigationTree"
        Me.NavigationTree.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode7, TreeNode10, TreeNode13, TreeNode16, TreeNode20})
        Me.NavigationTree.Size = New System.Drawing.Size(200, 440)
        Me.NavigationTree.TabIndex = 0
        '
        'PrimaryButton
        '
        Me.PrimaryButton.Location = New System.Drawing.Point(686, 456)
        Me.PrimaryButton.Name = "PrimaryButton"
        Me.PrimaryButton.Size = New System.Drawing.Size(90, 26)
        Me.PrimaryButton.TabIndex = 2
        '
        'GeneralTab2
        '
        Me.GeneralTab2.Controls.Add(Me.EnableCheck)
        Me.GeneralTab2.Controls.Add(Me.SecondGroup2)
        Me.GeneralTab2.Controls.Add(Me.ThirdGroup2)
        Me.GeneralTab2.AutoScroll = True
        Me.GeneralTab2.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTab2.Name = StringDecoder.DecodeString("", 63676)
        Me.GeneralTab2.Size = New System.Drawing.Size(552, 414)
        Me.GeneralTab2.UseVisualStyleBackColor = True
        '
        'TabPageFive
        '
        Me.TabPageFive.Controls.Add(Me.FirstOptionCheck)
        Me.TabPageFive.Controls.Add(Me.SecondOptionCheck)
        Me.TabPageFive.Controls.Add(Me.ThirdOptionCheck)
        Me.TabPageFive.Controls.Add(Me.EnableSyncCheckBox)
        Me.TabPageFive.Controls.Add(Me.FirstValueBox)
        Me.TabPageFive.Controls.Add(Me.ColorSampleLabel)
        Me.TabPageFive.Controls.Add(Me.PasswordBox)
        Me.TabPageFive.Controls.Add(Me.SecondCaptionLabel)
        Me.TabPageFive.Controls.Add(Me.ThirdValueBox)
        Me.TabPageFive.Controls.Add(Me.AccountLabel)
        Me.TabPageFive.Controls.Add(Me.FourthValueBox)
        Me.TabPageFive.Controls.Add(Me.FileLabel)
        Me.TabPageFive.Controls.Add(Me.FifthValueBox)
        Me.TabPageFive.Controls.Add(Me.FifthCaptionLabel)
        Me.TabPageFive.AutoScroll = True
        Me.TabPageFive.Location = New System.Drawing.Point(4, 22)
        Me.TabPageFive.Name = StringDecoder.DecodeString("", 59072)
        Me.TabPageFive.Size = New System.Drawing.Size(552, 414)
        Me.TabPageFive.UseVisualStyleBackColor = True
        '
        'SecondTab
        '
        Me.SecondTab.Controls.Add(Me.FourthGroup)
        Me.SecondTab.Controls.Add(Me.FifthGroup)
        Me.SecondTab.Controls.Add(Me.SixthGroup)
        Me.SecondTab.AutoScroll = True
        Me.SecondTab.Location = New System.Drawing.Point(4, 22)
        Me.SecondTab.Name = StringDecoder.DecodeString("", 63174)
        Me.SecondTab.Size = New System.Drawing.Size(552, 414)
        Me.SecondTab.UseVisualStyleBackColor = True
        '
        'ThirdTab
        '
        Me.ThirdTab.Controls.Add(Me.SeventhGroup)
        Me.ThirdTab.Controls.Add(Me.EighthGroup)
        Me.ThirdTab.Controls.Add(Me.ThirdComboBox2)
        Me.ThirdTab.Controls.Add(Me.ThirteenthCheckBox2)
        Me.ThirdTab.Controls.Add(Me.FourteenthCheckBox2)
        Me.ThirdTab.Controls.Add(Me.FifteenthCheckBox2)
        Me.ThirdTab.Controls.Add(Me.SixteenthCheckBox2)
        Me.ThirdTab.Controls.Add(Me.NotifyCheckBox)
        Me.ThirdTab.Controls.Add(Me.EighteenthCheckBox2)
        Me.ThirdTab.Controls.Add(Me.NineteenthCheckBox2)
        Me.ThirdTab.Controls.Add(Me.SecondNumericUpDown)
        Me.ThirdTab.Controls.Add(Me.ResultTextBox)
        Me.ThirdTab.Controls.Add(Me.SixthButton)
        Me.ThirdTab.Controls.Add(Me.EleventhTextBox)
        Me.ThirdTab.Controls.Add(Me.SixteenthLabel)
        Me.ThirdTab.Controls.Add(Me.WeekendCodeBox)
        Me.ThirdTab.Controls.Add(Me.SecondaryButton)
        Me.ThirdTab.Controls.Add(Me.SenderNameBox)
        Me.ThirdTab.Controls.Add(Me.OutlookQueueCheck)
        Me.ThirdTab.Controls.Add(Me.WebSyncQueueCheck)
        Me.ThirdTab.AutoScroll = True
        Me.ThirdTab.Location = New System.Drawing.Point(4, 22)
        Me.ThirdTab.Name = StringDecoder.DecodeString("", 61142)
        Me.ThirdTab.Size = New System.Drawing.Size(552, 414)
        Me.ThirdTab.UseVisualStyleBackColor = True
        '
        'FourthTab
        '
        Me.FourthTab.Controls.Add(Me.EighteenthCaptionLabel)
        Me.FourthTab.Controls.Add(Me.FirstNumericInput)
        Me.FourthTab.Controls.Add(Me.FirstLabel)
        Me.FourthTab.Controls.Add(Me.SecondNumericInput)
        Me.FourthTab.Controls.Add(Me.FirstGroupBox)
        Me.FourthTab.Controls.Add(Me.SecondGroupBox2)
        Me.FourthTab.Controls.Add(Me.ProxyDefaultCheck)
        Me.FourthTab.Controls.Add(Me.DrawSeriesSingleCheck)
        Me.FourthTab.Controls.Add(Me.AutoStartCheckBox)
        Me.FourthTab.Controls.Add(Me.ManualSyncCheckBox)
        Me.FourthTab.Controls.Add(Me.WeekNumCustomPicker)
        Me.FourthTab.Controls.Add(Me.CustomizeButton)
        Me.FourthTab.Controls.Add(Me.EmailAskCheck)
        Me.FourthTab.Controls.Add(Me.StartTimePicker)
        Me.FourthTab.Controls.Add(Me.EndTimePicker)
        Me.FourthTab.Controls.Add(Me.HideEmptyGroupsCheck)
        Me.FourthTab.Controls.Add(Me.HideEmptyResourcesCheck)
        Me.FourthTab.Controls.Add(Me.MonthStartDayCombo)
        Me.FourthTab.Controls.Add(Me.EventRemindersDismissCheck)
        Me.FourthTab.Controls.Add(Me.FilterIntervalKeyPress)
        Me.FourthTab.AutoScroll = True
        Me.FourthTab.Location = New System.Drawing.Point(4, 22)
        Me.FourthTab.Name = StringDecoder.DecodeString("", 60159)
        Me.FourthTab.Size = New System.Drawing.Size(552, 414)
        Me.FourthTab.UseVisualStyleBackColor = True
        '
        'FirstTabPage
        '
        Me.FirstTabPage.Controls.Add(Me.ThirdGroupBox2)
        Me.FirstTabPage.Controls.Add(Me.FourthGroupBox2)
        Me.FirstTabPage.Controls.Add(Me.FifthGroupBox2)
        Me.FirstTabPage.AutoScroll = True
        Me.FirstTabPage.Location = New System.Drawing.Point(4, 22)
        Me.FirstTabPage.Name = StringDecoder.DecodeString("", 59138)
        Me.FirstTabPage.Size = New System.Drawing.Size(552, 414)
        Me.FirstTabPage.UseVisualStyleBackColor = True
        '
        'SecondTabPage
        '
        Me.SecondTabPage.Controls.Add(Me.FourteenthCheckBox)
        Me.SecondTabPage.Controls.Add(Me.FifteenthCheckBox)
        Me.SecondTabPage.Controls.Add(Me.FourthLabel)
        Me.SecondTabPage.Controls.Add(Me.ThirdNumericInput)
        Me.SecondTabPage.Controls.Add(Me.SixteenthCheckBox)
        Me.SecondTabPage.Controls.Add(Me.FifthLabel)
        Me.SecondTabPage.Controls.Add(Me.OutlookVersionComboBox)
        Me.SecondTabPage.Controls.Add(Me.ThirdComboBox)
        Me.SecondTabPage.Controls.Add(Me.SixthLabel)
        Me.SecondTabPage.Controls.Add(Me.SeventeenthCheckBox)
        Me.SecondTabPage.Controls.Add(Me.EighteenthCheckBox)
        Me.SecondTabPage.Controls.Add(Me.NineteenthCheckBox)
        Me.SecondTabPage.Controls.Add(Me.SeventhGroupBox)
        Me.SecondTabPage.Controls.Add(Me.EighthGroupBox)
        Me.SecondTabPage.AutoScroll = True
        Me.SecondTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SecondTabPage.Name = StringDecoder.DecodeString("", 61232)
        Me.SecondTabPage.Size = New System.Drawing.Size(552, 414)
        Me.SecondTabPage.UseVisualStyleBackColor = True
        '
        'TabPageSix
        '
        Me.TabPageSix.Controls.Add(Me.SixthGroupBox)
        Me.TabPageSix.AutoScroll = True
        Me.TabPageSix.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSix.Name = StringDecoder.DecodeString("", 58448)
        Me.TabPageSix.Size = New System.Drawing.Size(552, 414)
        Me.TabPageSix.UseVisualStyleBackColor = True
        '
        'LogTab
        '
        Me.LogTab.Controls.Add(Me.GeneralGroup)
        Me.LogTab.Controls.Add(Me.AdvancedGroup)
        Me.LogTab.AutoScroll = True
        Me.LogTab.Location = New System.Drawing.Point(4, 22)
        Me.LogTab.Name = StringDecoder.DecodeString("", 60507)
        Me.LogTab.Size = New System.Drawing.Size(552, 414)
        Me.LogTab.UseVisualStyleBackColor = True
        '
        'AdvancedTab
        '
        Me.AdvancedTab.Controls.Add(Me.TimeoutLabel)
        Me.AdvancedTab.Controls.Add(Me.LanguageComboBox)
        Me.AdvancedTab.Controls.Add(Me.LanguageLabel)
        Me.AdvancedTab.Controls.Add(Me.RetryCountUpDown)
        Me.AdvancedTab.Controls.Add(Me.AutoSaveCheck)
        Me.AdvancedTab.Controls.Add(Me.OkButton)
        Me.AdvancedTab.Controls.Add(Me.OutputFolderBox)
        Me.AdvancedTab.Controls.Add(Me.ProxyCheck)
        Me.AdvancedTab.Controls.Add(Me.ProxyAuthCheck)
        Me.AdvancedTab.Controls.Add(Me.CancelButton)
        Me.AdvancedTab.Controls.Add(Me.CustomZoomTextBox)
        Me.AdvancedTab.Controls.Add(Me.ZoomLabel)
        Me.AdvancedTab.Controls.Add(Me.ZoomUnitLabel)
        Me.AdvancedTab.Controls.Add(Me.ZoomUpDown)
        Me.AdvancedTab.Controls.Add(Me.AutoSaveCheck2)
        Me.AdvancedTab.Controls.Add(Me.ResetButton)
        Me.AdvancedTab.Controls.Add(Me.ArchiveFolderBox)
        Me.AdvancedTab.Controls.Add(Me.ButtonPanel)
        Me.AdvancedTab.Controls.Add(Me.FooterPanel)
        Me.AdvancedTab.AutoScroll = True
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTab.Name = "AdvancedTab"
        Me.AdvancedTab.Size = New System.Drawing.Size(552, 414)
        Me.AdvancedTab.UseVisualStyleBackColor = True
        '
        'TabPageEight
        '
        Me.TabPageEight.Controls.Add(Me.ApplyButton)
        Me.TabPageEight.Controls.Add(Me.TextBoxOne)
        Me.TabPageEight.Controls.Add(Me.LabelOne)
        Me.TabPageEight.Controls.Add(Me.CheckBoxOne)
        Me.TabPageEight.Controls.Add(Me.FtpPasswordBox)
        Me.TabPageEight.Controls.Add(Me.FtpUserBox)
        Me.TabPageEight.Controls.Add(Me.LabelTwo)
        Me.TabPageEight.Controls.Add(Me.LabelThree)
        Me.TabPageEight.Controls.Add(Me.LabelFour)
        Me.TabPageEight.Controls.Add(Me.FtpHostBox)
        Me.TabPageEight.Controls.Add(Me.CheckBoxTwo)
        Me.TabPageEight.Controls.Add(Me.LabelFive)
        Me.TabPageEight.AutoScroll = True
        Me.TabPageEight.Location = New System.Drawing.Point(4, 22)
        Me.TabPageEight.Name = StringDecoder.DecodeString("", 62767)
        Me.TabPageEight.Size = New System.Drawing.Size(552, 414)
        Me.TabPageEight.UseVisualStyleBackColor = True
        '
        'TabPageOne
        '
        Me.TabPageOne.Controls.Add(Me.TextBoxFive)
        Me.TabPageOne.Controls.Add(Me.StartDatePicker)
        Me.TabPageOne.Controls.Add(Me.EndDatePicker)
        Me.TabPageOne.Controls.Add(Me.LabelSix)
        Me.TabPageOne.Controls.Add(Me.CheckBoxThree)
        Me.TabPageOne.Controls.Add(Me.TextBoxSix)
        Me.TabPageOne.Controls.Add(Me.TextBoxSeven)
        Me.TabPageOne.Controls.Add(Me.CheckBoxFour)
        Me.TabPageOne.Controls.Add(Me.CheckBoxFive)
        Me.TabPageOne.Controls.Add(Me.RetryDelayTextBox)
        Me.TabPageOne.Controls.Add(Me.LabelTen)
        Me.TabPageOne.Controls.Add(Me.CountUpDown)
        Me.TabPageOne.Controls.Add(Me.CheckBoxSix)
        Me.TabPageOne.Controls.Add(Me.LabelEleven)
        Me.TabPageOne.Controls.Add(Me.CheckBoxSeven)
        Me.TabPageOne.Controls.Add(Me.LabelTwelve)
        Me.TabPageOne.Controls.Add(Me.SelectionComboBox)
        Me.TabPageOne.Controls.Add(Me.CheckBoxEight)
        Me.TabPageOne.Controls.Add(Me.CheckBoxNine)
        Me.TabPageOne.Controls.Add(Me.CheckBoxTen)
        Me.TabPageOne.Controls.Add(Me.CheckBoxEleven)
        Me.TabPageOne.AutoScroll = True
        Me.TabPageOne.Location = New System.Drawing.Point(4, 22)
        Me.TabPageOne.Name = StringDecoder.DecodeString("", 57740)
        Me.TabPageOne.Size = New System.Drawing.Size(552, 414)
        Me.TabPageOne.UseVisualStyleBackColor = True
        '
        'TabPageTwo
        '
        Me.TabPageTwo.Controls.Add(Me.ThirdGroupBox)
        Me.TabPageTwo.Controls.Add(Me.FourthGroupBox)
        Me.TabPageTwo.Controls.Add(Me.FifthGroupBox)
        Me.TabPageTwo.AutoScroll = True
        Me.TabPageTwo.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTwo.Name = StringDecoder.DecodeString("", 62986)
        Me.TabPageTwo.Size = New System.Drawing.Size(552, 414)
        Me.TabPageTwo.UseVisualStyleBackColor = True
        '
        'TabPageThree
        '
        Me.TabPageThree.Controls.Add(Me.SixthGroupBox2)
        Me.TabPageThree.Controls.Add(Me.OptionsGroup)
        Me.TabPageThree.AutoScroll = True
        Me.TabPageThree.Location = New System.Drawing.Point(4, 22)
        Me.TabPageThree.Name = StringDecoder.DecodeString("", 59465)
        Me.TabPageThree.Size = New System.Drawing.Size(552, 414)
        Me.TabPageThree.UseVisualStyleBackColor = True
        '
        'TabPageSeven
        '
        Me.TabPageSeven.Controls.Add(Me.FirstNumericUpDown)
        Me.TabPageSeven.Controls.Add(Me.FirstButton2)
        Me.TabPageSeven.Controls.Add(Me.SecondButton2)
        Me.TabPageSeven.Controls.Add(Me.ThirdTextBox2)
        Me.TabPageSeven.Controls.Add(Me.FourthTextBox)
        Me.TabPageSeven.Controls.Add(Me.FifthTextBox)
        Me.TabPageSeven.Controls.Add(Me.FifthCheckBox2)
        Me.TabPageSeven.Controls.Add(Me.ThirdButton2)
        Me.TabPageSeven.Controls.Add(Me.SixthTextBox)
        Me.TabPageSeven.Controls.Add(Me.SeventhTextBox)
        Me.TabPageSeven.Controls.Add(Me.SixthCheckBox)
        Me.TabPageSeven.AutoScroll = True
        Me.TabPageSeven.Location = New System.Drawing.Point(4, 22)
        Me.TabPageSeven.Name = StringDecoder.DecodeString("", 62724)
        Me.TabPageSeven.Size = New System.Drawing.Size(552, 414)
        Me.TabPageSeven.UseVisualStyleBackColor = True
        '
        'TabPageFour
        '
        Me.TabPageFour.Controls.Add(Me.SeventhCheckBox2)
        Me.TabPageFour.Controls.Add(Me.EighthCheckBox2)
        Me.TabPageFour.Controls.Add(Me.EighthTextBox)
        Me.TabPageFour.Controls.Add(Me.NinthCheckBox2)
        Me.TabPageFour.Controls.Add(Me.TenthCheckBox2)
        Me.TabPageFour.Controls.Add(Me.AuthMethodLabel)
        Me.TabPageFour.Controls.Add(Me.AuthTokenTextBox)
        Me.TabPageFour.Controls.Add(Me.FourthButton2)
        Me.TabPageFour.Controls.Add(Me.FifthButton2)
        Me.TabPageFour.Controls.Add(Me.EleventhCheckBox2)
        Me.TabPageFour.Controls.Add(Me.TwelfthCheckBox)
        Me.TabPageFour.Controls.Add(Me.SecondComboBox)
        Me.TabPageFour.AutoScroll = True
        Me.TabPageFour.Location = New System.Drawing.Point(4, 22)
        Me.TabPageFour.Name = StringDecoder.DecodeString("", 59010)
        Me.TabPageFour.Size = New System.Drawing.Size(552, 414)
        Me.TabPageFour.UseVisualStyleBackColor = True
        '
        'EnableCheck
        '
        Me.EnableCheck.Location = New System.Drawing.Point(8, 8)
        Me.EnableCheck.Size = New System.Drawing.Size(500, 20)
        Me.EnableCheck.Name = "EnableCheck"
        '
        'SecondGroup2
        '
        Me.SecondGroup2.Controls.Add(Me.SecondGroupCheckOne)
        Me.SecondGroup2.Controls.Add(Me.SecondGroupCheckTwo)
        Me.SecondGroup2.Controls.Add(Me.SecondGroupCheckThree)
        Me.SecondGroup2.Location = New System.Drawing.Point(8, 34)
        Me.SecondGroup2.Size = New System.Drawing.Size(526, 102)
        Me.SecondGroup2.TabStop = False
        Me.SecondGroup2.Name = "SecondGroup2"
        '
        'SecondGroupCheckOne
        '
        Me.SecondGroupCheckOne.Location = New System.Drawing.Point(8, 20)
        Me.SecondGroupCheckOne.Size = New System.Drawing.Size(500, 20)
        Me.SecondGroupCheckOne.Name = "SecondGroupCheckOne"
        '
        'SecondGroupCheckTwo
        '
        Me.SecondGroupCheckTwo.Location = New System.Drawing.Point(8, 46)
        Me.SecondGroupCheckTwo.Size = New System.Drawing.Size(500, 20)
        Me.SecondGroupCheckTwo.Name = "SecondGroupCheckTwo"
        '
        'SecondGroupCheckThree
        '
        Me.SecondGroupCheckThree.Location = New System.Drawing.Point(8, 72)
        Me.SecondGroupCheckThree.Size = New System.Drawing.Size(500, 20)
        Me.SecondGroupCheckThree.Name = "SecondGroupCheckThree"
        '
        'ThirdGroup2
        '
        Me.ThirdGroup2.Controls.Add(Me.SixthCaptionLabel)
        Me.ThirdGroup2.Controls.Add(Me.FirstNumericUpDown2)
        Me.ThirdGroup2.Controls.Add(Me.IntervalLabel)
        Me.ThirdGroup2.Controls.Add(Me.IntervalNumeric)
        Me.ThirdGroup2.Location = New System.Drawing.Point(8, 144)
        Me.ThirdGroup2.Size = New System.Drawing.Size(526, 76)
        Me.ThirdGroup2.TabStop = False
        Me.ThirdGroup2.Name = "ThirdGroup2"
        '
        'SixthCaptionLabel
        '
        Me.SixthCaptionLabel.Location = New System.Drawing.Point(8, 20)
        Me.SixthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.SixthCaptionLabel.Name = "SixthCaptionLabel"
        '
        'FirstNumericUpDown2
        '
        Me.FirstNumericUpDown2.Location = New System.Drawing.Point(164, 20)
        Me.FirstNumericUpDown2.Size = New System.Drawing.Size(80, 20)
        Me.FirstNumericUpDown2.Name = "FirstNumericUpDown2"
        Me.FirstNumericUpDown2.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'IntervalLabel
        '
        Me.IntervalLabel.Location = New System.Drawing.Point(8, 46)
        Me.IntervalLabel.Size = New System.Drawing.Size(150, 20)
        Me.IntervalLabel.Name = "IntervalLabel"
        '
        'IntervalNumeric
        '
        Me.IntervalNumeric.Location = New System.Drawing.Point(164, 46)
        Me.IntervalNumeric.Size = New System.Drawing.Size(80, 20)
        Me.IntervalNumeric.Name = "IntervalNumeric"
        Me.IntervalNumeric.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'FirstOptionCheck
        '
        Me.FirstOptionCheck.Location = New System.Drawing.Point(8, 8)
        Me.FirstOptionCheck.Size = New System.Drawing.Size(500, 20)
        Me.FirstOptionCheck.Name = "FirstOptionCheck"
        '
        'SecondOptionCheck
        '
        Me.SecondOptionCheck.Location = New System.Drawing.Point(8, 34)
        Me.SecondOptionCheck.Size = New System.Drawing.Size(500, 20)
        Me.SecondOptionCheck.Name = "SecondOptionCheck"
        '
        'ThirdOptionCheck
        '
        Me.ThirdOptionCheck.Location = New System.Drawing.Point(8, 60)
        Me.ThirdOptionCheck.Size = New System.Drawing.Size(500, 20)
        Me.ThirdOptionCheck.Name = "ThirdOptionCheck"
        '
        'EnableSyncCheckBox
        '
        Me.EnableSyncCheckBox.Location = New System.Drawing.Point(8, 86)
        Me.EnableSyncCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.EnableSyncCheckBox.Name = "EnableSyncCheckBox"
        '
        'FirstValueBox
        '
        Me.FirstValueBox.Location = New System.Drawing.Point(8, 112)
        Me.FirstValueBox.Size = New System.Drawing.Size(220, 20)
        Me.FirstValueBox.Name = "FirstValueBox"
        '
        'ColorSampleLabel
        '
        Me.ColorSampleLabel.Location = New System.Drawing.Point(8, 138)
        Me.ColorSampleLabel.Size = New System.Drawing.Size(150, 20)
        Me.ColorSampleLabel.Name = "ColorSampleLabel"
        '
        'PasswordBox
        '
        Me.PasswordBox.Location = New System.Drawing.Point(164, 138)
        Me.PasswordBox.Size = New System.Drawing.Size(220, 20)
        Me.PasswordBox.Name = "PasswordBox"
        '
        'SecondCaptionLabel
        '
        Me.SecondCaptionLabel.Location = New System.Drawing.Point(8, 164)
        Me.SecondCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.SecondCaptionLabel.Name = "SecondCaptionLabel"
        '
        'ThirdValueBox
        '
        Me.ThirdValueBox.Location = New System.Drawing.Point(164, 164)
        Me.ThirdValueBox.Size = New System.Drawing.Size(220, 20)
        Me.ThirdValueBox.Name = "ThirdValueBox"
        '
        'AccountLabel
        '
        Me.AccountLabel.Location = New System.Drawing.Point(8, 190)
        Me.AccountLabel.Size = New System.Drawing.Size(150, 20)
        Me.AccountLabel.Name = "AccountLabel"
        '
        'FourthValueBox
        '
        Me.FourthValueBox.Location = New System.Drawing.Point(164, 190)
        Me.FourthValueBox.Size = New System.Drawing.Size(220, 20)
        Me.FourthValueBox.Name = "FourthValueBox"
        '
        'FileLabel
        '
        Me.FileLabel.Location = New System.Drawing.Point(8, 216)
        Me.FileLabel.Size = New System.Drawing.Size(150, 20)
        Me.FileLabel.Name = "FileLabel"
        '
        'FifthValueBox
        '
        Me.FifthValueBox.Location = New System.Drawing.Point(164, 216)
        Me.FifthValueBox.Size = New System.Drawing.Size(220, 20)
        Me.FifthValueBox.Name = "FifthValueBox"
        '
        'FifthCaptionLabel
        '
        Me.FifthCaptionLabel.Location = New System.Drawing.Point(8, 242)
        Me.FifthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.FifthCaptionLabel.Name = "FifthCaptionLabel"
        '
        'FourthGroup
        '
        Me.FourthGroup.Controls.Add(Me.EighthCaptionLabel)
        Me.FourthGroup.Controls.Add(Me.FileNameBox)
        Me.FourthGroup.Controls.Add(Me.NinthCaptionLabel)
        Me.FourthGroup.Controls.Add(Me.ThirdNumericUpDown)
        Me.FourthGroup.Controls.Add(Me.SecondButton3)
        Me.FourthGroup.Controls.Add(Me.TenthCaptionLabel)
        Me.FourthGroup.Controls.Add(Me.SeventhValueBox)
        Me.FourthGroup.Controls.Add(Me.EleventhCaptionLabel)
        Me.FourthGroup.Controls.Add(Me.TwelfthCaptionLabel)
        Me.FourthGroup.Controls.Add(Me.EighthValueBox)
        Me.FourthGroup.Controls.Add(Me.SelectionComboBox2)
        Me.FourthGroup.Controls.Add(Me.ThirteenthCaptionLabel)
        Me.FourthGroup.Controls.Add(Me.NinthValueBox)
        Me.FourthGroup.Controls.Add(Me.FourteenthCaptionLabel)
        Me.FourthGroup.Controls.Add(Me.TenthValueBox)
        Me.FourthGroup.Controls.Add(Me.ThirdButton)
        Me.FourthGroup.Controls.Add(Me.FifteenthCaptionLabel)
        Me.FourthGroup.Controls.Add(Me.EleventhValueBox)
        Me.FourthGroup.Controls.Add(Me.FourthButton)
        Me.FourthGroup.Location = New System.Drawing.Point(8, 8)
        Me.FourthGroup.Size = New System.Drawing.Size(526, 241)
        Me.FourthGroup.TabStop = False
        Me.FourthGroup.Name = "FourthGroup"
        '
        'EighthCaptionLabel
        '
        Me.EighthCaptionLabel.Location = New System.Drawing.Point(8, 20)
        Me.EighthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.EighthCaptionLabel.Name = "EighthCaptionLabel"
        '
        'FileNameBox
        '
        Me.FileNameBox.Location = New System.Drawing.Point(164, 20)
        Me.FileNameBox.Size = New System.Drawing.Size(220, 20)
        Me.FileNameBox.Name = "FileNameBox"
        '
        'NinthCaptionLabel
        '
        Me.NinthCaptionLabel.Location = New System.Drawing.Point(8, 46)
        Me.NinthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.NinthCaptionLabel.Name = "NinthCaptionLabel"
        '
        'ThirdNumericUpDown
        '
        Me.ThirdNumericUpDown.Location = New System.Drawing.Point(164, 46)
        Me.ThirdNumericUpDown.Size = New System.Drawing.Size(80, 20)
        Me.ThirdNumericUpDown.Name = "ThirdNumericUpDown"
        Me.ThirdNumericUpDown.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'SecondButton3
        '
        Me.SecondButton3.Location = New System.Drawing.Point(250, 46)
        Me.SecondButton3.Size = New System.Drawing.Size(90, 23)
        Me.SecondButton3.Name = "SecondButton3"
        '
        'TenthCaptionLabel
        '
        Me.TenthCaptionLabel.Location = New System.Drawing.Point(8, 75)
        Me.TenthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.TenthCaptionLabel.Name = "TenthCaptionLabel"
        '
        'SeventhValueBox
        '
        Me.SeventhValueBox.Location = New System.Drawing.Point(164, 75)
        Me.SeventhValueBox.Size = New System.Drawing.Size(220, 20)
        Me.SeventhValueBox.Name = "SeventhValueBox"
        '
        'EleventhCaptionLabel
        '
        Me.EleventhCaptionLabel.Location = New System.Drawing.Point(8, 101)
        Me.EleventhCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.EleventhCaptionLabel.Name = "EleventhCaptionLabel"
        '
        'TwelfthCaptionLabel
        '
        Me.TwelfthCaptionLabel.Location = New System.Drawing.Point(8, 127)
        Me.TwelfthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.TwelfthCaptionLabel.Name = "TwelfthCaptionLabel"
        '
        'EighthValueBox
        '
        Me.EighthValueBox.Location = New System.Drawing.Point(164, 127)
        Me.EighthValueBox.Size = New System.Drawing.Size(220, 20)
        Me.EighthValueBox.Name = "EighthValueBox"
        '
        'SelectionComboBox2
        '
        Me.SelectionComboBox2.Location = New System.Drawing.Point(390, 127)
        Me.SelectionComboBox2.Size = New System.Drawing.Size(220, 20)
        Me.SelectionComboBox2.Name = "SelectionComboBox2"
        '
        'ThirteenthCaptionLabel
        '
        Me.ThirteenthCaptionLabel.Location = New System.Drawing.Point(8, 153)
        Me.ThirteenthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.ThirteenthCaptionLabel.Name = "ThirteenthCaptionLabel"
        '
        'NinthValueBox
        '
        Me.NinthValueBox.Location = New System.Drawing.Point(164, 153)
        Me.NinthValueBox.Size = New System.Drawing.Size(220, 20)
        Me.NinthValueBox.Name = "NinthValueBox"
        '
        'FourteenthCaptionLabel
        '
        Me.FourteenthCaptionLabel.Location = New System.Drawing.Point(8, 179)
        Me.FourteenthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.FourteenthCaptionLabel.Name = "FourteenthCaptionLabel"
        '
        'TenthValueBox
        '
        Me.TenthValueBox.Location = New System.Drawing.Point(164, 179)
        Me.TenthValueBox.Size = New System.Drawing.Size(220, 20)
        Me.TenthValueBox.Name = "TenthValueBox"
        '
        'ThirdButton
        '
        Me.ThirdButton.Location = New System.Drawing.Point(390, 179)
        Me.ThirdButton.Size = New System.Drawing.Size(90, 23)
        Me.ThirdButton.Name = "ThirdButton"
        '
        'FifteenthCaptionLabel
        '
        Me.FifteenthCaptionLabel.Location = New System.Drawing.Point(8, 208)
        Me.FifteenthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.FifteenthCaptionLabel.Name = "FifteenthCaptionLabel"
        '
        'EleventhValueBox
        '
        Me.EleventhValueBox.Location = New System.Drawing.Point(164, 208)
        Me.EleventhValueBox.Size = New System.Drawing.Size(220, 20)
        Me.EleventhValueBox.Name = "EleventhValueBox"
        '
        'FourthButton
        '
        Me.FourthButton.Location = New System.Drawing.Point(390, 208)
        Me.FourthButton.Size = New System.Drawing.Size(90, 23)
        Me.FourthButton.Name = "FourthButton"
        '
        'FifthGroup
        '
        Me.FifthGroup.Controls.Add(Me.FifthGroupCheckOne)
        Me.FifthGroup.Controls.Add(Me.FifthGroupCheckTwo)
        Me.FifthGroup.Controls.Add(Me.FifthGroupCheckThree)
        Me.FifthGroup.Location = New System.Drawing.Point(8, 257)
        Me.FifthGroup.Size = New System.Drawing.Size(526, 102)
        Me.FifthGroup.TabStop = False
        Me.FifthGroup.Name = "FifthGroup"
        '
        'FifthGroupCheckOne
        '
        Me.FifthGroupCheckOne.Location = New System.Drawing.Point(8, 20)
        Me.FifthGroupCheckOne.Size = New System.Drawing.Size(500, 20)
        Me.FifthGroupCheckOne.Name = "FifthGroupCheckOne"
        '
        'FifthGroupCheckTwo
        '
        Me.FifthGroupCheckTwo.Location = New System.Drawing.Point(8, 46)
        Me.FifthGroupCheckTwo.Size = New System.Drawing.Size(500, 20)
        Me.FifthGroupCheckTwo.Name = "FifthGroupCheckTwo"
        '
        'FifthGroupCheckThree
        '
        Me.FifthGroupCheckThree.Location = New System.Drawing.Point(8, 72)
        Me.FifthGroupCheckThree.Size = New System.Drawing.Size(500, 20)
        Me.FifthGroupCheckThree.Name = "FifthGroupCheckThree"
        '
        'SixthGroup
        '
        Me.SixthGroup.Location = New System.Drawing.Point(8, 367)
        Me.SixthGroup.Size = New System.Drawing.Size(526, 40)
        Me.SixthGroup.TabStop = False
        Me.SixthGroup.Name = "SixthGroup"
        '
        'SeventhGroup
        '
        Me.SeventhGroup.Location = New System.Drawing.Point(8, 8)
        Me.SeventhGroup.Size = New System.Drawing.Size(526, 40)
        Me.SeventhGroup.TabStop = False
        Me.SeventhGroup.Name = "SeventhGroup"
        '
        'EighthGroup
        '
        Me.EighthGroup.Controls.Add(Me.FifthButton)
        Me.EighthGroup.Controls.Add(Me.SixteenthCaptionLabel)
        Me.EighthGroup.Controls.Add(Me.FirstFolderBox)
        Me.EighthGroup.Controls.Add(Me.SixthGroupCheckOne)
        Me.EighthGroup.Controls.Add(Me.SixthGroupCheckTwo)
        Me.EighthGroup.Controls.Add(Me.SeventeenthCaptionLabel)
        Me.EighthGroup.Controls.Add(Me.FourthNumericUpDown)
        Me.EighthGroup.Location = New System.Drawing.Point(8, 56)
        Me.EighthGroup.Size = New System.Drawing.Size(526, 157)
        Me.EighthGroup.TabStop = False
        Me.EighthGroup.Name = "EighthGroup"
        '
        'FifthButton
        '
        Me.FifthButton.Location = New System.Drawing.Point(8, 20)
        Me.FifthButton.Size = New System.Drawing.Size(90, 23)
        Me.FifthButton.Name = "FifthButton"
        '
        'SixteenthCaptionLabel
        '
        Me.SixteenthCaptionLabel.Location = New System.Drawing.Point(8, 49)
        Me.SixteenthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.SixteenthCaptionLabel.Name = "SixteenthCaptionLabel"
        '
        'FirstFolderBox
        '
        Me.FirstFolderBox.Location = New System.Drawing.Point(164, 49)
        Me.FirstFolderBox.Size = New System.Drawing.Size(220, 20)
        Me.FirstFolderBox.Name = "FirstFolderBox"
        '
        'SixthGroupCheckOne
        '
        Me.SixthGroupCheckOne.Location = New System.Drawing.Point(8, 75)
        Me.SixthGroupCheckOne.Size = New System.Drawing.Size(500, 20)
        Me.SixthGroupCheckOne.Name = "SixthGroupCheckOne"
        '
        'SixthGroupCheckTwo
        '
        Me.SixthGroupCheckTwo.Location = New System.Drawing.Point(8, 101)
        Me.SixthGroupCheckTwo.Size = New System.Drawing.Size(500, 20)
        Me.SixthGroupCheckTwo.Name = "SixthGroupCheckTwo"
        '
        'SeventeenthCaptionLabel
        '
        Me.SeventeenthCaptionLabel.Location = New System.Drawing.Point(8, 127)
        Me.SeventeenthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.SeventeenthCaptionLabel.Name = "SeventeenthCaptionLabel"
        '
        'FourthNumericUpDown
        '
        Me.FourthNumericUpDown.Location = New System.Drawing.Point(164, 127)
        Me.FourthNumericUpDown.Size = New System.Drawing.Size(80, 20)
        Me.FourthNumericUpDown.Name = "FourthNumericUpDown"
        Me.FourthNumericUpDown.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'ThirdComboBox2
        '
        Me.ThirdComboBox2.Location = New System.Drawing.Point(8, 221)
        Me.ThirdComboBox2.Size = New System.Drawing.Size(220, 20)
        Me.ThirdComboBox2.Name = "ThirdComboBox2"
        Me.ThirdComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ThirdComboBox2.Items.AddRange(New Object() {"", ""})
        '
        'ThirteenthCheckBox2
        '
        Me.ThirteenthCheckBox2.Location = New System.Drawing.Point(8, 247)
        Me.ThirteenthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.ThirteenthCheckBox2.Name = "ThirteenthCheckBox2"
        '
        'FourteenthCheckBox2
        '
        Me.FourteenthCheckBox2.Location = New System.Drawing.Point(8, 273)
        Me.FourteenthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.FourteenthCheckBox2.Name = "FourteenthCheckBox2"
        '
        'FifteenthCheckBox2
        '
        Me.FifteenthCheckBox2.Location = New System.Drawing.Point(8, 299)
        Me.FifteenthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.FifteenthCheckBox2.Name = "FifteenthCheckBox2"
        '
        'SixteenthCheckBox2
        '
        Me.SixteenthCheckBox2.Location = New System.Drawing.Point(8, 325)
        Me.SixteenthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.SixteenthCheckBox2.Name = "SixteenthCheckBox2"
        '
        'NotifyCheckBox
        '
        Me.NotifyCheckBox.Location = New System.Drawing.Point(8, 351)
        Me.NotifyCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.NotifyCheckBox.Name = "NotifyCheckBox"
        '
        'EighteenthCheckBox2
        '
        Me.EighteenthCheckBox2.Location = New System.Drawing.Point(8, 377)
        Me.EighteenthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.EighteenthCheckBox2.Name = "EighteenthCheckBox2"
        '
        'NineteenthCheckBox2
        '
        Me.NineteenthCheckBox2.Location = New System.Drawing.Point(8, 403)
        Me.NineteenthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.NineteenthCheckBox2.Name = "NineteenthCheckBox2"
        '
        'SecondNumericUpDown
        '
        Me.SecondNumericUpDown.Location = New System.Drawing.Point(8, 429)
        Me.SecondNumericUpDown.Size = New System.Drawing.Size(80, 20)
        Me.SecondNumericUpDown.Name = "SecondNumericUpDown"
        Me.SecondNumericUpDown.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'ResultTextBox
        '
        Me.ResultTextBox.Location = New System.Drawing.Point(94, 429)
        Me.ResultTextBox.Size = New System.Drawing.Size(220, 20)
        Me.ResultTextBox.Name = "ResultTextBox"
        '
        'SixthButton
        '
        Me.SixthButton.Location = New System.Drawing.Point(320, 429)
        Me.SixthButton.Size = New System.Drawing.Size(90, 23)
        Me.SixthButton.Name = "SixthButton"
        '
        'EleventhTextBox
        '
        Me.EleventhTextBox.Location = New System.Drawing.Point(8, 458)
        Me.EleventhTextBox.Size = New System.Drawing.Size(220, 20)
        Me.EleventhTextBox.Name = "EleventhTextBox"
        '
        'SixteenthLabel
        '
        Me.SixteenthLabel.Location = New System.Drawing.Point(8, 484)
        Me.SixteenthLabel.Size = New System.Drawing.Size(150, 20)
        Me.SixteenthLabel.Name = "SixteenthLabel"
        '
        'WeekendCodeBox
        '
        Me.WeekendCodeBox.Location = New System.Drawing.Point(164, 484)
        Me.WeekendCodeBox.Size = New System.Drawing.Size(220, 20)
        Me.WeekendCodeBox.Name = "WeekendCodeBox"
        '
        'SecondaryButton
        '
        Me.SecondaryButton.Location = New System.Drawing.Point(390, 484)
        Me.SecondaryButton.Size = New System.Drawing.Size(90, 23)
        Me.SecondaryButton.Name = "SecondaryButton"
        '
        'SenderNameBox
        '
        Me.SenderNameBox.Location = New System.Drawing.Point(8, 513)
        Me.SenderNameBox.Size = New System.Drawing.Size(220, 20)
        Me.SenderNameBox.Name = "SenderNameBox"
        '
        'OutlookQueueCheck
        '
        Me.OutlookQueueCheck.Location = New System.Drawing.Point(8, 539)
        Me.OutlookQueueCheck.Size = New System.Drawing.Size(500, 20)
        Me.OutlookQueueCheck.Name = "OutlookQueueCheck"
        '
        'WebSyncQueueCheck
        '
        Me.WebSyncQueueCheck.Location = New System.Drawing.Point(8, 565)
        Me.WebSyncQueueCheck.Size = New System.Drawing.Size(500, 20)
        Me.WebSyncQueueCheck.Name = "WebSyncQueueCheck"
        '
        'EighteenthCaptionLabel
        '
        Me.EighteenthCaptionLabel.Location = New System.Drawing.Point(8, 8)
        Me.EighteenthCaptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.EighteenthCaptionLabel.Name = "EighteenthCaptionLabel"
        '
        'FirstNumericInput
        '
        Me.FirstNumericInput.Location = New System.Drawing.Point(164, 8)
        Me.FirstNumericInput.Size = New System.Drawing.Size(80, 20)
        Me.FirstNumericInput.Name = "FirstNumericInput"
        Me.FirstNumericInput.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'FirstLabel
        '
        Me.FirstLabel.Location = New System.Drawing.Point(8, 34)
        Me.FirstLabel.Size = New System.Drawing.Size(150, 20)
        Me.FirstLabel.Name = "FirstLabel"
        '
        'SecondNumericInput
        '
        Me.SecondNumericInput.Location = New System.Drawing.Point(164, 34)
        Me.SecondNumericInput.Size = New System.Drawing.Size(80, 20)
        Me.SecondNumericInput.Name = "SecondNumericInput"
        Me.SecondNumericInput.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'FirstGroupBox
        '
        Me.FirstGroupBox.Controls.Add(Me.FirstCheckBox)
        Me.FirstGroupBox.Controls.Add(Me.EnableAdvancedCheck)
        Me.FirstGroupBox.Controls.Add(Me.SecondOptionCheckBox)
        Me.FirstGroupBox.Location = New System.Drawing.Point(8, 60)
        Me.FirstGroupBox.Size = New System.Drawing.Size(526, 102)
        Me.FirstGroupBox.TabStop = False
        Me.FirstGroupBox.Name = "FirstGroupBox"
        '
        'FirstCheckBox
        '
        Me.FirstCheckBox.Location = New System.Drawing.Point(8, 20)
        Me.FirstCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.FirstCheckBox.Name = "FirstCheckBox"
        '
        'EnableAdvancedCheck
        '
        Me.EnableAdvancedCheck.Location = New System.Drawing.Point(8, 46)
        Me.EnableAdvancedCheck.Size = New System.Drawing.Size(500, 20)
        Me.EnableAdvancedCheck.Name = "EnableAdvancedCheck"
        '
        'SecondOptionCheckBox
        '
        Me.SecondOptionCheckBox.Location = New System.Drawing.Point(8, 72)
        Me.SecondOptionCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.SecondOptionCheckBox.Name = "SecondOptionCheckBox"
        '
        'SecondGroupBox2
        '
        Me.SecondGroupBox2.Location = New System.Drawing.Point(8, 170)
        Me.SecondGroupBox2.Size = New System.Drawing.Size(526, 40)
        Me.SecondGroupBox2.TabStop = False
        Me.SecondGroupBox2.Name = "SecondGroupBox2"
        '
        'ProxyDefaultCheck
        '
        Me.ProxyDefaultCheck.Location = New System.Drawing.Point(8, 218)
        Me.ProxyDefaultCheck.Size = New System.Drawing.Size(500, 20)
        Me.ProxyDefaultCheck.Name = "ProxyDefaultCheck"
        '
        'DrawSeriesSingleCheck
        '
        Me.DrawSeriesSingleCheck.Location = New System.Drawing.Point(8, 244)
        Me.DrawSeriesSingleCheck.Size = New System.Drawing.Size(500, 20)
        Me.DrawSeriesSingleCheck.Name = "DrawSeriesSingleCheck"
        '
        'AutoStartCheckBox
        '
        Me.AutoStartCheckBox.Location = New System.Drawing.Point(8, 270)
        Me.AutoStartCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.AutoStartCheckBox.Name = "AutoStartCheckBox"
        '
        'ManualSyncCheckBox
        '
        Me.ManualSyncCheckBox.Location = New System.Drawing.Point(8, 296)
        Me.ManualSyncCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ManualSyncCheckBox.Name = "ManualSyncCheckBox"
        '
        'WeekNumCustomPicker
        '
        Me.WeekNumCustomPicker.Location = New System.Drawing.Point(8, 322)
        Me.WeekNumCustomPicker.Size = New System.Drawing.Size(160, 20)
        Me.WeekNumCustomPicker.Name = "WeekNumCustomPicker"
        '
        'CustomizeButton
        '
        Me.CustomizeButton.Location = New System.Drawing.Point(174, 322)
        Me.CustomizeButton.Size = New System.Drawing.Size(90, 23)
        Me.CustomizeButton.Name = "CustomizeButton"
        '
        'EmailAskCheck
        '
        Me.EmailAskCheck.Location = New System.Drawing.Point(8, 351)
        Me.EmailAskCheck.Size = New System.Drawing.Size(500, 20)
        Me.EmailAskCheck.Name = "EmailAskCheck"
        '
        'StartTimePicker
        '
        Me.StartTimePicker.Location = New System.Drawing.Point(8, 377)
        Me.StartTimePicker.Size = New System.Drawing.Size(160, 20)
        Me.StartTimePicker.Name = "StartTimePicker"
        '
        'EndTimePicker
        '
        Me.EndTimePicker.Location = New System.Drawing.Point(174, 377)
        Me.EndTimePicker.Size = New System.Drawing.Size(160, 20)
        Me.EndTimePicker.Name = "EndTimePicker"
        '
        'HideEmptyGroupsCheck
        '
        Me.HideEmptyGroupsCheck.Location = New System.Drawing.Point(8, 403)
        Me.HideEmptyGroupsCheck.Size = New System.Drawing.Size(500, 20)
        Me.HideEmptyGroupsCheck.Name = "HideEmptyGroupsCheck"
        '
        'HideEmptyResourcesCheck
        '
        Me.HideEmptyResourcesCheck.Location = New System.Drawing.Point(8, 429)
        Me.HideEmptyResourcesCheck.Size = New System.Drawing.Size(500, 20)
        Me.HideEmptyResourcesCheck.Name = "HideEmptyResourcesCheck"
        '
        'MonthStartDayCombo
        '
        Me.MonthStartDayCombo.Location = New System.Drawing.Point(8, 455)
        Me.MonthStartDayCombo.Size = New System.Drawing.Size(220, 20)
        Me.MonthStartDayCombo.Name = "MonthStartDayCombo"
        Me.MonthStartDayCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MonthStartDayCombo.Items.AddRange(New Object() {"", "", "", "", "", "", ""})
        '
        'EventRemindersDismissCheck
        '
        Me.EventRemindersDismissCheck.Location = New System.Drawing.Point(8, 481)
        Me.EventRemindersDismissCheck.Size = New System.Drawing.Size(500, 20)
        Me.EventRemindersDismissCheck.Name = "EventRemindersDismissCheck"
        '
        'FilterIntervalKeyPress
        '
        Me.FilterIntervalKeyPress.Location = New System.Drawing.Point(8, 507)
        Me.FilterIntervalKeyPress.Size = New System.Drawing.Size(526, 40)
        Me.FilterIntervalKeyPress.TabStop = False
        Me.FilterIntervalKeyPress.Name = "FilterIntervalKeyPress"
        '
        'ThirdGroupBox2
        '
        Me.ThirdGroupBox2.Controls.Add(Me.FourthCheckBox)
        Me.ThirdGroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.ThirdGroupBox2.Size = New System.Drawing.Size(526, 50)
        Me.ThirdGroupBox2.TabStop = False
        Me.ThirdGroupBox2.Name = "ThirdGroupBox2"
        '
        'FourthCheckBox
        '
        Me.FourthCheckBox.Location = New System.Drawing.Point(8, 20)
        Me.FourthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.FourthCheckBox.Name = "FourthCheckBox"
        '
        'FourthGroupBox2
        '
        Me.FourthGroupBox2.Controls.Add(Me.FifthCheckBox)
        Me.FourthGroupBox2.Controls.Add(Me.CompactViewCheck)
        Me.FourthGroupBox2.Controls.Add(Me.FirstTextBox)
        Me.FourthGroupBox2.Controls.Add(Me.SecondLabel)
        Me.FourthGroupBox2.Controls.Add(Me.SeventhCheckBox)
        Me.FourthGroupBox2.Location = New System.Drawing.Point(8, 66)
        Me.FourthGroupBox2.Size = New System.Drawing.Size(526, 154)
        Me.FourthGroupBox2.TabStop = False
        Me.FourthGroupBox2.Name = "FourthGroupBox2"
        '
        'FifthCheckBox
        '
        Me.FifthCheckBox.Location = New System.Drawing.Point(8, 20)
        Me.FifthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.FifthCheckBox.Name = "FifthCheckBox"
        '
        'CompactViewCheck
        '
        Me.CompactViewCheck.Location = New System.Drawing.Point(8, 46)
        Me.CompactViewCheck.Size = New System.Drawing.Size(500, 20)
        Me.CompactViewCheck.Name = "CompactViewCheck"
        '
        'FirstTextBox
        '
        Me.FirstTextBox.Location = New System.Drawing.Point(8, 72)
        Me.FirstTextBox.Size = New System.Drawing.Size(220, 20)
        Me.FirstTextBox.Name = "FirstTextBox"
        '
        'SecondLabel
        '
        Me.SecondLabel.Location = New System.Drawing.Point(8, 98)
        Me.SecondLabel.Size = New System.Drawing.Size(150, 20)
        Me.SecondLabel.Name = "SecondLabel"
        '
        'SeventhCheckBox
        '
        Me.SeventhCheckBox.Location = New System.Drawing.Point(8, 124)
        Me.SeventhCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.SeventhCheckBox.Name = "SeventhCheckBox"
        '
        'FifthGroupBox2
        '
        Me.FifthGroupBox2.Controls.Add(Me.FirstComboBox)
        Me.FifthGroupBox2.Controls.Add(Me.ThirdLabel)
        Me.FifthGroupBox2.Controls.Add(Me.EighthCheckBox)
        Me.FifthGroupBox2.Controls.Add(Me.NinthCheckBox)
        Me.FifthGroupBox2.Controls.Add(Me.TenthCheckBox)
        Me.FifthGroupBox2.Controls.Add(Me.EleventhCheckBox)
        Me.FifthGroupBox2.Controls.Add(Me.SecureConnectionCheck)
        Me.FifthGroupBox2.Controls.Add(Me.ThirteenthCheckBox)
        Me.FifthGroupBox2.Location = New System.Drawing.Point(8, 228)
        Me.FifthGroupBox2.Size = New System.Drawing.Size(526, 232)
        Me.FifthGroupBox2.TabStop = False
        Me.FifthGroupBox2.Name = "FifthGroupBox2"
        '
        'FirstComboBox
        '
        Me.FirstComboBox.Location = New System.Drawing.Point(8, 20)
        Me.FirstComboBox.Size = New System.Drawing.Size(220, 20)
        Me.FirstComboBox.Name = "FirstComboBox"
        '
        'ThirdLabel
        '
        Me.ThirdLabel.Location = New System.Drawing.Point(8, 46)
        Me.ThirdLabel.Size = New System.Drawing.Size(150, 20)
        Me.ThirdLabel.Name = "ThirdLabel"
        '
        'EighthCheckBox
        '
        Me.EighthCheckBox.Location = New System.Drawing.Point(8, 72)
        Me.EighthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.EighthCheckBox.Name = "EighthCheckBox"
        '
        'NinthCheckBox
        '
        Me.NinthCheckBox.Location = New System.Drawing.Point(8, 98)
        Me.NinthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.NinthCheckBox.Name = "NinthCheckBox"
        '
        'TenthCheckBox
        '
        Me.TenthCheckBox.Location = New System.Drawing.Point(8, 124)
        Me.TenthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TenthCheckBox.Name = "TenthCheckBox"
        '
        'EleventhCheckBox
        '
        Me.EleventhCheckBox.Location = New System.Drawing.Point(8, 150)
        Me.EleventhCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.EleventhCheckBox.Name = "EleventhCheckBox"
        '
        'SecureConnectionCheck
        '
        Me.SecureConnectionCheck.Location = New System.Drawing.Point(8, 176)
        Me.SecureConnectionCheck.Size = New System.Drawing.Size(500, 20)
        Me.SecureConnectionCheck.Name = "SecureConnectionCheck"
        '
        'ThirteenthCheckBox
        '
        Me.ThirteenthCheckBox.Location = New System.Drawing.Point(8, 202)
        Me.ThirteenthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ThirteenthCheckBox.Name = "ThirteenthCheckBox"
        '
        'FourteenthCheckBox
        '
        Me.FourteenthCheckBox.Location = New System.Drawing.Point(8, 8)
        Me.FourteenthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.FourteenthCheckBox.Name = "FourteenthCheckBox"
        '
        'FifteenthCheckBox
        '
        Me.FifteenthCheckBox.Location = New System.Drawing.Point(8, 34)
        Me.FifteenthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.FifteenthCheckBox.Name = "FifteenthCheckBox"
        '
        'FourthLabel
        '
        Me.FourthLabel.Location = New System.Drawing.Point(8, 60)
        Me.FourthLabel.Size = New System.Drawing.Size(150, 20)
        Me.FourthLabel.Name = "FourthLabel"
        '
        'ThirdNumericInput
        '
        Me.ThirdNumericInput.Location = New System.Drawing.Point(164, 60)
        Me.ThirdNumericInput.Size = New System.Drawing.Size(80, 20)
        Me.ThirdNumericInput.Name = "ThirdNumericInput"
        Me.ThirdNumericInput.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'SixteenthCheckBox
        '
        Me.SixteenthCheckBox.Location = New System.Drawing.Point(8, 86)
        Me.SixteenthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.SixteenthCheckBox.Name = "SixteenthCheckBox"
        '
        'FifthLabel
        '
        Me.FifthLabel.Location = New System.Drawing.Point(8, 112)
        Me.FifthLabel.Size = New System.Drawing.Size(150, 20)
        Me.FifthLabel.Name = "FifthLabel"
        '
        'OutlookVersionComboBox
        '
        Me.OutlookVersionComboBox.Location = New System.Drawing.Point(164, 112)
        Me.OutlookVersionComboBox.Size = New System.Drawing.Size(220, 20)
        Me.OutlookVersionComboBox.Name = "OutlookVersionComboBox"
        '
        'ThirdComboBox
        '
        Me.ThirdComboBox.Location = New System.Drawing.Point(390, 112)
        Me.ThirdComboBox.Size = New System.Drawing.Size(220, 20)
        Me.ThirdComboBox.Name = "ThirdComboBox"
        '
        'SixthLabel
        '
        Me.SixthLabel.Location = New System.Drawing.Point(8, 138)
        Me.SixthLabel.Size = New System.Drawing.Size(150, 20)
        Me.SixthLabel.Name = "SixthLabel"
        '
        'SeventeenthCheckBox
        '
        Me.SeventeenthCheckBox.Location = New System.Drawing.Point(8, 164)
        Me.SeventeenthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.SeventeenthCheckBox.Name = "SeventeenthCheckBox"
        '
        'EighteenthCheckBox
        '
        Me.EighteenthCheckBox.Location = New System.Drawing.Point(8, 190)
        Me.EighteenthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.EighteenthCheckBox.Name = "EighteenthCheckBox"
        '
        'NineteenthCheckBox
        '
        Me.NineteenthCheckBox.Location = New System.Drawing.Point(8, 216)
        Me.NineteenthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.NineteenthCheckBox.Name = "NineteenthCheckBox"
        '
        'SeventhGroupBox
        '
        Me.SeventhGroupBox.Controls.Add(Me.RetryLabel)
        Me.SeventhGroupBox.Controls.Add(Me.ThirtiethCheckBox)
        Me.SeventhGroupBox.Controls.Add(Me.ThirtyFirstCheckBox)
        Me.SeventhGroupBox.Location = New System.Drawing.Point(8, 242)
        Me.SeventhGroupBox.Size = New System.Drawing.Size(526, 102)
        Me.SeventhGroupBox.TabStop = False
        Me.SeventhGroupBox.Name = "SeventhGroupBox"
        '
        'RetryLabel
        '
        Me.RetryLabel.Location = New System.Drawing.Point(8, 20)
        Me.RetryLabel.Size = New System.Drawing.Size(150, 20)
        Me.RetryLabel.Name = "RetryLabel"
        '
        'ThirtiethCheckBox
        '
        Me.ThirtiethCheckBox.Location = New System.Drawing.Point(8, 46)
        Me.ThirtiethCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ThirtiethCheckBox.Name = "ThirtiethCheckBox"
        '
        'ThirtyFirstCheckBox
        '
        Me.ThirtyFirstCheckBox.Location = New System.Drawing.Point(8, 72)
        Me.ThirtyFirstCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ThirtyFirstCheckBox.Name = "ThirtyFirstCheckBox"
        '
        'EighthGroupBox
        '
        Me.EighthGroupBox.Controls.Add(Me.ThirtySecondCheckBox)
        Me.EighthGroupBox.Controls.Add(Me.ThirtyThirdCheckBox)
        Me.EighthGroupBox.Controls.Add(Me.ThirteenthLabel)
        Me.EighthGroupBox.Controls.Add(Me.ThirtyFourthCheckBox)
        Me.EighthGroupBox.Controls.Add(Me.ThirtyFifthCheckBox)
        Me.EighthGroupBox.Location = New System.Drawing.Point(8, 352)
        Me.EighthGroupBox.Size = New System.Drawing.Size(526, 154)
        Me.EighthGroupBox.TabStop = False
        Me.EighthGroupBox.Name = "EighthGroupBox"
        '
        'ThirtySecondCheckBox
        '
        Me.ThirtySecondCheckBox.Location = New System.Drawing.Point(8, 20)
        Me.ThirtySecondCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ThirtySecondCheckBox.Name = "ThirtySecondCheckBox"
        '
        'ThirtyThirdCheckBox
        '
        Me.ThirtyThirdCheckBox.Location = New System.Drawing.Point(8, 46)
        Me.ThirtyThirdCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ThirtyThirdCheckBox.Name = "ThirtyThirdCheckBox"
        '
        'ThirteenthLabel
        '
        Me.ThirteenthLabel.Location = New System.Drawing.Point(8, 72)
        Me.ThirteenthLabel.Size = New System.Drawing.Size(150, 20)
        Me.ThirteenthLabel.Name = "ThirteenthLabel"
        '
        'ThirtyFourthCheckBox
        '
        Me.ThirtyFourthCheckBox.Location = New System.Drawing.Point(8, 98)
        Me.ThirtyFourthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ThirtyFourthCheckBox.Name = "ThirtyFourthCheckBox"
        '
        'ThirtyFifthCheckBox
        '
        Me.ThirtyFifthCheckBox.Location = New System.Drawing.Point(8, 124)
        Me.ThirtyFifthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ThirtyFifthCheckBox.Name = "ThirtyFifthCheckBox"
        '
        'SixthGroupBox
        '
        Me.SixthGroupBox.Controls.Add(Me.PasswordTextBox)
        Me.SixthGroupBox.Controls.Add(Me.ThirdTextBox)
        Me.SixthGroupBox.Controls.Add(Me.SeventhLabel)
        Me.SixthGroupBox.Controls.Add(Me.EighthLabel)
        Me.SixthGroupBox.Controls.Add(Me.TwentiethCheckBox)
        Me.SixthGroupBox.Controls.Add(Me.NinthLabel)
        Me.SixthGroupBox.Controls.Add(Me.FourthNumericInput)
        Me.SixthGroupBox.Controls.Add(Me.FirstButton)
        Me.SixthGroupBox.Controls.Add(Me.TwentyFirstCheckBox)
        Me.SixthGroupBox.Controls.Add(Me.TwentySecondCheckBox)
        Me.SixthGroupBox.Controls.Add(Me.TwentyThirdCheckBox)
        Me.SixthGroupBox.Controls.Add(Me.TwentyFourthCheckBox)
        Me.SixthGroupBox.Controls.Add(Me.TwentyFifthCheckBox)
        Me.SixthGroupBox.Controls.Add(Me.TwentySixthCheckBox)
        Me.SixthGroupBox.Controls.Add(Me.TwentySeventhCheckBox)
        Me.SixthGroupBox.Controls.Add(Me.FourthComboBox)
        Me.SixthGroupBox.Controls.Add(Me.FifthComboBox)
        Me.SixthGroupBox.Controls.Add(Me.DetailsLabel)
        Me.SixthGroupBox.Controls.Add(Me.TwentyEighthCheckBox)
        Me.SixthGroupBox.Controls.Add(Me.EleventhLabel)
        Me.SixthGroupBox.Controls.Add(Me.SixthComboBox)
        Me.SixthGroupBox.Controls.Add(Me.FifthNumericInput)
        Me.SixthGroupBox.Controls.Add(Me.TwentyNinthCheckBox)
        Me.SixthGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.SixthGroupBox.Size = New System.Drawing.Size(526, 469)
        Me.SixthGroupBox.TabStop = False
        Me.SixthGroupBox.Name = "SixthGroupBox"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(8, 20)
        Me.PasswordTextBox.Size = New System.Drawing.Size(220, 20)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        '
        'ThirdTextBox
        '
        Me.ThirdTextBox.Location = New System.Drawing.Point(234, 20)
        Me.ThirdTextBox.Size = New System.Drawing.Size(220, 20)
        Me.ThirdTextBox.Name = "ThirdTextBox"
        '
        'SeventhLabel
        '
        Me.SeventhLabel.Location = New System.Drawing.Point(8, 46)
        Me.SeventhLabel.Size = New System.Drawing.Size(150, 20)
        Me.SeventhLabel.Name = "SeventhLabel"
        '
        'EighthLabel
        '
        Me.EighthLabel.Location = New System.Drawing.Point(8, 72)
        Me.EighthLabel.Size = New System.Drawing.Size(150, 20)
        Me.EighthLabel.Name = "EighthLabel"
        '
        'TwentiethCheckBox
        '
        Me.TwentiethCheckBox.Location = New System.Drawing.Point(8, 98)
        Me.TwentiethCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwentiethCheckBox.Name = "TwentiethCheckBox"
        '
        'NinthLabel
        '
        Me.NinthLabel.Location = New System.Drawing.Point(8, 124)
        Me.NinthLabel.Size = New System.Drawing.Size(150, 20)
        Me.NinthLabel.Name = "NinthLabel"
        '
        'FourthNumericInput
        '
        Me.FourthNumericInput.Location = New System.Drawing.Point(164, 124)
        Me.FourthNumericInput.Size = New System.Drawing.Size(80, 20)
        Me.FourthNumericInput.Name = "FourthNumericInput"
        Me.FourthNumericInput.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'FirstButton
        '
        Me.FirstButton.Location = New System.Drawing.Point(250, 124)
        Me.FirstButton.Size = New System.Drawing.Size(90, 23)
        Me.FirstButton.Name = "FirstButton"
        '
        'TwentyFirstCheckBox
        '
        Me.TwentyFirstCheckBox.Location = New System.Drawing.Point(8, 153)
        Me.TwentyFirstCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwentyFirstCheckBox.Name = "TwentyFirstCheckBox"
        '
        'TwentySecondCheckBox
        '
        Me.TwentySecondCheckBox.Location = New System.Drawing.Point(8, 179)
        Me.TwentySecondCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwentySecondCheckBox.Name = "TwentySecondCheckBox"
        '
        'TwentyThirdCheckBox
        '
        Me.TwentyThirdCheckBox.Location = New System.Drawing.Point(8, 205)
        Me.TwentyThirdCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwentyThirdCheckBox.Name = "TwentyThirdCheckBox"
        '
        'TwentyFourthCheckBox
        '
        Me.TwentyFourthCheckBox.Location = New System.Drawing.Point(8, 231)
        Me.TwentyFourthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwentyFourthCheckBox.Name = "TwentyFourthCheckBox"
        '
        'TwentyFifthCheckBox
        '
        Me.TwentyFifthCheckBox.Location = New System.Drawing.Point(8, 257)
        Me.TwentyFifthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwentyFifthCheckBox.Name = "TwentyFifthCheckBox"
        '
        'TwentySixthCheckBox
        '
        Me.TwentySixthCheckBox.Location = New System.Drawing.Point(8, 283)
        Me.TwentySixthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwentySixthCheckBox.Name = "TwentySixthCheckBox"
        '
        'TwentySeventhCheckBox
        '
        Me.TwentySeventhCheckBox.Location = New System.Drawing.Point(8, 309)
        Me.TwentySeventhCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwentySeventhCheckBox.Name = "TwentySeventhCheckBox"
        '
        'FourthComboBox
        '
        Me.FourthComboBox.Location = New System.Drawing.Point(8, 335)
        Me.FourthComboBox.Size = New System.Drawing.Size(220, 20)
        Me.FourthComboBox.Name = "FourthComboBox"
        Me.FourthComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FourthComboBox.Items.AddRange(New Object() {"", "", "", ""})
        '
        'FifthComboBox
        '
        Me.FifthComboBox.Location = New System.Drawing.Point(234, 335)
        Me.FifthComboBox.Size = New System.Drawing.Size(220, 20)
        Me.FifthComboBox.Name = "FifthComboBox"
        '
        'DetailsLabel
        '
        Me.DetailsLabel.Location = New System.Drawing.Point(8, 361)
        Me.DetailsLabel.Size = New System.Drawing.Size(150, 20)
        Me.DetailsLabel.Name = "DetailsLabel"
        '
        'TwentyEighthCheckBox
        '
        Me.TwentyEighthCheckBox.Location = New System.Drawing.Point(8, 387)
        Me.TwentyEighthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwentyEighthCheckBox.Name = "TwentyEighthCheckBox"
        '
        'EleventhLabel
        '
        Me.EleventhLabel.Location = New System.Drawing.Point(8, 413)
        Me.EleventhLabel.Size = New System.Drawing.Size(150, 20)
        Me.EleventhLabel.Name = "EleventhLabel"
        '
        'SixthComboBox
        '
        Me.SixthComboBox.Location = New System.Drawing.Point(164, 413)
        Me.SixthComboBox.Size = New System.Drawing.Size(220, 20)
        Me.SixthComboBox.Name = "SixthComboBox"
        Me.SixthComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SixthComboBox.Items.AddRange(New Object() {"", "", "", ""})
        '
        'FifthNumericInput
        '
        Me.FifthNumericInput.Location = New System.Drawing.Point(390, 413)
        Me.FifthNumericInput.Size = New System.Drawing.Size(80, 20)
        Me.FifthNumericInput.Name = "FifthNumericInput"
        Me.FifthNumericInput.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'TwentyNinthCheckBox
        '
        Me.TwentyNinthCheckBox.Location = New System.Drawing.Point(8, 439)
        Me.TwentyNinthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwentyNinthCheckBox.Name = "TwentyNinthCheckBox"
        '
        'GeneralGroup
        '
        Me.GeneralGroup.Controls.Add(Me.AutoLoadCheck)
        Me.GeneralGroup.Controls.Add(Me.AddCheckBox)
        Me.GeneralGroup.Controls.Add(Me.EditCheckBox)
        Me.GeneralGroup.Controls.Add(Me.DeleteCheckBox)
        Me.GeneralGroup.Controls.Add(Me.ViewCheckBox)
        Me.GeneralGroup.Controls.Add(Me.DeleteAfterSyncCheckBox)
        Me.GeneralGroup.Controls.Add(Me.ImportCheckBox)
        Me.GeneralGroup.Controls.Add(Me.PrintCheckBox)
        Me.GeneralGroup.Controls.Add(Me.SaveCheckBox)
        Me.GeneralGroup.Controls.Add(Me.LockCheckBox)
        Me.GeneralGroup.Controls.Add(Me.TextColorLabel)
        Me.GeneralGroup.Controls.Add(Me.LinkColorLabel)
        Me.GeneralGroup.Controls.Add(Me.HeaderColorLabel)
        Me.GeneralGroup.Controls.Add(Me.StatusLabel)
        Me.GeneralGroup.Controls.Add(Me.DescriptionLabel)
        Me.GeneralGroup.Controls.Add(Me.HintLabel)
        Me.GeneralGroup.Controls.Add(Me.MaxRowsBox)
        Me.GeneralGroup.Controls.Add(Me.MaxBytesBox)
        Me.GeneralGroup.Controls.Add(Me.WidthLabel)
        Me.GeneralGroup.Controls.Add(Me.HeightLabel)
        Me.GeneralGroup.Location = New System.Drawing.Point(8, 8)
        Me.GeneralGroup.Size = New System.Drawing.Size(526, 492)
        Me.GeneralGroup.TabStop = False
        Me.GeneralGroup.Name = "GeneralGroup"
        '
        'AutoLoadCheck
        '
        Me.AutoLoadCheck.Location = New System.Drawing.Point(8, 20)
        Me.AutoLoadCheck.Size = New System.Drawing.Size(500, 20)
        Me.AutoLoadCheck.Name = "AutoLoadCheck"
        '
        'AddCheckBox
        '
        Me.AddCheckBox.Location = New System.Drawing.Point(8, 46)
        Me.AddCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.AddCheckBox.Name = "AddCheckBox"
        '
        'EditCheckBox
        '
        Me.EditCheckBox.Location = New System.Drawing.Point(8, 72)
        Me.EditCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.EditCheckBox.Name = "EditCheckBox"
        '
        'DeleteCheckBox
        '
        Me.DeleteCheckBox.Location = New System.Drawing.Point(8, 98)
        Me.DeleteCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.DeleteCheckBox.Name = "DeleteCheckBox"
        '
        'ViewCheckBox
        '
        Me.ViewCheckBox.Location = New System.Drawing.Point(8, 124)
        Me.ViewCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ViewCheckBox.Name = "ViewCheckBox"
        '
        'DeleteAfterSyncCheckBox
        '
        Me.DeleteAfterSyncCheckBox.Location = New System.Drawing.Point(8, 150)
        Me.DeleteAfterSyncCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.DeleteAfterSyncCheckBox.Name = "DeleteAfterSyncCheckBox"
        '
        'ImportCheckBox
        '
        Me.ImportCheckBox.Location = New System.Drawing.Point(8, 176)
        Me.ImportCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ImportCheckBox.Name = "ImportCheckBox"
        '
        'PrintCheckBox
        '
        Me.PrintCheckBox.Location = New System.Drawing.Point(8, 202)
        Me.PrintCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.PrintCheckBox.Name = "PrintCheckBox"
        '
        'SaveCheckBox
        '
        Me.SaveCheckBox.Location = New System.Drawing.Point(8, 228)
        Me.SaveCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.SaveCheckBox.Name = "SaveCheckBox"
        '
        'LockCheckBox
        '
        Me.LockCheckBox.Location = New System.Drawing.Point(8, 254)
        Me.LockCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.LockCheckBox.Name = "LockCheckBox"
        '
        'TextColorLabel
        '
        Me.TextColorLabel.Location = New System.Drawing.Point(8, 280)
        Me.TextColorLabel.Size = New System.Drawing.Size(150, 20)
        Me.TextColorLabel.Name = "TextColorLabel"
        '
        'LinkColorLabel
        '
        Me.LinkColorLabel.Location = New System.Drawing.Point(8, 306)
        Me.LinkColorLabel.Size = New System.Drawing.Size(150, 20)
        Me.LinkColorLabel.Name = "LinkColorLabel"
        '
        'HeaderColorLabel
        '
        Me.HeaderColorLabel.Location = New System.Drawing.Point(8, 332)
        Me.HeaderColorLabel.Size = New System.Drawing.Size(150, 20)
        Me.HeaderColorLabel.Name = "HeaderColorLabel"
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(8, 358)
        Me.StatusLabel.Size = New System.Drawing.Size(150, 20)
        Me.StatusLabel.Name = "StatusLabel"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Location = New System.Drawing.Point(8, 384)
        Me.DescriptionLabel.Size = New System.Drawing.Size(150, 20)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(8, 410)
        Me.HintLabel.Size = New System.Drawing.Size(150, 20)
        Me.HintLabel.Name = "HintLabel"
        '
        'MaxRowsBox
        '
        Me.MaxRowsBox.Location = New System.Drawing.Point(164, 410)
        Me.MaxRowsBox.Size = New System.Drawing.Size(220, 20)
        Me.MaxRowsBox.Name = "MaxRowsBox"
        '
        'MaxBytesBox
        '
        Me.MaxBytesBox.Location = New System.Drawing.Point(390, 410)
        Me.MaxBytesBox.Size = New System.Drawing.Size(220, 20)
        Me.MaxBytesBox.Name = "MaxBytesBox"
        '
        'WidthLabel
        '
        Me.WidthLabel.Location = New System.Drawing.Point(8, 436)
        Me.WidthLabel.Size = New System.Drawing.Size(150, 20)
        Me.WidthLabel.Name = "WidthLabel"
        '
        'HeightLabel
        '
        Me.HeightLabel.Location = New System.Drawing.Point(8, 462)
        Me.HeightLabel.Size = New System.Drawing.Size(150, 20)
        Me.HeightLabel.Name = "HeightLabel"
        '
        'AdvancedGroup
        '
        Me.AdvancedGroup.Controls.Add(Me.BrowseButton)
        Me.AdvancedGroup.Controls.Add(Me.SizeLabel)
        Me.AdvancedGroup.Controls.Add(Me.ThemeComboBox)
        Me.AdvancedGroup.Controls.Add(Me.ShowGridCheck)
        Me.AdvancedGroup.Controls.Add(Me.SnapCheck)
        Me.AdvancedGroup.Controls.Add(Me.WrapCheck)
        Me.AdvancedGroup.Controls.Add(Me.TimeoutTextBox)
        Me.AdvancedGroup.Location = New System.Drawing.Point(8, 508)
        Me.AdvancedGroup.Size = New System.Drawing.Size(526, 183)
        Me.AdvancedGroup.TabStop = False
        Me.AdvancedGroup.Name = "AdvancedGroup"
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(8, 20)
        Me.BrowseButton.Size = New System.Drawing.Size(90, 23)
        Me.BrowseButton.Name = "BrowseButton"
        '
        'SizeLabel
        '
        Me.SizeLabel.Location = New System.Drawing.Point(8, 49)
        Me.SizeLabel.Size = New System.Drawing.Size(150, 20)
        Me.SizeLabel.Name = "SizeLabel"
        '
        'ThemeComboBox
        '
        Me.ThemeComboBox.Location = New System.Drawing.Point(164, 49)
        Me.ThemeComboBox.Size = New System.Drawing.Size(220, 20)
        Me.ThemeComboBox.Name = "ThemeComboBox"
        '
        'ShowGridCheck
        '
        Me.ShowGridCheck.Location = New System.Drawing.Point(8, 75)
        Me.ShowGridCheck.Size = New System.Drawing.Size(500, 20)
        Me.ShowGridCheck.Name = "ShowGridCheck"
        '
        'SnapCheck
        '
        Me.SnapCheck.Location = New System.Drawing.Point(8, 101)
        Me.SnapCheck.Size = New System.Drawing.Size(500, 20)
        Me.SnapCheck.Name = "SnapCheck"
        '
        'WrapCheck
        '
        Me.WrapCheck.Location = New System.Drawing.Point(8, 127)
        Me.WrapCheck.Size = New System.Drawing.Size(500, 20)
        Me.WrapCheck.Name = "WrapCheck"
        '
        'TimeoutTextBox
        '
        Me.TimeoutTextBox.Location = New System.Drawing.Point(8, 153)
        Me.TimeoutTextBox.Size = New System.Drawing.Size(220, 20)
        Me.TimeoutTextBox.Name = "TimeoutTextBox"
        '
        'TimeoutLabel
        '
        Me.TimeoutLabel.Location = New System.Drawing.Point(8, 8)
        Me.TimeoutLabel.Size = New System.Drawing.Size(150, 20)
        Me.TimeoutLabel.Name = "TimeoutLabel"
        '
        'LanguageComboBox
        '
        Me.LanguageComboBox.Location = New System.Drawing.Point(164, 8)
        Me.LanguageComboBox.Size = New System.Drawing.Size(220, 20)
        Me.LanguageComboBox.Name = "LanguageComboBox"
        Me.LanguageComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LanguageComboBox.Items.AddRange(New Object() {"", "", ""})
        '
        'LanguageLabel
        '
        Me.LanguageLabel.Location = New System.Drawing.Point(8, 34)
        Me.LanguageLabel.Size = New System.Drawing.Size(150, 20)
        Me.LanguageLabel.Name = "LanguageLabel"
        '
        'RetryCountUpDown
        '
        Me.RetryCountUpDown.Location = New System.Drawing.Point(164, 34)
        Me.RetryCountUpDown.Size = New System.Drawing.Size(80, 20)
        Me.RetryCountUpDown.Name = "RetryCountUpDown"
        Me.RetryCountUpDown.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'AutoSaveCheck
        '
        Me.AutoSaveCheck.Location = New System.Drawing.Point(8, 60)
        Me.AutoSaveCheck.Size = New System.Drawing.Size(500, 20)
        Me.AutoSaveCheck.Name = "AutoSaveCheck"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(8, 86)
        Me.OkButton.Size = New System.Drawing.Size(90, 23)
        Me.OkButton.Name = "OkButton"
        '
        'OutputFolderBox
        '
        Me.OutputFolderBox.Location = New System.Drawing.Point(8, 115)
        Me.OutputFolderBox.Size = New System.Drawing.Size(220, 20)
        Me.OutputFolderBox.Name = "OutputFolderBox"
        '
        'ProxyCheck
        '
        Me.ProxyCheck.Location = New System.Drawing.Point(8, 141)
        Me.ProxyCheck.Size = New System.Drawing.Size(500, 20)
        Me.ProxyCheck.Name = "ProxyCheck"
        '
        'ProxyAuthCheck
        '
        Me.ProxyAuthCheck.Location = New System.Drawing.Point(8, 167)
        Me.ProxyAuthCheck.Size = New System.Drawing.Size(500, 20)
        Me.ProxyAuthCheck.Name = "ProxyAuthCheck"
        '
        'SmallRadio
        '
        Me.SmallRadio.Location = New System.Drawing.Point(4, 4)
        Me.SmallRadio.Size = New System.Drawing.Size(250, 20)
        Me.SmallRadio.Name = "SmallRadio"
        '
        'MediumRadio
        '
        Me.MediumRadio.Location = New System.Drawing.Point(4, 30)
        Me.MediumRadio.Size = New System.Drawing.Size(250, 20)
        Me.MediumRadio.Name = "MediumRadio"
        '
        'LargeRadio
        '
        Me.LargeRadio.Location = New System.Drawing.Point(4, 56)
        Me.LargeRadio.Size = New System.Drawing.Size(250, 20)
        Me.LargeRadio.Name = "LargeRadio"
        '
        'ZoomFitRadio
        '
        Me.ZoomFitRadio.Location = New System.Drawing.Point(4, 4)
        Me.ZoomFitRadio.Size = New System.Drawing.Size(250, 20)
        Me.ZoomFitRadio.Name = "ZoomFitRadio"
        '
        'ZoomActualRadio
        '
        Me.ZoomActualRadio.Location = New System.Drawing.Point(4, 30)
        Me.ZoomActualRadio.Size = New System.Drawing.Size(250, 20)
        Me.ZoomActualRadio.Name = "ZoomActualRadio"
        '
        'ZoomWidthRadio
        '
        Me.ZoomWidthRadio.Location = New System.Drawing.Point(4, 56)
        Me.ZoomWidthRadio.Size = New System.Drawing.Size(250, 20)
        Me.ZoomWidthRadio.Name = "ZoomWidthRadio"
        '
        'ZoomHeightRadio
        '
        Me.ZoomHeightRadio.Location = New System.Drawing.Point(4, 82)
        Me.ZoomHeightRadio.Size = New System.Drawing.Size(250, 20)
        Me.ZoomHeightRadio.Name = "ZoomHeightRadio"
        '
        'ZoomCustomRadio
        '
        Me.ZoomCustomRadio.Location = New System.Drawing.Point(4, 82)
        Me.ZoomCustomRadio.Size = New System.Drawing.Size(250, 20)
        Me.ZoomCustomRadio.Name = "ZoomCustomRadio"
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(8, 193)
        Me.CancelButton.Size = New System.Drawing.Size(90, 23)
        Me.CancelButton.Name = "CancelButton"
        '
        'CustomZoomTextBox
        '
        Me.CustomZoomTextBox.Location = New System.Drawing.Point(8, 222)
        Me.CustomZoomTextBox.Size = New System.Drawing.Size(220, 20)
        Me.CustomZoomTextBox.Name = "CustomZoomTextBox"
        '
        'ZoomLabel
        '
        Me.ZoomLabel.Location = New System.Drawing.Point(8, 248)
        Me.ZoomLabel.Size = New System.Drawing.Size(150, 20)
        Me.ZoomLabel.Name = "ZoomLabel"
        '
        'ZoomUnitLabel
        '
        Me.ZoomUnitLabel.Location = New System.Drawing.Point(8, 274)
        Me.ZoomUnitLabel.Size = New System.Drawing.Size(150, 20)
        Me.ZoomUnitLabel.Name = "ZoomUnitLabel"
        '
        'ZoomUpDown
        '
        Me.ZoomUpDown.Location = New System.Drawing.Point(164, 274)
        Me.ZoomUpDown.Size = New System.Drawing.Size(80, 20)
        Me.ZoomUpDown.Name = "ZoomUpDown"
        Me.ZoomUpDown.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'AutoSaveCheck2
        '
        Me.AutoSaveCheck2.Location = New System.Drawing.Point(8, 300)
        Me.AutoSaveCheck2.Size = New System.Drawing.Size(500, 20)
        Me.AutoSaveCheck2.Name = "AutoSaveCheck2"
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(8, 326)
        Me.ResetButton.Size = New System.Drawing.Size(90, 23)
        Me.ResetButton.Name = "ResetButton"
        '
        'ArchiveFolderBox
        '
        Me.ArchiveFolderBox.Location = New System.Drawing.Point(8, 355)
        Me.ArchiveFolderBox.Size = New System.Drawing.Size(220, 20)
        Me.ArchiveFolderBox.Name = "ArchiveFolderBox"
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Controls.Add(Me.SmallRadio)
        Me.ButtonPanel.Controls.Add(Me.MediumRadio)
        Me.ButtonPanel.Controls.Add(Me.LargeRadio)
        Me.ButtonPanel.Controls.Add(Me.ZoomCustomRadio)
        Me.ButtonPanel.Location = New System.Drawing.Point(8, 381)
        Me.ButtonPanel.Size = New System.Drawing.Size(526, 108)
        Me.ButtonPanel.Name = "ButtonPanel"
        '
        'FooterPanel
        '
        Me.FooterPanel.Controls.Add(Me.ZoomFitRadio)
        Me.FooterPanel.Controls.Add(Me.ZoomActualRadio)
        Me.FooterPanel.Controls.Add(Me.ZoomWidthRadio)
        Me.FooterPanel.Controls.Add(Me.ZoomHeightRadio)
        Me.FooterPanel.Location = New System.Drawing.Point(8, 497)
        Me.FooterPanel.Size = New System.Drawing.Size(526, 108)
        Me.FooterPanel.Name = "FooterPanel"
        '
        'ApplyButton
        '
        Me.ApplyButton.Location = New System.Drawing.Point(8, 8)
        Me.ApplyButton.Size = New System.Drawing.Size(90, 23)
        Me.ApplyButton.Name = "ApplyButton"
        '
        'TextBoxOne
        '
        Me.TextBoxOne.Location = New System.Drawing.Point(8, 37)
        Me.TextBoxOne.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxOne.Name = "TextBoxOne"
        '
        'LabelOne
        '
        Me.LabelOne.Location = New System.Drawing.Point(8, 63)
        Me.LabelOne.Size = New System.Drawing.Size(150, 20)
        Me.LabelOne.Name = "LabelOne"
        '
        'CheckBoxOne
        '
        Me.CheckBoxOne.Location = New System.Drawing.Point(8, 89)
        Me.CheckBoxOne.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxOne.Name = "CheckBoxOne"
        '
        'FtpPasswordBox
        '
        Me.FtpPasswordBox.Location = New System.Drawing.Point(8, 115)
        Me.FtpPasswordBox.Size = New System.Drawing.Size(220, 20)
        Me.FtpPasswordBox.Name = "FtpPasswordBox"
        '
        'FtpUserBox
        '
        Me.FtpUserBox.Location = New System.Drawing.Point(234, 115)
        Me.FtpUserBox.Size = New System.Drawing.Size(220, 20)
        Me.FtpUserBox.Name = "FtpUserBox"
        '
        'LabelTwo
        '
        Me.LabelTwo.Location = New System.Drawing.Point(8, 141)
        Me.LabelTwo.Size = New System.Drawing.Size(150, 20)
        Me.LabelTwo.Name = "LabelTwo"
        '
        'LabelThree
        '
        Me.LabelThree.Location = New System.Drawing.Point(8, 167)
        Me.LabelThree.Size = New System.Drawing.Size(150, 20)
        Me.LabelThree.Name = "LabelThree"
        '
        'LabelFour
        '
        Me.LabelFour.Location = New System.Drawing.Point(8, 193)
        Me.LabelFour.Size = New System.Drawing.Size(150, 20)
        Me.LabelFour.Name = "LabelFour"
        '
        'FtpHostBox
        '
        Me.FtpHostBox.Location = New System.Drawing.Point(164, 193)
        Me.FtpHostBox.Size = New System.Drawing.Size(220, 20)
        Me.FtpHostBox.Name = "FtpHostBox"
        '
        'CheckBoxTwo
        '
        Me.CheckBoxTwo.Location = New System.Drawing.Point(8, 219)
        Me.CheckBoxTwo.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxTwo.Name = "CheckBoxTwo"
        '
        'LabelFive
        '
        Me.LabelFive.Location = New System.Drawing.Point(8, 245)
        Me.LabelFive.Size = New System.Drawing.Size(150, 20)
        Me.LabelFive.Name = "LabelFive"
        '
        'TextBoxFive
        '
        Me.TextBoxFive.Location = New System.Drawing.Point(8, 8)
        Me.TextBoxFive.Size = New System.Drawing.Size(220, 100)
        Me.TextBoxFive.Name = "TextBoxFive"
        Me.TextBoxFive.Multiline = True
        Me.TextBoxFive.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Location = New System.Drawing.Point(8, 114)
        Me.StartDatePicker.Size = New System.Drawing.Size(160, 20)
        Me.StartDatePicker.Name = "StartDatePicker"
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Location = New System.Drawing.Point(174, 114)
        Me.EndDatePicker.Size = New System.Drawing.Size(160, 20)
        Me.EndDatePicker.Name = "EndDatePicker"
        '
        'LabelSix
        '
        Me.LabelSix.Location = New System.Drawing.Point(8, 140)
        Me.LabelSix.Size = New System.Drawing.Size(150, 20)
        Me.LabelSix.Name = "LabelSix"
        '
        'CheckBoxThree
        '
        Me.CheckBoxThree.Location = New System.Drawing.Point(8, 166)
        Me.CheckBoxThree.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxThree.Name = "CheckBoxThree"
        '
        'TextBoxSix
        '
        Me.TextBoxSix.Location = New System.Drawing.Point(8, 192)
        Me.TextBoxSix.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxSix.Name = "TextBoxSix"
        '
        'TextBoxSeven
        '
        Me.TextBoxSeven.Location = New System.Drawing.Point(234, 192)
        Me.TextBoxSeven.Size = New System.Drawing.Size(220, 20)
        Me.TextBoxSeven.Name = "TextBoxSeven"
        '
        'CheckBoxFour
        '
        Me.CheckBoxFour.Location = New System.Drawing.Point(8, 218)
        Me.CheckBoxFour.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxFour.Name = "CheckBoxFour"
        '
        'CheckBoxFive
        '
        Me.CheckBoxFive.Location = New System.Drawing.Point(8, 244)
        Me.CheckBoxFive.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxFive.Name = "CheckBoxFive"
        '
        'RetryDelayTextBox
        '
        Me.RetryDelayTextBox.Location = New System.Drawing.Point(8, 270)
        Me.RetryDelayTextBox.Size = New System.Drawing.Size(220, 100)
        Me.RetryDelayTextBox.Name = "RetryDelayTextBox"
        Me.RetryDelayTextBox.Multiline = True
        Me.RetryDelayTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'LabelTen
        '
        Me.LabelTen.Location = New System.Drawing.Point(8, 376)
        Me.LabelTen.Size = New System.Drawing.Size(150, 20)
        Me.LabelTen.Name = "LabelTen"
        '
        'CountUpDown
        '
        Me.CountUpDown.Location = New System.Drawing.Point(164, 376)
        Me.CountUpDown.Size = New System.Drawing.Size(80, 20)
        Me.CountUpDown.Name = "CountUpDown"
        Me.CountUpDown.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'CheckBoxSix
        '
        Me.CheckBoxSix.Location = New System.Drawing.Point(8, 402)
        Me.CheckBoxSix.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxSix.Name = "CheckBoxSix"
        '
        'LabelEleven
        '
        Me.LabelEleven.Location = New System.Drawing.Point(8, 428)
        Me.LabelEleven.Size = New System.Drawing.Size(150, 20)
        Me.LabelEleven.Name = "LabelEleven"
        '
        'CheckBoxSeven
        '
        Me.CheckBoxSeven.Location = New System.Drawing.Point(8, 454)
        Me.CheckBoxSeven.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxSeven.Name = "CheckBoxSeven"
        '
        'LabelTwelve
        '
        Me.LabelTwelve.Location = New System.Drawing.Point(8, 480)
        Me.LabelTwelve.Size = New System.Drawing.Size(150, 20)
        Me.LabelTwelve.Name = "LabelTwelve"
        '
        'SelectionComboBox
        '
        Me.SelectionComboBox.Location = New System.Drawing.Point(164, 480)
        Me.SelectionComboBox.Size = New System.Drawing.Size(220, 20)
        Me.SelectionComboBox.Name = "SelectionComboBox"
        Me.SelectionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SelectionComboBox.Items.AddRange(New Object() {"", "", "", "", "", "", ""})
        '
        'CheckBoxEight
        '
        Me.CheckBoxEight.Location = New System.Drawing.Point(8, 506)
        Me.CheckBoxEight.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxEight.Name = "CheckBoxEight"
        '
        'CheckBoxNine
        '
        Me.CheckBoxNine.Location = New System.Drawing.Point(8, 532)
        Me.CheckBoxNine.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxNine.Name = "CheckBoxNine"
        '
        'CheckBoxTen
        '
        Me.CheckBoxTen.Location = New System.Drawing.Point(8, 558)
        Me.CheckBoxTen.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxTen.Name = "CheckBoxTen"
        '
        'CheckBoxEleven
        '
        Me.CheckBoxEleven.Location = New System.Drawing.Point(8, 584)
        Me.CheckBoxEleven.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxEleven.Name = "CheckBoxEleven"
        '
        'ThirdGroupBox
        '
        Me.ThirdGroupBox.Controls.Add(Me.CheckBoxTwelve)
        Me.ThirdGroupBox.Location = New System.Drawing.Point(8, 8)
        Me.ThirdGroupBox.Size = New System.Drawing.Size(526, 50)
        Me.ThirdGroupBox.TabStop = False
        Me.ThirdGroupBox.Name = "ThirdGroupBox"
        '
        'CheckBoxTwelve
        '
        Me.CheckBoxTwelve.Location = New System.Drawing.Point(8, 20)
        Me.CheckBoxTwelve.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxTwelve.Name = "CheckBoxTwelve"
        '
        'FourthGroupBox
        '
        Me.FourthGroupBox.Controls.Add(Me.SecondButton)
        Me.FourthGroupBox.Controls.Add(Me.CheckBoxThirteen)
        Me.FourthGroupBox.Controls.Add(Me.LabelThirteen)
        Me.FourthGroupBox.Controls.Add(Me.LabelFourteen)
        Me.FourthGroupBox.Controls.Add(Me.ProxyPortTextBox)
        Me.FourthGroupBox.Controls.Add(Me.ProxyHostTextBox)
        Me.FourthGroupBox.Controls.Add(Me.LabelFifteen)
        Me.FourthGroupBox.Controls.Add(Me.ProxyUserTextBox)
        Me.FourthGroupBox.Controls.Add(Me.LabelSixteen)
        Me.FourthGroupBox.Controls.Add(Me.ProxyPasswordTextBox)
        Me.FourthGroupBox.Location = New System.Drawing.Point(8, 66)
        Me.FourthGroupBox.Size = New System.Drawing.Size(526, 183)
        Me.FourthGroupBox.TabStop = False
        Me.FourthGroupBox.Name = "FourthGroupBox"
        '
        'SecondButton
        '
        Me.SecondButton.Location = New System.Drawing.Point(8, 20)
        Me.SecondButton.Size = New System.Drawing.Size(90, 23)
        Me.SecondButton.Name = "SecondButton"
        '
        'CheckBoxThirteen
        '
        Me.CheckBoxThirteen.Location = New System.Drawing.Point(8, 49)
        Me.CheckBoxThirteen.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxThirteen.Name = "CheckBoxThirteen"
        '
        'LabelThirteen
        '
        Me.LabelThirteen.Location = New System.Drawing.Point(8, 75)
        Me.LabelThirteen.Size = New System.Drawing.Size(150, 20)
        Me.LabelThirteen.Name = "LabelThirteen"
        '
        'LabelFourteen
        '
        Me.LabelFourteen.Location = New System.Drawing.Point(8, 101)
        Me.LabelFourteen.Size = New System.Drawing.Size(150, 20)
        Me.LabelFourteen.Name = "LabelFourteen"
        '
        'ProxyPortTextBox
        '
        Me.ProxyPortTextBox.Location = New System.Drawing.Point(164, 101)
        Me.ProxyPortTextBox.Size = New System.Drawing.Size(220, 20)
        Me.ProxyPortTextBox.Name = "ProxyPortTextBox"
        '
        'ProxyHostTextBox
        '
        Me.ProxyHostTextBox.Location = New System.Drawing.Point(390, 101)
        Me.ProxyHostTextBox.Size = New System.Drawing.Size(220, 20)
        Me.ProxyHostTextBox.Name = "ProxyHostTextBox"
        '
        'LabelFifteen
        '
        Me.LabelFifteen.Location = New System.Drawing.Point(8, 127)
        Me.LabelFifteen.Size = New System.Drawing.Size(150, 20)
        Me.LabelFifteen.Name = "LabelFifteen"
        '
        'ProxyUserTextBox
        '
        Me.ProxyUserTextBox.Location = New System.Drawing.Point(164, 127)
        Me.ProxyUserTextBox.Size = New System.Drawing.Size(220, 20)
        Me.ProxyUserTextBox.Name = "ProxyUserTextBox"
        '
        'LabelSixteen
        '
        Me.LabelSixteen.Location = New System.Drawing.Point(8, 153)
        Me.LabelSixteen.Size = New System.Drawing.Size(150, 20)
        Me.LabelSixteen.Name = "LabelSixteen"
        '
        'ProxyPasswordTextBox
        '
        Me.ProxyPasswordTextBox.Location = New System.Drawing.Point(164, 153)
        Me.ProxyPasswordTextBox.Size = New System.Drawing.Size(220, 20)
        Me.ProxyPasswordTextBox.Name = "ProxyPasswordTextBox"
        '
        'FifthGroupBox
        '
        Me.FifthGroupBox.Location = New System.Drawing.Point(8, 257)
        Me.FifthGroupBox.Size = New System.Drawing.Size(526, 40)
        Me.FifthGroupBox.TabStop = False
        Me.FifthGroupBox.Name = "FifthGroupBox"
        '
        'SixthGroupBox2
        '
        Me.SixthGroupBox2.Controls.Add(Me.CheckBoxFourteen)
        Me.SixthGroupBox2.Controls.Add(Me.CertificateCheckBox)
        Me.SixthGroupBox2.Controls.Add(Me.CheckBoxSixteen)
        Me.SixthGroupBox2.Controls.Add(Me.CheckBoxSeventeen)
        Me.SixthGroupBox2.Controls.Add(Me.CheckBoxEighteen)
        Me.SixthGroupBox2.Controls.Add(Me.AdvancedCheckBox)
        Me.SixthGroupBox2.Controls.Add(Me.CheckBoxTwenty)
        Me.SixthGroupBox2.Controls.Add(Me.CheckBoxTwentyOne)
        Me.SixthGroupBox2.Controls.Add(Me.CheckBoxTwentyTwo)
        Me.SixthGroupBox2.Controls.Add(Me.CheckBoxTwentyThree)
        Me.SixthGroupBox2.Controls.Add(Me.FirstCheckBox2)
        Me.SixthGroupBox2.Controls.Add(Me.SecondCheckBox)
        Me.SixthGroupBox2.Controls.Add(Me.ThirdCheckBox)
        Me.SixthGroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.SixthGroupBox2.Size = New System.Drawing.Size(526, 362)
        Me.SixthGroupBox2.TabStop = False
        Me.SixthGroupBox2.Name = "SixthGroupBox2"
        '
        'CheckBoxFourteen
        '
        Me.CheckBoxFourteen.Location = New System.Drawing.Point(8, 20)
        Me.CheckBoxFourteen.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxFourteen.Name = "CheckBoxFourteen"
        '
        'CertificateCheckBox
        '
        Me.CertificateCheckBox.Location = New System.Drawing.Point(8, 46)
        Me.CertificateCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.CertificateCheckBox.Name = "CertificateCheckBox"
        '
        'CheckBoxSixteen
        '
        Me.CheckBoxSixteen.Location = New System.Drawing.Point(8, 72)
        Me.CheckBoxSixteen.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxSixteen.Name = "CheckBoxSixteen"
        '
        'CheckBoxSeventeen
        '
        Me.CheckBoxSeventeen.Location = New System.Drawing.Point(8, 98)
        Me.CheckBoxSeventeen.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxSeventeen.Name = "CheckBoxSeventeen"
        '
        'CheckBoxEighteen
        '
        Me.CheckBoxEighteen.Location = New System.Drawing.Point(8, 124)
        Me.CheckBoxEighteen.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxEighteen.Name = "CheckBoxEighteen"
        '
        'AdvancedCheckBox
        '
        Me.AdvancedCheckBox.Location = New System.Drawing.Point(8, 150)
        Me.AdvancedCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.AdvancedCheckBox.Name = "AdvancedCheckBox"
        '
        'CheckBoxTwenty
        '
        Me.CheckBoxTwenty.Location = New System.Drawing.Point(8, 176)
        Me.CheckBoxTwenty.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxTwenty.Name = "CheckBoxTwenty"
        '
        'CheckBoxTwentyOne
        '
        Me.CheckBoxTwentyOne.Location = New System.Drawing.Point(8, 202)
        Me.CheckBoxTwentyOne.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxTwentyOne.Name = "CheckBoxTwentyOne"
        '
        'CheckBoxTwentyTwo
        '
        Me.CheckBoxTwentyTwo.Location = New System.Drawing.Point(8, 228)
        Me.CheckBoxTwentyTwo.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxTwentyTwo.Name = "CheckBoxTwentyTwo"
        '
        'CheckBoxTwentyThree
        '
        Me.CheckBoxTwentyThree.Location = New System.Drawing.Point(8, 254)
        Me.CheckBoxTwentyThree.Size = New System.Drawing.Size(500, 20)
        Me.CheckBoxTwentyThree.Name = "CheckBoxTwentyThree"
        '
        'FirstCheckBox2
        '
        Me.FirstCheckBox2.Location = New System.Drawing.Point(8, 280)
        Me.FirstCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.FirstCheckBox2.Name = "FirstCheckBox2"
        '
        'SecondCheckBox
        '
        Me.SecondCheckBox.Location = New System.Drawing.Point(8, 306)
        Me.SecondCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.SecondCheckBox.Name = "SecondCheckBox"
        '
        'ThirdCheckBox
        '
        Me.ThirdCheckBox.Location = New System.Drawing.Point(8, 332)
        Me.ThirdCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.ThirdCheckBox.Name = "ThirdCheckBox"
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.MainCheckBox)
        Me.OptionsGroup.Controls.Add(Me.FirstComboBox2)
        Me.OptionsGroup.Controls.Add(Me.FirstTextBox2)
        Me.OptionsGroup.Controls.Add(Me.LogFileNameTextBox)
        Me.OptionsGroup.Controls.Add(Me.FourthCheckBox2)
        Me.OptionsGroup.Location = New System.Drawing.Point(8, 378)
        Me.OptionsGroup.Size = New System.Drawing.Size(526, 128)
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Name = "OptionsGroup"
        '
        'MainCheckBox
        '
        Me.MainCheckBox.Location = New System.Drawing.Point(8, 20)
        Me.MainCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.MainCheckBox.Name = "MainCheckBox"
        '
        'FirstComboBox2
        '
        Me.FirstComboBox2.Location = New System.Drawing.Point(8, 46)
        Me.FirstComboBox2.Size = New System.Drawing.Size(220, 20)
        Me.FirstComboBox2.Name = "FirstComboBox2"
        '
        'FirstTextBox2
        '
        Me.FirstTextBox2.Location = New System.Drawing.Point(234, 46)
        Me.FirstTextBox2.Size = New System.Drawing.Size(220, 20)
        Me.FirstTextBox2.Name = "FirstTextBox2"
        '
        'LogFileNameTextBox
        '
        Me.LogFileNameTextBox.Location = New System.Drawing.Point(8, 72)
        Me.LogFileNameTextBox.Size = New System.Drawing.Size(220, 20)
        Me.LogFileNameTextBox.Name = "LogFileNameTextBox"
        '
        'FourthCheckBox2
        '
        Me.FourthCheckBox2.Location = New System.Drawing.Point(8, 98)
        Me.FourthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.FourthCheckBox2.Name = "FourthCheckBox2"
        '
        'FirstNumericUpDown
        '
        Me.FirstNumericUpDown.Location = New System.Drawing.Point(8, 8)
        Me.FirstNumericUpDown.Size = New System.Drawing.Size(80, 20)
        Me.FirstNumericUpDown.Name = "FirstNumericUpDown"
        Me.FirstNumericUpDown.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        '
        'FirstButton2
        '
        Me.FirstButton2.Location = New System.Drawing.Point(94, 8)
        Me.FirstButton2.Size = New System.Drawing.Size(90, 23)
        Me.FirstButton2.Name = "FirstButton2"
        '
        'SecondButton2
        '
        Me.SecondButton2.Location = New System.Drawing.Point(8, 37)
        Me.SecondButton2.Size = New System.Drawing.Size(90, 23)
        Me.SecondButton2.Name = "SecondButton2"
        '
        'ThirdTextBox2
        '
        Me.ThirdTextBox2.Location = New System.Drawing.Point(8, 66)
        Me.ThirdTextBox2.Size = New System.Drawing.Size(220, 20)
        Me.ThirdTextBox2.Name = "ThirdTextBox2"
        '
        'FourthTextBox
        '
        Me.FourthTextBox.Location = New System.Drawing.Point(234, 66)
        Me.FourthTextBox.Size = New System.Drawing.Size(220, 20)
        Me.FourthTextBox.Name = "FourthTextBox"
        '
        'FifthTextBox
        '
        Me.FifthTextBox.Location = New System.Drawing.Point(8, 92)
        Me.FifthTextBox.Size = New System.Drawing.Size(220, 20)
        Me.FifthTextBox.Name = "FifthTextBox"
        '
        'FifthCheckBox2
        '
        Me.FifthCheckBox2.Location = New System.Drawing.Point(8, 118)
        Me.FifthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.FifthCheckBox2.Name = "FifthCheckBox2"
        '
        'ThirdButton2
        '
        Me.ThirdButton2.Location = New System.Drawing.Point(8, 144)
        Me.ThirdButton2.Size = New System.Drawing.Size(90, 23)
        Me.ThirdButton2.Name = "ThirdButton2"
        '
        'SixthTextBox
        '
        Me.SixthTextBox.Location = New System.Drawing.Point(8, 173)
        Me.SixthTextBox.Size = New System.Drawing.Size(220, 20)
        Me.SixthTextBox.Name = "SixthTextBox"
        '
        'SeventhTextBox
        '
        Me.SeventhTextBox.Location = New System.Drawing.Point(234, 173)
        Me.SeventhTextBox.Size = New System.Drawing.Size(220, 20)
        Me.SeventhTextBox.Name = "SeventhTextBox"
        '
        'SixthCheckBox
        '
        Me.SixthCheckBox.Location = New System.Drawing.Point(8, 199)
        Me.SixthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.SixthCheckBox.Name = "SixthCheckBox"
        '
        'SeventhCheckBox2
        '
        Me.SeventhCheckBox2.Location = New System.Drawing.Point(8, 8)
        Me.SeventhCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.SeventhCheckBox2.Name = "SeventhCheckBox2"
        '
        'EighthCheckBox2
        '
        Me.EighthCheckBox2.Location = New System.Drawing.Point(8, 34)
        Me.EighthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.EighthCheckBox2.Name = "EighthCheckBox2"
        '
        'EighthTextBox
        '
        Me.EighthTextBox.Location = New System.Drawing.Point(8, 60)
        Me.EighthTextBox.Size = New System.Drawing.Size(220, 20)
        Me.EighthTextBox.Name = "EighthTextBox"
        '
        'NinthCheckBox2
        '
        Me.NinthCheckBox2.Location = New System.Drawing.Point(8, 86)
        Me.NinthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.NinthCheckBox2.Name = "NinthCheckBox2"
        '
        'TenthCheckBox2
        '
        Me.TenthCheckBox2.Location = New System.Drawing.Point(8, 112)
        Me.TenthCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.TenthCheckBox2.Name = "TenthCheckBox2"
        '
        'AuthMethodLabel
        '
        Me.AuthMethodLabel.Location = New System.Drawing.Point(8, 138)
        Me.AuthMethodLabel.Size = New System.Drawing.Size(150, 20)
        Me.AuthMethodLabel.Name = "AuthMethodLabel"
        '
        'AuthTokenTextBox
        '
        Me.AuthTokenTextBox.Location = New System.Drawing.Point(164, 138)
        Me.AuthTokenTextBox.Size = New System.Drawing.Size(220, 20)
        Me.AuthTokenTextBox.Name = "AuthTokenTextBox"
        '
        'FourthButton2
        '
        Me.FourthButton2.Location = New System.Drawing.Point(390, 138)
        Me.FourthButton2.Size = New System.Drawing.Size(90, 23)
        Me.FourthButton2.Name = "FourthButton2"
        '
        'FifthButton2
        '
        Me.FifthButton2.Location = New System.Drawing.Point(8, 167)
        Me.FifthButton2.Size = New System.Drawing.Size(90, 23)
        Me.FifthButton2.Name = "FifthButton2"
        '
        'EleventhCheckBox2
        '
        Me.EleventhCheckBox2.Location = New System.Drawing.Point(8, 196)
        Me.EleventhCheckBox2.Size = New System.Drawing.Size(500, 20)
        Me.EleventhCheckBox2.Name = "EleventhCheckBox2"
        '
        'TwelfthCheckBox
        '
        Me.TwelfthCheckBox.Location = New System.Drawing.Point(8, 222)
        Me.TwelfthCheckBox.Size = New System.Drawing.Size(500, 20)
        Me.TwelfthCheckBox.Name = "TwelfthCheckBox"
        '
        'SecondComboBox
        '
        Me.SecondComboBox.Location = New System.Drawing.Point(8, 248)
        Me.SecondComboBox.Size = New System.Drawing.Size(220, 20)
        Me.SecondComboBox.Name = "SecondComboBox"
        Me.SecondComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecondComboBox.Items.AddRange(New Object() {"", "", "", ""})
        '
        'OptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 490)
        Me.Controls.Add(Me.NavigationTree)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.PrimaryButton)
        Me.Controls.Add(Me.MainTabs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.FirstNumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IntervalNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThirdNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FourthNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FirstNumericInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondNumericInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThirdNumericInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FourthNumericInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FifthNumericInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RetryCountUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZoomUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CountUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FirstNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.SixthGroupBox2.ResumeLayout(False)
        Me.SixthGroupBox2.PerformLayout()
        Me.FifthGroupBox.ResumeLayout(False)
        Me.FifthGroupBox.PerformLayout()
        Me.FourthGroupBox.ResumeLayout(False)
        Me.FourthGroupBox.PerformLayout()
        Me.ThirdGroupBox.ResumeLayout(False)
        Me.ThirdGroupBox.PerformLayout()
        Me.FooterPanel.ResumeLayout(False)
        Me.FooterPanel.PerformLayout()
        Me.ButtonPanel.ResumeLayout(False)
        Me.ButtonPanel.PerformLayout()
        Me.AdvancedGroup.ResumeLayout(False)
        Me.AdvancedGroup.PerformLayout()
        Me.GeneralGroup.ResumeLayout(False)
        Me.GeneralGroup.PerformLayout()
        Me.SixthGroupBox.ResumeLayout(False)
        Me.SixthGroupBox.PerformLayout()
        Me.EighthGroupBox.ResumeLayout(False)
        Me.EighthGroupBox.PerformLayout()
        Me.SeventhGroupBox.ResumeLayout(False)
        Me.SeventhGroupBox.PerformLayout()
        Me.FifthGroupBox2.ResumeLayout(False)
        Me.FifthGroupBox2.PerformLayout()
        Me.FourthGroupBox2.ResumeLayout(False)
        Me.FourthGroupBox2.PerformLayout()
        Me.ThirdGroupBox2.ResumeLayout(False)
        Me.ThirdGroupBox2.PerformLayout()
        Me.FilterIntervalKeyPress.ResumeLayout(False)
        Me.FilterIntervalKeyPress.PerformLayout()
        Me.SecondGroupBox2.ResumeLayout(False)
        Me.SecondGroupBox2.PerformLayout()
        Me.FirstGroupBox.ResumeLayout(False)
        Me.FirstGroupBox.PerformLayout()
        Me.EighthGroup.ResumeLayout(False)
        Me.EighthGroup.PerformLayout()
        Me.SeventhGroup.ResumeLayout(False)
        Me.SeventhGroup.PerformLayout()
        Me.SixthGroup.ResumeLayout(False)
        Me.SixthGroup.PerformLayout()
        Me.FifthGroup.ResumeLayout(False)
        Me.FifthGroup.PerformLayout()
        Me.FourthGroup.ResumeLayout(False)
        Me.FourthGroup.PerformLayout()
        Me.ThirdGroup2.ResumeLayout(False)
        Me.ThirdGroup2.PerformLayout()
        Me.SecondGroup2.ResumeLayout(False)
        Me.SecondGroup2.PerformLayout()
        Me.TabPageFour.ResumeLayout(False)
        Me.TabPageFour.PerformLayout()
        Me.TabPageSeven.ResumeLayout(False)
        Me.TabPageSeven.PerformLayout()
        Me.TabPageThree.ResumeLayout(False)
        Me.TabPageThree.PerformLayout()
        Me.TabPageTwo.ResumeLayout(False)
        Me.TabPageTwo.PerformLayout()
        Me.TabPageOne.ResumeLayout(False)
        Me.TabPageOne.PerformLayout()
        Me.TabPageEight.ResumeLayout(False)
        Me.TabPageEight.PerformLayout()
        Me.AdvancedTab.ResumeLayout(False)
        Me.AdvancedTab.PerformLayout()
        Me.LogTab.ResumeLayout(False)
        Me.LogTab.PerformLayout()
        Me.TabPageSix.ResumeLayout(False)
        Me.TabPageSix.PerformLayout()
        Me.SecondTabPage.ResumeLayout(False)
        Me.SecondTabPage.PerformLayout()
        Me.FirstTabPage.ResumeLayout(False)
        Me.FirstTabPage.PerformLayout()
        Me.FourthTab.ResumeLayout(False)
        Me.FourthTab.PerformLayout()
        Me.ThirdTab.ResumeLayout(False)
        Me.ThirdTab.PerformLayout()
        Me.SecondTab.ResumeLayout(False)
        Me.SecondTab.PerformLayout()
        Me.TabPageFive.ResumeLayout(False)
        Me.TabPageFive.PerformLayout()
        Me.GeneralTab2.ResumeLayout(False)
        Me.GeneralTab2.PerformLayout()
        Me.MainTabControl.ResumeLayout(False)
        Me.MainTabs.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
