''' <summary>The IniFile class is used to read and manipulate
'''  data in ini files whose path is supplied as a parameter.
''' </summary>
''' <remarks></remarks>
Partial Public Class IniFile

    '******************************************
    '** Profile functions in managed code *****
    '** (the kernel32 ones exist only on Windows)
    '******************************************
    Private Shared Function ProfilePath(ByVal fileName As String) As String
        If System.IO.Path.DirectorySeparatorChar <> "\"c Then Return fileName.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        Return fileName
    End Function

    Private Shared Function ReadProfileLines(ByVal fileName As String) As List(Of String)
        If Not System.IO.File.Exists(ProfilePath(fileName)) Then Return New List(Of String)
        Return New List(Of String)(System.IO.File.ReadAllLines(ProfilePath(fileName), System.Text.Encoding.Default))
    End Function

    'Finds the line of a section header (-1 if none) and the line of the key inside it (-1 if none); sectionEnd is the line after the section
    Private Shared Sub FindProfileKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef sectionLine As Int32, ByRef keyLine As Int32, ByRef sectionEnd As Int32)
        sectionLine = -1
        keyLine = -1
        sectionEnd = lines.Count
        For n As Int32 = 0 To lines.Count - 1
            Dim text As String = lines(n).Trim()
            If text.StartsWith("[") And text.EndsWith("]") Then
                If sectionLine >= 0 Then
                    sectionEnd = n
                    Exit For
                End If
                If String.Compare(text.Substring(1, text.Length - 2).Trim(), section, True) = 0 Then sectionLine = n
            ElseIf sectionLine >= 0 And keyLine < 0 And key IsNot Nothing And InStr(text, "=") > 0 Then
                If String.Compare(text.Substring(0, InStr(text, "=") - 1).Trim(), key, True) = 0 Then keyLine = n
            End If
        Next
    End Sub

    Private Shared Function GetPrivateProfileString(ByVal section As String, ByVal key As String, ByVal defaultValue As String, ByVal buffer As System.Text.StringBuilder, ByVal size As Int32, ByVal fileName As String) As Int32
        Dim lines As List(Of String) = ReadProfileLines(fileName)
        Dim sectionLine, keyLine, sectionEnd As Int32
        Dim value As String = "" & defaultValue
        FindProfileKey(lines, section, key, sectionLine, keyLine, sectionEnd)
        If keyLine >= 0 Then value = lines(keyLine).Substring(InStr(lines(keyLine), "=")).Trim()
        If value.Length > size - 1 Then value = value.Substring(0, size - 1)
        buffer.Length = 0
        buffer.Append(value)
        Return value.Length
    End Function

    Private Shared Function GetPrivateProfileInt(ByVal section As String, ByVal key As String, ByVal defaultValue As Int32, ByVal fileName As String) As Int32
        Dim buffer As New System.Text.StringBuilder(256)
        If GetPrivateProfileString(section, key, "", buffer, buffer.Capacity, fileName) = 0 Then Return defaultValue
        Return CInt(Val(buffer.ToString()))
    End Function

    Private Shared Function WritePrivateProfileString(ByVal section As String, ByVal key As String, ByVal value As String, ByVal fileName As String) As Int32
        Try
            Dim lines As List(Of String) = ReadProfileLines(fileName)
            Dim sectionLine, keyLine, sectionEnd As Int32
            FindProfileKey(lines, section, key, sectionLine, keyLine, sectionEnd)
            If key Is Nothing Then
                If sectionLine >= 0 Then lines.RemoveRange(sectionLine, sectionEnd - sectionLine)
            ElseIf value Is Nothing Then
                If keyLine >= 0 Then lines.RemoveAt(keyLine)
            ElseIf keyLine >= 0 Then
                lines(keyLine) = key & "=" & value
            ElseIf sectionLine >= 0 Then
                Dim lastLine As Int32 = sectionEnd
                While lastLine - 1 > sectionLine AndAlso lines(lastLine - 1).Trim() = ""
                    lastLine -= 1
                End While
                lines.Insert(lastLine, key & "=" & value)
            Else
                lines.Add("[" & section & "]")
                lines.Add(key & "=" & value)
            End If
            System.IO.File.WriteAllLines(ProfilePath(fileName), lines.ToArray(), System.Text.Encoding.Default)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Shared Function FlushPrivateProfileString(ByVal section As Int32, ByVal key As Int32, ByVal value As Int32, ByVal fileName As String) As Int32
        'Every write goes to the file at once: nothing is cached
        Return 1
    End Function

    Private strFilePath As String
    'We'll store the path of our INI file right here
    Public Sub New(ByVal path As String)
        strFilePath = path
    End Sub 'We'll also initialize our INI file. Pass it the path of the INI file that will be used for our Operations

    Public ReadOnly Property FilePath() As String
        Get
            Return strFilePath
        End Get
    End Property 'Just in case you wanted to view it.

    Public Function ReadString(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        Dim result As String = ""
        Dim length As Int32
        Dim buffer As New System.Text.StringBuilder(256)
        length = GetPrivateProfileString(section, key, defaultValue, buffer, buffer.Capacity, strFilePath)
        If length > 0 Then result = Left(buffer.ToString(), length)
        If UCase(result) = "NULL" Then result = vbNullString
        If UCase(result) = "EMPTY" Then result = ""
        Return result
    End Function 'This will read text from the INI file
    Public Function ReadInt(ByVal section As String, ByVal key As String, ByVal defaultValue As Int32) As Int32
        Return GetPrivateProfileInt(section, key, defaultValue, strFilePath)
    End Function 'This will read an Number from the INI file
    Public Function ReadBool(ByVal section As String, ByVal key As String, ByVal defaultValue As Boolean) As Boolean
        Return GetPrivateProfileInt(section, key, Convert.ToInt32(defaultValue), strFilePath) = 1
    End Function 'This will read a Boolean from the INI file as an Integer.

    Public Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        If UCase(value) = "NULL" Or UCase(value) = "EMPTY" Then
            MsgBox("Unable to write " & section & " " & key)
        End If
        WritePrivateProfileString(section, key, value, strFilePath)
        Flush()
    End Sub 'Loader to write to the project INI file. Value must be a String.
    Public Sub WriteInt(ByVal section As String, ByVal key As String, ByVal value As Int32)
        WriteString(section, key, Convert.ToString(value))
        Flush()
    End Sub 'Loader to write to the project INI file. Value must be an Integer.
    Public Sub WriteBool(ByVal section As String, ByVal key As String, ByVal value As Boolean)
        WriteString(section, key, Convert.ToString(Convert.ToInt32(value)))
        Flush()
    End Sub 'Loader to write to the project INI file. Value must be a Boolean.
    Private Sub Flush()
        FlushPrivateProfileString(0, 0, 0, strFilePath)
    End Sub
End Class
