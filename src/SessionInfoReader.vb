'******************************************
'** Reads the session's user information **
'******************************************
Public Class SessionInfoReader

    'The user name of this machine's session, in upper case
    Public Function GetUpperUserName() As String
        Return UCase(Environment.UserName)
    End Function

End Class
