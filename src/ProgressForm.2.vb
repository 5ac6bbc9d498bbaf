' Builds schedule files from a text template and database rows, then optionally posts them to a
' web endpoint and copies them to an FTP server, showing progress on this form. RunSync reads its
' settings from an INI file, empties the local cache directory, swaps in a filter file, and builds
' WHERE clauses from the filter and AppSettings.ExtraFilter. It then cuts a repeating row block
' out of the template, queries resources and their events in a day window, renders each event with
' DateFormatter and writes the results into the cache. The upload and FTP stages send every file
' found in the cache afterwards, so the cache must be emptied before generation. An error in
' either stage shows a dialog and lets the run go on; any other error ends the run with False.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports JallaTo.modSQL

Partial Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    'Build and publish the schedule files
    Public Function RunSync(silent As Boolean) As Boolean
        ' When AllowEmptyValues is on, a query is counted first. With 26 or more rows (upper bound
        ' 25 or higher), CheckForUpdates(1) is called and the function exits before the Try block,
        ' returning the Boolean default of False without changing the cursor.
        If AppSettings.AllowEmptyValues = True Then

            Dim queryText As String
            queryText = StringDecoder.DecodeString("", 57723)
            Dim queryData As DataSet = Nothing
            Dim QueryRows = SQL_Read_DataSet(queryText, queryData, True, False, False, False).Tables(0).Select

            If QueryRows.GetUpperBound(0) >= 25 Then
                AppSettings.CheckForUpdates(1)
                Exit Function
            Else
                QueryRows = Nothing
            End If
        End If
        ' The wait cursor is reset on the normal path after the FTP stage and in the outer Catch,
        ' so both ways out restore it.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try

            '***** Get info from settings file
            Dim settingsFile As IniFile
            Dim filterFile As String, daysFrom As String, ftpDirectory As String, ftpPassword As String, daysTo As String
            Dim cacheDir As String, ftpUser As String, uploadKey As String, uploadUser As String
            Dim formatter As DateFormatter
            Dim resourceData, eventData As DataSet
            Dim ftpHost As String
            Dim doUpload As Boolean
            Dim doFtp As Boolean
            Dim splitFiles As Boolean
            ' Every setting comes from one INI file under AppDataDirectory. Each read passes a
            ' section, a key and a default that is used when the key is missing.
            settingsFile = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
            daysFrom = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 59679), StringDecoder.DecodeString("", 59913)))
            filterFile = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 57507), StringDecoder.DecodeString("", 62419)))
            cacheDir = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 62125), AppSettings.SourceLabel & ""))
            ftpDirectory = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 63130), StringDecoder.DecodeString("", 57509)))
            daysTo = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 62616), StringDecoder.DecodeString("", 60944)))
            ' CBool throws on text that is not a Boolean form, and the outer Catch then ends the
            ' run with False.
            splitFiles = CBool(settingsFile.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 60459), StringDecoder.DecodeString("", 60944)))
            doFtp = CBool(settingsFile.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 61613), StringDecoder.DecodeString("", 60944)))
            doUpload = CBool(settingsFile.ReadString(StringDecoder.DecodeString("", 58482), StringDecoder.DecodeString("", 58180), StringDecoder.DecodeString("", 60944)))
            uploadUser = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 57487), ""))
            uploadKey = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 63659), ""))
            ftpUser = "" & Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 58285), ""))
            ftpPassword = "" & Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60692), ""))
            ftpHost = "" & Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 62460), StringDecoder.DecodeString("", 60709), StringDecoder.DecodeString("", 59292)))
            ' Only the string values are kept from here on.
            settingsFile = Nothing

            '***** Set defaults
            splitFiles = True
            ' A non-numeric day offset falls back to its default, so the CInt calls in the event
            ' queries get a number.
            If Not IsNumeric(daysFrom) Then daysFrom = StringDecoder.DecodeString("", 59913)
            If Not IsNumeric(daysTo) Then daysTo = StringDecoder.DecodeString("", 60944)
            ' An empty cache setting becomes SourceLabel plus a separator. An empty FTP directory
            ' becomes the separator alone.
            If Len(cacheDir) = 0 Then cacheDir = AppSettings.SourceLabel & StringDecoder.DecodeString("", 63377)
            If Len(ftpDirectory) = 0 Then ftpDirectory = StringDecoder.DecodeString("", 63377)

            '**** Delete all files in localcache directory
            Dim cachedFiles() As String = System.IO.Directory.GetFiles(cacheDir & StringDecoder.DecodeString("", 63377), StringDecoder.DecodeString("", 58628))
            Dim cacheFile As String
            ' Directory.GetFiles throws if the cache directory is missing, which sends control to
            ' the outer Catch. Inside the loop, a file that cannot be deleted is skipped silently.
            For Each cacheFile In cachedFiles
                Try
                    ' File.Delete refuses read-only files, so the read-only bit is cleared first.
                    If CInt(File.GetAttributes(cacheFile)) And FileAttributes.ReadOnly Then
                        File.SetAttributes(cacheFile, FileAttributes.Normal)
                    End If
                    File.Delete(cacheFile)
                Catch ex As Exception
                End Try
            Next

            ' The current filter is saved to a path built from ConfigValues(14) before filterFile
            ' is loaded over it. The copy saved here is reloaded once the files are written, which
            ' puts the filter back.
            Dim filterForm As New ScheduleFilterForm
            filterForm.SaveFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60375) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694), True, False)
            If File.Exists(filterFile) Then filterForm.LoadFile(filterFile, True, False)
            filterForm.Dispose()

            '***** Create WHERE clause of branches,tablenames, resources 
            Dim resourceClause As String = ""
            ' The resource clause is added only when Filter_Resource_SQL is non-empty. It is
            ' wrapped in decoded prefix and suffix text.
            If Len(Filter_Resource_SQL) > 0 Then resourceClause = StringDecoder.DecodeString("", 61255) & Filter_Resource_SQL & StringDecoder.DecodeString("", 59505)
            Dim filterClause As String = ""
            ' ExtraFilter is used only when it is longer than 2 characters, and its first
            ' character picks the form. One marker gives no clause. A second marker joins the text
            ' after that character with a different prefix. Any other first character joins the
            ' whole string with the same prefix used for the resource clause.
            If Len(AppSettings.ExtraFilter) > 2 Then
                If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530) Then
                    filterClause = ""
                ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                    filterClause = StringDecoder.DecodeString("", 60368) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & StringDecoder.DecodeString("", 59505)
                Else
                    filterClause = StringDecoder.DecodeString("", 61255) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
                End If
            End If

            '****  Get the physical path of the current launch file
            Dim templatePath As String = StringDecoder.DecodeString("", 60098)
            ' The template is found under the folder named by a setting only when one setting
            ' matches a value and the folder setting is non-empty. Otherwise it is found under the
            ' user's Personal folder plus AppName.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 57830)) = StringDecoder.DecodeString("", 61084) Then

                If AppSettings.SettingValue(StringDecoder.DecodeString("", 61520)) <> "" Then
                    templatePath = AppSettings.SettingValue(StringDecoder.DecodeString("", 61520)) & StringDecoder.DecodeString("", 63377) & templatePath
                Else
                    templatePath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringDecoder.DecodeString("", 63377) & AppSettings.AppName & StringDecoder.DecodeString("", 60357) & templatePath
                End If
            Else
                templatePath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringDecoder.DecodeString("", 63377) & AppSettings.AppName & StringDecoder.DecodeString("", 60357) & templatePath
            End If
            Dim templateText As String = File.ReadAllText(templatePath)
            Dim outputText As String = ""

            Dim rowTemplate As String = ""
            Dim rowsText As String = ""
            ' InStr is 1-based and returns 0 when the text is not found, so the row block is cut
            ' out only when both markers exist and the end comes after the start.
            Dim startPos As Int32 = InStr(1, templateText, StringDecoder.DecodeString("", 59671))
            Dim endPos As Int32 = InStr(1, templateText, StringDecoder.DecodeString("", 59344))
            If startPos > 0 Then
                If endPos > startPos Then
                    ' The 12 characters after startPos are skipped, so the row template starts
                    ' just past the opening marker. Example: startPos 100 and endPos 150 give
                    ' Mid(text, 112, 38), which is characters 112 to 149.
                    rowTemplate = Mid(templateText, startPos + 12, (endPos - startPos) - 12)
                    templateText = Replace(templateText, StringDecoder.DecodeString("", 57635), StringDecoder.DecodeString("", 59344))
                    ' The whole marked block is replaced with a placeholder token. Rendered rows
                    ' are later inserted in front of that token.
                    templateText = Replace(templateText, StringDecoder.DecodeString("", 59671) & rowTemplate & StringDecoder.DecodeString("", 59344), StringDecoder.DecodeString("", 60925))
                End If
            End If

            Dim fileName As String = ""
            formatter = New DateFormatter
            Dim recordLimit As Integer
            ' The resource query is capped at three rows per page: PageNumber 5 gives 15. A
            ' PageNumber above 99, for example 100, gives 999999 instead of 300.
            recordLimit = AppSettings.PageNumber * 3
            If AppSettings.PageNumber > 99 Then recordLimit = 999999
            Dim readData As DataSet = Nothing
            resourceData = SQL_Read_DataSet(StringDecoder.DecodeString("", 59991) & CStr(recordLimit) & StringDecoder.DecodeString("", 62619) & resourceClause & filterClause, readData, False, False, False, False)
            eventData = Nothing
            ' The extra 1 on Maximum leaves room for the increment, and the bar wraps to 0
            ' whenever it reaches Maximum.
            Me.Progress.Maximum = resourceData.Tables(0).Rows.Count + 1
            For Each resourceRow As DataRow In resourceData.Tables(0).Select
                Me.Progress.Value += 1
                Me.Progress.Refresh()
                If Me.Progress.Value = Me.Progress.Maximum Then Me.Progress.Value = 0
                ' Have to place a filename here, because the data for multiple events could span mutliple months
                ' so we just set it here, and pull all the data for once.

                If splitFiles Then
                    ' Events are read for the window from today plus daysFrom to today plus
                    ' daysTo. In split mode the current resource's column value is added to the
                    ' criteria, so each query returns only that resource's events.
                    eventData = AppSettings.QueryEvents(StringDecoder.DecodeString("", 61115) & DateAdd(DateInterval.Day, CInt(daysFrom), Now).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 60884) & DateAdd(DateInterval.Day, CInt(daysTo), Now).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61180) & CStr(resourceRow.Item(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60720), True, 9999999, "")
                Else
                    eventData = AppSettings.QueryEvents(StringDecoder.DecodeString("", 61115) & DateAdd(DateInterval.Day, CInt(daysFrom), Now).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 60884) & DateAdd(DateInterval.Day, CInt(daysTo), Now).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61809), True, 9999999, "")
                End If

                '***** Create filename's
                fileName = StringDecoder.DecodeString("", 57509) & CStr(resourceRow.Item(StringDecoder.DecodeString("", 61316)))
                ' The resource name is cleaned with a regular expression, lowercased and given a
                ' suffix, and the result becomes the cache file name.
                fileName = Regex.Replace(fileName, StringDecoder.DecodeString("", 59366), StringDecoder.DecodeString("", 61940))
                fileName = (LCase(fileName) & StringDecoder.DecodeString("", 58358))
                For Each eventRow As DataRow In eventData.Tables(0).Select
                    ' rowsText builds up across resources until it is cleared. In split mode it is
                    ' cleared after each file, so a file holds only its own resource's rows.
                    rowsText = rowsText & formatter.RenderTemplate("", 0, rowTemplate, eventRow)
                Next
                ' The placeholder is kept after the rows so more text could still be added. The
                ' split branch then strips it before writing.
                outputText = Replace(templateText, StringDecoder.DecodeString("", 60925), rowsText & StringDecoder.DecodeString("", 60925))
                If splitFiles Then
                    rowsText = ""
                    outputText = Replace(outputText, StringDecoder.DecodeString("", 60925), "")
                    File.WriteAllText(cacheDir & StringDecoder.DecodeString("", 63377) & fileName, outputText)

                Else
                    ' Without split mode the event query does not depend on the resource, so the
                    ' loop stops after the first resource. The single file is written below.
                    Exit For
                End If
            Next
            formatter = Nothing

            '***** Now create the default file for possible subsequent user  selections
            If Not splitFiles Then
                rowsText = ""
                outputText = Replace(outputText, StringDecoder.DecodeString("", 60925), "")
                File.WriteAllText(cacheDir & StringDecoder.DecodeString("", 59198), outputText)
            End If

            ' This reloads the filter saved before filterFile was applied.
            Dim restoreForm As New ScheduleFilterForm
            restoreForm.LoadFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60375) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694), True, False)
            restoreForm.Dispose()

            '***** Upload the files
            If doUpload Then
                ' The files are counted only to size the progress bar, as Maximum = count + 1 with
                ' the bar starting at 1.
                Dim fileCount As Int32 = 0
                For Each countedFile As String In System.IO.Directory.GetFiles(cacheDir & StringDecoder.DecodeString("", 63377), StringDecoder.DecodeString("", 58628))
                    fileCount += 1
                Next
                Me.Progress.Maximum = fileCount + 1
                Me.Progress.Value = 1
                Me.Progress.Refresh()
                Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60546), StringDecoder.DecodeString("", 62830), "", "", "")
                Dim GetPCName As String = ""
                Try
                    Dim sessionReader As New SessionInfoReader
                    ' If reading the user name fails, the error is ignored and the machine name is
                    ' used below. A non-empty name gets a decoded prefix after a character is
                    ' replaced.
                    GetPCName = sessionReader.GetUpperUserName()
                    sessionReader = Nothing
                    GetPCName = GetPCName.Replace(StringDecoder.DecodeString("", 57386), StringDecoder.DecodeString("", 61491))
                    If GetPCName <> "" Then GetPCName = StringDecoder.DecodeString("", 61553) & GetPCName
                Catch ex As Exception
                End Try
                Dim appVersion As Version
                appVersion = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version

                ' The version string joins Major, Minor and Build with a decoded separator, for
                ' example 2, 4 and 17.
                Dim versionText As String = appVersion.Major.ToString() & StringDecoder.DecodeString("", 59042) & appVersion.Minor.ToString() & StringDecoder.DecodeString("", 59042) & appVersion.Build.ToString()
                If GetPCName = "" Then GetPCName = System.Environment.MachineName.Replace(StringDecoder.DecodeString("", 57386), StringDecoder.DecodeString("", 61491))
                Dim hostName As String = System.Net.Dns.GetHostName()
                ' Only the first address DNS returns for the local host name is sent.
                Dim hostAddress As String = System.Net.Dns.GetHostEntry(hostName).AddressList(0).ToString
                Dim client As New WebClient
                ' Default network credentials are given to the proxy unless this setting equals
                ' the decoded value.
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 60499)) <> StringDecoder.DecodeString("", 60944) Then
                    client.Proxy.Credentials = CredentialCache.DefaultNetworkCredentials
                End If
                Dim response As String = ""
                Dim requestBytes() As Byte = Nothing
                Try
                    For Each uploadFile As String In System.IO.Directory.GetFiles(cacheDir & StringDecoder.DecodeString("", 63377), StringDecoder.DecodeString("", 58628))
                        Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59122), StringDecoder.DecodeString("", 58812), "", "", "") & StringDecoder.DecodeString("", 59592) & System.IO.Path.GetFileName(uploadFile) & StringDecoder.DecodeString("", 59389)
                        client.Headers.Clear()
                        ' Each request body is UTF-8 text. It holds the upload user and key,
                        ' version, PC name, address, file name and the file's full contents.
                        requestBytes = System.Text.Encoding.UTF8.GetBytes(StringDecoder.DecodeString("", 59258) & uploadUser & StringDecoder.DecodeString("", 61392) & uploadKey & StringDecoder.DecodeString("", 59731) & versionText & StringDecoder.DecodeString("", 57361) & GetPCName & StringDecoder.DecodeString("", 58334) & hostAddress & StringDecoder.DecodeString("", 58947) & System.IO.Path.GetFileName(uploadFile) & StringDecoder.DecodeString("", 60073) & File.ReadAllText(uploadFile))
                        client.Headers.Add(StringDecoder.DecodeString("", 59730), StringDecoder.DecodeString("", 63082))
                        Dim responseBytes() As Byte = client.UploadData(StringDecoder.DecodeString("", 59724) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 62586), StringDecoder.DecodeString("", 63037), requestBytes)
                        response = System.Text.Encoding.UTF8.GetString(responseBytes)
                        ' A reply is accepted only if it is longer than 2 characters and starts
                        ' with the expected 2-character prefix. Any other reply raises error 9,
                        ' which stops the remaining uploads.
                        If Len(response) > 2 Then
                            If response.Substring(0, 2) = StringDecoder.DecodeString("", 63643) Then
                                Dim parts As String() = response.Substring(2).Split("|"c)
                            Else
                                Err.Raise(9, , StringDecoder.DecodeString("", 61880) & response)
                            End If
                        Else
                            Err.Raise(9, , StringDecoder.DecodeString("", 61148))
                        End If
                        Me.Progress.Value += 1
                        Me.Progress.Refresh()
                        If Me.Progress.Value = Me.Progress.Maximum Then Me.Progress.Value = 0
                    Next
                Catch ex As Exception
                    Dim uploadError As New TipDialog
                    uploadError.LoadEntry(0, StringDecoder.DecodeString("", 60804) & Err.Description, "")
                    uploadError.ShowDialog()
                    uploadError.Dispose()
                End Try
                client.Dispose()
                requestBytes = Nothing
            End If

            '***** Perform FTP
            If doFtp Then
                Dim ftpFileCount As Int32 = 0
                Dim listing As String, countedFtpFile As String
                For Each countedFtpFile In System.IO.Directory.GetFiles(cacheDir & StringDecoder.DecodeString("", 63377), StringDecoder.DecodeString("", 58628))
                    ftpFileCount += 1
                Next
                Me.Progress.Maximum = ftpFileCount + 1
                Me.Progress.Value = 1
                Me.Progress.Refresh()
                Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60546), StringDecoder.DecodeString("", 58688), "", "", "")
                Dim ftp As Utilities.FTP.FTPclient
                ftp = New Utilities.FTP.FTPclient(ftpHost, ftpUser, ftpPassword)
                ' The directory listing happens outside the inner Try, so a connection failure
                ' here goes to the outer Catch and returns False.
                listing = ftp.ListDirectory("").ToString
                Try
                    ftp.CurrentDirectory = ftpDirectory
                    For Each ftpFile As String In System.IO.Directory.GetFiles(cacheDir & StringDecoder.DecodeString("", 63377), StringDecoder.DecodeString("", 58628))
                        Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59122), StringDecoder.DecodeString("", 58812), "", "", "") & StringDecoder.DecodeString("", 59592) & System.IO.Path.GetFileName(ftpFile) & StringDecoder.DecodeString("", 59389)
                        ftp.Upload(ftpFile, System.IO.Path.GetFileName(ftpFile))
                        ' After each upload the file must be found on the server, or error 9 stops
                        ' the remaining FTP transfers.
                        If ftp.FtpFileExists(System.IO.Path.GetFileName(ftpFile)) = False Then Err.Raise(9, , StringDecoder.DecodeString("", 63073))
                        Me.Progress.Value += 1
                        Me.Progress.Refresh()
                        If Me.Progress.Value = Me.Progress.Maximum Then Me.Progress.Value = 0
                    Next
                Catch ex As Exception
                    Dim ftpError As New TipDialog
                    ftpError.LoadEntry(0, StringDecoder.DecodeString("", 62930) & Err.Description, "")
                    ftpError.ShowDialog()
                    ftpError.Dispose()
                End Try
                ftp = Nothing
                Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60397), StringDecoder.DecodeString("", 58581), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 61569), StringDecoder.DecodeString("", 63579), "", "", "")
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' A silent run skips the hide and the message box so it can run without a user.
            If Not silent Then
                Me.Hide()
                MsgBox(StringDecoder.DecodeString("", 62426), MsgBoxStyle.Information)
            End If

            resourceData = Nothing
            eventData = Nothing
            ' SelectedIds is reset only on success. The early exit and the error path leave it as
            ' it was.
            AppSettings.SelectedIds = StringDecoder.DecodeString("", 62633)
            Return True

        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Dim runError As New TipDialog
            runError.LoadEntry(0, StringDecoder.DecodeString("", 62106) & Err.Description, "")
            runError.ShowDialog()
            runError.Dispose()
            Return False
        End Try
    End Function

End Class
