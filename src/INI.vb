''' <summary>The IniFile class is used to read and manipulate
'''  data in ini files whose path is supplied as a parameter.
''' </summary>
''' <remarks></remarks>
Partial Public Class IniFile

    Private Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal section As String, ByVal key As String, ByVal value As String, ByVal fileName As String) As Int32
    Private Declare Function GetPrivateProfileInt Lib "kernel32.dll" Alias "GetPrivateProfileIntA" (ByVal section As String, ByVal key As String, ByVal defaultValue As Int32, ByVal fileName As String) As Int32
    Private Declare Function FlushPrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal section As Int32, ByVal key As Int32, ByVal value As Int32, ByVal fileName As String) As Int32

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
