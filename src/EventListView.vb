''' <summary>
''' Views 1 and 2 of the main window: the appointments of the shown days as a grid list.
''' </summary>
Public Class EventListView
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridEvents As System.Windows.Forms.DataGridView

    Public Sub New()
        InitializeComponent()
        SetWindowTitle()
    End Sub

    Private Sub InitializeComponent()
        Me.DataGridEvents = New System.Windows.Forms.DataGridView
        CType(Me.DataGridEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridEvents
        '
        Me.DataGridEvents.AllowUserToAddRows = False
        Me.DataGridEvents.AllowUserToDeleteRows = False
        Me.DataGridEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridEvents.Name = "DataGridEvents"
        Me.DataGridEvents.ReadOnly = True
        Me.DataGridEvents.RowHeadersVisible = False
        Me.DataGridEvents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'EventListView
        '
        Me.ClientSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.DataGridEvents)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "EventListView"
        CType(Me.DataGridEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Public Sub SetWindowTitle()
    End Sub

    Public Sub g()
    End Sub

    Public Sub c()
    End Sub

    Public Sub LoadGrid()
    End Sub

    Public Sub ReloadGrid()
    End Sub

    Public Sub SarDataGrid()
    End Sub

    Public Sub NewAppointment()
    End Sub

    Public Sub OpenAppointment(ByVal openSelected As Boolean)
    End Sub

    Public Sub PrintEvents()
    End Sub

    Public Sub PrintList()
    End Sub
End Class
