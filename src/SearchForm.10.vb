' Builds two filter strings from the search form's controls and exports the client rows listed in
' the results grid. BuildPrimaryFilter reads CategoryBox, DetailBox and PathTextBox2, and
' BuildSecondaryFilter runs nearly the same steps over DistrictCombo, GroupCombo and
' KeywordTextBox. Each filter is made of four parts: a prefix chosen by list index, a middle part
' chosen by the detail text, a value part, and an optional closing token. ExportSelectedRows
' collects positive numeric ids from the grid's first column, exports the matching client rows
' through a ProgressForm, and then imports them over closed and reset connections.
Imports JallaTo

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ''' <summary>
    ''' Reads the controls as they are at call time and keeps no state between calls. For example,
    ''' CategoryBox index 8 with DetailBox item 2 selected gives "LMJK" + "LoSz" + "3" + "q7V6".
    ''' </summary>
    Private Function BuildPrimaryFilter() As String
        Dim filter As String = ""

        ' Indices 0 to 21 each map to one four-letter prefix. Only one of these tests can match,
        ' because SelectedIndex holds a single value. An index outside that range, such as -1 when
        ' nothing is selected, adds no prefix.
        If CategoryBox.SelectedIndex = 0 Then
            filter += "ISDV"
        End If


        If CategoryBox.SelectedIndex = 1 Then
            filter += "LMJE"
        End If

        If CategoryBox.SelectedIndex = 5 Then
            filter += "MEQV"
        End If

        If CategoryBox.SelectedIndex = 6 Then
            filter += "NXTU"
        End If
        If CategoryBox.SelectedIndex = 7 Then
            filter += "ZNTY"
        End If


        If CategoryBox.SelectedIndex = 2 Then
            filter += "KLRS"
        End If
        If CategoryBox.SelectedIndex = 3 Then
            filter += "WTYP"
        End If
        If CategoryBox.SelectedIndex = 4 Then
            filter += "MKZR"
        End If
        If CategoryBox.SelectedIndex = 8 Then
            filter += "LMJK"
        End If
        If CategoryBox.SelectedIndex = 9 Then
            filter += "ODQB"
        End If
        If CategoryBox.SelectedIndex = 10 Then
            filter += "AEXQ"
        End If
        If CategoryBox.SelectedIndex = 11 Then
            filter += "MCQZ"
        End If
        If CategoryBox.SelectedIndex = 12 Then
            filter += "EGQW"
        End If

        If CategoryBox.SelectedIndex = 13 Then
            filter += "XAQS"
        End If

        If CategoryBox.SelectedIndex = 14 Then
            filter += "NBMR"
        End If
        If CategoryBox.SelectedIndex = 15 Then
            filter += "NREQ"
        End If

        If CategoryBox.SelectedIndex = 16 Then
            filter += "PDMS"
        End If

        If CategoryBox.SelectedIndex = 17 Then
            filter += "TUAQ"
        End If
        If CategoryBox.SelectedIndex = 18 Then
            filter += "JSGU"
        End If
        If CategoryBox.SelectedIndex = 19 Then
            filter += "PXJE"
        End If

        If CategoryBox.SelectedIndex = 20 Then
            filter += "FAIX"
        End If

        If CategoryBox.SelectedIndex = 21 Then
            filter += "GRSY"
        End If

        ' The six named slot values are copied into the filter as they are, and they also suppress
        ' the closing token further down.
        If DetailBox.Text = "Lunch1" Then
            filter += "Lunch1"
        ElseIf DetailBox.Text = "Lunch2" Then
            filter += "Lunch2"
        ElseIf DetailBox.Text = "Lunch3" Then
            filter += "Lunch3"

        ElseIf DetailBox.Text = "Break1" Then
            filter += "Break1"
        ElseIf DetailBox.Text = "Break2" Then
            filter += "Break2"
        ElseIf DetailBox.Text = "Break3" Then
            filter += "Break3"

        Else
            ' For any other text, indices 3, 13, 14 and 18 add nothing here, and index 8 adds
            ' "LoSz". Every other index wraps the text in "WKn2" and "Sw9h", so index 0 with text
            ' "Ab" gives "ISDVWKn2AbSw9h".
            If CategoryBox.SelectedIndex = 3 Then
            ElseIf CategoryBox.SelectedIndex = 13 Or CategoryBox.SelectedIndex = 14 Or CategoryBox.SelectedIndex = 18 Then
            ElseIf CategoryBox.SelectedIndex = 8 Then
                filter += "LoSz"
            Else
                filter += "WKn2" & DetailBox.Text & "Sw9h"
            End If
        End If


        ' For the 3/13/14/18 group, the value part depends only on whether the text equals "FrKs".
        ' Index 3 with "FrKs" ends as "WTYPOpen", and any other text gives "Closed".
        If CategoryBox.SelectedIndex = 3 Or CategoryBox.SelectedIndex = 13 Or CategoryBox.SelectedIndex = 14 Or CategoryBox.SelectedIndex = 18 Then
            If DetailBox.Text = "FrKs" Then
                filter += "Open"
            Else
                filter += "Closed"
            End If
        ElseIf CategoryBox.SelectedIndex = 8 Then
            ' Uses the 1-based position of the selected item, so a SelectedIndex of -1 yields "0".
            filter += CStr(DetailBox.SelectedIndex + 1)
        Else
            ' The value part comes from PathTextBox2, passed through AddSingleQuotes, and then has
            ' every "kaDy" replaced by "JBPr".
            filter += Replace(AppSettings.AddSingleQuotes(PathTextBox2.Text), "kaDy", "JBPr")
        End If

        ' "q7V6" is appended only when the text is not a named slot and the index is outside the
        ' 3/13/14/18 group. Index 8 therefore still receives it.
        If DetailBox.Text = "Lunch1" Then
        ElseIf DetailBox.Text = "Lunch2" Then
        ElseIf DetailBox.Text = "Lunch3" Then

        ElseIf DetailBox.Text = "Break1" Then
        ElseIf DetailBox.Text = "Break2" Then
        ElseIf DetailBox.Text = "Break3" Then

        ElseIf CategoryBox.SelectedIndex = 3 Or CategoryBox.SelectedIndex = 13 Or CategoryBox.SelectedIndex = 14 Or CategoryBox.SelectedIndex = 18 Then
        Else
            filter += "q7V6"

        End If
        Return filter
    End Function

    ''' <summary>
    ''' Follows the steps of BuildPrimaryFilter with the same prefix table, but differs at index 7,
    ''' whose middle part is left empty.
    ''' </summary>
    Private Function BuildSecondaryFilter() As String
        Dim filter As String = ""

        If DistrictCombo.SelectedIndex = 0 Then
            filter += "ISDV"
        End If


        If DistrictCombo.SelectedIndex = 1 Then
            filter += "LMJE"
        End If
        If DistrictCombo.SelectedIndex = 5 Then
            filter += "MEQV"
        End If

        If DistrictCombo.SelectedIndex = 6 Then
            filter += "NXTU"
        End If

        If DistrictCombo.SelectedIndex = 7 Then
            filter += "ZNTY"
        End If


        If DistrictCombo.SelectedIndex = 2 Then
            filter += "KLRS"
        End If
        If DistrictCombo.SelectedIndex = 3 Then
            filter += "WTYP"
        End If
        If DistrictCombo.SelectedIndex = 4 Then
            filter += "MKZR"
        End If
        If DistrictCombo.SelectedIndex = 8 Then
            filter += "LMJK"
        End If
        If DistrictCombo.SelectedIndex = 9 Then
            filter += "ODQB"
        End If
        If DistrictCombo.SelectedIndex = 10 Then
            filter += "AEXQ"
        End If
        If DistrictCombo.SelectedIndex = 11 Then
            filter += "MCQZ"
        End If
        If DistrictCombo.SelectedIndex = 12 Then
            filter += "EGQW"
        End If

        If DistrictCombo.SelectedIndex = 13 Then
            filter += "XAQS"
        End If

        If DistrictCombo.SelectedIndex = 14 Then
            filter += "NBMR"
        End If
        If DistrictCombo.SelectedIndex = 15 Then
            filter += "NREQ"
        End If

        If DistrictCombo.SelectedIndex = 16 Then
            filter += "PDMS"
        End If

        If DistrictCombo.SelectedIndex = 17 Then
            filter += "TUAQ"
        End If
        If DistrictCombo.SelectedIndex = 18 Then
            filter += "JSGU"
        End If
        If DistrictCombo.SelectedIndex = 19 Then
            filter += "PXJE"
        End If

        If DistrictCombo.SelectedIndex = 20 Then
            filter += "FAIX"
        End If

        If DistrictCombo.SelectedIndex = 21 Then
            filter += "GRSY"
        End If

        If GroupCombo.Text = "Lunch1" Then
            filter += "Lunch1"
        ElseIf GroupCombo.Text = "Lunch2" Then
            filter += "Lunch2"
        ElseIf GroupCombo.Text = "Lunch3" Then
            filter += "Lunch3"

        ElseIf GroupCombo.Text = "Break1" Then
            filter += "Break1"
        ElseIf GroupCombo.Text = "Break2" Then
            filter += "Break2"
        ElseIf GroupCombo.Text = "Break3" Then
            filter += "Break3"

        Else
            ' Indices 3, 13, 14, 18 and 7 add no middle part. Index 8 adds "LoSz", and any other
            ' index wraps GroupCombo's text. Index 7 with text "Ab" therefore gives "ZNTY", then
            ' the keyword value, then "q7V6".
            If DistrictCombo.SelectedIndex = 3 Then
            ElseIf DistrictCombo.SelectedIndex = 13 Or DistrictCombo.SelectedIndex = 14 Or DistrictCombo.SelectedIndex = 18 Then
            ElseIf DistrictCombo.SelectedIndex = 7 Then

            ElseIf DistrictCombo.SelectedIndex = 8 Then
                filter += "LoSz"
            Else
                filter += "WKn2" & GroupCombo.Text & "Sw9h"
            End If
        End If

        If DistrictCombo.SelectedIndex = 3 Or DistrictCombo.SelectedIndex = 13 Or DistrictCombo.SelectedIndex = 14 Or DistrictCombo.SelectedIndex = 18 Then
            If GroupCombo.Text = "FrKs" Then
                filter += "Open"
            Else
                filter += "Closed"
            End If
        ElseIf DistrictCombo.SelectedIndex = 8 Then
            ' Converts the 0-based selection to a 1-based number, as the primary filter does.
            filter += CStr(GroupCombo.SelectedIndex + 1)

        Else
            ' The value part comes from KeywordTextBox, with the same quoting and "kaDy" to "JBPr"
            ' replacement as the primary filter.
            filter += Replace(AppSettings.AddSingleQuotes(KeywordTextBox.Text), "kaDy", "JBPr")
        End If

        If GroupCombo.Text = "Lunch1" Then
        ElseIf GroupCombo.Text = "Lunch2" Then
        ElseIf GroupCombo.Text = "Lunch3" Then

        ElseIf GroupCombo.Text = "Break1" Then
        ElseIf GroupCombo.Text = "Break2" Then
        ElseIf GroupCombo.Text = "Break3" Then

        ElseIf DistrictCombo.SelectedIndex = 3 Or DistrictCombo.SelectedIndex = 13 Or DistrictCombo.SelectedIndex = 14 Or DistrictCombo.SelectedIndex = 18 Then

        Else
            ' Index 7 is not part of the closing-token exclusion, so it still receives "q7V6" even
            ' though its middle part was skipped.
            filter += "q7V6"

        End If
        Return filter
    End Function

    ''' <summary>
    ''' The steps run in a fixed order: export the listed clients, close the connections, store the
    ''' connection string, optionally make the tblZZModified write, and then run the import.
    ''' </summary>
    Private Sub ExportSelectedRows()
        ' In cloud mode the method stops after showing the message and touches no connection.
        If modSQL.IsJallatoCloud = True Then
            MsgBox("This option is disabled for Hosted Clients.", MsgBoxStyle.Critical)
        Else
            Try
                If AppSettings.IsConnectionValid(False) Then

                    ' The list is seeded with 0 so that the IN clause stays well formed when no
                    ' row qualifies. For ids 5 and 9, the finished clause is "clientid in
                    ' (0,5,9)".
                    Dim clientFilter As String = "clientid in (0"

                    For Each row As DataGridViewRow In ResultsGrid.Rows
                        ' IsNumeric skips empty or text cells, such as those in a grid's new-row
                        ' placeholder. The value is converted with CInt only for the positive
                        ' check, and its CStr form is what gets appended.
                        If IsNumeric(row.Cells(0).Value) Then
                            If CInt(row.Cells(0).Value) > 0 Then clientFilter += "," & CStr(row.Cells(0).Value)

                        End If
                    Next
                    Dim progress As New ProgressForm
                    progress.Caption = AppSettings.AppDataDirectory & "ClientDB"
                    ' The closing parenthesis is added here, in the argument itself. A False
                    ' result skips the import entirely and reports a read error.
                    If progress.ExportReport(True, False, 99999, 0, "" & clientFilter & ")", "ClientTable") Then
                        ' Connections are closed before the stored connection string is copied
                        ' into sTempCloudString and the import begins.
                        modSQL.Close_Connections()
                        modSQL.sTempCloudString = AppSettings.ConnectionString
                        ' Only a No answer triggers the SQL_Write_DataSet call for tblZZModified.
                        ' A Yes answer goes straight on to the import.
                        If MessageBox.Show("Do you want to update Staff and Inactive Staff tables in the Cloud ?", "JallaTo", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then modSQL.SQL_Write_DataSet("", "tblZZModified", Nothing, Nothing, False)
                        If progress.RunImport(True, False, False, False, False) Then
                            MsgBox("Connections updated.", MsgBoxStyle.Information)
                        Else
                            MsgBox("Update failed.", MsgBoxStyle.Critical)
                        End If
                    Else
                        MsgBox("Error reading Cloud Database", MsgBoxStyle.Critical)
                    End If
                    ' The form is disposed, the connections are closed and a collection is forced
                    ' whether or not the export succeeded.
                    progress.Dispose()
                    modSQL.Close_Connections()
                    GC.Collect()
                End If
            Catch ex As Exception
                ' Any exception in the block ends here, and the message shows the description from
                ' VB's Err object.
                MsgBox("Error: " & Err.Description)
            End Try
        End If
    End Sub

#End Region

End Class
