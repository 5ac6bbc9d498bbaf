' Sets up the ScheduleControl grid and loads its background colour bars. Weekend scales the title
' to the screen DPI, builds a weekend bitmask from settings, picks bar and style geometry from a
' height level stored in _endHour, trims it by a spacing setting, and chooses 12- or 24-hour time
' from the user's regional settings. The form's position and size are set through write-only
' properties. FindBarRow scans every row and bar for a key ID and leaves the matching row in
' _restoreRow. LoadSpecialDays reads two colours, uses one for weekends and the other to mark each
' special day, repeating yearly days over five years.
Imports System.Windows.Forms
Imports System.Data
Imports CTSCHEDULELib
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Microsoft.Win32

Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The scale factor sc is 96 divided by the horizontal DPI, so TitleHeight becomes 40 at 96 DPI
    ''' and 50 at 120 DPI (sc = 0.8).
    ''' </summary>
    Public Sub Weekend()
        With ScheduleControl
            Dim g As Graphics = Me.CreateGraphics()
            Dim z As Single = g.DpiX     'For small and large fonts (Windows XP)
            Dim sc As Double = 96 / z
            g = Nothing
            .TitleHeight = 40 / sc
            Try
                Dim sWeekends As String = "" & AppSettings.SettingValue("Weekends")
                Dim iWeekends As Short = 0
                ' Each day adds one bit (Saturday 1, Sunday 2, Monday 4 up to Friday 64) by
                ' substring match, so "Saturday,Sunday" gives 3; an empty setting falls back to
                ' 65, which by these bits is Friday plus Saturday.
                If Len(sWeekends) > 0 Then
                    If sWeekends.Contains("Sunday") Then iWeekends += 2
                    If sWeekends.Contains("Monday") Then iWeekends += 4
                    If sWeekends.Contains("Tuesday") Then iWeekends += 8
                    If sWeekends.Contains("Wednesday") Then iWeekends += 16
                    If sWeekends.Contains("Thursday") Then iWeekends += 32
                    If sWeekends.Contains("Friday") Then iWeekends += 64
                    If sWeekends.Contains("Saturday") Then iWeekends += 1
                    .Weekends = iWeekends
                Else
                    .Weekends = 65
                End If
            Catch ex As Exception
                ' Reports the failure with Err.Description rather than ex.Message; the rest of the
                ' layout still runs after the message.
                MsgBox("Error in initializing schedule:" & Err.Description)
            End Try

            Dim sTemp As String
            _endHour = 1
            ' The height level is read per display page; a non-numeric value keeps the default of
            ' 1 and a stored 0 is also turned into 1.
            sTemp = AppSettings.SettingValue("IsVariableHeight" & AppSettings.DisplayPage)
            If IsNumeric(sTemp) Then _endHour = sTemp
            If _endHour = 0 Then _endHour = 1
            If _endHour = 0 Then
                .HeightOffset = 0
                .DisplaySubText = False

                .StyleBarHeight(1) = 18
                .StyleBarHeight(2) = 18
                .StyleVOffset(2) = 0
                .StyleStartYOffset(2) = 2
                .StyleEndYOffset(2) = 2
                .StyleBarHeight(5) = 25
            ElseIf _endHour = 1 Then
                .HeightOffset = 8
                .DisplaySubText = False

                .StyleBarHeight(1) = 20
                .StyleVOffset(1) = 1
                .StyleBarHeight(2) = 19
                .StyleVOffset(2) = 8
                .StyleStartYOffset(2) = 4
                .StyleEndYOffset(2) = 4
                .StyleBarHeight(5) = 35
            ElseIf _endHour = 2 Then
                .HeightOffset = 18
                .DisplaySubText = True

                .StyleBarHeight(1) = 30
                .StyleVOffset(1) = 1
                .StyleBarHeight(2) = 31
                .StyleVOffset(2) = 7
                .StyleStartYOffset(2) = 10
                .StyleEndYOffset(2) = 10
                .StyleBarHeight(5) = 44
            ElseIf _endHour = 3 Then
                .HeightOffset = 32
                .DisplaySubText = True

                .StyleBarHeight(1) = 44
                .StyleVOffset(1) = 1
                .StyleBarHeight(2) = 44
                .StyleVOffset(2) = 8
                .StyleStartYOffset(2) = 16
                .StyleEndYOffset(2) = 16
                .StyleBarHeight(5) = 57
            ElseIf _endHour = 4 Then
                .HeightOffset = 45
                .DisplaySubText = True
                .StyleBarHeight(1) = 57
                .StyleVOffset(1) = 0
                .StyleBarHeight(2) = 57
                .StyleVOffset(2) = 8
                .StyleStartYOffset(2) = 22
                .StyleEndYOffset(2) = 22
                .StyleBarHeight(5) = 71
            ElseIf _endHour = 5 Then
                .HeightOffset = 58
                .DisplaySubText = True
                .StyleBarHeight(1) = 70
                .StyleVOffset(1) = 1
                .StyleBarHeight(2) = 70
                .StyleVOffset(2) = 8
                .StyleStartYOffset(2) = 29
                .StyleEndYOffset(2) = 29
                .StyleBarHeight(5) = 85
            End If
            ' Styles 1, 2 and 5 are bar styles and 3 and 4 are zero-height milestone styles; these
            ' settings are applied whatever level was chosen above.
            .StyleTextYOffset(1) = 0 ' Adjust the first line to the vertical offset of all bars in the schedule
            .StyleStartImage(1) = -1
            .StyleEndImage(1) = -1

            .StyleMilestone(1) = False

            .StyleTextYOffset(2) = 0 ' Adjust the first line to the vertical offset of all bars in the schedule
            .StyleStartImage(2) = -6
            .StyleEndImage(2) = -6

            .StyleTextXOffset(2) = 2

            .StyleMilestone(2) = False

            .StyleTextYOffset(5) = 0
            .StyleFillType(5) = 3
            .StyleForeColor(5) = ColorTranslator.ToWin32(Color.Red)
            .StyleBackColor(5) = ColorTranslator.ToWin32(Color.Red)
            .StyleGradColorTo(5) = ColorTranslator.ToWin32(Color.White)
            .StyleMilestone(5) = False

            .StyleBarHeight(3) = 0 'Start time
            .StyleTextYOffset(3) = 0 'Adjust the first line to the vertical offset of all bars in the schedule
            .StyleMilestone(3) = True
            .StyleTextXOffset(3) = 8
            .StyleStartImage(3) = -13
            .StyleMilestone(3) = True

            .StyleBarHeight(4) = 0 'End time
            .StyleTextYOffset(4) = 0 'Adjust the first line to the vertical offset of all bars in the schedule
            .StyleMilestone(4) = True
            .StyleTextXOffset(4) = 5
            .StyleStartImage(4) = 1
            .StyleStartYOffset(4) = -4

            .StyleMilestone(4) = True

            ' Spacing defaults to 15, so d is 0 and nothing changes; a spacing of 10 gives d = 5,
            ' which at level 1 turns HeightOffset 8 into 3, StyleBarHeight(5) 35 into 30 and
            ' StyleVOffset(2) 8 into 5.5 before assignment.
            Dim d As Short = 15
            If IsNumeric(AppSettings.SettingValue("GanttSpacing" & AppSettings.DisplayPage)) Then d = AppSettings.SettingValue("GanttSpacing" & AppSettings.DisplayPage)
            d = 15 - d
            .HeightOffset = .HeightOffset - d
            .StyleBarHeight(5) = .StyleBarHeight(5) - d
            .StyleVOffset(2) = .StyleVOffset(2) - (d / 2)

            ' The time format follows the first character of the current user's sTime value;
            ' CreateSubKey opens the key, creating it if it is absent.
            Try
                Dim key As RegistryKey = Registry.CurrentUser
                Dim k As RegistryKey = key.CreateSubKey("Control Panel\International")
                If (Mid(CStr(k.GetValue("sTime")), 1, 1) = ":") Then
                    .MilitaryTime = True
                    .IncludeAmPm = False
                Else
                    .MilitaryTime = False
                    .IncludeAmPm = True
                End If

                key = Nothing
            Catch ex As Exception
                .MilitaryTime = True
                .IncludeAmPm = False
            End Try

            .ReDraw(False)
        End With
    End Sub

    ''' <summary>
    ''' Exposes the same height level that Weekend fills from settings, so a value set here is
    ''' replaced the next time Weekend runs.
    ''' </summary>
    Public Property ViewMode() As Short
        Get
            Return _endHour
        End Get
        Set(ByVal Value As Short)
            _endHour = Value
        End Set
    End Property

    ''' <summary>
    ''' Despite its name, the value becomes the form's Left position.
    ''' </summary>
    Public WriteOnly Property FirstHour() As Integer
        Set(ByVal Value As Integer)
            Me.Left = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the value in _pendingOffsetValue; nothing here applies it.
    ''' </summary>
    Public WriteOnly Property LastHour() As Integer
        Set(ByVal Value As Integer)
            _pendingOffsetValue = Value
        End Set
    End Property

    Public WriteOnly Property FormTop() As Integer
        Set(ByVal Value As Integer)
            Me.Top = Value
        End Set
    End Property

    Public WriteOnly Property FormWidth() As Integer
        Set(ByVal Value As Integer)
            Me.Width = Value
        End Set
    End Property

    ''' <summary>
    ''' The value becomes the form's Height.
    ''' </summary>
    Public WriteOnly Property DefaultDuration() As Integer
        Set(ByVal Value As Integer)
            Me.Height = Value
        End Set
    End Property

    ''' <summary>
    ''' Row and bar indexes are 1-based; _restoreRow is reset to 0 first so 0 means no match.
    ''' </summary>
    Private Sub FindBarRow(ByVal keyId As Integer)
        Me._restoreRow = 0
        Dim iRow As Short = 1
        Dim iBar As Short = 1
        Do While iRow <= ScheduleControl.ListCount
            ' Exit Do leaves only this inner loop, so the outer scan continues and a later row
            ' holding the same key ID overwrites _restoreRow.
            Do While iBar <= ScheduleControl.BarCount(iRow)
                If Convert.ToInt32(ScheduleControl.BarKeyID(iRow, iBar)) = keyId Then
                    _restoreRow = iRow
                    Exit Do
                End If
                iBar += 1
            Loop
            ' The bar index is declared outside both loops and must be reset for each new row.
            iBar = 1
            iRow += 1
        Loop
        ' When no bar carries the key, the user gets a message and _restoreRow stays 0 for callers
        ' to test.
        If _restoreRow = 0 Then
            MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 60503), StringDecoder.DecodeString("", 62871), "", "", ""), StringDecoder.DecodeString("", 57472), MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub LoadSpecialDays()
        With ScheduleControl
            Try
                ' Both colour settings are stored as Win32 colour numbers per display page;
                ' non-numeric values fall back to light yellow and light blue.
                If IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 61860) & AppSettings.DisplayPage)) Then
                    _pendingColor = ColorTranslator.FromWin32(AppSettings.SettingValue(StringDecoder.DecodeString("", 61860) & AppSettings.DisplayPage))
                Else
                    _pendingColor = Color.LightYellow
                End If
                If IsNumeric(AppSettings.SettingValue(StringDecoder.DecodeString("", 62576) & AppSettings.DisplayPage)) Then
                    _bookedColor = ColorTranslator.FromWin32(AppSettings.SettingValue(StringDecoder.DecodeString("", 62576) & AppSettings.DisplayPage))
                Else
                    _bookedColor = Color.LightBlue
                End If
                ' The first colour is used for weekends and the second for the special-day bars.
                .WeekendColor = _pendingColor
                Dim dSpecial As Date = Nothing
                For Each dr As DataRow In JallaTo.modSQL.Global_DataTable_SpecialDays.Select()
                    ' Each special day gets a one-day colour bar from its day number to the next
                    ' day number.
                    .AddColorBar(0, 0, AppSettings.ToDayNumber(dr(StringDecoder.DecodeString("", 58441))), AppSettings.ToDayNumber(dr(StringDecoder.DecodeString("", 58441))) + 1, ColorTranslator.ToWin32(_bookedColor), 0)
                    If CBool(dr(StringDecoder.DecodeString("", 59203))) Then
                        For iYear As Short = 0 To 4
                            ' A recurring day is redrawn on the same month and day for the
                            ' schedule's start year and the four years after it, five bars in all.
                            dSpecial = New Date(AppSettings.DateFromNumber(ScheduleControl.DateStart).Year, CDate(dr(StringDecoder.DecodeString("", 58441))).Month, CDate(dr(StringDecoder.DecodeString("", 58441))).Day)
                            dSpecial = DateAdd(DateInterval.Year, iYear, dSpecial)
                            .AddColorBar(0, 0, AppSettings.ToDayNumber(dSpecial), AppSettings.ToDayNumber(dSpecial) + 1, ColorTranslator.ToWin32(_bookedColor), 0)
                        Next
                    End If
                Next
            Catch
            End Try
        End With
    End Sub

End Class
