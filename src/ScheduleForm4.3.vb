' Sets up the schedule form: on load it configures the schedule control's date window, bar styles
' and day and month captions, then shows a calendar range taken from the main form's date picker
' and tab index. IsBusy and StatusText expose two backing fields for other code to read and set.
' Closing the form is refused unless AppSettings.IsVerbose2 is true, and ResetSchedule empties the
' control and drops the cached schedule data.
Imports System.Windows.Forms
Imports System.Threading
Imports System.Data.OleDb
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.Web.HttpUtility
Imports System.Drawing
Imports System.Xml.XPath

Partial Public Class ScheduleForm4
    Inherits Form

#Region " Windows Form Designer generated code "
    Friend WithEvents CopyDetailsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyDetailsSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PasteSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsertMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents ChartRefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents CopySimpleMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditGroupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExtraMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddEventFromTemplateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MousemoveTimer As System.Windows.Forms.Timer
    Friend WithEvents GoToDateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshTimer2 As System.Windows.Forms.Timer
    Friend WithEvents FilterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents AddGroupFromMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddResourceFromMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddResourceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResourceSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowRelatedMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region


    ''' <summary>
    ''' Reads and writes _hasBooked directly; no other logic runs on get or set.
    ''' </summary>
    Public Property IsBusy As Boolean

        Get
            Return _hasBooked
        End Get
        Set(value As Boolean)
            _hasBooked = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes _barSummary directly, with no checks.
    ''' </summary>
    Public Property StatusText As String

        Get
            Return _barSummary
        End Get
        Set(value As String)
            _barSummary = value
        End Set
    End Property

    Private Sub ConfirmClose(
                        ByVal sender As System.Object,
                        ByVal e As System.Windows.Forms.FormClosingEventArgs
                        ) Handles MyBase.FormClosing

        ' Cancel is set on every close attempt, so the window stays open whenever IsVerbose2 is
        ' False, whatever the close reason.
        e.Cancel = Not AppSettings.IsVerbose2

    End Sub

    Private Sub RefreshSchedule(
                        ByVal sender As System.Object,
                        ByVal e As System.EventArgs
                        ) Handles MyBase.Load

        ' Runs before Weekend and SetupCalendarView, so the styles and captions are in place when
        ' those calls run.
        ConfigureSchedule()
        Weekend()
        ' The end date is the picker date plus CurrentTabIndex days; a picker on the 10th with tab
        ' index 6 gives the 10th to the 16th.
        SetupCalendarView(Reporting.MainForm.AppContext.DatePicker.Value, DateAdd(DateInterval.Day, Reporting.MainForm.AppContext.CurrentTabIndex, Reporting.MainForm.AppContext.DatePicker.Value), False, False, False)

        Try
            Dim iInterval As Integer
            Dim ini As IniFile = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
            ' CInt throws on text that is not a number, which lands in the Catch below and shows
            ' the message with Err.Description.
            iInterval = CInt(ini.ReadString(StringDecoder.DecodeString("", 61178), StringDecoder.DecodeString("", 61965), StringDecoder.DecodeString("", 60944)))
            ' A stored zero falls back to 250.
            If iInterval = 0 Then iInterval = 250
            ini = Nothing
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 63234) & Err.Description, MsgBoxStyle.OkOnly, Nothing)
        End Try

    End Sub

    Public Sub ResetSchedule()
        ScheduleControl.ClearSchedule()
        ' Dropping the reference leaves _scheduleData as Nothing, matching the emptied control.
        _scheduleData = Nothing
    End Sub

    Public Sub ConfigureSchedule()

        With ScheduleControl

            Dim iDateStart As Integer
            Dim iDateEnd As Integer
            ' DateDiff from seven days back to today is 7, so the start is today's day number
            ' minus 7.
            iDateStart = Convert.ToInt32(ToDayNumber(Today) - DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, -7, Today), Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
            .DateStart = iDateStart
            ' Here DateDiff runs backwards from seven days ahead and returns -7, so the end is
            ' today's day number plus 7.
            iDateEnd = Convert.ToInt32(ToDayNumber(Today) - DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, 7, Today), Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
            .DateEnd = iDateEnd

            ' Weekday with Monday first gives 1 to 7, so this adds 1 to 7 days and lands on the
            ' Monday after the start: a Wednesday (3) gains 5, a Monday (1) gains 7 and moves a
            ' full week on. DateEnd is not adjusted.
            .DateStart = .DateStart + 8 - Weekday(DateFromNumber(.DateStart), FirstDayOfWeek.Monday)


            'configure scheduler
            .TextIntoView = True

            .HeightOffset = 8

            ' Five bar styles are added here; if the control numbers them from 1 in the order
            ' added, the milestone flags below address styles 1 to 4 and DefaultStyle picks the
            ' fifth, so the order of these calls matters.
            .AddBarStyle(18, 0)
            .AddBarStyle(10, 8)
            .AddBarStyle(9, 0)
            .AddBarStyle(9, 0)
            .AddBarStyle(35, 0)
            .set_StyleMilestone(1, False)
            .set_StyleMilestone(2, False)
            .set_StyleMilestone(3, True)
            .set_StyleMilestone(4, True)

            .DefaultStyle = 5
            .ConflictOffset = -1
            .BarTipSize = 4


            'Set my monthnames
            Dim sTmp As String = ""
            For i As Short = 1 To 12
                sTmp = sTmp & MonthName(i, False) & ","
            Next
            ' Left drops the trailing comma, leaving twelve comma-separated names.
            .MonthNames = Microsoft.VisualBasic.Left(sTmp, Len(sTmp) - 1)

            'Set my daynames
            sTmp = ""
            ' Names start at Sunday, so the list runs Sunday to Saturday.
            For i As Short = 1 To 7
                sTmp = sTmp & WeekdayName(i, False, FirstDayOfWeek.Sunday) & ","
            Next
            'Replace the captions
            sTmp = sTmp.Replace(My.Resources.Sunday, My.Resources.CalSundayAbv)
            ' Only Sunday, Saturday and Monday are swapped for resource abbreviations; the other
            ' four names stay in full.
            sTmp = sTmp.Replace(My.Resources.Saturday, My.Resources.CalSaturdayAbv)
            sTmp = sTmp.Replace(My.Resources.Monday, My.Resources.CalMondayAbv)
            .DayNames = Microsoft.VisualBasic.Left(sTmp, Len(sTmp) - 1)


            'Load any defaults
            sTmp = "" & AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59114))
            ' The leading "" & turns a Nothing result into an empty string, and any value of
            ' length 0 or 1 leaves the built-in month names in place.
            If Len(sTmp) > 1 Then .MonthNames = sTmp
            sTmp = "" & AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59936))


            ' Same rule for day names: an override must be at least two characters long.
            If Len(sTmp) > 1 Then
                .DayNames = sTmp

            End If

        End With
    End Sub

End Class
