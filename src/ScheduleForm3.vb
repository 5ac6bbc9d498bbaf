''' <summary>
''' The right pane of the main window: a month calendar that follows the shown date range.
''' </summary>
Public Class ScheduleForm3
    Inherits System.Windows.Forms.Form

    Friend WithEvents Calendar As System.Windows.Forms.MonthCalendar

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.Calendar = New System.Windows.Forms.MonthCalendar
        Me.SuspendLayout()
        '
        'Calendar
        '
        Me.Calendar.Location = New System.Drawing.Point(0, 0)
        Me.Calendar.Name = "Calendar"
        '
        'ScheduleForm3
        '
        Me.ClientSize = New System.Drawing.Size(200, 400)
        Me.Controls.Add(Me.Calendar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ScheduleForm3"
        Me.ResumeLayout(False)
    End Sub

    Public Sub ApplyLocalizedText()
    End Sub

    Public Sub ApplyLayout()
    End Sub

    Public Sub SelectFilter(ByVal filterPath As String)
    End Sub

    Public Sub SelectDate(ByVal startDate As Date, ByVal dayCount As Short)
    End Sub
End Class
