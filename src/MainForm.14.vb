' Menu handlers for the main form: copying the current database file to a new path and opening the
' copy, reopening recent files by slot, forwarding view and day-navigation commands, showing the
' options dialog, and exporting through ProgressForm. The copy and export paths share ExportDialog
' and pause PollTimer while their dialogs are open. They turn PollTimer back on before each exit
' after the pause. AppSettings.ConfigValues(1) serves as the current database path, both as the
' copy source and as the default folder.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies the file at ConfigValues(1) to a user-chosen path, then passes the copy to
    ''' OpenDatabaseFile. With no selected tab it returns before touching the timer. Every later
    ''' early exit re-enables PollTimer itself, because Exit Sub skips the closing line.
    ''' </summary>
    Private Sub SaveDatabaseAs(ByVal sender As Object, ByVal e As EventArgs) Handles DatabaseMenuItem.Click
        If MainTabs.SelectedIndex < 0 Then Exit Sub

        ' This is only a notice; the copy still goes ahead when Using_SQL_Server is set.
        If JallaTo.modSQL.Using_SQL_Server Then MsgBox(StringDecoder.DecodeString("", 58727))

        ' Disabling the timer stops Tick events while the modal dialog and the file copy run.
        PollTimer.Enabled = False
        Try
            ' The dialog is shared with ExportToFile, so a leftover name is cleared first.
            ExportDialog.FileName = ""
            ExportDialog.Title = AppSettings.FormatText(StringDecoder.DecodeString("", 59480), StringDecoder.DecodeString("", 57987), "", "", "")
            ExportDialog.Filter = AppSettings.FormatText(StringDecoder.DecodeString("", 60558), StringDecoder.DecodeString("", 60192), "", "", "") & StringDecoder.DecodeString("", 61424)
            ' Turned off so that a file name that does not exist yet can be accepted.
            ExportDialog.CheckFileExists = False
            ExportDialog.InitialDirectory = Path.GetDirectoryName(AppSettings.ConfigValues(1))

            Dim Result As DialogResult
            Result = ExportDialog.ShowDialog()

            If Result = DialogResult.OK Then
                If ExportDialog.FileName = "" Then
                    Exit Sub
                End If

                ' In Lite mode the first two characters of the upper-cased path must equal one of
                ' two decoded values; any other path is rejected with an information box.
                If JallaTo.modSQL.IS_Lite And Mid(UCase(ExportDialog.FileName), 1, 2) <> StringDecoder.DecodeString("", 59004) And Mid(UCase(ExportDialog.FileName), 1, 2) <> StringDecoder.DecodeString("", 63067) Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58796), StringDecoder.DecodeString("", 62926), "", "", ""), MsgBoxStyle.Information, StringDecoder.DecodeString("", 62208))
                    PollTimer.Enabled = True
                    Exit Sub
                End If

                ' This stops a file being copied onto itself. The test is an exact, case-sensitive
                ' string match against the configured path.
                If ExportDialog.FileName = AppSettings.ConfigValues(1) Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60960), StringDecoder.DecodeString("", 58535), "", "", ""), MsgBoxStyle.Critical)
                    PollTimer.Enabled = True
                    Exit Sub
                End If

                ' File.Copy without an overwrite flag throws if the target exists, so an existing
                ' file is deleted only after a Yes answer.
                If File.Exists(ExportDialog.FileName) Then
                    If MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 63361), StringDecoder.DecodeString("", 62409), "", "", ""), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        PollTimer.Enabled = True
                        Exit Sub
                    End If
                    File.Delete(ExportDialog.FileName)
                End If

                ' Checked again after the delete; if the file is still present, the copy is
                ' abandoned with a message.
                If File.Exists(ExportDialog.FileName) Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58382), StringDecoder.DecodeString("", 62854), "", "", ""))
                    PollTimer.Enabled = True
                    Exit Sub
                End If

                ' The source must exist. Otherwise the message shows its path and nothing is
                ' copied.
                If File.Exists(AppSettings.ConfigValues(1)) Then
                    File.Copy(AppSettings.ConfigValues(1), ExportDialog.FileName)
                    OpenDatabaseFile(ExportDialog.FileName)
                Else
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59806), StringDecoder.DecodeString("", 60835), "", "", "") & StringDecoder.DecodeString("", 59592) & AppSettings.ConfigValues(1) & StringDecoder.DecodeString("", 62043), MsgBoxStyle.Critical)
                    PollTimer.Enabled = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ' Any exception is reported with Err.Description; the timer is then re-enabled below.
            MsgBox(StringDecoder.DecodeString("", 59974) & Err.Description)
        End Try
        PollTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' Each recent-file slot works the same way. A caption of four characters or fewer is treated
    ''' as empty, so clicking it does nothing; otherwise GetRecentFile(n) supplies the path for slot
    ''' n.
    ''' </summary>
    Private Sub OpenRecentFile1(ByVal sender As Object, ByVal e As EventArgs) Handles PasteMenuItem2.Click
        If Len(PasteMenuItem2.Text) > 4 Then
            OpenDatabaseFile(GetRecentFile(1))
        End If
    End Sub

    Private Sub OpenRecentFile2(ByVal sender As Object, ByVal e As EventArgs) Handles CutMenuItem3.Click
        If Len(CutMenuItem3.Text) > 4 Then
            OpenDatabaseFile(GetRecentFile(2))
        End If
    End Sub

    Private Sub OpenRecentFile3(ByVal sender As Object, ByVal e As EventArgs) Handles RecentFile3MenuItem.Click
        If Len(RecentFile3MenuItem.Text) > 4 Then
            OpenDatabaseFile(GetRecentFile(3))
        End If
    End Sub

    Private Sub OpenRecentFile4(ByVal sender As Object, ByVal e As EventArgs) Handles CopyMenuItem3.Click
        If Len(CopyMenuItem3.Text) > 4 Then
            OpenDatabaseFile(GetRecentFile(4))
        End If
    End Sub

    Private Sub OpenRecentFile5(ByVal sender As Object, ByVal e As EventArgs) Handles RecentFile5MenuItem.Click
        If Len(RecentFile5MenuItem.Text) > 4 Then
            OpenDatabaseFile(GetRecentFile(5))
        End If
    End Sub

    ''' <summary>
    ''' The flag is set before Close, so it is already true when the form's closing events run.
    ''' </summary>
    Private Sub ExitApplication(ByVal sender As Object, ByVal e As EventArgs) Handles AboutMenuItem3.Click
        AppSettings.IsVerbose2 = True

        Close()
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if attached with AddHandler or called
    ''' directly.
    ''' </summary>
    Private Sub OnCommandOne(ByVal sender As Object, ByVal e As EventArgs)
        RefreshCurrentView()
    End Sub

    Private Sub OnCommandTwo(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemThree.Click
        PromptAndReload()
    End Sub

    Private Sub OnCommandThree(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemFifteen.Click
        StepZoomOut()
    End Sub

    Private Sub OnCommandFour(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemSixteen.Click
        StepZoomIn()
    End Sub

    Private Sub OnCommandFive(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemSeventeen.Click
        MoveToPreviousDay()
    End Sub

    Private Sub OnCommandSix(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemEighteen.Click
        MoveToNextDay()
    End Sub

    ''' <summary>
    ''' ShowDialog does not dispose a modal form, so the dialog is disposed right away. Its result
    ''' is not used. The wait cursor covers the dialog and any refresh.
    ''' </summary>
    Private Sub ShowOptionsAndRefresh(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItemTwelve.Click
        Cursor = Cursors.WaitCursor
        Dim OptionsDialog As New OptionsForm

        Dim Result As DialogResult
        Result = OptionsDialog.ShowDialog()

        OptionsDialog.Dispose()

        StatusLabel2.Text = ""
        StatusLabel2.ForeColor = Color.Black

        ' The views, menus, date picker and status bar are rebuilt only when SelectedIds equals
        ' "Show Schedule" exactly; any other value leaves them as they were.
        If AppSettings.SelectedIds = "Show Schedule" Then

            RefreshView()
            UpdateMenuState()
            LoadRecentMenu()
            UpdateDatePicker()
            UpdateStatusBar()
            ClockLabel.Text = ""
            ClockLabel.BackColor = Color.LightGreen
        End If

        Cursor = Cursors.Arrow


    End Sub

    ''' <summary>
    ''' This runs only when ExtraFilter is longer than two characters. After a Yes, it calls
    ''' ExportToFile with SaveMe False and ShowWarning True, and suggests "ALL_REMOVED_" plus the
    ''' current time as the file name.
    ''' </summary>
    Private Sub BackupWithTimestamp(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteMenuItem.Click
        If Len(AppSettings.ExtraFilter) > 2 Then
            Dim QuestionAnswer As DialogResult
            QuestionAnswer = MessageBox.Show(AppSettings.FormatText("Are you sure you want to remove ALL appointments clearing them from the database", StringDecoder.DecodeString("", 62164), "", "", ""), "Remove All Appointments?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If QuestionAnswer = DialogResult.No Then Exit Sub
            ExportToFile(False, True, "ALL_REMOVED_" & Now.ToString("DD-MM-YY-HH-MM-SS"))
        End If

    End Sub

    ''' <summary>
    ''' Same guard and flags as the handler above, but the dialog opens with no suggested name.
    ''' </summary>
    Private Sub ConfirmAndExport(ByVal sender As Object, ByVal e As EventArgs) Handles ToolbarMenuItem.Click
        If Len(AppSettings.ExtraFilter) > 2 Then
            Dim QuestionAnswer As DialogResult
            QuestionAnswer = MessageBox.Show(AppSettings.FormatText("Are you sure you want to remove ALL appointments NOT SAVING THEM to the database", StringDecoder.DecodeString("", 59816), "", "", ""), "Remove All Appointments?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If QuestionAnswer = DialogResult.No Then Exit Sub
            ExportToFile(False, True, "")
        End If
    End Sub

    ''' <summary>
    ''' This is the only caller shown that passes SaveMe True, and ShowWarning is False here.
    ''' </summary>
    Private Sub SaveWithDialog(ByVal sender As Object, ByVal e As EventArgs) Handles SettingsMenuItem2.Click
        ExportToFile(True, False, "")

    End Sub

    ''' <summary>
    ''' Reads a start folder from an INI file in AppDataDirectory, falling back to the current
    ''' database's folder. It then shows ExportDialog and, on OK, runs ExportReport on a fresh
    ''' ProgressForm. ShowWarning becomes the form's IsRunning value, and SaveMe is passed as
    ''' ExportReport's second argument.
    ''' </summary>
    Private Sub ExportToFile(ByVal SaveMe As Boolean, ByVal ShowWarning As Boolean, ByVal NewAppName As String)
        ' MyTimer is the same PollTimer object, so disabling it pauses polling.
        Dim MyTimer As System.Windows.Forms.Timer = PollTimer
        MyTimer.Enabled = False
        Try
            Dim SettingsIni As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))

            ' The third argument is the default returned when the INI entry is absent.
            Dim FullPath As String = SettingsIni.ReadString(StringDecoder.DecodeString("", 58004), StringDecoder.DecodeString("", 59972), Path.GetDirectoryName(AppSettings.ConfigValues(1)))

            SettingsIni = Nothing

            ExportDialog.FileName = NewAppName
            ExportDialog.Title = AppSettings.FormatText("Save Current Appointment As ", StringDecoder.DecodeString("", 63284), "", "", "")

            ExportDialog.Filter = StringDecoder.DecodeString("", 60706)

            ExportDialog.CheckFileExists = False
            ExportDialog.InitialDirectory = FullPath

            Dim Result As DialogResult
            Result = ExportDialog.ShowDialog

            If Result = DialogResult.OK Then

                FullPath = Path.GetFullPath(ExportDialog.FileName)

                If ExportDialog.FileName = "" Then

                    MyTimer.Enabled = True

                    Exit Sub
                End If


                ' A new ProgressForm is used for each export and disposed as soon as ExportReport
                ' returns.
                Dim fsaal As New ProgressForm

                fsaal.Caption = ExportDialog.FileName
                fsaal.IsRunning = ShowWarning
                fsaal.ExportReport(False, SaveMe, 99999, 0, "", "")
                fsaal.Dispose()

            End If

        Catch ex As Exception
            ' The timer is re-enabled after an error as well as after success or cancel.
            MsgBox("Error: " & Err.Description)
        End Try
        MyTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' This handler calls ShowReminders with all three arguments False.
    ''' </summary>
    Private Sub ClearConfiguration(ByVal sender As Object, ByVal e As EventArgs) Handles ExitMenuItem.Click
        ShowReminders(False, False, False)
    End Sub

End Class
