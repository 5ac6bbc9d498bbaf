' Fills a text template once for each matching time row and returns all the filled copies joined
' together. RenderTemplate first strips form-feed and line-break characters from the body. It then
' cuts up to three marker tags out of the body and turns them into DataTable filter expressions.
' It reads rows through modSQL and walks the groups in modSQL.Global_DataTable_Groups. For each
' row it replaces placeholders with field values, unit codes parsed from dr_Employeer, worked
' minutes from DateDiff or ScheduleEngine, and rate-based amounts. Any exception is reported in a
' message box, and whatever output was completed before it is still returned.
Imports JallaTo

Partial Public Class DateFormatter

    ''' <summary>
    ''' SearchPhrase is passed to AppSettings.JoinColumnValues to build the query, Body is the
    ''' template repeated per row, and dr_Employeer supplies the date columns and the coded list
    ''' that unit codes are parsed from.
    ''' </summary>
    Public Function RenderTemplate(ByVal SearchPhrase As String, ByVal Body As String, ByVal dr_Employeer As DataRow) As String
        Dim useRowCode As Boolean
        Dim mLpaid As Boolean = False
        ' Only whole group results are appended here, so after an exception it holds just the
        ' groups that finished before the failure.
        Dim resultpdf As String = ""

        Dim drs_REWages() As DataRow
        Dim drs_REHours() As DataRow
        Dim ds As DataSet
        Dim Minutesworked As Double
        Dim clsEngine As ScheduleEngine
        Dim GroupingCodes As String
        Dim Totalunits As Double
        Dim Totalunitminutes As Integer
        Dim strSearchPhrase As String
        Dim Tagvalue As String
        Dim str_result As String
        Dim reunitcode As String
        ' Holds InStr positions while a unit code is parsed, then is reused for the computed
        ' amount of the current row.
        Dim Employeecodeval As Double
        Dim Overbaseamt As Double
        Dim Rateamount As Double

        Try
            ' An empty SearchPhrase returns an empty string before any parsing or database read.
            If Len(SearchPhrase) = 0 Then Return resultpdf   'if no employeer group selected exit

            ' The two-character sequence is removed before the lone char 12, so that no char 8 is
            ' left behind. Removing CRLF means the tag offsets below are counted on the
            ' single-line text.
            Body = Replace(Body, Chr(12) & Chr(8), "")                               ' remove the page old feed command starts with the page feed char 12 followed by char 8
            Body = Replace(Body, Chr(12), "")                                        ' remove the page old feed command starts with the page feed char 12 
            Body = Replace(Body, vbCrLf, "")

            clsEngine = New ScheduleEngine
            GroupingCodes = ""
            ' This default is what the first query uses if no tag below replaces it.
            Tagvalue = StringDecoder.DecodeString("", 61277)

            If Body.Contains(StringDecoder.DecodeString("", 61707)) Then
                Dim FoundPosition = InStr(Body, StringDecoder.DecodeString("", 61707))
                ' InStr is 1-based and Substring is 0-based. If the marker starts at index 0 and
                ' the end marker at index 20, FoundPosition is 1 and InStr on Substring(1) returns
                ' 20. Subtracting 14 gives 6, and Substring(14, 6) on the next line takes indices
                ' 14 to 19. The offsets therefore treat the start marker as 14 characters long. If
                ' the end marker is absent, the length goes negative and Substring throws into the
                ' Catch.
                Dim FoundEndPosition = InStr(Body.Substring(FoundPosition), StringDecoder.DecodeString("", 59505)) - 14      'locate the end position
                ' A prefix is put in front of the tag value here. It is stripped again on the next
                ' line so the exact original tag text can be rebuilt.
                If FoundPosition > 0 And FoundPosition > 0 Then Tagvalue = StringDecoder.DecodeString("", 58360) & Body.Substring(FoundPosition + 13, FoundEndPosition)
                ' The whole tag is removed from the body so it is not repeated in every rendered
                ' copy.
                Body = Body.Replace(StringDecoder.DecodeString("", 61707) & Tagvalue.Replace(StringDecoder.DecodeString("", 58360), "") & StringDecoder.DecodeString("", 59505), "")
                ' GroupingCodes becomes a filter expression that is applied to
                ' Global_DataTable_Groups further down.
                GroupingCodes = StringDecoder.DecodeString("", 59509) & Tagvalue & StringDecoder.DecodeString("", 59505)
            End If

            ' This second tag uses the same 14/13 offsets. When both tags are present, its
            ' GroupingCodes overwrites the first one, because it runs later.
            If Body.Contains(StringDecoder.DecodeString("", 58787)) Then
                Tagvalue = StringDecoder.DecodeString("", 61277)
                Dim FoundPosition = InStr(Body, StringDecoder.DecodeString("", 58787))
                Dim FoundEndPosition = InStr(Body.Substring(FoundPosition), StringDecoder.DecodeString("", 59505)) - 14      'locate the end position
                If FoundPosition > 0 And FoundPosition > 0 Then Tagvalue = StringDecoder.DecodeString("", 58360) & Body.Substring(FoundPosition + 13, FoundEndPosition)
                Body = Body.Replace(StringDecoder.DecodeString("", 58787) & Tagvalue.Replace(StringDecoder.DecodeString("", 58360), "") & StringDecoder.DecodeString("", 59505), "")
                GroupingCodes = StringDecoder.DecodeString("", 60954) & Tagvalue & StringDecoder.DecodeString("", 59505)
            End If

            strSearchPhrase = ""
            If Body.Contains(StringDecoder.DecodeString("", 58571)) Then
                Tagvalue = StringDecoder.DecodeString("", 61277)
                Dim FoundPosition = InStr(Body, StringDecoder.DecodeString("", 58571))
                ' This tag uses offsets 17 and 16, so its start marker is treated as 17 characters
                ' long.
                Dim FoundEndPosition = InStr(Body.Substring(FoundPosition), StringDecoder.DecodeString("", 59505)) - 17      'locate the end position
                If FoundPosition > 0 And FoundPosition > 0 Then Tagvalue = StringDecoder.DecodeString("", 58360) & Body.Substring(FoundPosition + 16, FoundEndPosition)
                Body = Body.Replace(StringDecoder.DecodeString("", 58571) & Tagvalue.Replace(StringDecoder.DecodeString("", 58360), "") & StringDecoder.DecodeString("", 59505), "")
                ' strSearchPhrase becomes a row filter used directly on the read rows. Clearing
                ' GroupingCodes makes the group Select below take every group row.
                strSearchPhrase = StringDecoder.DecodeString("", 62813) & Tagvalue & StringDecoder.DecodeString("", 59505)
                GroupingCodes = ""
            End If

            'get employee list for reading DB, query the DB and get the employee.
            ds = Nothing
            If modSQL.Using_SQL_Server And mLpaid Then                  '' if timeclock no longer running using the paid database which shows the hours processed only take the Global_DataTable_Groups
                ' This query branch filters by the tag value, while the other branch filters by
                ' GroupingCodes.
                Dim sql As String = StringDecoder.DecodeString("", 63206) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 59920) & AppSettings.JoinColumnValues(Nothing, Nothing, SearchPhrase, False) & StringDecoder.DecodeString("", 59138) & Tagvalue & StringDecoder.DecodeString("", 59320)
                ds = modSQL.SQL_Read_DataSet(sql, Nothing, False, False, False, False)
            Else                                'if using SQL has the timeclock process been run, if not run this from the emplog table for not processed employees
                Dim sql As String = StringDecoder.DecodeString("", 63206) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 59550) & AppSettings.JoinColumnValues(Nothing, Nothing, SearchPhrase, False) & StringDecoder.DecodeString("", 60715) & GroupingCodes & ""
                Dim ds_ As DataSet = modSQL.SQL_Read_DataSet(sql, Nothing, False, False, False, False)
                ' Clone copies only the table structure. The rows are then imported group by
                ' group, so the result holds only rows whose key appears in
                ' Global_DataTable_Groups, ordered by group sort and then by the row sort.
                ds = ds_.Clone()

                'incorporate with processed data
                For Each dr As DataRow In modSQL.Global_DataTable_Groups.Select("", StringDecoder.DecodeString("", 62085))
                    Dim drSelected() As DataRow = ds_.Tables(0).Select(StringDecoder.DecodeString("", 62319) & CStr(dr(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 62085))
                    For Each ndr As DataRow In drSelected
                        ds.Tables(0).ImportRow(ndr)
                    Next
                Next
            End If

            ' The accumulators are reset before the group loop.
            reunitcode = ""
            Employeecodeval = 0
            Overbaseamt = 0
            drs_REWages = Nothing
            drs_REHours = Nothing
            Rateamount = 0
            Totalunits = 0
            Minutesworked = 0
            Totalunitminutes = 0

            ' Part of the filter text is rewritten to the key column name, so the same expression
            ' can be applied to Global_DataTable_Groups.
            GroupingCodes = GroupingCodes.Replace(StringDecoder.DecodeString("", 58913), StringDecoder.DecodeString("", 58281))

            Dim drs_Employee() As DataRow = modSQL.Global_DataTable_Groups.Select(GroupingCodes, StringDecoder.DecodeString("", 62085))

            For Each dr As DataRow In drs_Employee
                ' With a search-phrase tag, every group selects the same rows, which is why the
                ' loop exits after the first group.
                If Len(strSearchPhrase) > 1 Then    'generally used for single employee or non summary emplog details items
                    drs_REHours = ds.Tables(0).Select(strSearchPhrase)
                Else
                    ' Without that tag, rows are matched to the current group by the key column.
                    drs_REHours = ds.Tables(0).Select(StringDecoder.DecodeString("", 62319) & CStr(dr(StringDecoder.DecodeString("", 58281))))
                End If

                str_result = ""

                ' Each row appends a fresh copy of Body. Earlier copies already have their
                ' placeholders replaced, so each Replace normally affects only the new copy,
                ' unless an inserted value itself contains placeholder text.
                For Each dr_REHours As DataRow In drs_REHours
                    str_result &= Body

                    ' The key is inserted raw; the remaining fields pass through
                    ' AppSettings.CleanValue first.
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 58462), Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 58281))))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 57535), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 61316)))))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 58924), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 63501)))))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 57376), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60542)))))

                    str_result = Replace(str_result, StringDecoder.DecodeString("", 59660), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 62508)))))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 60839), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 58488)))))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 63278), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 59205)))))

                    str_result = Replace(str_result, StringDecoder.DecodeString("", 57557), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 62828)))))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 61907), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 58466)))))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 60510), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 59435)))))

                    str_result = Replace(str_result, StringDecoder.DecodeString("", 57979), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 61322)))))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 61057), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 57739)))))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 58077), AppSettings.CleanValue("" & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 57814)))))

                    ' The unit code is parsed from the dr_Employeer list column. Take text D7S3D…
                    ' with key 7 and one-character delimiters D and S. InStr returns 1, and
                    ' Substring(1) gives 7S3D…. Finding S at 2, Substring(2) gives 3D…, and the
                    ' cut before the next D keeps 3. The 1-based InStr used as a 0-based start is
                    ' what skips the leading delimiter.
                    If str_result.Contains(StringDecoder.DecodeString("", 61190)) Then
                        Employeecodeval = InStr(CStr(dr_Employeer(StringDecoder.DecodeString("", 60432))), StringDecoder.DecodeString("", 60849) & CStr(dr_REHours(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57386))
                        If Employeecodeval > 0 Then
                            reunitcode = CStr(dr_Employeer(StringDecoder.DecodeString("", 60432))).Substring(CInt(Employeecodeval))
                            Employeecodeval = InStr(reunitcode, StringDecoder.DecodeString("", 57386))
                            reunitcode = reunitcode.Substring(CInt(Employeecodeval))
                            Employeecodeval = InStr(reunitcode, StringDecoder.DecodeString("", 60849))
                            reunitcode = reunitcode.Substring(0, CInt(Employeecodeval) - 1)
                            ' A numeric code matching none of the five compared values leaves this
                            ' placeholder unreplaced.
                            If IsNumeric(reunitcode) Then
                                If reunitcode = StringDecoder.DecodeString("", 61277) Then
                                    str_result = Replace(str_result, StringDecoder.DecodeString("", 61190), AppSettings.FormatText(StringDecoder.DecodeString("", 60226), StringDecoder.DecodeString("", 61857), "", "", ""))
                                ElseIf reunitcode = StringDecoder.DecodeString("", 62918) Then
                                    str_result = Replace(str_result, StringDecoder.DecodeString("", 61190), AppSettings.FormatText(StringDecoder.DecodeString("", 59890), StringDecoder.DecodeString("", 63717), "", "", ""))
                                ElseIf reunitcode = StringDecoder.DecodeString("", 62932) Then
                                    str_result = Replace(str_result, StringDecoder.DecodeString("", 61190), AppSettings.FormatText(StringDecoder.DecodeString("", 62090), StringDecoder.DecodeString("", 62768), "", "", ""))
                                ElseIf reunitcode = StringDecoder.DecodeString("", 60190) Then
                                    str_result = Replace(str_result, StringDecoder.DecodeString("", 61190), AppSettings.FormatText(StringDecoder.DecodeString("", 62254), StringDecoder.DecodeString("", 62142), "", "", ""))
                                ElseIf reunitcode = StringDecoder.DecodeString("", 59549) Then
                                    str_result = Replace(str_result, StringDecoder.DecodeString("", 61190), AppSettings.FormatText(StringDecoder.DecodeString("", 61244), StringDecoder.DecodeString("", 58508), "", "", ""))
                                End If
                            End If
                        Else
                            ' If the key is not found in the list, the placeholder gets a default
                            ' formatted text.
                            str_result = Replace(str_result, StringDecoder.DecodeString("", 61190), AppSettings.FormatText(StringDecoder.DecodeString("", 62443), StringDecoder.DecodeString("", 60743), "", "", ""))
                        End If
                    End If

                    Minutesworked = 0
                    ' Unless the setting equals the compared value, minutes come from plain
                    ' DateDiff between two dr_Employeer dates, which is the same for every row.
                    ' Otherwise ScheduleEngine computes them, passing either a row code column or
                    ' the key wrapped in delimiters.
                    If AppSettings.SettingValue(StringDecoder.DecodeString("", 62393)) <> StringDecoder.DecodeString("", 61084) Then
                        Minutesworked = DateDiff(DateInterval.Minute, CDate(dr_Employeer(StringDecoder.DecodeString("", 58441))), CDate(dr_Employeer(StringDecoder.DecodeString("", 61984))))
                    ElseIf useRowCode Then
                        Minutesworked = clsEngine.GetAvailableMinutes(CDate(dr_Employeer(StringDecoder.DecodeString("", 58441))), CDate(dr_Employeer(StringDecoder.DecodeString("", 61984))), CStr(dr_Employeer(StringDecoder.DecodeString("", 62566))), False, Date.MinValue, Date.MinValue)
                    Else
                        Minutesworked = clsEngine.GetAvailableMinutes(CDate(dr_Employeer(StringDecoder.DecodeString("", 58441))), CDate(dr_Employeer(StringDecoder.DecodeString("", 61984))), StringDecoder.DecodeString("", 60849) & Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849), False, Date.MinValue, Date.MinValue)
                    End If

                    ' Units are reset for each row, so the unit-based amounts below use only this
                    ' row's code.
                    Totalunits = 0
                    Totalunitminutes = 0
                    ' The same parse is repeated here to fill a second pair of placeholders.
                    Employeecodeval = InStr(CStr(dr_Employeer(StringDecoder.DecodeString("", 60432))), StringDecoder.DecodeString("", 60849) & CStr(dr_REHours(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57386))
                    If Employeecodeval > 0 Then
                        reunitcode = CStr(dr_Employeer(StringDecoder.DecodeString("", 60432))).Substring(CInt(Employeecodeval))
                        Employeecodeval = InStr(reunitcode, StringDecoder.DecodeString("", 57386))
                        reunitcode = reunitcode.Substring(CInt(Employeecodeval))
                        Employeecodeval = InStr(reunitcode, StringDecoder.DecodeString("", 60849))
                        reunitcode = reunitcode.Substring(0, CInt(Employeecodeval) - 1)
                        If IsNumeric(reunitcode) Then
                            If reunitcode = StringDecoder.DecodeString("", 61277) Then
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 61691), StringDecoder.DecodeString("", 61084))
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 59809), AppSettings.FormatText(StringDecoder.DecodeString("", 60226), StringDecoder.DecodeString("", 61857), "", "", ""))
                            ElseIf reunitcode = StringDecoder.DecodeString("", 62918) Then
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 61691), StringDecoder.DecodeString("", 61084))
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 59809), AppSettings.FormatText(StringDecoder.DecodeString("", 59890), StringDecoder.DecodeString("", 63717), "", "", ""))
                            ElseIf reunitcode = StringDecoder.DecodeString("", 62932) Then
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 61691), StringDecoder.DecodeString("", 61084))
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 59809), AppSettings.FormatText(StringDecoder.DecodeString("", 62090), StringDecoder.DecodeString("", 62768), "", "", ""))
                            ElseIf reunitcode = StringDecoder.DecodeString("", 60190) Then
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 61691), StringDecoder.DecodeString("", 61084))
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 59809), AppSettings.FormatText(StringDecoder.DecodeString("", 62254), StringDecoder.DecodeString("", 62142), "", "", ""))
                            ElseIf reunitcode = StringDecoder.DecodeString("", 59549) Then
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 61691), StringDecoder.DecodeString("", 61084))
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 59809), AppSettings.FormatText(StringDecoder.DecodeString("", 61244), StringDecoder.DecodeString("", 58508), "", "", ""))
                            Else
                                ' Units count only when column 60432 is above 1 or column 59036 is
                                ' above 0. Otherwise the code is replaced with a fixed value.
                                If CInt(dr_REHours(StringDecoder.DecodeString("", 60432))) > 1 Or CInt(dr_REHours(StringDecoder.DecodeString("", 59036))) > 0 Then
                                    ' A negative code is replaced with a fixed value before it is
                                    ' added.
                                    If CInt(reunitcode) < 0 Then reunitcode = StringDecoder.DecodeString("", 60944)
                                    Totalunits += CInt(reunitcode)
                                    ' Minutes are multiplied by the code and rounded by CInt,
                                    ' which rounds halves to even. For example, 90 minutes with
                                    ' code 2 adds 180.
                                    Totalunitminutes = CInt(Totalunitminutes + Minutesworked * CDbl(reunitcode))
                                Else
                                    reunitcode = StringDecoder.DecodeString("", 60944)
                                End If
                                str_result = Replace(str_result, StringDecoder.DecodeString("", 61691), reunitcode)
                            End If
                        End If
                    End If
                    ' These fallbacks only take effect when no branch above has already consumed
                    ' the placeholders.
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 59809), StringDecoder.DecodeString("", 60743))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 61691), StringDecoder.DecodeString("", 61084))

                    ' Minutes are inserted raw, as hours (90 becomes 1.5), and through
                    ' FormatDuration with the minutes multiplied by 60.
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 60952), CStr(Minutesworked))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 62992), CStr(Minutesworked / 60))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 60835), AppSettings.FormatDuration(Minutesworked * 60))

                    ' The type column picks a label; an unmatched type inserts an empty string.
                    If Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 60944) Then
                        str_result = Replace(str_result, StringDecoder.DecodeString("", 58197), StringDecoder.DecodeString("", 62783))
                    ElseIf Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 61084) Then
                        str_result = Replace(str_result, StringDecoder.DecodeString("", 58197), StringDecoder.DecodeString("", 59993))
                    ElseIf Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 60246) Then
                        str_result = Replace(str_result, StringDecoder.DecodeString("", 58197), StringDecoder.DecodeString("", 61683))
                    ElseIf Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 58278) Then
                        str_result = Replace(str_result, StringDecoder.DecodeString("", 58197), StringDecoder.DecodeString("", 61333))
                    ElseIf Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 62026) Then
                        str_result = Replace(str_result, StringDecoder.DecodeString("", 58197), StringDecoder.DecodeString("", 61147))
                    Else
                        str_result = Replace(str_result, StringDecoder.DecodeString("", 58197), "")
                    End If

                    Overbaseamt = 0
                    Employeecodeval = 0
                    Rateamount = 0
                    ' A non-numeric rate leaves Rateamount at 0, so no amount is computed.
                    If IsNumeric(dr_REHours(StringDecoder.DecodeString("", 63539))) Then Rateamount = CDbl(dr_REHours(StringDecoder.DecodeString("", 63539)))

                    ' The check Int(Rateamount*100) > 0 rejects rates below 0.01 and negative
                    ' rates. CInt(x*100)/100 rounds to two decimals with half-to-even rounding.
                    ' For example, a rate of 12.345 over 90 minutes gives 1851.75, which CInt
                    ' makes 1852, so the amount is 18.52.
                    If Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 60944) And Int(Rateamount * 100) > 0 Then
                        Employeecodeval = CInt(Rateamount * 1 * 100) / 100
                    ElseIf Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 61084) And Int(Rateamount * 100) > 0 Then
                        Employeecodeval = CInt(Rateamount * (Minutesworked / 60) * 100) / 100
                    ElseIf Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 60246) Then
                    ElseIf Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 58278) And Int(Rateamount * 100) > 0 Then
                        ' This amount uses only the units added for this row, since Totalunits is
                        ' reset per row.
                        Employeecodeval = CInt(Rateamount * Totalunits * 100) / 100
                    ElseIf Convert.ToString(dr_REHours(StringDecoder.DecodeString("", 60974))) = StringDecoder.DecodeString("", 62026) And Int(Rateamount * 100) > 0 Then
                        Employeecodeval = CInt(Rateamount * (Totalunitminutes / 60) * 100) / 100
                    End If

                    ' The rate is shown rounded the same way, with the shared format string.
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 60583), (CInt(Rateamount * 100) / 100).ToString(StringDecoder.DecodeString("", 58454)))
                    str_result = Replace(str_result, StringDecoder.DecodeString("", 59655), Employeecodeval.ToString(StringDecoder.DecodeString("", 58454)))
                Next

                ' A group's output is appended only after all of its rows are rendered.
                resultpdf &= str_result

                ' Stopping here keeps the same filtered rows from being repeated for every group.
                If Len(strSearchPhrase) > 1 Then Exit For
            Next

            drs_REWages = Nothing
            clsEngine = Nothing

        Catch ex As Exception        'handle the exception & show message to user.
            ' Any failure, including a Substring with a negative length, shows Err.Description.
            ' The partial str_result of the failing group is dropped.
            MsgBox(StringDecoder.DecodeString("", 60686) & Err.Description)
        End Try
        Return resultpdf
    End Function

End Class
