' Keeps the application's database in step with its program files and reloads the data that other
' code reads from module state. SyncCloudDatabase picks one of four paths: it sends a filtered
' upgrade script through SQL_Write_DataSet, replaces the database file with a bundled copy, runs
' scripts over a direct SqlClient connection, or runs them over MySQL. Only the file-replacement
' path calls ReloadCache, after the copy and before returning. ReloadCache refills _settingsCache
' and the Global_DataTable_* tables from Groups, Special_Days, UndoProfiles and GroupProfiles,
' then reports through its ByRef flag. AddRecord fills one row of _recordGrid, and the properties
' read and write private module fields.
Imports System.Data.SqlClient
Imports System.IO
Imports MySql.Data.MySqlClient
Imports JallaTo

Partial Friend Module AppSettings

    'Declare variables for the module


    'UPGRADING THE SERVER FROM AN OLDER VERSION
    Public Sub SyncCloudDatabase()
        Dim bError As Boolean
        ' Or does not short-circuit, so ConfigValues(13) must hold at least one character even
        ' when sTempCloudString alone (longer than 5 characters) would decide the result.
        Dim ServerUpgradeIsRequired As Boolean = ((ConfigValues(13).Substring(0, 1) = StringDecoder.DecodeString("", 58278)) Or (Len(modSQL.sTempCloudString) > 5))

        If ServerUpgradeIsRequired Then
            'Do the code update for SQL
            Try
                Dim TempString As String
                TempString = ""

                Dim FileText As String
                FileText = File.ReadAllText(Application.StartupPath & "\sql_upgrade.txt")
                Dim NextBit As String
                Dim RunResult As Boolean
                ' Splitting on carriage return alone leaves each following line feed at the start
                ' of the next piece, and any Chr(1) in the file is turned back into a carriage
                ' return inside its piece.
                For Each NextBit In FileText.Split(Chr(13))
                    NextBit = NextBit.Replace(Chr(1), Chr(13))
                    ' The check is case-sensitive and matches anywhere, so any piece containing
                    ' "GO", not only a separator line, is dropped whole.
                    If NextBit.Contains("GO") Then NextBit = ""
                    If NextBit.Contains("command") Then NextBit = NextBit.Replace("command", "comm*nd")
                    If NextBit.Contains("interface") Then NextBit = NextBit.Replace("interface", "interf*ce")
                    ' Pieces of zero or one character, such as a lone leftover line feed, are
                    ' skipped, and the rest are joined with no added separator.
                    If Len(NextBit) > 1 Then TempString = TempString & NextBit
                Next

                ' The whole joined script goes out as one call, and a False result only shows a
                ' message, so the method carries on either way.
                RunResult = SQL_Write_DataSet("", TempString, Nothing, Nothing, False)
                If RunResult = False Then MsgBox("There was a problem updating the database structure on the SQL Server. Please Contact Your Support Representative.")

            Catch ex As Exception
                MsgBox("There was a problem updating the database structure on the SQL Server. Please Contact Your Support Representative." & vbNewLine & Err.Description)
            End Try
        Else

            ' This value means no server is configured: the local database file at ConfigValues(1)
            ' is swapped for the bundled berry.bits and the cache is rebuilt from it.
            If ConfigValues(13) = "Nothing Available" Then
                File.Delete(ConfigValues(1))
                File.Copy(Application.StartupPath & "\berry.bits", ConfigValues(1))
                ReloadCache(bError, 0)
                Return
            End If

            If Using_MySQL_Server = False Then
                'ensure other connections are not running commands
                Close_Connections()
                SQL_ClearPool()

                Dim sqlCn As New SqlConnection
                Dim sqlCmd As New SqlCommand
                Dim TempString As String
                Dim UpgradeString As String

                UpgradeString = File.ReadAllText(Application.StartupPath & "\sql_upgrade.txt")
                Try
                    ' The first character of ConfigValues(13) acts as a marker, and everything
                    ' after it is the connection string.
                    sqlCn.ConnectionString = ConfigValues(13).Substring(1)
                    sqlCmd.Connection = sqlCn
                    sqlCn.Open()

                    TempString = ""
                    ' Four commands run in this order on the same open connection, and the last
                    ' one carries the whole upgrade file after a USE of the database named in
                    ' ConfigValues(1).
                    TempString = StringDecoder.DecodeString("", 62090)
                    sqlCmd.CommandText = TempString
                    sqlCmd.ExecuteNonQuery()

                    TempString = (StringDecoder.DecodeString("", 57833) & ConfigValues(1) & StringDecoder.DecodeString("", 57787))
                    sqlCmd.CommandText = TempString
                    sqlCmd.ExecuteNonQuery()

                    TempString = ("SET DEADLOCK_PRIORITY HIGH " & "USE " & ConfigValues(1) & StringDecoder.DecodeString("", 57787))
                    sqlCmd.CommandText = TempString
                    sqlCmd.ExecuteNonQuery()

                    TempString = ("SET DEADLOCK_PRIORITY HIGH " & "USE " & ConfigValues(1) & StringDecoder.DecodeString("", 61770))
                    ' Unlike the path above, the script is sent as read, with no line filtering.
                    TempString = TempString & UpgradeString & vbNewLine
                    sqlCmd.CommandText = TempString
                    sqlCmd.ExecuteNonQuery()

                    sqlCn.Close()
                    sqlCmd = Nothing
                    sqlCn = Nothing

                Catch ex As Exception
                    MsgBox("There was a problem updating the database structure on the SQL Server. Please Contact Your Support Representative." & vbNewLine & Err.Description)
                End Try

                sqlCmd = Nothing
                sqlCn = Nothing
            Else
                Close_Connections()
                Dim myCn As New MySqlConnection
                Dim myCommand As New MySqlCommand
                Dim UpgradeString As String, OriginalDB As String

                UpgradeString = File.ReadAllText(Application.StartupPath & "\sql_upgrade.txt")
                ' On MySQL the upgrade script runs first and the create script second, each as a
                ' single command.
                OriginalDB = File.ReadAllText(Application.StartupPath & "\sql_create.txt")

                Try
                    myCn.ConnectionString = ConfigValues(13).Substring(1)
                    myCommand.Connection = myCn
                    myCn.Open()

                    myCommand.CommandText = UpgradeString & vbNewLine

                    myCommand.ExecuteNonQuery()

                    Dim TempString As String
                    TempString = ""
                    TempString = TempString & OriginalDB & vbNewLine
                    myCommand.CommandText = TempString
                    myCommand.ExecuteNonQuery()

                    myCn.Close()
                    myCommand = Nothing
                    myCn = Nothing

                Catch ex As Exception
                    MsgBox("There was a problem updating the database structure on the MySQL Server. Please Contact Your Support Representative." & vbNewLine & Err.Description)
                End Try
                myCommand = Nothing
                myCn = Nothing
            End If

        End If
    End Sub

    Public Sub ReloadCache(ByRef bError As Boolean, Optional ByVal iContext As Integer = 0)
        Try
            ' With local caching and no SQL Server, the database file is copied into
            ' AppDataDirectory while disconnected, under a wait cursor that is restored
            ' afterwards.
            If bEnableLocalCaching And Not Using_SQL_Server Then
                SQL_Disconnect()

                Dim CurCursor As Cursor = Cursor.Current
                Cursor.Current = Cursors.WaitCursor

                'ammend code to locally copy sql_path
                If File.Exists(AppDataDirectory & "\localDB.bits") Then File.Delete(AppDataDirectory & "\localDB.bits")
                ' The True argument overwrites any earlier copy with the same name.
                File.Copy(ConfigValues(1), AppDataDirectory & "\" & Path.GetFileName(ConfigValues(1)) & ".localDB.bits", True)

                SQL_Connect()
                Cursor.Current = CurCursor
            End If

            If Using_SQL_Server Then
                Dim sSQL As String = ""
                ' The four result sets come back in statement order, and Tables(0) through
                ' Tables(3) below rely on that order.
                sSQL = sSQL & " SELECT * FROM Groups; SELECT * FROM Special_Days; SELECT * FROM UndoProfiles ; SELECT * FROM GroupProfiles ;"
                Dim ds As DataSet = SQL_Read_DataSet(sSQL, Nothing, False, False, False, False)

                ' A wrong table count only shows a message, and the indexing below still runs.
                If ds.Tables.Count <> 4 Then MsgBox("Error retrieving database: " & ds.Tables.Count & StringDecoder.DecodeString("", 60013))

                If _settingsCache IsNot Nothing Then _settingsCache.Clear()
                Dim rows As DataRow() = ds.Tables(0).Select
                For Each row As DataRow In rows
                    ' The cache is keyed by ServerID as text, with the group Name as the value.
                    _settingsCache.Add(CStr(row.Item("ServerID")), CStr(row.Item("Name")))
                Next

                Global_DataTable_SpecialDays = ds.Tables(1)
                Global_DataTable_Undo = ds.Tables(2)
                Global_DataTable_Groups = ds.Tables(3)

            Else
                ' Without SQL Server, each table is read by its own query.
                Dim dTable As DataTable = SQL_Read_DataSet(" Select * from Groups;", Nothing, False, False, False, False).Tables(0)

                _settingsCache.Clear()
                Dim rows As DataRow() = dTable.Select
                For Each row As DataRow In rows
                    _settingsCache.Add(CStr(row.Item("ServerID")), CStr(row.Item("Name")))
                Next
                dTable = Nothing

                Global_DataTable_SpecialDays = SQL_Read_DataSet(" Select * from Special_Days;", Nothing, False, False, False, False).Tables(0)

                If Using_SQL_Server = False Then
                    ' DeletedEvents is loaded only on this branch, and the SQL Server branch
                    ' leaves the table untouched.
                    Global_DataTable_DeletedEvents = SQL_Read_DataSet(" Select * from DeletedEvents;", Nothing, False, False, False, False).Tables(0)
                End If

                ' Here an existing undo table is kept across reloads, whereas the SQL Server
                ' branch always replaces it.
                If Global_DataTable_Undo Is Nothing Then
                    Global_DataTable_Undo = SQL_Read_DataSet("Select * from UndoProfiles;", Nothing, False, False, False, False).Tables(0)
                End If

                Global_DataTable_Groups = SQL_Read_DataSet(" Select * from GroupProfiles;", Nothing, False, False, False, False).Tables(0)
            End If

            Dim bIsCloud As Boolean = False
            ' For example, exactly "CloudDB" (7 characters) fails the length test, while
            ' "CloudDB;x" counts as cloud.
            If Len(sTempCloudString) > 7 Then
                If sTempCloudString.Substring(0, 7) = "CloudDB" Then
                    bIsCloud = True
                End If
            End If

            If Not bIsCloud Then
                ' Only non-cloud setups pass the login name and message to
                ' ScheduleSession.AppInfo.
                Dim Updater As New ScheduleSession
                Updater.AppInfo(LoginNameValue, DisplayMessage)
                Updater = Nothing
            End If

            bError = False
        Catch ex As Exception
            ' Any failure on either branch lands here and sets bError to True for the caller to
            ' check.
            MsgBox(StringDecoder.DecodeString("", 57833) & Err.Description)
            bError = True
        End Try
    End Sub

    ''' <summary>
    ''' Backed by _exportFormat.
    ''' </summary>
    Public Property LoginNameValue As String
        Get
            Return _exportFormat
        End Get
        Set(value As String)
            _exportFormat = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by _exportFolder.
    ''' </summary>
    Public Property DisplayMessage As String
        Get
            Return _exportFolder
        End Get
        Set(value As String)
            _exportFolder = value
        End Set
    End Property

    Public Property CacheReady As Boolean
        Get
            Return _cacheReady
        End Get
        Set(value As Boolean)
            _cacheReady = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes _isDirty.
    ''' </summary>
    Public Property RefreshPending As Boolean
        Get
            Return _isDirty
        End Get
        Set(value As Boolean)
            _isDirty = value
        End Set
    End Property

    ''' <summary>
    ''' Writes all fifteen columns of the row at index _maxRetries without changing that index, so
    ''' repeated calls overwrite the same row unless the caller moves it on.
    ''' </summary>
    Public Sub AddRecord(ByVal fTitle As String, ByVal EventToStr As String)
        ' EventToStr must be non-empty, because its first character picks the label in column 0.
        If EventToStr.Substring(0, 1) = "g" Then
            _recordGrid(_maxRetries, 0) = StringDecoder.DecodeString("", 57969)
        ElseIf EventToStr.Substring(0, 1) = "y" Then
            _recordGrid(_maxRetries, 0) = "Group_Undelete"
        ElseIf EventToStr.Substring(0, 1) = StringDecoder.DecodeString("", 58278) Then
            _recordGrid(_maxRetries, 0) = "Group_Updated"
        Else
            ' Mid is 1-based, so start LastIndexOf+2 is the character just after the marker. For a
            ' 20-character title with the marker at index 9, start is 11 and length is 20-3-11=6,
            ' which drops the last four characters. With no marker, start is 1 and length is
            ' Len-4.
            _recordGrid(_maxRetries, 0) = Mid(fTitle, fTitle.LastIndexOf(StringDecoder.DecodeString("", 63377)) + 2, Len(fTitle) - 3 - (fTitle.LastIndexOf(StringDecoder.DecodeString("", 63377)) + 2))
        End If

        _recordGrid(_maxRetries, 1) = fTitle
        _recordGrid(_maxRetries, 2) = "Group_Deleted"
        ' Column 3 holds today's day number from ToDayNumber, with the time of day removed by the
        ' short-date round trip.
        _recordGrid(_maxRetries, 3) = CStr(ToDayNumber(CDate(Date.Today.ToShortDateString())))
        _recordGrid(_maxRetries, 4) = "Nothing Available"
        _recordGrid(_maxRetries, 5) = "Nothing Available"
        _recordGrid(_maxRetries, 6) = ""
        _recordGrid(_maxRetries, 7) = "g"
        _recordGrid(_maxRetries, 8) = "g"
        _recordGrid(_maxRetries, 9) = ""
        _recordGrid(_maxRetries, 10) = "g"
        _recordGrid(_maxRetries, 11) = "Profile Deleted"
        _recordGrid(_maxRetries, 12) = "Profile Deleted"

        ' Column 13 keeps the raw event string, and column 14 stamps the current time for undo.
        _recordGrid(_maxRetries, 13) = EventToStr
        'Data array for Undo Timestamp
        _recordGrid(_maxRetries, 14) = DateTime.Now.ToString(StringDecoder.DecodeString("", 59518))
    End Sub

End Module
