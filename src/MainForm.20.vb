' Menu, tab and toolbar event handlers for the main window share state through AppSettings, the
' shared time-zone table and the form's tab control. Some handlers copy a database file and open
' it as a new tab, then export to a user-chosen file. Others run scheduled or synchronous jobs in
' short-lived forms that are disposed after each call. The time-zone handlers look up rows in
' Global_DataTable_TimeZones and store the chosen id in AppSettings. The scroll handlers act only
' when AppSettings.CommandTimeout is 0 or 6.
#Region "Import Statements"
Imports System.IO
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System.Data
Imports JallaTo.modSQL
#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region

    ''' <summary>
    ''' Copies a file from the startup folder into the personal folder, opens it as a tab and
    ''' records it as recent. It then asks for an export target. The copy, tab and recent-file steps
    ''' run even when the user cancels the dialog.
    ''' </summary>
    Private Sub BackupDatabase(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBarMenuItem.Click

        ' db and dbOLD are built from the same decoded fragment, so the delete below clears the
        ' copy destination. File.Copy without overwrite throws if the destination already exists.
        Dim db = AppSettings.PersonalFolder + StringDecoder.DecodeString("", 58658)
        Dim dbOLD = AppSettings.PersonalFolder + StringDecoder.DecodeString("", 58658)
        Dim de = Application.StartupPath + StringDecoder.DecodeString("", 57889)

        If File.Exists(dbOLD) Then
            File.Delete(dbOLD)
        End If

        File.Copy(de, db)

        AddTab(db, StringDecoder.DecodeString("", 60944))
        SaveRecentFile(db)

        FileChooser.FileName = ""
        FileChooser.Filter = StringDecoder.DecodeString("", 58677)
        Dim ShowSuccess = FileChooser.ShowDialog()
        ' Any result other than OK, such as Cancel, ends the handler before the chosen file name
        ' is saved or the export runs.
        If ShowSuccess <> DialogResult.OK Then Exit Sub
        FileChooser.OpenFile()

        ' The chosen path is stored in setting slot 1 before the export, which runs in a
        ' ProgressForm that is disposed immediately afterwards.
        AppSettings.SaveSetting(1, FileChooser.FileName)
        Dim progress = New ProgressForm
        progress.Caption = ""
        If progress.ExportSchedule(999, True) Then
        End If
        progress.Dispose()

    End Sub

    ''' <summary>
    ''' Creates a ScheduleForm only to call UpdateManualRunFlag, then disposes it. Any exception is
    ''' reported with Err.Description in a critical message box instead of being rethrown.
    ''' </summary>
    Private Sub ProcessSchedule(ByVal isManual As Boolean, ByVal showResult As Boolean)
        Try
            Dim cc = New ScheduleForm
            Dim IsControlled = cc.UpdateManualRunFlag(isManual, showResult)
            cc.Dispose()

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 60164) & Err.Description, MsgBoxStyle.Critical, Nothing)
        End Try
    End Sub
    Private Sub LoadTimeZoneIfSet(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThemeMenuItem.Click

        Call ProcessSchedule(False, True)
        ' The view is refreshed only when SelectedIds has a non-zero length. With nothing
        ' selected, only the schedule step runs.
        If Len(AppSettings.SelectedIds) > 0 Then
            RefreshView()
        End If
    End Sub

    Private Sub RefreshView(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemOne.Click
        Call SaveLastRun()
    End Sub

    Private Sub RunDatabaseCheck(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemThirteen.Click

        Dim mb = MsgBox(StringDecoder.DecodeString("", 61634), MsgBoxStyle.Information, Nothing)


        Try
            ' va is the negation of the write result, so the exclamation message appears when
            ' SQL_Write_DataSet returns False.
            Dim va As Boolean = Not SQL_Write_DataSet("", StringDecoder.DecodeString("", 62176), Nothing, Nothing, False)
            If va = True Then
                MsgBox(StringDecoder.DecodeString("", 58831), MsgBoxStyle.Exclamation, Nothing)
            Else
                MsgBox(StringDecoder.DecodeString("", 62560), , Nothing)
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 61534) & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' The synchronous run only starts after a Yes answer. The form is shown first so it is visible
    ''' while RunSync(False) blocks, then it is disposed.
    ''' </summary>
    Private Sub ConfirmAndShowEditor(ByVal sender As Object, ByVal e As System.EventArgs) Handles LanguageMenuItem.Click

        If MessageBox.Show(StringDecoder.DecodeString("", 62513), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim ce = New ProgressForm
            ce.Show()
            Dim done = ce.RunSync(False)
            ce.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' This is the same sequence as ConfirmAndShowEditor, but with no confirmation and with
    ''' RunSync(True).
    ''' </summary>
    Private Sub OpenEditor()
        Dim ce = New ProgressForm
        ce.Show()
        Dim done = ce.RunSync(True)
        ce.Dispose()
    End Sub

    Private Sub UpdateDatabaseMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpMenuItem3.Select
        ' The menu item is enabled only when neither server flag is set. Because this handler runs
        ' on Select, the state is recomputed each time the parent menu item is selected.
        DatabaseMenuItem.Enabled = Not Using_MySQL_Server And Not Using_SQL_Server
    End Sub

    Private Sub RenameTab(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrayOpenItem.Click
        Dim cj = InputBox(AppSettings.FormatText(StringDecoder.DecodeString("", 62935), StringDecoder.DecodeString("", 60831), "", "", "") + StringDecoder.DecodeString("", 59866), StringDecoder.DecodeString("", 58085), AppSettings.ConfigValues(0))
        ' InputBox returns an empty string on Cancel, so an empty answer leaves the name, settings
        ' and tab caption unchanged.
        If Len(cj) > 0 Then
            Try
                ' The new name is saved to setting slot 0 and the selected tab's settings are
                ' written before the visible caption changes. A failure in either step leaves the
                ' caption as it was.
                AppSettings.SaveSetting(0, cj)
                SaveSettings(AppSettings.GetSelectedTab())
                MainTabs.Controls(AppSettings.GetSelectedTab()).Text = cj
            Catch ex As Exception
                MsgBox(StringDecoder.DecodeString("", 61071) & Err.Description, MsgBoxStyle.Critical, Nothing)
            End Try
        End If

    End Sub

    Private Sub RefreshTabs(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrayExitItem.Click
        CloseTab()
    End Sub

    Private Sub ResizeLayout(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatePicker.VisibleChanged
        MainTabs.Width = Me.Width - 6
        If DatePicker.Visible = True Then
            ' The tab control fills the form width less a margin, or leaves room for the picker.
            ' For example, with a form width of 800 and a picker width of 200, a visible picker
            ' gives 800 - 200 - 17 = 583; when hidden the width is 794.
            MainTabs.Width = Me.Width - DatePicker.Width - 17
        End If
    End Sub

    Private Sub TabMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MainTabs.MouseClick

        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            ' Finds the first tab whose rectangle contains the click point. Exit For stops the
            ' loop after one hit, and clicks outside every tab do nothing.
            For i As Integer = 0 To MainTabs.TabCount - 1

                Dim c = MainTabs.GetTabRect(i)
                If c.Contains(e.Location) Then
                    ' Clicking the tab whose index equals _clockTicks opens the context menu
                    ' instead of changing the selection. The menu is placed from the screen cursor
                    ' position made relative to the form, with fixed offsets.
                    If _clockTicks = i Then
                        TabContextMenu.Show(MainTabs, Cursor.Position.X - Me.Left + 5, Cursor.Position.Y - Me.Top - 84)
                    Else
                        _activeTabId = MainTabs.SelectedIndex
                        UpdateTabSelection()
                    End If

                    Exit For
                End If

            Next
        End If

    End Sub

    Private Sub TimeZoneItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles TimeZoneButton.DropDownItemClicked

        Dim ccj = MessageBox.Show(StringDecoder.DecodeString("", 62340), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Warning)

        If MessageBox.Show(StringDecoder.DecodeString("", 58955), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Try
            ' The filter expression embeds the clicked item's text. Only the first matching row is
            ' applied, and when no row matches nothing changes. An exception from the filter or a
            ' conversion sets fallback text on the button.
            Dim r = Global_DataTable_TimeZones.Select(StringDecoder.DecodeString("", 63283) + e.ClickedItem.Text + StringDecoder.DecodeString("", 62043))
            For i = 0 To r.Length - 1
                Dim rw = r(i)
                ' The same column value is written to the INI entry and converted to the integer
                ' TimeZoneId, so both hold the same id.
                AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 60861)) = CStr(rw.Item(StringDecoder.DecodeString("", 59443))).Trim
                TimeZoneButton.Text = CStr(rw.Item(StringDecoder.DecodeString("", 58440))).Trim
                AppSettings.TimeZoneId = CInt(rw(StringDecoder.DecodeString("", 59443)))
                RefreshView()
                Exit For
            Next

        Catch ex As Exception
            TimeZoneButton.Text = StringDecoder.DecodeString("", 61064)
        End Try

    End Sub

    Private Sub SelectTimeZone(ByVal zoneId As String)
        ' A non-numeric id or a missing table hides the button and resets TimeZoneId to 0. A
        ' numeric id of 0 or less, such as "0", changes nothing.
        If IsNumeric(zoneId) And Not Global_DataTable_TimeZones Is Nothing Then
            If zoneId > 0 Then
                Try
                    Dim r = Global_DataTable_TimeZones.Select(StringDecoder.DecodeString("", 61053) & zoneId)
                    For i = 0 To r.Length - 1
                        Dim rw = r(i)
                        TimeZoneButton.Text = CStr(rw.Item(StringDecoder.DecodeString("", 58440)))
                        AppSettings.TimeZoneId = CInt(rw.Item(StringDecoder.DecodeString("", 59443)))
                        Exit For
                    Next

                Catch ex As Exception
                    TimeZoneButton.Text = StringDecoder.DecodeString("", 61064)
                End Try
            End If
        Else
            TimeZoneButton.Text = StringDecoder.DecodeString("", 61222)
            AppSettings.TimeZoneId = 0
            TimeZoneButton.Visible = False
        End If

    End Sub


    Private Sub ScrollTabsLeft(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviewMenuItem.Click
        ' Scrolling by +10 here and by -10 in ScrollTabsRight is allowed only when CommandTimeout
        ' is 0 or 6.
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            _calendarView.ScrollToItem(10, "")
        End If
    End Sub

    Private Sub ScrollTabsRight(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportReportMenuItem.Click
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            _calendarView.ScrollToItem(-10, "")
        End If
    End Sub

    Private Sub PromptRenameTab(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            Dim ej = InputBox(StringDecoder.DecodeString("", 61851), StringDecoder.DecodeString("", 58085), "")
            ' A non-empty entry is passed with offset 0, so the scroll is driven by the text
            ' instead of by a step.
            If Len(ej) > 0 Then
                _calendarView.ScrollToItem(0, ej)
            End If
        End If
    End Sub

    Private Sub CheckScrollAvailability(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModeMenuItem.Click
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
        End If
    End Sub


End Class
