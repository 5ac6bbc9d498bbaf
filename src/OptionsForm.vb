Imports System.Drawing.Imaging

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Every control field here is Friend WithEvents. Assigning an instance attaches any handler
    ''' declared with a Handles clause for it, assigning a new instance moves those handlers to it,
    ''' and assigning Nothing detaches them. Each field stays Nothing until something assigns it.
    ''' </summary>
    Friend WithEvents _tabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents _tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents _cmdSave As System.Windows.Forms.Button
    Friend WithEvents _chkLogin As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkUserAlerts As System.Windows.Forms.CheckBox
    Friend WithEvents _chkResourceAlerts As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailAlerts As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailServer As System.Windows.Forms.CheckBox
    Friend WithEvents _txtSMTPFromAddress As System.Windows.Forms.TextBox
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _txtSMTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents _label4 As System.Windows.Forms.Label
    Friend WithEvents _txtSMTPUser As System.Windows.Forms.TextBox
    Friend WithEvents _label3 As System.Windows.Forms.Label
    Friend WithEvents _txtSMTPServer As System.Windows.Forms.TextBox
    Friend WithEvents _label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The port is held as free text, so nothing here limits it to a number, or to the TCP range 0
    ''' to 65535. Any numeric use has to parse it and handle text that is not a number.
    ''' </summary>
    Friend WithEvents _txtSMTPPort As System.Windows.Forms.TextBox
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _groupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkMandTitle As System.Windows.Forms.CheckBox
    Friend WithEvents _chkMandNotes As System.Windows.Forms.CheckBox
    Friend WithEvents _chkMandPrice As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents _label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal kept between Minimum and Maximum, and setting it outside
    ''' that range throws ArgumentOutOfRangeException. CInt on it rounds half to even, so CInt(2.5D)
    ''' gives 2 and CInt(3.5D) gives 4.
    ''' </summary>
    Friend WithEvents _txtAutoRefresh As System.Windows.Forms.NumericUpDown
    Friend WithEvents _label7 As System.Windows.Forms.Label
    Friend WithEvents _txtAutoEmailSend As System.Windows.Forms.NumericUpDown
    Friend WithEvents _tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents _groupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents _label9 As System.Windows.Forms.Label
    Friend WithEvents _txtHTMLFilter As System.Windows.Forms.TextBox
    Friend WithEvents _label8 As System.Windows.Forms.Label
    Friend WithEvents _txtHTMLAutotime As System.Windows.Forms.NumericUpDown
    Friend WithEvents _cmdSelectFilter As System.Windows.Forms.Button
    Friend WithEvents _label12 As System.Windows.Forms.Label
    Friend WithEvents _txtHTMLLength As System.Windows.Forms.TextBox
    Friend WithEvents _label11 As System.Windows.Forms.Label
    Friend WithEvents _label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' The HTML offset, length, width, days and height boxes are TextBoxes, not NumericUpDowns.
    ''' Their values arrive as strings, and parsing must allow for text that is not a number.
    ''' </summary>
    Friend WithEvents _txtHTMLOffset As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The field name has a txt prefix, but this is a ComboBox. When nothing is selected its
    ''' SelectedIndex is -1.
    ''' </summary>
    Friend WithEvents _txtHTMLWeekday As System.Windows.Forms.ComboBox
    Friend WithEvents _label15 As System.Windows.Forms.Label
    Friend WithEvents _txtHTMLWidth As System.Windows.Forms.TextBox
    Friend WithEvents _label13 As System.Windows.Forms.Label
    Friend WithEvents _txtHTMLDays As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Read SelectedPath, or FileName on the file dialog, only after ShowDialog returns
    ''' DialogResult.OK. After Cancel the previous value is left in place.
    ''' </summary>
    Friend WithEvents _folderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents _openFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _cmdHTMLPath As System.Windows.Forms.Button
    Friend WithEvents _label16 As System.Windows.Forms.Label
    Friend WithEvents _txtHTMLPath As System.Windows.Forms.TextBox
    Friend WithEvents _cmdHTMLClear As System.Windows.Forms.Button
    Friend WithEvents _groupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkHTMLAll As System.Windows.Forms.CheckBox
    Friend WithEvents _chkColorGroups As System.Windows.Forms.CheckBox
    Friend WithEvents _chkColorResources As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents _tabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents _groupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents _groupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents _cmdRemotePath As System.Windows.Forms.Button
    Friend WithEvents _label20 As System.Windows.Forms.Label
    Friend WithEvents _txtRemotePath As System.Windows.Forms.TextBox
    Friend WithEvents _chkUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEventUnlock As System.Windows.Forms.CheckBox
    Friend WithEvents _label21 As System.Windows.Forms.Label
    Friend WithEvents _numSchSpace As System.Windows.Forms.NumericUpDown
    Friend WithEvents _tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents _label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' The allowed range comes from the control's Minimum and Maximum properties, not from this
    ''' declaration. Any consumer that needs a bound must still check it.
    ''' </summary>
    Friend WithEvents _numDaysInWeek As System.Windows.Forms.NumericUpDown
    Friend WithEvents _label23 As System.Windows.Forms.Label
    Friend WithEvents _numCustomTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents _groupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkAutoResize As System.Windows.Forms.CheckBox
    Friend WithEvents _chkUseHours As System.Windows.Forms.CheckBox
    Friend WithEvents _chkUseDuration As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents _tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents _groupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkMonth1Col As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkSnapHours As System.Windows.Forms.CheckBox
    Friend WithEvents _chkAutoMove As System.Windows.Forms.CheckBox
    Friend WithEvents _txtHTMLHeight As System.Windows.Forms.TextBox
    Friend WithEvents _label25 As System.Windows.Forms.Label
    Friend WithEvents _chkMandEmail As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents _cmbChartColor As System.Windows.Forms.ComboBox
    Friend WithEvents _label26 As System.Windows.Forms.Label
    Friend WithEvents _chkChartRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents _chkHideLocked As System.Windows.Forms.CheckBox
    Friend WithEvents _chkSyncPrompt As System.Windows.Forms.CheckBox
    Friend WithEvents _chkAskFirst As System.Windows.Forms.CheckBox
    Friend WithEvents _chkWarnHours As System.Windows.Forms.CheckBox
    Friend WithEvents _chkRememberLogin As System.Windows.Forms.CheckBox
    Friend WithEvents _tabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents _chkUSWeekNum As System.Windows.Forms.CheckBox
    Friend WithEvents _chkAddUserEmail As System.Windows.Forms.CheckBox
    Friend WithEvents _label31 As System.Windows.Forms.Label
    Friend WithEvents _txtAutoSync As System.Windows.Forms.NumericUpDown
    Friend WithEvents _chkBCCAdmin As System.Windows.Forms.CheckBox
    Friend WithEvents _label36 As System.Windows.Forms.Label
    Friend WithEvents _cmbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents _cmbTemplates As System.Windows.Forms.ComboBox
    Friend WithEvents _label44 As System.Windows.Forms.Label
    Friend WithEvents _chkSendEventAttachment As System.Windows.Forms.CheckBox
    Friend WithEvents _chkSplitEventAsk As System.Windows.Forms.CheckBox
    Friend WithEvents _chkSplitEvent As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents _txtWebPassword As System.Windows.Forms.TextBox
    Friend WithEvents _txtWebUsername As System.Windows.Forms.TextBox
    Friend WithEvents _label41 As System.Windows.Forms.Label
    Friend WithEvents _label42 As System.Windows.Forms.Label
    Friend WithEvents _chkWebOpenEvent As System.Windows.Forms.CheckBox
    Friend WithEvents _label43 As System.Windows.Forms.Label
    Friend WithEvents _numWebTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents _cmdWebCheck As System.Windows.Forms.Button
    Friend WithEvents _chkWebToHTML As System.Windows.Forms.CheckBox
    Friend WithEvents _chkHTMLEvents As System.Windows.Forms.CheckBox
    Friend WithEvents _chkHTMLuseJpg As System.Windows.Forms.CheckBox
    Friend WithEvents _chkMandColour As System.Windows.Forms.CheckBox
    Friend WithEvents _chkHTMLEventAtt As System.Windows.Forms.CheckBox
    Friend WithEvents _chkUseProjectPath As System.Windows.Forms.CheckBox
    Friend WithEvents _chkAddLinkedResources As System.Windows.Forms.CheckBox
    Friend WithEvents _fixedDurationPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents _cmbResourceHrs As System.Windows.Forms.ComboBox
    Friend WithEvents _label37 As System.Windows.Forms.Label
    Friend WithEvents _chkWarnSyncUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents _label39 As System.Windows.Forms.Label
    ''' <summary>
    ''' The field name has a cmd prefix, but this is a ComboBox, not a Button. It is read through
    ''' its selection, not a Click event.
    ''' </summary>
    Friend WithEvents _cmdBufferWarning As System.Windows.Forms.ComboBox
    Friend WithEvents _numBufferWarn As System.Windows.Forms.NumericUpDown
    Friend WithEvents _chkHideEmptyResources As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents _label40 As System.Windows.Forms.Label
    Friend WithEvents _chkOutlookIncludeResources As System.Windows.Forms.CheckBox
    Friend WithEvents _chkCheckSeries As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkRemindResources As System.Windows.Forms.CheckBox
    Friend WithEvents _chkRemindEvent As System.Windows.Forms.CheckBox
    Friend WithEvents _label45 As System.Windows.Forms.Label
    Friend WithEvents _chkUpdateWebAuto As System.Windows.Forms.CheckBox
    Friend WithEvents _chkUpdateWebAutoNew As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkFillEvents As System.Windows.Forms.CheckBox
    Friend WithEvents _chkSpecialDaysExclude As System.Windows.Forms.CheckBox
    Friend WithEvents _chkChartHideValues As System.Windows.Forms.CheckBox
    Friend WithEvents _chkSnapHoursOut As System.Windows.Forms.CheckBox
    Friend WithEvents _chkStopHours As System.Windows.Forms.CheckBox
    Friend WithEvents _chkSMTPSSL As System.Windows.Forms.CheckBox
    Friend WithEvents _chkOutlookAdd As System.Windows.Forms.CheckBox
    Friend WithEvents _chkOutlookUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents _chkOutlookShow As System.Windows.Forms.CheckBox
    Friend WithEvents _chkOutlookWarn As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Images in an ImageList are looked up by index or key, so reordering them changes which icon
    ''' any index-based reference shows.
    ''' </summary>
    Friend WithEvents _buttonIcons As System.Windows.Forms.ImageList
    ''' <summary>
    ''' ColorDialog.Color is meaningful only after ShowDialog returns DialogResult.OK.
    ''' </summary>
    Friend WithEvents _colorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents _label32 As System.Windows.Forms.Label
    Friend WithEvents _label34 As System.Windows.Forms.Label
    Friend WithEvents _label33 As System.Windows.Forms.Label
    Friend WithEvents _label46 As System.Windows.Forms.Label
    Friend WithEvents _label38 As System.Windows.Forms.Label
    Friend WithEvents _label35 As System.Windows.Forms.Label
    Friend WithEvents _txtLimitEvents As System.Windows.Forms.TextBox
    Friend WithEvents _txtLimitResources2 As System.Windows.Forms.TextBox
    Friend WithEvents _label49 As System.Windows.Forms.Label
    Friend WithEvents _label47 As System.Windows.Forms.Label
    Friend WithEvents _groupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents _cmdEmailTest As System.Windows.Forms.Button
    Friend WithEvents _label17 As System.Windows.Forms.Label
    Friend WithEvents _cmbGroups As System.Windows.Forms.ComboBox
    Friend WithEvents _chkShowCurrentTime As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailUnique As System.Windows.Forms.CheckBox
    Friend WithEvents _chkAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents _txtEventRules As System.Windows.Forms.TextBox
    Friend WithEvents _tabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents _label18 As System.Windows.Forms.Label
    Friend WithEvents _cmbNav As System.Windows.Forms.ComboBox
    Friend WithEvents _label24 As System.Windows.Forms.Label
    Friend WithEvents _numTimeHistory As System.Windows.Forms.NumericUpDown
    Friend WithEvents _chkHtmlOutputClosing As System.Windows.Forms.CheckBox
    Friend WithEvents _button1 As System.Windows.Forms.Button
    Friend WithEvents _label48 As System.Windows.Forms.Label
    Friend WithEvents _txtImagePath As System.Windows.Forms.TextBox
    Friend WithEvents _chkOutlookShowWhenDeleting As System.Windows.Forms.CheckBox
    Friend WithEvents _chkOutlookSendAsMeeting As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' RadioButtons exclude each other only within the same parent container. Moving one of the
    ''' _rImport or _rExport buttons to another panel changes which choices switch each other off.
    ''' </summary>
    Friend WithEvents _rImportUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents _rImportMerge As System.Windows.Forms.RadioButton
    Friend WithEvents _rImportReplace As System.Windows.Forms.RadioButton
    Friend WithEvents _panel1 As System.Windows.Forms.Panel
    Friend WithEvents _panel2 As System.Windows.Forms.Panel
    Friend WithEvents _rExportChangedEvents As System.Windows.Forms.RadioButton
    Friend WithEvents _rExportAll As System.Windows.Forms.RadioButton
    Friend WithEvents _rExportallEvents As System.Windows.Forms.RadioButton
    Friend WithEvents _rExportNone As System.Windows.Forms.RadioButton
    Friend WithEvents _rImportNone As System.Windows.Forms.RadioButton
    Friend WithEvents _cmdRemotePath2 As System.Windows.Forms.Button
    Friend WithEvents _txtRemotePath2 As System.Windows.Forms.TextBox
    Friend WithEvents _label51 As System.Windows.Forms.Label
    Friend WithEvents _label22 As System.Windows.Forms.Label
    Friend WithEvents _numEventRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents _chkFillEventsFull As System.Windows.Forms.CheckBox
    Friend WithEvents _treeView1 As System.Windows.Forms.TreeView
    Friend WithEvents _cmdRemoteTemplatesPath As System.Windows.Forms.Button
    Friend WithEvents _txtRemoteTemplatesPath As System.Windows.Forms.TextBox
    Friend WithEvents _tabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents _label50 As System.Windows.Forms.Label
    Friend WithEvents _tabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage10 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage11 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage12 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' This is a second TabControl, and the TabPage fields do not show which control owns each
    ''' page. A page's position in SelectedIndex comes from the order of its owner's TabPages
    ''' collection, not from the number in its field name.
    ''' </summary>
    Friend WithEvents _tabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents _tabPage13 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage14 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage16 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage15 As System.Windows.Forms.TabPage
    Friend WithEvents _tabPage17 As System.Windows.Forms.TabPage
    Friend WithEvents _groupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents _cmdFTPTest As System.Windows.Forms.Button
    Friend WithEvents _txtFTPFolder As System.Windows.Forms.TextBox
    Friend WithEvents _label30 As System.Windows.Forms.Label
    Friend WithEvents _chkHTMLFTP As System.Windows.Forms.CheckBox
    Friend WithEvents _txtFTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents _txtFTPUsername As System.Windows.Forms.TextBox
    Friend WithEvents _label29 As System.Windows.Forms.Label
    Friend WithEvents _label28 As System.Windows.Forms.Label
    Friend WithEvents _label27 As System.Windows.Forms.Label
    Friend WithEvents _txtFTPServer As System.Windows.Forms.TextBox
    Friend WithEvents _chkUseSharedLangauge As System.Windows.Forms.CheckBox
    Friend WithEvents _label14 As System.Windows.Forms.Label
    Friend WithEvents _groupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents _txtTemplate As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DateTimePicker.Value always holds a DateTime, even when the displayed format shows only part
    ''' of it.
    ''' </summary>
    Friend WithEvents _dateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents _dateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents _label52 As System.Windows.Forms.Label
    Friend WithEvents _chkUseActiveDirLogin As System.Windows.Forms.CheckBox
    Friend WithEvents _label53 As System.Windows.Forms.Label
    Friend WithEvents _txtActiveDirServer As System.Windows.Forms.TextBox
    Friend WithEvents _label54 As System.Windows.Forms.Label
    Friend WithEvents _txtActiveDirGroup As System.Windows.Forms.TextBox
    Friend WithEvents _outlookIncludeUserCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _label59 As System.Windows.Forms.Label
    Friend WithEvents _chkEmailPreview As System.Windows.Forms.CheckBox
    Friend WithEvents _txtOutlookMapsLocal As System.Windows.Forms.TextBox
    Friend WithEvents _label57 As System.Windows.Forms.Label
    Friend WithEvents _txtAutoOutlookImport As System.Windows.Forms.NumericUpDown
    Friend WithEvents _chkUseSharedSearch As System.Windows.Forms.CheckBox
    Friend WithEvents _label64 As System.Windows.Forms.Label
    Friend WithEvents _chkUseSharedFilter As System.Windows.Forms.CheckBox
    Friend WithEvents _label65 As System.Windows.Forms.Label
    ''' <summary>
    ''' The field name has a txt prefix, but this is a ComboBox, so reading Text and reading
    ''' SelectedIndex can give different results.
    ''' </summary>
    Friend WithEvents _txtActivityLog As System.Windows.Forms.ComboBox
    Friend WithEvents _chkLoadOnlyVisible As System.Windows.Forms.CheckBox
    Friend WithEvents _chkWebDeletions As System.Windows.Forms.CheckBox
    Friend WithEvents _chkOutlookImportNew As System.Windows.Forms.CheckBox
    Friend WithEvents _chkOutlookImportSent As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox25 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkOutlookImportPreview As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents _cmdTestPop As System.Windows.Forms.Button
    Friend WithEvents _chkPopServerActive As System.Windows.Forms.CheckBox
    Friend WithEvents _label66 As System.Windows.Forms.Label
    Friend WithEvents _label67 As System.Windows.Forms.Label
    Friend WithEvents _txtPopServer As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This port is also plain text, with the same parsing rule as the SMTP port box.
    ''' </summary>
    Friend WithEvents _txtPopPort As System.Windows.Forms.TextBox
    Friend WithEvents _label68 As System.Windows.Forms.Label
    Friend WithEvents _txtPopUser As System.Windows.Forms.TextBox
    Friend WithEvents _label69 As System.Windows.Forms.Label
    Friend WithEvents _txtPopPassword As System.Windows.Forms.TextBox
    Friend WithEvents _groupBox26 As System.Windows.Forms.GroupBox
    Friend WithEvents _tabPage20 As System.Windows.Forms.TabPage
    Friend WithEvents _groupBox27 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkEmailInviteNoPreview As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailNewNoPreview As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailSimpleText As System.Windows.Forms.CheckBox
    Friend WithEvents _chkDeleteNotFrom As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailDeleteNoPreview As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailAllowNewRequests As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailAllowReplies As System.Windows.Forms.CheckBox
    Friend WithEvents _chkPopSSL As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailShowBefore As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailGroup As System.Windows.Forms.CheckBox
    Friend WithEvents _chkExportAtClose As System.Windows.Forms.CheckBox
    Friend WithEvents _chkChartHideEmptyResources As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailAttachICS As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox28 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkSendWithOutlook As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The field name has a txt prefix, but this is a ComboBox. Its SelectedIndex is -1 when no
    ''' item is chosen.
    ''' </summary>
    Friend WithEvents _txtActiveDirServerAuth As System.Windows.Forms.ComboBox
    Friend WithEvents _label55 As System.Windows.Forms.Label
    Friend WithEvents _txtEmailDeclineString As System.Windows.Forms.TextBox
    Friend WithEvents _txtEmailAcceptString As System.Windows.Forms.TextBox
    Friend WithEvents _label58 As System.Windows.Forms.Label
    Friend WithEvents _label56 As System.Windows.Forms.Label
    Friend WithEvents _chkEmailSendOnlyCurrentUsers As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox29 As System.Windows.Forms.GroupBox
    Friend WithEvents _label70 As System.Windows.Forms.Label
    Friend WithEvents _txtiCalAutoTimer As System.Windows.Forms.NumericUpDown
    Friend WithEvents _button3 As System.Windows.Forms.Button
    Friend WithEvents _button4 As System.Windows.Forms.Button
    Friend WithEvents _label71 As System.Windows.Forms.Label
    Friend WithEvents _txtiCalFilter As System.Windows.Forms.TextBox
    Friend WithEvents _txtiCalEnd As System.Windows.Forms.TextBox
    Friend WithEvents _label72 As System.Windows.Forms.Label
    Friend WithEvents _label73 As System.Windows.Forms.Label
    Friend WithEvents _txtiCalStart As System.Windows.Forms.TextBox
    Friend WithEvents _chkiCalSplit As System.Windows.Forms.CheckBox
    Friend WithEvents _button5 As System.Windows.Forms.Button
    Friend WithEvents _label74 As System.Windows.Forms.Label
    Friend WithEvents _txtiCalLocalFolder As System.Windows.Forms.TextBox
    Friend WithEvents _txtiCalRemoteFolder As System.Windows.Forms.TextBox
    Friend WithEvents _label75 As System.Windows.Forms.Label
    Friend WithEvents _chkiCalUseFTP As System.Windows.Forms.CheckBox
    Friend WithEvents _tabPage21 As System.Windows.Forms.TabPage
    Friend WithEvents _chkiCalSendToCloud As System.Windows.Forms.CheckBox
    Friend WithEvents _chkiCalSendWhenClosing As System.Windows.Forms.CheckBox
    Friend WithEvents _txtEventRulesPre As System.Windows.Forms.TextBox
    Friend WithEvents _chkNoVerticalMove As System.Windows.Forms.CheckBox
    Friend WithEvents _chkReceiveWithOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents _label76 As System.Windows.Forms.Label
    Friend WithEvents _txtOutlookInbox As System.Windows.Forms.TextBox
    Friend WithEvents _cmdOutlook1 As System.Windows.Forms.Button
    Friend WithEvents _cmdOutlook2 As System.Windows.Forms.Button
    Friend WithEvents _chkOutlookLocalEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents _chkOutlookSendAttachments As System.Windows.Forms.CheckBox
    Friend WithEvents _cmbEncoding As System.Windows.Forms.ComboBox
    Friend WithEvents _groupBox30 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The field name has a txt prefix, but this is a ComboBox. Its SelectedIndex is -1 when no
    ''' item is chosen.
    ''' </summary>
    Friend WithEvents _txtHTMLOutputType As System.Windows.Forms.ComboBox
    Friend WithEvents _label77 As System.Windows.Forms.Label
    Friend WithEvents _chkEmailICSNoEmbed As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEventSeriesOverlap As System.Windows.Forms.CheckBox
    Friend WithEvents _label60 As System.Windows.Forms.Label
    Friend WithEvents _chkDeleteNotApproved As System.Windows.Forms.CheckBox
    Friend WithEvents _chkDeleteNoAction As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailRepliesSaveQuick As System.Windows.Forms.CheckBox
    Friend WithEvents _chkDayShowResourceColour As System.Windows.Forms.CheckBox
    Friend WithEvents _chkDayShowHours As System.Windows.Forms.CheckBox
    Friend WithEvents _label61 As System.Windows.Forms.Label
    Friend WithEvents _numMonthRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents _label62 As System.Windows.Forms.Label
    Friend WithEvents _txtWebDatabase As System.Windows.Forms.TextBox
    Friend WithEvents _button6 As System.Windows.Forms.Button
    Friend WithEvents _txtMinimumVersion As System.Windows.Forms.TextBox
    Friend WithEvents _label63 As System.Windows.Forms.Label
    Friend WithEvents _label78 As System.Windows.Forms.Label
    Friend WithEvents _txtWeekendCode As System.Windows.Forms.TextBox
    Friend WithEvents _button2 As System.Windows.Forms.Button
    Friend WithEvents _smtpFromNameBox As System.Windows.Forms.TextBox
    Friend WithEvents _label79 As System.Windows.Forms.Label
    Friend WithEvents _chkOutlookQueueEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents _chkWebSyncQueue As System.Windows.Forms.CheckBox
    Friend WithEvents _groupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkProxyDefault As System.Windows.Forms.CheckBox
    Friend WithEvents _chkDrawSeriesAsSingle As System.Windows.Forms.CheckBox
    Friend WithEvents _chkEmailSendWhenClosing As System.Windows.Forms.CheckBox
    Friend WithEvents _chkWeekNumCustom As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The field name has a txt prefix, but this is a DateTimePicker. Its Value is a DateTime and
    ''' never holds text.
    ''' </summary>
    Friend WithEvents _txtWeekNumCustom As System.Windows.Forms.DateTimePicker
    Friend WithEvents _button7 As System.Windows.Forms.Button
    Friend WithEvents _chkEmailAsk As System.Windows.Forms.CheckBox
    Friend WithEvents _emailAskLabel As System.Windows.Forms.Label
    Friend WithEvents _dateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents _dateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents _groupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents _chkHideEmptyGroups As System.Windows.Forms.CheckBox
    Friend WithEvents _chkHideEmptyResources2 As System.Windows.Forms.CheckBox
    Friend WithEvents _label81 As System.Windows.Forms.Label
    Friend WithEvents _cmbMonthStartDay As System.Windows.Forms.ComboBox
    Friend WithEvents _chkEventRemindersDismiss As System.Windows.Forms.CheckBox

#Region "Dim's"
    ''' <summary>
    ''' A Dim at class level is Private. None of these fields can be reached from outside this
    ''' class.
    ''' </summary>
    Dim _isInitialized As Boolean
    ''' <summary>
    ''' An Integer field starts at 0, not -1. Before it is set, it points at the first item rather
    ''' than at no selection.
    ''' </summary>
    Dim _selectedIndex As Integer
    ''' <summary>
    ''' Boolean fields start as False, so this reads False until some code sets it.
    ''' </summary>
    Dim _isDirty As Boolean
    ''' <summary>
    ''' A String field starts as Nothing, and calling a member such as Length on it throws until it
    ''' is assigned.
    ''' </summary>
    Dim _currentFilePath As String
#End Region

End Class
