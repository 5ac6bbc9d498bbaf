' Runs the main form's startup. It shows a splash form, checks that numbers parse under the
' current culture, and can offer to write regional values to the registry. It then reads the
' license status through a LicenseForm and may open browser pages built from INI values and the
' assembly version. After that it loads settings, the time-zone menu and the saved window
' placement, and embeds the child forms into the split containers. Finally it reads command-line
' switches into AppSettings and the form's private flags, then chooses which tabs to load. The
' registry-failure path jumps straight to the CloseSplash label, where the splash is closed and
' disposed.
Option Strict Off
Option Explicit On
Imports System.Globalization
Imports Microsoft.Win32
Imports JallaTo

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs once on Load. The order matters: the culture fix comes before any parsing,
    ''' _isUpdatingMenus is set before the license dialogs, and each child form is made
    ''' non-top-level before it is added to a panel.
    ''' </summary>
    Private Sub HandleLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' When logging is enabled, a message box acts as a visible trace point before startup
        ' continues.
        If AppSettings.IsLoggingEnabled = True Then
            MsgBox(StringDecoder.DecodeString("", 57552), MsgBoxStyle.OkOnly)
        End If

        ' Stores the load time as a string in the current culture's default date-time format.
        AppSettings.LogFilePath2 = Now.ToString

        Dim q As New SplashForm2
        q.Show()
        ' Refresh paints the splash right away, because this handler holds the UI thread until
        ' startup finishes.
        q.Refresh()
        Try
            ' With Option Strict Off, assigning these strings to an Integer and a Double does a
            ' culture-sensitive conversion. If either conversion throws, the catch installs a
            ' writable copy of the current culture that uses "." for decimals and "," for
            ' grouping.
            Dim f1 As Integer = StringDecoder.DecodeString("", 60944)
            Dim f2 As Double = StringDecoder.DecodeString("", 58982)
        Catch ex As Exception
            Dim CultureName As String = System.Globalization.CultureInfo.CurrentCulture.Name
            Dim NewCulture As New CultureInfo(CultureName, True)
            Application.CurrentCulture = NewCulture
            ' The separators are changed after the culture is assigned. This still takes effect
            ' because the application holds the same CultureInfo object, which is writable when
            ' created with New.
            NewCulture.NumberFormat.NumberDecimalSeparator = "."
            NewCulture.NumberFormat.NumberGroupSeparator = ","

        End Try
        Dim iVal As Integer
        Try
            ' Val reads numbers with "." as the decimal mark whatever the culture. Any exception
            ' in this block is treated as a missing regional registry entry.
            iVal = Val(StringDecoder.DecodeString("", 60944))
            Dim f2 As Double = Val(StringDecoder.DecodeString("", 58982))
        Catch ex As Exception
            ' If the user answers No, nothing is written to the registry, but the exit message
            ' below is still shown.
            If MsgBox("Your computer does not have the following registry entry:" & vbNewLine & vbNewLine & "Required Value:  HKEY_CURRENT_USER\Control Panel\International" & vbNewLine & vbNewLine & "This is required to run JallaTo!  Do you want to fix this automatically?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    ' 1st use current user 
                    Dim k As Microsoft.Win32.RegistryKey
                    k = Microsoft.Win32.Registry.CurrentUser
                    ' Create the new subkey 
                    Dim tk As Microsoft.Win32.RegistryKey
                    ' CreateSubKey opens the subkey if it already exists and creates it otherwise,
                    ' returning a key that can be written to.
                    tk = k.CreateSubKey(StringDecoder.DecodeString("", 63527))
                    tk.SetValue(StringDecoder.DecodeString("", 58305), "")
                    tk.SetValue("iDate", ".")
                    tk.SetValue("sDate", ",")
                    tk.SetValue("sDecimal", ".")
                    tk.SetValue("sThousand", ",")
                Catch ex1 As Exception
                    ' A failure while writing the values reports the error and closes the form,
                    ' then execution falls through to the exit message below.
                    MsgBox("There was an error setting the registry.  Must close.")
                    Me.Close()
                End Try
            End If
            ' Whether or not the registry write succeeded, the user is told the program will quit,
            ' and the GoTo skips all remaining startup and goes straight to the splash cleanup.
            MsgBox("JallaTo! cannot run without the above registry entry.  The program will now quit.")
            Me.Close()
            GoTo CloseSplash
        End Try
        Try
            Dim tk As RegistryKey
            ' If the subkey is missing, tk is Nothing and GetValue throws. The empty catch
            ' swallows that, so this first-day-of-week check only ever warns and never blocks
            ' startup.
            tk = Registry.CurrentUser.OpenSubKey(StringDecoder.DecodeString("", 63238))
            If CStr(tk.GetValue("iFirstDayOfWeek")) = StringDecoder.DecodeString("", 60944) Then
                MsgBox("Please set the operating system regional setting for first day of week to Sunday.")
            End If
        Catch ex As Exception
        End Try

        Dim g As Graphics = CreateGraphics()
        ' Caches the horizontal DPI of the form's drawing surface in _dpi.
        _dpi = g.DpiX

        ' This early pass only looks for /COMCONSOLE, because _isUpdatingMenus must be set before
        ' the license warning dialogs further down. The full argument pass later repeats this
        ' check.
        If Reporting.Arguments.CommandLineArgs.Count > 0 Then
            For v_index As Integer = 0 To Reporting.Arguments.CommandLineArgs.Count - 1
                If Reporting.Arguments.CommandLineArgs(v_index).ToString.Trim = "/COMCONSOLE" Then
                    _isUpdatingMenus = True
                End If
            Next
        End If
        ' A missing or unparseable stored date is seeded with the current time, so the read and
        ' the DateDiff below succeed. On a first run this gives a difference of 0 days.
        If IsDate(AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "DateLastMaxMind")) = False Then
            AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "DateLastMaxMind") = Now().ToString(StringDecoder.DecodeString("", 60637))
        End If
        Dim dad As Date = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "DateLastMaxMind")
        ' Counts whole days since the stored date. For example, a date stored three days ago gives
        ' 3, which is greater than 1 and leads to the prompt in the AllowEmptyValues branch when
        ' iVersion is not negative.
        Dim iDateDiff As Long = DateDiff(DateInterval.Day, dad, Now)
        Try
            'get the latest mindmax
            Dim x As New LicenseForm
            Dim iVersion As Long
            ' iVersion starts at 0 and is passed to RefreshLicenseStatus. Its value afterwards
            ' decides which of the dialog branches below runs.
            x.RefreshLicenseStatus(iVersion, "jallato")
            ' An empty stored Version under AllowEmptyValues opens one page. A stored Version that
            ' differs from hklm_current_version opens another. Both branches then copy
            ' hklm_current_version into Version, so the page opens only once per version change.
            If AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "Version") = "" And AppSettings.AllowEmptyValues Then
                Try
                    Dim f1 As New IniFile(AppSettings.Company & StringDecoder.DecodeString("", 61016))
                    Dim hd As String = System.Convert.ToString(f1.ReadString("hidden", "hd", ""))
                    f1 = Nothing
                    Dim ver As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                    ' The URL pieces are joined with no separator. iVersion is converted to text
                    ' implicitly when placed in the String array. Any failure to start the browser
                    ' is ignored.
                    Dim abc() As String = New String() {"http://www.vendor.example/", AppSettings.BackupFileName, StringDecoder.DecodeString("", 60982), ver.Major.ToString, ver.Minor.ToString, ver.Build.ToString, "&ValidationCode=", hd, "&machine=", iVersion, StringDecoder.DecodeString("", 59834), AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "DateLastMaxMind"), "&computername=", AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "CompanyName")}
                    Process.Start(Join(abc, ""))
                Catch ex As Exception

                End Try
                AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "Version") = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "hklm_current_version")
            ElseIf AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "Version") <> AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "hklm_current_version") Then
                Try
                    Dim f1 As New IniFile(AppSettings.Company & StringDecoder.DecodeString("", 61016))
                    Dim hd As String = System.Convert.ToString(f1.ReadString("hidden", "hd", ""))
                    f1 = Nothing
                    Dim ver As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                    Dim abc() As String = New String() {"http://www.vendor.example/", AppSettings.BackupFileName, StringDecoder.DecodeString("", 62271), ver.Major.ToString, ver.Minor.ToString, ver.Build.ToString, "&ValidationCode=", hd, "&machine=", iVersion, StringDecoder.DecodeString("", 59834), AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "DateLastMaxMind"), "&computername=", AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "CompanyName")}
                    Process.Start(Join(abc, ""))
                Catch ex As Exception

                End Try
                AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "Version") = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "hklm_current_version")
            End If
            ' Under AllowEmptyValues, a negative iVersion gives one Yes/No prompt. Otherwise a
            ' stored date more than one day old gives a different prompt. Only a Yes answer opens
            ' a page.
            If AppSettings.AllowEmptyValues Then
                If iVersion < 0 Then
                    If MessageBox.Show(StringDecoder.DecodeString("", 58453), "JallaTo!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Try
                            Dim ver As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                            Dim abc() As String = New String() {"http://www.vendor.example/", AppSettings.BackupFileName, StringDecoder.DecodeString("", 63242), ver.Major.ToString, ver.Minor.ToString, ver.Build.ToString, "&machine=", iVersion, StringDecoder.DecodeString("", 59834), AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "DateLastMaxMind"), "&computername=", AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "CompanyName")}
                            Process.Start(Join(abc, ""))
                        Catch ex As Exception

                        End Try
                    End If
                ElseIf iDateDiff > 1 Then
                    If MessageBox.Show(StringDecoder.DecodeString("", 61406), "JallaTo!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Try
                            Dim ver As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                            Dim abc() As String = New String() {"http://www.vendor.example/", AppSettings.BackupFileName, StringDecoder.DecodeString("", 58902), ver.Major.ToString, ver.Minor.ToString, ver.Build.ToString, "&machine=", iVersion, StringDecoder.DecodeString("", 59834), AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "DateLastMaxMind"), "&computername=", AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "CompanyName")}
                            Process.Start(Join(abc, ""))
                        Catch ex As Exception

                        End Try
                    End If
                End If
            Else
                ' This branch is skipped entirely in /COMCONSOLE mode.
                If _isUpdatingMenus = False Then
                    ' Only these license codes raise the warning. For example, 0 or 31 match
                    ' through <= 31, 40 matches exactly, and 33 or 41 match nothing, so no dialog
                    ' appears.
                    If iVersion <= 31 Or iVersion = 40 Or iVersion = 48 Or iVersion = 56 Or iVersion = 64 Then
                        ' The warning text embeds the numeric code. Yes opens a support page, and
                        ' No leads to the offer of the full version.
                        If MessageBox.Show(StringDecoder.DecodeString("", 62189) & iVersion & StringDecoder.DecodeString("", 60602), "JallaTo!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                            Try
                                Dim f1 As New IniFile(AppSettings.Company & StringDecoder.DecodeString("", 61016))
                                Dim hd As String = System.Convert.ToString(f1.ReadString("hidden", "hd", ""))
                                f1 = Nothing
                                Dim ver As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                                If IS_Pro Then
                                    ' The support URL carries the error code, the page number
                                    ' setting, the hidden validation value read from the company
                                    ' INI file, the stored date and the company name.
                                    Dim abc() As String = New String() {"http://www.vendor.example/", AppSettings.BackupFileName, "/Support.aspx?version=", ver.Major.ToString, ver.Minor.ToString, ver.Build.ToString, "&prov_adapt_err=1&errorcode=", iVersion, "&usergroupid=", AppSettings.PageNumber, "&ValidationCode=", hd, StringDecoder.DecodeString("", 59834), AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "DateLastMaxMind"), "&computername=", AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "CompanyName")}
                                    Process.Start(Join(abc, ""))
                                Else
                                    Dim abc() As String = New String() {"http://www.vendor.example/", AppSettings.BackupFileName, "/Support.aspx?version=", ver.Major.ToString, ver.Minor.ToString, ver.Build.ToString, "&prov_adapt_err=1&errorcode=", iVersion, "&usergroupid=", AppSettings.PageNumber, "&ValidationCode=", hd, StringDecoder.DecodeString("", 59834), AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "DateLastMaxMind"), "&computername=", AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "CompanyName")}
                                    Process.Start(Join(abc, ""))
                                End If
                            Catch ex As Exception
                                ' Unlike the other browser launches, a failure here is reported to
                                ' the user, with Err.Description appended to the message.
                                MsgBox("There was an error launching your browser.  Please launch a browser and go to http://www.vendor.example/jallato/ for support." & Err.Description)
                            End Try
                        Else
                            If MessageBox.Show("Do you want to get the full version now?", "JallaTo!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Try
                                    Dim f1 As New IniFile(AppSettings.Company & StringDecoder.DecodeString("", 61016))
                                    Dim hd As String = System.Convert.ToString(f1.ReadString("hidden", "hd", ""))
                                    f1 = Nothing
                                    Dim ver As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                                    Dim os As String = StringDecoder.DecodeString("", 57580)
                                    ' The pieces are joined into os, which is then appended as the
                                    ' panel parameter of the redirect URL.
                                    Dim abc() As String = New String() {os, StringDecoder.DecodeString("", 62628), hd, "&errorcode=", AppSettings.PageNumber, "&iok=", IS_Pro, StringDecoder.DecodeString("", 58322), ver.Major.ToString, ver.Minor.ToString, ver.Build.ToString, StringDecoder.DecodeString("", 59505)}
                                    os = Join(abc, "")
                                    hd = hd.Replace("/provisional/", "/full/")
                                    Process.Start("http://www.vendor.example/secure/redir.aspx?panel=" & os)
                                Catch ex As Exception
                                    MsgBox(StringDecoder.DecodeString("", 62810) & Err.Description)
                                End Try
                            End If
                        End If

                    End If
                End If
            End If
            ' The license form is disposed only after every branch has finished using iVersion. If
            ' an exception is thrown earlier in this block, control jumps to the outer catch and
            ' this line is skipped.
            x.Dispose()

            ' This is another trace message that appears only when logging is enabled.
            If AppSettings.IsLoggingEnabled Then MsgBox("Now is going to ask to check for the latest version.")

            ' Settings are loaded here, before the time-zone menu is built and before the window
            ' placement and tabs are read.
            Call AppSettings.LoadSettings()
            If AppSettings.IsLoggingEnabled Then MsgBox("Just returned from coldstart and now is going to load the timezones.")
            Try

                ' The dropdown is rebuilt from the table's rows that match the filter, sorted by
                ' property in ascending order. If the table is Nothing, the menu stays empty,
                ' showing only the "Timezone:" caption.
                TimeZoneButton.DropDownItems.Clear()
                TimeZoneButton.Text = "Timezone:"
                If Global_DataTable_TimeZones Is Nothing = False Then
                    Dim row As Data.DataRow
                    TimeZoneButton.DropDownItems.Clear()
                    For Each row In Global_DataTable_TimeZones.Select(StringDecoder.DecodeString("", 59799), "property asc")
                        Me.TimeZoneButton.DropDownItems.Add(CStr(row("property")))
                    Next
                End If
                ' The saved time zone is selected first. Any saved value that is non-empty and
                ' differs from the comparison string then triggers the warning to pick a valid
                ' zone.
                Dim fg As String = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 60861))
                SelectTimeZone(fg)
                If fg <> "" And fg <> StringDecoder.DecodeString("", 60944) Then MsgBox("It appears you had accidentally selected a wrong (non-standard) time-zone.  Please go to the tools menu and select preferences...  Choose a valid entry under the timezone dropdown (highlighted in red).", MsgBoxStyle.Exclamation)

            Catch ex As Exception
                ' Errors while building the time-zone menu are reported, but startup continues.
                MsgBox("There was an error loading tz's :" & Err.Description)
            End Try

            ' The placement values Maximized, Automatic or any unrecognized value all maximize the
            ' window. Only the one value compared in the second branch restores saved bounds, with
            ' defaults used for missing keys.
            Dim q4 As New IniFile(AppSettings.AppDataDirectory & "\screen.ini")
            Dim sMAIN_MISC01 As String = q4.ReadString("MAIN", "MISC01", "Maximized")
            If sMAIN_MISC01 = "Maximized" Or sMAIN_MISC01 = "Automatic" Then
                WindowState = FormWindowState.Maximized
            ElseIf sMAIN_MISC01 = StringDecoder.DecodeString("", 60944) Then
                ' Convert.ToInt16 throws on text that is not numeric or is larger than 32767. That
                ' exception reaches the outer catch, which reports an error and closes the form.
                Me.Top = System.Convert.ToInt16(q4.ReadString("MAIN", "AbsoluteTop", StringDecoder.DecodeString("", 62368)))
                Me.Width = System.Convert.ToInt16(q4.ReadString("MAIN", "WindowWidth", StringDecoder.DecodeString("", 57476)))
                Me.Height = System.Convert.ToInt16(q4.ReadString("MAIN", "WindowHeight", StringDecoder.DecodeString("", 60948)))
                Me.Left = System.Convert.ToInt16(q4.ReadString("MAIN", "AbsoluteLeft", StringDecoder.DecodeString("", 62368)))
            Else
                WindowState = FormWindowState.Maximized
            End If
            q4 = Nothing

            ' _isStartupDone is True only while the child forms are being reconfigured, and it is
            ' cleared again before they are added to panels.
            _isStartupDone = True
            ' A Form can be added to another control's Controls collection only after TopLevel is
            ' set to False. Dock Fill then makes each child form fill its panel.
            _calendarView.TopLevel = False
            _calendarView.Dock = DockStyle.Fill
            _eventListView.TopLevel = False
            _eventListView.Dock = DockStyle.Fill
            _modeSettings.TopLevel = False
            _modeSettings.Dock = DockStyle.Fill
            _calendarView2.TopLevel = False
            _calendarView2.Dock = DockStyle.Fill
            _scheduleView.TopLevel = False
            _scheduleView.Dock = DockStyle.Fill
            _filterState.TopLevel = False
            _filterState.Dock = DockStyle.Fill
            _scheduleController.TopLevel = False
            _scheduleController.Dock = DockStyle.Fill
            _isStartupDone = False
            ' All five forms fill Panel1 and overlap. Controls.Add puts each new control behind
            ' the earlier ones, so _scheduleView, added first, sits in front.
            MainSplitContainer.Panel1.Controls.Add(_scheduleView)
            MainSplitContainer.Panel1.Controls.Add(_calendarView)
            MainSplitContainer.Panel1.Controls.Add(_eventListView)
            MainSplitContainer.Panel1.Controls.Add(_modeSettings)
            MainSplitContainer.Panel1.Controls.Add(_calendarView2)
            MainSplitContainer.Panel2.Controls.Add(_filterState)
            ContentSplitContainer.Panel2.Controls.Add(_scheduleController)

            ' Non-top-level forms start hidden, so each one must be shown explicitly.
            _scheduleView.Show()
            _calendarView.Show()
            _eventListView.Show()
            _modeSettings.Show()
            _calendarView2.Show()
            _filterState.Show()
            _scheduleController.Show()
            Try
                ' Sets Panel2's width to about the calendar width plus 10 pixels. For example, a
                ' 1200-pixel container with a 220-pixel calendar gives a splitter distance of 970.
                ' An out-of-range distance throws, and the empty catch ignores it.
                ContentSplitContainer.SplitterDistance = ContentSplitContainer.Width - _scheduleController.Calendar.Width - 10

            Catch ex As Exception

            End Try

            ' Fills the recent-files menu before the tabs are loaded.
            Call LoadRecentMenu()

            ' Prefix switches use InStr to find the prefix and Mid to take the rest, counting from
            ' 1. "/EXPORTCAL=" is 11 characters, so Mid from 12 returns everything after it. The
            ' same rule gives 16 for "/OPENSINGLETAB=" and 13 for "/SHOWCALURL=".
            If Reporting.Arguments.CommandLineArgs.Count > 0 Then
                For v_index As Integer = 0 To Reporting.Arguments.CommandLineArgs.Count - 1
                    ' Any argument that contains "WLIST:mail" anywhere becomes DefaultLabel in
                    ' full. If several arguments match, the last one wins.
                    If InStr(Reporting.Arguments.CommandLineArgs(v_index).ToString, "WLIST:mail") > 0 Then
                        AppSettings.DefaultLabel = Reporting.Arguments.CommandLineArgs(v_index).ToString
                    End If
                    If Reporting.Arguments.CommandLineArgs(v_index).ToString.Trim = "/START" Then
                        AppSettings.IsTraceEnabled = True
                    End If
                    If Reporting.Arguments.CommandLineArgs(v_index).ToString.Trim = "/SHOWTAB" Then
                        _isFullScreen = True
                    End If
                    If Reporting.Arguments.CommandLineArgs(v_index).ToString.Trim = "/COMCONSOLE" Then
                        _isUpdatingMenus = True
                    End If
                    If InStr(Reporting.Arguments.CommandLineArgs(v_index).ToString.Trim, "/EXPORTCAL=") > 0 Then
                        AppSettings.LoginNameValue = Mid(Reporting.Arguments.CommandLineArgs(v_index).ToString, 12)
                    End If
                    If InStr(Reporting.Arguments.CommandLineArgs(v_index).ToString.Trim, "/IMPORTCAL=") > 0 Then
                        AppSettings.DisplayMessage = Mid(Reporting.Arguments.CommandLineArgs(v_index).ToString, 12)
                    End If
                    If InStr(Reporting.Arguments.CommandLineArgs(v_index).ToString.Trim, "/OPENSINGLETAB=") > 0 Then
                        _currentUser = Mid(Reporting.Arguments.CommandLineArgs(v_index).ToString, 16)
                    End If
                    If InStr(Reporting.Arguments.CommandLineArgs(v_index).ToString.Trim, "/SHOWCALURL=") > 0 Then
                        _currentFilePath = Mid(Reporting.Arguments.CommandLineArgs(v_index).ToString, 13)
                    End If
                    If Reporting.Arguments.CommandLineArgs(v_index).ToString.Trim = "/SHOWOPENCALDIALOG" Then
                        _isDraggingEvent = True
                    End If
                    If Reporting.Arguments.CommandLineArgs(v_index).ToString.Trim = "/COMACCESS" Then
                        _isSearching = True
                    End If
                Next
                ' DefaultLabel survives only if it names an existing file. It is then looked up in
                ' sections OPTSTART0 to OPTSTART20 of mainwnds.ini, and a match replaces it with
                ' the section index. For example, a match in OPTSTART3 makes DefaultLabel "3".
                If System.IO.File.Exists(AppSettings.DefaultLabel) = False Then
                    AppSettings.DefaultLabel = ""
                Else
                    If System.IO.File.Exists(AppSettings.AppDataDirectory & "\mainwnds.ini") = True Then
                        Dim f1 As New IniFile(AppSettings.AppDataDirectory & "\mainwnds.ini")
                        Dim i As Integer
                        For i = 0 To 20
                            If f1.ReadString(("OPTSTART") & i, "IFILENAME", "") <> "" Then

                                If AppSettings.DefaultLabel = f1.ReadString(("OPTSTART") & i, "IFILENAME", "") Then

                                    AppSettings.DefaultLabel = i
                                    Exit For
                                End If
                            End If
                        Next
                        f1 = Nothing
                    End If
                End If
            End If
            ' A numeric DefaultLabel loads that saved tab set. Any other non-empty value loads
            ' tabs with -1 and then opens it as a database file. An empty value loads tab set 0.
            If Len(AppSettings.DefaultLabel) > 0 Then
                If IsNumeric(AppSettings.DefaultLabel) = True Then
                    LoadTabs(CShort(AppSettings.DefaultLabel))
                Else
                    If Len(AppSettings.DefaultLabel) > 0 Then
                        LoadTabs(-1)
                        OpenDatabaseFile(AppSettings.DefaultLabel)
                    Else
                        LoadTabs(0)

                    End If

                End If
            Else
                LoadTabs(0)

            End If
            ' If no tab could be loaded, the user is offered the chance to create a new source.
            If MainTabs.TabCount = 0 Then

                If MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 60096), StringDecoder.DecodeString("", 62453), "", "", ""), "JallaTo!", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    Call CreateNewSource(True)
                End If
            End If

        Catch ex As Exception
            ' Any exception in the block above is reported and the form is closed. Execution then
            ' continues past the catch, so the splash is still cleaned up below.
            MsgBox("There was an error loading the tabs :" & Err.Description)
            Close()
        End Try

        ' The Database INI value "Logging" switches on Log_SQL.
        If AppSettings.IniValue(StringDecoder.DecodeString("", 59046), "Database") = "Logging" Then
            Log_SQL = True
        End If
' This is the target of the GoTo on the registry-failure path and is also reached normally. The
' splash is closed here and then disposed.
CloseSplash:
        q.Close()

        q.Dispose()

    End Sub
End Class
