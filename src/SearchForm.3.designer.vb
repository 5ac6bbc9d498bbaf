Partial Class SearchForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents OptionsMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Friend WithEvents PrintMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailCombo As System.Windows.Forms.ComboBox

    Private _eventRows As ArrayList = New ArrayList
    Private _itemValues As ArrayList = New ArrayList
    Private _currentKey As String = ""
    Private _expenseRows As ArrayList = New ArrayList
    Private _headerText As String = ""
    Private _lastUserSearch As String = ""
    Private _pendingTabIndex As Integer = -1
    Private _isRefreshing As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        ApplyLocalizedText()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (_components Is Nothing) Then
                _components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents SearchTab As System.Windows.Forms.TabPage
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents LogTab As System.Windows.Forms.TabPage
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents OptionsGroup2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DistrictCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DetailBox As System.Windows.Forms.ComboBox
    Friend WithEvents CategoryBox As System.Windows.Forms.ComboBox
    Friend WithEvents LanguageComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents KeywordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PathTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents StartDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents FilterComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents EnableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ApplyButton3 As System.Windows.Forms.Button
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents ResultsTab As System.Windows.Forms.TabPage
    Friend WithEvents ResultsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents CommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ResultsGrid4 As System.Windows.Forms.DataGridView
    Friend WithEvents DetailsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ResultsGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents ExportGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents QueryTextBox As System.Windows.Forms.TextBox
End Class
