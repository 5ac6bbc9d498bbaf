' Declares, as one part of a partial Form class, the fields that hold the form's controls: check
' boxes, text boxes, labels, radio buttons, numeric up-down counters, combo boxes, panels, group
' boxes, tab pages, a tree view, an image list and a color dialog. Each field is declared
' WithEvents without New, so it stays Nothing until a control is assigned to it. On assignment,
' any method whose Handles clause names the field is detached from the old control and attached to
' the new one. Friend access lets other code in the same assembly reach these controls directly.
Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents GeneralGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AutoLoadCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AddCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EditCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DeleteCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ViewCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DeleteAfterSyncCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ImportCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrintCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SaveCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LockCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' An ImageList holds images that other controls can refer to by index or key.
    ''' </summary>
    Friend WithEvents IconList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A ColorDialog returns the user's choice through its Color property once ShowDialog returns
    ''' DialogResult.OK.
    ''' </summary>
    Friend WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Friend WithEvents TextColorLabel As System.Windows.Forms.Label
    Friend WithEvents LinkColorLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderColorLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents MaxRowsBox As System.Windows.Forms.TextBox
    Friend WithEvents MaxBytesBox As System.Windows.Forms.TextBox
    Friend WithEvents WidthLabel As System.Windows.Forms.Label
    Friend WithEvents HeightLabel As System.Windows.Forms.Label
    Friend WithEvents AdvancedGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents ThemeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ShowGridCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SnapCheck As System.Windows.Forms.CheckBox
    Friend WithEvents WrapCheck As System.Windows.Forms.CheckBox
    Friend WithEvents TimeoutTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GeneralTab As System.Windows.Forms.TabPage
    Friend WithEvents TimeoutLabel As System.Windows.Forms.Label
    Friend WithEvents LanguageComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LanguageLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The NumericUpDown Value is a Decimal, and setting it in code outside the Minimum to Maximum
    ''' range throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents RetryCountUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents AutoSaveCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents ProxyLabel As System.Windows.Forms.Label
    Friend WithEvents OutputFolderBox As System.Windows.Forms.TextBox
    Friend WithEvents ProxyCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ProxyAuthCheck As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Radio buttons that share a parent container uncheck one another automatically while
    ''' AutoCheck is true, so which buttons are mutually exclusive depends on the container each is
    ''' placed in.
    ''' </summary>
    Friend WithEvents SmallRadio As System.Windows.Forms.RadioButton
    Friend WithEvents MediumRadio As System.Windows.Forms.RadioButton
    Friend WithEvents LargeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents ZoomFitRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ZoomActualRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ZoomWidthRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ZoomHeightRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ZoomCustomRadio As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Shadows hides the inherited Form.CancelButton property, so Me.CancelButton reaches this
    ''' Button field. The button that the form triggers when Escape is pressed must be set through
    ''' MyBase.CancelButton.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents CustomZoomTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ZoomLabel As System.Windows.Forms.Label
    Friend WithEvents ZoomUnitLabel As System.Windows.Forms.Label
    Friend WithEvents ZoomUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents AutoSaveCheck2 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TreeView exposes its items through a Nodes collection, and SelectedNode is Nothing while
    ''' no node is selected.
    ''' </summary>
    Friend WithEvents NavigationTree As System.Windows.Forms.TreeView
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents ArchiveFolderBox As System.Windows.Forms.TextBox
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents SearchLabel As System.Windows.Forms.Label
    Friend WithEvents LogTab As System.Windows.Forms.TabPage
End Class
