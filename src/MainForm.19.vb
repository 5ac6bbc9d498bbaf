' Menu and label handlers on the main form that open modal dialogs and run import, export and
' cleanup passes through ProgressForm. Three handlers share one pattern: a TipDialog entry is
' loaded and confirmed, a busy SearchForm is shown with a negative SelectedCount that picks its
' mode, and afterwards the view is refreshed if AppSettings.SelectedIds is non-empty. The import,
' export and cleanup paths read folder locations from an IniFile under
' AppSettings.AppDataDirectory. They hand file paths to ProgressForm through its Caption before
' calling its work methods. Clicks on ClockLabel set JallaTo.modSQL.bForceError from a yes/no
' prompt.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    Private Sub OnBackupClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LanguageMenuItem2.Click

        Dim tip As New TipDialog
        Dim search As SearchForm
        ' The SearchForm runs only when LoadEntry(11, "", "") returns a positive value and the
        ' user then closes the tip with OK.
        If tip.LoadEntry(11, "", "") > 0 Then
            If tip.ShowDialog() = Windows.Forms.DialogResult.OK Then
                tip.Dispose()
                ' The wait cursor covers the whole modal SearchForm run and is set back to Arrow
                ' once the form is disposed.
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                search = New SearchForm
                ' The SearchForm handlers in this class pass -5, -1, -6 and -7 here, so this value
                ' is what tells SearchForm which mode to run.
                search.SelectedCount = -5
                search.IsBusy = True
                search.ShowDialog()
                search.Dispose()
                Me.Cursor = System.Windows.Forms.Cursors.Arrow

                ' SearchForm may leave ids in AppSettings.SelectedIds; Len of an empty or Nothing
                ' string is 0, so the view is refreshed only when ids remain.
                If Len(AppSettings.SelectedIds) > 0 Then
                    Me.RefreshView()
                Else
                End If
            Else
                ' A declined tip is disposed here instead of above, so both answers release the
                ' dialog.
                tip.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same tip-then-SearchForm flow as OnBackupClick, differing only in passing mode -1.
    ''' </summary>
    Private Sub OnRestoreClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemSix.Click

        Dim tip As New TipDialog
        Dim search As SearchForm
        If tip.LoadEntry(11, "", "") > 0 Then
            If tip.ShowDialog() = Windows.Forms.DialogResult.OK Then
                tip.Dispose()
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                search = New SearchForm
                search.SelectedCount = -1
                search.IsBusy = True
                search.ShowDialog()
                search.Dispose()
                Me.Cursor = System.Windows.Forms.Cursors.Arrow

                If Len(AppSettings.SelectedIds) > 0 Then
                    Me.RefreshView()
                Else
                End If
            Else
                tip.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same tip-then-SearchForm flow, with mode -6.
    ''' </summary>
    Private Sub OnExportClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemTen.Click

        Dim tip As New TipDialog
        Dim search As SearchForm
        If tip.LoadEntry(11, "", "") > 0 Then
            If tip.ShowDialog() = Windows.Forms.DialogResult.OK Then
                tip.Dispose()
                search = New SearchForm
                search.SelectedCount = -6
                search.IsBusy = True
                search.ShowDialog()
                search.Dispose()
                ' The cursor is set to Arrow after the dialog closes.
                Me.Cursor = System.Windows.Forms.Cursors.Arrow

                If Len(AppSettings.SelectedIds) > 0 Then
                    Me.RefreshView()
                Else
                End If
            Else
                tip.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick a file, remembers its folder in the settings IniFile, converts the file
    ''' through ProgressForm and then imports the converted result.
    ''' </summary>
    Private Sub OnTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolbarRefreshMenuItem.Click

        ' PollTimer stays paused for the whole pick-and-import run and is re-enabled after the Try
        ' block, so it resumes whether the import succeeds or throws.
        Me.PollTimer.Enabled = False
        Do
            Try
                Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
                ' The last used folder falls back to the directory of AppSettings.ConfigValues(1)
                ' when the ini key is absent, and it seeds the dialog's InitialDirectory.
                Dim folder As String = settingsFile.ReadString(StringDecoder.DecodeString("", 58004), StringDecoder.DecodeString("", 59972), IO.Path.GetDirectoryName(AppSettings.ConfigValues(1))), readCount As Int64, writeCount As Int64, skipCount As Int64, errorCount As Int64, fileNumber As Integer, progress As ProgressForm, settingsWriter As IniFile
                settingsFile = Nothing
                With FileChooser
                    .Title = AppSettings.FormatText(StringDecoder.DecodeString("", 57952), StringDecoder.DecodeString("", 60908), "", "", "")
                    .FileName = ""
                    .Filter = StringDecoder.DecodeString("", 58385)
                    .InitialDirectory = folder
                    .ShowDialog()
                    ' An empty FileName means the dialog was cancelled, so nothing is written,
                    ' converted or imported.
                    If .FileName.Length <> 0 Then
                        If .CheckFileExists Then
                            ' The full path is saved under the same section and key read above, so
                            ' the next run starts from it.
                            folder = IO.Path.GetFullPath(.FileName)
                            settingsWriter = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
                            settingsWriter.WriteString(StringDecoder.DecodeString("", 58004), StringDecoder.DecodeString("", 59972), folder)
                            settingsWriter = Nothing
                            writeCount = 0
                            readCount = 0
                            errorCount = 0
                            skipCount = 0
                            fileNumber = FreeFile()
                            progress = New ProgressForm
                            progress.Caption = FileChooser.FileName
                            ' ConvertFile works on the file named in Caption. Only on success is
                            ' Caption switched to a path under AppDataDirectory and RunImport
                            ' started with every flag False.
                            If progress.ConvertFile() Then
                                progress.Caption = AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 58969)
                                progress.RunImport(False, False, False, False, False)
                            Else
                                MsgBox(StringDecoder.DecodeString("", 58418), MsgBoxStyle.Critical)
                            End If
                            progress.Dispose()
                            If Len(AppSettings.SelectedIds) > 0 Then
                                Me.RefreshView()
                            Else

                            End If
                        End If
                    End If
                End With
            Catch ex As Exception
                ' Err.Description supplies the text of the caught exception.
                MsgBox(StringDecoder.DecodeString("", 59123) & Err.Description)
            End Try
            ' FileClose with no arguments closes every file opened through the Visual Basic file
            ' functions.
            FileClose()
            Me.PollTimer.Enabled = True
            Exit Do
        Loop

    End Sub

    ''' <summary>
    ''' Runs SearchForm in mode -7 without a tip prompt or a refresh afterwards.
    ''' </summary>
    Private Sub ShowOptionsDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindMenuItem2.Click

        Dim search As SearchForm
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        search = New SearchForm
        With search
            .SelectedCount = -7
            .IsBusy = True
            .ShowDialog()
            .Dispose()
        End With
        Me.Cursor = System.Windows.Forms.Cursors.Arrow

    End Sub

    Private Sub OnCleanClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemTwo.Click

        Me.DeleteOldFiles()

    End Sub

    ''' <summary>
    ''' Exports a report into the configured target folder, choosing the ExportReport arguments by
    ''' an export mode read from the application ini.
    ''' </summary>
    Private Sub SaveLastRun()

        Dim exportMode As String = AppSettings.IniValue(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 60447))
        ' The fallback value is the same string as the third Case, so an unset mode takes that
        ' branch.
        If exportMode = "" Then exportMode = StringDecoder.DecodeString("", 62381)

        Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        Dim sourceFolder As String = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 60362), AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63370)))
        Dim targetFolder As String = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 59913), AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 61029)))
        settingsFile = Nothing

        ' Equal source and target folders stop the export with a warning before any ProgressForm
        ' is created.
        If sourceFolder = targetFolder Then
            MsgBox(StringDecoder.DecodeString("", 62517), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim progress As New ProgressForm

        With progress
            ' Caption carries the target name, built from the target folder,
            ' AppSettings.DisplayPage and the current time formatted with a pattern.
            .Caption = targetFolder & StringDecoder.DecodeString("", 58294) & AppSettings.DisplayPage & StringDecoder.DecodeString("", 61940) & Now.ToString(StringDecoder.DecodeString("", 57509)) & StringDecoder.DecodeString("", 59034)
            ' A mode that matches no Case runs nothing, and the form is just disposed.
            Select Case exportMode
                Case StringDecoder.DecodeString("", 60533)
                    .IsRunning = True
                    .ExportReport(True, True, 99999, 0, "", "")
                Case StringDecoder.DecodeString("", 58321)
                    .IsRunning = True
                    ' This branch differs from the first only by the extra string in the fifth
                    ' argument.
                    .ExportReport(True, True, 99999, 0, StringDecoder.DecodeString("", 60544), "")
                Case StringDecoder.DecodeString("", 62381)
                    .IsRunning = True
                    ' The default branch passes False as the second argument, unlike the other
                    ' two.
                    .ExportReport(True, False, 99999, 0, "", "")
                Case Else
            End Select
            .Dispose()
        End With


    End Sub

    ''' <summary>
    ''' Runs each matching file in the source folder through ProgressForm and deletes the file once
    ''' its processing returns True.
    ''' </summary>
    Private Sub DeleteOldFiles()

        Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        Dim sourceFolder As String = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 60362), AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63370)))
        Dim targetFolder As String = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 59913), AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 61029)))
        settingsFile = Nothing

        ' Same guard as in SaveLastRun, so processing never runs against a folder that is also the
        ' target.
        If sourceFolder = targetFolder Then
            MsgBox(StringDecoder.DecodeString("", 62517), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim cleanMode As String = AppSettings.IniValue(StringDecoder.DecodeString("", 57706), StringDecoder.DecodeString("", 59345))
        ' The fallback value equals the RunImport(True, False, ...) case below, so an unset mode
        ' imports.
        If cleanMode = "" Then cleanMode = StringDecoder.DecodeString("", 58864)
        ' One mode value skips the whole pass, including AddToList and the refresh.
        If cleanMode <> StringDecoder.DecodeString("", 62070) Then
            Try
                Dim progress As New ProgressForm
                Dim folder As New IO.DirectoryInfo(sourceFolder)
                ' An empty folder yields an empty array, so the loop body never runs.
                Dim files As IO.FileInfo() = folder.GetFiles(StringDecoder.DecodeString("", 60733))

                Dim file As IO.FileInfo
                For Each file In files
                    Dim processed As Boolean = False
                    ' Caption tells ProgressForm which file the following call should process.
                    progress.Caption = sourceFolder & StringDecoder.DecodeString("", 63377) & file.Name

                    Select Case cleanMode
                        Case StringDecoder.DecodeString("", 59572)
                            processed = progress.SaveScheduleChanges(True, False, False, 0, "", False, False)
                        Case StringDecoder.DecodeString("", 58864)
                            processed = progress.RunImport(True, False, False, False, True)
                        Case StringDecoder.DecodeString("", 57582)
                            processed = progress.RunImport(True, True, False, False, True)
                        Case Else
                    End Select
                    ' Files are deleted only after successful processing, so a failed file stays
                    ' in the folder for a later run. A failed delete is reported, and the loop
                    ' goes on with the next file.
                    If processed Then
                        Try
                            IO.File.Delete(sourceFolder & StringDecoder.DecodeString("", 63377) & file.Name)
                        Catch deleteError As Exception
                            MsgBox(StringDecoder.DecodeString("", 58515) & Err.Description)
                        End Try
                    End If
                Next
                folder = Nothing
                files = Nothing
                progress.Dispose()
            Catch ex As Exception
                ' An exception while listing or processing stops the remaining files, but
                ' AddToList and the refresh below still run.
                MsgBox(StringDecoder.DecodeString("", 61005) & Err.Description)
            End Try

            ' AddToList(-1) runs after every cleanup pass that was not skipped, before SelectedIds
            ' is checked for a refresh.
            AppSettings.AddToList(-1)
            If Len(AppSettings.SelectedIds) > 0 Then
                Me.RefreshView()
            Else

            End If
        End If

    End Sub

    Private Sub OnEditClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolbarAboutMenuItem.Click

        ' One ini setting decides between the editable CoordinateEditorForm and the
        ' ItemViewDialog.
        If AppSettings.IniValue(StringDecoder.DecodeString("", 63267), StringDecoder.DecodeString("", 62826)) = StringDecoder.DecodeString("", 61084) Then
            Dim editor As New CoordinateEditorForm

            With editor
                .LoadRow()

                ' The editor is disposed only when closed with OK.
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    .Dispose()
                Else
                End If
            End With
        Else

            Dim viewer As New ItemViewDialog
            viewer.LoadRow()

            viewer.ShowDialog()
            viewer.Dispose()

        End If

    End Sub

    Private Sub OnForceErrorPrompt(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClockLabel.Click

        ' Yes sets the flag and any other answer clears it, so each prompt overwrites the previous
        ' choice.
        Select Case MessageBox.Show(StringDecoder.DecodeString("", 59725), StringDecoder.DecodeString("", 58085), System.Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question)
            Case Windows.Forms.DialogResult.Yes
                JallaTo.modSQL.bForceError = True
            Case Else
                JallaTo.modSQL.bForceError = False
        End Select

    End Sub

    ''' <summary>
    ''' A double-click shows the same prompt and applies the same rule as a single click.
    ''' </summary>
    Private Sub OnForceErrorPromptCopy(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClockLabel.DoubleClick

        Select Case MessageBox.Show(StringDecoder.DecodeString("", 59725), StringDecoder.DecodeString("", 58085), System.Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question)
            Case Windows.Forms.DialogResult.Yes
                JallaTo.modSQL.bForceError = True
            Case Else
                JallaTo.modSQL.bForceError = False
        End Select

    End Sub

End Class
