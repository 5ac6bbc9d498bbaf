' Creates or opens data sources and shows each one as a tab on the main form. CreateNewSource and
' EditSource both show a SourceDialog, read the fields of the selected source tab (0 file, 1 MS
' SQL, 2 MySQL, 3 web) and then act on that choice. A new file database is copied from a file in
' the startup folder and then filled by a ProgressForm import; server sources are first
' test-opened. Existing files go through OpenDatabaseFile, which checks the file before calling
' AddTab and SaveRecentFile. Both dialogs stop PollTimer while they run and re-enable it on every
' exit path.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


    '--- shows dialog for user to create new database
    Private Sub CreateNewSource(Optional ByVal createMode As Boolean = False)
        ' Refuses to start when 20 or more tabs are already open, before any dialog is shown.
        If Me.MainTabs.TabCount >= 20 Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60707), StringDecoder.DecodeString("", 59964), "", "", ""), MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' StrDBPath becomes the tab's path or name and StrMsg its connection text; which field
        ' fills each depends on the selected source tab.
        Dim iReturn As System.Windows.Forms.DialogResult
        Dim bCreateNew As Boolean
        Dim bUseTemplate As Boolean
        Dim StrDBPath, StrMsg As String
        Dim nDBmode As Short  ' 0= Access database, 1= MS SQL database, 2= MySQL database, 3= web page
        Dim DBDialog As SourceDialog

        ' Polling is paused while the dialog and file work run; each Exit Sub below re-enables the
        ' timer itself, because exiting skips the final line of the method.
        Me.PollTimer.Enabled = False
        Try

            bCreateNew = False
            StrDBPath = "" : StrMsg = ""
            nDBmode = 0


            DBDialog = New SourceDialog()
            DBDialog.CreateMode = createMode
            DBDialog.ShowDialog()

            iReturn = DBDialog.DialogResult
            ' The fields are read below even if the dialog was cancelled, but bCreateNew keeps
            ' anything from being created unless OK was pressed.
            If iReturn = System.Windows.Forms.DialogResult.OK Then
                bCreateNew = True
            End If
            '-----
            If DBDialog.SourceTabs.SelectedIndex = 0 Then
                StrDBPath = DBDialog.FilePathTextBox.Text
                StrMsg = StringDecoder.DecodeString("", 60944)
            ElseIf DBDialog.SourceTabs.SelectedIndex = 1 Then
                StrMsg = DBDialog.SqlConnectionTextBox.Text
                StrDBPath = DBDialog.SqlNameTextBox.Text
            ElseIf DBDialog.SourceTabs.SelectedIndex = 2 Then
                StrMsg = DBDialog.MySqlConnectionTextBox.Text
                StrDBPath = DBDialog.MySqlNameTextBox.Text
            ElseIf DBDialog.SourceTabs.SelectedIndex = 3 Then
                ' The web entry joins the user text and the address with a separator into StrMsg,
                ' and StrDBPath gets fixed text.
                StrMsg = StringDecoder.DecodeString("", 58278) & DBDialog.WebUserTextBox.Text & StringDecoder.DecodeString("", 57386) & DBDialog.WebAddressTextBox.Text
                StrDBPath = StringDecoder.DecodeString("", 57830)
            End If

            ' The tab index doubles as the source mode, so the order of SourceTabs must stay 0
            ' file, 1 MS SQL, 2 MySQL, 3 web to match the branches below.
            nDBmode = DBDialog.SourceTabs.SelectedIndex
            bUseTemplate = DBDialog.UseTemplateCheckBox.Checked ' creation template on/off
            ' Every value needed later has been copied out of the dialog, so it can be disposed
            ' here.
            DBDialog.Dispose()

            If bCreateNew = True Then
                If nDBmode = 0 Then ' MS-Access database
                    '* cannot take a Lite database
                    If JallaTo.modSQL.IS_Lite = True And Mid(UCase(StrDBPath), 1, 2) <> "T1" _
                        And Mid(UCase(StrDBPath), 1, 2) <> "T2" Then
                        MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58796), StringDecoder.DecodeString("", 62926), "", "", ""), MsgBoxStyle.Information, StringDecoder.DecodeString("", 58085))
                        Me.PollTimer.Enabled = True
                        Exit Sub
                    End If

                    Dim ValidLetters As String
                    Dim curPosInCh As String
                    Dim I As Integer

                    ValidLetters = StringDecoder.DecodeString("", 60973)
                    ' Each character of the file name, without its folder, must appear in
                    ' ValidLetters; InStr returns 0 for a missing character, which stops creation
                    ' at the first bad one.
                    For I = 0 To Len(System.IO.Path.GetFileName(StrDBPath)) - 1
                        curPosInCh = System.IO.Path.GetFileName(StrDBPath).Substring(I, 1)
                        If InStr(ValidLetters, curPosInCh) <= 0 Then
                            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59040), StringDecoder.DecodeString("", 61116), "", "", ""), MsgBoxStyle.OkOnly)
                            Me.PollTimer.Enabled = True
                            Exit Sub
                        End If
                    Next I
                    '-- if file exists ask for replacement
                    If System.IO.File.Exists(StrDBPath) Then
                        If MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 63361), StringDecoder.DecodeString("", 58920), "", "", ""), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Me.PollTimer.Enabled = True
                            Exit Sub
                        Else
                            System.IO.File.Delete(StrDBPath)
                        End If
                    End If
                    ' Checks again so that a file still present after the delete attempt stops
                    ' creation before the copy.
                    If System.IO.File.Exists(StrDBPath) Then
                        MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58382), StringDecoder.DecodeString("", 62854), "", "", ""), MsgBoxStyle.OkOnly)
                        Me.PollTimer.Enabled = True
                        Exit Sub
                    End If

                    ' The new database starts as a copy of a file in the application's startup
                    ' folder; File.Copy without overwrite would throw if the target existed, which
                    ' the checks above prevent.
                    If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & StringDecoder.DecodeString("", 57889)) Then
                        System.IO.File.Copy(System.Windows.Forms.Application.StartupPath & StringDecoder.DecodeString("", 57889), StrDBPath)
                    Else
                        MsgBox(StringDecoder.DecodeString("", 62910) & System.Windows.Forms.Application.StartupPath & StringDecoder.DecodeString("", 61023), MsgBoxStyle.Critical)
                        Me.PollTimer.Enabled = True
                        Exit Sub
                    End If

                    ' The tab and the recent-file entry are added before the import fills the new
                    ' file.
                    Me.AddTab(StrDBPath, StringDecoder.DecodeString("", 60944))
                    Me.SaveRecentFile(StrDBPath)

                    Dim cs As ProgressForm  ' create source database to copy from
                    cs = New ProgressForm()
                    If bUseTemplate = True Then
                        ' With the template option the import source is one fixed file in the
                        ' startup folder; otherwise another file is used, which SampleTypeForm may
                        ' replace.
                        cs.Caption = System.Windows.Forms.Application.StartupPath & StringDecoder.DecodeString("", 63091)
                    Else
                        cs.Caption = System.Windows.Forms.Application.StartupPath & StringDecoder.DecodeString("", 60364)

                        Try
                            Dim Frm9 As SampleTypeForm
                            Frm9 = New SampleTypeForm
                            Frm9.ShowDialog()
                            ' Only an OutputPath longer than one character replaces the default
                            ' source; any exception from the form is ignored, so the default
                            ' caption stays.
                            If Len(Frm9.OutputPath) > 1 Then
                                cs.Caption = Frm9.OutputPath
                            End If
                            Frm9.Dispose()
                        Catch ex As Exception

                        End Try
                    End If

                    ' now create new database for path 
                    cs.RunImport(True, False, False, True, False)
                    cs.Dispose()

                    ' The selection is reset to fixed text before the view is refreshed against
                    ' the new data.
                    AppSettings.SelectedIds = StringDecoder.DecodeString("", 62633)
                    Me.RefreshView()

                ElseIf nDBmode = 2 Then
                    'MySQL mode
                    Dim MySqlConn As MySqlConnection
                    Dim ConnectionIsGood As Boolean = False
                    Try
                        MySqlConn = New MySqlConnection()
                        MySqlConn.ConnectionString = StrMsg
                        ' Opening and closing a connection only tests StrMsg; the tab is added
                        ' only when that test succeeds.
                        MySqlConn.Open()
                        MySqlConn.Close()
                        MySqlConn.Dispose()
                        ConnectionIsGood = True
                    Catch ex As Exception
                        ' On failure the error text is shown and ConnectionIsGood stays False, so
                        ' nothing is added.
                        MsgBox(StringDecoder.DecodeString("", 58420) & Err.Description, MsgBoxStyle.OkOnly)
                    End Try
                    If ConnectionIsGood Then
                        Me.AddTab(StrDBPath, StringDecoder.DecodeString("", 60246) & StrMsg)
                        ' Unlike the MS SQL branch, this sets the shared Using_MySQL_Server flag
                        ' in modSQL after the tab is added.
                        JallaTo.modSQL.Using_MySQL_Server = True
                        Dim cs As ProgressForm  ' create source database to copy from
                        cs = New ProgressForm()
                        If bUseTemplate = True Then
                            cs.Caption = System.Windows.Forms.Application.StartupPath & StringDecoder.DecodeString("", 63091)
                        Else
                            cs.Caption = System.Windows.Forms.Application.StartupPath & StringDecoder.DecodeString("", 60364)
                        End If

                        ' Runs the same import with the same flags as the file branch, here into
                        ' the server database named by StrDBPath.
                        cs.RunImport(True, False, False, True, False)
                        cs.Dispose()
                        AppSettings.SelectedIds = StringDecoder.DecodeString("", 62633)
                        Me.RefreshView()
                    End If

                ElseIf nDBmode = 1 Then
                    'MS-SQL mode
                    Dim MsSqlConn As SqlConnection
                    Dim ConnectionIsGood As Boolean = False
                    Try
                        MsSqlConn = New SqlConnection()
                        MsSqlConn.ConnectionString = StrMsg
                        ' The MS SQL branch follows the same test-open, add tab, import and
                        ' refresh order as the MySQL branch, without changing any modSQL flag.
                        MsSqlConn.Open()
                        MsSqlConn.Close()
                        MsSqlConn.Dispose()
                        ConnectionIsGood = True
                    Catch ex As Exception
                        MsgBox(StringDecoder.DecodeString("", 61742) & Err.Description, MsgBoxStyle.OkOnly)
                    End Try
                    If ConnectionIsGood Then
                        Me.AddTab(StrDBPath, StringDecoder.DecodeString("", 61084) & StrMsg)
                        Dim cs As ProgressForm  ' create source database to copy from
                        cs = New ProgressForm()

                        If bUseTemplate = True Then
                            cs.Caption = System.Windows.Forms.Application.StartupPath & StringDecoder.DecodeString("", 63091)
                        Else
                            cs.Caption = System.Windows.Forms.Application.StartupPath & StringDecoder.DecodeString("", 60364)
                        End If

                        ' now create new database for path 
                        cs.RunImport(True, False, False, True, False)
                        cs.Dispose()
                        AppSettings.SelectedIds = StringDecoder.DecodeString("", 62633)
                        Me.RefreshView()
                    End If

                ElseIf nDBmode = 3 Then 'access as tab in a web browser
                    ' A web source needs no check or import; it only becomes a tab built from the
                    ' user and address text.
                    Me.AddTab(StrDBPath, StrMsg)
                End If

            End If

        Catch ex As Exception
            ' Any exception not caught inside a branch ends up here, and execution then falls
            ' through to re-enable the timer.
            MsgBox(StringDecoder.DecodeString("", 59461) & Err.Description, MsgBoxStyle.OkOnly)
        End Try

        Me.PollTimer.Enabled = True

    End Sub

    '--- shows dialog for user to open existing database
    Private Sub EditSource()

        ' Uses the same 20-tab limit as CreateNewSource.
        If Me.MainTabs.TabCount >= 20 Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60707), StringDecoder.DecodeString("", 59964), "", "", ""), MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Dim DBDialog As SourceDialog  ' create db dialog
        Dim OpenNew As Boolean
        Dim bAccessFile As Boolean

        Dim iReturn As System.Windows.Forms.DialogResult
        Dim StrDBPath, StrMsg As String

        Me.PollTimer.Enabled = False
        Try
            bAccessFile = False
            OpenNew = False
            StrDBPath = "" : StrMsg = ""

            DBDialog = New SourceDialog()
            DBDialog.OpenMode = False

            DBDialog.ShowDialog()
            iReturn = DBDialog.DialogResult
            If iReturn = System.Windows.Forms.DialogResult.OK Then
                OpenNew = True
            End If

            '-----
            If DBDialog.SourceTabs.SelectedIndex = 0 Then
                bAccessFile = True
                StrDBPath = DBDialog.FilePathTextBox.Text
                StrMsg = StringDecoder.DecodeString("", 60944)
            ElseIf DBDialog.SourceTabs.SelectedIndex = 1 Then
                ' For server and web sources the tab index is put in front of the connection text;
                ' for example index 1 with text "Server=x" gives "1Server=x".
                StrMsg = DBDialog.SourceTabs.SelectedIndex & DBDialog.SqlConnectionTextBox.Text
                StrDBPath = DBDialog.SqlNameTextBox.Text
            ElseIf DBDialog.SourceTabs.SelectedIndex = 2 Then
                StrMsg = DBDialog.SourceTabs.SelectedIndex & DBDialog.MySqlConnectionTextBox.Text
                StrDBPath = DBDialog.MySqlNameTextBox.Text
            ElseIf DBDialog.SourceTabs.SelectedIndex = 3 Then
                StrMsg = DBDialog.SourceTabs.SelectedIndex & DBDialog.WebUserTextBox.Text & StringDecoder.DecodeString("", 57386) & DBDialog.WebAddressTextBox.Text
                StrDBPath = StringDecoder.DecodeString("", 57830)
            End If

            DBDialog.Dispose()

            ' Because of that digit prefix, StrMsg is never empty for tabs 1 to 3; both values
            ' stay empty only when no known tab index was selected.
            If Len(StrDBPath) = 0 And Len(StrMsg) = 0 Then
                OpenNew = False
            End If

            If OpenNew = True Then
                If bAccessFile Then ' MS-Access database and accepts a simple string with path and filename
                    '----- now open an existing database
                    Me.OpenDatabaseFile(StrDBPath)
                Else ' mode 1,2 or 3: open other database mode: SQL, MySQL or WebBrowser
                    Me.AddTab(StrDBPath, StrMsg)
                End If

            End If

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 60735) & Err.Description, MsgBoxStyle.OkOnly)
        End Try

        Me.PollTimer.Enabled = True
    End Sub


    '--- opens an existing database
    Private Sub OpenDatabaseFile(ByVal fileName As String)
        ' Rejects names shorter than four characters before taking the last four characters below,
        ' and rejects paths that do not exist.
        If Len(fileName) < 4 Or Not System.IO.File.Exists(fileName) Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 61402), StringDecoder.DecodeString("", 62252), "", "", ""), MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Mid with a start of Len minus 3 returns the last four characters; for a 10-character
        ' name it starts at character 7 and returns characters 7 to 10.
        If Not Mid(fileName, Len(fileName) - 3) = StringDecoder.DecodeString("", 59209) Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60398), StringDecoder.DecodeString("", 60075), "", "", ""), MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' Refuses when more than 18 controls are already on MainTabs, so adding a tab here stops
        ' at 19.
        If Me.MainTabs.Controls.Count > 18 Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60662), StringDecoder.DecodeString("", 61757), "", "", ""), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The file is added as a tab with the same fixed connection text used for file sources in
        ' the dialogs, then saved as a recent file.
        Me.AddTab(fileName, StringDecoder.DecodeString("", 60944))

        Me.SaveRecentFile(fileName)

    End Sub

End Class
