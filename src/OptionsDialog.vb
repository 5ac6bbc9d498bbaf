''' <summary>
''' Asks the user to confirm a job before it runs (the promotion of MainForm, the PDF and import
''' jobs of the appointment editor). Confirmed tells the caller whether OK was pressed.
''' </summary>
Public Class OptionsDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents PromptLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button

    ''' <summary>True when the caller shows ResultText after the dialog.</summary>
    Public Property ReportResult As Boolean
    ''' <summary>True when OK was pressed.</summary>
    Public Property Confirmed As Boolean
    ''' <summary>The text the caller shows when ReportResult is set.</summary>
    Public Property ResultText As String = ""
    Public Property SilentMode As Boolean
    Public Property DoModalPOD As Boolean
    Public Property ImportMode As Boolean
    Public Property AddMode As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.PromptLabel = New System.Windows.Forms.Label
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelDialogButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'PromptLabel
        '
        Me.PromptLabel.Location = New System.Drawing.Point(12, 12)
        Me.PromptLabel.Name = "PromptLabel"
        Me.PromptLabel.Size = New System.Drawing.Size(300, 40)
        Me.PromptLabel.Text = ""
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(156, 60)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "OK"
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelDialogButton.Location = New System.Drawing.Point(237, 60)
        Me.CancelDialogButton.Name = "CancelDialogButton"
        Me.CancelDialogButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelDialogButton.TabIndex = 1
        Me.CancelDialogButton.Text = ""
        '
        'OptionsDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.CancelDialogButton
        Me.ClientSize = New System.Drawing.Size(324, 94)
        Me.Controls.Add(Me.PromptLabel)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptionsDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>In SilentMode the job goes on as confirmed and no dialog is shown.</summary>
    Public Shadows Function ShowDialog() As System.Windows.Forms.DialogResult
        If SilentMode Then
            Confirmed = True
            Return System.Windows.Forms.DialogResult.OK
        End If
        Return MyBase.ShowDialog()
    End Function

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Confirmed = True
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
