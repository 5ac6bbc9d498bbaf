Partial Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    Private Function ProcessEntries(ByRef Filelines() As String, ByVal hdrArray() As String) As Boolean

        Try
            Text = "Cleaning and converting your file to a usable format..."
            Me.Progress.Maximum = Filelines.GetUpperBound(0) + 1
            Me.Progress.Value = 0
            Progress.Maximum = Filelines.GetUpperBound(0) + 1
            Progress.Value = 0
            Text = "Cleaning and Loading your file for your Export - Step 1 of 2"
            'this is the variable where we will place all the text as we clean it

            Dim sbTFile As New System.Text.StringBuilder 'declare a stringbuiler to loop through these faster
            Dim sbTHdrFile As New System.Text.StringBuilder 'declare a stringbuiler to loop through these faster
            Dim sNewLine As String = ""
            For Each fline As String In Filelines 'for each row in this textfile do the following
                fline = fline.Trim 'trim blank spaces before or after each row, or line
                Progress.Value = Progress.Value + 1 : Progress.Refresh()
                If Progress.Value = Progress.Maximum Then Progress.Value = 0
                hdrArray = SplitFields(fline, True, ",")
                hdrArray(0) = UCase(hdrArray(0))
                If UCase(hdrArray(0)) = "NETWORK" And UCase(hdrArray(2)) = "COMPUTER SCIENCES CORPORATION" Then
                    hdrArray(3) = "Mac & Cheese Tech"
                ElseIf UCase(hdrArray(0)) = "COMCAST" Then
                    hdrArray(0) = "NETWORK"
                ElseIf UCase(hdrArray(0)) = "CBSTV" Then
                    hdrArray(0) = "CBS-TV"
                ElseIf UCase(hdrArray(0)) = "CBS" Then
                    hdrArray(0) = "CBS-TV"
                ElseIf UCase(hdrArray(0)) = "NBCSN" Then
                    hdrArray(0) = "CBS-TV"
                End If
            Next

            Dim int32 As Short
            Progress.Maximum = Filelines.GetUpperBound(0) + 1
            Progress.Value = 0
            Text = "Cleaning and Loading your file for your Export - Step 2 of 2"
            Dim timerow As String = ""
            For Each fline As String In Filelines 'for each row in this textfile do the following
                fline = fline.Trim 'trim blank spaces before or after each row, or line
                Progress.Value = Progress.Value + 1 : Progress.Refresh()
                If Progress.Value = Progress.Maximum Then Progress.Value = 0
                hdrArray = SplitFields(fline, True, ",")
                hdrArray(0) = UCase(hdrArray(0))
                If UCase(hdrArray(0)) = "NETWORK" Then
                    Dim dateParts() As String = hdrArray(5).Split("/"c)
                    If dateParts.GetUpperBound(0) = 1 Then
                        hdrArray(18) = dateParts(0)
                        hdrArray(19) = dateParts(1)
                    Else
                        MsgBox("")
                    End If
                    timerow = hdrArray(6) & ":00" 'initially format it by some of this
                    hdrArray(16) = timerow.Substring(0, 1)
                    hdrArray(17) = timerow.Substring(2, 1)
                ElseIf UCase(hdrArray(0)) = "COMCAST" Then
                    hdrArray(0) = "NETWORK"
                ElseIf UCase(hdrArray(0)) = "CBSTV" Then
                    hdrArray(0) = "CBS-TV"
                ElseIf UCase(hdrArray(0)) = "CBS" Then
                    hdrArray(0) = "CBS-TV"
                ElseIf UCase(hdrArray(0)) = "CBS-TV" Then
                ElseIf UCase(hdrArray(0)) = "NBCSN" Then
                    hdrArray(0) = "CBS-TV"
                ElseIf UCase(hdrArray(0)) = "NEW CONNECTION" Then
                    hdrArray(0) = "NEW CONNECTION"
                    If Len(hdrArray(23)) > 1 Then
                        Dim callSigns() As String = hdrArray(23).Split(","c)
                        For Each word As String In callSigns
                            If InStr(word, ":") > 1 Then 'we have probably found an exact angle or call sign, this is wrongly left in by the orderer
                                timerow = word.Substring(0, InStr(word, ":") - 1)
                                If hdrArray(2).Contains("," & timerow & ",") = False Then
                                    hdrArray(2) += "," & timerow & "," 'append to this
                                End If
                            End If
                        Next

                    End If
                    If Len(hdrArray(26)) > 1 Then
                        Dim callSigns() As String = hdrArray(26).Split(","c)
                        For Each word As String In callSigns
                            If InStr(word, ":") > 1 Then 'we have probably found an exact angle or call sign, this is wrongly left in by the orderer
                                timerow = word.Substring(0, InStr(word, ":") - 1)
                                If hdrArray(2).Contains("," & timerow & ",") = False Then
                                    hdrArray(2) += "," & timerow & "," 'append to this
                                End If
                            End If
                        Next

                    End If

                End If

                sNewLine = ""
                For int32 = 0 To 60
                    If hdrArray(int32) Is Nothing Then hdrArray(int32) = "" 'convert nothings to empty str
                    sNewLine = sNewLine & """" & hdrArray(int32) & ""","
                Next
                sbTFile.Append(sNewLine & vbNewLine)
            Next

            sbTFile.Append(vbNewLine & sbTHdrFile.ToString & vbNewLine)
            Filelines = sbTFile.ToString.Split(vbLf)
            Return True 'boolean of reformat was successful or not

        Catch eCL As Exception
            MsgBox("Error reading " & hdrArray(0) & "," & hdrArray(1) & ": " & Err.Description)
            Filelines = Nothing
            Return False
        End Try

    End Function
End Class
