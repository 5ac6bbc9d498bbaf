Partial Module AppSettings

#Region " Variable - Declarations "

    '******************************************
    '*********** Session variables ************
    '******************************************
    Public HostName As String = ""
    Public CurrentSql As String = ""
    Public DataFilePath As String = ""
    Public Period As String = ""
    Public Notes As String = ""
    Public IsOffline As Boolean
    Public IsLocked As Boolean
    Public AllowEdit As Boolean
    Public AllowDelete As Boolean
    Public AllowExport As Boolean

#End Region

#Region " Text conversions "

    '******************************************
    '** Doubles the quotes of a text for SQL **
    '******************************************
    Public Function AddSingleQuotes(ByVal text As String) As String
        If text Is Nothing Then Return ""
        If JallaTo.modSQL.Using_MySQL_Server Then text = text.Replace("\", "\\")
        Return text.Replace("'", "''")
    End Function

    Public Function QuoteSql(ByVal text As String) As String
        Return "'" & AddSingleQuotes(text) & "'"
    End Function

    '******************************************
    '****** Stored text -> display text *******
    '******************************************
    Public Function CleanValue(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

    Public Function Char10ToCRLF(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Function

    Private Function ConvertPeriodToLetter(ByVal period As DateInterval) As String
        Select Case period
            Case DateInterval.Day
                Return "d"
            Case DateInterval.Hour
                Return "h"
            Case DateInterval.Minute
                Return "m"
            Case Else
                Return "s"
        End Select
    End Function

    Public Function Translation(ByVal languageFile As String, ByVal key As String) As String
        Return FormatText(key)
    End Function

#End Region

#Region " Day numbers and minutes "

    '******************************************
    '** The schedule controls count days as ***
    '** OLE day numbers, times as minutes *****
    '******************************************
    Public Function ToDayNumber(ByVal value As Date) As Integer
        Return CInt(Int(value.ToOADate()))
    End Function

    Public Function DateFromNumber(ByVal dayNumber As Double) As Date
        Return Date.FromOADate(Int(dayNumber))
    End Function

    Public Function MinutesFromMidnight(ByVal value As Date) As Integer
        Return value.Hour * 60 + value.Minute
    End Function

    Public Function MinutesToTime(ByVal minutes As Integer) As String
        Return Date.Today.AddMinutes(minutes).ToString("HH:mm")
    End Function

    Public Function GetBookingDate(ByVal bookingId As Integer) As Date
        Dim dsBooking As DataSet = JallaTo.modSQL.SQL_Read_DataSet("SELECT AppointmentID, BeginDate FROM appointments", Nothing, False, False, False, False)
        If dsBooking.Tables.Count > 0 Then
            For Each booking As DataRow In dsBooking.Tables(0).Select("AppointmentID = " & CStr(bookingId))
                Return CDate(booking("BeginDate")).Date
            Next
        End If
        Return Date.Today
    End Function

#End Region

#Region " Data source tabs "

    '******************************************
    '** Settings of the open data source tabs *
    '** (_recordGrid, row _maxRetries) ********
    '******************************************
    Public Property ConfigValues(ByVal index As Integer) As String
        Get
            If _maxRetries < 0 Then Return ""
            Return _recordGrid(_maxRetries, index)
        End Get
        Set(ByVal Value As String)
            _recordGrid(_maxRetries, index) = Value
        End Set
    End Property

    Public Sub SaveSetting(ByVal index As Integer, ByVal value As String)
        ConfigValues(index) = value
    End Sub

    Public Function GetSelectedTab() As Integer
        Return _maxRetries
    End Function

    Public Sub SelectTab(ByVal index As Integer)
        _maxRetries = index
    End Sub

    Public Sub LoadTabSettings()
        Dim tabFile As New IniFile(AppDataDirectory & "MDIMain.ini")
        For tabIndex As Integer = 0 To 19
            For index As Integer = 0 To 14
                _recordGrid(tabIndex, index) = tabFile.ReadString("Tab" & CStr(tabIndex), CStr(index), "")
            Next
        Next
        tabFile = Nothing
        If Len(_recordGrid(0, 0)) > 0 Then _maxRetries = 0 Else _maxRetries = -1
    End Sub

    Public Sub SaveTabSettings(ByVal tabIndex As Integer)
        Dim tabFile As New IniFile(AppDataDirectory & "MDIMain.ini")
        For index As Integer = 0 To 14
            tabFile.WriteString("Tab" & CStr(tabIndex), CStr(index), "" & _recordGrid(tabIndex, index))
        Next
        tabFile = Nothing
    End Sub

    Public Sub RemoveTabSettings(ByVal tabIndex As Integer)
        For row As Integer = tabIndex To 19
            For index As Integer = 0 To 14
                If row < 19 Then _recordGrid(row, index) = _recordGrid(row + 1, index) Else _recordGrid(row, index) = ""
            Next
            SaveTabSettings(row)
        Next
        If Len(_recordGrid(0, 0)) = 0 Then _maxRetries = -1 Else _maxRetries = 0
    End Sub

#End Region

#Region " Database state "

    Public Function IsDatabaseOpen() As Boolean
        Return _isInitialized
    End Function

    Public Sub SetDatabaseOpen(ByVal value As Boolean)
        _isInitialized = value
    End Sub

#End Region

End Module
