' Keeps program-wide settings and state as module-level fields and properties, with a few helpers
' that read them. AdjustForTimeZone shifts a date by hour offsets found in
' Global_DataTable_TimeZones, using the module's TimeZoneId and one code from a comma-separated
' list. The IsConnectionValid getter rebuilds the MySQL connection string from ini values,
' validates it and leaves the result in _connectionText, which ConnectionString also exposes.
' PageNumber loads its value lazily through LoadPageSize. GetDayWindow reads per-page minute
' settings through SettingValue, NormalizeSegments relies on CleanValue, and AppendLog writes only
' while IsTraceEnabled is set.
#Region "Imports"

Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic

Imports System.Data
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types

Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Collections
Imports JallaTo
#End Region

#Region "Partial Module AppSettings"
Partial Friend Module AppSettings


#Region " Variable - Declarations "


#Region " Constants - Vals"
    ''' <summary>
    ''' Held as a Short, so any value assigned here must stay within -32768..32767.
    ''' </summary>
    Public TimeoutSeconds As Short = 700
    Public IsVerbose2 As Boolean
    Public IsLoggingEnabled As Boolean = False
    Public DefaultLabel As String = ""
    Public SessionKey As String = ""
    Public TimeZoneId As Integer = 0
    Private _connectionLabel As String = ""
    Public IsTraceEnabled As Boolean
    Public ProfileName As String = ""
    Public AllowEmptyValues As Boolean = True
    Public UserName As String = ""
    Public Password As String = ""
    Private _connectionCache As New Hashtable
    Private _settingsCache As New Hashtable
    ''' <summary>
    ''' VB array bounds are inclusive upper indexes, so this grid has 21 rows (0..20) and 15 columns
    ''' (0..14).
    ''' </summary>
    Private _recordGrid(20, 14) As String
    Private _isInitialized As Boolean
    Private _retryCount As Integer
    Private _maxRetries As Integer
    Public LogFilePath2 As String = ""
    Private _backupDirectory As String = ""
    Private _importDirectory As String
    Private _pageLimit As Integer
    Private _batchLimit As Integer
    Private _isSynced As Boolean
    Private _isLocked As Boolean
    Private _logPath As String
    Private _databaseName As String = StringDecoder.DecodeString("RlRQIHNjaGVkdWxlSVQgZG93bmxvYWQgZm9sZGVy", 62633)
    Private _cacheReady As Boolean
    Private _isDirty As Boolean
    Private _reportTitle As String
    Private _logFile As String
    Private _recordCount As Long
    Private _exportFormat As String
    Private _exportFolder As String
    Private _templateName As String
    Private _isDefault As Boolean
    Private _ownerName As String
    Private _dbName As String
    Private _departmentName As String
    Private _regionName As String
    Private _cultureName As String
    Private _localeName As String
    Private _autoStartFlag As Boolean
    Private _columnIndex As Integer
    Private _enabledFlag As Boolean
    Public Entries As New Hashtable
    Public Host As String = ""
    Public NoticeText As String = ""
    Public ManifestText As String = ""
    Public Database As String = ""
    Public Charset As String = ""
    Private _bulkMode As Boolean
    Public AppName As String = StringDecoder.DecodeString("SlkgTlQ=", 58235)
    ''' <summary>
    ''' Built once when the module initializes: the shared application-data folder, a decoded
    ''' separator, AppName and a decoded suffix. AppName is declared on the line above, so it is
    ''' already set when this initializer runs.
    ''' </summary>
    Private _commonDataPath As String = System.Convert.ToString(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)) & StringDecoder.DecodeString("XA==", 63377) & AppName & StringDecoder.DecodeString("XEJhY2t1cHM=", 63154)
    ''' <summary>
    ''' Follows the same pattern as _commonDataPath but is rooted in the user's Personal (documents)
    ''' folder.
    ''' </summary>
    Private _title As String = System.Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.Personal)) & StringDecoder.DecodeString("XA==", 63377) & AppName & StringDecoder.DecodeString("XFJlY292ZXJ5", 57765)
    Private _maxRows As Integer = 500
    Private _rowStart As Integer = 0
    Private _rowEnd As Integer = 0
    Public DisplayPage As Integer
    Public Category As String
    Public Subject As String
    Public Recipient As String
    Public Status As String
    Public ExtraFilter As String
    Public Comment As String
    Public AppName2 As String
    Public IsPrinting As Boolean
    Public IsExporting As Boolean
    Public IsImporting As Boolean
    Public IsReloading As Boolean
    Public IsSaving As Boolean
    Public Items() As String
    Private _pageNumber As Integer = 0
    Private _connectionText As String = ""
    Private _isConnectionValid As Boolean

    ''' <summary>
    ''' Set one day earlier than the moment the module is first initialized.
    ''' </summary>
    Private LastCheckTime As DateTime = DateAdd(DateInterval.Day, -1, Now)
    Private _reportFormat As String = StringDecoder.DecodeString("U0NIRURVTEVJVA==", 58605)



#End Region
#End Region

#Region " Functions /subs - Declarations "

#Region "Manage the Time Zones"

    Public Function AdjustForTimeZone(ByVal dtTime As Date, ByVal PersonnelIDs As String, ByVal AddDST As Boolean, ByVal AddAU As Boolean, ByVal DSTSubtract As Boolean, ByVal AUSubtract As Boolean, ByVal UTCPlusInsteadOfMinus As Boolean) As Date
        ' A decoded suffix is appended before the split on commas. Index 4 is read next, so the
        ' input plus suffix must yield at least five elements or an IndexOutOfRangeException is
        ' thrown.
        Dim UserCodes() As String = String.Concat(PersonnelIDs, StringDecoder.DecodeString("LA==", 58927)).Split(",")

        ' A non-numeric fifth code is replaced by a decoded default, and the next line returns
        ' dtTime unchanged whenever that default is present.
        If Not IsNumeric(UserCodes(4)) Then UserCodes(4) = StringDecoder.DecodeString("NjA5NDQ=", 60944)

        ' The date is also returned unchanged when TimeZoneId is 0 or the time-zone table was
        ' never loaded. VB Or evaluates every operand, and each one here is safe to evaluate.
        If TimeZoneId = 0 Or Global_DataTable_TimeZones Is Nothing Or UserCodes(4) = StringDecoder.DecodeString("NjA5NDQ=", 60944) Then Return dtTime

        Dim AUTotal As Double = 0
        Dim DSTTotal As Double = 0

        ' The filter is built by concatenating TimeZoneId, the fifth code and dtTime (formatted by
        ' CStr with the current culture) into a DataTable.Select expression. All four passes below
        ' scan only the rows it returns.
        Dim oMatches() As DataRow = Global_DataTable_TimeZones.Select(StringDecoder.DecodeString("UGVyc29ubmVsSUQ9", 59655) & CStr(TimeZoneId) & StringDecoder.DecodeString("IEFORCBUaW1lWm9uZT0n", 62561) & UserCodes(4) & StringDecoder.DecodeString("JyBBTkQgU3VwcGxUaW1lWm9uZUlEID0g", 59687) & CStr(dtTime) & StringDecoder.DecodeString("IEFORCBTdGFydERTVCA8PSAn", 58035) & CStr(dtTime) & StringDecoder.DecodeString("JyA=", 62043))

        ' This pass assigns, rather than adds, the first matching row's amount to AUTotal. It must
        ' run before the AddAU pass, which adds to that value; reversing the two would discard the
        ' AddAU sum.
        If AddDST = True Then
            For Each oRow As DataRow In oMatches
                If CInt(oRow(StringDecoder.DecodeString("UGVyc29ubmVsSUQ=", 59443))) = TimeZoneId And CStr(oRow(StringDecoder.DecodeString("U3VwcGREU1RNRU5VWA==", 58440))) <> "" Then
                    AUTotal = CInt(oRow(StringDecoder.DecodeString("U3VwcGREU1RBTVQ=", 57772)))
                    Exit For
                End If
            Next
        End If

        ' Adds every row for TimeZoneId whose second looked-up column is empty on top of whatever
        ' the AddDST pass stored.
        If AddAU = True Then
            For Each oRow As DataRow In oMatches
                If CInt(oRow(StringDecoder.DecodeString("UGVyc29ubmVsSUQ=", 59443))) = TimeZoneId And CStr(oRow(StringDecoder.DecodeString("U3VwcGREU1RNRU5VWA==", 58440))) = "" Then
                    AUTotal = AUTotal + CInt(oRow(StringDecoder.DecodeString("U3VwcGREU1RBTVQ=", 57772)))
                End If
            Next
        End If

        ' Mirrors the AddDST pass but matches rows on the fifth code instead of TimeZoneId,
        ' setting the starting value of DSTTotal.
        If DSTSubtract = True Then
            For Each oRow As DataRow In oMatches
                If CInt(oRow(StringDecoder.DecodeString("UGVyc29ubmVsSUQ=", 59443))) = CDbl(UserCodes(4)) And CStr(oRow(StringDecoder.DecodeString("U3VwcGREU1RNRU5VWA==", 58440))) <> "" Then
                    DSTTotal = CInt(oRow(StringDecoder.DecodeString("U3VwcGREU1RBTVQ=", 57772)))
                    Exit For
                End If
            Next
        End If

        ' Mirrors the AddAU pass for the fifth code, adding to DSTTotal.
        If AUSubtract = True Then
            For Each oRow As DataRow In oMatches
                If CInt(oRow(StringDecoder.DecodeString("UGVyc29ubmVsSUQ=", 59443))) = CDbl(UserCodes(4)) And CStr(oRow(StringDecoder.DecodeString("U3VwcGREU1RNRU5VWA==", 58440))) = "" Then
                    DSTTotal = DSTTotal + CInt(oRow(StringDecoder.DecodeString("U3VwcGREU1RBTVQ=", 57772)))
                End If
            Next
        End If

        ' Net shift in hours. For example, AUTotal 2 and DSTTotal 5 give 3, which adds 3 hours
        ' when UTCPlusInsteadOfMinus is True and subtracts 3 otherwise.
        Dim SpecifiedTimeZonesAddDST As Double = DSTTotal - AUTotal

        If SpecifiedTimeZonesAddDST <> 0 Then
            If UTCPlusInsteadOfMinus = True Then
                dtTime = DateAdd(DateInterval.Hour, SpecifiedTimeZonesAddDST, dtTime)
            Else
                dtTime = DateAdd(DateInterval.Hour, -SpecifiedTimeZonesAddDST, dtTime)
            End If

        End If

        Return dtTime
    End Function

#End Region

    ''' <summary>
    ''' Backed by _reportFormat, whose initial value is a decoded string.
    ''' </summary>
    Public Property BackupFileName() As String
        Get
            Return _reportFormat
        End Get
        Set(ByVal value As String)
            _reportFormat = value
        End Set
    End Property

    Public Property ConnectionString() As String
        Get
            Return _connectionText
        End Get
        Set(ByVal value As String)
            _connectionText = value
        End Set
    End Property

    ''' <summary>
    ''' A stored 0 means the value has not been loaded. LoadPageSize never returns 0, so the load
    ''' runs once unless the setter writes 0 again.
    ''' </summary>
    Public Property PageNumber() As Integer
        Get
            If _pageNumber = 0 Then
                _pageNumber = LoadPageSize()
            End If
            Return _pageNumber
        End Get
        Set(ByVal value As Integer)
            _pageNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 1 on any error. Otherwise numeric license text is used, and values above 9999 or
    ''' equal to 0 collapse to 1; for example "25" gives 25 and "12000" gives 1.
    ''' </summary>
    Private Function LoadPageSize() As Integer
        Dim result As Integer = 1
        Try
            Dim licenseText As String = ""
            Dim frmLicense As New LicenseForm
            With frmLicense
                .RefreshLicenseStatus(0, licenseText)
            End With
            With frmLicense
                .Dispose()
            End With
            ' With AllowEmptyValues at its default of True, the result is 9999 even when the
            ' license text is numeric.
            If Not IsNumeric(licenseText) Or AllowEmptyValues Then
                result = 9999
            Else
                result = CInt(licenseText)
            End If
            If result > 9999 Or result = 0 Then
                result = 1
            End If
        Catch ex As Exception
            ' Any exception shows Err.Description and falls back to 1. This includes numeric text
            ' that CInt cannot convert because it overflows.
            MsgBox(String.Concat(StringDecoder.DecodeString("", 59044), Err.Description))
            result = 1
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reading this property has side effects. It rebuilds _connectionText, can show message boxes
    ''' or dialogs, can end the application and may write the last-database ini value.
    ''' </summary>
    Public Property IsConnectionValid(Optional ByVal bIgnoreLastDatabaseName As Boolean = False) As Boolean
        Get
            ' Both fields are cleared first, so the length test on the next line always passes and
            ' the string is rebuilt from the ini settings on every read.
            _isConnectionValid = False
            _connectionText = ""
            If Len(_connectionText) < 7 Then
                _connectionText = GetMySQLConnectionString(IniValue(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 57487)), IniValue(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 63659)))
            End If
            If Len(_connectionText) > 7 Then
                ' The first seven characters must equal a decoded prefix. On a mismatch the string
                ' is rebuilt once more and tested again before it is treated as an error.
                If _connectionText.Substring(0, 7) <> StringDecoder.DecodeString("", 60480) Then
                    _connectionText = GetMySQLConnectionString(IniValue(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 57487)), IniValue(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 63659)))
                End If
                If _connectionText.Substring(0, 7) <> StringDecoder.DecodeString("", 60480) Then
                    ' Error text containing one decoded marker ends the application after the
                    ' message. Text with a second marker shows only the message, and any other
                    ' text opens a TipDialog with the text and Err.Description.
                    If _connectionText.Contains(StringDecoder.DecodeString("", 58757)) Then
                        MsgBox(_connectionText)
                        Application.Exit()
                    Else
                        If _connectionText.Contains(StringDecoder.DecodeString("", 62047)) Then
                            MsgBox(_connectionText)
                        Else
                            Dim frmTip As New TipDialog
                            frmTip.LoadEntry(0, _connectionText, Err.Description)
                            frmTip.ShowDialog()
                            frmTip.Dispose()
                        End If
                    End If
                    _connectionText = ""
                    _isConnectionValid = False
                Else
                    _isConnectionValid = True
                End If
            Else
                ' Reached when the rebuilt text is seven characters or shorter; the text is shown
                ' as it is and the connection is marked invalid.
                MsgBox(_connectionText)
                _connectionText = ""
                _isConnectionValid = False
            End If
            ' Even a well-formed string is rejected when ConfigValues(13) equals the decoded
            ' combination of the two ini values used to build it.
            If ConfigValues(13) = String.Concat(StringDecoder.DecodeString("", 58278), IniValue(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 57487)), StringDecoder.DecodeString("", 57386), IniValue(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 63659))) Then
                MsgBox(StringDecoder.DecodeString("", 63317), MsgBoxStyle.Critical)
                _connectionText = ""
                _isConnectionValid = False
            End If
            ' On the first check, the current database identifier (ConfigValues(1), a separator
            ' and ConfigValues(13)) is stored in the ini file. On later checks a different
            ' identifier invalidates the connection, unless bIgnoreLastDatabaseName is True.
            If Not bIgnoreLastDatabaseName Then
                Dim currentDatabase As String = String.Concat(ConfigValues(1), StringDecoder.DecodeString("", 61491), ConfigValues(13))
                Dim lastDatabase As String = IniValue(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 58908))
                If lastDatabase = "" Then
                    IniValue(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 58908)) = currentDatabase
                ElseIf lastDatabase <> currentDatabase Then
                    MsgBox(StringDecoder.DecodeString("", 57595), MsgBoxStyle.Critical)
                    _connectionText = ""
                    _isConnectionValid = False
                End If
            End If
            Return _isConnectionValid
        End Get
        Set(ByVal Value As Boolean)
            ' Setting False also clears _connectionText. Setting True leaves the text alone,
            ' though the next read rebuilds it anyway.
            _isConnectionValid = Value
            If Not Value Then
                _connectionText = ""
            End If
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return _connectionLabel
        End Get
        Set(ByVal value As String)
            _connectionLabel = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by _rowStart, which starts at 0.
    ''' </summary>
    Public Property CopyAttempts() As Integer
        Get
            Return _rowStart
        End Get
        Set(ByVal value As Integer)
            _rowStart = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by _rowEnd, which starts at 0.
    ''' </summary>
    Public Property EndIndex() As Integer
        Get
            Return _rowEnd
        End Get
        Set(ByVal value As Integer)
            _rowEnd = value
        End Set
    End Property

    ''' <summary>
    ''' Unless keepFullLength is True, text longer than 350 characters is cut to 350 plus a decoded
    ''' suffix before cleaning. The cleaned text is split on "|" and only the first, third and later
    ''' odd-numbered segments are kept and joined without separators; for example "a|b|c|d" gives
    ''' "ac" when CleanValue leaves it unchanged.
    ''' </summary>
    Public Function NormalizeSegments(ByVal text As String, ByVal keepFullLength As Boolean) As String
        Dim skipNext As Boolean
        If Not keepFullLength Then
            If Len(text) > 350 Then
                text = String.Concat(text.Substring(0, 350), StringDecoder.DecodeString("", 61285))
            End If
        End If
        Dim result As String = ""
        For Each segment As String In CleanValue(text).Split("|"c)
            If Not skipNext Then
                result &= segment
                skipNext = True
            Else
                skipNext = False
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Reads the start and end minutes for the current DisplayPage from two settings whose keys are
    ''' a decoded prefix plus the page number. If either value is not numeric, the full day 0..1440
    ''' with a scale of 1 is returned.
    ''' </summary>
    Public Sub GetDayWindow(ByRef startMinute As Integer, ByRef endMinute As Integer, ByRef dayScale As Double)
        If IsNumeric(SettingValue(String.Concat(StringDecoder.DecodeString("", 59002), CStr(DisplayPage)))) And IsNumeric(SettingValue(String.Concat(StringDecoder.DecodeString("", 63087), CStr(DisplayPage)))) Then
            startMinute = CInt(SettingValue(String.Concat(StringDecoder.DecodeString("", 59002), CStr(DisplayPage))))
            endMinute = CInt(SettingValue(String.Concat(StringDecoder.DecodeString("", 63087), CStr(DisplayPage))))
            ' A non-positive end minute is taken as the end of the day, 1440 minutes.
            If endMinute <= 0 Then endMinute = 1440
            ' Equal bounds would divide by zero on the scale line, so they reset to the full day;
            ' dayScale is then recomputed as 1440/1440 = 1.
            If startMinute = endMinute Then
                startMinute = 0
                endMinute = 1440
                dayScale = 1
            End If
            ' The scale is how many times the window fits into a day; for example, start 480 and
            ' end 1080 give 1440/600 = 2.4.
            dayScale = 1440 / (endMinute - startMinute)
        Else
            startMinute = 0
            endMinute = 1440
            dayScale = 1
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless IsTraceEnabled is True. Each call opens the log file under
    ''' AppDataDirectory in append mode, creating it if absent, writes one timestamped line and
    ''' closes it, so each entry is written out before the next call.
    ''' </summary>
    Public Sub AppendLog(ByVal message As String)
        If IsTraceEnabled = False Then Exit Sub
        Dim f = File.AppendText(String.Concat(AppDataDirectory, StringDecoder.DecodeString("L0RlYnVnTG9nLnR4dA==", 59820)))
        f.WriteLine(String.Concat(Now.ToString(StringDecoder.DecodeString("eXl5eS1NTS1kZCBISDptbTpzcy5mZmY=", 58511)), StringDecoder.DecodeString("ICAj", 60849), message))
        f.Close()
        f = Nothing
    End Sub
#End Region

End Module
#End Region
