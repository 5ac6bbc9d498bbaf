' Menu handlers on the main form that open modal tools, run a schedule export, import a chosen
' file, and export events older than a number of days and then send a batch of per-row statements
' for them. The long actions share one pattern: when neither SQL Server nor MySQL is in use they
' call CheckReadOnly first, show a wait cursor, run a form they create and dispose, restore the
' arrow cursor and refresh the view. The import and the old-event export switch PollTimer off for
' their whole run and back on at every exit, including after a caught exception.
' AppSettings.DefaultLanguage and AppSettings.CurrentSql are used as temporary channels and are
' reset afterwards.
Imports System.IO

Imports JallaTo.modSQL

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    Private Sub ShowProgressDialog()
        ' CheckReadOnly is called only when neither server flag is set; with either server in use
        ' the dialog opens without that check.
        Dim notUsingServer As Boolean = Not Using_SQL_Server And Not Using_MySQL_Server
        Dim dialog As MainForm3 = Nothing

        If notUsingServer Then CheckReadOnly()

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        dialog = New MainForm3()

        dialog.ShowDialog()
        ' The dialog is disposed as soon as ShowDialog returns, and the view is refreshed only
        ' after that.
        dialog.Dispose()

        Me.Cursor = System.Windows.Forms.Cursors.Arrow

        Me.RefreshView()
    End Sub

    Private Sub ShowOptionsDialog2()
        Dim notUsingServer As Boolean = Not Using_SQL_Server And Not Using_MySQL_Server
        Dim writer As GroupWriter = Nothing

        If notUsingServer Then CheckReadOnly()

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' Same sequence as ShowProgressDialog, but with a GroupWriter dialog.
        writer = New GroupWriter()
        writer.ShowDialog()
        writer.Dispose()

        Me.Cursor = System.Windows.Forms.Cursors.Arrow

        Me.RefreshView()
    End Sub

    Private Sub RunReportSilently(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportMenuItem.Click
        ' The menu item always asks for the produced file to be opened and sets the first export
        ' option but not the second.
        GenerateReport(True, True, False)
    End Sub

    Private Sub GenerateReport(Optional ByVal openFile As Boolean = False, Optional ByVal exportOption1 As Boolean = False, Optional ByVal exportOption2 As Boolean = False)
        StatusLabel2.Text = StringDecoder.DecodeString("", 60563)
        StatusLabel2.ForeColor = System.Drawing.Color.Black
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim exportForm As ScheduleExportForm
        Dim flag As Boolean = Not Using_SQL_Server And Not Using_MySQL_Server
        If flag Then CheckReadOnly()

        ' Cleared first, so a path left over from an earlier run is never opened below.
        AppSettings.DefaultLanguage = ""
        exportForm = New ScheduleExportForm()

        ' The export runs only when CommandTimeout is 0 or 6. For any other value, the form is
        ' attached with Nothing instead of _calendarView, and RunExport is skipped.
        flag = AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6
        If flag Then
            exportForm.AttachScheduleHost(True, _calendarView)
            exportForm.RunExport(exportOption1, exportOption2)
        Else
            exportForm.AttachScheduleHost(True, Nothing)
        End If
        exportForm.Dispose()

        ' The file is opened only when the caller asked for it and DefaultLanguage is non-empty
        ' after the export form is disposed. A missing file gives a warning instead of a
        ' Process.Start failure.
        flag = openFile And Len(AppSettings.DefaultLanguage) > 0
        If flag Then
            If Not File.Exists(AppSettings.DefaultLanguage) Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59176), StringDecoder.DecodeString("", 58667), AppSettings.DefaultLanguage, "", ""), MsgBoxStyle.Exclamation)
            Else
                Process.Start(AppSettings.DefaultLanguage)
            End If
            ' Reset after use, so the next call starts with an empty path.
            AppSettings.DefaultLanguage = ""
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        ' GC.Collect runs right after the export form has been disposed.
        GC.Collect()
        StatusLabel2.Text = ""
        StatusLabel2.ForeColor = System.Drawing.Color.Black
    End Sub

    Private Sub ConfirmAndRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReplaceMenuItem.Click
        If MsgBox(StringDecoder.DecodeString("", 63637), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' ConfirmAndReset shows the same prompt and makes the same ShowReminders call.
            Me.ShowReminders(False, True, False)
        End If
    End Sub

    Private Sub ConfirmAndReset(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataUndoMenuItem.Click
        If MsgBox(StringDecoder.DecodeString("", 63637), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Me.ShowReminders(False, True, False)
        End If

        ' LoadData runs whether the user answered Yes or No.
        Me.LoadData()
    End Sub

    Private Sub ImportFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemFour.Click
        ' Polling stays off until the end of the method. The Try/Catch ensures the re-enable at
        ' the end is always reached.
        PollTimer.Enabled = False

        Try
            Dim settingsFile As IniFile = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
            ' The last stored location is read from the ini file. With no stored value, it
            ' defaults to the directory of ConfigValues(1).
            Dim folder As String = settingsFile.ReadString(StringDecoder.DecodeString("", 58004), StringDecoder.DecodeString("", 59972), Path.GetDirectoryName(AppSettings.ConfigValues(1)))
            settingsFile = Nothing

            FileChooser.Title = AppSettings.FormatText(StringDecoder.DecodeString("", 60610), StringDecoder.DecodeString("", 60194), "", "", "")
            FileChooser.FileName = ""
            FileChooser.Filter = StringDecoder.DecodeString("", 58677)
            FileChooser.InitialDirectory = folder
            FileChooser.ShowDialog()

            ' Continues only when a file name was chosen and the dialog's CheckFileExists setting
            ' is True.
            If FileChooser.FileName.Length > 0 AndAlso FileChooser.CheckFileExists Then
                ' The full path of the chosen file is written back under the same key that was
                ' read as the initial directory.
                folder = Path.GetFullPath(FileChooser.FileName)

                Dim settingsWriter As IniFile = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
                settingsWriter.WriteString(StringDecoder.DecodeString("", 58004), StringDecoder.DecodeString("", 59972), folder)
                settingsWriter = Nothing

                Me.Refresh()

                Dim progress As ProgressForm = New ProgressForm()
                progress.Caption = FileChooser.FileName
                ' The ProgressForm gets the chosen file as its Caption before SaveScheduleChanges
                ' is called.
                progress.SaveScheduleChanges(False, False, True, 0L, "", False, False)
                progress.Dispose()

                AppSettings.AddToList(-1)

                ' The view is refreshed only when SelectedIds is non-empty after AddToList.
                If Len(AppSettings.SelectedIds) > 0 Then
                    Me.RefreshView()
                End If
            End If

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 63342) & Err.Description, MsgBoxStyle.OkOnly)
        End Try

        PollTimer.Enabled = True
    End Sub

    Private Sub ApplyChanges(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemFourteen.Click
        Me.OpenDocument(True)
    End Sub

    Private Sub ExportEventsToFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectAllMenuItem2.Click
        PollTimer.Enabled = False

        Try
            Dim daysText As String = InputBox(AppSettings.FormatText(StringDecoder.DecodeString("", 61913), StringDecoder.DecodeString("", 58854), "", "", ""), StringDecoder.DecodeString("", 63517), StringDecoder.DecodeString("", 59159))

            ' Text that is not numeric, and a cancelled box, skip everything. Numeric text that is
            ' not a whole number, such as 1.5, makes Convert.ToInt32 throw, and the outer Catch
            ' reports it.
            If IsNumeric(daysText) Then
                Dim days As Integer = Convert.ToInt32(daysText)

                If days > 0 Then
                    ' The default name appends the current year, month and day without padding, so
                    ' month 3 and day 7 appear as 3 and 7.
                    ExportDialog.FileName = StringDecoder.DecodeString("", 62592) & CStr(Now.Year) & StringDecoder.DecodeString("", 61940) & CStr(Now.Month) & StringDecoder.DecodeString("", 61940) & CStr(Now.Day)
                    ExportDialog.Title = AppSettings.FormatText(StringDecoder.DecodeString("", 61317), StringDecoder.DecodeString("", 60316), "", "", "")
                    ExportDialog.Filter = StringDecoder.DecodeString("", 60706)
                    ExportDialog.CheckFileExists = False
                    ExportDialog.InitialDirectory = Path.GetDirectoryName(AppSettings.ConfigValues(1))

                    Dim result As System.Windows.Forms.DialogResult = ExportDialog.ShowDialog()

                    If result = System.Windows.Forms.DialogResult.OK Then
                        ' This early exit has to turn polling back on itself, because it leaves
                        ' before the final re-enable.
                        If ExportDialog.FileName = "" Then
                            PollTimer.Enabled = True
                            Exit Sub
                        End If

                        Dim savedSql As String = AppSettings.CurrentSql
                        ' The filter entry is added only if it was not already present. The
                        ' Finally block removes it only in that case, so an entry that was there
                        ' before is kept.
                        Dim hadFilter As Boolean = FilterEventList.Contains(StringDecoder.DecodeString("", 62856))
                        If Not hadFilter Then FilterEventList.Add(StringDecoder.DecodeString("", 62856))

                        Try
                            Dim progress As ProgressForm = New ProgressForm()
                            progress.Caption = ExportDialog.FileName

                            ' CurrentSql is temporarily replaced with a query built around a
                            ' cutoff that lies days before now. With days = 30, the cutoff is 30
                            ' days before the moment of the call.
                            AppSettings.CurrentSql = StringDecoder.DecodeString("", 60380) & DateAdd(DateInterval.Day, 0 - days, Now).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 63562)
                            ' Only on SQL Server, the closing piece of the query is swapped for a
                            ' different one, so the same text works for both kinds of server.
                            If Using_SQL_Server Then AppSettings.CurrentSql = AppSettings.CurrentSql.Replace(StringDecoder.DecodeString("", 63562), StringDecoder.DecodeString("", 62043))

                            ' The per-row statements below are built only if ExportReport reports
                            ' success.
                            Dim exported As Boolean = progress.ExportReport(False, True, 99999, 0, "", "")
                            progress.Dispose()

                            If exported Then
                                Dim statements As ArrayList = New ArrayList()
                                ' Uses the same cutoff and the same SQL Server substitution as the
                                ' export query. Because Now is read again, the cutoff can be a
                                ' moment later.
                                Dim sql As String = StringDecoder.DecodeString("", 60597) & DateAdd(DateInterval.Day, 0 - days, Now).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 63562)
                                If Using_SQL_Server Then sql = sql.Replace(StringDecoder.DecodeString("", 63562), StringDecoder.DecodeString("", 62043))

                                Dim data As DataSet = SQL_Read_DataSet(sql, Nothing, False, False, False, False)

                                ' Each row adds six statements, each ending in that row's value
                                ' from the same column. For example, 4 rows give 24 statements.
                                For Each row As DataRow In data.Tables(0).Select()
                                    statements.Add(StringDecoder.DecodeString("", 62962) & CStr(row(StringDecoder.DecodeString("", 58281))))
                                    statements.Add(StringDecoder.DecodeString("", 58946) & CStr(row(StringDecoder.DecodeString("", 58281))))
                                    statements.Add(StringDecoder.DecodeString("", 57908) & CStr(row(StringDecoder.DecodeString("", 58281))))
                                    statements.Add(StringDecoder.DecodeString("", 61359) & CStr(row(StringDecoder.DecodeString("", 58281))))
                                    statements.Add(StringDecoder.DecodeString("", 62828) & CStr(row(StringDecoder.DecodeString("", 58281))))
                                    statements.Add(StringDecoder.DecodeString("", 60872) & CStr(row(StringDecoder.DecodeString("", 58281))))
                                Next

                                If statements.Count > 0 Then
                                    ' All statements go in one SQL_Write_DataSet call. A failed
                                    ' write only shows a message, and an empty result set skips
                                    ' the call entirely.
                                    If Not SQL_Write_DataSet("", "", statements, Nothing, False) Then MsgBox(StringDecoder.DecodeString("", 58855), MsgBoxStyle.Critical)
                                End If
                            End If
                        Finally
                            ' Restored even if the export or the write throws, so later queries
                            ' use the original CurrentSql.
                            AppSettings.CurrentSql = savedSql
                            If Not hadFilter Then FilterEventList.Remove(StringDecoder.DecodeString("", 62856))
                        End Try

                        ' SelectedIds is overwritten before the refresh, which happens only after
                        ' an OK from the save dialog with a non-empty name.
                        AppSettings.SelectedIds = StringDecoder.DecodeString("", 62633)
                        Me.RefreshView()
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 59867) & Err.Description, MsgBoxStyle.OkOnly)
        End Try

        PollTimer.Enabled = True
    End Sub

    Private Sub RefreshSchedule(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindMenuItem.Click
        Me.ShowReminders(False, False, False)
    End Sub

End Class
