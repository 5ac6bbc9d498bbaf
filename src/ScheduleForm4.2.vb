' Declares the controls of ScheduleForm4, a Windows Forms form, as Friend WithEvents fields, so
' that methods with Handles clauses can receive their events and other code in the same assembly
' can reach them. Option Explicit requires every variable to be declared, while Option Strict Off
' allows late binding and implicit narrowing conversions, but only within this file.
Option Explicit On
Option Strict Off

Partial Class ScheduleForm4
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Holds the interop wrapper around an ActiveX control; because it is WithEvents, assigning a
    ''' new instance moves any Handles-bound handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents ScheduleControl As AxCTSCHEDULELib.AxctSchedule
    Friend WithEvents BarContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DayViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BarAddedMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BarInfoMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditMenuItem2 As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ThirdSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EighthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditBarMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScheduleContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EleventhMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyBarMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LockBarMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourteenthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DuplicateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FifthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PropertiesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixthSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ScheduleMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can update these
    ''' controls directly without Invoke.
    ''' </summary>
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A single ToolTip component can serve many controls, each given its own text through
    ''' SetToolTip.
    ''' </summary>
    Friend WithEvents HelpTip As System.Windows.Forms.ToolTip
#End Region

End Class
