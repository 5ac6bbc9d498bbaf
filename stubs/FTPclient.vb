' Stand-in for Utilities.FTP.FTPclient (a small FTP helper class): list, upload, check, create and delete
' on an FTP server through System.Net.FtpWebRequest. Only the members the program calls.

Namespace Utilities.FTP

    Public Class FTPclient

        Private _hostname As String
        Private _username As String
        Private _password As String
        Private _currentDirectory As String = "/"

        Public Sub New(ByVal Hostname As String, ByVal Username As String, ByVal Password As String)
            _hostname = Hostname
            _username = Username
            _password = Password
        End Sub

        Public Property CurrentDirectory As String
            Get
                Return _currentDirectory
            End Get
            Set(ByVal value As String)
                If Not value.StartsWith("/") Then value = "/" & value
                If Not value.EndsWith("/") Then value = value & "/"
                _currentDirectory = value
            End Set
        End Property

        Private Function GetFullPath(ByVal path As String) As String
            If path = "" Then Return _currentDirectory
            If path.StartsWith("/") Then Return path
            Return _currentDirectory & path
        End Function

        Private Function Hostname() As String
            If _hostname.ToLower.StartsWith("ftp://") Then Return _hostname.TrimEnd("/"c)
            Return "ftp://" & _hostname.TrimEnd("/"c)
        End Function

        Private Function GetRequest(ByVal path As String, ByVal method As String) As System.Net.FtpWebRequest
            Dim request As System.Net.FtpWebRequest = CType(System.Net.WebRequest.Create(Hostname() & path), System.Net.FtpWebRequest)
            request.Credentials = New System.Net.NetworkCredential(_username, _password)
            request.KeepAlive = False
            request.UsePassive = True
            request.Method = method
            Return request
        End Function

        Private Function GetStringResponse(ByVal request As System.Net.FtpWebRequest) As String
            Using response As System.Net.FtpWebResponse = CType(request.GetResponse(), System.Net.FtpWebResponse)
                Using reader As New System.IO.StreamReader(response.GetResponseStream())
                    Return reader.ReadToEnd()
                End Using
            End Using
        End Function

        ' the names in a directory ("" is the current one)
        Public Function ListDirectory(ByVal directory As String) As List(Of String)
            Dim text As String = GetStringResponse(GetRequest(GetFullPath(directory), System.Net.WebRequestMethods.Ftp.ListDirectory))
            Dim result As New List(Of String)
            For Each line As String In text.Replace(vbCr, "").Split(ControlChars.Lf)
                If line <> "" Then result.Add(line)
            Next
            Return result
        End Function

        Public Function Upload(ByVal localFilename As String, ByVal targetFilename As String) As Boolean
            Dim request As System.Net.FtpWebRequest = GetRequest(GetFullPath(targetFilename), System.Net.WebRequestMethods.Ftp.UploadFile)
            request.UseBinary = True
            Dim data() As Byte = System.IO.File.ReadAllBytes(localFilename)
            request.ContentLength = data.Length
            Using s As System.IO.Stream = request.GetRequestStream()
                s.Write(data, 0, data.Length)
            End Using
            request.GetResponse().Close()
            Return True
        End Function

        Public Function FtpFileExists(ByVal filename As String) As Boolean
            Try
                Dim request As System.Net.FtpWebRequest = GetRequest(GetFullPath(filename), System.Net.WebRequestMethods.Ftp.GetFileSize)
                request.GetResponse().Close()
                Return True
            Catch ex As System.Net.WebException
                Return False
            End Try
        End Function

        ' False when the server refuses (e.g. the directory exists)
        Public Function FtpCreateDirectory(ByVal dirpath As String) As Boolean
            Try
                GetStringResponse(GetRequest(GetFullPath(dirpath), System.Net.WebRequestMethods.Ftp.MakeDirectory))
            Catch ex As System.Net.WebException
                Return False
            End Try
            Return True
        End Function

        ' removes the directory with the files in it; False when there is none
        Public Function FtpDeleteDirectory(ByVal dirpath As String) As Boolean
            Dim full As String = GetFullPath(dirpath).TrimEnd("/"c) & "/"
            Try
                For Each name As String In ListDirectory(full)
                    Dim file As String = name.Substring(name.LastIndexOf("/"c) + 1)
                    If file = "." Or file = ".." Then Continue For
                    GetStringResponse(GetRequest(full & file, System.Net.WebRequestMethods.Ftp.DeleteFile))
                Next
                GetStringResponse(GetRequest(full.TrimEnd("/"c), System.Net.WebRequestMethods.Ftp.RemoveDirectory))
            Catch ex As System.Net.WebException
                Return False
            End Try
            Return True
        End Function

    End Class

End Namespace
