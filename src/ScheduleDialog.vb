' Collects a day choice plus a start and end time and, on OK, turns them into schedule rows. The
' caller sets Interval before OK is clicked, because its value is written as FACILITYID in every
' row. OK reserves a starting ID with SQL_Get_NextID, builds one comma-separated field string per
' day and hands the list to SQL_Write_DataSet.
Imports JallaTo

Public Class ScheduleDialog
    Private intApptID As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        doStrings()
    End Sub

    Private Sub doStrings()
        Me.Text = AppSettings.FormatText("", "", "", "", "")
        Me._cmdCancel.Text = AppSettings.FormatText("", Global.JallaTo.strings.mvar_775, "", "", "")
        Me._cmdOK.Text = AppSettings.FormatText("", Global.JallaTo.strings.mvar_862, "", "", "")
    End Sub

    ''' <summary>
    ''' Backs the same field that cmdOK_Click writes as FACILITYID.
    ''' </summary>
    Public Property Interval() As Integer
        Get
            Return Me.intApptID
        End Get
        Set(ByVal Value As Integer)
            Me.intApptID = Value
        End Set
    End Property

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _cmdOK.Click
        Dim packSQL(4) As String
        Dim lngAppointmentID As Integer
        Dim objList As ArrayList
        Dim k As Short

        packSQL(0) = Me._txtDay.SelectedIndex
        packSQL(1) = ","
        packSQL(2) = Me._txtTimeStart.Text
        packSQL(3) = ","
        packSQL(4) = Me._txtTimeEnd.Text

        AppSettings.DefaultLanguage = Join(packSQL, "")

        ' The first argument matches the number of rows built below: 7 for index 0, 5 for index 1
        ' and 1 otherwise.
        Select Case _txtDay.SelectedIndex
            Case 0
                lngAppointmentID = SQL_Get_NextID(7, 0, 0)
            Case 1
                lngAppointmentID = SQL_Get_NextID(5, 0, 0)
            Case Else
                lngAppointmentID = SQL_Get_NextID(1, 0, 0)
        End Select

        ' A zero or negative ID shows an error box and writes nothing.
        If lngAppointmentID <= 0 Then
            MsgBox("", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            Me.Close()
        Else
            objList = New ArrayList

            ' A single day maps the index to WEEKDAY by subtracting one, so index 3 gives WEEKDAY
            ' 2.
            If Me._txtDay.SelectedIndex >= 2 Then
                objList.Add("APPOINTMENTID=" & lngAppointmentID & ",FACILITYID=" & Me.intApptID & ",WEEKDAY=" & (Me._txtDay.SelectedIndex - 1) & ",STARTTIME='" & Me._txtTimeStart.Value.ToString("HH:mm:ss") & "',ENDTIME='" & Me._txtTimeEnd.Value.ToString("HH:mm:ss") & "'")
            ElseIf Me._txtDay.SelectedIndex = 0 Then
                ' Index 0 writes seven rows, WEEKDAY 1 to 7, with IDs counting up from the
                ' reserved one, e.g. 40 to 46.
                For k = 0 To 6
                    objList.Add("APPOINTMENTID=" & lngAppointmentID + k & ",FACILITYID=" & Me.intApptID & ",WEEKDAY=" & (k + 1) & ",STARTTIME='" & Me._txtTimeStart.Value.ToString("HH:mm:ss") & "',ENDTIME='" & Me._txtTimeEnd.Value.ToString("HH:mm:ss") & "'")
                Next
            ElseIf Me._txtDay.SelectedIndex = 1 Then
                ' Index 1 writes five rows, WEEKDAY 1 to 5.
                For k = 0 To 4
                    objList.Add("APPOINTMENTID=" & lngAppointmentID + k & ",FACILITYID=" & Me.intApptID & ",WEEKDAY=" & (k + 1) & ",STARTTIME='" & Me._txtTimeStart.Value.ToString("HH:mm:ss") & "',ENDTIME='" & Me._txtTimeEnd.Value.ToString("HH:mm:ss") & "'")
                Next
            End If

            Call SQL_Write_DataSet("", "", objList, Nothing, False)
        End If

        Me.Close()
    End Sub

    Private Sub txtTimeStart_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _txtTimeStart.ValueChanged
        ' Only start changes are checked, so editing the end time alone is not corrected here.
        If Me._txtTimeEnd.Value < Me._txtTimeStart.Value Then
            Me._txtTimeEnd.Value = Me._txtTimeStart.Value
        End If
    End Sub

    Private Sub ScheduleDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaulting to index 0 means OK without a day change writes all seven rows.
        Me._txtDay.SelectedIndex = 0
        Me._txtTimeStart.CustomFormat = AppSettings.DataFolder
        Me._txtTimeEnd.CustomFormat = AppSettings.DataFolder
    End Sub
End Class
