' Declares the ScheduleForm2 window, a Windows Forms Form, as a set of fields and no methods. Most
' fields are Friend WithEvents references to controls: grids, tree views, combo boxes, date
' pickers, timers, dialogs and context menus with their items. Methods declared with Handles on
' these fields are bound to whichever instance the field currently holds. The remaining
' class-level Dim fields are Private state: Boolean flags, numeric amounts and IDs, and DataSet,
' DataTable and DataRow references that share data between handlers. Importing System.Math lets
' shared members such as Round or Abs be called without the Math prefix.
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports System.Math
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.DirectoryServices


Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' A WithEvents field is a property behind the scenes. Assigning a new grid to it detaches
    ''' every Handles-bound handler from the old grid and attaches them to the new one. Assigning
    ''' Nothing leaves the handlers attached to no grid at all.
    ''' </summary>
    Friend WithEvents DataGrid_Expenses As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Class-level Dim in a class is Private, so this and the state fields below are visible only
    ''' inside ScheduleForm2. As a Double it starts at 0.0 until first assigned.
    ''' </summary>
    Dim _totalAmount As Double
    ''' <summary>
    ''' Every Boolean flag in this block starts as False. A handler that reads one before any code
    ''' sets it sees False, not an unknown state.
    ''' </summary>
    Dim _dialogShown As Boolean
    ''' <summary>
    ''' DataSet and DataTable references start as Nothing. Reading Tables, Rows or other members
    ''' before they are assigned raises NullReferenceException.
    ''' </summary>
    Dim _dataSet As System.Data.DataSet
    Dim _isDirty As Boolean
    Dim _dateChanged As Boolean
    Dim _loadedTable As System.Data.DataTable
    ''' <summary>
    ''' Integer fields start at 0. Any code that treats 0 as "nothing selected" depends on that
    ''' default until a real value is stored.
    ''' </summary>
    Dim _selectedGroupId As Integer
    Dim _detailTable As System.Data.DataTable
    Dim _docsTable As System.Data.DataTable
    Dim _expensesDataSet As System.Data.DataSet
    Dim _dataSet2 As System.Data.DataSet
    Dim _cachedData As System.Data.DataSet
    Dim _dataSet3 As System.Data.DataSet
    ''' <summary>
    ''' A DataRow reference belongs to the DataTable it came from. Replacing or clearing that table
    ''' leaves this reference pointing at a row that may be detached or deleted.
    ''' </summary>
    Dim _currentRow As System.Data.DataRow
    Dim _selectedId As Integer
    ''' <summary>
    ''' An Integer counter starting at 0. Arithmetic that exceeds Integer.MaxValue (2147483647)
    ''' throws OverflowException under VB's default checked arithmetic.
    ''' </summary>
    Dim _alarmMinutes As Integer
    Dim _isDirty2 As Boolean
    Dim _allowCollapse As Boolean
    ''' <summary>
    ''' A Double starting at 0.0, independent of _totalAmount. Nothing here keeps the two values in
    ''' step.
    ''' </summary>
    Dim _priceAmount As Double
    Dim _isCustomizing As Boolean
    Dim _isLoaded As Boolean
    Dim _hasLinkChanges As Boolean
    Dim _suppressRefresh As Boolean
    Dim _isResizing As Boolean
    Dim _isDragging As Boolean
    Dim _isValidated As Boolean

    ''' <summary>
    ''' A TextBox and a ComboBox share the duration role. Their contents are separate, so one does
    ''' not update the other unless handler code copies the value.
    ''' </summary>
    Friend WithEvents txtDuration As System.Windows.Forms.TextBox
    Friend WithEvents cmbDuration As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' A Boolean starting as False. Handlers can read it to skip work during construction, because
    ''' control events may fire while controls are still being configured.
    ''' </summary>
    Dim _formReady As Boolean
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCustom1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblCustom4 As System.Windows.Forms.Label
    ''' <summary>
    ''' This field is typed as ComboBox even though its name begins with txt. It exposes Text,
    ''' SelectedItem and Items rather than TextBox members.
    ''' </summary>
    Friend WithEvents txtCustom3 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustom3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Also a ComboBox despite the txt prefix, so both free text and list selection are possible.
    ''' </summary>
    Friend WithEvents txtCustom2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustom2 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ComboBox like txtCustom2 and txtCustom3. Its Text can hold a typed value that is not in
    ''' Items.
    ''' </summary>
    Friend WithEvents txtCustom1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustom1 As System.Windows.Forms.Label
    Friend WithEvents chkCustom2 As System.Windows.Forms.CheckBox
    Dim _isCustomEnabled As Boolean
    Friend WithEvents DataGrid_Docs1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage

    ''' <summary>
    ''' Unlike txtCustom1 to txtCustom3, this one is a plain TextBox, so it has no Items list.
    ''' </summary>
    Friend WithEvents txtCustom4 As System.Windows.Forms.TextBox

    Friend WithEvents txtSeries_ID As System.Windows.Forms.TextBox

    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    ''' <summary>
    ''' A Long starting at 0. Long has room for 64-bit counts that would overflow an Integer.
    ''' </summary>
    Dim _lastModifiedTicks As Long

    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGrid_Docs2 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGrid_Expenses2 As System.Windows.Forms.DataGridView
    Friend WithEvents chkIstemplate As System.Windows.Forms.CheckBox

    Friend WithEvents cmdMore As System.Windows.Forms.Button
    ''' <summary>
    ''' A ContextMenuStrip shows its items only when it is attached to a control or opened by code.
    ''' Each ToolStripMenuItem raises Click separately.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DuplicateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendToOutlookCalendarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ToolStripSeparator items only draw a dividing line. They raise no Click event of use, so
    ''' they need no handlers.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CreateRecuringEventsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendByEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtSearchRes As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly. It does nothing until Enabled is set to True or Start is called, and it keeps
    ''' firing at Interval until stopped.
    ''' </summary>
    Friend WithEvents Timer1SearchRes As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CancelToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddLinkToAFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddLinkToAFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddLinkToTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddANoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyLinkToEventToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenLinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyLinkToEventFromTemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenLinkToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveAttachmentFromResourceToEventToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateAttachmentFromATemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddAnAttachmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A TreeView holds TreeNode objects in a hierarchy. Each node's Tag or Name can carry an
    ''' identifier separate from its visible Text.
    ''' </summary>
    Friend WithEvents TreeViewResources As System.Windows.Forms.TreeView
    Friend WithEvents TreeViewSkills As System.Windows.Forms.TreeView
    Friend WithEvents txtCustom7 As System.Windows.Forms.ComboBox
    Friend WithEvents lblCustom9 As System.Windows.Forms.Label
    Friend WithEvents lblCustom8 As System.Windows.Forms.Label
    Friend WithEvents lblCustom7 As System.Windows.Forms.Label
    Friend WithEvents txtCustom9 As System.Windows.Forms.ComboBox
    Friend WithEvents txtCustom8 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A PictureBox holds an Image reference. Setting Image to Nothing clears the display without
    ''' disposing the previous image.
    ''' </summary>
    Friend WithEvents PictureImage As System.Windows.Forms.PictureBox

    Friend WithEvents ApplyResourceSkillsRequirementToEventToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtNav As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents lblColorBack As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblColorText As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip6 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SendEventByEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddEmailAddressFromOtherUsersResourcesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' An ImageList serves images by index or key to controls that reference it. An index outside 0
    ''' to Images.Count - 1 shows no image.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents AddAnAttachmentToAWebpageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    ''' <summary>
    ''' A menu item whose Checked state can be toggled by code or by CheckOnClick, separate from its
    ''' Click event.
    ''' </summary>
    Friend WithEvents mnuLock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' DataGridViewTextBoxColumn objects define a grid's columns. When a grid is bound to a
    ''' DataTable, a column's DataPropertyName ties it to a table column by name.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DefaultsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveCurrentStyleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveCurrentAlarmToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveCurrentParentTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A DataGridView can be filled by DataSource binding or by adding rows directly. The two
    ''' approaches cannot be mixed on the same grid.
    ''' </summary>
    Friend WithEvents DataGridLog As System.Windows.Forms.DataGridView
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A CheckBox exposes Checked and CheckedChanged. CheckedChanged fires on programmatic changes
    ''' as well as on user clicks.
    ''' </summary>
    Friend WithEvents chkSendOnline As System.Windows.Forms.CheckBox
    Friend WithEvents OpenNavigationInterfaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewEditSelectedResourceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents TreeView3 As System.Windows.Forms.TreeView
    ''' <summary>
    ''' A SplitContainer has two panels. SplitterDistance sets the first panel's size, and values
    ''' outside the allowed range throw.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents cmdFilterSkills As System.Windows.Forms.Button
    Friend WithEvents ContextMenuSkills As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AllowResourcesWithSomeOfTheSkillsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RecommendResourcesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ContextMenuResources As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenSearchToFindResourcesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HideResourcesUnavailableForThisEventToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdEmail As System.Windows.Forms.Button
    Friend WithEvents ClearSkillsSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddRemoveResourceSkillsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddANreResourcesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSelectedResourcesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MarkerApprovedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkerDeclinedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkerNoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkAsPendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents MarkAsAttendedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MarkAsAbsentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtSearchSkills As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A second UI-thread Timer, independent of Timer1SearchRes. Each has its own Interval and its
    ''' own Tick handler.
    ''' </summary>
    Friend WithEvents Timer1SearchSkills As System.Windows.Forms.Timer
    Friend WithEvents FilterTheResourcesBasedInSkillToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SendEventByEmailToSelectedResourceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ContextFlow1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ChooseParentEventToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAllLinkedEventsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Linktype1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Linktype2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Linktype3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveParentEventToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextFlow2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowAllEventsInSeriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectEventSeriesToJoinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveEventFromSeriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextExpenses As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddNewFinanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartANewSeriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenParentEventToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem28 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Another UI-thread Timer whose Tick runs only while it is enabled.
    ''' </summary>
    Friend WithEvents TimerExpand As System.Windows.Forms.Timer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A ComboBox whose SelectedItem or Text is the only value it holds. Any conversion to a time
    ''' zone happens in handler code, not in the control.
    ''' </summary>
    Friend WithEvents cmbTimeZone As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuAddChild As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddNewChildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewChildFromATemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewExistingEventAsAChildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuAddSeries As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddEventToSeriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddExistingEventToSeriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewEventToSeriesFromATemplateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' This Private IContainer can hold components. Disposing the container disposes every
    ''' component that was added to it.
    ''' </summary>
    Private _componentContainer As System.ComponentModel.IContainer
    ''' <summary>
    ''' A TabControl owns its TabPage controls. SelectedIndex and SelectedTab change together, and
    ''' both raise SelectedIndexChanged.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Resources As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' An ImageList whose images are looked up by index or key. Controls that reference it show
    ''' nothing for an index outside its range.
    ''' </summary>
    Friend WithEvents ButtonIcons As System.Windows.Forms.ImageList
    Friend WithEvents txtPriority As System.Windows.Forms.ComboBox
    Friend WithEvents txtEmail As System.Windows.Forms.ComboBox
    Friend WithEvents txtTitle As System.Windows.Forms.ComboBox
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    ''' <summary>
    ''' DateTimePicker.Value is a DateTime carrying both date and time. With dates and times split
    ''' across separate pickers, a full start moment comes from combining the date part of one with
    ''' the time part of another.
    ''' </summary>
    Friend WithEvents txtDateStart As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Setting Value outside MinDate to MaxDate throws ArgumentOutOfRangeException. ValueChanged
    ''' fires for code assignments as well as user edits.
    ''' </summary>
    Friend WithEvents txtTimeEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtTimeStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkPrivate As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These are Labels, not editable fields, despite the txt prefix. Their Text is for display
    ''' only.
    ''' </summary>
    Friend WithEvents txtModified As System.Windows.Forms.Label
    Friend WithEvents txtCreated As System.Windows.Forms.Label
    ''' <summary>
    ''' A TextBox holding text. Any numeric value must be parsed from Text, and Double.TryParse
    ''' returns False rather than throwing on input that is not a number.
    ''' </summary>
    Friend WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents txtStyle As System.Windows.Forms.ComboBox
    Friend WithEvents txtStartIcon As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    ''' <summary>
    ''' A ToolTip shows text per control through SetToolTip. A single instance serves every control
    ''' on the form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    ''' <summary>
    ''' ColorDialog.ShowDialog returns DialogResult.OK when a colour is picked. Only then does Color
    ''' hold the user's choice.
    ''' </summary>
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents cmbAlarmType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAlarmPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAlarmFrom As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A TabPage shows its content only while it is in a TabControl's TabPages collection.
    ''' </summary>
    Friend WithEvents TabPage0 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A ComboBox despite the txt prefix, so its value comes from Text or SelectedItem.
    ''' </summary>
    Friend WithEvents txtComplete As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' OpenFileDialog.ShowDialog returns OK only when a file is chosen. FileName is meaningful only
    ''' after that.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' FolderBrowserDialog.SelectedPath is meaningful only after ShowDialog returns
    ''' DialogResult.OK.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' A TextBox, so this value is a String. Code needing an Integer must convert it.
    ''' </summary>
    Friend WithEvents txtParent_ID As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Another ImageList. Controls that use it must set an ImageIndex or ImageKey that exists in
    ''' it.
    ''' </summary>
    Friend WithEvents DiamondsImages As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A TextBox named UID, holding its value as text like txtParent_ID and txtSeries_ID.
    ''' </summary>
    Friend WithEvents UID As System.Windows.Forms.TextBox
End Class
