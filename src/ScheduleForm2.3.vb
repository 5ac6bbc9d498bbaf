Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

#Region "Class Level Variable Defs"

    Private _titleText As String = ""
    Private _notesText As String = ""
    Private _currentKey As String = ""
    Private _flaggedNodes As ArrayList = New ArrayList()
    Private _addedItems As ArrayList = New ArrayList()
    Private _isLoading As Boolean = False
    Private _filterText As String = ""
    Private _hasChanges As Boolean = False
    Private _isNewEvent As Boolean = False
    Private _isChanged As Boolean = False
    Private _imagePath As String = ""
    Private _currentKey2 As String = ""
    Private _buttonsLocked As Boolean = False
    Private _isTemplate As Boolean = False
    Private _isLocked As Boolean = False
    Private _isAllDayEvent As Boolean = False
    Private _eventType As String = ""
    Private _isPrivate As Boolean = False
    Private _isAllDay As Boolean = False
    Private _category As String = ""
    Private _colorBackHex As String = AppSettings.IniValue(StringDecoder.DecodeString("", 62162), StringDecoder.DecodeString("", 57550))
    Private _colorTextHex As String = ""
    Private _categoryText As String = ""
    Private _isLoading2 As Boolean = True
    Private _expandDepth As Integer = 0
    Private _sourceText As String = ""
    Private _highlightKeys As String = ""
    Private _dayIdsSecondary As String = ""
    Private _editedText As String = ""
    Private _emailAddress As String = ""
    Private _completeText As String = ""
    Private _resourceLookup As Hashtable = New Hashtable()
    Private _searchKeyword As String = ""
    Private _nodeCache As Hashtable = New Hashtable()
    Private _docLookup As Hashtable = New Hashtable()
    Private _linkLookup As Hashtable = New Hashtable()
    Private _isPendingSave As Boolean = False
    Private _isPendingDelete As Boolean = False
    Private _displayOrder As Short = -1

#End Region

#Region "Controls"
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents DetailsTab2 As System.Windows.Forms.TabPage
    Friend WithEvents PageTwoTab As System.Windows.Forms.TabPage
    Friend WithEvents PageThreeTab As System.Windows.Forms.TabPage
    Friend WithEvents HeaderGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ApplyFilters As System.Windows.Forms.GroupBox
    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents StatusLabel3 As System.Windows.Forms.Label
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel3 As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents DateGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FilterGroup3 As System.Windows.Forms.GroupBox
    Friend WithEvents DetailsTab3 As System.Windows.Forms.TabPage
    Friend WithEvents ActionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents ContactGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AddressGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CodeTree As System.Windows.Forms.TreeView
    Friend WithEvents InputGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AttachmentGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PreviewLabel As System.Windows.Forms.Label
    Friend WithEvents IconList3 As System.Windows.Forms.ImageList
    Friend WithEvents SortCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FolderCombo As System.Windows.Forms.ComboBox
    Friend WithEvents TypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DescriptionTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents StartDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents AllDayCheck As System.Windows.Forms.CheckBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LanguageCombo As System.Windows.Forms.ComboBox
    Friend WithEvents GroupCombo As System.Windows.Forms.ComboBox
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitializeControls()

        If AppSettings.SettingValue(StringDecoder.DecodeString("", 60037)) = StringDecoder.DecodeString("", 61084) Then
            _isDragging = True
        End If

        If AppSettings.SettingValue(StringDecoder.DecodeString("", 58614)) = StringDecoder.DecodeString("", 61084) Then
            _hasLinkChanges = True
        End If

        If AppSettings.SettingValue(StringDecoder.DecodeString("", 58287)) = StringDecoder.DecodeString("", 61084) Then
            _isLoaded = True
        End If

        If AppSettings.SettingValue(StringDecoder.DecodeString("", 58377)) = StringDecoder.DecodeString("", 61084) Then
            _suppressRefresh = True
        End If

        If AppSettings.SettingValue(StringDecoder.DecodeString("", 60912)) = StringDecoder.DecodeString("", 61084) Then
            _isResizing = True
        End If

        If IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 59528))) Then

            _displayOrder = CShort(AppSettings.SettingValue(StringDecoder.DecodeString("", 59528)))

        End If

    End Sub

    'Overrides dispose so it can clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (_componentContainer Is Nothing) Then
                _componentContainer.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
