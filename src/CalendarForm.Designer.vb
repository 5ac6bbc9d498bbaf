<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalendarForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalendarForm))
        Me.DateToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Calendar = New AxCTCALENDARLib.AxctCalendar()
        Me.LoadProgress = New System.Windows.Forms.ProgressBar()
        Me.EditTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SearchTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Calendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctCalendar1
        '
        Me.Calendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Calendar.Location = New System.Drawing.Point(0, 0)
        Me.Calendar.Name = "ctCalendar1"
        Me.Calendar.Size = New System.Drawing.Size(811, 423)
        Me.Calendar.TabIndex = 0
        '
        'ProgressBar1
        '
        Me.LoadProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LoadProgress.Enabled = False
        Me.LoadProgress.Location = New System.Drawing.Point(0, 401)
        Me.LoadProgress.Name = "ProgressBar1"
        Me.LoadProgress.Size = New System.Drawing.Size(811, 22)
        Me.LoadProgress.TabIndex = 5
        Me.LoadProgress.Visible = False
        '
        'Timer_EditEvent
        '
        '
        'Timer_SearchEvent
        '
        '
        'CALENDAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(811, 423)
        Me.Controls.Add(Me.LoadProgress)
        Me.Controls.Add(Me.Calendar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "CALENDAR"
        Me.Text = "CALENDAR"
        CType(Me.Calendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DateToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Calendar As AxCTCALENDARLib.AxctCalendar
    Friend WithEvents LoadProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents EditTimer As System.Windows.Forms.Timer
    Friend WithEvents SearchTimer As System.Windows.Forms.Timer

End Class
