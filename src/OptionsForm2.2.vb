' Holds the form's state fields and controls, calls InitializeComponent and then
' ApplyLocalizedText when constructed, and disposes its component container only during explicit
' disposal.
Partial Public Class OptionsForm2
    Inherits System.Windows.Forms.Form

    Dim _dataSet As DataSet = New DataSet
    Dim _selectedNodeId As Double = 0
    Dim _nodeCounter As Integer = 0
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents CountInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents KeyLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents EndPageUpDown As System.Windows.Forms.NumericUpDown
    Dim _isDirty2 As Boolean = False
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents OptionsTabs As System.Windows.Forms.TabControl
    Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents IdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SearchLabel As System.Windows.Forms.Label
    Friend WithEvents ModifiedLabel As System.Windows.Forms.Label
    Friend WithEvents ContentBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents HideMainCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ActiveCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonIconList As System.Windows.Forms.ImageList

    Public Sub New()
        InitializeComponent()
        ' Kept after InitializeComponent so that any control it updates has already been created.
        ApplyLocalizedText()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed resources are released only when disposing is True; when False, only the base
        ' cleanup below runs.
        If disposing Then
            ' The container may never have been assigned, so a Nothing check guards the call.
            If _components IsNot Nothing Then
                _components.Dispose()
            End If
        End If
        ' Runs in both cases so the base form always performs its own cleanup.
        MyBase.Dispose(disposing)
    End Sub
End Class
