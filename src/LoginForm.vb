''' <summary>
''' Asks for the login name and password of a user of the opened data source. The settings are
''' read again with them, which logs the user in (AppSettings.ReloadCache).
''' </summary>
Public Class LoginForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents LoginNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
        LoginNameTextBox.Text = AppSettings.LoginNameValue
    End Sub

    Private Sub InitializeComponent()
        Me.LoginNameTextBox = New System.Windows.Forms.TextBox
        Me.PasswordTextBox = New System.Windows.Forms.TextBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelDialogButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LoginNameTextBox
        '
        Me.LoginNameTextBox.Location = New System.Drawing.Point(12, 12)
        Me.LoginNameTextBox.Name = "LoginNameTextBox"
        Me.LoginNameTextBox.Size = New System.Drawing.Size(230, 20)
        Me.LoginNameTextBox.TabIndex = 0
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(12, 40)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.PasswordChar = Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(230, 20)
        Me.PasswordTextBox.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(86, 72)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelDialogButton.Location = New System.Drawing.Point(167, 72)
        Me.CancelDialogButton.Name = "CancelDialogButton"
        Me.CancelDialogButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelDialogButton.TabIndex = 3
        Me.CancelDialogButton.Text = ""
        '
        'LoginForm
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.CancelDialogButton
        Me.ClientSize = New System.Drawing.Size(254, 106)
        Me.Controls.Add(Me.LoginNameTextBox)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim loadError As Boolean
        AppSettings.LoginNameValue = LoginNameTextBox.Text
        AppSettings.DisplayMessage = PasswordTextBox.Text
        AppSettings.ReloadCache(loadError)
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
