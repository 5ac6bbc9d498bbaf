<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SnoozeReminderForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents SnoozeButton As System.Windows.Forms.Button
    Friend WithEvents IntervalComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PromptLabel As System.Windows.Forms.Label
    Friend WithEvents DismissButton As System.Windows.Forms.Button
    Friend WithEvents RemindersGrid As System.Windows.Forms.DataGridView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SnoozeReminderForm))
        Me.SnoozeButton = New System.Windows.Forms.Button
        Me.IntervalComboBox = New System.Windows.Forms.ComboBox
        Me.PromptLabel = New System.Windows.Forms.Label
        Me.DismissButton = New System.Windows.Forms.Button
        Me.RemindersGrid = New System.Windows.Forms.DataGridView
        CType(Me.RemindersGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SnoozeButton
        '
        Me.SnoozeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SnoozeButton.Enabled = False
        Me.SnoozeButton.Location = New System.Drawing.Point(373, 178)
        Me.SnoozeButton.Name = "cmdSnooze"
        Me.SnoozeButton.Size = New System.Drawing.Size(72, 24)
        Me.SnoozeButton.TabIndex = 4
        Me.SnoozeButton.Text = "Snooze"
        '
        'IntervalComboBox
        '
        Me.IntervalComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IntervalComboBox.FormattingEnabled = True
        Me.IntervalComboBox.Items.AddRange(New Object() {"5 Minutes", "15 Minutes", "30 Minutes", "1 Hour", "2 Hours", "3 Hours", "6 Hours", "12 Hours", "1 Day", "2 Days", "3 Days", "1 Week", "2 Weeks", "1 Month"})
        Me.IntervalComboBox.Location = New System.Drawing.Point(156, 180)
        Me.IntervalComboBox.Name = "txtSnooze"
        Me.IntervalComboBox.Size = New System.Drawing.Size(204, 21)
        Me.IntervalComboBox.TabIndex = 3
        Me.IntervalComboBox.Text = "5 Minutes"
        '
        'PromptLabel
        '
        Me.PromptLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PromptLabel.Location = New System.Drawing.Point(12, 183)
        Me.PromptLabel.Name = "Label1"
        Me.PromptLabel.Size = New System.Drawing.Size(138, 13)
        Me.PromptLabel.TabIndex = 2
        Me.PromptLabel.Text = "Remind me to do this in"
        Me.PromptLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DismissButton
        '
        Me.DismissButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DismissButton.Enabled = False
        Me.DismissButton.Location = New System.Drawing.Point(373, 148)
        Me.DismissButton.Name = "cmdDismiss"
        Me.DismissButton.Size = New System.Drawing.Size(72, 24)
        Me.DismissButton.TabIndex = 1
        Me.DismissButton.Text = "Dismiss"
        '
        'RemindersGrid
        '
        Me.RemindersGrid.AllowUserToAddRows = False
        Me.RemindersGrid.AllowUserToDeleteRows = False
        Me.RemindersGrid.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        Me.RemindersGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.RemindersGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemindersGrid.BackgroundColor = System.Drawing.Color.White
        Me.RemindersGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RemindersGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RemindersGrid.GridColor = System.Drawing.Color.Gainsboro
        Me.RemindersGrid.Location = New System.Drawing.Point(10, 10)
        Me.RemindersGrid.Margin = New System.Windows.Forms.Padding(1)
        Me.RemindersGrid.MultiSelect = False
        Me.RemindersGrid.Name = "DataGrid_Events"
        Me.RemindersGrid.ReadOnly = True
        Me.RemindersGrid.RowHeadersVisible = False
        Me.RemindersGrid.RowHeadersWidth = 10
        Me.RemindersGrid.RowTemplate.Height = 20
        Me.RemindersGrid.Size = New System.Drawing.Size(435, 127)
        Me.RemindersGrid.TabIndex = 5
        '
        'SnoozeReminderForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(455, 214)
        Me.Controls.Add(Me.RemindersGrid)
        Me.Controls.Add(Me.DismissButton)
        Me.Controls.Add(Me.PromptLabel)
        Me.Controls.Add(Me.IntervalComboBox)
        Me.Controls.Add(Me.SnoozeButton)
        Me.MaximizeBox = False
        Me.Name = "frmEventReminder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Event Reminder"
        CType(Me.RemindersGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
