' Fills ItemComboBox and the parallel _itemValues list from database reads, and handles the search
' button by clearing the close-after-save flag before refreshing results. PopulateItems clears
' both lists and adds a fixed leading entry. It then appends rows from a query filtered on the
' combo's current text, falling back to a query without that filter when one row or fewer come
' back. Rows from a second query follow, then possibly a trailing entry. On success every combo
' entry gets a matching value at the same index.
Imports JallaTo

Partial Public Class SearchForm : Inherits System.Windows.Forms.Form


    Private Sub PopulateItems(Optional ByVal intMinCnt As Integer = 0)
        ItemComboBox.Items.Clear()
        _itemValues.Clear()
        ItemComboBox.Items.Add(StringDecoder.DecodeString("", 60391))
        _itemValues.Add(StringDecoder.DecodeString("", 60944))

        Try
            Dim strTempCriteria As String = ""
            ' A filter of two characters or fewer adds no extra criteria; otherwise its first
            ' character chooses between no criteria, the rest of the filter joined with True, or
            ' the whole filter joined with False.
            If Len(AppSettings.ExtraFilter) > 2 Then
                If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530) Then
                    strTempCriteria = ""
                ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                    strTempCriteria = StringDecoder.DecodeString("", 60368) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), True) & StringDecoder.DecodeString("", 59505)
                Else
                    strTempCriteria = StringDecoder.DecodeString("", 61255) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
                End If
            End If

            Dim strSQL As String
            Dim a_row As DataRow
            Dim aryRows As DataRow()
            Dim OK_Data As DataSet
            Dim strCriteria As String
            Dim aryRows2 As DataRow()
            Dim a_row2 As DataRow
            Dim FILE_RECS As DataSet

            strCriteria = StringDecoder.DecodeString("", 59315) & AppSettings.AddSingleQuotes(ItemComboBox.Text) & StringDecoder.DecodeString("", 62058)
            ' Blank text, or text equal to the leading entry, swaps the quoted-text criteria for a
            ' fixed one.
            If ItemComboBox.Text = "" Or ItemComboBox.Text = StringDecoder.DecodeString("", 60391) Then strCriteria = StringDecoder.DecodeString("", 62838)

            strSQL = StringDecoder.DecodeString("", 63206) & AppSettings.RetryCount & StringDecoder.DecodeString("", 58304) _
                & strCriteria & strTempCriteria

            FILE_RECS = Nothing
            OK_Data = SQL_Read_DataSet(strSQL, FILE_RECS, False, False, False, False)
            'IMPORTANT: Sort data in Select statement instead of doing DataView.Sort method,
            'because that could change the user's filter selection of RecordSource Order!
            aryRows = OK_Data.Tables(0).Select("", StringDecoder.DecodeString("", 62085))
            ' GetUpperBound is -1 for no rows and 0 for one row, so both cases rerun the query
            ' without strCriteria but with strTempCriteria.
            If aryRows.GetUpperBound(0) <= 0 Then
                strSQL = StringDecoder.DecodeString("", 63206) & AppSettings.RetryCount & StringDecoder.DecodeString("", 60700) & strTempCriteria

                FILE_RECS = Nothing
                OK_Data = SQL_Read_DataSet(strSQL, FILE_RECS, False, False, False, False)
                aryRows = OK_Data.Tables(0).Select("", StringDecoder.DecodeString("", 62085))
            End If

            For Each a_row In aryRows
                ItemComboBox.Items.Add(AppSettings.CleanValue(CStr(a_row.Item(StringDecoder.DecodeString("", 61316)))))
                _itemValues.Add(Convert.ToString(a_row.Item(StringDecoder.DecodeString("", 58281))))
            Next
            strCriteria = StringDecoder.DecodeString("", 59631) & AppSettings.AddSingleQuotes(ItemComboBox.Text) & StringDecoder.DecodeString("", 62043)
            ' The default intMinCnt of 0 keeps the text-based criteria; any positive count
            ' replaces it with a count-based one.
            If intMinCnt > 0 Then strCriteria = StringDecoder.DecodeString("", 63385) & intMinCnt & ""

            strSQL = StringDecoder.DecodeString("", 63206) & AppSettings.RetryCount & StringDecoder.DecodeString("", 58304) _
                & strCriteria & strTempCriteria

            FILE_RECS = Nothing
            OK_Data = SQL_Read_DataSet(strSQL, FILE_RECS, False, False, False, False)

            'IMPORTANT: Sort data in Select statement instead of doing DataView.Sort method,
            'because that could change the user's filter selection of RecordSource Order!
            aryRows2 = OK_Data.Tables(0).Select("", StringDecoder.DecodeString("", 62085))
            For Each a_row2 In aryRows2
                ItemComboBox.Items.Add(AppSettings.CleanValue(CStr(a_row2.Item(StringDecoder.DecodeString("", 61316)))))
                _itemValues.Add(Convert.ToString(a_row2.Item(StringDecoder.DecodeString("", 58281))))
            Next

            ' The count includes the leading entry and the first query's rows. For example, with
            ' RetryCount 10 the trailing entry is added once there are 12 or more values.
            If _itemValues.Count >= AppSettings.RetryCount + 2 Then
                ItemComboBox.Items.Add(StringDecoder.DecodeString("", 60871))
                _itemValues.Add(StringDecoder.DecodeString("", 60944))
            End If

        Catch oErr As Exception
            ' On failure only the combo gets the error text, so from that entry on _itemValues no
            ' longer matches it index for index.
            ItemComboBox.DataSource = Nothing
            ItemComboBox.Items.Add(StringDecoder.DecodeString("", 62925) & Err.Description)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Clears _closeAfterSave so that a search started from this button does not carry a close
    ''' request into RefreshResults.
    ''' </summary>
    Private Sub ResetSearchState(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RunSearchButton.Click
        Me._closeAfterSave = False
        RefreshResults("")

    End Sub

End Class
