' Declares an options window as a Form, with its state flags and its controls; each control sits
' in a Friend WithEvents field, so Handles clauses can bind to its events, and assigning a new
' control to the field moves those handlers to it.
Partial Public Class OptionsForm2
    Inherits System.Windows.Forms.Form

    Private _isDirty As Boolean
    Private _lastSavedTicks As Int64
    Private _isLoading As Boolean
    ''' <summary>
    ''' A ColorDialog gives the chosen color through its Color property once ShowDialog returns
    ''' DialogResult.OK.
    ''' </summary>
    Friend WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Friend WithEvents HelpTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents MoveGroupUpButton As System.Windows.Forms.Button
    Friend WithEvents MoveGroupDownButton As System.Windows.Forms.Button
    Friend WithEvents LabelsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Label10Text As System.Windows.Forms.TextBox
    Friend WithEvents Label9Text As System.Windows.Forms.TextBox
    Friend WithEvents Label8Text As System.Windows.Forms.TextBox
    Friend WithEvents Label7Text As System.Windows.Forms.TextBox
    Friend WithEvents Label6Text As System.Windows.Forms.TextBox
    Friend WithEvents Label5Text As System.Windows.Forms.TextBox
    Friend WithEvents Label4Text As System.Windows.Forms.TextBox
    Friend WithEvents Label3Text As System.Windows.Forms.TextBox
    Friend WithEvents Label2Text As System.Windows.Forms.TextBox
    Friend WithEvents Label1Text As System.Windows.Forms.TextBox
    Friend WithEvents IsDefaultCheck As System.Windows.Forms.CheckBox
    Friend WithEvents BackColorSwatch As System.Windows.Forms.Label
    Friend WithEvents ForeColorSwatch As System.Windows.Forms.Label
    Friend WithEvents PageTree As System.Windows.Forms.TreeView
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents EnableOptionCheck As System.Windows.Forms.CheckBox
    Friend WithEvents IconList As System.Windows.Forms.ImageList

    ''' <summary>
    ''' Disposing an IContainer disposes every component added to it, so components placed here are
    ''' released together.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    Friend WithEvents CloseButton As System.Windows.Forms.Button
End Class
