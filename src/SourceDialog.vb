''' <summary>
''' Asks for a data source: a database file, a SQL Server or MySQL connection, or a web address.
''' The tab that is selected when the dialog closes tells the caller which kind was chosen.
''' </summary>
Public Class SourceDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents SourceTabs As System.Windows.Forms.TabControl
    Friend WithEvents FileTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SqlTabPage As System.Windows.Forms.TabPage
    Friend WithEvents MySqlTabPage As System.Windows.Forms.TabPage
    Friend WithEvents WebTabPage As System.Windows.Forms.TabPage
    Friend WithEvents FilePathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SqlConnectionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SqlNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MySqlConnectionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MySqlNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WebUserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WebAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UseTemplateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button

    ''' <summary>True when the dialog creates a new data source.</summary>
    Public Property CreateMode As Boolean

    ''' <summary>True when the dialog opens a data source.</summary>
    Public Property OpenMode As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.SourceTabs = New System.Windows.Forms.TabControl
        Me.FileTabPage = New System.Windows.Forms.TabPage
        Me.SqlTabPage = New System.Windows.Forms.TabPage
        Me.MySqlTabPage = New System.Windows.Forms.TabPage
        Me.WebTabPage = New System.Windows.Forms.TabPage
        Me.FilePathTextBox = New System.Windows.Forms.TextBox
        Me.SqlConnectionTextBox = New System.Windows.Forms.TextBox
        Me.SqlNameTextBox = New System.Windows.Forms.TextBox
        Me.MySqlConnectionTextBox = New System.Windows.Forms.TextBox
        Me.MySqlNameTextBox = New System.Windows.Forms.TextBox
        Me.WebUserTextBox = New System.Windows.Forms.TextBox
        Me.WebAddressTextBox = New System.Windows.Forms.TextBox
        Me.UseTemplateCheckBox = New System.Windows.Forms.CheckBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelDialogButton = New System.Windows.Forms.Button
        Me.SourceTabs.SuspendLayout()
        Me.SuspendLayout()
        '
        'SourceTabs
        '
        Me.SourceTabs.Controls.Add(Me.FileTabPage)
        Me.SourceTabs.Controls.Add(Me.SqlTabPage)
        Me.SourceTabs.Controls.Add(Me.MySqlTabPage)
        Me.SourceTabs.Controls.Add(Me.WebTabPage)
        Me.SourceTabs.Location = New System.Drawing.Point(8, 8)
        Me.SourceTabs.Name = "SourceTabs"
        Me.SourceTabs.SelectedIndex = 0
        Me.SourceTabs.Size = New System.Drawing.Size(416, 120)
        Me.SourceTabs.TabIndex = 0
        '
        'FileTabPage
        '
        Me.FileTabPage.Controls.Add(Me.FilePathTextBox)
        Me.FileTabPage.Name = "FileTabPage"
        Me.FileTabPage.Text = ""
        '
        'SqlTabPage
        '
        Me.SqlTabPage.Controls.Add(Me.SqlConnectionTextBox)
        Me.SqlTabPage.Controls.Add(Me.SqlNameTextBox)
        Me.SqlTabPage.Name = "SqlTabPage"
        Me.SqlTabPage.Text = ""
        '
        'MySqlTabPage
        '
        Me.MySqlTabPage.Controls.Add(Me.MySqlConnectionTextBox)
        Me.MySqlTabPage.Controls.Add(Me.MySqlNameTextBox)
        Me.MySqlTabPage.Name = "MySqlTabPage"
        Me.MySqlTabPage.Text = ""
        '
        'WebTabPage
        '
        Me.WebTabPage.Controls.Add(Me.WebUserTextBox)
        Me.WebTabPage.Controls.Add(Me.WebAddressTextBox)
        Me.WebTabPage.Name = "WebTabPage"
        Me.WebTabPage.Text = ""
        '
        'FilePathTextBox
        '
        Me.FilePathTextBox.Location = New System.Drawing.Point(8, 16)
        Me.FilePathTextBox.Name = "FilePathTextBox"
        Me.FilePathTextBox.Size = New System.Drawing.Size(390, 20)
        Me.FilePathTextBox.TabIndex = 0
        '
        'SqlConnectionTextBox
        '
        Me.SqlConnectionTextBox.Location = New System.Drawing.Point(8, 16)
        Me.SqlConnectionTextBox.Name = "SqlConnectionTextBox"
        Me.SqlConnectionTextBox.Size = New System.Drawing.Size(390, 20)
        Me.SqlConnectionTextBox.TabIndex = 0
        '
        'SqlNameTextBox
        '
        Me.SqlNameTextBox.Location = New System.Drawing.Point(8, 48)
        Me.SqlNameTextBox.Name = "SqlNameTextBox"
        Me.SqlNameTextBox.Size = New System.Drawing.Size(390, 20)
        Me.SqlNameTextBox.TabIndex = 1
        '
        'MySqlConnectionTextBox
        '
        Me.MySqlConnectionTextBox.Location = New System.Drawing.Point(8, 16)
        Me.MySqlConnectionTextBox.Name = "MySqlConnectionTextBox"
        Me.MySqlConnectionTextBox.Size = New System.Drawing.Size(390, 20)
        Me.MySqlConnectionTextBox.TabIndex = 0
        '
        'MySqlNameTextBox
        '
        Me.MySqlNameTextBox.Location = New System.Drawing.Point(8, 48)
        Me.MySqlNameTextBox.Name = "MySqlNameTextBox"
        Me.MySqlNameTextBox.Size = New System.Drawing.Size(390, 20)
        Me.MySqlNameTextBox.TabIndex = 1
        '
        'WebUserTextBox
        '
        Me.WebUserTextBox.Location = New System.Drawing.Point(8, 16)
        Me.WebUserTextBox.Name = "WebUserTextBox"
        Me.WebUserTextBox.Size = New System.Drawing.Size(390, 20)
        Me.WebUserTextBox.TabIndex = 0
        '
        'WebAddressTextBox
        '
        Me.WebAddressTextBox.Location = New System.Drawing.Point(8, 48)
        Me.WebAddressTextBox.Name = "WebAddressTextBox"
        Me.WebAddressTextBox.Size = New System.Drawing.Size(390, 20)
        Me.WebAddressTextBox.TabIndex = 1
        '
        'UseTemplateCheckBox
        '
        Me.UseTemplateCheckBox.Location = New System.Drawing.Point(12, 136)
        Me.UseTemplateCheckBox.Name = "UseTemplateCheckBox"
        Me.UseTemplateCheckBox.Size = New System.Drawing.Size(240, 20)
        Me.UseTemplateCheckBox.TabIndex = 1
        Me.UseTemplateCheckBox.Text = ""
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(268, 134)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        '
        'CancelDialogButton
        '
        Me.CancelDialogButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelDialogButton.Location = New System.Drawing.Point(349, 134)
        Me.CancelDialogButton.Name = "CancelDialogButton"
        Me.CancelDialogButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelDialogButton.TabIndex = 3
        Me.CancelDialogButton.Text = ""
        '
        'SourceDialog
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.CancelDialogButton
        Me.ClientSize = New System.Drawing.Size(432, 166)
        Me.Controls.Add(Me.SourceTabs)
        Me.Controls.Add(Me.UseTemplateCheckBox)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelDialogButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SourceDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SourceTabs.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
