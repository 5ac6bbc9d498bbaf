' Produces display text from a table of keyed strings and resolves where that table and other
' settings files live. FormatText loads Entries on first use through LoadEntries. LoadEntries
' reads the Setup/SourceFile choice from OP.ini, asks ResolveConfigPath for the file, decodes it
' and splits "key|text" lines into Entries. FormatText then fills the ~TabName~, ~TimeSlotName~
' and ~SubjectName~ placeholders. The remaining properties are simple accessors, except
' ConfigPath, which computes and caches a path on first read.
Imports System.IO
Imports System.Text
Imports System.Globalization

Partial Module AppSettings

    ''' <summary>
    ''' Returns the text for key, or defaultText when the mode or a missing key calls for it. Which
    ''' placeholders get filled depends on the last non-empty name argument.
    ''' </summary>
    Function FormatText(ByVal key As String, Optional ByVal defaultText As String = "", Optional ByVal tabName As String = "", Optional ByVal timeSlotName As String = "", Optional ByVal subjectName As String = "") As String

        ' When logging is enabled, defaultText comes back untouched, without placeholder
        ' substitution and without loading Entries.
        If IsLoggingEnabled Then Return (defaultText)

        ' Loads lazily: the first call with an empty table fills it, and later calls reuse it.
        If Entries.Count < 1 Then LoadEntries()

        ' LoadEntries always adds SourceFile, so reaching the "string" result means Entries was
        ' filled some other way.
        If Entries.ContainsKey("SourceFile") Then
            ' In "Ascii" mode the loaded table is ignored and only defaultText is used.
            If CStr(Entries("SourceFile")) = "Ascii" Then
                If defaultText = "" Then
                    Return ("unused")
                Else
                    ' Substitution is cumulative. A subjectName fills all three placeholders, even
                    ' with empty tab or slot names, while a tabName alone fills only ~TabName~.
                    ' For example, "~TabName~ at ~TimeSlotName~" with tabName "Mon" gives "Mon at
                    ' ~TimeSlotName~".
                    If Len(subjectName) > 0 Then
                        Return (defaultText.Replace("~TabName~", tabName).Replace("~TimeSlotName~", timeSlotName).Replace("~SubjectName~", subjectName))
                    ElseIf Len(timeSlotName) > 0 Then
                        Return (defaultText.Replace("~TabName~", tabName).Replace("~TimeSlotName~", timeSlotName))
                    ElseIf Len(tabName) > 0 Then
                        Return (defaultText.Replace("~TabName~", tabName))
                    Else
                        Return (defaultText)
                    End If
                End If
            Else
                Dim text As String
                If Entries.ContainsKey(key) Then
                    If Len(subjectName) > 0 Then
                        text = "" & CStr(Entries(key)).Replace("~TabName~", tabName).Replace("~TimeSlotName~", timeSlotName).Replace("~SubjectName~", subjectName)
                    ElseIf Len(timeSlotName) > 0 Then
                        text = "" & CStr(Entries(key)).Replace("~TabName~", tabName).Replace("~TimeSlotName~", timeSlotName)
                    ElseIf Len(tabName) > 0 Then
                        text = "" & CStr(Entries(key)).Replace("~TabName~", tabName)
                    Else
                        text = "" & CStr(Entries(key))
                    End If
                    ' In "schedmast" mode each result is tagged with its key. For example, key
                    ' "K1" and text "Hi" give "[K1]: Hi".
                    If CStr(Entries("SourceFile")) = "schedmast" Then text = "[" & key & "]: " & text
                    Return (text)
                ElseIf Len(defaultText) > 0 Then
                    If Len(subjectName) > 0 Then
                        text = "" & defaultText.Replace("~TabName~", tabName).Replace("~TimeSlotName~", timeSlotName).Replace("~SubjectName~", subjectName)
                    ElseIf Len(timeSlotName) > 0 Then
                        text = "" & defaultText.Replace("~TabName~", tabName).Replace("~TimeSlotName~", timeSlotName)
                    ElseIf Len(tabName) > 0 Then
                        text = "" & defaultText.Replace("~TabName~", tabName)
                    Else
                        text = "" & defaultText
                    End If
                    If CStr(Entries("SourceFile")) = "schedmast" Then text = "[" & key & "]: " & text
                    Return (text)
                Else
                    ' Returned when neither the table nor defaultText supplies text.
                    Return (key & " not found.")
                End If
            End If
        Else
            Return ("string")
        End If

    End Function

    ''' <summary>
    ''' Maps the Setup/SourceFile value in OP.ini to an ini file name, then places it in the
    ''' configured folder. A value with no Case leaves only the folder part.
    ''' </summary>
    Private Function ResolveConfigPath() As String

        Dim obj As New IniFile(AppDataDirectory & "OP.ini")
        Dim strSource As String = System.Convert.ToString(obj.ReadString("Setup", "SourceFile", "Ascii"))
        obj = Nothing
        Dim p As String = ""
        Select Case strSource
            Case "UTF7"
                p = "SCHEDMAST.INI"
            Case "UTF8"
                p = "REFS.INI"
            Case "UTF32"
                p = "TS.INI"
            Case "Unicode"
                p = "ZONES.INI"
            Case "Codepage 1252"
                p = "GTR.INI"
            Case "refs"
                p = "Code128.ini"
            Case "ts"
                p = "FI.INI"
            Case "zones"
                p = "Source8.ini"
            Case "GTR"
                p = "Source9.ini"
            Case "Code128"
                p = "Source10.ini"
            Case "FI"
                p = "Source11.ini"
            Case "Source12"
                p = "Source12.ini"
            Case "Source13"
                p = "Source13.ini"
        End Select
        ' With IniLocation "Ascii", the folder is IniFolder if set, otherwise the directory of
        ' ConfigValues(1). Any other value uses AppDataDirectory.
        If SettingValue("IniLocation") = "Ascii" Then
            If Not (SettingValue("IniFolder") = "") Then
                p = SettingValue("IniFolder") & "\" & p
            Else
                p = Path.GetDirectoryName(ConfigValues(1)) & "\" & p
            End If
        Else
            p = AppDataDirectory & p
        End If
        ' Keeps the first two characters as they are, so a leading "\\" share prefix survives, and
        ' collapses doubled separators after them. For example, "C:\\a\\b.ini" becomes
        ' "C:\a\b.ini".
        p = p.Substring(0, 2) & p.Substring(2).Replace("\\", "\")
        ' The path is returned even when the file is missing. The caller's file read then fails,
        ' and its handler catches that.
        If Not File.Exists(p) And _isInitialized Then MsgBox("Ini file not found: " & p, MsgBoxStyle.Critical)
        Return p

    End Function


    ''' <summary>
    ''' Rebuilds Entries from scratch. The SourceFile name goes in first, under the key
    ''' "SourceFile", because FormatText selects its mode from that entry.
    ''' </summary>
    Sub LoadEntries()

        Initialize()
        LoadTexts()
        Dim obj As New IniFile(AppDataDirectory & "OP.ini")
        Dim sourceName As String = System.Convert.ToString(obj.ReadString("Setup", "SourceFile", "Ascii"))
        Dim strContent As String
        Dim nf() As String
        obj = Nothing
        Entries.Clear()
        Entries.Add("SourceFile", sourceName)
        ' These two modes need only the SourceFile entry, so no file is read.
        If Not (sourceName = "schedmast" OrElse sourceName = "Ascii") Then
            Try

                strContent = ResolveConfigPath() ' Get the path and name of the ini file to read.
                Dim st As String = ""
                Try
                    Dim ByteArray() As Byte
                    Dim src As String
                    Dim enc As String
                    ByteArray = File.ReadAllBytes(strContent)
                    src = ""

                    ' Setup/Encoding chooses the decoder. An unrecognised or empty value falls
                    ' back to reading the file line by line.
                    enc = IniValue("Setup", "Encoding")
                    If enc = "Ascii" Then
                        src = Encoding.ASCII.GetString(ByteArray)
                    ElseIf enc = "UTF7" Then
                        src = Encoding.UTF7.GetString(ByteArray)
                    ElseIf enc = "UTF8" Then
                        src = Encoding.UTF8.GetString(ByteArray)
                    ElseIf enc = "UTF32" Then
                        src = Encoding.UTF32.GetString(ByteArray)
                    ElseIf enc = "Unicode" Then
                        src = Encoding.Unicode.GetString(ByteArray)
                    ElseIf enc = "Codepage 1252" Then
                        src = System.Text.Encoding.GetEncoding(1252).GetString(ByteArray)
                    Else
                        Dim source As Integer = FreeFile()
                        FileOpen(source, strContent, OpenMode.Input)
                        While Not EOF(source)
                            src &= LineInput(source) & vbCrLf
                        End While
                        FileClose(source)
                    End If

                    ' Splitting on LF alone leaves a trailing CR on CRLF lines, which Trim then
                    ' removes.
                    For Each Line As String In src.Split(vbLf)
                        st = Line.Trim()
                        ' Only lines longer than two characters that contain "|" are kept.
                        ' Everything else, such as headings or blank lines, is skipped.
                        If Len(st) > 2 And InStr(st, "|") > 0 Then
                            nf = st.Split("|")

                            ' Mid is 1-based, so this keeps everything after the first "|". For
                            ' example, "K1|Hello|x" gives key "K1" and text "Hello|x".
                            st = Mid(st, Len(nf(0)) + 2)

                            st = st.Replace("", vbCrLf)
                            st = st.Replace("", vbCrLf)
                            st = st.Replace("", vbCrLf)
                            st = st.Replace("", vbCrLf)
                            ' A repeated key replaces the earlier one, so the last line in the
                            ' file wins.
                            If Entries.Contains(nf(0).ToString()) Then
                                Entries.Remove(nf(0).ToString())
                            End If
                            Entries.Add(nf(0).ToString(), st) 'Add to the ledger
                        End If
                    Next


                Catch ex As Exception

                    ' Read and decode errors are shown only after initialization; before that they
                    ' are silent.
                    If _isInitialized Then MsgBox("Error loading ini file: " & ex.Message)

                End Try
                If Entries.Count < 1 Then MsgBox("Failure to load entries")
            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Reads and writes single values in OP.ini under AppDataDirectory. A missing value reads as an
    ''' empty string.
    ''' </summary>
    Public Property IniValue(ByVal pSection As String, ByVal pName As String) As String
        Get
            Dim obj As New IniFile(AppDataDirectory & "OP.ini")
            Dim result As String = obj.ReadString(pSection, pName, "")
            ' An "INVALID" value, in any letter case, raises a message box, but it is still
            ' returned, and in the setter still written.
            If UCase(result) = "INVALID" Or UCase(result) = "Codepage 1252" Then MsgBox("Invalid setting: " & pName)
            Return result
        End Get
        Set(ByVal value As String)
            If UCase(value) = "INVALID" Or UCase(value) = "Codepage 1252" Then MsgBox("Invalid setting: " & pName)
            Dim obj As New IniFile(AppDataDirectory & "OP.ini")
            obj.WriteString(pSection, pName, value)
            obj = Nothing
        End Set
    End Property

    Public Property SelectedGroup() As String
        Get
            Return _reportTitle
        End Get
        Set(ByVal value As String)
            _reportTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the current culture's long time pattern without seconds. For example, "h:mm:ss tt"
    ''' becomes "h:mm tt".
    ''' </summary>
    Public ReadOnly Property DataFolder() As String
        Get
            Return CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern.ToString.Replace(":ss", "")
        End Get
    End Property

    Public Property LastSyncStamp() As String
        Get
            Return _logFile
        End Get
        Set(ByVal value As String)
            _logFile = value
        End Set
    End Property

    Public Property SourceLabel() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property

    Public Property Company() As String
        Get
            Return _commonDataPath
        End Get
        Set(ByVal value As String)
            _commonDataPath = value
        End Set
    End Property

    Public Property ConfigPath() As String
        Get
            ' Computed once and cached. Setting the property to an empty string makes the next
            ' read recompute it.
            If _backupDirectory = "" Then

                _backupDirectory = Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & "\" & AppName & "\Setup.ini"
                ' With SetupLocation "Ascii", Setup.ini is taken from the directory of
                ' ConfigValues(1) instead of the Documents folder.
                If SettingValue("SetupLocation") = "Ascii" Then _backupDirectory = Path.GetDirectoryName(ConfigValues(1)) & "\Setup.ini"
            End If
            Return _backupDirectory
        End Get
        Set(ByVal value As String)
            _backupDirectory = value
        End Set
    End Property

    Public ReadOnly Property PersonalFolder() As String
        Get
            Return Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
        End Get
    End Property

    Public ReadOnly Property AppDataDirectory() As String
        Get
            ' Ends with a backslash, so callers append file names such as "OP.ini" directly.
            Return Convert.ToString(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & "\" & AppName & "\"
        End Get
    End Property

End Module
