Partial Class ScheduleForm4
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScheduleForm4))
        Me.ScheduleControl = New AxCTSCHEDULELib.AxctSchedule
        Me.BarContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopySimpleMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FourthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyDetailsSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.DayViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyDetailsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FourthSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.EighthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditBarMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.InsertMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GoToDateMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BarAddedMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.BarInfoMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddEventFromTemplateMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.EditMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThirdSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.FilterMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.EditMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScheduleContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.PropertiesMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowRelatedMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SixthSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.AddGroupFromMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.AddResourceFromMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.FifthSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EleventhMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyBarMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LockBarMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FourteenthMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DuplicateMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ScheduleMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.HelpTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.LoadProgress = New System.Windows.Forms.ProgressBar
        Me.ChartRefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.GroupContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.EditGroupMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddResourceMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResourceSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.ExtraMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MousemoveTimer = New System.Windows.Forms.Timer(Me._components)
        Me.RefreshTimer2 = New System.Windows.Forms.Timer(Me._components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        CType(Me.ScheduleControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BarContextMenu.SuspendLayout()
        Me.BarAddedMenu.SuspendLayout()
        Me.ScheduleContextMenu.SuspendLayout()
        Me.GroupContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'ScheduleControl
        '
        Me.ScheduleControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScheduleControl.Location = New System.Drawing.Point(0, 0)
        Me.ScheduleControl.Margin = New System.Windows.Forms.Padding(4)
        Me.ScheduleControl.Name = "ctsMain"
        Me.ScheduleControl.Size = New System.Drawing.Size(836, 524)
        Me.ScheduleControl.TabIndex = 0
        '
        'BarContextMenu
        '
        Me.BarContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.SecondMenuItem, Me.CopySimpleMenuItem, Me.FourthMenuItem, Me.CopyDetailsSeparator, Me.DayViewMenuItem, Me.CopyDetailsMenuItem, Me.FourthSeparator, Me.EighthMenuItem, Me.EditBarMenuItem, Me.PasteSeparator, Me.InsertMenuItem, Me.GoToDateMenuItem, Me.FirstSeparator, Me.ViewMenuItem})
        Me.BarContextMenu.Name = "BarContextMenu"
        Me.BarContextMenu.Size = New System.Drawing.Size(243, 270)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.Name = "FileMenuItem"
        Me.FileMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.FileMenuItem.Text = "New Appointment"
        '
        'SecondMenuItem
        '
        Me.SecondMenuItem.Name = "SecondMenuItem"
        Me.SecondMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.SecondMenuItem.Text = "New All Day Event"
        '
        'CopySimpleMenuItem
        '
        Me.CopySimpleMenuItem.Name = "CopySimpleMenuItem"
        Me.CopySimpleMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.CopySimpleMenuItem.Text = "New Recurring Event"
        '
        'FourthMenuItem
        '
        Me.FourthMenuItem.Name = "FourthMenuItem"
        Me.FourthMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.FourthMenuItem.Text = "New Task"
        '
        'CopyDetailsSeparator
        '
        Me.CopyDetailsSeparator.Name = "CopyDetailsSeparator"
        Me.CopyDetailsSeparator.Size = New System.Drawing.Size(239, 6)
        '
        'DayViewMenuItem
        '
        Me.DayViewMenuItem.Name = "DayViewMenuItem"
        Me.DayViewMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.DayViewMenuItem.Text = "View By Day"
        '
        'CopyDetailsMenuItem
        '
        Me.CopyDetailsMenuItem.Name = "CopyDetailsMenuItem"
        Me.CopyDetailsMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.CopyDetailsMenuItem.Text = "View By Week"
        '
        'FourthSeparator
        '
        Me.FourthSeparator.Name = "FourthSeparator"
        Me.FourthSeparator.Size = New System.Drawing.Size(239, 6)
        '
        'EighthMenuItem
        '
        Me.EighthMenuItem.Name = "EighthMenuItem"
        Me.EighthMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.EighthMenuItem.Text = "Show Weekends"
        '
        'EditBarMenuItem
        '
        Me.EditBarMenuItem.Name = "EditBarMenuItem"
        Me.EditBarMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.EditBarMenuItem.Text = "Show Week Number"
        '
        'PasteSeparator
        '
        Me.PasteSeparator.Name = "PasteSeparator"
        Me.PasteSeparator.Size = New System.Drawing.Size(239, 6)
        '
        'InsertMenuItem
        '
        Me.InsertMenuItem.Name = "InsertMenuItem"
        Me.InsertMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.InsertMenuItem.Text = "Go To Today"
        '
        'GoToDateMenuItem
        '
        Me.GoToDateMenuItem.Name = "GoToDateMenuItem"
        Me.GoToDateMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.GoToDateMenuItem.Text = "Go To Date..."
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "FirstSeparator"
        Me.FirstSeparator.Size = New System.Drawing.Size(239, 6)
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.Name = "ViewMenuItem"
        Me.ViewMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ViewMenuItem.Text = "Properties"
        '
        'BarAddedMenu
        '
        Me.BarAddedMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BarInfoMenuItem, Me.AddEventFromTemplateMenuItem, Me.SecondSeparator, Me.EditMenuItem2, Me.DeleteMenuItem, Me.ThirdSeparator, Me.FilterMenuItem, Me.ImportSeparator, Me.EditMenuItem})
        Me.BarAddedMenu.Name = "BarAddedMenu"
        Me.BarAddedMenu.Size = New System.Drawing.Size(233, 154)
        '
        'BarInfoMenuItem
        '
        Me.BarInfoMenuItem.Name = "BarInfoMenuItem"
        Me.BarInfoMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.BarInfoMenuItem.Text = "Delete Calendar..."
        '
        'AddEventFromTemplateMenuItem
        '
        Me.AddEventFromTemplateMenuItem.Name = "AddEventFromTemplateMenuItem"
        Me.AddEventFromTemplateMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.AddEventFromTemplateMenuItem.Text = "Add New Calendar..."
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "SecondSeparator"
        Me.SecondSeparator.Size = New System.Drawing.Size(229, 6)
        '
        'EditMenuItem2
        '
        Me.EditMenuItem2.Enabled = False
        Me.EditMenuItem2.Name = "EditMenuItem2"
        Me.EditMenuItem2.Size = New System.Drawing.Size(232, 22)
        Me.EditMenuItem2.Text = "Delete"
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Enabled = False
        Me.DeleteMenuItem.Name = "DeleteMenuItem"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.DeleteMenuItem.Text = "Rename"
        '
        'ThirdSeparator
        '
        Me.ThirdSeparator.Name = "ThirdSeparator"
        Me.ThirdSeparator.Size = New System.Drawing.Size(229, 6)
        '
        'FilterMenuItem
        '
        Me.FilterMenuItem.Name = "FilterMenuItem"
        Me.FilterMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.FilterMenuItem.Text = ""
        '
        'ImportSeparator
        '
        Me.ImportSeparator.Name = "ImportSeparator"
        Me.ImportSeparator.Size = New System.Drawing.Size(229, 6)
        '
        'EditMenuItem
        '
        Me.EditMenuItem.Name = "EditMenuItem"
        Me.EditMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.EditMenuItem.Text = "Properties"
        '
        'ScheduleContextMenu
        '
        Me.ScheduleContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddGroupFromMenu, Me.AddResourceFromMenu, Me.SixthSeparator, Me.PropertiesMenuItem, Me.ShowRelatedMenuItem, Me.FifthSeparator, Me.CopyMenuItem, Me.EleventhMenuItem, Me.CopyBarMenuItem, Me.LockBarMenuItem, Me.FourteenthMenuItem, Me.DuplicateMenuItem, Me.GroupSeparator, Me.ScheduleMenuItem})
        Me.ScheduleContextMenu.Name = "CalContextMenu"
        Me.ScheduleContextMenu.Size = New System.Drawing.Size(211, 264)
        '
        'PropertiesMenuItem
        '
        Me.PropertiesMenuItem.Name = "PropertiesMenuItem"
        Me.PropertiesMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.PropertiesMenuItem.Text = "Open..."
        '
        'ShowRelatedMenuItem
        '
        Me.ShowRelatedMenuItem.Name = "ShowRelatedMenuItem"
        Me.ShowRelatedMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ShowRelatedMenuItem.Text = ""
        '
        'SixthSeparator
        '
        Me.SixthSeparator.Name = "SixthSeparator"
        Me.SixthSeparator.Size = New System.Drawing.Size(207, 6)
        '
        'AddGroupFromMenu
        '
        Me.AddGroupFromMenu.Name = "AddGroupFromMenu"
        Me.AddGroupFromMenu.Size = New System.Drawing.Size(210, 22)
        Me.AddGroupFromMenu.Text = "Print..."
        '
        'AddResourceFromMenu
        '
        Me.AddResourceFromMenu.Name = "AddResourceFromMenu"
        Me.AddResourceFromMenu.Size = New System.Drawing.Size(210, 22)
        Me.AddResourceFromMenu.Text = "Delete"
        '
        'FifthSeparator
        '
        Me.FifthSeparator.Name = "FifthSeparator"
        Me.FifthSeparator.Size = New System.Drawing.Size(207, 6)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CopyMenuItem.Text = "Copy"
        '
        'EleventhMenuItem
        '
        Me.EleventhMenuItem.Name = "EleventhMenuItem"
        Me.EleventhMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.EleventhMenuItem.Text = "Cut"
        '
        'CopyBarMenuItem
        '
        Me.CopyBarMenuItem.Name = "CopyBarMenuItem"
        Me.CopyBarMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.CopyBarMenuItem.Text = "Copy To Clipboard"
        '
        'LockBarMenuItem
        '
        Me.LockBarMenuItem.Name = "LockBarMenuItem"
        Me.LockBarMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.LockBarMenuItem.Text = ""
        '
        'FourteenthMenuItem
        '
        Me.FourteenthMenuItem.Name = "FourteenthMenuItem"
        Me.FourteenthMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.FourteenthMenuItem.Text = "Paste"
        '
        'DuplicateMenuItem
        '
        Me.DuplicateMenuItem.Name = "DuplicateMenuItem"
        Me.DuplicateMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.DuplicateMenuItem.Text = ""
        '
        'GroupSeparator
        '
        Me.GroupSeparator.Name = "GroupSeparator"
        Me.GroupSeparator.Size = New System.Drawing.Size(207, 6)
        '
        'ScheduleMenuItem
        '
        Me.ScheduleMenuItem.Name = "ScheduleMenuItem"
        Me.ScheduleMenuItem.Size = New System.Drawing.Size(210, 22)
        Me.ScheduleMenuItem.Text = "Properties"
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 10
        '
        'HelpTip
        '
        Me.HelpTip.AutomaticDelay = 2000
        Me.HelpTip.IsBalloon = True
        Me.HelpTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'LoadProgress
        '
        Me.LoadProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LoadProgress.Enabled = False
        Me.LoadProgress.Location = New System.Drawing.Point(0, 501)
        Me.LoadProgress.Margin = New System.Windows.Forms.Padding(4)
        Me.LoadProgress.Name = "FTPProgressBar"
        Me.LoadProgress.Size = New System.Drawing.Size(836, 23)
        Me.LoadProgress.TabIndex = 4
        Me.LoadProgress.Visible = False
        '
        'ChartRefreshTimer
        '
        Me.ChartRefreshTimer.Interval = 1000
        '
        'GroupContextMenu
        '
        Me.GroupContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutMenuItem, Me.AddResourceMenuItem, Me.EditSeparator, Me.EditGroupMenuItem, Me.ResourceSeparator, Me.ExtraMenuItem})
        Me.GroupContextMenu.Name = "CalContextMenu"
        Me.GroupContextMenu.Size = New System.Drawing.Size(193, 126)
        '
        'EditGroupMenuItem
        '
        Me.EditGroupMenuItem.Name = "EditGroupMenuItem"
        Me.EditGroupMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.EditGroupMenuItem.Text = "Open Task..."
        '
        'EditSeparator
        '
        Me.EditSeparator.Name = "EditSeparator"
        Me.EditSeparator.Size = New System.Drawing.Size(213, 6)
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "AboutMenuItem"
        Me.AboutMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.AboutMenuItem.Text = "Print..."
        '
        'AddResourceMenuItem
        '
        Me.AddResourceMenuItem.Name = "AddResourceMenuItem"
        Me.AddResourceMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.AddResourceMenuItem.Text = "Delete"
        '
        'ResourceSeparator
        '
        Me.ResourceSeparator.Name = "ResourceSeparator"
        Me.ResourceSeparator.Size = New System.Drawing.Size(213, 6)
        '
        'ExtraMenuItem
        '
        Me.ExtraMenuItem.Name = "ExtraMenuItem"
        Me.ExtraMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.ExtraMenuItem.Text = "Properties"
        '
        'MousemoveTimer
        '
        Me.MousemoveTimer.Interval = 2000
        '
        'RefreshTimer2
        '
        Me.RefreshTimer2.Interval = 300
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "Open"
        '
        'ScheduleForm4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(836, 524)
        Me.Controls.Add(Me.LoadProgress)
        Me.Controls.Add(Me.ScheduleControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMain"
        Me.Text = "JallaTo"
        CType(Me.ScheduleControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BarContextMenu.ResumeLayout(False)
        Me.BarAddedMenu.ResumeLayout(False)
        Me.ScheduleContextMenu.ResumeLayout(False)
        Me.GroupContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
