' Sends all of the program's database reads, writes and ID reservations to one of three back ends:
' a Jet MDB file with a local cached copy, SQL Server, or MySQL. MySQL can also run in a cloud
' mode that fetches its connection string over HTTPS. The public SQL_ entry points read the module
' flags Using_SQL_Server, Using_MySQL_Server and sTempCloud, then pass an SQL string or a list of
' statements or DbCommands to the matching private Read_, Write_ or Get_NextID_ routine. Server
' connections live in module fields and are reused across calls until Close_Connections sets them
' to Nothing. Every back-end routine loops, retrying silently with 300 ms pauses, then asks the
' user with a Yes/No box whether to go on. Setting bForceError makes every entry point return at
' once without touching a database.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text
Imports MySql.Data.MySqlClient

Namespace JallaTo
Module modSQL
    ''' <summary>
    ''' Module-wide tables handed to other code through the Global_DataTable_* properties; nothing
    ''' in this module fills or reads them.
    ''' </summary>
    Private dtUndoEvents As DataTable
    Private dtSpecialDays As DataTable
    Private dtDeletedEvents As DataTable
    Private dtGroups As DataTable
    Private dtZones As DataTable
    ''' <summary>
    ''' Set through bForceError. While True, SQL_Get_NextID returns 0, SQL_Read_DataSet returns a
    ''' new empty DataSet and SQL_Write_DataSet returns False, and none of them opens a connection.
    ''' </summary>
    Dim bThrowError As Boolean
    Public FilterResourceList As ArrayList = New ArrayList
    Public FilterEventList As ArrayList = New ArrayList
    Dim FilterResourceSQL As String = ""
    Dim FilterEventSQL As String = ""
    ''' <summary>
    ''' While True, each successful MDB write to the main file is replayed on connLocal so the cache
    ''' file gets the same statements. Ordinary MDB reads are always served from that cache.
    ''' </summary>
    Public bEnableLocalCaching As Boolean = True ' enable the local mdb caching code...
    ''' <summary>
    ''' Together with bUsing_MySQL_Server this picks the back end: False means the MDB files, and
    ''' True means SQL Server unless the MySQL flag is also set.
    ''' </summary>
    Dim bUsing_SQL_Server As Boolean
    Dim bUsing_MySQL_Server As Boolean
    Dim bIS_Pro As Boolean
    Dim bIS_Lite As Boolean
    ''' <summary>
    ''' When set, MDB reads and writes also insert each statement's text into a sqllogging table
    ''' before running it.
    ''' </summary>
    Dim bLogSQL As Boolean
    ''' <summary>
    ''' A non-empty value forces the MySQL path in every read and write dispatcher, whatever the
    ''' other flags say. GetConnection_MySQL uses it directly as the connection string once it is
    ''' longer than 10 characters.
    ''' </summary>
    Dim sTempCloud As String = ""
    ''' <summary>
    ''' Cache MDB connection. SQL_Connect creates it unopened, and the MDB readers and writers open
    ''' it on demand and leave it open.
    ''' </summary>
    Private connLocal As OleDbConnection
    ''' <summary>
    ''' Created lazily by the first read, write or ID call for that server, then reused while open.
    ''' Close_Connections sets both to Nothing so the next call builds fresh ones.
    ''' </summary>
    Private connMySQL As MySqlConnection
    Private connMSSQL As SqlConnection

    ''' <summary>
    ''' Clearing this, as Close_Connections does, hands back-end selection back to the Using_*
    ''' flags.
    ''' </summary>
    Public Property sTempCloudString() As String
        Get
            Return sTempCloud
        End Get
        Set(ByVal value As String)
            sTempCloud = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes bThrowError. While True, every public read, write and ID call returns its failure
    ''' value without touching a database.
    ''' </summary>
    Public Property bForceError() As Boolean
        Get
            Return bThrowError
        End Get
        Set(ByVal value As Boolean)
            bThrowError = value
        End Set
    End Property


    ''' <summary>
    ''' Closes whichever of the three module connections is open and sets each field to Nothing. The
    ''' next call then rebuilds it through the matching GetConnection_* function.
    ''' </summary>
    Public Sub Close_Connections()
        ' close all connections if they exist
        AppSettings.AppendLog("")

        ' Cleared first so that later calls stop being forced onto the cloud MySQL path.
        sTempCloudString = ""
        Try
#Disable Warning BC42016
            If connMySQL IsNot Nothing Then
                If connMySQL.State = ConnectionState.Open Then
                    connMySQL.Close()
                End If
                ' Setting the field to Nothing, not only closing it, is what makes the MySQL
                ' routines call GetConnection_MySQL again.
                connMySQL = Nothing
            End If
            If connLocal IsNot Nothing Then
                If connLocal.State = ConnectionState.Open Then
                    connLocal.Close()
                End If
                connLocal = Nothing
            End If
            If connMSSQL IsNot Nothing Then
                If connMSSQL.State = ConnectionState.Open Then
                    connMSSQL.Close()
                End If
                connMSSQL = Nothing
            End If
#Enable Warning BC42016
        Catch ex As Exception
            ' Err.Description is the VB error object, which the Catch fills from the caught
            ' exception.
            MsgBox("Error closing SQL connection: " & Err.Description)
        End Try
    End Sub

    Property Global_DataTable_Undo() As DataTable
        Get
            Return dtUndoEvents
        End Get
        Set(ByVal value As DataTable)
            dtUndoEvents = value
        End Set
    End Property

    Property Global_DataTable_Groups() As DataTable
        Get
            Return dtGroups
        End Get
        Set(ByVal value As DataTable)
            dtGroups = value
        End Set
    End Property

    Property Global_DataTable_TimeZones() As DataTable
        Get
            Return dtZones
        End Get
        Set(ByVal value As DataTable)
            dtZones = value
        End Set
    End Property

    Property Global_DataTable_SpecialDays() As DataTable
        Get
            Return dtSpecialDays
        End Get
        Set(ByVal value As DataTable)
            dtSpecialDays = value
        End Set
    End Property

    Property Global_DataTable_DeletedEvents() As DataTable
        Get
            Return dtDeletedEvents
        End Get
        Set(ByVal value As DataTable)
            dtDeletedEvents = value
        End Set
    End Property

    ''' <summary>
    ''' True selects a database server over the MDB files. Which server is then decided by
    ''' Using_MySQL_Server.
    ''' </summary>
    Property Using_SQL_Server() As Boolean
        Get
            Return bUsing_SQL_Server
        End Get
        Set(ByVal value As Boolean)
            bUsing_SQL_Server = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning to the property name inside Get returns that value, the same as Return.
    ''' </summary>
    Property Using_MySQL_Server() As Boolean
        Get
            Using_MySQL_Server = bUsing_MySQL_Server
        End Get
        Set(ByVal value As Boolean)
            bUsing_MySQL_Server = value
        End Set
    End Property

    Property IS_Pro() As Boolean
        Get
            Return bIS_Pro
        End Get
        Set(ByVal value As Boolean)
            bIS_Pro = value
        End Set
    End Property

    Property IS_Lite() As Boolean
        Get
            Return bIS_Lite
        End Get
        Set(ByVal value As Boolean)
            bIS_Lite = value
        End Set
    End Property

    ''' <summary>
    ''' Turns on the sqllogging inserts made by the MDB read and write paths.
    ''' </summary>
    Property Log_SQL() As Boolean
        Get
            Return bLogSQL
        End Get
        Set(ByVal value As Boolean)
            bLogSQL = value
        End Set
    End Property

    Property Filter_Resource_SQL() As String
        Get
            Return FilterResourceSQL
        End Get
        Set(ByVal value As String)
            FilterResourceSQL = value
        End Set
    End Property


    Property Filter_Event_SQL() As String
        Get
            Return FilterEventSQL
        End Get
        Set(ByVal value As String)
            FilterEventSQL = value
        End Set
    End Property

    ''' <summary>
    ''' Reserves a block of iNewRows IDs from the networkactiveversion counter in networkadmin row
    ''' numberrow = iNumberRow + 1 and returns the block's first ID. For example, with the counter
    ''' at 100 and iNewRows 5, it writes 105 and returns 100, so the caller owns 100 to 104. Passing
    ''' -1 only reads the counter, and iForcedWriteID &gt; 0 writes that value instead.
    ''' </summary>
    Public Function SQL_Get_NextID(iNewRows As Integer, Optional iForcedWriteID As Integer = 0, Optional iNumberRow As Integer = 0) As Integer
        ' A forced error returns 0, the same value the back ends return when the user gives up.
        If bThrowError Then
            Return 0
        End If
        ' Unlike reads and writes, this dispatch ignores sTempCloud and goes by the two Using_*
        ' flags alone.
        If Using_SQL_Server = True Then
            If bUsing_MySQL_Server = True Then
                Return Get_NextID_mySQL(iNewRows, iForcedWriteID, iNumberRow)
            Else
                Return Get_NextID_SQL(iNewRows, iForcedWriteID, iNumberRow)
            End If
        Else
            Return Get_NextID_MDB(iNewRows, iForcedWriteID, iNumberRow)
        End If
    End Function

    ''' <summary>
    ''' Sends one SELECT to the chosen back end and returns the filled DataSet. An Original_DataSet
    ''' with a primary key is merged into the result only by the MDB reader. bReadLiveFile and
    ''' bReadMergeFile choose the MDB main or merge file instead of the cache.
    ''' </summary>
    Public Function SQL_Read_DataSet(sSQL As String, Optional ByRef Original_DataSet As DataSet = Nothing, Optional ByVal bQueit As Boolean = False, Optional ByVal WasError As Boolean = False, Optional bReadLiveFile As Boolean = False, Optional bReadMergeFile As Boolean = False) As DataSet
        If bThrowError Then
            ' returns an error if using sql server and no database...
            WasError = True
            Return New DataSet
        End If

        ' make sure we fix this table name in the string...
        If Using_SQL_Server = True And bReadMergeFile = False Or Len(sTempCloud) > 0 Then
            ' The If above groups as (Using_SQL_Server And not a merge read) Or a cloud string is
            ' set, because And binds tighter than Or. A cloud string therefore takes even
            ' merge-file reads to MySQL.
            If bUsing_MySQL_Server = True Or Len(sTempCloud) > 0 Then
                ' this is the mySQL replacement code
                If Len(sSQL) > 20 Then
                    ' special code
                    If UCase(sSQL).Substring(0, 20) = "SELECT * FROM [USER" Then
                        Dim iLoc As Integer
                        Dim sTable As String
                        iLoc = InStr(UCase(sSQL.Substring(21)), "]")
                        sTable = sSQL.Substring(20, iLoc)
                        sSQL = "SELECT * FROM [template" & sSQL.Substring(iLoc + 21) & "" & sTable
                    End If
                End If

                If Len(sSQL) > 11 And Len(sTempCloud) > 0 Then
                    If UCase(sSQL).Substring(0, 11) = "SELECT * FR" Then
                        Dim iLoc As Integer
                        Dim sTable As String
                        iLoc = InStr(UCase(sSQL.Substring(12)), "]")
                        sTable = sSQL.Substring(11, iLoc)
                        sSQL = "SELECT * FROM [uthrust" & sSQL.Substring(iLoc + 12) & "" & sTable
                    End If
                End If

                ' Every read is logged through AppSettings.AppendLog before it is sent.
                AppSettings.AppendLog("[modSQL.SQL_Read_DataSet()] mySQL read: " & sSQL)
                Return Read_DataSet_mySQL(sSQL, Original_DataSet, bQueit, WasError, bReadLiveFile)
            Else
                AppSettings.AppendLog("[modSQL.SQL_Read_DataSet()] sQL read: " & sSQL)
                Return Read_DataSet_SQL(sSQL, Original_DataSet, bQueit, WasError, bReadLiveFile)
            End If
        Else
            ' Only the MDB path receives bReadMergeFile. The server readers have no merge file.
            AppSettings.AppendLog("[modSQL.SQL_Read_DataSet()] MDB read: " & sSQL)
            Return Read_DataSet_MDB(sSQL, Original_DataSet, bQueit, WasError, bReadLiveFile, bReadMergeFile)
        End If

    End Function

    ''' <summary>
    ''' Builds a list of work from exactly one input, taken in this order: SQL_Text, then SQL_Array,
    ''' then the pending changes in SQL_Dataset. It then runs the list on the back end chosen by the
    ''' same rule as reads. Returns the writer's result, or False when nothing was built or any
    ''' exception escapes.
    ''' </summary>
    Public Function SQL_Write_DataSet(sTableName As String, Optional SQL_Text As String = "", Optional SQL_Array As ArrayList = Nothing, Optional SQL_Dataset As DataSet = Nothing, Optional bReadMergeFile As Boolean = False) As Boolean
        Try
            If bThrowError Then
                ' return if forcing an error...
                SQL_Write_DataSet = False
                Exit Function
            End If

            ' Items are either plain SQL strings or DbCommand objects. Every writer accepts both,
            ' running a command as is and converting anything else with CStr.
            Dim aSQLArray As New ArrayList
            ' load this with either SQL text or a dataset
            If SQL_Text <> "" Then
                aSQLArray.Add(SQL_Text)
            ElseIf SQL_Array IsNot Nothing Then
                Dim sb As New StringBuilder
                ' Server targets get the array joined into one batch string. Each line of two or
                ' more characters is ended with ";", so {"DELETE FROM a", "", "INSERT ..."}
                ' becomes "DELETE FROM a;" and "INSERT ...;" on separate lines, and the empty line
                ' is dropped. Here the cloud test needs a string longer than 15 characters, not
                ' just a non-empty one.
                If bReadMergeFile = False And (Using_SQL_Server = True Or Using_MySQL_Server = True Or Len(sTempCloudString) > 15) Then
                    sb.Length = 0 ' Empty the string builder
                    For Each sLine As String In SQL_Array
                        If Len(sLine) > 1 Then
                            sb.AppendLine(sLine & ";")
                        End If
                    Next
                    aSQLArray.Add(sb.ToString)
                Else
                    ' The MDB path gets the caller's own list, not a copy. Write_DataSet_MDB
                    ' removes each statement as it runs, so after a complete write the caller's
                    ' list is empty.
                    aSQLArray = SQL_Array
                End If
            ElseIf SQL_Dataset IsNot Nothing Then
                ' we have a dataset to update...build table values
                Dim insertString As String = ""
                Dim objUpdate As DataRow
                Dim objAdd As DataRow
                Dim objDelete As DataRow
                Dim i As Integer
                Dim cmdWrite As DbCommand
                ' Rows with edits are selected with ModifiedOriginal. Column 0 is treated as the
                ' key: it is left out of SET and used in WHERE.
                For Each objUpdate In SQL_Dataset.Tables(0).Select("", "", DataViewRowState.ModifiedOriginal)
                    cmdWrite = NewWriteCommand(bReadMergeFile)
                    insertString = "UPDATE [" & sTableName & "] SET "
                    ' Starting at 1 skips the key column.
                    For i = 1 To (SQL_Dataset.Tables(0).Columns.Count - 1)
                        ' skip ID - it's not updateable...
                        insertString = insertString & SQL_Dataset.Tables(0).Columns(i).ColumnName & " = "
                        ' creating the update string - values are passed as parameters...
                        Select Case SQL_Dataset.Tables(0).Columns(i).DataType.Name
                            ' These type names only decide whether a message box appears. A column
                            ' of any other type still has its value added as a parameter.
                            Case "tinyint", "Double", "DateTime", "String", "Int16", "Int32", "Int64", "Decimal", "Boolean"
                            Case Else
                                MsgBox("Date =" & SQL_Dataset.Tables(0).Columns(i).DataType.Name)
                        End Select
                        ' AddWriteParameter adds the value and returns its placeholder. For
                        ' columns id, name, start this builds "UPDATE [t] SET name = @p0, start =
                        ' @p1 WHERE id = @p2", or the same text with "?" for each value on MDB.
                        insertString = insertString & AddWriteParameter(cmdWrite, objUpdate(i))
                        If i < SQL_Dataset.Tables(0).Columns.Count - 1 Then
                            insertString = insertString & ", "
                        End If
                    Next
                    ' close the statement with the key info...
                    insertString = insertString & " WHERE " & SQL_Dataset.Tables(0).Columns(0).ColumnName & " = " & AddWriteParameter(cmdWrite, objUpdate(0))
                    ' have the update code now, add to array if we have an update...
                    cmdWrite.CommandText = insertString
                    ' A DbCommand carrying its parameters goes into the list. The writer assigns
                    ' its connection later.
                    aSQLArray.Add(cmdWrite)
                Next
                ' Added rows insert every column including column 0, so for columns id, name the
                ' text is "INSERT INTO [t] (id, name) VALUES (@p0, @p1)".
                For Each objAdd In SQL_Dataset.Tables(0).Select("", "", DataViewRowState.Added)
                    cmdWrite = NewWriteCommand(bReadMergeFile)
                    insertString = "INSERT INTO [" & sTableName & "] ("
                    ' need to build the column values...
                    For i = 0 To (SQL_Dataset.Tables(0).Columns.Count - 1)
                        insertString = insertString & SQL_Dataset.Tables(0).Columns(i).ColumnName
                        If i < SQL_Dataset.Tables(0).Columns.Count - 1 Then
                            insertString = insertString & ", "
                        End If
                    Next
                    ' Values are added in the same column order as the names above, which
                    ' positional "?" placeholders depend on.
                    insertString = insertString & ") VALUES ("
                    ' have the column list, create the value list...
                    For i = 0 To (SQL_Dataset.Tables(0).Columns.Count - 1)
                        ' creating the insert string - values are passed as parameters...
                        Select Case SQL_Dataset.Tables(0).Columns(i).DataType.Name
                            Case "tinyint", "Double", "DateTime", "String", "Int16", "Int32", "Int64", "Decimal", "Boolean"
                            Case Else
                                MsgBox("Date =" & SQL_Dataset.Tables(0).Columns(i).DataType.Name)
                        End Select
                        ' Uses the row's current values, since an added row has no original
                        ' version.
                        insertString = insertString & AddWriteParameter(cmdWrite, objAdd(i))
                        If i < SQL_Dataset.Tables(0).Columns.Count - 1 Then
                            insertString = insertString & ", "
                        End If
                    Next
                    insertString = insertString & ")"
                    ' have the insert code now, add to array...
                    cmdWrite.CommandText = insertString
                    aSQLArray.Add(cmdWrite)
                Next
                ' A deleted row has no current version, so its key is read with
                ' DataRowVersion.Original. Reading the default version of a deleted row throws.
                For Each objDelete In SQL_Dataset.Tables(0).Select("", "", DataViewRowState.Deleted)
                    ' build the delete string
                    cmdWrite = NewWriteCommand(bReadMergeFile)
                    ' The statement order is all updates, then all inserts, then all deletes,
                    ' whatever order the rows were changed in.
                    insertString = "DELETE FROM [" & sTableName & "] WHERE " & SQL_Dataset.Tables(0).Columns(0).ColumnName & " = " & AddWriteParameter(cmdWrite, objDelete(0, DataRowVersion.Original)) ' use original version
                    insertString = insertString & ";" ' not sure we need this...
                    cmdWrite.CommandText = insertString
                    aSQLArray.Add(cmdWrite)
                Next
            End If

            ' Reached when no input was given or the dataset had no pending changes. The function
            ' returns its default False without calling any back end.
            If aSQLArray.Count = 0 Then
                MsgBox("Nothing to write to file...")
                Exit Function
            End If

            ' Same grouping as the read dispatcher: (server And not merge) Or cloud string.
            If Using_SQL_Server = True And bReadMergeFile = False Or Len(sTempCloud) > 0 Then
                If bUsing_MySQL_Server = True Or Len(sTempCloud) > 0 Then
                    Return Write_DataSet_MYSQL(aSQLArray)
                Else
                    Return Write_DataSet_SQL(aSQLArray)
                End If
            Else
                Return Write_DataSet_MDB(aSQLArray, bReadMergeFile)
            End If
        Catch ex As Exception
            ' Errors while building commands or dispatching end here and the function returns
            ' False.
            MsgBox("Line 122: " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Must repeat the dispatch condition in SQL_Write_DataSet exactly. Each writer only executes
    ''' commands of its own type through TryCast, and passes anything else to CStr.
    ''' </summary>
    Private Function NewWriteCommand(bReadMergeFile As Boolean) As DbCommand
        ' command type matching the database the statements are written to
        If Using_SQL_Server = True And bReadMergeFile = False Or Len(sTempCloud) > 0 Then
            If bUsing_MySQL_Server = True Or Len(sTempCloud) > 0 Then
                Return New MySqlCommand
            End If
            Return New SqlCommand
        End If
        Return New OleDbCommand
    End Function

    Private Function AddWriteParameter(cmdWrite As DbCommand, oValue As Object) As String
        Dim prmValue As DbParameter = cmdWrite.CreateParameter()
        ' Counting existing parameters keeps each name unique within one command.
        prmValue.ParameterName = "@p" & CStr(cmdWrite.Parameters.Count)
        prmValue.Value = oValue
        ' DateTime values get OleDbType.Date on Jet commands, so the provider sends them as dates.
        If TypeOf oValue Is DateTime AndAlso TypeOf prmValue Is OleDbParameter Then
            CType(prmValue, OleDbParameter).OleDbType = OleDbType.Date
        End If
        cmdWrite.Parameters.Add(prmValue)
        ' OleDb commands use positional "?" markers; SqlClient and MySQL use the named
        ' placeholder.
        If TypeOf cmdWrite Is OleDbCommand Then
            Return "?"
        End If
        Return prmValue.ParameterName
    End Function

    ''' <summary>
    ''' Gives the SQL text of a list item, whether it is a DbCommand or a plain string. It is used
    ''' for logging and for error messages.
    ''' </summary>
    Private Function WriteStatementText(oStatement As Object) As String
        Dim cmdStatement As DbCommand = TryCast(oStatement, DbCommand)
        If cmdStatement IsNot Nothing Then
            Return cmdStatement.CommandText
        End If
        Return CStr(oStatement)
    End Function

#Region "MDB Database code"

    ''' <summary>
    ''' Main MDB file, whose path is ConfigValues(1). Each call returns a new, unopened connection.
    ''' </summary>
    Private Function GetConnection_MDB() As OleDbConnection
        ' connection to the main MDB database
        Return New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AppSettings.ConfigValues(1) & "")

    End Function

    ''' <summary>
    ''' Merge file path is AppDataDirectory with ".mdb" appended, so "C:\Data" gives "C:\Data.mdb".
    ''' </summary>
    Private Function GetConnection_MDB_Merge() As OleDbConnection
        ' connection to the merge MDB database
        Return New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AppSettings.AppDataDirectory & ".mdb")

    End Function

    ''' <summary>
    ''' Cache file sits inside AppDataDirectory and is named after the main file plus ".mdb". For
    ''' example, "D:\share\cal.mdb" becomes AppDataDirectory\cal.mdb.mdb.
    ''' </summary>
    Private Function GetConnection_MDB_Local_Cache() As OleDbConnection
        ' connection to the LOCAL CACHE database...
        If Len(AppSettings.ConfigValues(1)) > 2 Then
            Return New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AppSettings.AppDataDirectory & "\" & System.IO.Path.GetFileName(AppSettings.ConfigValues(1)) & ".mdb")
        Else
            ' With no usable main path, Nothing is returned and connLocal stays Nothing.
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Closes and disposes the cache connection and then forces a garbage collection. The connLocal
    ''' field is left set, and neither server connection is touched.
    ''' </summary>
    Public Sub SQL_Disconnect()
        If connLocal IsNot Nothing Then
            If connLocal.State = ConnectionState.Open Then
                connLocal.Close()
            End If
            connLocal.Dispose()
        End If
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Only in MDB mode; with a server selected connLocal is not created. The connection is not
    ''' opened here.
    ''' </summary>
    Public Sub SQL_Connect()
        If Using_SQL_Server = False Then
            connLocal = GetConnection_MDB_Local_Cache()
        End If
    End Sub

    ''' <summary>
    ''' Runs the list against the main file, or the merge file when bReadMergeFile is set. Unless
    ''' caching is off or this is a merge write, it then replays the same items on the cache
    ''' connection. Returns True after both passes succeed, and False only when the user chooses to
    ''' stop.
    ''' </summary>
    Private Function Write_DataSet_MDB(aSQLArray As ArrayList, Optional bReadMergeFile As Boolean = False) As Boolean

        ' MDB version - handles MDB file locking by trying again....
        ' first save to the main file, then write the same statements to the local cache file

