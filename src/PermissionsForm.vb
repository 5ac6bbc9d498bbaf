' Defines a Windows Forms dialog for editing one user account. Its fields hold the controls:
' identity text boxes, permission checkboxes, radio buttons and tree views spread over tab pages,
' web display settings, and save, close and duplicate buttons. Every control field is declared
' WithEvents, so event handlers can attach through Handles clauses instead of explicit AddHandler
' calls. The Dispose override releases the component container before the base form tears down its
' own resources. Two private Boolean flags at the end hold form-level state that starts out False.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PermissionsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from the finalizer, where other managed objects
        ' may already have been finalized, so the container is disposed only on an explicit
        ' Dispose call. The Nothing check covers a form whose container was never created.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call runs on both paths, with disposing True or False and whether or not a
        ' container exists, so the form's own window and child controls are still released by the
        ' base class.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the same assembly reach these controls directly. WithEvents means
    ''' that assigning a new instance to one of these fields unhooks the Handles-bound handlers from
    ''' the old control and hooks them to the new one, so a control replaced at run time keeps its
    ''' handlers. Assigning Nothing leaves the field with no handlers attached.
    ''' </summary>
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _closeButton As System.Windows.Forms.Button
    Friend WithEvents _mainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents _identityGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _uidTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _buttonIcons As System.Windows.Forms.ImageList
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents _readOnlyCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _menuSyncCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _menuSettingsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _emailLabel As System.Windows.Forms.Label
    Friend WithEvents _fullNameLabel As System.Windows.Forms.Label
    Friend WithEvents _fullNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _passwordLabel As System.Windows.Forms.Label
    Friend WithEvents _passwordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _isAdminCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _menuDataCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _canLoginCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _loginNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _loginNameLabel As System.Windows.Forms.Label
    Friend WithEvents _accessTab As System.Windows.Forms.TabPage
    Friend WithEvents _eventsTab As System.Windows.Forms.TabPage
    Friend WithEvents _fieldsTab As System.Windows.Forms.TabPage
    Friend WithEvents _eventsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _fieldsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _eventFullCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _eventPanel As System.Windows.Forms.Panel
    Friend WithEvents _eventCanEditCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _eventCanDeleteCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _eventCanAddCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _fieldPermissionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _field7Check As System.Windows.Forms.CheckBox
    Friend WithEvents _field6Check As System.Windows.Forms.CheckBox
    Friend WithEvents _field5Check As System.Windows.Forms.CheckBox
    Friend WithEvents _fieldLabel1 As System.Windows.Forms.Label
    Friend WithEvents _field4Check As System.Windows.Forms.CheckBox
    Friend WithEvents _fieldLabel6 As System.Windows.Forms.Label
    Friend WithEvents _eventPanelTwo As System.Windows.Forms.Panel
    Friend WithEvents _field11Check As System.Windows.Forms.CheckBox
    Friend WithEvents _field8Check As System.Windows.Forms.CheckBox
    Friend WithEvents _field10Check As System.Windows.Forms.CheckBox
    Friend WithEvents _field9Check As System.Windows.Forms.CheckBox
    Friend WithEvents _field12Check As System.Windows.Forms.CheckBox
    Friend WithEvents _resAccessAllCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _resViewTree As System.Windows.Forms.TreeView
    Friend WithEvents _resEditTree As System.Windows.Forms.TreeView
    Friend WithEvents _treeLabel11 As System.Windows.Forms.Label
    Friend WithEvents _alertsTree As System.Windows.Forms.TreeView
    Friend WithEvents _field20Check As System.Windows.Forms.CheckBox
    Friend WithEvents _field19Check As System.Windows.Forms.CheckBox
    Friend WithEvents _field13Check As System.Windows.Forms.CheckBox
    Friend WithEvents _field18Check As System.Windows.Forms.CheckBox
    Friend WithEvents _field16Check As System.Windows.Forms.CheckBox
    Friend WithEvents _resourcesTab As System.Windows.Forms.TabPage
    Friend WithEvents _resourceGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _resEditAllCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _navTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _navLabel As System.Windows.Forms.Label
    Friend WithEvents _canSeeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _webOnlyUserCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _permissionsTab As System.Windows.Forms.TabPage
    Friend WithEvents _webGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _label10 As System.Windows.Forms.Label
    Friend WithEvents _webNumeric2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents _label8 As System.Windows.Forms.Label
    Friend WithEvents _webNumeric1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents _webDateFormatCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _label12 As System.Windows.Forms.Label
    Friend WithEvents _canOnlyEditOwnCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _label13 As System.Windows.Forms.Label
    Friend WithEvents _webCssTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _canSeeResOnlyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _resourceCombo As System.Windows.Forms.ComboBox
    Friend WithEvents _label5 As System.Windows.Forms.Label
    Friend WithEvents _duplicateButton As System.Windows.Forms.Button
    Friend WithEvents _field7vCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _label9 As System.Windows.Forms.Label
    Friend WithEvents _label15 As System.Windows.Forms.Label
    Friend WithEvents _label16 As System.Windows.Forms.Label

    ''' <summary>
    ''' Both flags start as False, as every Boolean field does in Visual Basic, and keep that value
    ''' until other code sets them; these declarations give them no initializer.
    ''' </summary>
    Private _isDirty As Boolean
    Private _isNewUser As Boolean
End Class
