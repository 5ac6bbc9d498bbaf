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

    Private _startDate As Date = Today
    Private _days As Integer
    Private _printRow As Integer

    Public Sub SetWindowTitle()
        Me.Text = AppSettings.FormatText("", "", "", "", "")
    End Sub

    ''' <summary>Shows the appointments from the picked date: a month in view 1, a year in view 2.</summary>
    Public Sub g()
        _startDate = Reporting.MainForm.AppContext.DatePicker.Value.Date
        If _days <= 0 Then
            If AppSettings.CommandTimeout = 2 Then
                _days = CInt(DateDiff(DateInterval.Day, _startDate, DateAdd(DateInterval.Year, 1, _startDate)))
            Else
                _days = CInt(DateDiff(DateInterval.Day, _startDate, DateAdd(DateInterval.Month, 1, _startDate)))
            End If
        End If
        SarDataGrid()
    End Sub

    ''' <summary>Empties the list when the view changes.</summary>
    Public Sub c()
        DataGridEvents.Rows.Clear()
        _days = 0
    End Sub

    ''' <summary>Fewer days (zoom in).</summary>
    Public Sub LoadGrid()
        If _days > 1 Then _days = _days \ 2
    End Sub

    ''' <summary>More days (zoom out).</summary>
    Public Sub ReloadGrid()
        If _days < 3660 Then _days = Math.Max(1, _days) * 2
    End Sub

    ''' <summary>Fills the list with the appointments of the days shown.</summary>
    Public Sub SarDataGrid()
        Me.Cursor = Cursors.WaitCursor
        Try
            If DataGridEvents.Columns.Count = 0 Then
                DataGridEvents.Columns.Add("ID", "ID")
                DataGridEvents.Columns.Add("Start", AppSettings.FormatText("", "Start", "", "", ""))
                DataGridEvents.Columns.Add("End", AppSettings.FormatText("", "End", "", "", ""))
                DataGridEvents.Columns.Add("Subject", AppSettings.FormatText("", "Subject", "", "", ""))
                DataGridEvents.Columns.Add("Description", AppSettings.FormatText("", "Description", "", "", ""))
                DataGridEvents.Columns(0).Visible = False
                DataGridEvents.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End If
            DataGridEvents.Rows.Clear()
            Dim endDate As Date = DateAdd(DateInterval.Day, _days, _startDate)
            Dim events As DataTable = JallaTo.modSQL.SQL_Read_DataSet("SELECT AppointmentID, BeginDate, EndDate, Subject, Text FROM appointments", Nothing, True, False, False, False).Tables(0)
            For Each row As DataRow In events.Select("BeginDate >= #" & _startDate.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "# AND BeginDate < #" & endDate.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#", "BeginDate")
                DataGridEvents.Rows.Add(row("AppointmentID"), row("BeginDate"), row("EndDate"), AppSettings.CleanValue("" & Convert.ToString(row("Subject"))), AppSettings.CleanValue("" & Convert.ToString(row("Text"))))
            Next
        Catch ex As Exception
            MsgBox("Error loading the appointment list: " & Err.Description)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub NewAppointment()
        Dim editor As New ScheduleForm2
        editor.LoadEntry(0, -1, "", "")
        editor.ShowDialog()
        editor.Dispose()
    End Sub

    ''' <summary>Opens the selected appointment.</summary>
    Public Sub OpenAppointment(ByVal openSelected As Boolean)
        If DataGridEvents.CurrentRow Is Nothing Then Exit Sub
        If Not IsNumeric(DataGridEvents.CurrentRow.Cells(0).Value) Then Exit Sub
        Dim entryId As Integer = Convert.ToInt32(DataGridEvents.CurrentRow.Cells(0).Value)
        If entryId <= 0 Then Exit Sub
        AppSettings.AddToList(entryId)
        Dim editor As New ScheduleForm2
        editor.LoadEntry(0, entryId, "", "")
        editor.ShowDialog()
        editor.Dispose()
        If openSelected Then SarDataGrid()
    End Sub

    Private Sub DataGridEvents_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridEvents.CellDoubleClick
        If e.RowIndex > -1 Then OpenAppointment(True)
    End Sub

    ''' <summary>Prints the list through a print preview.</summary>
    Public Sub PrintEvents()
        Dim document As New Printing.PrintDocument
        AddHandler document.PrintPage, AddressOf PrintListPage
        _printRow = 0
        Dim preview As New PrintPreviewDialog
        preview.Document = document
        preview.ShowDialog()
        preview.Dispose()
        document.Dispose()
    End Sub

    Private Sub PrintListPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)
        Dim y As Single = e.MarginBounds.Top
        Dim lineHeight As Single = Me.Font.GetHeight(e.Graphics) + 2
        Do While _printRow < DataGridEvents.Rows.Count
            Dim cells As DataGridViewCellCollection = DataGridEvents.Rows(_printRow).Cells
            e.Graphics.DrawString(Convert.ToString(cells(1).Value) & "  " & Convert.ToString(cells(2).Value) & "  " & Convert.ToString(cells(3).Value), Me.Font, Brushes.Black, e.MarginBounds.Left, y)
            _printRow += 1
            y += lineHeight
            If y + lineHeight > e.MarginBounds.Bottom Then
                e.HasMorePages = _printRow < DataGridEvents.Rows.Count
                Exit Sub
            End If
        Loop
        e.HasMorePages = False
        _printRow = 0
    End Sub
End Class
