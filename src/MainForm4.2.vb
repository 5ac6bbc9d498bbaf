' A partial settings form that declares its tab pages, inputs, lists and dialogs as WithEvents
' fields, gives its private state starting values, builds the controls, and then replaces captions
' with localized text. The constructor's order matters: state first, then InitializeComponent,
' then ApplyLocalizedText, which needs the controls to exist. Dispose releases the _components
' container before handing off to the base form.
Partial Public Class MainForm4 : Inherits System.Windows.Forms.Form

    Friend WithEvents CategoryTree As System.Windows.Forms.TreeView
    Friend WithEvents OptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents IconImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FirstComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecondComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ColumnKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnName As System.Windows.Forms.DataGridViewTextBoxColumn

    Public Sub New()
        ' String fields start empty, list fields start as new empty ArrayLists and _cachedTable
        ' and _attachmentsData start as Nothing, so every one holds a known value before and
        ' during InitializeComponent.
        _currentName = ""
        _pendingDeletes = New System.Collections.ArrayList
        _originalItems = New System.Collections.ArrayList
        _cachedTable = Nothing
        _categoryList = ""
        _imageLocation = ""
        _errorText = ""
        _skillNodes = New System.Collections.ArrayList
        _docList = New System.Collections.ArrayList
        _attachmentsData = Nothing
        _pendingRows = New System.Collections.ArrayList

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ApplyLocalizedText()
    End Sub

    ''' <summary>
    ''' Each caption is rebuilt by passing a key, the control's current designer text and three
    ''' empty strings to AppSettings.FormatText, and the result becomes the caption. The key, not
    ''' the control name, picks the text: ScheduleTab takes "cap_groups" and NotesTab takes
    ''' "cap_hours". Calling this before InitializeComponent would find the controls still Nothing.
    ''' </summary>
    Private Sub ApplyLocalizedText()
        Me.Text = AppSettings.FormatText("cap_resource", Me.Text, "", "", "")
        SaveButton.Text = AppSettings.FormatText("cmd_save", SaveButton.Text, "", "", "")
        DeleteButton.Text = AppSettings.FormatText("cmd_delete", DeleteButton.Text, "", "", "")
        GeneralTab.Text = AppSettings.FormatText("cap_details", GeneralTab.Text, "", "", "")
        ScheduleTab.Text = AppSettings.FormatText("cap_groups", ScheduleTab.Text, "", "", "")
        MembersTab.Text = AppSettings.FormatText("cap_skills", MembersTab.Text, "", "", "")
        ReportsTab.Text = AppSettings.FormatText("cap_documents", ReportsTab.Text, "", "", "")
        NotesTab.Text = AppSettings.FormatText("cap_hours", NotesTab.Text, "", "", "")
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is True, meaning an explicit Dispose call.
        ' The Nothing check covers a form whose _components container was never created. The base
        ' Dispose runs in every case.
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and Friend
    ''' opens them to the rest of the assembly.
    ''' </summary>
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTab As System.Windows.Forms.TabPage
    Friend WithEvents ScheduleTab As System.Windows.Forms.TabPage
    Friend WithEvents MembersTab As System.Windows.Forms.TabPage
    Friend WithEvents ReportsTab As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Shadows hides the inherited Form.CancelButton property behind this Button field, so
    ''' Me.CancelButton returns this control rather than the form's cancel-button setting.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents DetailsGroup2 As System.Windows.Forms.GroupBox
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents ExportGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ProfileCombo As System.Windows.Forms.ComboBox
    Friend WithEvents IconImageList As System.Windows.Forms.ImageList
    Friend WithEvents ImageListSmall As System.Windows.Forms.ImageList
    Friend WithEvents HeaderLabel2 As System.Windows.Forms.Label
    Friend WithEvents FooterLabel2 As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DescriptionLabel2 As System.Windows.Forms.Label
    Friend WithEvents DetailLabel2 As System.Windows.Forms.Label
    Friend WithEvents DetailLabel3 As System.Windows.Forms.Label
    Friend WithEvents DetailLabel5 As System.Windows.Forms.Label
    Friend WithEvents DetailLabel6 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel2 As System.Windows.Forms.Label
    Friend WithEvents DetailLabel8 As System.Windows.Forms.Label
    Friend WithEvents CountLabel2 As System.Windows.Forms.Label
    Friend WithEvents DetailLabel4 As System.Windows.Forms.Label
    Friend WithEvents DetailLabel9 As System.Windows.Forms.Label
    Friend WithEvents ViewGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HelpTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents AmountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LanguageComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FolderPicker As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents NameTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents IdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesTab As System.Windows.Forms.TabPage
    Friend WithEvents ShortcutsGroup As System.Windows.Forms.GroupBox
End Class
