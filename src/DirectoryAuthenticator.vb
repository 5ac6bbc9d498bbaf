' Checks directory logons and reads a user attribute through System.DirectoryServices.
' ValidateCredentials escapes the logon, optionally substitutes it into a configured template, and
' finds the user with a search that sets no credentials. It then searches again bound as that
' user's distinguished name with the supplied password, and the outcome of those bound searches
' decides the result. BindDirectory binds with the given credentials and searches once, returning
' True or throwing. ExtractMembers needs strLdapPath and strLdapUserName to be set before it is
' called, and returns the parenthesised parts of the matched user's pager values.
#Region "Imports"

Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Web.HttpUtility
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.DirectoryServices
Imports System.Security.Principal
Imports System.Text
Imports System.IO
Imports System.Web
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Environment

#End Region

Public Class DirectoryAuthenticator

    ''' <summary>
    ''' Read only by ExtractMembers: strLdapPath is the search root, and strLdapUserName is inserted
    ''' verbatim as an attribute=value clause, so it must already be in LDAP filter syntax.
    ''' </summary>
    Private strLdapPath, strLdapUserName As String

    ''' <summary>
    ''' Either returns True or throws; every failure, including a no-match or a rejected password,
    ''' reaches the caller as an exception carrying only the message text.
    ''' </summary>
    Public Function ValidateCredentials(ByVal ServerUrl As String, _
       ByVal strLogOn As String, _
       ByVal strPassword As String) As Boolean

        ' The configured setting is used only as a logon template; the directory contacted is
        ' always ServerUrl.
        Dim strServerUrl As String = String.Concat("", AppSettings.SettingValue(StringDecoder.DecodeString("", 62070)))

        Dim DomainName As String
        DomainName = strServerUrl

        ' Escaping happens before template substitution, so characters in the logon cannot alter
        ' the filter. For example "a*b" becomes "a\2ab". The template text itself is not escaped.
        strLogOn = EscapeLdapFilterValue(strLogOn)

        ' An empty or one-character setting leaves the logon unchanged; otherwise every occurrence
        ' of the token "ADXXXXXX" in the template is replaced by the escaped logon.
        If Len(DomainName) > 1 Then
            strLogOn = DomainName.Replace("ADXXXXXX", strLogOn)

        End If

        Try
            ' No Username is set here, so this lookup runs under the process's own security
            ' context rather than the supplied credentials.
            Dim ADSearchRoot As New DirectoryEntry(ServerUrl)
            ADSearchRoot.RefreshCache()
            Dim ADSearcher As New DirectorySearcher(ADSearchRoot)
            With ADSearcher
                .Filter = String.Concat("(&(objectClass=user)(sAMAccountName=", strLogOn, "))")
                Dim ADMatches As SearchResult = .FindOne()
                If ADMatches Is Nothing Then
                    Throw New Exception("No match for that logon.")
                End If
                Dim ADEntry As DirectoryEntry = ADMatches.GetDirectoryEntry

                ' If adminCount is absent, Value is Nothing and ToString raises, which the outer
                ' Catch reports like any other failure.
                If UCase(ADEntry.Properties("adminCount").Value.ToString) = "XXXX" Then
                    Throw New Exception("Warning: badPwdCount is too high. Continued " & _
                        "attempts may result in an ACCOUNT LOCKOUT.")
                End If
                ADSearchRoot.Close()

                'If we got this far, the account is active and we know the user
                'exists. Now, let's try to access some account info with given 
                'credentials.
                'If this next part fails, the credentials are incorrect.

                Dim count As Integer = 0
                ' DirectoryEntry connects lazily, so FindOne is what forces authentication as the
                ' user's DN and password; a rejected bind throws and bumps count. The block below
                ' repeats the same attempt.
                Try
                    Dim logonNam As String = ADEntry.Properties("distinguishedName").Value.ToString()
                    Dim rootEntry As New DirectoryEntry(ServerUrl)
                    rootEntry.Username = logonNam
                    rootEntry.Password = strPassword
                    .SearchRoot = rootEntry
                    ADMatches = .FindOne()
                Catch ex As Exception
                    count += 1
                End Try
                Try
                    Dim logonNam As String = ADEntry.Properties("distinguishedName").Value.ToString()
                    Dim rootEntry As New DirectoryEntry(ServerUrl)
                    rootEntry.Username = logonNam
                    rootEntry.Password = strPassword
                    .SearchRoot = rootEntry
                    ADMatches = .FindOne()
                Catch ex As Exception
                    count += 1
                End Try
                ADSearchRoot.Close()
                ADSearchRoot.Dispose()
                ' True unless both bound searches failed. With one failure count is 1 and the
                ' result is True; with two failures count is 2 and an exception is raised.
                If count < 2 Then
                    Return True
                Else


                    'The caller gets *true* if the credentials are verified.
                    Throw New Exception("The credentials you provided cannot " & _
                        "be used for directory searches at '" & ServerUrl & "'" & ".")
                End If

            End With
        Catch e As Exception
            'This is where you end up if you're on a network with a directory
            '...but your credentials failed.
            Throw New Exception(e.Message)

        End Try

    End Function

    ''' <summary>
    ''' Replaces the filter metacharacters backslash, asterisk, both parentheses and NUL with a
    ''' backslash and two hex digits. Other characters pass through, so an empty string stays empty
    ''' and Nothing returns Nothing.
    ''' </summary>
    Private Shared Function EscapeLdapFilterValue(ByVal value As String) As String
        If value Is Nothing Then Return Nothing
        Dim sb As New StringBuilder(value.Length)
        For Each c As Char In value
            Select Case c
                Case "\"c
                    sb.Append("\5c")
                Case "*"c
                    sb.Append("\2a")
                Case "("c
                    sb.Append("\28")
                Case ")"c
                    sb.Append("\29")
                Case ChrW(0)
                    sb.Append("\00")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Succeeds only if a search under ServerUrl works while bound as strLogOn with strPassword;
    ''' otherwise it throws an error naming the logon and the authentication label.
    ''' </summary>
    Public Function BindDirectory(ByVal ServerUrl As String, ByVal strLogOn As String, ByVal strPassword As String) As Boolean
        Dim strAuthType As String = ""
        Dim strDomainPath As String = ""

        strDomainPath = ServerUrl

        strAuthType = strAuthType.ToUpper
        Dim oDE As New System.DirectoryServices.DirectoryEntry()
        Try
            oDE.Path = strDomainPath
            oDE.Username = strLogOn
            oDE.Password = strPassword
            ' Maps the upper-cased name to an AuthenticationTypes value and records a display
            ' label for the error message; SECURESOCKETSLAYER maps to Encryption, and unknown
            ' names map to None.
            If strAuthType = "ANONYMOUS" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.Anonymous
                strAuthType = "Anonymous"
            ElseIf strAuthType = "DELEGATION" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.Delegation
                strAuthType = "Delegation"
            ElseIf strAuthType = "ENCRYPTION" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.Encryption
                strAuthType = "Encryption"
            ElseIf strAuthType = "FASTBIND" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.FastBind
                strAuthType = "FastBind"
            ElseIf strAuthType = "NONE" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.None
                strAuthType = "None"
            ElseIf strAuthType = "READONLYSERVER" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.ReadonlyServer
                strAuthType = "ReadonlyServer"
            ElseIf strAuthType = "SEALING" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.Sealing
                strAuthType = "Sealing"
            ElseIf strAuthType = "SECURE" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.Secure
                strAuthType = "Secure"
            ElseIf strAuthType = "SECURESOCKETSLAYER" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.Encryption
                strAuthType = "Encryption"
            ElseIf strAuthType = "SERVERBIND" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.ServerBind
                strAuthType = "ServerBind"
            ElseIf strAuthType = "SIGNING" Then
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.Signing
                strAuthType = "Signing"
            Else
                oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.None
                strAuthType = "None"
            End If

            oDE.AuthenticationType = System.DirectoryServices.AuthenticationTypes.None

            Dim oSR As New DirectorySearcher(oDE)
            ' The result is discarded; the search exists only to force the bind, which would
            ' otherwise not be attempted until first use.
            oSR.FindOne()
        Catch ex As Exception

            ' The rethrow leaves the method, so the Close and Dispose calls after the Try run only
            ' on success.
            oDE = Nothing
            Throw New Exception("ERROR: " & ex.Message & "   Path Used: " & strLogOn & "    Authentication Type Requested: " & strAuthType)

        End Try
        oDE.Close()
        oDE.Dispose()

        Return True
    End Function


    ''' <summary>
    ''' Concatenates the text between parentheses in each pager value, each followed by a space. For
    ''' example "Desk (42)" gives "42 ".
    ''' </summary>
    Public Function ExtractMembers() As String
        Dim pName As StringBuilder
        Dim Search As DirectorySearcher

        Search = New DirectorySearcher(strLdapPath)
        With Search
            'Build our search filter.  Find the user with the # as their pager number
            .Filter = "(&(objectClass=user)(" + strLdapUserName + "))"
            .PropertiesToLoad.Add("pager")
            pName = New StringBuilder

            Try
                'Do the search
                Dim result As SearchResult
                ' If no user matches, result is Nothing and reading its Properties raises, which
                ' surfaces as a "Warning: error in Ldap" exception.
                result = .FindOne()

                For j As Integer = 0 To result.Properties("pager").Count - 1
                    Dim sValue As String
                    Dim vIdxfrom As Integer, vIdxto As Integer
                    sValue = CStr(result.Properties("pager")(j))
                    ' Both searches start at index 1, so a character at position 0 is not
                    ' considered.
                    vIdxfrom = sValue.IndexOf("(", 1)
                    vIdxto = sValue.IndexOf(")", 1)
                    ' A value without "(" abandons everything collected so far and returns
                    ' Nothing.
                    If vIdxfrom = -1 Then Return Nothing
                    ' In "Desk (42)", vIdxfrom is 5 and vIdxto is 8, so Substring(6, 2) yields
                    ' "42". A missing ")" gives a negative length, which throws and is wrapped by
                    ' the Catch.
                    pName.Append(sValue.Substring(vIdxfrom + 1, (vIdxto - vIdxfrom - 1)))
                    pName.Append(" ")
                Next j
            Catch ex As Exception
                Throw New Exception("Warning: error in Ldap " & ex.Message)
            End Try
            Return pName.ToString
        End With
    End Function
End Class
