' Holds shared helper routines: one formats a second count as a list of day, hour, minute and
' second parts, one builds a quoted, comma-separated list of values from a filter string or from
' data rows, and one converts a Boolean to a Short. The last routine asks the user whether to go
' back to sign-in and opens a URL built from an INI setting and the assembly version. That routine
' reads and then resets the shared LastCheckTime, so how often it prompts depends on how often it
' is called.
Option Strict On

Partial Module AppSettings


    ''' <summary>
    ''' Converts a duration in seconds to a readable string.
    ''' </summary>
    ''' <param name="seconds">Duration in seconds to be converted to a string</param>
    ''' <returns>Returns the duration passed in as a list of days, hours, minutes and seconds</returns>
    ''' <remarks></remarks>
    Public Function FormatDuration(ByVal seconds As Double) As String
        ' The result is built from the smallest unit upward, and each nonzero larger unit is put
        ' in front of it.
        Dim durString As String = ""
        Dim intermediate As String = ""
        ' Zero or negative input returns a fixed colon placeholder instead of the unit list.
        If seconds <= 0 Or Not IsNumeric(seconds) Then
            durString = "00:00:00:00"
        Else
            ' Fix drops the fractional part, so 90.7 is treated as 90.
            seconds = Fix(seconds)
            'Calculate the amount of days
            Dim days As Double
            If seconds >= 86400 Then days = Fix(seconds / 86400) Else days = 0

            'Calculate the hours
            Dim hours As Double
            If seconds - days * 86400 >= 3600 Then hours = Fix((seconds - days * 86400) / 3600) Else hours = 0
            'Calculate the minutes
            Dim minutes As Double
            ' Example: 93784 gives days 1 (86400), hours 2 (7200) and minutes 3 (180), leaving 4
            ' seconds. Units that come out as zero are left out, so 3600 yields only the hour
            ' part.
            If seconds - hours * 3600 - days * 86400 >= 60 Then minutes = Fix((seconds - hours * 3600 - days * 86400) / 60) Else minutes = 0
            'Calculate the remaining seconds
            seconds = seconds - minutes * 60 - hours * 3600 - days * 86400

            'Create return string
            If seconds > 0 Then durString = CStr(seconds) & " " & ConvertPeriodToLetter(DateInterval.Second)
            If minutes > 0 Then
                intermediate = CStr(minutes) & " " & ConvertPeriodToLetter(DateInterval.Minute)
                ' A separator is added only when a smaller part already follows, which keeps any
                ' trailing comma out.
                If durString <> "" Then intermediate = intermediate & ", "
                durString = intermediate & durString
            End If
            If hours > 0 Then
                intermediate = CStr(hours) & " " & ConvertPeriodToLetter(DateInterval.Hour)
                If durString <> "" Then intermediate = intermediate & ", "
                durString = intermediate & durString
            End If
            If days > 0 Then
                intermediate = CStr(days) & " " & ConvertPeriodToLetter(DateInterval.Day)
                If durString <> "" Then intermediate = intermediate & ", "
                durString = intermediate & durString
            End If

        End If

        Return durString

    End Function
    Public Function JoinColumnValues(ByVal existingRows() As DataRow, ByVal stringField As String, Optional ByVal addtionalFilter As String = "", Optional ByVal ReturnJustValues As Boolean = False) As String
        Dim whereClause As String = ""
        Dim MyFilter As String
        ' When addtionalFilter is non-empty it is used and existingRows is ignored. With no filter
        ' and no rows, the list stays empty.
        If Len(addtionalFilter) > 0 Or Not existingRows Is Nothing Then
            If Len(addtionalFilter) > 0 Then
                Dim ListOfFilters As String() = addtionalFilter.Split(CType(",", Char))
                For Each MyFilter In ListOfFilters
                    ' Example: the filter "5,ab_7,x" yields "'5','ab',". Numeric items are quoted
                    ' as they are, the text before the first underscore is kept, and other items
                    ' are skipped.
                    If IsNumeric(MyFilter) Then
                        whereClause = whereClause & "'" & MyFilter & "'" & ","
                    ElseIf MyFilter.Contains("_") Then
                        ' InStr is 1-based, so subtracting 1 gives the length of the prefix before
                        ' the underscore.
                        MyFilter = MyFilter.Substring(0, InStr(MyFilter, "_") - 1)
                        whereClause = whereClause & "'" & MyFilter & "'" & ","
                    End If
                Next
            Else
                For Each MyRow As DataRow In existingRows
                    If IsNumeric(MyRow(stringField)) Then
                        whereClause = whereClause & "'" & CType(MyRow(stringField), String) & "'" & ","
                    End If
                Next
            End If
        End If
        ' Appending '' fills the slot after the trailing comma, so "'5'," becomes "'5',''" and
        ' empty input becomes "''". With ReturnJustValues set, the trailing comma is removed
        ' instead.
        If Not ReturnJustValues Then
            whereClause = whereClause & "''"
        Else
            If Len(whereClause) > 1 Then
                If whereClause.Substring(whereClause.Length - 1, 1) = "," Then whereClause = whereClause.Substring(0, whereClause.Length - 1)
            End If
        End If
        Return whereClause
    End Function

    Public Function BoolToShort(ByVal boolvalue As Boolean) As Short
        If boolvalue = True Then Return 1
        Return 0

    End Function
    Public Sub CheckForUpdates(Optional ByVal even As Integer = 0)
        ' A prompt appears only when at least 5 minutes have passed since LastCheckTime, or when
        ' even is 1, which also switches to the license message.
        If DateDiff(DateInterval.Minute, LastCheckTime, Now) >= 5 Or even = 1 Then
            Dim MyError As String = My.Resources.SessionError
            If even = 1 Then MyError = My.Resources.ErrorLicense
            If MessageBox.Show(MyError, My.Resources.Gobacktosign, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Try
                    Dim MyAWS As String = ""
                    Try
                        ' If reading the INI file fails, MyAWS stays empty and the URL is still
                        ' opened.
                        Dim TempSetup As New IniFile(Company & "\ScheduleRep.db")
                        MyAWS = Convert.ToString(TempSetup.ReadString(My.Resources.Online, "App", ""))
                        TempSetup = Nothing
                    Catch ex As Exception
                    End Try

                    Dim MyVersion As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                    ' The version parts are joined with no separator, so 2.1.15 becomes "2115".
                    Process.Start(My.Resources.Starthtml & BackupFileName & My.Resources.local & MyVersion.Major.ToString & MyVersion.Minor.ToString & MyVersion.Build.ToString & My.Resources.local3 & MyAWS)
                Catch ex As Exception
                End Try
            End If
        End If
        ' This runs on every call, even when no prompt was shown, so each call restarts the
        ' 5-minute window.
        LastCheckTime = Now
    End Sub
End Module
