' Exposes application settings as properties over module-level fields, plus a startup loader and a
' keyed setting store. LoadSettings reads a private INI file into those fields, then parses a
' pipe-delimited file under the startup folder into a five-column DataTable published as
' JallaTo.modSQL.Global_DataTable_TimeZones. SettingValue reads from the in-memory _settingsCache
' while the database is open. Its setter updates that cache and either writes two SQL statements
' at once or, in bulk mode, queues them in _connectionCache until a reserved name flushes the
' queue. SourceFolder depends on SettingValue, so its overrides only take effect once the database
' is open.
Option Strict On
Option Explicit On

Imports System.IO

Partial Module AppSettings


    ''' <summary>
    ''' The default path joins the Personal special folder, a decoded segment, AppName and a decoded
    ''' suffix; two settings can replace it.
    ''' </summary>
    Public ReadOnly Property SourceFolder() As String
        Get
            Dim result As String = Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.Personal)) & StringDecoder.DecodeString("""MV^z^VZnz^""", 63377) & AppName & StringDecoder.DecodeString("+Y", 60357)
            If SettingValue(StringDecoder.DecodeString("", 57830)) = StringDecoder.DecodeString("", 61084) Then
                ' A non-empty setting replaces the whole default base; otherwise the folder comes
                ' from Path.GetDirectoryName over ConfigValues(1).
                If SettingValue(StringDecoder.DecodeString("", 61520)) <> "" Then
                    result = SettingValue(StringDecoder.DecodeString("", 61520)) & StringDecoder.DecodeString("""MV^z^VZnz^""", 63377)
                Else
                    result = Path.GetDirectoryName(ConfigValues(1)) & StringDecoder.DecodeString("+Y", 60357)
                End If
            End If
            Return result
        End Get
    End Property

    Public Property IsEnabled() As Boolean
        Get
            Return _enabledFlag
        End Get
        Set(ByVal Value As Boolean)
            _enabledFlag = Value
        End Set
    End Property

    ''' <summary>
    ''' Everything runs inside one Try, so the first failing INI conversion shows the exclamation
    ''' message and skips every later field and the timezone table. Fields read before the failure
    ''' keep their new values.
    ''' </summary>
    Public Sub LoadSettings()
        Try
            Dim mstr As String = ""

            ' AppDataDirectory is concatenated directly with the file name, so it must already end
            ' with a path separator.
            Dim c_ini_private_workspace_time As New IniFile(AppDataDirectory & "workspace_time.ini")

            ' CInt throws on a non-numeric entry, which sends control to the outer handler.
            _maxRows = CInt(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62805), StringDecoder.DecodeString("""[N", 60213), StringDecoder.DecodeString("&[", 62577)))

            ' CBool accepts boolean words or numbers; any other text throws and aborts the
            ' remaining loads the same way.
            _isDefault = CBool(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString("""Q", 58490), StringDecoder.DecodeString("", 60944)))

            _ownerName = Convert.ToString(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString("l=", 57546), StringDecoder.DecodeString(".)", 62066)))
            _dbName = Convert.ToString(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString(".R", 60877), StringDecoder.DecodeString("", 62005)))

            _departmentName = Convert.ToString(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString("/7", 61056), ""))
            _cultureName = Convert.ToString(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString("+\", 58943), StringDecoder.DecodeString("", 62005)))
            _regionName = Convert.ToString(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString("/9", 63037), ""))

            ' This read and the column index below are guarded by IsNumeric, so a bad entry falls
            ' back to a default instead of aborting the load.
            If IsNumeric(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString(".]/5", 61510), StringDecoder.DecodeString("", 60443))) Then
                _localeName = Convert.ToString(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString(".]/5", 61510), StringDecoder.DecodeString("", 60443)))
            Else
                _localeName = StringDecoder.DecodeString("", 60443)
            End If

            _autoStartFlag = CBool(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString("", 61779), StringDecoder.DecodeString("", 61084)))

            If IsNumeric(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString("", 59812), StringDecoder.DecodeString("", 60944))) Then
                _columnIndex = Convert.ToInt32(c_ini_private_workspace_time.ReadString(StringDecoder.DecodeString("&Z", 62042), StringDecoder.DecodeString("", 59812), StringDecoder.DecodeString("", 60944)))
            Else
                ' A missing or non-numeric column index becomes 0.
                _columnIndex = 0
            End If

            c_ini_private_workspace_time = Nothing

            ' The global is cleared before parsing, so if parsing fails it stays Nothing rather
            ' than keeping a stale table.
            JallaTo.modSQL.Global_DataTable_TimeZones = Nothing
            Try
                Dim db_table As New DataTable

                ' The column order is two Double columns, one String and two DateTime; the
                ' Rows.Add call below must supply values in this order.
                db_table.Columns.Add(StringDecoder.DecodeString("", 57772), GetType(Double))
                db_table.Columns.Add(StringDecoder.DecodeString("", 59443), GetType(Double))
                db_table.Columns.Add(StringDecoder.DecodeString("", 58440), GetType(String))
                db_table.Columns.Add(StringDecoder.DecodeString("", 59965), GetType(DateTime))
                db_table.Columns.Add(StringDecoder.DecodeString("", 63271), GetType(DateTime))

                Dim a_records() As String = File.ReadAllLines(Application.StartupPath & StringDecoder.DecodeString("0r:1!{$&r8)h$y^)y)r-{(%", 61071))

                For Each row_in_ini As String In a_records

                    ' A decoded suffix is appended before splitting on '|'. Fields 0 to 4 are then
                    ' indexed, so a line that yields fewer than five fields throws, and the inner
                    ' handler abandons the whole table.
                    Dim arr_row() As String = (row_in_ini & StringDecoder.DecodeString("aq", 58991)).Split("|"c)

                    ' Only lines whose first field is a non-empty number become rows; blank or
                    ' non-numeric lines are skipped.
                    If IsNumeric(arr_row(0)) And Len(arr_row(0)) > 0 Then

                        ' Field 3 shorter than 12 characters means no dated range: both date
                        ' fields get the fixed literal and field 2 is kept. Otherwise field 2 is
                        ' blanked, and field 4 must then also have at least 12 characters.
                        If Len(arr_row(3)) < 12 Then
                            arr_row(3) = "199301010000"
                            arr_row(4) = "199301010000"
                        Else
                            arr_row(2) = ""
                        End If

                        ' Timestamps are read as fixed-width yyyyMMddHHmm: four year digits, then
                        ' two each for month, day, hour and minute, with seconds set to 0. CStr
                        ' renders the date in the current culture, and Rows.Add converts it back
                        ' for the DateTime column.
                        arr_row(3) = CStr(New Date(CInt(arr_row(3).Substring(0, 4)), CInt(arr_row(3).Substring(4, 2)), CInt(arr_row(3).Substring(6, 2)), CInt(arr_row(3).Substring(8, 2)), CInt(arr_row(3).Substring(10, 2)), 0))
                        arr_row(4) = CStr(New Date(CInt(arr_row(4).Substring(0, 4)), CInt(arr_row(4).Substring(4, 2)), CInt(arr_row(4).Substring(6, 2)), CInt(arr_row(4).Substring(8, 2)), CInt(arr_row(4).Substring(10, 2)), 0))

                        ' Field 1 is passed as a string, and the DataTable converts it into the
                        ' Double column, so a non-numeric value there throws.
                        db_table.Rows.Add(CDbl(arr_row(0)), arr_row(1), arr_row(2), arr_row(3), arr_row(4))

                    End If

                Next

                ' The table is published only after every line has parsed.
                JallaTo.modSQL.Global_DataTable_TimeZones = db_table
                db_table = Nothing
            Catch ex As Exception
                ' A failure here leaves the global Nothing, but the INI values loaded above remain
                ' in place.
                MsgBox("Error loading timezone array from INI File." & vbNewLine & Err.Description)
            End Try

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("*x}h{ynr/#h-{(%!}ny/#nr!~h/5#'", 58360) & Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Backs _isDefault, which LoadSettings fills through CBool.
    ''' </summary>
    Public Property EnableLogging() As Boolean
        Get
            Return _isDefault
        End Get
        Set(ByVal Value As Boolean)
            _isDefault = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs _columnIndex, which LoadSettings fills with the IsNumeric fallback of 0.
    ''' </summary>
    Public Property DbVersion() As Integer
        Get
            Return _columnIndex
        End Get
        Set(ByVal Value As Integer)
            _columnIndex = Value
        End Set
    End Property

    Public Property LastAction() As String
        Get
            Return _ownerName
        End Get
        Set(ByVal Value As String)
            _ownerName = Value
        End Set
    End Property

    Public Property DatabaseName() As String
        Get
            Return _dbName
        End Get
        Set(ByVal Value As String)
            _dbName = Value
        End Set
    End Property

    Public Property UserId() As String
        Get
            Return _departmentName
        End Get
        Set(ByVal Value As String)
            _departmentName = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs _regionName, which SourceFolder indexes when choosing its fallback folder.
    ''' </summary>
    Public Property ConfigValues() As String
        Get
            Return _regionName
        End Get
        Set(ByVal Value As String)
            _regionName = Value
        End Set
    End Property

    Public Property ExportFolder() As String
        Get
            Return _cultureName
        End Get
        Set(ByVal Value As String)
            _cultureName = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs _localeName, which LoadSettings only sets from a numeric INI entry.
    ''' </summary>
    Public Property TimeZoneCode() As String
        Get
            Return _localeName
        End Get
        Set(ByVal Value As String)
            _localeName = Value
        End Set
    End Property

    Public Property IsAutoStart() As Boolean
        Get
            Return _autoStartFlag
        End Get
        Set(ByVal Value As Boolean)
            _autoStartFlag = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter consults only _settingsCache and never queries the database. It returns Nothing
    ''' when the database is closed, when the name is absent, or when any exception occurs.
    ''' </summary>
    Public Property SettingValue(ByVal pName As String) As String
        Get
            Dim result As String
            Try
                If IsDatabaseOpen() Then
                    If _settingsCache.ContainsKey(pName) Then
                        result = CStr(_settingsCache(pName))
                        Return result
                    End If
                    result = Nothing
                    Return result
                End If
                result = Nothing
            Catch ex As Exception
                result = Nothing
            End Try
            Return result
        End Get
        Set(ByVal Value As String)
            ' A matching value only triggers a warning message; the assignment still proceeds.
            If UCase(Value) = StringDecoder.DecodeString("", 61710) Or UCase(Value) = StringDecoder.DecodeString("", 63574) Then
                MsgBox(StringDecoder.DecodeString("", 60919) & pName)
            End If

            ' From here on, both the cache and the SQL use the AddSingleQuotes result rather than
            ' the raw argument.
            Value = AddSingleQuotes(Value)

            If IsDatabaseOpen() Then
                Try
                    If pName = StringDecoder.DecodeString("", 57482) Then MsgBox("")

                    ' Two reserved names act as commands and are never cached: the first switches
                    ' bulk mode on, and the second switches it off and flushes the queue.
                    If pName = StringDecoder.DecodeString("", 62066) Then
                        _bulkMode = True
                    ElseIf pName = StringDecoder.DecodeString("", 57403) Then
                        _bulkMode = False

                        ' The flush builds one statement of the first kind per queued key, then
                        ' one statement per key and value pair, so all first-kind statements
                        ' precede all second-kind ones.
                        Dim sql_list As New ArrayList
                        For Each entry As DictionaryEntry In _connectionCache
                            sql_list.Add(StringDecoder.DecodeString("", 62606) & CStr(entry.Key) & StringDecoder.DecodeString("", 62043))
                        Next
                        For Each entry As DictionaryEntry In _connectionCache
                            sql_list.Add(StringDecoder.DecodeString("", 59623) & CStr(entry.Key) & StringDecoder.DecodeString("", 62315) & CStr(entry.Value) & StringDecoder.DecodeString("", 59676))
                        Next

                        ' The queue is cleared only when SQL_Write_DataSet returns True, so after
                        ' a failed write the entries stay queued for the next flush.
                        If JallaTo.modSQL.SQL_Write_DataSet("", "", sql_list, Nothing, False) Then _connectionCache.Clear()
                        sql_list = Nothing
                    Else
                        ' Ordinary names are added to or updated in the cache, so a later get
                        ' returns the quoted value.
                        If _settingsCache.ContainsKey(pName) Then
                            _settingsCache(pName) = Value
                        Else
                            _settingsCache.Add(pName, Value)
                        End If

                        ' Outside bulk mode the two statements are written at once, and the write
                        ' result is ignored.
                        If Not _bulkMode Then
                            Dim sql_single As New ArrayList
                            sql_single.Add(StringDecoder.DecodeString("", 62606) & pName & StringDecoder.DecodeString("", 62043))
                            sql_single.Add(StringDecoder.DecodeString("", 59623) & pName & StringDecoder.DecodeString("", 62315) & Value & StringDecoder.DecodeString("", 59676))
                            JallaTo.modSQL.SQL_Write_DataSet("", "", sql_single, Nothing, False)
                            sql_single = Nothing
                        Else
                            ' In bulk mode, a repeated name overwrites its queued value, so only
                            ' the last value before the flush is written.
                            If _connectionCache.ContainsKey(pName) Then
                                _connectionCache(pName) = Value
                            Else
                                _connectionCache.Add(pName, Value)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(StringDecoder.DecodeString("", 60289) & Err.Description)
                End Try
            Else
                ' With the database closed, nothing is cached or queued; the setter only shows the
                ' critical message.
                MsgBox(StringDecoder.DecodeString("", 61711), MsgBoxStyle.Critical)
            End If
        End Set
    End Property

    Public Property CommandTimeout() As Integer
        Get
            Return _retryCount
        End Get
        Set(ByVal Value As Integer)
            _retryCount = Value
        End Set
    End Property

    ''' <summary>
    ''' SelectedIds is a delimited string, and the search wraps the id in delimiters so that id 1
    ''' does not match inside 12. If the delimiter is written d, adding 5 to an empty list gives
    ''' d5d, then adding 12 gives d5dd12d, and adding 5 again changes nothing.
    ''' </summary>
    Public Sub AddToList(ByVal id As Integer)
        If InStr(1, SelectedIds, StringDecoder.DecodeString("", 60849) & CStr(id) & StringDecoder.DecodeString("", 60849)) = 0 Then
            SelectedIds = SelectedIds & StringDecoder.DecodeString("", 60849) & CStr(id) & StringDecoder.DecodeString("", 60849)
        End If
    End Sub

    ''' <summary>
    ''' Backs _databaseName, which AddToList builds up.
    ''' </summary>
    Public Property SelectedIds() As String
        Get
            Return _databaseName
        End Get
        Set(ByVal Value As String)
            _databaseName = Value
        End Set
    End Property

    Public Property PageSize() As Integer
        Get
            Return _pageLimit
        End Get
        Set(ByVal Value As Integer)
            _pageLimit = Value
        End Set
    End Property

    Public Property BatchSize() As Integer
        Get
            Return _batchLimit
        End Get
        Set(ByVal Value As Integer)
            _batchLimit = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs _logPath.
    ''' </summary>
    Public Property LogFilePath() As String
        Get
            Return _logPath
        End Get
        Set(ByVal Value As String)
            _logPath = Value
        End Set
    End Property

    Public Property IsVerbose() As Boolean
        Get
            Return _isSynced
        End Get
        Set(ByVal Value As Boolean)
            _isSynced = Value
        End Set
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            Return _isLocked
        End Get
        Set(ByVal Value As Boolean)
            _isLocked = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs _importDirectory.
    ''' </summary>
    Public Property DefaultLanguage() As String
        Get
            Return _importDirectory
        End Get
        Set(ByVal Value As String)
            _importDirectory = Value
        End Set
    End Property

End Module
