''' <summary>
''' Lets the user pick a sample database from a combo box and exposes the matching file path under
''' the application's startup folder through OutputPath. Load fills nine entries and selects the
''' first, which raises SelectedIndexChanged to set the path. Each later change maps the selected
''' index to a .med file and enables OK only for entries other than None.
''' </summary>
Public Class SampleTypeForm
    ''' <summary>
    ''' Empty until the first combo selection, and callers can also set it through OutputPath.
    ''' </summary>
    Dim myFilePath As String = ""

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property OutputPath() As String
        Get
            Return myFilePath
        End Get
        Set(ByVal Value As String)
            myFilePath = Value
        End Set
    End Property

    Private Sub SampleTypeForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.PromptLabel.Text = "Choose which sample database you want to setup:"

        ' The item order must match the index tests in the change handler, because inserting an
        ' entry shifts every mapping after it.
        SampleTypeCombo.Items.Add("None")
        SampleTypeCombo.Items.Add("Room Bookings")
        SampleTypeCombo.Items.Add("Appointments")
        SampleTypeCombo.Items.Add("Jobs")
        SampleTypeCombo.Items.Add("Work Rota")
        SampleTypeCombo.Items.Add("Training")
        SampleTypeCombo.Items.Add("Projects")
        SampleTypeCombo.Items.Add("Holidays")
        SampleTypeCombo.Items.Add("Unlimited Calendars")

        ' Moving from no selection to index 0 fires SelectedIndexChanged, so the path and OK state
        ' are set before the form shows.
        SampleTypeCombo.SelectedIndex = 0

    End Sub

    Private Sub SampleTypeCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SampleTypeCombo.SelectedIndexChanged

        If SampleTypeCombo.SelectedIndex = 0 Then
            myFilePath = Application.StartupPath & "\RoomBookings.med"

        ElseIf SampleTypeCombo.SelectedIndex = 1 Then
            myFilePath = Application.StartupPath & "\RoomBookings.med"

        ElseIf SampleTypeCombo.SelectedIndex = 2 Then
            myFilePath = Application.StartupPath & "\Appointments.med"

        ElseIf SampleTypeCombo.SelectedIndex = 3 Then
            myFilePath = Application.StartupPath & "\Jobs.med"

        ElseIf SampleTypeCombo.SelectedIndex = 4 Then
            myFilePath = Application.StartupPath & "\WorkRota.med"

        ElseIf SampleTypeCombo.SelectedIndex = 5 Then
            myFilePath = Application.StartupPath & "\Training.med"

        ElseIf SampleTypeCombo.SelectedIndex = 6 Then
            myFilePath = Application.StartupPath & "\Projects.med"

        ElseIf SampleTypeCombo.SelectedIndex = 7 Then
            myFilePath = Application.StartupPath & "\Holidays.med"

        ElseIf SampleTypeCombo.SelectedIndex = 8 Then
            ' Index 8 is Unlimited Calendars, which reads MultiDay.med rather than a file named
            ' after its label.
            myFilePath = Application.StartupPath & "\MultiDay.med"
        End If

        OkButton.Enabled = (SampleTypeCombo.SelectedIndex <> 0)

    End Sub
End Class
