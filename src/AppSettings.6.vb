' Checks the database entry selected by _maxRetries and compares its stored schema version with
' TimeoutSeconds before leaving it open. The function saves and pauses the main form's refresh
' timer, confirms that the Access file or the SQL Server or MySQL connection is reachable, reads a
' version row and then either accepts it, offers an upgrade through ProgressForm, or refuses it.
' Each failing check calls SetDatabaseOpen(False) and jumps to RestoreTimer, so the timer's
' earlier state is always restored. The result comes from IsDatabaseOpen(), so it reflects
' whichever SetDatabaseOpen call ran last.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Module AppSettings

    Friend Function SyncDatabaseVersion() As Boolean
        ' Set to True only when the user answers Yes to the upgrade prompt, which sends control
        ' into the ProgressForm upgrade path further down.
        Dim bCancel As Boolean
        ' Used as a failure flag: it is reset to False before the version read and tested after
        ' both SQL_Read_DataSet and ReloadCache.
        Dim bDesign As Boolean

        Dim MyConn As SqlClient.SqlConnection
        Dim MyConnMy As MySqlConnection

        ' turn off the timer
        Dim bTimerEnabled As Boolean = Reporting.MainForm.AppContext.RefreshTimer.Enabled
        ' Both the normal path and every GoTo RestoreTimer reach the line that puts this saved
        ' value back.
        Reporting.MainForm.AppContext.RefreshTimer.Enabled = False

        Dim NewUpgrade As ProgressForm

        Try
            ' A value of -1 means no row is selected, so the database is only closed.
            If _maxRetries = -1 Then
                SetDatabaseOpen(False)
            Else
                ' The database is marked open first, and each check below that fails sets it back
                ' to closed.
                SetDatabaseOpen(True)

                'test to see if this is SQL Server or Access.
                If JallaTo.modSQL.Using_SQL_Server = False Then
                    ' In the non-SQL Server branch, column 1 of the selected row is treated as a
                    ' file path that must exist.
                    If Not File.Exists(_recordGrid(_maxRetries, 1)) Then
                        MsgBox(FormatText(StringDecoder.DecodeString("", 60516), StringDecoder.DecodeString("", 58226), ConfigValues(1), "", ""), MsgBoxStyle.Critical)
                        SetDatabaseOpen(False)
                        GoTo RestoreTimer
                    End If

                    ' In Lite mode, the first two characters of ConfigValues(1), uppercased, must
                    ' match one of two decoded prefixes, or the database is refused.
                    If JallaTo.modSQL.IS_Lite And Not (Mid(UCase(ConfigValues(1)), 1, 2) = StringDecoder.DecodeString("", 59004)) And Not (Mid(UCase(ConfigValues(1)), 1, 2) = StringDecoder.DecodeString("", 63067)) Then
                        MsgBox(FormatText(StringDecoder.DecodeString("", 58796), StringDecoder.DecodeString("", 62926), "", "", ""), MsgBoxStyle.Critical, StringDecoder.DecodeString("", 58085))
                        SetDatabaseOpen(False)
                        GoTo RestoreTimer
                    End If
                Else
                    If JallaTo.modSQL.IS_Pro = False Then
                        MsgBox(StringDecoder.DecodeString("", 60054), MsgBoxStyle.Critical)
                        SetDatabaseOpen(False)
                        GoTo RestoreTimer
                    End If

                    'Test the DB connection.
                    Try
                        ' The first character of ConfigValues(13) chooses SQL Server or MySQL. In
                        ' both cases column 13 of the row is the connection string once its first
                        ' character is dropped by Substring(1). An empty value throws and is
                        ' handled by the catch below.
                        If ConfigValues(13).Substring(0, 1) = StringDecoder.DecodeString("", 61084) Then

                            MyConn = New SqlClient.SqlConnection
                            MyConn.ConnectionString = _recordGrid(_maxRetries, 13).Substring(1)
                            ' The connection is opened and closed only to prove the server can be
                            ' reached; any failure goes to the catch.
                            MyConn.Open()
                            MyConn.Close()
                            MyConn.Dispose()

                        Else

                            Dim MySQLConString As String
                            MyConnMy = New MySqlConnection
                            If JallaTo.modSQL.IsJallatoCloud() = True Then
                                MySQLConString = JallaTo.modSQL.GetMySQLConnectionString("", "")
                                ' A cloud string of seven characters or fewer is not used as a
                                ' connection string and is shown to the user as a message.
                                If Len(MySQLConString) > 7 Then
                                    If MySQLConString.Substring(0, 4) = StringDecoder.DecodeString("", 60868) Then MySQLConString = MySQLConString.Substring(4)

                                    If MySQLConString.Substring(0, 7) = StringDecoder.DecodeString("", 60480) Then
                                        MyConnMy.ConnectionString = MySQLConString
                                        MyConnMy.Open()
                                    Else
                                        ' A string without the expected seven-character start is
                                        ' shown as-is and the database is closed.
                                        MsgBox(MySQLConString, MsgBoxStyle.Information)
                                        SetDatabaseOpen(False)
                                        GoTo RestoreTimer
                                    End If
                                Else
                                    MsgBox(MySQLConString, MsgBoxStyle.Information)
                                    SetDatabaseOpen(False)
                                    GoTo RestoreTimer
                                End If
                            Else
                                MyConnMy.ConnectionString = _recordGrid(_maxRetries, 13).Substring(1)
                            End If
                            MyConnMy.Close()
                            MyConnMy.Dispose()

                        End If
                    Catch ex As Exception
                        MsgBox(StringDecoder.DecodeString("", 59404) & Err.Description)
                        SetDatabaseOpen(False)
                        GoTo RestoreTimer
                    End Try

                End If

                bDesign = False

                ' The first column of the first returned row is taken as the schema version.
                Dim DR() As DataRow = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 63545), Nothing, False, bDesign, True, False).Tables(0).Select

                If bDesign = True Then
                    MsgBox(FormatText(StringDecoder.DecodeString("", 63622), StringDecoder.DecodeString("", 60471), "", "", ""), MsgBoxStyle.Critical)
                    SetDatabaseOpen(False)
                    GoTo RestoreTimer
                End If

                ' GetUpperBound(0) is -1 for an empty array, so a query that returns no rows is
                ' rejected.
                If DR.GetUpperBound(0) < 0 Then
                    MsgBox(FormatText(StringDecoder.DecodeString("", 61219), StringDecoder.DecodeString("", 61210), "", "", ""), MsgBoxStyle.Critical)
                    SetDatabaseOpen(False)
                    GoTo RestoreTimer
                End If

                ' Convert.ToInt16 throws on non-numeric values or values above 32767, and the
                ' outer catch handles that.
                Dim iDBVersion As Int16 = Convert.ToInt16(DR(0)(0))

                ' Suppose TimeoutSeconds is 750. A version of 650 is below 700 and is refused. A
                ' version of 720 gets the upgrade prompt, 760 is refused as too new, and 750 goes
                ' straight to ReloadCache.
                If iDBVersion < TimeoutSeconds And iDBVersion < 700 Then
                    SetDatabaseOpen(False)
                    MsgBox(StringDecoder.DecodeString("", 57790), MsgBoxStyle.Critical)
                    GoTo RestoreTimer
                ElseIf iDBVersion < TimeoutSeconds Then
                    ' Only Yes continues. Cancel and No both close the database and leave.
                    Select Case MessageBox.Show(FormatText(StringDecoder.DecodeString("", 57550), StringDecoder.DecodeString("", 58847), "", "", "") & StringDecoder.DecodeString("", 63243) & iDBVersion & StringDecoder.DecodeString("", 60564) & TimeoutSeconds, StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        Case System.Windows.Forms.DialogResult.Cancel
                            SetDatabaseOpen(False)
                            GoTo RestoreTimer
                        Case System.Windows.Forms.DialogResult.No
                            SetDatabaseOpen(False)
                            GoTo RestoreTimer
                    End Select

                    bCancel = True
                    ' The database is closed before the upgrade runs and is reopened only after a
                    ' successful import.
                    AddToList(-1)
                    SetDatabaseOpen(False)
                ElseIf iDBVersion > TimeoutSeconds Then
                    MsgBox(FormatText(StringDecoder.DecodeString("", 62284), StringDecoder.DecodeString("", 58010), "", "", "") & StringDecoder.DecodeString("", 63243) & iDBVersion & StringDecoder.DecodeString("", 60564) & TimeoutSeconds, MsgBoxStyle.Critical)
                    SetDatabaseOpen(False)
                    GoTo RestoreTimer
                End If

                ' Reached when the version matches or the user has accepted an upgrade.
                ReloadCache(bDesign, iDBVersion)

                If bDesign Then
                    ' if there was a problem, then get out
                    SetDatabaseOpen(False)
                Else

                    If bCancel Then

                        NewUpgrade = New ProgressForm
                        Try
                            ' The caption is the directory of ConfigValues(1) followed by a
                            ' decoded suffix.
                            NewUpgrade.Caption = System.IO.Path.GetDirectoryName(ConfigValues(1)) & StringDecoder.DecodeString("", 58144)

                            ' The import runs only if ExportReport returns True. A False result
                            ' shows a message and closes the database.
                            If NewUpgrade.ExportReport(False, False, iDBVersion, 0, "", "") Then

                                ' udpate the setting file and program
                                If File.Exists(Application.StartupPath & StringDecoder.DecodeString("", 57889)) Then
                                    ' The cloud sync runs before RunImport, and the database is
                                    ' reopened only after both have finished.
                                    SyncCloudDatabase()

                                    NewUpgrade.RunImport(False, True, False, False, False)

                                    SetDatabaseOpen(True)
                                Else
                                    MsgBox(FormatText(StringDecoder.DecodeString("", 62465), StringDecoder.DecodeString("", 60374), "", "", "") & StringDecoder.DecodeString("", 59592) & Application.StartupPath & StringDecoder.DecodeString("", 62873), MsgBoxStyle.Critical)
                                    SetDatabaseOpen(False)
                                    ' Exit Try leaves the upgrade block with the database closed,
                                    ' and control then continues to AddToList(-1).
                                    Exit Try
                                End If

                            Else
                                MsgBox(StringDecoder.DecodeString("", 61943))
                                SetDatabaseOpen(False)
                            End If

                            NewUpgrade.Dispose()
                        Catch ex As Exception
                            ' Any exception during the upgrade closes the database and disposes
                            ' the progress form.
                            MsgBox(StringDecoder.DecodeString("", 62728) & Err.Description)
                            SetDatabaseOpen(False)
                            NewUpgrade.Dispose()
                        End Try

                    End If

                    ' Runs on every path that passed the version checks, whether or not an upgrade
                    ' took place.
                    AddToList(-1)

                End If

            End If
        Catch ex As Exception
            ' Failures outside the inner Try blocks, including the version conversion, end here
            ' with the database closed.
            MsgBox(FormatText(StringDecoder.DecodeString("", 61500), StringDecoder.DecodeString("", 60471), "", "", "") & StringDecoder.DecodeString("", 59121) & Err.Description, MsgBoxStyle.Critical)
            SetDatabaseOpen(False)
        End Try

RestoreTimer:
        Reporting.MainForm.AppContext.RefreshTimer.Enabled = bTimerEnabled

        ' Returns the open state left by the last SetDatabaseOpen call rather than a value tracked
        ' in this function.
        Return IsDatabaseOpen()

    End Function

End Module
