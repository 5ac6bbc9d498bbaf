' Turns the search form's controls into a query string, runs it through SQL_Read_DataSet and fills
' ResultsGrid4 with the rows, with times adjusted for each row's time zone and the row count
' capped. RefreshResults first checks or clears the value boxes, then adds the date range,
' time-field condition, resource lists and extra account filter to the query, and wraps it in a
' SELECT DISTINCT TOP chosen by FilterComboBox2, with the count from TopCountText. The final query
' is kept in AppSettings.CurrentSql, and when _isDirty is set a stored query containing "[Row]" is
' reused as its prefix. Choosing "Sort On", or a query holding the placeholder token, starts a
' per-resource probing pass that builds the RESOURCE_ID list before the main query runs.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Web
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic
Imports System.CodeDom
Imports JallaTo

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A Search_Filter longer than two characters replaces the whole built query and disables
    ''' OptionsGroup2; shorter or empty input leaves the form-built query in use. The wait cursor
    ''' set here is reset to the arrow after the Try block.
    ''' </summary>
    Sub RefreshResults(Optional ByVal Search_Filter As String = "") 'Search Grid
        Me.Cursor = Cursors.WaitCursor
        Dim str, str_Start, str_End, Sql_Where, Search_Field As String
        Dim dr_Array() As DataRow
        ' CategoryCombo's text also supplies the TOP count through TopCountText and the row cap
        ' further down, so clearing it here changes both.
        If AppSettings.AllowEmptyValues Then CategoryCombo.Text = ""
        ' CategoryBox indexes 2, 4–7 and 19–21 need a numeric PathTextBox2 value, and anything
        ' else there is overwritten with "Invalid Option". Indexes 3, 8, 13, 14 and 18 take no
        ' value, so any text is cleared. Only the first matching branch runs, and other indexes
        ' leave the text as typed. For example, index 4 with "abc" becomes "Invalid Option", while
        ' "12" is kept.
        If CategoryBox.SelectedIndex = 2 And Not IsNumeric(PathTextBox2.Text) Then
            PathTextBox2.Text = "Invalid Option"
        ElseIf CategoryBox.SelectedIndex = 3 And Len(PathTextBox2.Text) > 0 Then
            PathTextBox2.Text = ""
        ElseIf CategoryBox.SelectedIndex = 4 And Not IsNumeric(PathTextBox2.Text) Then
            PathTextBox2.Text = "Invalid Option"
        ElseIf CategoryBox.SelectedIndex = 5 And Not IsNumeric(PathTextBox2.Text) Then
            PathTextBox2.Text = "Invalid Option"
        ElseIf CategoryBox.SelectedIndex = 6 And Not IsNumeric(PathTextBox2.Text) Then
            PathTextBox2.Text = "Invalid Option"
        ElseIf CategoryBox.SelectedIndex = 7 And Not IsNumeric(PathTextBox2.Text) Then
            PathTextBox2.Text = "Invalid Option"
        ElseIf CategoryBox.SelectedIndex = 8 And Len(PathTextBox2.Text) > 0 Then
            PathTextBox2.Text = ""
        ElseIf CategoryBox.SelectedIndex = 13 And Len(PathTextBox2.Text) > 0 Then
            PathTextBox2.Text = ""
        ElseIf CategoryBox.SelectedIndex = 14 And Len(PathTextBox2.Text) > 0 Then
            PathTextBox2.Text = ""
        ElseIf CategoryBox.SelectedIndex = 18 And Len(PathTextBox2.Text) > 0 Then
            PathTextBox2.Text = ""
        ElseIf CategoryBox.SelectedIndex = 19 And Not IsNumeric(PathTextBox2.Text) Then
            PathTextBox2.Text = "Invalid Option"
        ElseIf CategoryBox.SelectedIndex = 20 And Not IsNumeric(PathTextBox2.Text) Then
            PathTextBox2.Text = "Invalid Option"
        ElseIf CategoryBox.SelectedIndex = 21 And Not IsNumeric(PathTextBox2.Text) Then
            PathTextBox2.Text = "Invalid Option"
        End If

        ' Applies the same index rules as the CategoryBox block to DistrictCombo and
        ' KeywordTextBox.
        If DistrictCombo.SelectedIndex = 2 And Not IsNumeric(KeywordTextBox.Text) Then
            KeywordTextBox.Text = "Invalid Option"
        ElseIf DistrictCombo.SelectedIndex = 3 And Len(KeywordTextBox.Text) > 0 Then
            KeywordTextBox.Text = ""
        ElseIf DistrictCombo.SelectedIndex = 4 And Not IsNumeric(KeywordTextBox.Text) Then
            KeywordTextBox.Text = "Invalid Option"
        ElseIf DistrictCombo.SelectedIndex = 5 And Not IsNumeric(KeywordTextBox.Text) Then
            KeywordTextBox.Text = "Invalid Option"
        ElseIf DistrictCombo.SelectedIndex = 6 And Not IsNumeric(KeywordTextBox.Text) Then
            KeywordTextBox.Text = "Invalid Option"
        ElseIf DistrictCombo.SelectedIndex = 7 And Not IsNumeric(KeywordTextBox.Text) Then
            KeywordTextBox.Text = "Invalid Option"
        ElseIf DistrictCombo.SelectedIndex = 8 And Len(KeywordTextBox.Text) > 0 Then
            KeywordTextBox.Text = ""
        ElseIf DistrictCombo.SelectedIndex = 13 And Len(KeywordTextBox.Text) > 0 Then
            KeywordTextBox.Text = ""
        ElseIf DistrictCombo.SelectedIndex = 14 And Len(KeywordTextBox.Text) > 0 Then
            KeywordTextBox.Text = ""
        ElseIf DistrictCombo.SelectedIndex = 18 And Len(KeywordTextBox.Text) > 0 Then
            KeywordTextBox.Text = ""
        ElseIf DistrictCombo.SelectedIndex = 19 And Not IsNumeric(KeywordTextBox.Text) Then
            KeywordTextBox.Text = "Invalid Option"
        ElseIf DistrictCombo.SelectedIndex = 20 And Not IsNumeric(KeywordTextBox.Text) Then
            KeywordTextBox.Text = "Invalid Option"
        ElseIf DistrictCombo.SelectedIndex = 21 And Not IsNumeric(KeywordTextBox.Text) Then
            KeywordTextBox.Text = "Invalid Option"
        End If

        ' With EnableCheckBox checked, both picker days are compared inclusively as yyyy-MM-dd
        ' text. Otherwise the upper bound is the day after EndDatePicker with a strict "<", which
        ' takes in all of the end day.
        If EnableCheckBox.Checked Then
            str = "((] [EVENT_DATE] >= '" & StartDatePicker.Value.ToString("yyyy-MM-dd") & "' "
            str += "AND [EVENT_DATE] <= '" & EndDatePicker.Value.ToString("yyyy-MM-dd") & "') "
        Else
            str = "((] [EVENT_DATE] >= '" & StartDatePicker.Value.ToString("yyyy-MM-dd") & "') "
            str += "AND [EVENT_DATE] < '" & DateAdd(DateInterval.Day, 1, EndDatePicker.Value).ToString("yyyy-MM-dd") & "') "
        End If
        If Len(PathTextBox2.Text) >= 0 Or CategoryBox.SelectedIndex = 3 Or CategoryBox.SelectedIndex = 8 Or CategoryBox.SelectedIndex = 13 Or CategoryBox.SelectedIndex = 14 Or CategoryBox.SelectedIndex = 18 Then
            ' Time-field names come from BuildPrimaryFilter and BuildSecondaryFilter and are
            ' placed inside bracketed DatePart('h', …) expressions.
            str_Start = BuildPrimaryFilter()
            str_End = BuildSecondaryFilter()
            ' A filter result containing "[ALL]" has no single field to test, so [START_TIME] is
            ' used in its place.
            If str_Start.Contains("[ALL]") Then str_Start = "[START_TIME]"
            If str_End.Contains("[ALL]") Then str_End = "[START_TIME]"
            str += "AND NOT (IIF(ISNULL([" & str_Start & "]),'',CAST(DatePart('h',["
            If Len(KeywordTextBox.Text) >= 0 Or DistrictCombo.SelectedIndex = 3 Or DistrictCombo.SelectedIndex = 8 Or DistrictCombo.SelectedIndex = 13 Or DistrictCombo.SelectedIndex = 14 Or DistrictCombo.SelectedIndex = 18 Then
                ' Doubling "]" lets LanguageComboBox text sit inside a bracketed identifier
                ' without ending it early.
                str += LanguageComboBox.Text.Replace("]", "]]") & "]),'',CAST(DatePart('h',[" & str_End & ") "
            Else
                str += ") "
            End If
        End If

        ' Outside offline mode, results are limited to RESOURCE_ID values built from
        ' AppSettings.DisplayPage.
        If Not AppSettings.IsOffline Then
            str += "AND [RESOURCE_ID] IN (" & CStr(AppSettings.DisplayPage) & "" & CStr(AppSettings.DisplayPage) & ") "
        End If

        ' Holds only digits, or is empty, because TopCountText returns either a parsed integer or
        ' "".
        Dim Top_Count As String = TopCountText()
        ' FilterComboBox2's text decides how the base filter is wrapped. The date branches name
        ' the derived table from _eventRows at the selected index, and the remaining branches
        ' either close the wrapper or add resource conditions.
        If FilterComboBox2.Text = "Filter With" Or FilterComboBox2.Text = "Sort On" Then
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str
        ElseIf FilterComboBox2.Text = "Include Notes With" Then
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str & ") AS INCLUDE_NOTFLTR"
        ElseIf FilterComboBox2.Text = "Include Dates With" Then
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str & ") AS INCLUDE_DATE_" & CStr(_eventRows(FilterComboBox2.SelectedIndex)) & ") "
        ElseIf FilterComboBox2.Text = "Find Dates When" Then
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str & ") AS FIND_DATE_" & CStr(_eventRows(FilterComboBox2.SelectedIndex)) & ") "
        ElseIf FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") & " " Then
            Sql_Where = ""
            If ItemComboBox.SelectedIndex >= 0 Then
                ' Sql_Where gets a comma and the item value only when that value is positive. Zero
                ' or negative values leave it empty.
                If CInt(_itemValues(ItemComboBox.SelectedIndex)) > 0 Then Sql_Where = "," & Convert.ToString(_itemValues(ItemComboBox.SelectedIndex))
            End If
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str & ") AS " & Sql_Where & ") "
        ElseIf FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") & " " Then
            Sql_Where = ""
            If ItemComboBox.SelectedIndex >= 0 Then
                If CInt(_itemValues(ItemComboBox.SelectedIndex)) > 0 Then Sql_Where = "," & Convert.ToString(_itemValues(ItemComboBox.SelectedIndex))
            End If
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str & ") AS " & Sql_Where & ") "
        ElseIf FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") & " " Then
            Sql_Where = ""
            If ItemComboBox.SelectedIndex >= 0 Then
                If CInt(_itemValues(ItemComboBox.SelectedIndex)) > 0 Then Sql_Where = "," & Convert.ToString(_itemValues(ItemComboBox.SelectedIndex))
            End If
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str & ") AS " & Sql_Where & ") "
        ElseIf FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") & " " Then
            Sql_Where = ""
            If ItemComboBox.SelectedIndex >= 0 Then
                If CInt(_itemValues(ItemComboBox.SelectedIndex)) > 0 Then Sql_Where = "," & Convert.ToString(_itemValues(ItemComboBox.SelectedIndex))
            End If
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str & ") AS " & Sql_Where & ") "
        ElseIf FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") & " " Then
            Sql_Where = ""
            If ItemComboBox.SelectedIndex >= 0 Then
                If CInt(_itemValues(ItemComboBox.SelectedIndex)) > 0 Then Sql_Where = "," & Convert.ToString(_itemValues(ItemComboBox.SelectedIndex))
            End If
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str & ") AS " & Sql_Where & ") "
        ElseIf FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") Then
            Search_Field = "[RESOURCE_NO]"
            If Len(Filter_Resource_SQL) > 1 Then
                For Each item In Filter_Resource_SQL.Split(","c)
                    If IsNumeric(item) Then
                        If Not Search_Field.Contains("," & item & ",") Then
                            Search_Field += "," & item & ","
                        End If
                    End If
                Next
            End If
            Search_Field = Search_Field.Substring(0, Len(Search_Field) - 3) & ") "
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str & "AND [RESOURCE_ID] IN (" & Search_Field & ") "
        Else
            str = "SELECT DISTINCT TOP  " & Top_Count & " * FROM (" & str
        End If
        ' When nothing is selected, the first item is chosen so that the comparisons below read a
        ' real entry.
        If FilterComboBox2.SelectedIndex < 0 Then FilterComboBox2.SelectedIndex = 0
        If FilterComboBox2.Text <> "" And FilterComboBox2.Text <> "Filter With" And FilterComboBox2.Text <> "Include Notes With" And
            FilterComboBox2.Text <> "Include Dates With" And FilterComboBox2.Text <> "Find Dates When" And FilterComboBox2.Text <> "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") Then
            ' The "_Base)" alias is added only when the _eventRows entry for the current selection
            ' is a positive number.
            If CInt(_eventRows(FilterComboBox2.SelectedIndex)) > 0 Then
                If DetailCombo.SelectedIndex = 0 Then
                    str += " AS " & Convert.ToString(_eventRows(FilterComboBox2.SelectedIndex)) & "_Base)"
                Else
                    str += " AS " & Convert.ToString(_eventRows(FilterComboBox2.SelectedIndex)) & "_Base)"
                End If
            End If
        End If
        ' Likewise defaults ItemComboBox to its first entry before its text is tested.
        If ItemComboBox.SelectedIndex < 0 Then ItemComboBox.SelectedIndex = 0
        If (ItemComboBox.Text <> "" And ItemComboBox.Text <> "Filter With" And
            ItemComboBox.Text <> "Include Notes With" And ItemComboBox.Text <> "Include Dates With") Then
            If (FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") & " " Or
            FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") & " " Or
            FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") & " " Or
            FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") & " " Or
            FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "") & " " Or
            FilterComboBox2.Text = "" Or FilterComboBox2.Text = "Filter With" Or
            FilterComboBox2.Text = "Include Notes With" Or FilterComboBox2.Text = "Include Dates With" Or
            FilterComboBox2.Text = "Find Dates When" Or
            FilterComboBox2.Text = "Search Appt Subject Field For" & AppSettings.FormatText("51", "1", "", "", "")) Then
                If DetailCombo.SelectedIndex = 0 Then
                    str += " AS " & Convert.ToString(_itemValues(ItemComboBox.SelectedIndex)) & "_Base)"
                Else
                    str += " AS " & Convert.ToString(_itemValues(ItemComboBox.SelectedIndex)) & "_Base)"
                End If
            End If
            If DetailCombo.SelectedIndex = 0 Then
                str += " AS " & Convert.ToString(_itemValues(ItemComboBox.SelectedIndex)) & "_Base)"
            Else
                str += " AS " & Convert.ToString(_itemValues(ItemComboBox.SelectedIndex)) & "_Base)"
            End If
        End If

        ' When an advanced selection is pending, the positive numeric values in the first column
        ' of DetailsGrid become a RESOURCE_ID IN list, with repeats skipped through the same
        ' comma-wrapped check.
        If _advancedPending Then
            Search_Field = "[RESOURCE_NO]"
            For Each row As DataGridViewRow In DetailsGrid.Rows
                If (IsNumeric(row.Cells(0).Value)) Then
                    If CInt(row.Cells(0).Value) > 0 Then
                        If Not Search_Field.Contains("," & CStr(row.Cells(0).Value) & ",") Then
                            Search_Field += "," & CStr(row.Cells(0).Value) & ","
                        End If
                    End If
                End If
            Next
            Search_Field = Search_Field.Substring(0, Len(Search_Field) - 3) & ") "
            str += "AND [RESOURCE_ID] IN (" & Search_Field & ") "
        End If
        ' A clean form discards the stored query. A dirty one reuses a stored query that contains
        ' "[Row]" and appends the text found after "[Row]" in the new one. If the new text has no
        ' "[Row]", IndexOf gives -1 and the substring starts at index 4.
        If Not _isDirty Then
            AppSettings.CurrentSql = ""
        Else
            If AppSettings.CurrentSql.Contains("[Row]") Then str = AppSettings.CurrentSql & "AND [RESOURCE_ID] IN (" & str.Substring(str.IndexOf("[Row]") + 5)
        End If
        ' The grid and _dataSet are emptied before the query runs, so a failure leaves only the
        ' error row added in the Catch.
        ResultsGrid4.Rows.Clear()
        _dataSet = Nothing
        ' An ExtraFilter longer than two characters adds a LIKE '%…%' match on Account_Filter
        ' using text from JoinColumnValues. A leading "|" also adds a LEFT JOIN to RESOURCES, and
        ' without it only the AND condition is added.
        If Len(AppSettings.ExtraFilter) > 2 And Len(str) > 1 Then
            If AppSettings.ExtraFilter.Substring(0, 1) = "|" Then
                str = str & " LEFT JOIN [RESOURCES] ON [RESOURCES].[_RESOURCE_No_] = [ALL_APPOINTMENTS_VIEW].[RESOURCE_ID] AND [RESOURCES].[Account_Filter] LIKE '%" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & "%'"
            Else
                str = str & " AND [RESOURCES].[Account_Filter] LIKE '%" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & "%'"
            End If
        End If
        If Len(Search_Filter) > 2 Then
            OptionsGroup2.Enabled = False
            AppSettings.IniValue("", "") = "Invalid Option"
            str = Search_Filter
        Else
            OptionsGroup2.Enabled = True
        End If
        ' The query is stored before WITH(NOLOCK) is stripped, so CurrentSql keeps the hint text
        ' even when Using_SQL_Server removes it from the query that runs.
        AppSettings.CurrentSql = str
        If Using_SQL_Server Then str = str.Replace("WITH(NOLOCK)", "")

        Try
            ' str_End starts as "Empty" so the IN list built below is never blank, even when no
            ' probe returns a row.
            str_End = "Empty"
            ' Each RESOURCES row gets its own subquery, with the placeholder replaced by that
            ' resource number in brackets. Every resulting row then drives a probe query, and the
            ' resource numbers whose probe returns data are collected in str_End.
            If FilterComboBox2.Text = "Sort On" Or str.Contains("[REPLACE_THIS_NON_UNIQUE_STRING]") Then
                str_Start = ""
                Dim gf, gs, t As DataSet

                gf = SQL_Read_DataSet("SELECT * from [RESOURCES]", Nothing, False, False, False, False)
                Dim drgf As DataRow() = gf.Tables(0).Select("", "")

                For Each rw In drgf
                    Dim Subquery = str.Replace("[REPLACE_THIS_NON_UNIQUE_STRING]", "[" & CStr(rw("_RESOURCE_No_")) & "]")

                    gs = SQL_Read_DataSet(Subquery, Nothing, False, False, False, False)
                    Dim dr_2 As DataRow() = gs.Tables(0).Select("", "")
                    For Each xv In dr_2
                        str_Start = "SELECT '" & CStr(xv("_RESOURCE_No_")) & "' AS [RESOURCE_NO], '" & CStr(rw("_RESOURCE_No_")) & "" & CDate(xv("END_DT_TM")).ToString("yyyy-MM-dd") & "' AS [START_TIME], '" &
                                        CDate(xv("START_DT_TM")).ToString("yyyy-MM-dd") & "WITH(NOLOCK)"

                        If Using_SQL_Server Then str_Start = str_Start.Replace("WITH(NOLOCK)", "")

                        t = SQL_Read_DataSet(str_Start, Nothing, False, False, False, False)
                        ' GetUpperBound(0) is -1 for an empty array, so this is true only when the
                        ' probe returned at least one row.
                        If t.Tables(0).Select().GetUpperBound(0) >= 0 Then
                            ' Wrapping both the list and the candidate in commas stops partial
                            ' matches, so resource 1 is not seen as present in ",12".
                            If Not ("," & str_End & ",").Contains("," & CStr(xv("_RESOURCE_No_")) & ",") Then
                                str_End += "," & CStr(xv("_RESOURCE_No_"))
                            End If
                        End If
                    Next
                Next
                t = Nothing
                gs = Nothing
                gf = Nothing
                ' The placeholder is put back into the stored query so that a later refresh can
                ' repeat the per-resource pass. The query that runs gets the collected IN list in
                ' its place.
                If Not str.Contains("[REPLACE_THIS_NON_UNIQUE_STRING]") Then str += "[REPLACE_THIS_NON_UNIQUE_STRING]"
                AppSettings.CurrentSql = str
                str = str.Replace("[REPLACE_THIS_NON_UNIQUE_STRING]", "AND [RESOURCE_ID] IN (" & str_End & ") ")
            End If

            ' UCase makes the DISTINCT check case-insensitive. Queries without DISTINCT, such as a
            ' caller-supplied Search_Filter, get the CROSS JOIN appended.
            If Not UCase(str).Contains("DISTINCT") Then str += " CROSS JOIN [Translated_Site_Labels_View] "
            _dataSet = SQL_Read_DataSet(str, Nothing, False, False, False, False)
            ' DataTable.Select with no filter returns all rows, ordered here by WHO_ID ascending.
            dr_Array = _dataSet.Tables(0).Select("", "[WHO_ID] ASC")
            Dim Ap_Tm As String
            Ap_Tm = ""
            If dr_Array.GetUpperBound(0) >= 0 Then
                For Each dr In dr_Array
                    ' The colour text, "Red" for allocated rows and "Black" otherwise, is passed
                    ' as the next-to-last cell of each grid row.
                    If CStr(dr("ALLOCATED")) = "Yes" Then Ap_Tm = "Red" Else Ap_Tm = "Black"
                    ' The adjusted times are written back into the DataRow, so _dataSet holds the
                    ' converted values as well as the grid.
                    dr("START_DT_TM") = AppSettings.AdjustForTimeZone(CDate(dr("START_DT_TM")), CStr(dr("TZ_OFFSET")), True, True, False, True, False)
                    dr("END_DT_TM") = AppSettings.AdjustForTimeZone(CDate(dr("END_DT_TM")), CStr(dr("TZ_OFFSET")), True, True, False, True, False)
                    ' The length check makes sure index 24 exists. A "c" there blanks UNIQUE_ID
                    ' before it is displayed.
                    If Len(AppSettings.Comment) > 24 Then If AppSettings.Comment.Substring(24, 1) = "c" Then dr("UNIQUE_ID") = ""
                    ResultsGrid4.Rows.Add(dr("_RESOURCE_No_"), AppSettings.CleanValue(CStr(dr("WHO_ID"))), dr("ACTIVITY_ID"), CDate(dr("START_DT_TM")),
                                        CDate(dr("END_DT_TM")), AppSettings.CleanValue(CStr(dr("UNIQUE_ID"))), AppSettings.NormalizeSegments(AppSettings.CleanValue(CStr(dr("NOTES_ID"))), False), dr("WHO_STATUS"),
                                               dr("CUST_TEXT_01"), dr("CUST_TEXT_02"), dr("CUST_TEXT_03"), dr("CUST_TEXT_04"), dr("CUST_TEXT_05"), Ap_Tm, dr("TZ_OFFSET"))
                    ' The loop stops once the grid holds as many rows as CategoryCombo specifies.
                    ' With a cap of 100, it exits after the 100th row.
                    If ResultsGrid4.Rows.Count >= CInt(CategoryCombo.Text) Then Exit For
                Next
                ' At the cap, a marker row is added, so 100 data rows become 101 grid rows.
                ' TipDialog is shown only when LoadEntry returns a positive value, and it is
                ' disposed either way.
                If ResultsGrid4.Rows.Count >= CInt(CategoryCombo.Text) Then
                    ResultsGrid4.Rows.Add(0, "MAXIMUM ROWS REACHED:" & CategoryCombo.Text & ") ")
                    Dim tip As New TipDialog()
                    If tip.LoadEntry(4, "", CategoryCombo.Text) > 0 Then tip.ShowDialog()
                    tip.Dispose()
                End If
                ColorResultRows()
            End If
            ' RowCount includes the marker row when the cap was reached.
            If ResultsGrid4.Rows.Count > 0 Then
                StatusLabel4.Text = CStr(ResultsGrid4.RowCount) & "]),'',CAST(DatePart('h',[" & AppSettings.FormatText("18", "1", "", "", "")
            Else
                StatusLabel4.Text = AppSettings.FormatText("10", "1", "", "", "") & "]),'',CAST(DatePart('h',[" & AppSettings.FormatText("18", "1", "", "", "")
            End If
        Catch
            ' Any error in querying or filling the grid rebuilds the columns, shows a single
            ' failure row and reports Err.Description.
            BuildResultColumns3()
            ResultsGrid4.Rows.Add(0, "Failed to display data")
            MsgBox("ERROR: Please chage the filters you have set. " & Err.Description)
        Finally
        End Try
        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Returns the CategoryCombo text as a whole number, or an empty string when it does not parse.
    ''' For example, " 250 " gives "250", because Integer.TryParse allows surrounding spaces, while
    ''' "abc" gives "".
    ''' </summary>
    Private Function TopCountText() As String
        Dim n As Integer
        If Integer.TryParse(CategoryCombo.Text, n) Then Return CStr(n)
        Return ""
    End Function
End Class
