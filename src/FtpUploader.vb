Imports System.Net

''' <summary>
''' Reads the files of a folder on an FTP server: waitRecever connects and lists the folder,
''' getFileContent reads one of the listed files.
''' </summary>
Public Class FtpUploader

    Private _host As String = ""
    Private _port As Integer
    Private _user As String = ""
    Private _password As String = ""
    Private _folder As String = ""
    Private _files As New List(Of String)

    ''' <summary>The message of the last failure.</summary>
    Public lastException As String = ""

    Private Function GetRequest(ByVal fileName As String, ByVal method As String) As FtpWebRequest
        Dim address As String = "ftp://" & _host & ":" & CStr(_port) & "/" & _folder.Trim("/"c)
        If Len(fileName) > 0 Then address = address.TrimEnd("/"c) & "/" & fileName
        Dim request As FtpWebRequest = CType(WebRequest.Create(address), FtpWebRequest)
        request.Credentials = New NetworkCredential(_user, _password)
        request.KeepAlive = False
        request.UsePassive = True
        request.Method = method
        Return request
    End Function

    ''' <summary>Connects and lists the folder. Returns the number of files, or -1 on failure.</summary>
    Public Function waitRecever(ByVal host As String, ByVal port As Integer, ByVal user As String, ByVal password As String, ByVal folder As String) As Integer
        _host = host
        _port = port
        _user = user
        _password = password
        _folder = folder
        _files.Clear()
        Try
            Using response As FtpWebResponse = CType(GetRequest("", WebRequestMethods.Ftp.ListDirectory).GetResponse(), FtpWebResponse)
                Using reader As New IO.StreamReader(response.GetResponseStream())
                    For Each line As String In reader.ReadToEnd().Replace(vbCr, "").Split(ControlChars.Lf)
                        If line <> "" Then _files.Add(line.Substring(line.LastIndexOf("/"c) + 1))
                    Next
                End Using
            End Using
            Return _files.Count
        Catch ex As Exception
            lastException = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>The text of the listed file with the given number (0 is the first).</summary>
    Public Function getFileContent(ByVal index As Integer) As String
        Try
            Using response As FtpWebResponse = CType(GetRequest(_files(index), WebRequestMethods.Ftp.DownloadFile).GetResponse(), FtpWebResponse)
                Using reader As New IO.StreamReader(response.GetResponseStream())
                    Return reader.ReadToEnd()
                End Using
            End Using
        Catch ex As Exception
            lastException = ex.Message
            Return ""
        End Try
    End Function

    Public Sub CloseConnection()
        _files.Clear()
    End Sub

End Class
