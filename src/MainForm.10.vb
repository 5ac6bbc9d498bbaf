' Loads a schedule database when the main form starts a session, and then finishes the session's
' startup work. LoadScheduleData resets connections, filters and undo state, reads login settings
' from an INI file, and compares the program version with the one the database requires. It
' decides whether the user is logged in, then restores saved view settings and filters and calls
' LoadData. Logged-in sessions go on to run a pending import, delete old records, write a session
' log row and run a once-only file cleanup. Both paths end by refreshing menus, date picker,
' layout and status bar.
Imports System.IO
Imports JallaTo

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its pushed state is restored from ConfigValues(7) during load.
    ''' </summary>
    Friend WithEvents DetailsButton As ToolBarButton
    ''' <summary>
    ''' Its pushed state is restored from ConfigValues(8) during load.
    ''' </summary>
    Friend WithEvents EditButton As ToolBarButton
    ''' <summary>
    ''' Enabled only near the end of a logged-in load, after the import and before the old-record
    ''' cleanup.
    ''' </summary>
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer


    Private Sub LoadScheduleData()
        ' Existing connections are closed before the database is marked open, so nothing from a
        ' previous session carries over into this load.
        modSQL.Close_Connections()
        AppSettings.SetDatabaseOpen(True)
        AppSettings.SelectedIds = StringDecoder.DecodeString("", 62633)

        '*************************************************************************************************
        'Clear the filters before the schedule is loaded.
        '*************************************************************************************************
        modSQL.Filter_Event_SQL = ""
        modSQL.Filter_Resource_SQL = ""
        modSQL.FilterEventList.Clear()
        modSQL.FilterResourceList.Clear()
        AppSettings.DataFilePath = ""
        AppSettings.Caption = ""
        ' Dropping the undo table means no undo can reach back into a previously loaded schedule.
        modSQL.Global_DataTable_Undo = Nothing

        ' Stays False unless one of the login checks below passes; the branch after SkipLoad
        ' relies on this value.
        Dim loggedIn As Boolean = False

        '*************************************************************************************************
        'Read the login settings from the INI file.
        '*************************************************************************************************
        Dim ini As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        ' The third argument is the default returned when the key is absent. The login name and
        ' message are read only when the stored value matches the expected flag.
        If Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 59630), StringDecoder.DecodeString("", 58474), StringDecoder.DecodeString("", 60944))) = StringDecoder.DecodeString("", 61084) Then
            AppSettings.LoginNameValue = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 59630), StringDecoder.DecodeString("", 58386), ""))
            AppSettings.DisplayMessage = Convert.ToString(ini.ReadString(StringDecoder.DecodeString("", 59630), StringDecoder.DecodeString("", 62174), ""))
        End If
        ini = Nothing

        ' Everything below depends on IsDatabaseOpen as it stands after this sync.
        AppSettings.SyncDatabaseVersion()

        If AppSettings.IsDatabaseOpen() Then
            '*********************************************************************************************
            'Make sure this program is not older than the version the database requires.
            '*********************************************************************************************
            If (AppSettings.SettingValue(StringDecoder.DecodeString("", 62987)) & "").Length > 0 Then
                Dim requiredVersion As String = AppSettings.SettingValue(StringDecoder.DecodeString("", 62987)) & StringDecoder.DecodeString("", 57374)
                Dim requiredParts() As String = requiredVersion.Split("."c)
                ' Each version is reduced to major*10000 + minor*1000 + build, so 2.3.15 becomes
                ' 20000 + 3000 + 15 = 23015, and the two totals are then compared as integers.
                Dim requiredNumber As Integer = Convert.ToInt32(requiredParts(0)) * 10000 + Convert.ToInt32(requiredParts(1)) * 1000 + Convert.ToInt32(requiredParts(2)) * 1
                Dim installedVersion As String = Application.ProductVersion
                Dim installedParts() As String = installedVersion.Split("."c)
                Dim installedNumber As Integer = Convert.ToInt32(installedParts(0)) * 10000 + Convert.ToInt32(installedParts(1)) * 1000 + Convert.ToInt32(installedParts(2)) * 1
                If installedNumber < requiredNumber Then
                    MsgBox(StringDecoder.DecodeString("", 58420), MsgBoxStyle.Critical)
                    ' Jumping past the load leaves loggedIn False, so the not-logged-in branch
                    ' after SkipLoad runs.
                    GoTo SkipLoad
                End If
            End If

            ' When this setting matches the flag, cached entries are cleared and every view
            ' reapplies its texts and window titles.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 63712)) = StringDecoder.DecodeString("", 61084) Then
                AppSettings.Entries.Clear()
                ApplyControlTexts()
                _calendarView.ApplyMenuText()
                _filterState.RefreshReport()
                _eventListView.SetWindowTitle()
                _modeSettings.SetWindowTitle()
                _calendarView2.SetWindowTitle()
                _scheduleController.ApplyLocalizedText()
            End If

            '*********************************************************************************************
            'Determine if the user is logged in.
            '*********************************************************************************************
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 61855)) <> StringDecoder.DecodeString("", 61084) Then
                loggedIn = True
            Else
                If Len(AppSettings.LoginNameValue) > 0 Then
                    If AppSettings.DisplayPage >= 0 Then
                        loggedIn = True
                    Else
                        ShowOptionsDialog()
                        If AppSettings.DisplayPage >= 0 Then loggedIn = True
                    End If
                Else
                    ShowOptionsDialog()
                    If AppSettings.DisplayPage >= 0 Then loggedIn = True
                End If
            End If

            If loggedIn Then
                AppSettings.LoadTexts()
                _isLoaded = True
                Try
                    ' ConfigValues is read by position: 2 is the day offset, 4 the command
                    ' timeout, 3 an optional date number, and 5, 7 and 8 toolbar states.
                    _dayOffset = CShort(AppSettings.ConfigValues(2))
                    AppSettings.CommandTimeout = Convert.ToInt32(AppSettings.ConfigValues(4))
                    If IsNumeric(AppSettings.ConfigValues(3)) Then
                        ' A numeric ConfigValues(3) is turned into the starting date; anything
                        ' else falls back to today. LoadData runs in both cases.
                        DatePicker.Value = AppSettings.DateFromNumber(CDbl(AppSettings.ConfigValues(3)))
                        LoadData()
                    Else
                        DatePicker.Value = Today
                        LoadData()
                    End If
                    ExtraToolButton.Pushed = CBool(AppSettings.ConfigValues(5))
                    DetailsButton.Pushed = CBool(AppSettings.ConfigValues(7))
                    EditButton.Pushed = CBool(AppSettings.ConfigValues(8))

                    '*************************************************************************************
                    'Load the saved filters.
                    '*************************************************************************************
                    Dim filterForm As New ScheduleFilterForm()
                    ' Filters are layered: a fixed file first, then the file named in
                    ' ConfigValues(9) if it exists. The per-item file built from ConfigValues(14)
                    ' is tried last, and only while DataFilePath, cleared at the start, is still
                    ' empty.
                    filterForm.LoadFile(StringDecoder.DecodeString("", 60743), True, False)
                    If File.Exists(AppSettings.ConfigValues(9)) Then filterForm.LoadFile(AppSettings.ConfigValues(9), True, False)
                    If Len(AppSettings.DataFilePath) = 0 Then
                        If File.Exists(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60375) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694)) Then filterForm.LoadFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60375) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694), True, True)
                    End If
                    filterForm.Dispose()

                    ' The filter button shows pushed whenever either filter list holds at least
                    ' one entry after loading.
                    If modSQL.FilterResourceList.Count > 0 Or modSQL.FilterEventList.Count > 0 Then
                        FilterButton.Pushed = True
                    Else
                        FilterButton.Pushed = False
                    End If
                    _scheduleController.SelectFilter(AppSettings.DataFilePath)
                Catch ex As Exception
                    MsgBox(StringDecoder.DecodeString("", 57992) & Err.Description, MsgBoxStyle.OkOnly)
                End Try
                _isLoaded = False
                UpdateLayout(True)
                RefreshView()
            End If
        End If

