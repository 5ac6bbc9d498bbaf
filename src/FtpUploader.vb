''' <summary>
''' Reads the files of a folder on an FTP server through Utilities.FTP.FTPclient: waitRecever connects
''' and lists the folder, getFileContent reads one of the listed files.
''' </summary>
Public Class FtpUploader

    Private _client As Utilities.FTP.FTPclient
    Private _address As String = ""
    Private _credentials As System.Net.NetworkCredential
    Private _files As New List(Of String)

    ''' <summary>The message of the last failure.</summary>
    Public lastException As String = ""

    ''' <summary>Connects and lists the folder. Returns the number of files, or -1 on failure.</summary>
    Public Function waitRecever(ByVal host As String, ByVal port As Integer, ByVal user As String, ByVal password As String, ByVal folder As String) As Integer
        _client = New Utilities.FTP.FTPclient(host & ":" & CStr(port), user, password)
        _client.CurrentDirectory = folder
        _address = "ftp://" & host & ":" & CStr(port) & _client.CurrentDirectory
        _credentials = New System.Net.NetworkCredential(user, password)
        _files.Clear()
        Try
            For Each name As String In _client.ListDirectory("")
                _files.Add(name.Substring(name.LastIndexOf("/"c) + 1))
            Next
            Return _files.Count
        Catch ex As Exception
            lastException = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>The text of the listed file with the given number (0 is the first).</summary>
    Public Function getFileContent(ByVal index As Integer) As String
        Try
            Using web As New System.Net.WebClient
                web.Credentials = _credentials
                Return web.DownloadString(_address & _files(index))
            End Using
        Catch ex As Exception
            lastException = ex.Message
            Return ""
        End Try
    End Function

    Public Sub CloseConnection()
        _files.Clear()
        _client = Nothing
    End Sub

End Class
