''' <summary>
''' The right pane of the main window: a month calendar that follows the shown date range (a date
''' picked in it moves the main window there) and the name of the active filter.
''' </summary>
Public Class ScheduleForm3
    Inherits System.Windows.Forms.Form

    Friend WithEvents Calendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Private _isSelecting As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Calendar = New System.Windows.Forms.MonthCalendar
        Me.FilterLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Calendar
        '
        Me.Calendar.Location = New System.Drawing.Point(0, 0)
        Me.Calendar.MaxSelectionCount = 400
        Me.Calendar.Name = "Calendar"
        Me.Calendar.TabIndex = 0
        '
        'FilterLabel
        '
        Me.FilterLabel.Location = New System.Drawing.Point(4, 170)
        Me.FilterLabel.Name = "FilterLabel"
        Me.FilterLabel.Size = New System.Drawing.Size(180, 16)
        Me.FilterLabel.TabIndex = 1
        Me.FilterLabel.Text = ""
        '
        'ScheduleForm3
        '
        Me.ClientSize = New System.Drawing.Size(200, 400)
        Me.Controls.Add(Me.Calendar)
        Me.Controls.Add(Me.FilterLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ScheduleForm3"
        Me.ResumeLayout(False)
    End Sub

    Public Sub ApplyLocalizedText()
        Me.Text = AppSettings.FormatText("", "", "", "", "")
    End Sub

    ''' <summary>Keeps the calendar and the filter name at the top of the pane.</summary>
    Public Sub ApplyLayout()
        Calendar.Location = New System.Drawing.Point(0, 0)
        FilterLabel.Top = Calendar.Bottom + 4
    End Sub

    ''' <summary>Shows the name of the filter file in use ("" when none).</summary>
    Public Sub SelectFilter(ByVal filterPath As String)
        If Len(filterPath) > 0 Then
            FilterLabel.Text = IO.Path.GetFileNameWithoutExtension(filterPath)
        Else
            FilterLabel.Text = ""
        End If
    End Sub

    ''' <summary>Marks the days shown by the main window.</summary>
    Public Sub SelectDate(ByVal startDate As Date, ByVal dayCount As Short)
        _isSelecting = True
        If dayCount < 0 Then dayCount = 0
        Calendar.SetSelectionRange(startDate.Date, DateAdd(DateInterval.Day, Math.Min(CInt(dayCount), Calendar.MaxSelectionCount - 1), startDate.Date))
        _isSelecting = False
    End Sub

    Private Sub Calendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles Calendar.DateSelected
        If _isSelecting Then Exit Sub
        Reporting.MainForm.AppContext.DatePicker.Value = e.Start
        Reporting.MainForm.AppContext.LoadData()
    End Sub
End Class
