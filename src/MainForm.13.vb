' Keeps a row of tabs, each backed by a numbered configuration slot in AppSettings, and a
' five-entry recent-file menu stored in MDIMain.ini under the app data directory. Adding,
' switching, loading or closing a tab follows the same path. SaveSettings writes the outgoing view
' state into its slot, AppSettings.SelectTab points at the new slot, and ApplyTabSettings reads
' that slot's ConfigValues back into the database flags, window title and schedule layout before
' reloading data. _clockTicks remembers the previously selected tab index for that save, while
' AppSettings.CommandTimeout acts as a mode code (0, 3, 6 or 9) that decides what gets saved.
' Toolbar and menu handlers only forward to other methods.
Imports Microsoft.Win32
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports System.IO
Imports System.Text
Imports System.Web.Mail
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.DirectoryServices
Imports System.Security
Imports System.Security.Principal
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports Infralution.Licensing
Imports JallaTo

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Proprietes "


#End Region

#Region " Procedures "

    ''' <summary>
    ''' Reads INI keys "0" to "5", skipping empty ones, and fills the five menu items in order
    ''' through the i1 counter, so a sixth non-empty key is read but never shown; paths under 32
    ''' characters are shown whole, longer ones abbreviated.
    ''' </summary>
    Private Sub LoadRecentMenu()
        Try
            If System.IO.File.Exists(AppSettings.AppDataDirectory & "MDIMain.ini") = True Then
                Dim historyFile As New IniFile(AppSettings.AppDataDirectory & "MDIMain.ini")
                Dim i1 As Integer = 0
                Dim ii As Integer
                For ii = 0 To 5
                    Dim _File As String
                    Dim s As String
                    If historyFile.ReadString("FileHistory", Convert.ToString(ii), "") <> "" Then
                        _File = historyFile.ReadString("FileHistory", Convert.ToString(ii), "")
                        If Len(_File) > 0 Then
                            If Len(_File) < 32 Then
                                s = _File
                            Else
                                ' LastIndexOf is zero-based while Mid$ is one-based, so the prefix
                                ' length here is the directory part plus two characters; for a
                                ' 39-character path whose last backslash sits at index 30, the
                                ' prefix is 32 long, so s becomes the first 10 characters plus
                                ' "...".
                                If Len(Mid$(_File, 1, _File.LastIndexOf("\") + 2)) > 12 Then
                                    s = Mid$(Mid$(_File, 1, _File.LastIndexOf("\") + 3), 1, 10) & "..."
                                Else
                                    ' Reached only when the directory part is at most about eleven
                                    ' characters, so the whole directory with its trailing
                                    ' backslash is kept before the "..." marker.
                                    s = Mid$(_File, 1, _File.LastIndexOf("\") + 1) & "..."
                                End If
                                If _File.LastIndexOf("\") > 0 Then
                                    ' Starting one-based at LastIndexOf plus one lands on the
                                    ' backslash itself, so the name part keeps its leading
                                    ' backslash, e.g. "\plan.dat".
                                    _File = Mid$(_File, _File.LastIndexOf("\") + 1)
                                End If
                                If Len(_File) > 20 Then
                                    ' Mid$ from position Len-20 to the end returns the last 21
                                    ' characters, so a 30-character name keeps characters 10 to
                                    ' 30.
                                    _File = Mid$(_File, (Len(_File) - 20))
                                End If
                                s = s & "\" & _File
                            End If
                            If i1 = 0 Then
                                Me.PasteMenuItem2.Text = "&1 " & s
                            ElseIf i1 = 1 Then
                                Me.CutMenuItem3.Text = "&2 " & s
                            ElseIf i1 = 2 Then
                                Me.RecentFile3MenuItem.Text = "&3 " & s
                            ElseIf i1 = 3 Then
                                Me.CopyMenuItem3.Text = "&4 " & s
                            ElseIf i1 = 4 Then
                                Me.RecentFile5MenuItem.Text = "&5 " & s
                            End If
                            i1 += 1
                        End If
                    End If
                Next
            End If
        Catch ex As System.Exception
            ' Any failure while reading the INI or setting menu text ends the whole loop with a
            ' message box, leaving later menu items unchanged.
            MsgBox("Picture cannot be loaded. " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Moves filePath to key "0" and shifts older entries down; nothing happens unless both the INI
    ''' file and filePath exist on disk.
    ''' </summary>
    Private Sub SaveRecentFile(ByVal filePath As String)
        If System.IO.File.Exists(AppSettings.AppDataDirectory & "MDIMain.ini") = True Then
            Dim historyFile As New IniFile(AppSettings.AppDataDirectory & "MDIMain.ini")
            Dim i As Integer
            Dim j As String
            If System.IO.File.Exists(filePath) = True Then
                ' Key i-1 is read, so the first pass looks at key "-1"; finding filePath at key k
                ' exits with i = k+1, and a miss leaves i at 5.
                For i = 0 To 4
                    j = historyFile.ReadString("FileHistory", System.Convert.ToString(i - 1), "")
                    If j = filePath Then
                        Exit For
                    End If
                Next
                ' For a match at key 2, i becomes 2 and keys 1 and 0 are copied to 2 and 1,
                ' overwriting the old copy; on a miss, keys 3 to 0 move to 4 to 1 and the old key
                ' 4 is dropped.
                i = i - 1
                While i >= 1
                    j = historyFile.ReadString("FileHistory", System.Convert.ToString(i - 1), "")
                    historyFile.WriteString("FileHistory", System.Convert.ToString(i), j)
                    i += -1
                End While
                historyFile.WriteString("FileHistory", "0", filePath)
                Call LoadRecentMenu()
            End If
        End If
    End Sub

    ''' <summary>
    ''' index is one-based: index 1 reads INI key "0"; an empty or missing key gives "".
    ''' </summary>
    Private Function GetRecentFile(ByVal index As Integer) As String
        GetRecentFile = ""
        Dim historyFile As New IniFile(AppSettings.AppDataDirectory & "MDIMain.ini")
        Dim s As String = historyFile.ReadString("FileHistory", System.Convert.ToString(index - 1), "")
        If Len(s) > 0 Then
            GetRecentFile = s
        End If
        historyFile = Nothing
    End Function

    ''' <summary>
    ''' The dialog result is ignored; the state is re-evaluated after every close, whatever button
    ''' was used.
    ''' </summary>
    Friend Sub ShowOptionsDialog()
        Dim dlgRefresh As New LoginForm
        Dim res As DialogResult
        res = dlgRefresh.ShowDialog
        With dlgRefresh
            .Dispose()
            Call RefreshState()
        End With
    End Sub

    ''' <summary>
    ''' A decoded setting of "S" combined with a negative DisplayPage puts the form in mode 9, which
    ''' blocks options until registration; in every other case mode 9 is cleared back to 0 while
    ''' other modes are kept, and the layout is redrawn either way.
    ''' </summary>
    Private Sub RefreshState()
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 61855)) = "S" Then
            If AppSettings.DisplayPage < 0 Then
                MsgBox(AppSettings.FormatText("All options of the software are disabled until you register.@@See help to register online <F1> or purchase on line with a credit card", ".", "", "", ""), MsgBoxStyle.Information)
                AppSettings.CommandTimeout = 9
                Me.UpdateLayout(False)
            Else
                If AppSettings.CommandTimeout = 9 Then AppSettings.CommandTimeout = 0
                Me.UpdateLayout(False)
            End If
        Else
            If AppSettings.CommandTimeout = 9 Then AppSettings.CommandTimeout = 0
            Me.UpdateLayout(False)
        End If
    End Sub

    ''' <summary>
    ''' Selects the slot, then maps ConfigValues(13) to the database flags and title by its first
    ''' character: "0" uses neither server, "S" uses SQL Server only, and "M" and "D" set both
    ''' flags.
    ''' </summary>
    Private Sub ApplyTabSettings(ByVal Index As Integer)
        AppSettings.SelectTab(Index)
        _calendarView.StatusText = AppSettings.ConfigValues(6)
        If Len(AppSettings.ConfigValues(13)) >= 1 Then
            ' InStr is one-based and returns 0 when "|" is absent, giving -9, which is clamped to
            ' 1; for "S1234567Pro|x" the bar is at 12, so i is 3 and Substring(8, 3) yields "Pro".
            Dim i As Integer = InStr(AppSettings.ConfigValues(13), "|") - 9
            If i < 0 Then i = 1
            If AppSettings.ConfigValues(13) = "0" Then
                modSQL.Using_SQL_Server = False
                modSQL.Using_MySQL_Server = False
                Me.Text = "JallaTo => Starter licence" & AppSettings.ConfigValues(1)
            ElseIf AppSettings.ConfigValues(13).Substring(0, 1) = "S" Then
                modSQL.Using_SQL_Server = True
                modSQL.Using_MySQL_Server = False
                Me.Text = "JallaTo Cloud => " & AppSettings.ConfigValues(13).Substring(8, i) & " licence"
            ElseIf AppSettings.ConfigValues(13).Substring(0, 1) = "M" Then
                modSQL.Using_SQL_Server = True
                modSQL.Using_MySQL_Server = True
                Me.Text = "JallaTo MySQL => " & AppSettings.ConfigValues(13).Substring(8, i) & " licence"
            ElseIf AppSettings.ConfigValues(13).Substring(0, 1) = "D" Then
                modSQL.Using_SQL_Server = True
                modSQL.Using_MySQL_Server = True
                ' LS(0) is the text after the leading "D" up to the first "|"; with no bar it is
                ' the whole rest followed by the dots.
                Dim LS() As String = ("" & AppSettings.ConfigValues(13).Substring(1) & "....................").Split("|"c)
                Me.Text = "JallaTo Private => " & LS(0) & " licence"
            End If
        End If
        ' Slots 10 to 12 are the ones SaveSettings writes; saved widths are restored only if
        ' numeric and above 25 or 10, otherwise the current widths stay.
        If AppSettings.ConfigValues(4) = "D" Then
            Me._modeSettings.Filter = AppSettings.ConfigValues(10)
        Else
            If IsNumeric(AppSettings.ConfigValues(11)) Then
                If (AppSettings.ConfigValues(11)) > 25 Then
                    Me._calendarView.ScheduleControl.ListWidth = (AppSettings.ConfigValues(11))
                End If
            End If
            If IsNumeric(AppSettings.ConfigValues(12)) Then
                If (AppSettings.ConfigValues(12)) > 10 Then
                    Me._calendarView.ScheduleControl.ColumnWidth(1) = CShort(AppSettings.ConfigValues(12))
                End If
            End If
        End If
        ' Substring calls above throw on a too-short slot 13 and, with no handler here, skip this
        ' reload and pass the error to the caller.
        Me.LoadScheduleData()
    End Sub

    Public Sub RefreshTabs()
        Me.UpdateTabSelection()
    End Sub

    ''' <summary>
    ''' Order matters: the previous tab is saved under the old index in _clockTicks before that
    ''' field takes the new index, and settings are applied only afterwards; with no tabs nothing
    ''' runs.
    ''' </summary>
    Public Sub UpdateTabSelection()
        Try
            If Me.MainTabs.Controls.Count > 0 Then
                For a As Integer = 0 To Me.MainTabs.Controls.Count - 1
                    Me.MainTabs.TabPages(a).ImageIndex = -1
                Next
                Me.MainTabs.TabPages(Me.MainTabs.SelectedIndex).ImageIndex = 0
                Me.MainTabs.Refresh()
                Me.SaveSettings(Convert.ToInt16(Me._clockTicks))
                Me._clockTicks = CShort(Me.MainTabs.SelectedIndex)
                Me.SaveRecentFile(AppSettings.ConfigValues(1))
                Me.ApplyTabSettings(Me.MainTabs.SelectedIndex)
            End If
        Catch ex As System.Exception
            MsgBox("Form cannot be loaded. " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current tab first, then adds a tab at the end with default layout (mode 0, list
    ''' width 170, column width 125) and a new record in the last slot, and clears all filters.
    ''' </summary>
    Private Sub AddTab(ByVal sourcePath As String, Optional ByVal _FileBase As String = "")
        Try
            If Me.MainTabs.Controls.Count > 0 Then
                SaveSettings(AppSettings.GetSelectedTab())
                Me.MainTabs.TabPages(AppSettings.GetSelectedTab()).ImageIndex = -1
            End If
            Me.MainTabs.Controls.Add(New TabPage("Untitled"))
            AppSettings.CommandTimeout = 0
            _calendarView.ScheduleControl.ListWidth = 170
            _calendarView.ScheduleControl.ColumnWidth(1) = 125
            AppSettings.SelectTab(Me.MainTabs.Controls.Count - 1)
            AppSettings.AddRecord(sourcePath, _FileBase)
            AppSettings.SaveTabSettings(AppSettings.GetSelectedTab())
            Me.MainTabs.Controls.Item(AppSettings.GetSelectedTab()).Text = AppSettings.ConfigValues(0)
            Me.MainTabs.SelectedIndex = AppSettings.GetSelectedTab()
            Me.MainTabs.SelectedTab.ImageIndex = 0
            Me._activeTabId = AppSettings.GetSelectedTab()
            Me.ApplyTabSettings(Me.MainTabs.SelectedIndex)
            AppSettings.DataFilePath = ""
            Call modSQL.FilterResourceList.Clear()
            Call modSQL.FilterEventList.Clear()
            modSQL.Filter_Event_SQL = ""
            modSQL.Filter_Resource_SQL = ""
            FilterButton.Pushed = False
            _scheduleController.SelectFilter("")
            ' For the first tab ever, the new slot is saved and applied a second time so it holds
            ' a full set of values.
            If Me.MainTabs.Controls.Count = 1 Then
                SaveSettings(AppSettings.GetSelectedTab())
                Call Me.ApplyTabSettings(AppSettings.GetSelectedTab())
            End If
            Call Me.UpdateMenuState()
            ' Setting _clockTicks to the new last index makes the next UpdateTabSelection save
            ' into this tab.
            Me._clockTicks = Me.MainTabs.TabCount - 1
        Catch ex As System.Exception
            MsgBox("New form cannot be loaded. " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' A negative GetSelectedTab after loading means no saved tabs, so only the menus are updated.
    ''' </summary>
    Private Sub LoadTabs(Optional ByVal Index As Short = 0)
        Try
            Call AppSettings.LoadTabSettings()
            If AppSettings.GetSelectedTab() >= 0 Then
                ' Scans 20 slots and adds a tab only for slots with a name, so a blank slot before
                ' a filled one shifts later tabs to lower indexes than their slot numbers.
                For a As Int16 = 0 To 19
                    Call AppSettings.SelectTab(Convert.ToInt16(a))
                    If Len(AppSettings.ConfigValues(0)) > 0 Then
                        Me.MainTabs.Controls.Add(New TabPage(AppSettings.ConfigValues(0)))
                        If a = 0 Then
                            Me.MainTabs.TabPages(Me.MainTabs.Controls.Count - 1).ImageIndex = 0
                        End If
                    End If
                Next
                If Index >= 0 Then
                    AppSettings.SelectTab(Index)
                    Call Me.ApplyTabSettings(Index)
                    Me.MainTabs.SelectTab(Index)
                Else
                    AppSettings.SelectTab(0)
                    Call Me.ApplyTabSettings(0)
                End If
            Else
                Call Me.UpdateMenuState()
            End If
        Catch ex As System.Exception
            MsgBox("Forms cannot be loaded. " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, drops the selected tab's slot and resets _activeTabId and _clockTicks to
    ''' 0, so the following UpdateTabSelection saves the current view under index 0.
    ''' </summary>
    Private Sub CloseTab()
        If Me.MainTabs.Controls.Count > 0 Then
            If MsgBox(AppSettings.FormatText("Close", StringDecoder.DecodeString("", 59988), "", "", "") & " " & Me.MainTabs.TabPages(Me.MainTabs.SelectedIndex).Text, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If modSQL.IsJallatoCloud Then modSQL.CheckMySQLWithJallatoServer()
                AppSettings.RemoveTabSettings(Me.MainTabs.SelectedIndex)
                Me._activeTabId = 0
                Me._clockTicks = 0
                If Me.MainTabs.SelectedIndex > 0 Then
                    Me.MainTabs.Controls.Remove(Me.MainTabs.SelectedTab)
                    Call Me.UpdateTabSelection()
                Else
                    Me.MainTabs.Controls.Remove(Me.MainTabs.SelectedTab)
                    Call Me.UpdateTabSelection()
                    If Me.MainTabs.Controls.Count > 0 Then
                        Call Me.ApplyTabSettings(Me.MainTabs.SelectedIndex)
                    Else
                        Call Me.UpdateMenuState()
                        AppSettings.CommandTimeout = 9
                        Me.UpdateLayout(False)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slots 2 to 9 are always written; slots 10 to 12 depend on the mode: 0 or 6 saves view mode
    ''' and widths, 3 saves the filter, and any other mode leaves them as stored.
    ''' </summary>
    Private Sub SaveSettings(ByVal tabIndex As Integer)
        AppSettings.SaveSetting(2, Convert.ToString(_dayOffset))
        AppSettings.SaveSetting(3, CStr(AppSettings.ToDayNumber(Me.DatePicker.Value)))
        AppSettings.SaveSetting(4, System.Convert.ToString(AppSettings.CommandTimeout))
        AppSettings.SaveSetting(5, System.Convert.ToString(AppSettings.BoolToShort(Me.ExtraToolButton.Pushed)))
        AppSettings.SaveSetting(6, _calendarView.StatusText)
        AppSettings.SaveSetting(7, System.Convert.ToString(AppSettings.BoolToShort(Me.DetailsButton.Pushed)))
        AppSettings.SaveSetting(8, System.Convert.ToString(AppSettings.BoolToShort(Me.EditButton.Pushed)))
        AppSettings.SaveSetting(9, System.Convert.ToString(AppSettings.DataFilePath))
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            AppSettings.SaveSetting(10, System.Convert.ToString(_calendarView.ViewMode))
            AppSettings.SaveSetting(11, System.Convert.ToString(_calendarView.ScheduleControl.ListWidth))
            AppSettings.SaveSetting(12, System.Convert.ToString(_calendarView.ScheduleControl.ColumnWidth(1)))
        ElseIf AppSettings.CommandTimeout = 3 Then
            AppSettings.SaveSetting(10, System.Convert.ToString(_modeSettings.Filter))
        End If
        Call AppSettings.SaveTabSettings(tabIndex)
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Dispatch follows the button object, not its caption or name (SaveButton moves to the next
    ''' day, CopyButton refreshes the view); only the first match runs, and unlisted buttons do
    ''' nothing.
    ''' </summary>
    Private Sub OnToolBarButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles MainToolBar.ButtonClick
        Dim clicked As ToolBarButton = e.Button
        If clicked.Equals(DetailsButton) Then
            Call Me.ToggleDetails()
        ElseIf clicked.Equals(EditButton) Then
            Call Me.ToggleResourcePanel()
        ElseIf clicked.Equals(PrintButton) Then
            Call Me.OpenDocument(False)
        ElseIf clicked.Equals(AuxToolButton) Then
            Call Me.RunAuxTool()
        ElseIf clicked.Equals(SaveButton) Then
            Call Me.MoveToNextDay()
        ElseIf clicked.Equals(DeleteButton) Then
            Call Me.MoveToPreviousDay()
        ElseIf clicked.Equals(CopyButton) Then
            Call Me.RefreshCurrentView()
        ElseIf clicked.Equals(HelpButton) Then
            Call Me.PromptAndReload()
        ElseIf clicked.Equals(FilterButton) Then
            Call Me.OpenFilterDialog(False)
        ElseIf clicked.Equals(ExtraToolButton) Then
            Call Me.ToggleListView()
        ElseIf clicked.Equals(PrintButton2) Then
            Call Me.StepZoomOut()
        ElseIf clicked.Equals(ExportButton) Then
            Call Me.StepZoomIn()
        End If
    End Sub

    ''' <summary>
    ''' The About menu item starts a new source without the option the True argument would select.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As EventArgs) Handles AboutMenuItem4.Click
        Call Me.CreateNewSource(False)
    End Sub

    ''' <summary>
    ''' The Options menu item opens the current source for editing.
    ''' </summary>
    Private Sub OnReloadClick(ByVal sender As Object, ByVal e As EventArgs) Handles OptionsMenuItem2.Click
        Call Me.EditSource()
    End Sub

#End Region

End Class
