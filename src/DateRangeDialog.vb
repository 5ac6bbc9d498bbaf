Public Class DateRangeDialog
    Public Property ShowTime() As Boolean
        Get
            Return mShowTime
        End Get
        Set(ByVal value As Boolean)
            mShowTime = value
        End Set
    End Property
    Private mShowTime As Boolean

    Public Property StartDate() As Date
        Get
            Return mStartDate
        End Get
        Set(ByVal value As Date)
            mStartDate = value
        End Set
    End Property
    Private mStartDate As Date = Now


    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' default value is Now i.e. the current date-time
        Me.DateStartPicker.Value = mStartDate

        TimeStartPicker.Value = mStartDate


        If Me.ShowTime Then
            Me.TimeStartPicker.Visible = True
            Me.TimeStartPicker.Enabled = True
        Else
            Me.TimeStartPicker.Visible = False
            Me.TimeStartPicker.Enabled = False
        End If
    End Sub

End Class