#Disable Warning BC42016
        Dim connSystemFile As OleDbConnection
        Dim tblSystem As New DataSet
        Dim aQueuedSQLArray As ArrayList

        Dim cmdSystem As OleDbCommand
        Dim sError As String
        Dim MyCursor As Cursor
        Dim cmdLocal As OleDbCommand
        Dim iStartCount As Integer
        Dim bOne As Boolean = True
        ' The caller's cursor is restored on every exit path.
        MyCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        ' The copy is taken before the main pass consumes aSQLArray, so the cache pass still sees
        ' every item. The copy is shallow, so command objects are shared and get their Connection
        ' switched to connLocal later.
        aQueuedSQLArray = CType(aSQLArray.Clone, ArrayList)

        ' Built once, outside the retry loop, and reused on every attempt.
        If bReadMergeFile Then
            connSystemFile = GetConnection_MDB_Merge()
        Else
            connSystemFile = GetConnection_MDB()
        End If

        Do
            Try
                ' Covers the first write of a session or a call after Close_Connections.
                If connLocal Is Nothing Then
                    SQL_Connect()
                End If


                ' first try the main database
                sError = ""

                Try
                    Try
                        'Try, try again if we get locking on file....
                        If connSystemFile.State = ConnectionState.Open Then
                            Call connSystemFile.Close()
                        End If
                        ' The main file is reopened on each attempt, so a retry after a lock
                        ' starts on a fresh open.
                        Call connSystemFile.Open()

                        cmdSystem = New OleDbCommand
                        cmdSystem.Connection = connSystemFile

                        ' Items run from the front and each is removed only after it executes. A
                        ' retry therefore resumes at the first item that failed, not at the start.
                        While aSQLArray.Count > 0
                            If bLogSQL Then
                                ' ID-counter statements, which contain networkactiveversion, and
                                ' merge-file writes are not logged. The log row goes into the same
                                ' file just before the statement itself runs.
                                If WriteStatementText(aSQLArray(0)).Contains("networkactiveversion") = False And Not bReadMergeFile Then
                                    cmdSystem.CommandText = "INSERT INTO sqllogging (sql, serverid, writedatetime) VALUES ('" & AppSettings.AddSingleQuotes(WriteStatementText(aSQLArray(0))) & "', '" & AppSettings.AddSingleQuotes(AppSettings.Recipient & "-" & AppSettings.Subject) & "', '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "')"
                                    cmdSystem.ExecuteNonQuery()
                                End If
                            End If
                            ' Commands from NewWriteCommand have no connection yet and get the
                            ' open file here. Plain strings run through the shared cmdSystem.
                            Dim cmdItem As OleDbCommand = TryCast(aSQLArray(0), OleDbCommand)
                            If cmdItem IsNot Nothing Then
                                cmdItem.Connection = connSystemFile
                                Call cmdItem.ExecuteNonQuery()
                            Else
                                cmdSystem.CommandText = CStr(aSQLArray(0))
                                Call cmdSystem.ExecuteNonQuery()
                            End If
                            aSQLArray.RemoveAt(0)
                        End While
                        cmdSystem = Nothing

                        ' The main file is released before the cache pass starts.
                        connSystemFile.Close()
                        connSystemFile.Dispose()

                        ' then update the local cache file

                        If bEnableLocalCaching And Not bReadMergeFile Then
                            If connLocal.State = ConnectionState.Closed Then
                                connLocal.Open()
                            End If
                            ' Same pattern as the main pass: log unless the text contains
                            ' networkactiveversion, run, then remove.
                            cmdLocal = New OleDbCommand
                            cmdLocal.Connection = connLocal
                            ' now write out the array..
                            While aQueuedSQLArray.Count > 0
                                If bLogSQL Then
                                    If Not WriteStatementText(aQueuedSQLArray(0)).Contains("networkactiveversion") Then
                                        cmdLocal.CommandText = "INSERT INTO sqllogging (sql, serverid, writedatetime) VALUES ('" & AppSettings.AddSingleQuotes(WriteStatementText(aQueuedSQLArray(0))) & "', '" & AppSettings.AddSingleQuotes(AppSettings.Recipient & "-" & AppSettings.Subject) & "', '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "')"
                                        cmdLocal.ExecuteNonQuery()
                                    End If
                                End If
                                Dim cmdQueued As OleDbCommand = TryCast(aQueuedSQLArray(0), OleDbCommand)
                                If cmdQueued IsNot Nothing Then
                                    cmdQueued.Connection = connLocal
                                    Call cmdQueued.ExecuteNonQuery()
                                Else
                                    cmdLocal.CommandText = CStr(aQueuedSQLArray(0))
                                    Call cmdLocal.ExecuteNonQuery()
                                End If
                                aQueuedSQLArray.RemoveAt(0)
                            End While
                            cmdLocal.Dispose()
                        End If

                        ' Clearing bOne marks success.
                        bOne = False
                        Cursor.Current = MyCursor
                        Return True

                    Catch ex1 As Exception When iStartCount < 6
                        ' The first six failures (iStartCount 0 to 5) count as file locking: close
                        ' both connections, wait 300 ms, and let the counter at the end of the
                        ' loop start the next attempt.
                        If AppSettings.IsLoggingEnabled Then
                            MsgBox("Error writing main database file - possible locking error: " & Err.Description)
                        End If
                        Try
                            connSystemFile.Close()
                            connLocal.Close()
                        Catch ex2 As Exception
                        End Try
                        ' The pause gives another process time to release the Jet file lock.
                        Threading.Thread.Sleep(300)
                    Catch ex3 As Exception
                        Try
                            connSystemFile.Close()
                            connLocal.Close()
                        Catch ex2 As Exception
                        End Try
                        ' After six silent retries the user is asked. Jet errors get a hint about
                        ' other users holding the file.
                        sError = ex3.Message
                        If sError.Contains("Microsoft Jet OLEDB error") Then
                            sError = "Try Exiting the .exe file and make sure no other users are using it then try again." & sError
                        End If
                        ' A No answer leaves the loop with bOne still True, so the function
                        ' returns False.
                        If MsgBox("Line 419: Error in file: " & CStr(iStartCount) & ": " & sError & vbCrLf & vbCrLf & "Do you want to stop trying to save to this file: " & WriteStatementText(aSQLArray(0)) & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Exit Do
                        End If
                        ' Any other answer resets the counter and allows six more silent retries.
                        iStartCount = 0
                    Finally
                    End Try
                Catch ex4 As Exception When iStartCount >= 6
                    ' Catches exceptions raised inside the inner handlers once the retry budget is
                    ' used up, and asks the user whether to stop.
                    Try
                        connSystemFile.Close()
                        connLocal.Close()
                    Catch ex2 As Exception
                    End Try
                    If MsgBox(ex4.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        bOne = True
                        Exit Do
                    End If
                Finally
                End Try
                ' Only failed attempts get here, because success has already returned.
                iStartCount = iStartCount + 1
            Catch exx As Exception
                ' Final net for exceptions the filtered handlers did not take, with the same
                ' Yes/No choice.
                Try
                    connSystemFile.Close()
                    connLocal.Close()
                Catch ex2 As Exception
                End Try
                If MsgBox(exx.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    bOne = True
                    Exit Do
                End If
            End Try
        Loop

        ' Reached only when the user stopped, so bOne is True here.
        connSystemFile.Close()
        connSystemFile.Dispose()
        Cursor.Current = MyCursor
        ' Always False on this path.
        Write_DataSet_MDB = Not bOne

#Enable Warning BC42016
    End Function

    ''' <summary>
    ''' Reads from the main MDB when bReadLiveFile is set, from the merge file when bReadMergeFile
    ''' is set, and from the cache connection otherwise. Returns the filled DataSet, or the empty
    ''' one when the read is abandoned, either by a No answer or at the first error past the retry
    ''' budget when bQueit is set.
    ''' </summary>
    Private Function Read_DataSet_MDB(sSQL As String, Optional Original_DataSet As DataSet = Nothing, Optional bQueit As Boolean = False, Optional ByVal WasError As Boolean = False, Optional bReadLiveFile As Boolean = False, Optional bReadMergeFile As Boolean = False) As DataSet
        Dim tblSystem As New DataSet
        Dim SaveCursor As Cursor
        Dim cDatas As OleDbDataAdapter
        Dim cmdLocal As OleDbCommand
        Dim i As Integer

#Disable Warning BC42016
        Dim connSystemFile As OleDbConnection

        ' This is a local ByVal flag. Its changes below affect only this call's exits.
        WasError = True

        SaveCursor = Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        Do
            Try

                ' bReadLiveFile = true we are attaching to the live source file, not the local one.
                ' bReadMergeFile = true then we are reading from the merge file

                sSQL = sSQL & ";"

                ' The DataTable is named after the text between "FROM " and the first ";". For
                ' "SELECT * FROM [events] WHERE id=3;", iStart is 10 and iEnd is 34, giving
                ' "[events] WHERE id=3".
                Dim sTableName As String = ""
                Dim iStart As Integer
                Dim iEnd As Integer
                iStart = InStr(UCase(sSQL), "FROM")
                ' The ";" appended above makes sure the end search finds a terminator.
                iEnd = InStr(iStart + 5, sSQL, ";")
                ' get table name
                If iStart > 0 Then
                    If iEnd = 0 Then iEnd = Len(sSQL)
                    sTableName = Mid(sSQL, iStart + 5, iEnd - iStart - 5)
                End If

                ' Makes sure the cache connection exists before either branch can log or read.
                If connLocal Is Nothing Then
                    SQL_Connect()
                End If

                ' Live and merge reads use a fresh file connection on each attempt, which the
                ' Finally disposes.
                If bReadLiveFile = True Or bReadMergeFile = True Then
                    If bReadMergeFile Then
                        connSystemFile = GetConnection_MDB_Merge()
                    Else

                        connSystemFile = GetConnection_MDB()

                        '  log the sql
                        If bLogSQL Then
                            ' Statements that mention sqllogging are not logged, so log queries
                            ' never log themselves. Merge-file reads are never logged.
                            If Not sSQL.Contains("sqllogging") Then
                                cmdLocal = New OleDbCommand
                                If connSystemFile.State = ConnectionState.Closed Then
                                    connSystemFile.Open()
                                End If
                                cmdLocal.Connection = connSystemFile
                                cmdLocal.CommandText = "INSERT INTO sqllogging (sql, serverid, writedatetime) VALUES ('" & AppSettings.AddSingleQuotes(sSQL) & "', '" & AppSettings.AddSingleQuotes(AppSettings.Recipient & "-" & AppSettings.Subject) & "', '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "')"
                                cmdLocal.ExecuteNonQuery()
                            End If
                        End If

                    End If

                    ' The adapter is built before the open, so an open failure still reaches the
                    ' Finally that disposes both.
                    cDatas = New OleDbDataAdapter(sSQL, connSystemFile)
                    ' now open it, try again if we have an error, most likely locks
                    Try
                        If connSystemFile.State = ConnectionState.Closed Then
                            connSystemFile.Open()
                        End If
                        ' Fill adds the table under the parsed name, or adds to it if it already
                        ' exists.
                        cDatas.Fill(tblSystem, sTableName)
                        connSystemFile.Close()
                        connSystemFile.Dispose()
                        WasError = False
                        ' Merge matches tables by name, so the passed table combines with the
                        ' fresh rows only when its TableName equals the parsed name. With
                        ' preserveChanges True its row states are kept. A table without a primary
                        ' key is only reported, not merged.
                        If Original_DataSet Is Nothing = False Then
                            If Not Original_DataSet.Tables(0).PrimaryKey.GetUpperBound(0) >= 0 Then
                                MsgBox("The table passed to this function: " & Original_DataSet.Tables(0).TableName & " does not have a primary key, there may be a problem with this table schema file.")
                            Else
                                tblSystem.Merge(Original_DataSet, True, MissingSchemaAction.AddWithKey)
                            End If
                        End If
                        Cursor.Current = SaveCursor
                        Return tblSystem
                    Catch ex1 As Exception When i < 6
                        If AppSettings.IsLoggingEnabled Then
                            MsgBox("Error writing main database file - possible locking error: " & Err.Description)
                        End If
                        Threading.Thread.Sleep(300)
                    Catch ex2 As Exception
                        If MsgBox("line 192: Error " & CStr(i) & ": " & ex2.Message & vbCrLf & vbCrLf & " SQL = " & sSQL & vbCrLf & " Table = " & sSQL & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Exit Do
                        End If
                        i = 0
                    Finally
                        ' Runs after every attempt, including success, so the next retry starts
                        ' from GetConnection_MDB again.
                        connSystemFile.Dispose()
                        cDatas.Dispose()
                    End Try
                    ' Counts failed attempts. The first six (i from 0 to 5) retry silently after
                    ' 300 ms.
                    i = i + 1
                Else
                    ' read sql from local (cache copy of db)
                    If bLogSQL Then
                        ' do not log command itself...
                        If Not sSQL.Contains("sqllogging") Then
                            ' log the sql
                            cmdLocal = New OleDbCommand
                            ' The cache connection is opened on demand and left open for later
                            ' reads.
                            If connLocal.State = ConnectionState.Closed Then
                                connLocal.Open()
                            End If
                            cmdLocal.Connection = connLocal
                            cmdLocal.CommandText = "INSERT INTO sqllogging (sql, serverid, writedatetime) VALUES ('" & AppSettings.AddSingleQuotes(sSQL) & "', '" & AppSettings.AddSingleQuotes(AppSettings.Recipient & "-" & AppSettings.Subject) & "', '" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "')"
                            cmdLocal.ExecuteNonQuery()
                        End If
                    End If

                    Try
                        ' Reads against the cache reuse connLocal. Only the adapter is disposed
                        ' afterwards.
                        cDatas = New OleDbDataAdapter(sSQL, connLocal)
                        ' now open it, try again if we have an error, most likely locks

                        Try
                            If connLocal.State = ConnectionState.Closed Then
                                connLocal.Open()
                            End If
                            ' connLocal stays open after the fill, unlike the live and merge
                            ' branch.
                            cDatas.Fill(tblSystem, sTableName)

                            WasError = False
                            If Original_DataSet Is Nothing = False Then
                                If Not Original_DataSet.Tables(0).PrimaryKey.GetUpperBound(0) >= 0 Then
                                    MsgBox("The table passed to this function: " & Original_DataSet.Tables(0).TableName & " does not have a primary key, there may be a problem with this table schema file.")
                                Else
                                    tblSystem.Merge(Original_DataSet, True, MissingSchemaAction.AddWithKey)
                                End If
                            End If
                            Cursor.Current = SaveCursor
                            Return tblSystem
                        Catch ex1 As Exception When i < 6
                            Threading.Thread.Sleep(300)
                        Catch ex2 As Exception
                            ' Quiet mode never prompts and gives up at the first error past the
                            ' silent retries.
                            If bQueit Then
                                WasError = True
                                Exit Do
                            Else
                                If MsgBox("Line 244: Error " & CStr(i) & ": " & ex2.Message & vbCrLf & "SQL = " & sSQL & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                                    Exit Do
                                End If
                                i = 0
                            End If
                        Finally
                            cDatas.Dispose()
                        End Try

                    Catch exx As Exception When i >= 6
                        ' Takes errors escaping the inner handlers once i reaches 6, with the same
                        ' quiet-or-prompt choice.
                        If bQueit Then
                            WasError = True
                            Exit Do
                        Else
                            If MsgBox(exx.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                                Exit Do
                            End If
                        End If
                    End Try
                    ' Same attempt counter as the live branch.
                    i = i + 1
                End If
            Catch ex3 As Exception
                ' Outer net for failures outside the inner tries, for example the logging insert
                ' or a missing cache connection.
                If bQueit Then
                    WasError = True
                    Exit Do
                Else
                    If MsgBox(ex3.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        WasError = True
                        Exit Do
                    End If
                End If
            End Try
        Loop
        ' Only reached after giving up, so normally the empty DataSet is returned.
        Cursor.Current = SaveCursor
        Return tblSystem
#Enable Warning BC42016
    End Function

    ''' <summary>
    ''' Reads the counter, writes the new value, and reads it back to check that nobody else changed
    ''' it in between. A mismatch raises an error, which sends the call round the retry loop.
    ''' Returns the first reserved ID, or 0 when the user stops.
    ''' </summary>
    Private Function Get_NextID_MDB(iNewRows As Integer, Optional iForcedWriteID As Integer = 0, Optional iNumberRow As Integer = 0) As Integer
        Dim i As Integer
        Dim SaveCursor As Cursor
        Dim sError As String
#Disable Warning BC42016
        Dim connSystemFile As OleDbConnection

        SaveCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Do
            ' A new connection is made on each attempt, and closed and disposed on success.
            connSystemFile = GetConnection_MDB()
            Try
                Dim iNextID As Integer = 0
                Dim iTestID As Integer
                Dim cmdSystem As New OleDbCommand
                cmdSystem.Connection = connSystemFile
                connSystemFile.Open()
                ' Row numbers start at 1, so iNumberRow 0 addresses numberrow = 1.
                cmdSystem.CommandText = "SELECT networkactiveversion FROM networkadmin WHERE numberrow = " & CStr(iNumberRow + 1)
                ' CInt of Nothing is 0 in VB, so a missing row reads as counter 0.
                iNextID = CInt(cmdSystem.ExecuteScalar)

                ' -1 means read only: no update, and no verification below.
                If Not iNewRows = -1 Then
                    If iForcedWriteID > 0 Then
                        cmdSystem.CommandText = "UPDATE networkadmin SET networkactiveversion = " & CStr(iForcedWriteID) & " WHERE numberrow = " & CStr(iNumberRow + 1)
                    Else
                        cmdSystem.CommandText = "UPDATE networkadmin SET networkactiveversion = " & CStr(iNextID + iNewRows) & " WHERE numberrow = " & CStr(iNumberRow + 1)
                    End If
                    ' ExecuteScalar here just runs the UPDATE; its result is not used.
                    cmdSystem.ExecuteScalar()
                End If

                cmdSystem.CommandText = "SELECT networkactiveversion FROM networkadmin WHERE numberrow = " & CStr(iNumberRow + 1)
                iTestID = 0
                iTestID = CInt(cmdSystem.ExecuteScalar)

                connSystemFile.Close()
                connSystemFile.Dispose()
                ' Counter 40 with iNewRows 3 writes 43. A read-back of 43 returns 40 and the
                ' caller owns 40 to 42. Any other read-back means a concurrent writer, and
                ' Err.Raise forces a retry. iNewRows of 0 or less skips the check.
                If iNewRows <= 0 Or iTestID = iNextID + iNewRows Then
                    Get_NextID_MDB = iNextID
                    Exit Function
                Else
                    ' Raising here reaches the handlers below the same way a database error would.
                    Err.Raise(999, , "Error with ID locking")
                End If

            Catch ex1 As Exception When i < 6
                ' The first six failures close the file and retry after 300 ms without a prompt.
                Try
                    connSystemFile.Close()
                Catch ex2 As Exception
                End Try
                Threading.Thread.Sleep(300)
            Catch ex3 As Exception
                Try
                    connSystemFile.Close()
                Catch ex2 As Exception
                End Try
                sError = ex3.Message
                If sError.Contains("Microsoft Jet OLEDB error") Then
                    sError = "Try Exiting the .exe file and make sure no other users are using it then try again." & sError
                End If
                ' A No answer leaves the loop, and the function returns its default value of 0.
                If MsgBox(sError & vbCrLf & vbCrLf & "Do you want to close the program due to database ID error...", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Do
                End If
                i = 0
            End Try
            i = i + 1
        Loop
        Cursor.Current = SaveCursor
#Enable Warning BC42016
    End Function

#End Region
#Region "SQL Server Database code"

    ''' <summary>
    ''' ConfigValues(13) without its first character. IsJallatoCloud reads that first character as
    ''' the cloud marker.
    ''' </summary>
    Private Function GetConnection_SQL() As SqlConnection
        ' connection to the main SQL Server database
        Return New SqlConnection(AppSettings.ConfigValues(13).Substring(1))
    End Function

    ''' <summary>
    ''' Runs the list on connMSSQL, which stays open between calls. A BEGIN TRANSACTION is sent on
    ''' that connection before the first item. Items are removed as they succeed, so retries resume
    ''' at the failed item. Returns True on success and False when the user stops.
    ''' </summary>
    Private Function Write_DataSet_SQL(aSQLArray As ArrayList) As Boolean
        ' SQL Server version - simple 
#Disable Warning BC42016
        Dim iStartCount As Integer
        Dim tblSystem As New DataSet
        Dim cmdSystem As SqlCommand
        Dim SaveCursor As Cursor
        Dim sError As String
        Dim aOrigArray As ArrayList
        Dim bOne As Boolean = True

        SaveCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        aOrigArray = aSQLArray

        Dim sError2 As String
        ' Built once and then reused until Close_Connections clears it.
        If connMSSQL Is Nothing Then
            connMSSQL = GetConnection_SQL()
        End If

        Do
            Try
                ' first try the main database
                sError2 = ""


                Try
                    Try
                        'Try, try again if we get locking on file....
                        If connMSSQL.State = ConnectionState.Closed Then
                            connMSSQL.Open()
                        End If

                        cmdSystem = New SqlCommand
                        cmdSystem.Connection = connMSSQL

                        ' begin a transaction
                        cmdSystem.CommandText = "BEGIN TRANSACTION"
                        ' Issued through cmdSystem on the same connection, so the items below run
                        ' inside it.
                        cmdSystem.ExecuteNonQuery()

                        ' Each SqlCommand gets the shared connection. Plain strings, including a
                        ' joined batch, run through cmdSystem.
                        While aSQLArray.Count > 0
                            Dim cmdItem As SqlCommand = TryCast(aSQLArray(0), SqlCommand)
                            If cmdItem IsNot Nothing Then
                                cmdItem.Connection = connMSSQL
                                Call cmdItem.ExecuteNonQuery()
                            Else
                                cmdSystem.CommandText = CStr(aSQLArray(0))
                                Call cmdSystem.ExecuteNonQuery()
                            End If
                            aSQLArray.RemoveAt(0)
                        End While

                        cmdSystem.Dispose()

                        bOne = False
                        Cursor.Current = SaveCursor
                        Return True

                    Catch ex1 As Exception When iStartCount < 3
                        ' Only the first three failures (iStartCount 0 to 2) retry silently after
                        ' closing the connection and waiting 300 ms.
                        Try
                            connMSSQL.Close()
                        Catch ex2 As Exception
                        End Try
                        Threading.Thread.Sleep(300)

                    Catch ex3 As Exception
                        Try
                            connMSSQL.Close()
                        Catch ex2 As Exception
                        End Try
                        sError = ex3.Message
                        If sError.Contains("Microsoft Jet OLEDB error") Then
                            sError = "Try Exiting the .exe file and make sure no other users are using it then try again." & sError
                        End If
                        If MsgBox("Error: " & CStr(iStartCount) & ": " & sError & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Exit Do
                        End If
                        ' Any answer but No gives three more silent attempts.
                        iStartCount = 0
                    Finally
                    End Try

                Catch ex4 As Exception When iStartCount >= 6
                    Try
                        connMSSQL.Close()
                    Catch ex2 As Exception
                    End Try
                    ' Reached only when an inner handler throws after six counted attempts.
                    If MsgBox(ex4.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        bOne = True
                        Exit Do
                    End If
                Finally
                End Try
                iStartCount = iStartCount + 1

            Catch exx As Exception
                Try
                    connMSSQL.Close()
                Catch ex2 As Exception
                End Try
                If MsgBox(exx.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    bOne = True
                    Exit Do
                End If
            End Try
        Loop
        Cursor.Current = SaveCursor
        ' False only when the loop ended by the user's choice.
        Return Not bOne

#Enable Warning BC42016
    End Function

    ''' <summary>
    ''' Fills a DataSet from connMSSQL, leaving the connection open for the next call.
    ''' Original_DataSet is accepted but not merged here. Up to six failures retry silently before
    ''' bQueit or the user decides.
    ''' </summary>
    Private Function Read_DataSet_SQL(sSQL As String, Optional Original_DataSet As DataSet = Nothing, Optional ByVal bQueit As Boolean = False, Optional ByVal WasError As Boolean = False, Optional bReadLiveFile As Boolean = False) As DataSet

        Dim tblSystem As New DataSet
        Dim cDatas As SqlDataAdapter
        Dim SaveCursor As Cursor

        Dim i As Integer
        ' Local ByVal flag; the caller does not see it.
        WasError = True

        SaveCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Do
            Try

                ' Built once and then reused; the connection stays open after successful reads.
                If connMSSQL Is Nothing Then
                    connMSSQL = GetConnection_SQL()
                End If

                ' always assume this is a transaction
                If Not sSQL.Contains("BEGIN TRANSACTION") Then
                    sSQL = "BEGIN TRANSACTION" & sSQL
                End If

                Try
                    ' The adapter is created from the text before ";" is appended below, so the
                    ' ";" only affects the table-name parse.
                    cDatas = New SqlDataAdapter(sSQL, connMSSQL)
                    Try
                        Dim sTableName As String = ""
                        Dim iStart As Integer
                        Dim iEnd As Integer
                        sSQL = sSQL & ";"
                        iStart = InStr(UCase(sSQL), "FROM")
                        iEnd = InStr(iStart + 5, sSQL, ";")
                        ' get table name
                        If iStart > 0 Then
                            If iEnd = 0 Then iEnd = Len(sSQL)
                            sTableName = Mid(sSQL, iStart + 5, iEnd - iStart - 5)
                        End If

                        ' Opening first keeps the connection open after Fill. Fill closes only a
                        ' connection that it opened itself.
                        If connMSSQL.State = ConnectionState.Closed Then
                            connMSSQL.Open()
                        End If
                        cDatas.Fill(tblSystem, sTableName)
                        WasError = False
                        Cursor.Current = SaveCursor
                        Return tblSystem
                    Catch ex1 As Exception When i < 6
                        ' i counts failures; while it is below 6 the pause is the only handling.
                        Threading.Thread.Sleep(300)
                    Catch ex2 As Exception
                        'Try to close the connection when an exception occurs
                        If connMSSQL.State = ConnectionState.Open Then
                            connMSSQL.Close()
                        End If
                        ' Quiet mode gives up at the first error after the silent retries, with no
                        ' prompt.
                        If bQueit Then
                            WasError = True
                            Exit Do
                        Else
                            If MsgBox("Error " & CStr(i) & ": " & ex2.Message & vbCrLf & "SQL = " & sSQL & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                                Exit Do
                            End If
                            i = 0
                        End If
                    Finally
                        cDatas.Dispose()
                    End Try
                Catch ex3 As Exception When i >= 6
                    ' Catches errors raised by the inner handlers once six attempts have failed.
                    If bQueit Then
                        WasError = True
                        Exit Do
                    Else
                        If MsgBox(ex3.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Exit Do
                        End If
                    End If
                Finally
                End Try
                i = i + 1
            Catch exx As Exception
                ' Outer net, for example when the connection string itself is rejected.
                If bQueit Then
                    WasError = True
                    Exit Do
                Else
                    If MsgBox(exx.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        WasError = True
                        Exit Do
                    End If
                End If
            End Try
        Loop
        Cursor.Current = SaveCursor
        Return tblSystem

    End Function

    ''' <summary>
    ''' Same read, update and read-back check as Get_NextID_MDB, but on the shared connMSSQL, which
    ''' is left open on success. Only two failures retry silently before the prompt. Returns 0 when
    ''' the user stops.
    ''' </summary>
    Private Function Get_NextID_SQL(iNewRows As Integer, Optional iForcedWriteID As Integer = 0, Optional iNumberRow As Integer = 0) As Integer
        Dim i As Integer
        Dim SaveCursor As Cursor
        Dim sError As String
#Disable Warning BC42016

        SaveCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Do
            Try
                Dim iNextID As Integer = 0
                Dim iTestID As Integer
                Dim cmdSystem As New SqlCommand
                ' Reuses the module connection rather than opening a new one on each attempt.
                If connMSSQL Is Nothing Then
                    connMSSQL = GetConnection_SQL()
                End If

                If connMSSQL.State = ConnectionState.Closed Then
                    connMSSQL.Open()
                End If
                cmdSystem.Connection = connMSSQL
                cmdSystem.CommandText = "SELECT networkactiveversion FROM networkadmin WHERE numberrow = " & CStr(iNumberRow + 1)
                ' row numberrow = iNumberRow + 1, as in the MDB version.
                iNextID = CInt(cmdSystem.ExecuteScalar)

                If Not iNewRows = -1 Then
                    If iForcedWriteID > 0 Then
                        cmdSystem.CommandText = "UPDATE networkadmin SET networkactiveversion = " & CStr(iForcedWriteID) & " WHERE numberrow = " & CStr(iNumberRow + 1)
                    Else
                        cmdSystem.CommandText = "UPDATE networkadmin SET networkactiveversion = " & CStr(iNextID + iNewRows) & " WHERE numberrow = " & CStr(iNumberRow + 1)
                    End If
                    cmdSystem.ExecuteScalar()
                End If

                cmdSystem.CommandText = "SELECT networkactiveversion FROM networkadmin WHERE numberrow = " & CStr(iNumberRow + 1)
                iTestID = 0
                iTestID = CInt(cmdSystem.ExecuteScalar)

                ' The block check works as in Get_NextID_MDB: a read-back other than iNextID +
                ' iNewRows raises and retries.
                If iNewRows <= 0 Or iTestID = iNextID + iNewRows Then
                    Get_NextID_SQL = iNextID
                    Exit Function
                Else
                    Err.Raise(999, , "Error with ID locking")
                End If

            Catch ex1 As Exception When i < 2
                'Try to close the connection when an exception occurs
                Try
                    ' Closing here makes the next attempt reopen the connection.
                    connMSSQL.Close()
                Catch ex2 As Exception
                End Try
                Threading.Thread.Sleep(300)
            Catch ex3 As Exception
                'Try to close the connection when an exception occurs
                Try
                    connMSSQL.Close()
                Catch ex2 As Exception
                End Try
                sError = ex3.Message
                If sError.Contains("Microsoft Jet OLEDB error") Then
                    sError = "Try Exiting the .exe file and make sure no other users are using it then try again." & sError
                End If
                ' A No answer returns 0.
                If MsgBox(sError & vbCrLf & vbCrLf & "Do you want to close the program due to database ID error...", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Do
                End If
                i = 0
            End Try
            i = i + 1
        Loop
        Cursor.Current = SaveCursor
#Enable Warning BC42016
    End Function

    ''' <summary>
    ''' Empties every SqlClient connection pool, so later opens create new physical connections.
    ''' </summary>
    Public Sub SQL_ClearPool()
        SqlConnection.ClearAllPools()
    End Sub

#End Region

#Region "MySQL code"


    ''' <summary>
    ''' Posts the stored or given login, app version, device name and local IP to the cloud service
    ''' and returns the connection string from its reply. Failures come back as an error text rather
    ''' than an exception. GetConnection_MySQL passes the result straight to MySqlConnection either
    ''' way.
    ''' </summary>
    Public Function GetMySQLConnectionString(Optional sUser As String = "", Optional sPass As String = "") As String
        Try
            Dim bWriteData() As Byte
            Dim bReturnData() As Byte
            Dim sTmpString As String
            Dim myclient As System.Net.WebClient

            Dim uInfo(2) As String
            Dim sStatus As String
            ' After the first character, ConfigValues(13) holds "|"-separated fields; field 0 goes
            ' in l and field 1 in w.
            If Len(AppSettings.ConfigValues(13)) > 2 Then
                uInfo = (AppSettings.ConfigValues(13).Substring(1) & "@@@@@@@").Split("|"c)
            End If

            ' Non-empty arguments replace the stored user and password.
            If Len(sUser) > 0 Then
                uInfo(0) = sUser
            End If
            If Len(sPass) > 0 Then
                uInfo(1) = sPass
            End If

            Dim sDevice As String = ""
            ' A failure here is ignored, and the machine name is used as the device below.
            Try
                Dim uniqueId As New SessionInfoReader
                sDevice = uniqueId.GetUpperUserName()
                uniqueId = Nothing
                sDevice = sDevice.Replace("|", "/")
                If Not sDevice = "" Then sDevice = "&device=" & sDevice
            Catch ex As Exception
            End Try

            ' Sent as major.minor.build, for example "4.2.17".
            Dim appVersion As Version = Reflection.Assembly.GetExecutingAssembly().GetName().Version()
            Dim av As String = appVersion.Major.ToString & "." & appVersion.Minor.ToString & "." & appVersion.Build.ToString

            If sDevice = "" Then
                sDevice = Environment.MachineName.Replace("|", "/")
            End If

            ' The first address the DNS lookup returns for this host is sent as i.
            Dim sName As String = System.Net.Dns.GetHostName()
            Dim sIP As String = System.Net.Dns.GetHostEntry(sName).AddressList(0).ToString()
            ' Only the first character of this string is used, as the p field below.
            sTmpString = AppSettings.ConfigValues(13) & "&"

            ' Form-encoded body matching the Content-Type header added below.
            bWriteData = Encoding.UTF8.GetBytes("p=" & sTmpString.Substring(0, 1) & "&l=" & uInfo(0) & "&w=" & uInfo(1) & "&v=" & av & "&o=" & sDevice & "&i=" & sIP & "&x=5")

            myclient = New System.Net.WebClient

            ' Unless the Proxy setting is "System", the current Windows credentials are given to
            ' the client's proxy.
            If Not AppSettings.SettingValue("Proxy") = "System" Then
                myclient.Proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
            End If
            myclient.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
            ' UploadData POSTs the bytes and blocks until the reply arrives.
            bReturnData = myclient.UploadData("https://www.cloudservice.example/cloud/XportA.aspx" & AppSettings.BackupFileName & "?tester=1", "POST", bWriteData)
            myclient.Dispose()

            sStatus = System.Text.Encoding.UTF8.GetString(bReturnData)
            bWriteData = Nothing
            ' A reply starting with "||" yields its first field, so "||abc|def" returns "abc".
            ' Other replies longer than two characters are returned whole.
            If Len(sStatus) > 2 Then
                If sStatus.Substring(0, 2) = "||" Then
                    Dim sData() As String = sStatus.Substring(2).Split("|"c)
                    Return sData(0)
                Else
                    Return sStatus
                End If
            End If
            Return "Error getting connection data..."

        Catch ex As Exception
            ' Err.Description holds the caught exception's message.
            Return "Error trying to get connection data: " & Err.Description
        End Try
    End Function


    ''' <summary>
    ''' A temporary cloud string longer than 10 characters wins. Otherwise cloud mode fetches the
    ''' string from the web service, and plain mode uses ConfigValues(13) without its marker
    ''' character.
    ''' </summary>
    Private Function GetConnection_MySQL() As MySqlConnection
        ' connection to the main mySQL Server database

        If Len(sTempCloudString) > 10 Then
            Return New MySqlConnection(sTempCloudString)
        ElseIf IsJallatoCloud() Then
            Return New MySqlConnection(GetMySQLConnectionString("", ""))
        Else
            Return New MySqlConnection(AppSettings.ConfigValues(13).Substring(1))
        End If
    End Function

    ''' <summary>
    ''' Runs the list on connMySQL after turning every "[" and "]" in the command text into a
    ''' backtick, so bracket-quoted names built for the other back ends work on MySQL. Parameter
    ''' values are not changed. Only two failures (iStartCount 0 and 1) retry silently, then the
    ''' user decides. Returns True on success and False when the user stops.
    ''' </summary>
    Private Function Write_DataSet_MYSQL(aSQLArray As ArrayList) As Boolean
        ' MySQL version - simple
#Disable Warning BC42016
        Dim iStartCount As Integer
        Dim tblSystem As New DataSet
        Dim cmdSystem As MySqlCommand
        Dim SaveCursor As Cursor
        Dim sError As String
        Dim aOrigArray As ArrayList
        Dim bOne As Boolean = True

        SaveCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        aOrigArray = aSQLArray

        Dim sError2 As String
        ' With a temporary cloud string set, a new connection is built on every write.
        If connMySQL Is Nothing Or Len(sTempCloudString) > 10 Then
            connMySQL = GetConnection_MySQL()
        End If

        ' Counts writes in cloud mode. CheckMySQLWithJallatoServer sends this count as c and
        ' resets it to 0 on "~UNAUTHORIZED".
        If IsJallatoCloud() Then
            AppSettings.EndIndex += 1
        End If

        Do
            Try
                ' first try the main database
                sError2 = ""


                Try
                    Try
                        'Try, try again if we get locking on file....
                        If connMySQL.State = ConnectionState.Closed Then
                            connMySQL.Open()
                        End If
                        ' Ping checks that the server answers. The raised error goes through the
                        ' same retry handlers as a failed statement.
                        If Not connMySQL.Ping Then
                            Err.Raise(999, , "Write_DataSet_MYSQL - Not connected...")
                        End If

                        cmdSystem = New MySqlCommand
                        cmdSystem.Connection = connMySQL

                        ' Items are consumed as they succeed, so a retry resumes at the statement
                        ' that failed.
                        While aSQLArray.Count > 0
                            Dim cmdItem As MySqlCommand = TryCast(aSQLArray(0), MySqlCommand)
                            If cmdItem IsNot Nothing Then
                                cmdItem.Connection = connMySQL
                                ' The bracket conversion changes the queued command itself, so it
                                ' is converted only once.
                                cmdItem.CommandText = cmdItem.CommandText.Replace("[", "`").Replace("]", "`")
                                Call cmdItem.ExecuteNonQuery()
                            Else
                                cmdSystem.CommandText = CStr(aSQLArray(0)).Replace("[", "`").Replace("]", "`")
                                Call cmdSystem.ExecuteNonQuery()
                            End If
                            aSQLArray.RemoveAt(0)
                        End While

                        cmdSystem.Dispose()

                        bOne = False
                        Cursor.Current = SaveCursor
                        Return True

                    Catch ex1 As Exception When iStartCount < 3
                        ' The connection is closed so the next attempt reopens it.
                        Try
                            connMySQL.Close()
                        Catch ex2 As Exception
                        End Try
                        Threading.Thread.Sleep(300)

                    Catch ex3 As Exception
                        Try
                            connMySQL.Close()
                        Catch ex2 As Exception
                        End Try
                        sError = ex3.Message
                        If sError.Contains("Microsoft Jet OLEDB error") Then
                            sError = vbCrLf & sError
                        End If
                        If MsgBox("Error: " & CStr(iStartCount) & ": " & sError & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Exit Do
                        End If
                        iStartCount = 0
                    Finally
                    End Try

                Catch ex4 As Exception When iStartCount >= 6
                    ' Reached only when an inner handler throws after six counted attempts.
                    Try
                        connMySQL.Close()
                    Catch ex2 As Exception
                    End Try
                    If MsgBox(ex4.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        bOne = True
                        Exit Do
                    End If
                Finally
                End Try
                ' Only failed attempts reach the increment.
                iStartCount = iStartCount + 1

            Catch exx As Exception
                Try
                    connMySQL.Close()
                Catch ex2 As Exception
                End Try

                If MsgBox(exx.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    bOne = True
                    Exit Do
                End If

            End Try
        Loop
        Cursor.Current = SaveCursor

        Return Not bOne

#Enable Warning BC42016
    End Function

    ''' <summary>
    ''' True when ConfigValues(13) is longer than two characters and either starts with "!" or a
    ''' temporary cloud string is set. So "!user|pass" gives True, and with a config of two
    ''' characters or fewer sTempCloud alone gives False.
    ''' </summary>
    Public Function IsJallatoCloud() As Boolean
        If Len(AppSettings.ConfigValues(13)) > 2 Then
            If AppSettings.ConfigValues(13).Substring(0, 1) = "!" Or Len(sTempCloud) > 0 Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' In cloud mode, posts the stored account, the read and write counters, the app version and
    ''' the user or machine name to the cloud login page, and returns the reply. Returns "" when not
    ''' in cloud mode, when ConfigValues(1) is four characters or fewer, on "~UNAUTHORIZED" or on
    ''' any exception. Returns "NO_NETWORK_CONNECTION" when the reply is empty.
    ''' </summary>
    Public Function CheckMySQLWithJallatoServer() As String
        Dim sResult As String = ""
        Try
            If IsJallatoCloud() = False Then
                Return ""
            End If
            ' Without a data file path long enough, no request is made and "" is returned.
            If Len(AppSettings.ConfigValues(1)) > 4 Then
                Dim sUserName As String = ""
                Try
                    Dim uniqueId As New SessionInfoReader
                    sUserName = uniqueId.GetUpperUserName()
                    uniqueId = Nothing
                    sUserName = sUserName.Replace("|", "/")
                    If Not sUserName = "" Then sUserName = "&device=" & sUserName
                Catch ex As Exception
                End Try

                Dim appVersion As Version = Reflection.Assembly.GetExecutingAssembly().GetName().Version()
                Dim av As String = appVersion.Major.ToString & "." & appVersion.Minor.ToString & "." & appVersion.Build.ToString

                If sUserName = "" Then
                    sUserName = Environment.MachineName.Replace("|", "/")
                End If

                ' Fields 0 and 1 of ConfigValues(13) after its marker character are sent as a and
                ' p.
                Dim Data() As String = (AppSettings.ConfigValues(13).Substring(1) & "").Split("|"c)
                ' f is the read count kept by Read_DataSet_mySQL and c is the write count kept by
                ' Write_DataSet_MYSQL.
                Dim sPostData As String = "a=" & Data(0) & "&p=" & Data(1) & "&f=" & CStr(AppSettings.CopyAttempts) & "&c=" & CStr(AppSettings.EndIndex) & "&v=" & av & "&u=" & sUserName & ""
                Dim bApostrophePass() As Byte = Encoding.UTF8.GetBytes(sPostData)

                Dim bReturnData() As Byte
                Dim myclient As New System.Net.WebClient
                If Not AppSettings.SettingValue("Proxy") = "System" Then
                    myclient.Proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
                End If
                myclient.Headers.Add("Content-Type", "application/x-www-form-urlencoded")

                bReturnData = myclient.UploadData("https://www.cloudservice.example/cloud/mysqllogin.aspx" & AppSettings.BackupFileName & "?tester=1", "POST", bApostrophePass)
                myclient.Dispose()
                sResult = System.Text.Encoding.UTF8.GetString(bReturnData)
                bApostrophePass = Nothing
                ' The server refused the account, so both counters start again from 0.
                If sResult = "~UNAUTHORIZED" Then
                    AppSettings.EndIndex = 0
                    AppSettings.CopyAttempts = 0
                    Return ""
                End If
                ' An empty reply is reported to the caller as no network.
                If sResult = "" Then
                    Return "NO_NETWORK_CONNECTION"
                End If

                Return sResult
            End If
        Catch ex As Exception
            MsgBox("Error trying to connect to cloud: " & Err.Description)
        End Try
        Return ""

    End Function


    ''' <summary>
    ''' Fills a DataSet from connMySQL after turning brackets into backticks. The connection is left
    ''' open, and Original_DataSet is not merged here. Up to six failed attempts retry silently,
    ''' then bQueit or the user decides.
    ''' </summary>
    Private Function Read_DataSet_mySQL(sSQL As String, Optional Original_DataSet As DataSet = Nothing, Optional ByVal bQueit As Boolean = False, Optional ByVal WasError As Boolean = False, Optional bReadLiveFile As Boolean = False) As DataSet

        Dim tblSystem As New DataSet
        Dim cDatas As MySqlDataAdapter
        Dim SaveCursor As Cursor

        Dim i As Integer
        WasError = True

        SaveCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' Counts reads in cloud mode; sent as f by CheckMySQLWithJallatoServer.
        If IsJallatoCloud() Then
            AppSettings.CopyAttempts += 1
        End If
        Do
            Try
                Dim connOpenTry As Integer = 0
                ' Rebuilt on every attempt while a temporary cloud string longer than 10
                ' characters is set.
                If connMySQL Is Nothing Or (Len(sTempCloudString) > 10) Then
                    connMySQL = GetConnection_MySQL()
                End If
                Try
                    Try
                        If connMySQL.State = ConnectionState.Closed Then
                            connMySQL.Open()
                        End If
                    Catch ex4 As Exception When connOpenTry < 6
                        ' A failed open waits one second and then falls through to the Ping check
                        ' below, which decides whether the attempt goes on. connOpenTry starts at
                        ' 0 on each pass of the loop.
                        connOpenTry += 1
                        System.Threading.Thread.Sleep(1000)
                    Catch ex5 As Exception
                        If IsJallatoCloud() Then
                            Err.Raise(999, , "Line 980: MySQL is not running: " & Err.Description)
                        Else
                            Err.Raise(999, , "No database in use, check to create an available database...." & Err.Description)
                        End If
                    End Try

                    ' Ping confirms that the server answers before any query is sent.
                    If Not connMySQL.Ping Then
                        If IsJallatoCloud() Then
                            Err.Raise(999, , "There was an error connecting with the cloud server.")
                        Else
                            Err.Raise(999, , "The MYSQL server is not running correctly...")
                        End If
                    End If

                    ' Only the adapter's text is converted. The table name below is parsed from
                    ' the original text, so the DataTable name keeps its brackets.
                    cDatas = New MySqlDataAdapter(sSQL.Replace("[", "`").Replace("]", "`"), connMySQL)
                    Try
                        ' Without a FROM the adapter's default source table name is kept.
                        Dim sTableName As String = MySqlDataAdapter.DefaultSourceTableName
                        Dim iStart As Integer
                        Dim iEnd As Integer
                        sSQL = sSQL & ";"
                        iStart = InStr(UCase(sSQL), "FROM")
                        iEnd = InStr(iStart + 5, sSQL, ";")
                        'get table name
                        If iStart > 0 Then
                            If iEnd = 0 Then iEnd = Len(sSQL)
                            sTableName = Mid(sSQL, iStart + 5, iEnd - iStart - 5)
                        End If

                        ' Opening first keeps the connection open after Fill.
                        If connMySQL.State = ConnectionState.Closed Then
                            connMySQL.Open()
                        End If
                        cDatas.Fill(tblSystem, sTableName)
                        WasError = False
                        Cursor.Current = SaveCursor
                        Return tblSystem
                    Catch ex1 As Exception When i < 6
                        ' i counts failed fills; while it is below 6, waiting 300 ms is all that
                        ' happens.
                        Threading.Thread.Sleep(300)
                    Catch ex2 As Exception
                        If connMySQL.State = ConnectionState.Open Then
                            connMySQL.Close()
                        End If
                        ' Quiet mode stops at the first error past the retry budget without a
                        ' prompt.
                        If bQueit Then
                            WasError = True
                            Exit Do
                        Else
                            If MsgBox("Error " & CStr(i) & ": " & ex2.Message & vbCrLf & "SQL = " & sSQL & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                                Exit Do
                            End If
                            i = 0
                        End If
                    Finally
                        cDatas.Dispose()
                    End Try
                Catch ex3 As Exception When i >= 6
                    If bQueit Then
                        WasError = True
                        Exit Do
                    Else
                        If MsgBox(ex3.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Exit Do
                        End If
                    End If
                Finally
                End Try
                i = i + 1
            Catch exx As Exception
                If bQueit Then
                    WasError = True
                    Exit Do
                Else
                    If MsgBox(exx.Message & vbCrLf & vbCrLf & "Click no to continue trying to save file.", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        WasError = True
                        Exit Do
                    End If
                End If
            End Try
        Loop
        Cursor.Current = SaveCursor
        Return tblSystem

    End Function

    ''' <summary>
    ''' Same read, update and read-back ID reservation as Get_NextID_SQL, but on connMySQL. The
    ''' connection is rebuilt on each attempt while a temporary cloud string longer than 10
    ''' characters is set. Two silent retries come before the prompt, and the function returns 0
    ''' when the user stops.
    ''' </summary>
    Private Function Get_NextID_mySQL(iNewRows As Integer, Optional iForcedWriteID As Integer = 0, Optional iNumberRow As Integer = 0) As Integer
        Dim i As Integer
        Dim SaveCursor As Cursor
        Dim sError As String
#Disable Warning BC42016

        SaveCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Do
            Try
                Dim iNextID As Integer = 0
                Dim iTestID As Integer
                Dim cmdSystem As New MySqlCommand
                ' With a temporary cloud string each attempt builds a new connection; otherwise
                ' the module connection is reused.
                If connMySQL Is Nothing Or (Len(sTempCloudString) > 10) Then
                    connMySQL = GetConnection_MySQL()
                End If

                If connMySQL.State = ConnectionState.Closed Then
                    connMySQL.Open()
                End If
                cmdSystem.Connection = connMySQL
                cmdSystem.CommandText = "SELECT networkactiveversion FROM networkadmin WHERE numberrow = " & CStr(iNumberRow + 1)
                iNextID = CInt(cmdSystem.ExecuteScalar)

                If Not iNewRows = -1 Then
                    If iForcedWriteID > 0 Then
                        cmdSystem.CommandText = "UPDATE networkadmin SET networkactiveversion = " & CStr(iForcedWriteID) & " WHERE numberrow = " & CStr(iNumberRow + 1)
                    Else
                        cmdSystem.CommandText = "UPDATE networkadmin SET networkactiveversion = " & CStr(iNextID + iNewRows) & " WHERE numberrow = " & CStr(iNumberRow + 1)
                    End If
                    cmdSystem.ExecuteScalar()
                End If

                cmdSystem.CommandText = "SELECT networkactiveversion FROM networkadmin WHERE numberrow = " & CStr(iNumberRow + 1)
                iTestID = 0
                iTestID = CInt(cmdSystem.ExecuteScalar)

                ' Succeeds when no block was asked for or the read-back equals iNextID + iNewRows.
                ' Otherwise the raised error sends it round the loop.
                If iNewRows <= 0 Or iTestID = iNextID + iNewRows Then
                    Get_NextID_mySQL = iNextID
                    Exit Function
                Else
                    Err.Raise(999, , "Error with ID locking")
                End If

            Catch ex1 As Exception When i < 2
                'Try to close the connection when an exception occurs
                Try
                    connMySQL.Close()
                Catch ex2 As Exception
                End Try
                ' The first two failures close the connection and retry after 300 ms.
                Threading.Thread.Sleep(300)
            Catch ex3 As Exception
                'Try to close the connection when an exception occurs
                Try
                    connMySQL.Close()
                Catch ex2 As Exception
                End Try
                sError = ex3.Message
                If sError.Contains("Microsoft Jet OLEDB error") Then
                    sError = "This error is caused by network locking, try exiting the JallaTo.exe file and make sure no other users are using it, then try again." & sError
                End If
                If MsgBox(sError & vbCrLf & vbCrLf & "Do you want to close the program due to database ID error...", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Do
                End If
                i = 0
            End Try
            i = i + 1
        Loop
        Cursor.Current = SaveCursor
#Enable Warning BC42016
    End Function


#End Region

End Module
End Namespace
