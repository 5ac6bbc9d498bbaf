' Declares the state of a Windows Forms window that inherits all its window behaviour from Form:
' private fields for data, counters and flags, and Friend WithEvents fields for its controls,
' dialogs, menus, grid columns and image lists. No field has an initializer and no method is
' declared, so every field starts at its type's default value, which is False, 0 or Nothing, until
' some code assigns it. System.Math is imported so its shared functions such as Abs or Round can
' be called without the Math prefix.
Imports System.Math
Imports System.Drawing.Color
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Web

Partial Public Class MainForm4
    Inherits System.Windows.Forms.Form
    Private _currentName As String
    ''' <summary>
    ''' Both Boolean flags default to False, so any check on them reads False until code sets them.
    ''' </summary>
    Private _isLoading As Boolean
    ''' <summary>
    ''' ArrayList stores items as Object with no type check, so readers must cast each element. The
    ''' field starts as Nothing, so New ArrayList must be assigned before Add or Count, or a
    ''' NullReferenceException follows. The same holds for the other ArrayList fields below.
    ''' </summary>
    Private _pendingDeletes As ArrayList
    Private _originalItems As ArrayList
    ''' <summary>
    ''' Starts at 0 rather than -1, because no initializer is given.
    ''' </summary>
    Private _selectedRow As Integer
    Private _isLoading2 As Boolean
    Private _isDirty As Boolean
    ''' <summary>
    ''' The DataTable and DataSet fields hold no data until assigned, so reading Rows or Tables
    ''' before that throws a NullReferenceException.
    ''' </summary>
    Private _cachedTable As DataTable
    Private _cachedDataSet As DataSet
    Private _categoryList As String
    Private _groupChanged As Boolean
    Private _groupSelected As Boolean
    Private _imageLocation As String
    Private _selectedGroupId As Integer
    Private _errorText As String
    ''' <summary>
    ''' Like the other Integer fields, this count is 0 until some code sets it.
    ''' </summary>
    Private _rowCount As Integer
    Private _skillNodes As ArrayList
    Private _docList As ArrayList
    ''' <summary>
    ''' A DataRow keeps a reference to its owning table, so this field stays tied to whichever
    ''' DataTable the row came from.
    ''' </summary>
    Private _currentRow As DataRow
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to whatever control this field holds at the moment.
    ''' Assigning a new control moves the handlers to it, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents AutoOpenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DoubleAllowCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ResizeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DocsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents EmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailLabel As System.Windows.Forms.Label
    Friend WithEvents EmailTemplateButton As System.Windows.Forms.Button
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents FindResButton As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents StatusComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents QtyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents RulesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents SkillsWarnCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SkillsStopCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddLinkToFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddLinkToFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddLinkToTemplateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNoteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PositionComboBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Declared without WithEvents, so events of this DataSet can only be handled through
    ''' AddHandler, not through Handles clauses.
    ''' </summary>
    Private _attachmentsData As DataSet
    Friend WithEvents ColBackLabel As System.Windows.Forms.Label
    Friend WithEvents ColTextLabel As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents SkillsTreeView As System.Windows.Forms.TreeView
    Friend WithEvents HoursGrid As System.Windows.Forms.DataGridView
    Friend WithEvents HoursTextColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HoursTextColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitUnitsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PictureImage As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents NavTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NavButton As System.Windows.Forms.Button
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents AddWebpageAttachmentMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveUnitsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private _pendingRows As ArrayList
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Typed as IContainer. It is Nothing until a container instance is assigned to it.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents StartIconComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DiamondsImageList As System.Windows.Forms.ImageList
    Friend WithEvents ButtonIconsImageList As System.Windows.Forms.ImageList
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ResNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextLabel1 As System.Windows.Forms.Label
    Friend WithEvents TextLabel2 As System.Windows.Forms.Label
    Friend WithEvents TextLabel3 As System.Windows.Forms.Label
    Friend WithEvents TextLabel5 As System.Windows.Forms.Label
    Friend WithEvents TextLabel6 As System.Windows.Forms.Label
    Friend WithEvents TextLabel7 As System.Windows.Forms.Label
    Friend WithEvents TextLabel8 As System.Windows.Forms.Label
    Friend WithEvents TextLabel10 As System.Windows.Forms.Label
    Friend WithEvents TextLabel4 As System.Windows.Forms.Label
    Friend WithEvents TextLabel9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PriceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CostTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents UidTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
#End Region
    ''' <summary>
    ''' Declared outside the region, but like the fields inside it, it is a WithEvents column field
    ''' that stays Nothing until assigned.
    ''' </summary>
    Friend WithEvents ColumnDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' An auto-implemented property with a compiler-generated backing field. It is Public, so code
    ''' outside the form can read and set it, and it returns Nothing until first assigned.
    ''' </summary>
    Public Property Title As String
End Class