SkipLoad:
        If Not loggedIn Then
            ' Without a login, the command timeout is set to 9 and the layout is updated with
            ' False.
            AppSettings.CommandTimeout = 9
            UpdateLayout(False)
        Else
            ' When this INI flag is set, one setting and two INI values are blanked and the cache
            ' is reloaded. The flag is cleared along with them, so this runs once.
            If AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63106)) = StringDecoder.DecodeString("", 61084) Then
                AppSettings.SettingValue(StringDecoder.DecodeString("", 61376)) = ""
                AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63106)) = ""
                AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59397)) = ""
                AppSettings.ReloadCache(False)
            End If

            '*********************************************************************************************
            'Run the import that was passed in.
            '*********************************************************************************************
            If Len(_currentUser) > 0 Then
                ' In Lite mode, the import runs only if the uppercased name starts with one of two
                ' allowed two-character prefixes; other names get an information message instead.
                If modSQL.IS_Lite And Mid(UCase(_currentUser), 1, 2) <> StringDecoder.DecodeString("", 59004) And Mid(UCase(_currentUser), 1, 2) <> StringDecoder.DecodeString("", 63067) Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58796), StringDecoder.DecodeString("", 62926), "", "", ""), MsgBoxStyle.Information, StringDecoder.DecodeString("", 58085))
                Else
                    Dim progress As New ProgressForm()
                    progress.Caption = _currentUser
                    progress.RunImport(True, True, False, False, True)
                    progress.Dispose()
                    RefreshView()
                End If
            End If

            RefreshTimer.Enabled = True
            _selectedColumn = 5

            '*********************************************************************************************
            'Remove the old records.
            '*********************************************************************************************
            Try
                Dim keepDays As String = "" & AppSettings.SettingValue(StringDecoder.DecodeString("", 61558))
                ' A keepDays value equal to the sentinel skips deletion, and a non-numeric value
                ' is replaced by a default. With keepDays = 30, the cutoff is 30 days before now,
                ' formatted into the delete statement.
                If keepDays <> StringDecoder.DecodeString("", 61277) Then
                    If Not IsNumeric(keepDays) Then keepDays = StringDecoder.DecodeString("", 62558)
                    Dim deleteSql As String = StringDecoder.DecodeString("", 62795)
                    Dim cutOffDate As DateTime = DateAdd(DateInterval.Day, 0 - CInt(keepDays), Now)
                    Dim sql As String = deleteSql & cutOffDate.ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 63562)
                    ' For SQL Server, the statement's trailing text is swapped for a different
                    ' ending.
                    If modSQL.Using_SQL_Server Then sql = sql.Replace(StringDecoder.DecodeString("", 63562), StringDecoder.DecodeString("", 62043))
                    modSQL.SQL_Write_DataSet("", sql, Nothing, Nothing, False)
                End If
            Catch ex As Exception
                MsgBox(StringDecoder.DecodeString("", 57587) & Err.Description, MsgBoxStyle.OkOnly)
            End Try

            '*********************************************************************************************
            'Write the session to the log table.
            '*********************************************************************************************
            Try
                Dim sessionName As String = ""
                ' A failure while reading the user name is ignored. The empty name then falls back
                ' to the product name on the next line.
                Try
                    Dim reader As New SessionInfoReader()
                    sessionName = reader.GetUpperUserName()
                    reader = Nothing
                    sessionName = sessionName.Replace(StringDecoder.DecodeString("", 57386), StringDecoder.DecodeString("", 61491))
                    If sessionName <> "" Then sessionName = StringDecoder.DecodeString("", 61553) & sessionName
                Catch ex As Exception
                End Try
                If sessionName = "" Then sessionName = Reporting.Product.Name.ToString()
                Dim connectionName As String = ""
                ' The log row joins host name, session name and version with a separator into one
                ' quoted value, then adds subject with host name and the current timestamp.
                ' AddSingleQuotes is applied to the two text values.
                Dim logSql As String = StringDecoder.DecodeString("", 60428) & _
                    AppSettings.AddSingleQuotes(Reporting.Host.Name.ToString() & StringDecoder.DecodeString("", 60875) & sessionName & StringDecoder.DecodeString("", 60875) & GetVersionString()) & _
                    StringDecoder.DecodeString("", 62315) & _
                    AppSettings.AddSingleQuotes(AppSettings.Subject & StringDecoder.DecodeString("", 57628) & AppSettings.HostName) & _
                    StringDecoder.DecodeString("", 62315) & _
                    Now.ToString(StringDecoder.DecodeString("", 58511)) & _
                    StringDecoder.DecodeString("", 59676)
                modSQL.SQL_Write_DataSet(connectionName, logSql, Nothing, Nothing, False)
            Catch ex As Exception
            End Try

            ' _hasRunStartupCheck keeps DeleteOldFiles from running more than once per form
            ' instance; nothing in this method resets it.
            If Not _hasRunStartupCheck And AppSettings.IniValue(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 63474)) = StringDecoder.DecodeString("", 61084) Then
                _hasRunStartupCheck = True
                DeleteOldFiles()
            End If
        End If

        ' Everything from here runs on both the logged-in and the not-logged-in path.
        _currentUser = ""
        UpdateMenuState()
        LoadRecentMenu()
        UpdateDatePicker()
        UpdateLayout()
        UpdateStatusBar()
        AppSettings.IsConnectionValid(False) = False
    End Sub

    Private Function GetVersionString() As String
        Dim version As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        Return version.Major.ToString() & StringDecoder.DecodeString("", 59042) & version.Minor.ToString() & StringDecoder.DecodeString("", 59042) & version.Build.ToString()
    End Function

End Class
