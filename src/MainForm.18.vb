' Partial MainForm handling the startup licence-seat check and the new-version prompt, plus small
' menu handlers and accessors that forward to other members of the form. RunStartupCheck calls
' RegisterMachine first. On False it logs a row through SQL_Write_DataSet, shows a message, opens
' a web page built from version.txt and the assembly version, and closes the form. On True it
' compares version.txt with ProductVersion and may launch Updates.exe and close. RegisterMachine
' records the current user or machine in the UserNames setting and the users table while seats
' remain, and ShowOptionsDialog runs a modal dialog whose confirmation sets SelectedIds and
' refreshes the view.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "Variables"


#End Region


#Region "Methods"
    Private Sub RunStartupCheck()

        Dim licenseText As String = ""

        If Not RegisterMachine(licenseText) Then

            ' Failures of this logging write are swallowed, so the message and the browser launch
            ' still run.
            Try
                Dim resultText As String = ""
                JallaTo.modSQL.SQL_Write_DataSet(resultText, "" & AppSettings.QuoteSql(AppSettings.Recipient & " " & AppSettings.Subject) & ", " & Now.ToString("") & "", Nothing, Nothing, False)
            Catch ex As Exception

            End Try

            MessageBox.Show("", "System Updates", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Try
                Dim organization As String
                organization = ""
                ' Company is prepended with no separator added, so it must already end with one
                ' for the path to point inside that folder.
                Dim versionFile As New IniFile(AppSettings.Company & "version.txt")
                organization = Convert.ToString(versionFile.ReadString("Version", "Version", ""))
                versionFile = Nothing
                ' The version parts are joined with no dots, so 2.1.5 is sent as "215".
                Dim appVersion As Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
                ' When IsPrinting is True the module is "S" followed by CStr of the flag;
                ' otherwise the fixed "S_x64" is sent.
                If AppSettings.IsPrinting = True Then
                    System.Diagnostics.Process.Start("https://vendor.example/Redirect_To_Web_Site.aspx?Product=" & AppSettings.BackupFileName & "&Module=S" & CStr(AppSettings.IsPrinting) & "&Version=" & appVersion.Major.ToString & appVersion.Minor.ToString & appVersion.Build.ToString & "&Org=" & organization)
                Else
                    System.Diagnostics.Process.Start("https://vendor.example/Redirect_To_Web_Site.aspx?Product=" & AppSettings.BackupFileName & "&Module=S_x64&Version=" & appVersion.Major.ToString & appVersion.Minor.ToString & appVersion.Build.ToString & "&Org=" & organization)
                End If
            Catch ex As Exception

            End Try

            ' IsVerbose2 is set before every Close in this method.
            AppSettings.IsVerbose2 = True
            Close()

        Else

            Try 'Warn user of new version if there is a new version
                ' Both Updates.exe and version.txt must exist, or no comparison is made.
                If System.IO.File.Exists(AppSettings.Company & "Updates.exe") = True Then
                    If System.IO.File.Exists(AppSettings.Company & "version.txt") = True Then
                        Dim isCorporate As Boolean = False
                        ' The text is uppercased so the CORPORATE and PROFESSIONAL markers match
                        ' in any case, and both are stripped before the dotted number is split.
                        Dim onlineText As String = UCase(System.IO.File.ReadAllText(AppSettings.Company & "version.txt"))
                        If onlineText.Contains("CORPORATE") Then
                            isCorporate = True
                        End If
                        onlineText = onlineText.Replace("CORPORATE", "")
                        onlineText = onlineText.Replace("PROFESSIONAL", "")
                        Dim localParts As String()
                        Dim onlineParts As String()
                        Dim majorPart, minorPart, buildPart As String
                        ' ProductVersion needs at least three dot-separated parts; fewer raises an
                        ' exception that the Catch below reports.
                        localParts = Application.ProductVersion.Split("."c)
                        majorPart = localParts(0)
                        minorPart = localParts(1)
                        buildPart = localParts(2)
                        ' Weights are 10000, 1000 and 1; for example 2.3.15 gives 20000 + 3000 +
                        ' 15 = 23015, and an online 2.4.0 gives 24000, which triggers the upgrade.
                        Dim localVersion As Integer = (Convert.ToInt32(localParts(0)) * 10000) + (Convert.ToInt32(localParts(1)) * 1000) + (Convert.ToInt32(localParts(2)) * 1)
                        onlineParts = onlineText.Split("."c)
                        ' After stripping, "CORPORATE2.4.0" becomes "2.4.0"; Convert.ToInt32
                        ' accepts surrounding whitespace, so a trailing newline in the file is
                        ' tolerated.
                        Dim onlineVersion As Integer = (Convert.ToInt32(onlineParts(0)) * 10000) + (Convert.ToInt32(onlineParts(1)) * 1000) + (Convert.ToInt32(onlineParts(2)) * 1)
                        If onlineVersion > localVersion Then
                            ' Corporate copies upgrade with only an OK notice, and other copies
                            ' get a Yes/No choice; answering No leaves the form open.
                            If isCorporate Then
                                MessageBox.Show("There is a new version available, you are about to be upgraded.", "System Updates", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                System.Diagnostics.Process.Start(AppSettings.Company & "Updates.exe")
                                AppSettings.IsVerbose2 = True
                                Me.Close()
                            Else
                                If MessageBox.Show("There is a new version of JallaTo available." & Chr(13) & "Would you like to install it now?", "System Updates", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    System.Diagnostics.Process.Start(AppSettings.Company & "Updates.exe")
                                    AppSettings.IsVerbose2 = True
                                    Me.Close()
                                End If
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                MsgBox("Error comparing local and online versions" & Err.Description)
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Returns True on every path except the two seat-limit checks; licenseValue is filled by the
    ''' LicenseForm and may be replaced with "New User".
    ''' </summary>
    Private Function RegisterMachine(ByRef licenseValue As String) As Boolean

        Dim licenseStatus As Long
        Dim licenseCheck As New LicenseForm
        Dim userCount As Integer
        Dim licensedName As String
        Dim userNames As String
        Dim userList As String()
        Dim machineName As String

        ' Only licenseValue is used afterwards, so the form is disposed straight after the status
        ' is read.
        licenseCheck.RefreshLicenseStatus(licenseStatus, licenseValue)
        licenseCheck.Dispose()

        ' A non-numeric licence value, or AllowEmptyValues being True, skips seat tracking and
        ' returns True.
        If IsNumeric(licenseValue) And AppSettings.AllowEmptyValues = False Then
            userCount = CInt(licenseValue)
            ' For 0 or any value above 999, a user name from the session reader turns this into a
            ' single seat; without one, userCount stays out of range and the check below returns
            ' True.
            If userCount > 999 Or userCount = 0 Then
                licenseValue = "New User"

                licensedName = ""
                Try
                    Dim sessionReader As New SessionInfoReader()
                    licensedName = sessionReader.GetUpperUserName()
                    sessionReader = Nothing
                    If licensedName <> "" Then
                        licensedName = "LicensedTo - " & licensedName
                    End If
                Catch ex As Exception

                End Try
                If licensedName <> "" Then
                    userCount = 1
                End If

            End If
            ' Exactly 999 is not caught above but returns True here, as does 0 when no session
            ' user name was found.
            If userCount < 1 Or userCount >= 999 Then
                Return True
            End If

            ' userList counts pipe-separated pieces, while membership and appending below use
            ' comma delimiters.
            userNames = "" & AppSettings.SettingValue("UserNames")
            userList = userNames.Split("|"c)
            ' GetUpperBound is the piece count minus one, so with userCount 2 this rejects when
            ' five or more pieces exist.
            If userList.GetUpperBound(0) > userCount + 1 Then Return False
            machineName = ""
            Try
                Dim sessionReader As New SessionInfoReader()
                machineName = sessionReader.GetUpperUserName()
                sessionReader = Nothing
                machineName = machineName.Replace(" ", "_")
                If machineName <> "" Then
                    machineName = "LicensedTo - " & machineName
                End If
            Catch ex As Exception

            End Try
            ' The fallback is the machine name with spaces replaced and no "LicensedTo - " prefix.
            If machineName = "" Then
                machineName = Environment.MachineName.Replace(" ", "_")
            End If

            ' Wrapping the name in commas matches whole entries only, so ",PC_1," does not match
            ' inside ",PC_10,".
            If InStr(userNames, "," & machineName & ",") > 0 Then
                Return True
            End If

            ' An already listed name has returned above; a new name is rejected once the upper
            ' bound reaches userCount + 1, one sooner than the earlier check.
            If userList.GetUpperBound(0) >= userCount + 1 Then Return False
            ' The Replace binds to the literal "," alone, so the next line does the collapsing:
            ' ",PC_1," plus ",PC_2," gives ",PC_1,,PC_2," and then ",PC_1,PC_2,".
            userNames = userNames & "," & machineName & ",".Replace(",,", ",")
            userNames = userNames.Replace(",,", ",")
            ' The updated list is written to both SettingValue("UserNames") and Password.
            AppSettings.SettingValue("UserNames") = userNames
            AppSettings.Password = userNames
            Dim resultText As String = ""
            ' The number column receives the upper bound counted before the new name was appended.
            JallaTo.modSQL.SQL_Write_DataSet(resultText, "INSERT INTO users (number, name, selected, modified) VALUES(" & CStr(userList.GetUpperBound(0)) & ", " & AppSettings.QuoteSql(machineName) & ", " & AppSettings.QuoteSql(AppSettings.Recipient & " " & AppSettings.Subject) & ", " & Now.ToString("") & "", Nothing, Nothing, False)
        Else
            Return True
        End If
        Return True

    End Function

#End Region


#Region "Buttons"

    Private Sub OnViewRefreshRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemFive.Click

        RefreshView()

    End Sub
    Private Sub OnContentRefreshRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewMenuItem.Click

        ToggleDetails()

    End Sub
    Public Sub UpdateScheduleState(ByVal forceSave As Boolean)

        ' Values 0 and 6 pass forceSave through, 1 to 4 always save with True, and any other value
        ' saves nothing.
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            _filterState.SaveSettings(_dayOffset, forceSave, Nothing)
        Else
            If AppSettings.CommandTimeout = 1 Then
                _filterState.SaveSettings(_dayOffset, True, Nothing)
            ElseIf AppSettings.CommandTimeout = 2 Then
                _filterState.SaveSettings(_dayOffset, True, Nothing)
            ElseIf AppSettings.CommandTimeout = 3 Then
                _filterState.SaveSettings(_dayOffset, True, Nothing)
            ElseIf AppSettings.CommandTimeout = 4 Then
                _filterState.SaveSettings(_dayOffset, True, Nothing)
            End If
        End If

    End Sub
    Public Sub ResetScheduler()

        _scheduleController.ApplyLayout()

    End Sub
    Public Function GetPageCount() As Integer

        ' Returns the same _dayOffset that UpdateScheduleState passes to SaveSettings.
        Return _dayOffset

    End Function
    Public Function GetListWidth() As Integer

        Return _calendarView.ScheduleControl.ListWidth

    End Function
    Public Function GetTimeDistance() As Integer

        Return _calendarView.ScheduleControl.TimeDistance

    End Function
    Public Function GetPageWindow() As System.Windows.Forms.Form

        ' Exposes _filterState, the form whose SaveSettings UpdateScheduleState calls.
        Return _filterState

    End Function
    Private Sub OnSettingsRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolsMenuItem.Click

        ToggleResourcePanel()

    End Sub
#End Region


#Region "Methods"
    Private Sub OnSplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles MainSplitContainer.SplitterMoved

        UpdateDatePicker()

    End Sub
    Public Sub ApplyListSelection(ByVal key As Integer)

        _calendarView.SelectBarByKey(key)

    End Sub
#End Region


#Region "Go To"
    Private Sub ShowOptionsDialog(Optional ByVal showResult As Boolean = False)

        ' This exit happens before the cursor is changed, so nothing needs restoring.
        If JallaTo.modSQL.IsJallatoCloud Then
            MsgBox("Sorry no PROMOTION function in JallaTo Cloud", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim dialog As OptionsDialog
        Dim confirmed As Boolean
        Dim resultMessage As String

        Try

            Me.Cursor = Cursors.WaitCursor
            ' CheckReadOnly runs only when neither SQL Server nor MySQL is in use.
            If JallaTo.modSQL.Using_SQL_Server = False And JallaTo.modSQL.Using_MySQL_Server = False Then
                CheckReadOnly()
            End If

            StatusLabel2.Text = "Promotion....."
            StatusLabel2.ForeColor = Color.Black

            resultMessage = ""
            confirmed = False

            dialog = New OptionsDialog

            ' ReportResult must be set before ShowDialog, and ResultText must be read before
            ' Dispose.
            dialog.ReportResult = showResult
            dialog.ShowDialog()
            confirmed = dialog.Confirmed

            If showResult = True Then
                resultMessage = dialog.ResultText
            End If
            dialog.Dispose()

            If confirmed = True Then
                ' A non-empty SelectedIds is also what makes OnOptionsRequested refresh the view a
                ' second time.
                AppSettings.SelectedIds = "Promotion"

                Me.RefreshView()

                ' The report is generated only when the LocalType ini value is "Single".
                If AppSettings.IniValue("CurrentSystem", "LocalType") = "Single" Then
                    GenerateReport(False, False, False)
                End If

            End If

            System.GC.Collect()

            ' Without a result message the status label is cleared, replacing the "Promotion....."
            ' text.
            If Len(resultMessage) > 0 Then
                StatusLabel2.Text = Now & " - " & resultMessage
                StatusLabel2.ForeColor = Color.Black
            Else
                StatusLabel2.Text = ""
                StatusLabel2.ForeColor = Color.Black
            End If

        Catch ex As Exception

            MsgBox("Error: Problem with Promoting" & Chr(13) & Chr(13) & Err.Description)

        End Try

        ' Placed after the Try block, so the wait cursor is also cleared after an error.
        Me.Cursor = Cursors.Default

    End Sub
    Private Sub OnOptionsRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplaceMenuItem2.Click

        Dim showResult As Boolean = False
        ' Passing False means no result text is collected, so the status label always ends up
        ' cleared.
        ShowOptionsDialog(showResult)

        Dim hasSelection As Boolean = False

        ' SelectedIds may already be non-empty from earlier use, so the refresh can run even when
        ' the dialog was not confirmed.
        If Len(AppSettings.SelectedIds) > 0 Then
            hasSelection = True
        End If
        If hasSelection = False Then Exit Sub
        Me.RefreshView()

    End Sub
    Private Sub OnWindowLoaded(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpMenuItem2.Click

        RefreshCurrentView()

    End Sub
    Private Sub OnWindowClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenMenuItem.Click

        ReloadView()

    End Sub
#End Region


End Class
