' A Windows Forms window whose designer-maintained half declares its controls (combo boxes,
' buttons, tab pages, a picture box, a web browser, text boxes, radio buttons and check boxes)
' together with private string, row, list and data-set state. The constructor builds the controls
' through InitializeComponent, and Dispose releases the designer's component container before
' handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CoordinateEditorForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents, so any method whose Handles clause names it is
    ''' hooked up when the field is assigned and unhooked when it is reassigned. The fields stay
    ''' Nothing until assigned, and Friend lets other code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents _cmbObjects As System.Windows.Forms.ComboBox
    Friend WithEvents _firstButton As System.Windows.Forms.Button
    Friend WithEvents _firstLabel As System.Windows.Forms.Label
    Friend WithEvents _secondButton As System.Windows.Forms.Button
    Friend WithEvents _thirdButton As System.Windows.Forms.Button
    Friend WithEvents _pictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _tabControl As System.Windows.Forms.TabControl
    Friend WithEvents _firstTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _secondTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _cmdClose As System.Windows.Forms.Button
    Friend WithEvents _txtMsgBox As System.Windows.Forms.TextBox
    Friend WithEvents _fourthButton As System.Windows.Forms.Button
    Friend WithEvents _fourthTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _cmdSend As System.Windows.Forms.Button
    Friend WithEvents _groupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents _label6 As System.Windows.Forms.Label
    Friend WithEvents _label10 As System.Windows.Forms.Label
    Friend WithEvents _txtContact As System.Windows.Forms.TextBox
    Friend WithEvents _label11 As System.Windows.Forms.Label
    Friend WithEvents _txtContactTel As System.Windows.Forms.TextBox
    Friend WithEvents _txtDest As System.Windows.Forms.TextBox
    Friend WithEvents _groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents _txtFindAdd As System.Windows.Forms.TextBox
    Friend WithEvents _groupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents _label7 As System.Windows.Forms.Label
    Friend WithEvents _txtTravelTime As System.Windows.Forms.TextBox
    Friend WithEvents _label3 As System.Windows.Forms.Label
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _txtFindAdd2 As System.Windows.Forms.TextBox
    Friend WithEvents _label4 As System.Windows.Forms.Label
    Friend WithEvents _cmbResources As System.Windows.Forms.ComboBox
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _cmdDeleteEvent As System.Windows.Forms.Button
    Friend WithEvents _groupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents _label8 As System.Windows.Forms.Label
    Friend WithEvents _cmbResObjects As System.Windows.Forms.ComboBox
    Friend WithEvents _groupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents _label9 As System.Windows.Forms.Label
    Friend WithEvents _txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents _currentLocationBox As System.Windows.Forms.TextBox
    Friend WithEvents _label12 As System.Windows.Forms.Label
    Friend WithEvents _cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents _webBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents _groupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents _label13 As System.Windows.Forms.Label
    Friend WithEvents _groupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents _label14 As System.Windows.Forms.Label
    Friend WithEvents _chkAddSend As System.Windows.Forms.CheckBox
    Friend WithEvents _checkBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents _cmdReset As System.Windows.Forms.Button
    Friend WithEvents _label15 As System.Windows.Forms.Label

    ''' <summary>
    ''' The string state fields start as empty strings rather than Nothing, so they can be
    ''' concatenated or compared before anything sets them.
    ''' </summary>
    Private _coordinateInput As String = ""
    ''' <summary>
    ''' Both rows are Nothing until assigned, so code that reads their columns must check them
    ''' first.
    ''' </summary>
    Private _currentRow As DataRow
    Private _currentRow2 As DataRow
    Private _baseUrl As String = ""
    Private _dbServerName As String = ""
    Private _dbDatabaseName As String = ""
    Private _lastContactTel As String = ""
    Private AppConfig As String = ""
    ''' <summary>
    ''' These lists are created empty along with the form and are untyped ArrayLists, so every item
    ''' comes back as Object and must be cast by the reader.
    ''' </summary>
    Private _itemKeys As New ArrayList()
    Private StringResolver As New ArrayList()
    Private _eventList As New ArrayList()
    Private _contactList As New ArrayList()
    Private _destinationList As New ArrayList()
    Private _statusList As New ArrayList()
    ''' <summary>
    ''' The data set is Nothing until some method assigns it.
    ''' </summary>
    Private _dataSet As DataSet
    Private _latitudeText As String = ""
    Private _findAddressText As String = ""
    Private _extraQuery As String = ""
    Private _statusText As String = ""
    Private _currentLocText As String = ""
    Private _contactText As String = ""
    Private _contactTelText As String = ""

    ''' <summary>
    ''' This button is declared apart from the designer's control list but is still WithEvents, so
    ''' Handles clauses bind to it in the same way.
    ''' </summary>
    Friend WithEvents ActionButton As System.Windows.Forms.Button

    ''' <summary>
    ''' InitializeComponent has to run first, because the control fields are Nothing until it
    ''' creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The debugger steps over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's Dispose run even if disposing the container
        ' throws.
        Try
            ' Managed components are released only when disposing is True, meaning an explicit
            ' Dispose call rather than finalization, and only if the container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
