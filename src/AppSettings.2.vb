' Builds display text and SQL queries from comma-separated lists and module-level filter state.
' BuildGroupList reads rows for a list of numeric ids. It emits them in the order of the global
' groups table, then adds any ids no group matched, and writes the ids it used back to its ByRef
' argument. ReplaceDateTokens rewrites day-offset tokens as dates counted from today. QueryEvents
' wraps caller SQL with paging, settings, resource, event and extra filters before reading a
' DataSet. ParseKeyValuePairs and ParseIntegerList turn delimited text into the ArrayLists the
' other methods consume.
Partial Friend Module AppSettings


    Public Function BuildGroupList(ByRef idList As String, ByVal valueList As String, Optional ByVal separator As String = ",") As String
        Dim strResult As String = ""
        Dim usedIds As String = ""
        ' An empty separator falls back to the same delimiter used to wrap ids. The quoted extra
        ' column further down is added only when the separator equals that delimiter.
        If separator = "" Then separator = StringDecoder.DecodeString("", 60849)
        Dim rows() As DataRow
        Dim keys, values As ArrayList
        Dim dsData As DataSet
        Dim idFilter, remainingIds As String
        rows = Nothing
        Try
            idFilter = StringDecoder.DecodeString("", 61277)
            ' Non-numeric items are skipped, so they never reach the SQL filter.
            For Each item As String In idList.Split(","c)
                If IsNumeric(item) Then idFilter = idFilter & StringDecoder.DecodeString("", 60849) & item
            Next
            idFilter &= StringDecoder.DecodeString("", 57749)
            remainingIds = idFilter.Replace(StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 58359))
            keys = New ArrayList
            values = New ArrayList
            ' keys and values are parallel lists, so the same index pairs an id with its value.
            ParseKeyValuePairs(valueList, keys, values)
            dsData = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 59200) & idFilter & StringDecoder.DecodeString("", 59026), Nothing, False, False, False, False)
            For Each groupRow As DataRow In JallaTo.modSQL.Global_DataTable_Groups.Select("", StringDecoder.DecodeString("", 62085))
                rows = dsData.Tables(0).Select(StringDecoder.DecodeString("", 57701) & CStr(groupRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60720))
                For Each dataRow As DataRow In rows
                    ' The id and the used list are both wrapped in the same delimiter D, so only
                    ' whole ids match. For example, D12 plus D gives D12D, which does not contain
                    ' D1D.
                    If Not (usedIds & StringDecoder.DecodeString("", 60849)).Contains(StringDecoder.DecodeString("", 60849) & CStr(dataRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)) Then
                        ' Each row is added at most once, even if several groups select it.
                        strResult = strResult & separator & StringDecoder.DecodeString("", 61491) & CStr(dataRow(StringDecoder.DecodeString("", 61316))).Replace(StringDecoder.DecodeString("", 57386), StringDecoder.DecodeString("", 59467))
                        usedIds = usedIds & StringDecoder.DecodeString("", 60849) & CStr(dataRow(StringDecoder.DecodeString("", 58281)))
                        If keys.Contains(CStr(dataRow(StringDecoder.DecodeString("", 58281)))) Then
                            ' A value equal to the excluded constant is not appended.
                            If CStr(values(keys.IndexOf(CStr(dataRow(StringDecoder.DecodeString("", 58281)))))) <> StringDecoder.DecodeString("", 61084) Then strResult = strResult & StringDecoder.DecodeString("", 59641) & CStr(values(keys.IndexOf(CStr(dataRow(StringDecoder.DecodeString("", 58281))))))
                        End If
                        If separator = StringDecoder.DecodeString("", 60849) Then strResult = strResult & StringDecoder.DecodeString("", 57386) & CStr(dataRow(StringDecoder.DecodeString("", 62472))) & StringDecoder.DecodeString("", 57386)
                        ' Removes the matched id, wrapped in the delimiter, from remainingIds. The
                        ' second pass then selects rows only for the ids still listed there.
                        remainingIds = remainingIds.Replace(StringDecoder.DecodeString("", 60849) & CStr(dataRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849), "")
                    End If
                Next
            Next
            ' The second pass does not check usedIds. Unlike the first pass, it appends the text
            ' column without the character replacement and never adds the quoted extra column.
            rows = dsData.Tables(0).Select(StringDecoder.DecodeString("", 62813) & remainingIds.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849)) & StringDecoder.DecodeString("", 59505))
            For Each dataRow As DataRow In rows
                strResult = strResult & separator & StringDecoder.DecodeString("", 61491) & CStr(dataRow(StringDecoder.DecodeString("", 61316)))
                usedIds = usedIds & StringDecoder.DecodeString("", 60849) & CStr(dataRow(StringDecoder.DecodeString("", 58281)))
                If keys.Contains(CStr(dataRow(StringDecoder.DecodeString("", 58281)))) Then
                    If CStr(values(keys.IndexOf(CStr(dataRow(StringDecoder.DecodeString("", 58281)))))) <> StringDecoder.DecodeString("", 61084) Then strResult = strResult & StringDecoder.DecodeString("", 59641) & CStr(values(keys.IndexOf(CStr(dataRow(StringDecoder.DecodeString("", 58281))))))
                End If
            Next
        Catch ex As Exception
            ' On failure, the error text is appended to whatever was built so far, and idList is
            ' still overwritten with the ids gathered before the exception.
            strResult = strResult & StringDecoder.DecodeString("", 63694) & Err.Description & StringDecoder.DecodeString("", 59505)
        End Try
        rows = Nothing
        idList = usedIds & StringDecoder.DecodeString("", 60849)
        ' Drops the first two characters, the lead appended before the first entry. Results of two
        ' characters or fewer are returned unchanged.
        If Len(strResult) > 2 Then strResult = strResult.Substring(2)
        Return strResult
    End Function

    Public Function ReplaceDateTokens(ByVal strText As String) As String
        Dim dteValue As DateTime = Now
        Dim strDate As String = dteValue.ToShortDateString()
        Dim strRest As String = ""
        Dim strDays As String = StringDecoder.DecodeString("", 60944)
        Do
            If InStr(strText, StringDecoder.DecodeString("", 58433)) > 0 Then
                ' InStr is 1-based, so Substring(p + 7) starts eight characters after the token's
                ' first character. For example, a token at position 5 gives a day count starting
                ' at index 12.
                strRest = strText.Substring(InStr(strText, StringDecoder.DecodeString("", 58433)) + 7)
                ' The day count runs up to the first terminator. If there is no terminator, InStr
                ' returns 0, the length becomes -1 and Substring throws.
                strDays = strRest.Substring(0, InStr(strRest, StringDecoder.DecodeString("", 63562)) - 1)
                ' Adds the signed day count to today, and the round trip through the short date
                ' string drops the time part.
                dteValue = CDate(FormatDateTime(DateAdd(DateInterval.Day, Convert.ToInt32(strDays), Today), DateFormat.ShortDate))
                strDate = Convert.ToString(dteValue.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61104))
                ' Replaces every copy of this token plus day count but leaves the terminator in
                ' the text. The loop repeats until no token of either kind remains.
                strText = strText.Replace(StringDecoder.DecodeString("", 58433) & strDays, strDate)
            ElseIf InStr(strText, StringDecoder.DecodeString("", 61224)) > 0 Then
                strRest = strText.Substring(InStr(strText, StringDecoder.DecodeString("", 61224)) + 7)
                strDays = strRest.Substring(0, InStr(strRest, StringDecoder.DecodeString("", 63562)) - 1)
                ' Same as the branch above, but the day count is subtracted from today.
                dteValue = CDate(FormatDateTime(DateAdd(DateInterval.Day, -Convert.ToInt32(strDays), Today), DateFormat.ShortDate))
                strDate = Convert.ToString(dteValue.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61104))
                strText = strText.Replace(StringDecoder.DecodeString("", 61224) & strDays, strDate)
            Else
                Exit Do
            End If
        Loop
        Return strText
    End Function

    Public Function QueryEvents(ByVal strSQL As String, ByVal flag As Boolean, Optional ByVal maxRows As Integer = 9999999, Optional ByVal suffix As String = "") As DataSet
        Dim dsData As DataSet
        Dim strQuery As String
        ' The character substitution is applied only when the backend is SQL Server.
        If JallaTo.modSQL.Using_SQL_Server Then strSQL = strSQL.Replace(StringDecoder.DecodeString("", 63562), StringDecoder.DecodeString("", 62043))
        ' UCase is applied only to the searched-for text, so the check is case-sensitive against
        ' its uppercase form.
        If Not strSQL.Contains(UCase(StringDecoder.DecodeString("", 59288))) Then strSQL &= StringDecoder.DecodeString("", 58596)
        ' The current DisplayPage is inserted twice into the appended clause.
        strSQL = strSQL & StringDecoder.DecodeString("", 59981) & CStr(DisplayPage) & StringDecoder.DecodeString("", 63395) & CStr(DisplayPage) & StringDecoder.DecodeString("", 59505)
        strQuery = ""
        If SettingValue(StringDecoder.DecodeString("", 57942)) = StringDecoder.DecodeString("", 61084) Then strSQL &= StringDecoder.DecodeString("", 59102)
        ' Both branches build the same row-limited wrapper. The resource filter only changes the
        ' inner SQL.
        If Len(JallaTo.modSQL.Filter_Resource_SQL) > 0 Then
            strSQL = strSQL & StringDecoder.DecodeString("", 63390) & JallaTo.modSQL.Filter_Resource_SQL & StringDecoder.DecodeString("", 60600)
            strQuery = StringDecoder.DecodeString("", 63206) & CStr(maxRows) & StringDecoder.DecodeString("", 62191) & strSQL
        Else
            strQuery = StringDecoder.DecodeString("", 63206) & CStr(maxRows) & StringDecoder.DecodeString("", 62191) & strSQL
        End If
        If Len(JallaTo.modSQL.Filter_Event_SQL) > 0 Then strQuery &= JallaTo.modSQL.Filter_Event_SQL
        ' ExtraFilter must be longer than two characters. Its first character selects which
        ' connector joins it to the query.
        If Len(ExtraFilter) > 2 And Len(strQuery) > 1 Then
            If ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                strQuery = strQuery & StringDecoder.DecodeString("", 61419) & JoinColumnValues(Nothing, Nothing, ExtraFilter, False) & StringDecoder.DecodeString("", 62693)
            Else
                strQuery = strQuery & StringDecoder.DecodeString("", 58846) & JoinColumnValues(Nothing, Nothing, ExtraFilter, False) & StringDecoder.DecodeString("", 62693)
            End If
        End If
        dsData = Nothing
        Try
            ' The caller's suffix is appended after a fixed piece on every call, even when the
            ' suffix is empty.
            dsData = JallaTo.modSQL.SQL_Read_DataSet(strQuery & StringDecoder.DecodeString("", 61491) & suffix, Nothing, False, False, False, False)
        Catch ex As Exception
            ' On failure, a message box is shown and Nothing is returned, so callers must handle a
            ' missing DataSet.
            MsgBox(StringDecoder.DecodeString("", 58175) & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        Return dsData
    End Function

    ''' <summary>
    ''' Reads and writes the _maxRows field directly, with no range check.
    ''' </summary>
    Public Property RetryCount As Integer
        Get
            Return _maxRows
        End Get
        Set(ByVal value As Integer)
            _maxRows = value
        End Set
    End Property

    ''' <summary>
    ''' keys and values are only appended to, never cleared, so callers pass already-created lists
    ''' and receive entries added after any existing ones.
    ''' </summary>
    Public Sub ParseKeyValuePairs(ByVal strList As String, ByRef keys As ArrayList, ByRef values As ArrayList)
        Dim intPos As Integer
        If Len(strList) > 2 Then
            For Each strItem As String In strList.Split(","c)
                ' Items of two characters or fewer are ignored.
                If Len(strItem) > 2 Then
                    intPos = InStr(strItem, StringDecoder.DecodeString("", 57386))
                    If intPos > 0 Then
                        ' The text after the delimiter must convert to an integer, otherwise CInt
                        ' throws. Pairs with zero or negative values are dropped. For example, in
                        ' a five-character item with the delimiter at position 3, the key is the
                        ' first two characters and the value the last two.
                        If CInt(strItem.Substring(intPos)) > 0 Then
                            keys.Add(strItem.Substring(0, intPos - 1))
                            values.Add(strItem.Substring(intPos))
                        End If
                    Else
                        ' An item without the delimiter must itself convert with CInt. It is
                        ' stored as an Integer key with value 0.
                        keys.Add(CInt(strItem))
                        values.Add(0)
                    End If
                End If
            Next
        End If
    End Sub

    Public Function ParseIntegerList(ByVal strList As String, Optional ByVal keepBlanks As Boolean = False) As ArrayList
        Dim result As New ArrayList
        ' IsNumeric accepts decimals such as 2.5, which CInt then rounds. With keepBlanks,
        ' non-numeric items become "" placeholders, so positions line up with the input.
        For Each strItem As String In strList.Split(New String() {"|", vbCrLf, vbLf, ","}, StringSplitOptions.None)
            If IsNumeric(strItem) Then
                result.Add(CInt(strItem))
            ElseIf keepBlanks Then
                result.Add("")
            End If
        Next
        ' Lists shorter than 30 entries are padded with "" up to 30. Longer lists are returned in
        ' full.
        While result.Count < 30
            result.Add("")
        End While
        Return result
    End Function

End Module
