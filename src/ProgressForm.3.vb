' Reads an event file into a record file, and also supplies a delimiter field splitter and a
' time-padding calculator. ConvertFile needs _inputPath to be set first. It asks the user to pick
' resources through a ResourcePickerForm, scans the file for ADDEVENT blocks, and writes one
' record per block into ImportedFile.txt under AppSettings.AppDataDirectory. SplitFields and
' AddInterval share a pair of decoded values: SplitFields turns a lone Y or N into them, and
' AddInterval accepts the same values as modes.
Imports System.IO

Partial Public Class ProgressForm
    Inherits Form

    ''' <summary>
    ''' Returns True only after the output file is written. An empty input path, a picker selection
    ''' of two characters or fewer, or any exception while parsing all yield False.
    ''' </summary>
    Public Function ConvertFile() As Boolean
        If _inputPath = "" Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 63175), StringDecoder.DecodeString("", 60266), "", "", ""), MsgBoxStyle.Exclamation)
            Return False
        End If
        ' Counts lines as they are read, so the Catch can report the 1-based line on which parsing
        ' failed.
        Dim lineNumber As Integer = 0
        Try
            Dim picker As New ResourcePickerForm
            picker.ShowByTopic = False
            picker.ShowUngrouped = True
            picker.AllowSelection = True
            picker.Criteria = ""
            picker.Text = "Select Import File..."
            picker.StatusLabel.Text = "Import File"
            picker.ShowDialog()
            Dim selectedKeys As String = picker.SelectedKeys
            picker.Dispose()
            ' Two characters or fewer counts as no selection, so the file is never read and the
            ' method falls through to return False.
            If Len(selectedKeys) > 2 Then
                Dim teamValue As String = AppSettings.BuildGroupList(selectedKeys, "", "Team")
                Dim output As String = ""
                ' Both date fields default to a lone double-quote character and are reset to it at
                ' each ADDEVENT. An event without DTSTART or DTEND still writes that character
                ' into its record.
                Dim closedDate As String = "" & Chr(34)
                Dim openDate As String = "" & Chr(34)
                Dim summary As String = ""
                Dim description As String = ""
                Dim fileText As String = File.ReadAllText(Me._inputPath)
                output = "USER ID=" & AppSettings.TimeoutSeconds & StringDecoder.DecodeString("", 60622)
                Dim lines() As String = fileText.Split(vbCrLf)
                Dim line As String
                Dim importItemsFound As Boolean
                For Each line In lines
                    lineNumber = lineNumber + 1
                    ' Trimming also removes any carriage-return or line-feed characters left over
                    ' from the split.
                    line = line.Trim
                    ' An opening tag resets all four fields so nothing carries over from the
                    ' previous block. A closing tag appends one record built from the selected
                    ' keys, the four fields, the team list and the current time, then stops field
                    ' parsing until the next opening tag.
                    If UCase(line) = "<ADDEVENT>" Then
                        importItemsFound = True
                        closedDate = "" & Chr(34)
                        openDate = "" & Chr(34)
                        summary = ""
                        description = ""
                    ElseIf UCase(line) = "</ADDEVENT>" Then
                        importItemsFound = False
                        output &= StringDecoder.DecodeString("", 61369) & selectedKeys & StringDecoder.DecodeString("", 61738) & summary & StringDecoder.DecodeString("", 61738) & description & StringDecoder.DecodeString("", 61738) & openDate & StringDecoder.DecodeString("", 61738) & closedDate & StringDecoder.DecodeString("", 59839) & teamValue & StringDecoder.DecodeString("", 63027) & Now.ToString("yyyy-MM-dd HH:mm:ss") & StringDecoder.DecodeString("", 62876)
                    End If
                    ' The four checks run in sequence on the same variable, and a match rewrites
                    ' line to its value, so later checks test that value rather than the keyword
                    ' line. DTSTART and DTEND keep the last occurrence in a block; SUMMARY and
                    ' DESCRIPTION keep only the first.
                    If importItemsFound = True Then
                        If Len(line) > 8 Then
                            If line.Substring(0, 7) = "DTSTART" Then
                                ' Keeps the text after the first separator, then reads fixed
                                ' positions. Characters 0-3, 4-5 and 6-7 become the date parts,
                                ' index 8 is skipped, and 9-10 and 11-12 become hour and minute.
                                ' So YYYYMMDDTHHMMSS becomes "YYYY-MM-DD HH:MM". A value under 12
                                ' characters throws and is reported by the Catch.
                                line = line.Substring(line.IndexOf(StringDecoder.DecodeString("", 59467)) + 1) & "z"
                                openDate = line.Substring(0, 4) & "-" & line.Substring(4, 2) & "-" & line.Substring(6, 2) & " " & line.Substring(9, 2) & ":" & line.Substring(11, 2)
                            End If
                        End If
                        If Len(line) > 6 Then
                            If line.Substring(0, 5) = "DTEND" Then
                                line = line.Substring(line.IndexOf(StringDecoder.DecodeString("", 59467)) + 1) & "z"
                                ' Same fixed-position parse as DTSTART, applied to the end value.
                                closedDate = line.Substring(0, 4) & "-" & line.Substring(4, 2) & "-" & line.Substring(6, 2) & " " & line.Substring(9, 2) & ":" & line.Substring(11, 2)
                            End If
                        End If
                        If Len(line) > 8 Then
                            ' The length guard keeps Substring(0, 7) from throwing on short lines,
                            ' and summary = "" keeps only the first SUMMARY in a block.
                            If line.Substring(0, 7) = "SUMMARY" And summary = "" Then
                                line = line.Substring(line.IndexOf(StringDecoder.DecodeString("", 59467)) + 1)
                                summary = line
                            End If
                        End If
                        If Len(line) > 11 Then
                            If line.Substring(0, 11) = "DESCRIPTION" And description = "" Then
                                line = line.Substring(line.IndexOf(StringDecoder.DecodeString("", 59467)) + 1)
                                ' Backslash-escaped commas and the decoded value that also ends
                                ' the header are both replaced with the same decoded substitute.
                                line = line.Replace("\,", StringDecoder.DecodeString("", 57583))
                                line = line.Replace(StringDecoder.DecodeString("", 60622), StringDecoder.DecodeString("", 57583))
                                description = line
                            End If
                        End If
                    End If
                Next
                ' Overwrites any earlier ImportedFile.txt with the header text followed by one
                ' record per completed ADDEVENT block.
                File.WriteAllText(AppSettings.AppDataDirectory & "ImportedFile.txt", output)
                Return True
            End If
        Catch ex As Exception
            ' Reports the line counter and Err.Description; the method then returns False.
            MsgBox(StringDecoder.DecodeString("", 61351) & CStr(lineNumber) & StringDecoder.DecodeString("", 61880) & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Splits inputText into at most 60 fields. A field that begins with a comma right after a
    ''' delimiter runs to the next comma-delimiter pair, so it can contain commas. With "|",
    ''' "|,x,y,|z" is padded to "|,x,y,|z||" and yields "x,y", "z", "", "". When keepRaw is False,
    ''' each field passes through AppSettings.CleanValue before trimming.
    ''' </summary>
    Public Function SplitFields(ByVal inputText As String, ByVal keepRaw As Boolean, Optional ByVal delimiter As String = ",") As Array
        Dim s() As String = New String(60) {}
        ' ds is the same array as s, so fields written through s are what the function returns.
        ' Array.Clear covers indices 0-59, and index 60 is never written.
        Dim ds() As String = s
        Array.Clear(ds, 0, 60)
        Dim fieldIndex As Integer = 0
        ' One leading and two trailing delimiters make every field, including the last, start
        ' after a delimiter at position 1.
        inputText = delimiter & inputText & delimiter & delimiter
        While Len(inputText) > 0 And fieldIndex < 60
            Dim flag As Boolean
            ' flag marks the comma-wrapped form: a delimiter immediately followed by a comma.
            flag = (Mid(inputText, 1, 2) = "" & delimiter & ",")
            Dim endPos As Integer
            If flag Then
                endPos = InStr(3, inputText, "," & delimiter & "")
            Else
                endPos = InStr(2, inputText, "" & delimiter & "")
            End If
            s(fieldIndex) = ""
            If flag Then
                ' Without a closing comma-delimiter pair, the field runs to the end of the
                ' remaining text.
                If endPos = 0 Then
                    endPos = Len(inputText)
                End If
                If keepRaw Then
                    s(fieldIndex) = Trim("" & Mid(inputText, 3, endPos - 3))
                Else
                    s(fieldIndex) = Trim("" & AppSettings.CleanValue(Mid(inputText, 3, endPos - 3)))
                End If
                ' A lone Y or N in any case becomes a decoded value; these are the same values
                ' AddInterval accepts as its first two modes.
                If UCase(s(fieldIndex)) = "Y" Then
                    s(fieldIndex) = StringDecoder.DecodeString("", 60944)
                End If
                If UCase(s(fieldIndex)) = "N" Then
                    s(fieldIndex) = StringDecoder.DecodeString("", 61084)
                End If
                ' Skips past the closing comma, so the next pass starts on the delimiter that
                ' follows it.
                inputText = Mid(inputText, endPos + 1)
            Else
                If endPos = 0 Then
                    endPos = Len(inputText) + 1
                End If
                If keepRaw Then
                    s(fieldIndex) = Trim("" & Mid(inputText, 2, endPos - 2))
                Else
                    s(fieldIndex) = Trim("" & AppSettings.CleanValue(Mid(inputText, 2, endPos - 2)))
                End If
                If UCase(s(fieldIndex)) = "Y" Then
                    s(fieldIndex) = StringDecoder.DecodeString("", 60944)
                End If
                If UCase(s(fieldIndex)) = "N" Then
                    s(fieldIndex) = StringDecoder.DecodeString("", 61084)
                End If
                ' Keeps the delimiter at endPos, so the next pass again starts on a delimiter.
                inputText = Mid(inputText, endPos)
            End If
            fieldIndex = fieldIndex + 1
        End While
        Return ds
    End Function

    ''' <summary>
    ''' Shifts baseTime by a padding chosen by index. For example, index 9 selects 2 hours: "extend
    ''' after booking" adds them, and the other three recognised modes subtract them.
    ''' </summary>
    Private Function AddInterval(ByVal index As Integer, ByVal mode As String, ByVal baseTime As DateTime) As DateTime
        Dim result As DateTime
        Dim defaultInterval As String = "minute"
        Dim interval As String = defaultInterval
        Dim defaultAmount As Integer = 5
        Dim amount As Integer = defaultAmount
        Dim num As Integer = index
        ' Indices 0-8 are minute steps from 5 to 105, 9-14 are hour steps from 2 to 12, and 15-22
        ' are day steps from 1 to 21. Any other index keeps the 5-minute default.
        Select Case num
            Case 0
                interval = "minute"
                amount = 5
            Case 1
                interval = "minute"
                amount = 10
            Case 2
                interval = "minute"
                amount = 15
            Case 3
                interval = "minute"
                amount = 30
            Case 4
                interval = "minute"
                amount = 45
            Case 5
                interval = "minute"
                amount = 60
            Case 6
                interval = "minute"
                amount = 75
            Case 7
                interval = "minute"
                amount = 90
            Case 8
                interval = "minute"
                amount = 105
            Case 9
                interval = "hour"
                amount = 2
            Case 10
                interval = "hour"
                amount = 3
            Case 11
                interval = "hour"
                amount = 4
            Case 12
                interval = "hour"
                amount = 5
            Case 13
                interval = "hour"
                amount = 6
            Case 14
                interval = "hour"
                amount = 12
            Case 15
                interval = "day"
                amount = 1
            Case 16
                interval = "day"
                amount = 2
            Case 17
                interval = "day"
                amount = 3
            Case 18
                interval = "day"
                amount = 4
            Case 19
                interval = "day"
                amount = 5
            Case 20
                interval = "day"
                amount = 7
            Case 21
                interval = "day"
                amount = 14
            Case 22
                interval = "day"
                amount = 21
        End Select
        ' A mode matching none of the four branches, or an exception inside the Try, leaves result
        ' at its default DateTime value.
        Try
            If mode = StringDecoder.DecodeString("", 60944) Then
                ' Enum.Parse maps the interval word to a DateInterval without regard to case.
                ' baseTime is formatted as short date plus long time and parsed back, which drops
                ' fractions of a second before the shift.
                result = DateAdd([Enum].Parse(GetType(DateInterval), interval, True), 0 - amount, Convert.ToDateTime(FormatDateTime(baseTime, DateFormat.ShortDate) & " " & FormatDateTime(baseTime, DateFormat.LongTime)))
            ElseIf mode = StringDecoder.DecodeString("", 61084) Then
                result = DateAdd([Enum].Parse(GetType(DateInterval), interval, True), 0 - amount, Convert.ToDateTime(FormatDateTime(baseTime, DateFormat.ShortDate) & " " & FormatDateTime(baseTime, DateFormat.LongTime)))
            ElseIf mode = "extend after booking" Then
                result = DateAdd([Enum].Parse(GetType(DateInterval), interval, True), amount, Convert.ToDateTime(FormatDateTime(baseTime, DateFormat.ShortDate) & " " & FormatDateTime(baseTime, DateFormat.LongTime)))
            ElseIf mode = "reduce after booking" Then
                result = DateAdd([Enum].Parse(GetType(DateInterval), interval, True), 0 - amount, Convert.ToDateTime(FormatDateTime(baseTime, DateFormat.ShortDate) & " " & FormatDateTime(baseTime, DateFormat.LongTime)))
            End If
        Catch ex As Exception
            MsgBox("Error using Time Padding in this booking.  Changes not applied.", MsgBoxStyle.Information)
        End Try
        If Not IsDate(result) Then
            result = Now
        End If
        Return result
    End Function
End Class
