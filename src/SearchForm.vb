' Declares the state and child components of a Windows Forms form: private DataSet, flag and
' counter fields that start as Nothing, False or 0, plus Friend WithEvents tabs, grids, search
' boxes, context menus, dialogs, a print document and a timer. Nothing here assigns a value or
' runs logic, so every field keeps its language default until other code sets it.
Partial Public Class SearchForm

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A class-level Dim is Private, and a DataSet field starts as Nothing, so code must assign it
    ''' before reading its Tables collection.
    ''' </summary>
    Dim _dataSet As DataSet
    Dim _groupDataSet As DataSet
    ''' <summary>
    ''' The field is typed as a whole DataSet rather than a single DataTable, so rows are reached
    ''' through its Tables collection like the two fields above.
    ''' </summary>
    Dim _entryTable As DataSet

    ''' <summary>
    ''' These Boolean flags start as False, so the form begins with none of these states set until
    ''' code assigns them.
    ''' </summary>
    Dim _advancedPending As Boolean
    Dim _closeAfterSave As Boolean
    Dim _isFilterApplied As Boolean

    ''' <summary>
    ''' Starts False, so a freshly created form reports no pending changes until something sets it.
    ''' </summary>
    Dim _isDirty As Boolean

    ''' <summary>
    ''' An Integer field starts at 0, so before any assignment a reader sees 0 here rather than an
    ''' empty value.
    ''' </summary>
    Dim _selectedId As Integer
    ''' <summary>
    ''' Starts False; code that checks this flag sees the form as not loading until it is set.
    ''' </summary>
    Dim _isLoading As Boolean



    ''' <summary>
    ''' These id and size fields all start at 0 and nothing here bounds their range.
    ''' </summary>
    Dim _entryId As Integer
    Dim _rowsPerPage As Integer
    Dim _currentId As Integer
    Dim _currentEntryId As Integer
    ''' <summary>
    ''' StringFormat implements IDisposable and is Nothing until created, so it must be checked or
    ''' created before it is passed to a drawing call.
    ''' </summary>
    Dim _printFormat As StringFormat


    ''' <summary>
    ''' Another DataSet that starts as Nothing, kept apart from the three DataSet fields above.
    ''' </summary>
    Dim _editableData As DataSet
    Dim _focusRowIndex As Integer
    ''' <summary>
    ''' Held as a plain Integer rather than an enum, so the type does not restrict which values it
    ''' may take.
    ''' </summary>
    Dim _sortDirection As Integer
    ''' <summary>
    ''' The row index, new-page flag and page count below start at 0, False and 0, so a reader sees
    ''' these values until code sets them.
    ''' </summary>
    Dim _currentRowIndex As Integer
    Dim _isNewPage As Boolean
    Dim _printPageCount As Integer
    ''' <summary>
    ''' Because it is WithEvents, any handler written with a Handles clause on this field is wired
    ''' up when the field is assigned and unwired when it is replaced; PrintDocument raises
    ''' PrintPage once per page for as long as the handler sets HasMorePages to True.
    ''' </summary>
    Friend WithEvents _printDocument As System.Drawing.Printing.PrintDocument


    ''' <summary>
    ''' PageSetupDialog needs its Document, PageSettings or PrinterSettings set before ShowDialog is
    ''' called, or the call fails.
    ''' </summary>
    Friend WithEvents _pageSetupDialog As System.Windows.Forms.PageSetupDialog
    Friend WithEvents _loadButton As System.Windows.Forms.Button
    ''' <summary>
    ''' The file dialogs' FileName values only mean a choice was made when ShowDialog returns
    ''' DialogResult.OK.
    ''' </summary>
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Unlike the grids around it, this one is Private and not WithEvents, so Handles clauses
    ''' cannot name it and its events would need AddHandler.
    ''' </summary>
    Private _extraGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _usersTab As System.Windows.Forms.TabPage
    Friend WithEvents _usersGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _usersSearchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _usersSearchButton As System.Windows.Forms.Button
    Friend WithEvents _userNameBox As System.Windows.Forms.TextBox
    Friend WithEvents _userNameLabel As System.Windows.Forms.Label
    Friend WithEvents _rememberSearchCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _attachmentsTab As System.Windows.Forms.TabPage
    Friend WithEvents _attachmentsSearchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _attachmentsLabel As System.Windows.Forms.Label
    Friend WithEvents _attachmentsSearchButton As System.Windows.Forms.Button
    Friend WithEvents _attachmentInfoLabel As System.Windows.Forms.Label
    Friend WithEvents _documentsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _attachmentEndPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _attachmentNameBox As System.Windows.Forms.TextBox
    'user can select columns they wish to display
    Friend WithEvents _columnContextMenu As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Thirteen numbered column items plus _showAllItem are all WithEvents, so each Click can be
    ''' bound through a Handles clause on its own field.
    ''' </summary>
    Friend WithEvents _showColumn1Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn2Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn3Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn4Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn5Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn6Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn7Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn8Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn9Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn10Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn11Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn12Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showColumn13Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _showAllItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourceGroupLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The resource search has two criteria rows, each a text box with a logic combo and a where
    ''' combo, joined by _resourceAndOrCombo.
    ''' </summary>
    Friend WithEvents _resourceGroupsCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _resourceStringLabel As System.Windows.Forms.Label
    Friend WithEvents _resourceStringBox As System.Windows.Forms.TextBox
    Friend WithEvents _resourceLogicCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _resourceWhereCombo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' This second text, logic and where set parallels _resourceStringBox, _resourceLogicCombo and
    ''' _resourceWhereCombo.
    ''' </summary>
    Friend WithEvents _resourceStringBox2 As System.Windows.Forms.TextBox
    Friend WithEvents _resourceLogicCombo2 As System.Windows.Forms.ComboBox
    Friend WithEvents _resourceWhereCombo2 As System.Windows.Forms.ComboBox
    Friend WithEvents _resourceAndOrCombo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A ComboBox returns Nothing from SelectedItem and -1 from SelectedIndex when nothing is
    ''' chosen, so readers of this limit must handle that case.
    ''' </summary>
    Friend WithEvents _resultsLimitCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _resourceFilterLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A ContextMenuStrip only appears for a control whose ContextMenuStrip property points to it;
    ''' its items are the ToolStripMenuItem fields that follow.
    ''' </summary>
    Friend WithEvents _eventsContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _eventWithItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventEditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventCopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventsWithAllItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventAllMoveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventAllCopyMoveItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators only draw a divider line between items and raise no command of their own.
    ''' </summary>
    Friend WithEvents _eventsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _eventCancelItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventPrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventGotoItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventAllDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventsSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _eventAllReportItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventAllSendWebItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The resources, groups, users and expenses menus below follow the same pattern of single-row
    ''' items, all-rows items and separators as the events menu.
    ''' </summary>
    Friend WithEvents _resourcesContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _resourceWithItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourceEditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourceDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourcePrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourceFindEventsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourceFindResourcesItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourcesWithAllItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourceAllDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourceAllPrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourcesSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _resourceAllSendWebItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourcesSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _resourcesExtraItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _mainSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _mainSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents _groupsContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _groupWithItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _groupEditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _groupDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _groupPrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _groupsWithAllItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _groupAllDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _groupAllPrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _groupsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _groupAllSendWebItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _groupsSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _groupsExtraItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _usersContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _userWithItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _userEditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _userDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _userPrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _usersWithAllItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _userAllDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _userAllPrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _usersSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _userAllSendWebItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _usersSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _usersExtraItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _expensesContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _expenseWithItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _expensePrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _expensesWithAllItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _expenseAllPrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _expensesSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _expensesExtraItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These add items and their separators are declared apart from the menus they belong to, so
    ''' where each one appears depends on the menu's Items collection rather than on the order of
    ''' these fields.
    ''' </summary>
    Friend WithEvents _eventAddItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _eventsAddSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _resourceAddItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourcesAddSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _groupAddItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _groupsAddSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _userAddItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _usersAddSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _resourceAddEventItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread and does nothing until Enabled is set to
    ''' True or Start is called.
    ''' </summary>
    Friend WithEvents _menuTimer As System.Windows.Forms.Timer
    Friend WithEvents _findUserEventsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _findSeparator As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Plain Buttons declared WithEvents, so each Click is bound through a Handles clause on the
    ''' field's own name.
    ''' </summary>
    Friend WithEvents _actionButton3 As System.Windows.Forms.Button
    Friend WithEvents _actionButton4 As System.Windows.Forms.Button
    Friend WithEvents _actionButton5 As System.Windows.Forms.Button
    Friend WithEvents _actionButton6 As System.Windows.Forms.Button
    Friend WithEvents _actionButton7 As System.Windows.Forms.Button
    Friend WithEvents _actionButton8 As System.Windows.Forms.Button
    Friend WithEvents _sendOutlookItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _outlookSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _actionButton1 As System.Windows.Forms.Button
    Friend WithEvents _actionButton9 As System.Windows.Forms.Button
    Friend WithEvents _actionButton10 As System.Windows.Forms.Button
    Friend WithEvents _actionButton11 As System.Windows.Forms.Button
    Friend WithEvents _actionButton12 As System.Windows.Forms.Button
    Friend WithEvents _actionButton13 As System.Windows.Forms.Button
    Friend WithEvents _sendEmailAlertItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportFileItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Another resource-list combo and skill text boxes, separate from _resourceListCombo on the
    ''' events search group.
    ''' </summary>
    Friend WithEvents _resourceListCombo2 As System.Windows.Forms.ComboBox
    Friend WithEvents _skillsLabel As System.Windows.Forms.Label
    Friend WithEvents _resourceSkillsBox As System.Windows.Forms.TextBox
    Friend WithEvents _actionButton14 As System.Windows.Forms.Button
    Friend WithEvents _resourceSkillNamesBox As System.Windows.Forms.TextBox
    Friend WithEvents _refineResultsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _logClearButton As System.Windows.Forms.Button
    Friend WithEvents _logOptionsButton As System.Windows.Forms.Button
    Friend WithEvents _logSearchButton As System.Windows.Forms.Button
    ''' <summary>
    ''' The log grid has five declared text columns, _logColumn1 to _logColumn5, added as
    ''' DataGridViewTextBoxColumn fields.
    ''' </summary>
    Friend WithEvents _logGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _logFilterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _logActionLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The action, user and id combos in the log filter group give three filter inputs, each paired
    ''' with its own label.
    ''' </summary>
    Friend WithEvents _logActionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _logUserLabel As System.Windows.Forms.Label
    Friend WithEvents _logUserCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _logIdLabel As System.Windows.Forms.Label
    Friend WithEvents _logIdCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _logColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _logColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _logColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _logColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _logColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The log context menu holds its own separators, cancel, export and delete items, apart from
    ''' the other grids' menus.
    ''' </summary>
    Friend WithEvents _logContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _logSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _logCancelItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _exportCsvItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _logDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _logMenuSeparator As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' ColorDialog.Color holds the chosen color only after ShowDialog returns DialogResult.OK; on
    ''' Cancel it keeps its earlier value.
    ''' </summary>
    Friend WithEvents _colorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents _updateFieldsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _findResourceEventsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _resourceListHowCombo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Starts False like the other flags, though it is declared among the controls.
    ''' </summary>
    Dim _isBusy As Boolean
    ''' <summary>
    ''' Private and not WithEvents; this container field is Nothing until assigned.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The tab control holds the events, resources and groups pages below as well as the users and
    ''' attachments pages declared above.
    ''' </summary>
    Friend WithEvents _mainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents _eventsTab As System.Windows.Forms.TabPage
    Friend WithEvents _resourcesTab As System.Windows.Forms.TabPage
    Friend WithEvents _groupsTab As System.Windows.Forms.TabPage
    Friend WithEvents _eventsSearchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _eventSearchLabel2 As System.Windows.Forms.Label
    Friend WithEvents _eventSearchLabel1 As System.Windows.Forms.Label
    Friend WithEvents _eventSearchLabel3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The events search builds two criteria rows, A and B, each a field combo, a logic combo and a
    ''' text box, with _andOrCombo choosing how the two rows combine.
    ''' </summary>
    Friend WithEvents _logicBCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _fieldBCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _logicACombo As System.Windows.Forms.ComboBox
    Friend WithEvents _fieldACombo As System.Windows.Forms.ComboBox
    Friend WithEvents _andOrCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _logicBBox As System.Windows.Forms.TextBox
    Friend WithEvents _logicABox As System.Windows.Forms.TextBox
    Friend WithEvents _resourceListCombo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A CheckBox starts unchecked unless set otherwise, so Checked reads False until the user or
    ''' code changes it.
    ''' </summary>
    Friend WithEvents _insideOnlyCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _eventsSearchButton As System.Windows.Forms.Button
    Friend WithEvents _resourceSearchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _resourceSearchButton As System.Windows.Forms.Button
    Friend WithEvents _groupSearchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _groupSearchButton As System.Windows.Forms.Button
    Friend WithEvents _groupNameBox As System.Windows.Forms.TextBox
    Friend WithEvents _groupNameLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The events, resources, groups and expenses grids are WithEvents, so cell and mouse events
    ''' can be bound through Handles clauses on each field.
    ''' </summary>
    Friend WithEvents _eventsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _resourcesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _groupsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _expensesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _expenseSearchGroup As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The expense search group holds this description box and its label, parallel to the group
    ''' name box and label in the groups search group.
    ''' </summary>
    Friend WithEvents _expenseDescriptionBox As System.Windows.Forms.TextBox
    Friend WithEvents _expenseDescriptionLabel As System.Windows.Forms.Label

End Class
