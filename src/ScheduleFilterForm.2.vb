' Turns the entries in FilterResourceList and FilterEventList into SQL fragments held in
' Filter_Resource_SQL and Filter_Event_SQL. BuildFilterSql first writes a comma-separated list of
' resource ids. It then builds the event clause in one of three ways, depending on whether the
' event list holds "Hide All Events", holds both "N/A" and "Holiday", or holds neither. Except on
' MySQL or SQL Server, the event loops stop with a warning once 75 event types are counted. When
' non-empty, the event fragment starts with "AND".
Imports JallaTo

Partial Public Class ScheduleFilterForm
    Inherits Form

    Private Sub BuildFilterSql()
        Dim FilterResourceString As String = ""
        Filter_Resource_SQL = FilterResourceString
        Dim count As Integer = 0

        Dim StrResourceIndex As String
        ' Only entries that are numeric and not zero are kept, each followed by a comma; the loop
        ' sets no limit on how many resources are counted.
        For Each ResourceEntry As String In FilterResourceList
            StrResourceIndex = ResourceEntry
            If IsNumeric(StrResourceIndex) Then
                If CInt(StrResourceIndex) <> 0 Then
                    count += 1
                    Filter_Resource_SQL += StrResourceIndex + ","
                End If
            End If
        Next
        ' The length check reads modSQL.Filter_Resource_SQL. An empty list stays empty, and a
        ' single entry "5," is trimmed to "5".
        If Len(modSQL.Filter_Resource_SQL) > 1 Then Filter_Resource_SQL = Filter_Resource_SQL.Substring(0, Len(Filter_Resource_SQL) - 1)

        Filter_Event_SQL = ""
        '20120817 We need to add some entry to indicate that the user hides all events, otherwise we default to all events the next time we filter
        If FilterEventList.Contains("Hide All Events") Then
            ' When CurrentSql is empty, Filter_Event_SQL stays empty.
            If Len(AppSettings.CurrentSql) > 0 Then
                If Using_SQL_Server Then AppSettings.CurrentSql = AppSettings.CurrentSql.Replace("%", "_")
                ' InStr is 1-based and Substring is 0-based. The kept text starts two characters
                ' past the end of the first " And ", and "AND" is prefixed with no space. If " And
                ' " is absent, InStr returns 0 and the text from index 6 is kept.
                Filter_Event_SQL = "AND" + AppSettings.CurrentSql.Substring(InStr(AppSettings.CurrentSql, " And ") + 6)
            End If
        ElseIf FilterEventList.Contains("N/A") And FilterEventList.Contains("Holiday") Then
            ' Resets the counter so resource entries do not count toward the 75 event limit.
            count = 0
            For Each Entries As String In FilterEventList
                If IsNumeric(Entries) Then
                    If CInt(Entries) > 0 Then
                        count += 1
                        Filter_Event_SQL &= Entries + ","
                    End If
                End If
                If count >= 75 And Not Using_MySQL_Server And Not Using_SQL_Server Then ' This is an Access database so we'll be concerned about SQL command length
                    MsgBox("With the database you are using there are way too many event types being ignored = " & CStr(count) & " - You might want to consider creating an event type called 'All Others' and change the event type of all those which you don't want displayed to that new event type 'All Others'", MsgBoxStyle.Critical)
                    Exit For
                End If
            Next

            ' The trailing comma is removed and the list is used to fetch appointments whose
            ' eventtype is not in it. The WHERE fragment is then rebuilt from those rows.
            If Len(modSQL.Filter_Event_SQL) > 1 Then
                Filter_Event_SQL = Filter_Event_SQL.Substring(0, Len(Filter_Event_SQL) - 1)
                Dim sql_command As String = "SELECT * FROM appointments WHERE eventtype NOT IN (" + Filter_Event_SQL + ")"
                Dim ds As DataSet
                Dim dr As DataRow
                ds = SQL_Read_DataSet(sql_command, Nothing, False, False, False, False)

                Filter_Event_SQL = ""

                Dim Strategy As String = ""
                ' The empty filter keeps every row, and the rows are sorted by resource_id so rows
                ' for one resource are adjacent.
                For Each dr In ds.Tables(0).Select("", "resource_id")
                    ' count is not reset after the first loop, so the 75 limit counts both loops
                    ' together.
                    count += 1
                    ' Consecutive rows of the same resource are joined with AND, and a change of
                    ' resource_id starts with OR.
                    If Strategy = CStr(dr("resource_id")) Or Strategy = "" Then
                        Filter_Event_SQL &= " AND eventtype <> '" + CStr(dr("eventtype")) + "'"
                    Else
                        Filter_Event_SQL &= " OR eventtype <> '" + CStr(dr("eventtype")) + "'"

                    End If
                    Strategy = CStr(dr("resource_id"))
                    If count >= 75 And Not Using_MySQL_Server And Not Using_SQL_Server Then ' This is an Access database so we'll be concerned about SQL command length
                        MsgBox("With the database you are using there are way too many event types being ignored = " & CStr(count) & " - You might want to consider creating an event type called 'All Others' and change the event type of all those which you don't want displayed to that new event type 'All Others'", MsgBoxStyle.Critical)
                        Exit For
                    End If
                Next

                If Not FilterEventList.Contains("Holiday") = True Then Filter_Event_SQL = Filter_Event_SQL.Replace(" OR ", " AND ")

                ' Every " AND " becomes " OR ". For rows (r1,5), (r1,7), (r2,9) the text becomes "
                ' OR eventtype <> '5' OR eventtype <> '7' OR eventtype <> '9'". Dropping the first
                ' four characters then gives "AND (eventtype <> '5' OR eventtype <> '7' OR
                ' eventtype <> '9')".
                Filter_Event_SQL = Filter_Event_SQL.Replace(" AND ", " OR ")
                If Len(Filter_Event_SQL) > 4 Then
                    Filter_Event_SQL = "AND (" + Filter_Event_SQL.Substring(4, Len(Filter_Event_SQL) - 4) + ")"
                End If
            End If
        Else
            If Not FilterEventList.Contains("Holiday") = True Then
                Filter_Event_SQL = ""
                For Each Entries As String In FilterEventList
                    If IsNumeric(Entries) Then
                        If Not (CInt(Entries) = 0) Then
                            Filter_Event_SQL &= Entries + ","
                        End If
                    End If
                Next
                count = 0
                Filter_Event_SQL = ""
                ' Each nonzero numeric entry adds "AND eventtype <> 'n' " with a trailing space.
                ' The limit check runs after every entry, but count only grows for kept ones.
                For Each Entries As String In FilterEventList
                    If IsNumeric(Entries) Then
                        If Not (CInt(Entries) = 0) Then
                            count += 1
                            ' Entries is a String compared with an Integer, so the comparison
                            ' relies on VB's implicit numeric conversion.
                            If Entries > 0 Then
                                Filter_Event_SQL &= "AND eventtype <> '" + Entries + "' "
                            Else
                                Filter_Event_SQL &= "AND eventtype <> '" + Entries.Replace("Not ", "") + "' "
                            End If

                        End If
                    End If
                    If count >= 75 And Not Using_MySQL_Server And Not Using_SQL_Server Then ' This is an Access database so we'll be concerned about SQL command length
                        MsgBox("With the database you are using there are way too many event types being ignored = " & CStr(count) & " - You might want to consider creating an event type called 'All Others' and change the event type of all those which you don't want displayed to that new event type 'All Others'", MsgBoxStyle.Critical)
                        Exit For
                    End If
                Next


                ' Substring(4, Len - 5) drops the leading "AND " and the trailing space. For
                ' entries 3 and 8 this gives "AND (eventtype <> '3' AND eventtype <> '8')".
                If Len(Filter_Event_SQL) > 1 Then Filter_Event_SQL = "AND (" + Filter_Event_SQL.Substring(4, Len(Filter_Event_SQL) - 5) + ")"
            Else
                ' Reached when "Holiday" is listed without "N/A". It uses the same AND-joined
                ' exclusion as the branch above.
                If FilterEventList.Contains("Holiday") = True Then
                    count = 0
                    Filter_Event_SQL = ""
                    For Each Entries As String In FilterEventList
                        If IsNumeric(Entries) Then
                            If Not (CInt(Entries) = 0) Then
                                count += 1
                                If Entries > 0 Then
                                    Filter_Event_SQL &= "AND eventtype <> '" + Entries + "' "
                                Else
                                    Filter_Event_SQL &= "AND eventtype <> '" + Entries.Replace("Not ", "") + "' "
                                End If
                            End If
                        End If
                        If count >= 75 And Not Using_MySQL_Server And Not Using_SQL_Server Then ' This is an Access database so we'll be concerned about SQL command length
                            MsgBox("With the database you are using there are way too many event types being ignored = " & CStr(count) & " - You might want to consider creating an event type called 'All Others' and change the event type of all those which you don't want displayed to that new event type 'All Others'", MsgBoxStyle.Critical)
                            Exit For
                        End If
                    Next

                    If Len(Filter_Event_SQL) > 1 Then Filter_Event_SQL = "AND (" + Filter_Event_SQL.Substring(4, Len(Filter_Event_SQL) - 5) + ")"
                End If
            End If
        End If

        ' Every branch, including an empty result, passes through AppSettings.ReplaceDateTokens
        ' before the method ends.
        Filter_Event_SQL = AppSettings.ReplaceDateTokens(Filter_Event_SQL)

    End Sub


End Class
