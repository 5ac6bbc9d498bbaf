' The partial ProgressForm rewrites an array of script lines one record at a time, advancing a
' progress bar and setting the form caption as it goes. Each conversion trims a line, splits it
' with SplitFields, upper-cases the first field and picks a branch by comparing it (and, for one
' branch, the third field) with decoded constants. ConvertScriptLines builds a different output
' string for each branch; the padded and legacy variants rewrite some fields and emit every line
' as 61 wrapped fields. All three replace the caller's array with the result, or set it to Nothing
' and return False after showing a message. FlushToFile appends a builder's text to a file and
' empties it for reuse.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text

Partial Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The builder is cleared only after AppendAllText returns, so if the write throws, the text
    ''' stays in the builder and the caller can retry.
    ''' </summary>
    Private Sub FlushToFile(ByRef builder As StringBuilder, ByVal path As String)
        Dim filePath = path
        Dim content = builder.ToString()

        File.AppendAllText(filePath, content)
        builder.Length = 0
    End Sub

    ''' <summary>
    ''' The converted text replaces the caller's array through ByRef. The fields parameter is only
    ''' scratch space that each split overwrites, and the Catch reads it to report the line that
    ''' failed.
    ''' </summary>
    Private Function ConvertScriptLines(ByRef lines As String(), ByVal fields As String()) As Boolean

        Try

            Text = StringDecoder.DecodeString("", 59286)

            ' Maximum equals the element count: three lines give upper bound 2, so Maximum is 3.
            ' An empty array gives upper bound -1 and Maximum 0.
            Progress.Maximum = lines.GetUpperBound(0) + 1
            Progress.Value = 0

            Progress.Maximum = lines.GetUpperBound(0) + 1
            Progress.Value = 0
            Text = StringDecoder.DecodeString("", 58657)

            Dim output As New StringBuilder

            For Each entry As String In lines

                entry = entry.Trim

                ' Once Value reaches Maximum it is set back to 0, so a later increment never
                ' exceeds Maximum, which the ProgressBar rejects with an exception. With three
                ' lines the values run 1, 2, 3 and then 0.
                Progress.Value += 1
                Progress.Refresh()
                If Progress.Value = Progress.Maximum Then Progress.Value = 0

                fields = Me.SplitFields(entry, True, StringDecoder.DecodeString("", 60849))
                ' Upper-casing the keyword makes the branch tests below case-insensitive for the
                ' first field. The third field is only upper-cased inside the comparison and keeps
                ' its case in the output.
                fields(0) = UCase(fields(0))

                ' And evaluates both sides, so fields(2) is read for every line. A split with
                ' fewer than three elements throws here and ends the whole conversion in the
                ' Catch.
                If UCase(fields(0)) = StringDecoder.DecodeString("", 62551) And UCase(fields(2)) = StringDecoder.DecodeString("", 59770) Then
                    fields(3) = StringDecoder.DecodeString("", 58112)
                    ' Each field is wrapped as prefix, field, suffix: the separator is suffix plus
                    ' prefix, and one prefix and one suffix enclose the ends. For fields a and b
                    ' the result is prefix a suffix prefix b suffix, then the line terminator.
                    output.Append(StringDecoder.DecodeString("", 60166) & Join(fields, StringDecoder.DecodeString("", 57951) & StringDecoder.DecodeString("", 60166)) & StringDecoder.DecodeString("", 57951) & StringDecoder.DecodeString("", 61925))
                ElseIf UCase(fields(0)) = StringDecoder.DecodeString("", 63726) Then
                    output.Append(StringDecoder.DecodeString("", 63473) & fields(1) & StringDecoder.DecodeString("", 61738) & fields(2) & StringDecoder.DecodeString("", 59857))
                ElseIf UCase(fields(0)) = StringDecoder.DecodeString("", 60343) Then
                    ' Only fields 1, 5, 2, 3 and 4 are written, in that order, with decoded text
                    ' between them. Any other fields of the line are dropped.
                    output.Append(StringDecoder.DecodeString("", 62812) & fields(1) & StringDecoder.DecodeString("", 61738) & fields(5) & StringDecoder.DecodeString("", 61738) & fields(2) & StringDecoder.DecodeString("", 58953) & fields(3) & StringDecoder.DecodeString("", 61738) & fields(4) & StringDecoder.DecodeString("", 63202))
                ElseIf UCase(fields(0)) = StringDecoder.DecodeString("", 58373) Then
                    output.Append(StringDecoder.DecodeString("", 62707) & fields(1) & StringDecoder.DecodeString("", 61738) & fields(3) & StringDecoder.DecodeString("", 60504) & fields(2) & StringDecoder.DecodeString("", 61124))
                Else
                    ' Lines that match no keyword are copied through trimmed but otherwise
                    ' unchanged.
                    output.Append(entry & StringDecoder.DecodeString("", 61925))
                End If

            Next
            ' The element count now depends on the line feeds in the appended text rather than on
            ' the input count. The progress bar is therefore reset to the new length.
            lines = output.ToString.Split(CChar(ChrW(10)))

            Progress.Maximum = lines.GetUpperBound(0) + 1
            Progress.Value = 0
            Text = StringDecoder.DecodeString("", 58657)

            Return True

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 62278) & fields(0) & StringDecoder.DecodeString("", 60849) & fields(1) & StringDecoder.DecodeString("", 59797) & Err.Description)
            ' The caller must check the return value, because the array is Nothing after a
            ' failure.
            lines = Nothing

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Every record is padded or cut to indices 0 through 60. SplitFields must therefore return at
    ''' least 61 elements, or the indexing throws and the conversion fails.
    ''' </summary>
    Private Function ConvertScriptLinesPadded(ByRef lines As String(), ByVal fields As String()) As Boolean

        Try

            Text = StringDecoder.DecodeString("", 63489)

            Progress.Maximum = lines.GetUpperBound(0) + 1
            Progress.Value = 0

            Dim output As New StringBuilder
            Dim record As String = ""
            For Each entry As String In lines

                entry = entry.Trim

                Progress.Value += 1
                Progress.Refresh()
                If Progress.Value = Progress.Maximum Then Progress.Value = 0

                fields = Me.SplitFields(entry, True, StringDecoder.DecodeString("", 60849))
                fields(0) = UCase(fields(0))

                ' Two of the keywords match an empty branch and keep their fields as split. Only
                ' the first and last matching branches change any field.
                If UCase(fields(0)) = StringDecoder.DecodeString("", 62551) And UCase(fields(2)) = StringDecoder.DecodeString("", 59770) Then
                    fields(3) = StringDecoder.DecodeString("", 63643)
                ElseIf UCase(fields(0)) = StringDecoder.DecodeString("", 63726) Then
                ElseIf UCase(fields(0)) = StringDecoder.DecodeString("", 60343) Then
                ElseIf UCase(fields(0)) = StringDecoder.DecodeString("", 58373) Then
                    fields(0) = StringDecoder.DecodeString("", 63412)
                    fields(18) = StringDecoder.DecodeString("", 62172)
                    fields(19) = StringDecoder.DecodeString("", 62172)
                    fields(20) = StringDecoder.DecodeString("", 62172)
                    fields(21) = StringDecoder.DecodeString("", 62172)
                    ' Field 8 is copied into field 31. Fields 18 to 21 are all set to the same
                    ' decoded value.
                    fields(31) = fields(8)
                End If
                record = ""
                For i As Short = 0 To 60
                    ' A missing field becomes empty so that its wrapped pair is still written and
                    ' the column count stays at 61.
                    If fields(i) Is Nothing Then fields(i) = ""
                    record &= StringDecoder.DecodeString("", 60166) & fields(i) & StringDecoder.DecodeString("", 57951)
                Next
                output.Append(record & StringDecoder.DecodeString("", 61925))
            Next
            lines = output.ToString.Split(CChar(ChrW(10)))

            Progress.Maximum = lines.GetUpperBound(0) + 1
            Progress.Value = 0
            Text = StringDecoder.DecodeString("", 58480)

            Return True

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 62278) & fields(0) & StringDecoder.DecodeString("", 60849) & fields(1) & StringDecoder.DecodeString("", 59797) & Err.Description)
            lines = Nothing

            Return False

        End Try

    End Function

    ''' <summary>
    ''' The per-line handling is identical to ConvertScriptLinesPadded; only the captions set before
    ''' the loop differ. A change to the record layout has to be made in both methods.
    ''' </summary>
    Private Function ConvertScriptLinesLegacy(ByRef lines As String(), ByVal fields As String()) As Boolean

        Try

            Text = StringDecoder.DecodeString("", 63272)

            Progress.Maximum = lines.GetUpperBound(0) + 1
            Progress.Value = 0

            Progress.Maximum = lines.GetUpperBound(0) + 1
            Progress.Value = 0
            ' This caption immediately replaces the one set above, so only this one remains
            ' visible during the loop.
            Text = StringDecoder.DecodeString("", 58480)

            Dim output As New StringBuilder
            Dim record As String = ""

            For Each entry As String In lines

                entry = entry.Trim

                Progress.Value += 1
                Progress.Refresh()
                If Progress.Value = Progress.Maximum Then Progress.Value = 0

                fields = Me.SplitFields(entry, True, StringDecoder.DecodeString("", 60849))
                fields(0) = UCase(fields(0))

                If UCase(fields(0)) = StringDecoder.DecodeString("", 62551) And UCase(fields(2)) = StringDecoder.DecodeString("", 59770) Then
                    fields(3) = StringDecoder.DecodeString("", 63643)
                ElseIf UCase(fields(0)) = StringDecoder.DecodeString("", 63726) Then
                ElseIf UCase(fields(0)) = StringDecoder.DecodeString("", 60343) Then
                ElseIf UCase(fields(0)) = StringDecoder.DecodeString("", 58373) Then
                    fields(0) = StringDecoder.DecodeString("", 63412)
                    fields(18) = StringDecoder.DecodeString("", 62172)
                    fields(19) = StringDecoder.DecodeString("", 62172)
                    fields(20) = StringDecoder.DecodeString("", 62172)
                    fields(21) = StringDecoder.DecodeString("", 62172)
                    fields(31) = fields(8)
                End If
                record = ""
                For i As Short = 0 To 60
                    If fields(i) Is Nothing Then fields(i) = ""
                    record &= StringDecoder.DecodeString("", 60166) & fields(i) & StringDecoder.DecodeString("", 57951)
                Next
                output.Append(record & StringDecoder.DecodeString("", 61925))
            Next
            lines = output.ToString.Split(CChar(ChrW(10)))

            Progress.Maximum = lines.GetUpperBound(0) + 1
            Progress.Value = 0
            Text = StringDecoder.DecodeString("", 58480)

            Return True

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 62278) & fields(0) & StringDecoder.DecodeString("", 60849) & fields(1) & StringDecoder.DecodeString("", 59797) & Err.Description)
            lines = Nothing
            Return False

        End Try

    End Function

End Class
