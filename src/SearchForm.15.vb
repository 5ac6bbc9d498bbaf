' Builds a SQL query from the search form's controls, runs it, and fills DetailsGrid with the
' result. LoadSchedule assembles the query text, or takes the one-shot _lastUserSearch instead. It
' appends the AppSettings.ExtraFilter condition, reads a DataSet through modSQL, and adds one grid
' row per data row up to the limit typed in CategoryCombo. Every free-text value that goes into a
' quoted part of the query passes through EscapeSql first. The query fragments come from
' StringDecoder.DecodeString, so the exact SQL can only be read at run time.
Imports JallaTo

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole result list, so it can be called repeatedly. It reads CategoryCombo,
    ''' FilterComboBox, TypeComboBox, FilterBox, FormatCombo, ThemeComboBox, ModeComboBox,
    ''' PathTextBox, LocaleComboBox and SearchTextBox, and may write corrected text back into
    ''' FilterBox and PathTextBox.
    ''' </summary>
    Public Sub LoadSchedule()
        ' The wait cursor is set back to the arrow at the end of the method, after both the normal
        ' path and the Catch path.
        Me.Cursor = Cursors.WaitCursor
        Dim iLimit As Integer
        ' If parsing fails, iLimit keeps 0. NumberStyles.Any accepts group separators, so "1,000"
        ' in a culture that uses commas gives 1000. That number is then written into the query in
        ' invariant form as "1000".
        Integer.TryParse(Me.CategoryCombo.Text, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, iLimit)
        Dim sSQL As String = StringDecoder.DecodeString("", 63206) & iLimit.ToString(Globalization.CultureInfo.InvariantCulture) & StringDecoder.DecodeString("", 63522)
        Dim sList, sField, sNumField, sIds As String
        Dim arr As DataRow()
        Dim dr As DataRow
        ' _lastUserSearch works as a one-shot override. When it is set, it replaces every
        ' control-based criterion and is cleared at once, so the next call builds the query from
        ' the controls again. ExtraFilter is still appended below in both cases.
        If Len(_lastUserSearch) > 0 Then
            sSQL = _lastUserSearch
            _lastUserSearch = ""
        Else
            If Me.FilterComboBox.SelectedIndex >= 0 Then
                ' _expenseRows is indexed with the same position as FilterComboBox. A stored value
                ' greater than zero adds a restriction on that value, and zero or less adds
                ' nothing.
                If CInt(Me._expenseRows(Me.FilterComboBox.SelectedIndex)) > 0 Then sSQL = sSQL & StringDecoder.DecodeString("", 59975) & CStr(Me._expenseRows(Me.FilterComboBox.SelectedIndex)) & StringDecoder.DecodeString("", 58839)
            End If
            ' The default text and numeric column fragments are used unless TypeComboBox index 1
            ' is selected. Index 1 switches both fragments together.
            sField = StringDecoder.DecodeString("", 60575)
            If Me.TypeComboBox.SelectedIndex = 1 Then sField = StringDecoder.DecodeString("", 57938)
            sNumField = StringDecoder.DecodeString("", 60276)
            If Me.TypeComboBox.SelectedIndex = 1 Then sNumField = StringDecoder.DecodeString("", 62564)
            ' When FilterBox equals the fragment 60391, the whole FormatCombo block is skipped and
            ' fragment 61338 is appended instead.
            If Me.FilterBox.Text <> StringDecoder.DecodeString("", 60391) Then
                If Me.FormatCombo.SelectedIndex = 0 Then
                    ' The text is escaped first, and only then is fragment 60391 replaced with
                    ' 59942. Because of this order, the inserted replacement is never passed
                    ' through EscapeSql itself.
                    sSQL = sSQL & StringDecoder.DecodeString("", 57504) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 1 Then
                    ' In numeric mode, a blank or non-numeric FilterBox is overwritten with
                    ' fragment 60944. The corrected value is written back into the box, so the
                    ' user sees what was searched.
                    If Me.FilterBox.Text = "" Or Not IsNumeric(Me.FilterBox.Text) Then Me.FilterBox.Text = StringDecoder.DecodeString("", 60944)
                    ' The numeric value is not quoted through EscapeSql. Only fragment 60391 is
                    ' stripped from it, and IsNumeric on the line above gates what reaches this
                    ' point.
                    sSQL = sSQL & StringDecoder.DecodeString("", 63527) & sNumField & StringDecoder.DecodeString("", 61491) & Me.FilterBox.Text.Replace(StringDecoder.DecodeString("", 60391), "")
                ElseIf Me.FormatCombo.SelectedIndex = 2 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 62212) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 3 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 61327) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 4 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 62042) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 5 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 62182) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 6 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 59644) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 7 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 62096) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 8 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 61999) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 9 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 63251) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 10 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 59690) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 11 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 63465) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 12 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 61155) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 13 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 61327) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 61914)
                ElseIf Me.FormatCombo.SelectedIndex = 14 Then
                    ' Index 14 joins the field and value with different fragments (60873 and
                    ' 60585) from indices 0 to 13. A FormatCombo index outside 0 to 14, such as -1
                    ' for no selection, appends nothing.
                    sSQL = sSQL & StringDecoder.DecodeString("", 61722) & sField & StringDecoder.DecodeString("", 60873) & EscapeSql(Me.FilterBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 60585)
                End If
            Else
                sSQL = sSQL & StringDecoder.DecodeString("", 61338)
            End If
            ' ThemeComboBox index 0 selects one fixed fragment. Every other index, including -1,
            ' selects the other.
            If Me.ThemeComboBox.SelectedIndex = 0 Then
                sSQL = sSQL & StringDecoder.DecodeString("", 61648)
            Else
                sSQL = sSQL & StringDecoder.DecodeString("", 60859)
            End If
            ' The second criterion repeats the first one's structure, with ModeComboBox choosing
            ' the fields, PathTextBox giving the value and LocaleComboBox choosing the comparison.
            ' sField and sNumField are reassigned here, so the first criterion's choice does not
            ' carry over.
            sField = StringDecoder.DecodeString("", 60575)
            If Me.ModeComboBox.SelectedIndex = 1 Then sField = StringDecoder.DecodeString("", 57938)
            sNumField = StringDecoder.DecodeString("", 60276)
            If Me.ModeComboBox.SelectedIndex = 1 Then sNumField = StringDecoder.DecodeString("", 62564)
            If Me.PathTextBox.Text <> StringDecoder.DecodeString("", 60391) Then
                If Me.LocaleComboBox.SelectedIndex = 0 Then
                    ' Text comparisons in this second group close with fragment 57473 rather than
                    ' 61914.
                    sSQL = sSQL & StringDecoder.DecodeString("", 63612) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 1 Then
                    ' As in the first group, a blank or non-numeric PathTextBox is replaced with
                    ' fragment 60944 before it is used.
                    If Me.PathTextBox.Text = "" Or Not IsNumeric(Me.PathTextBox.Text) Then Me.PathTextBox.Text = StringDecoder.DecodeString("", 60944)
                    ' Unlike the first group's numeric branch, this one also appends closing
                    ' fragment 59505 after the number.
                    sSQL = sSQL & StringDecoder.DecodeString("", 60162) & sNumField & StringDecoder.DecodeString("", 61491) & Me.PathTextBox.Text.Replace(StringDecoder.DecodeString("", 60391), "") & StringDecoder.DecodeString("", 59505)
                ElseIf Me.LocaleComboBox.SelectedIndex = 2 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 59607) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 3 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 59925) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 4 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 62220) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 5 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 59646) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 6 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 58459) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 7 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 63396) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 8 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 58842) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 9 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 60034) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 10 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 60473) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 11 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 62120) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 12 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 57367) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 13 Then
                    sSQL = sSQL & StringDecoder.DecodeString("", 59925) & sField & StringDecoder.DecodeString("", 59592) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 57473)
                ElseIf Me.LocaleComboBox.SelectedIndex = 14 Then
                    ' Index 14 again uses the alternative join fragment 60873, here closed with
                    ' 60410.
                    sSQL = sSQL & StringDecoder.DecodeString("", 60194) & sField & StringDecoder.DecodeString("", 60873) & EscapeSql(Me.PathTextBox.Text).Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 60410)
                End If
            Else
                ' This fragment is appended when PathTextBox equals fragment 60391, in place of
                ' any LocaleComboBox comparison.
                sSQL = sSQL & StringDecoder.DecodeString("", 61175)
            End If
            ' Input of length 0 or 1 is ignored, so a single-digit id such as "7" adds no id
            ' criterion.
            If Len(Me.SearchTextBox.Text) > 1 Then
                ' Each comma-separated numeric piece adds its own clause. For "12", the comma
                ' split gives "12", which adds a clause; the semicolon split below also gives
                ' "12", which goes into sIds.
                For Each sItem As String In Me.SearchTextBox.Text.Split(","c)
                    If IsNumeric(sItem) Then sSQL = sSQL & StringDecoder.DecodeString("", 61515) & sItem & StringDecoder.DecodeString("", 58919)
                Next
                sIds = ""
                ' For "5;7", the comma split gives the single piece "5;7", which is not numeric
                ' and is skipped. The semicolon split gives 5 and 7, and each is wrapped between
                ' fragments 63001 and 58919 in sIds.
                For Each sId As String In Me.SearchTextBox.Text.Split(";"c)
                    If IsNumeric(sId) Then sIds = sIds & StringDecoder.DecodeString("", 63001) & sId & StringDecoder.DecodeString("", 58919)
                Next
                ' Substring(3) cuts the first three characters, which come from the fragment
                ' placed before the first id. The rest of the joined id list is wrapped between
                ' fragments 61115 and 59505.
                If Len(sIds) > 1 Then sSQL = sSQL & StringDecoder.DecodeString("", 61115) & sIds.Substring(3) & StringDecoder.DecodeString("", 59505)
            End If
        End If
        ' ExtraFilter must be longer than two characters to take part. Its first character decides
        ' the form: with marker 59082, the text after that character is passed to JoinColumnValues
        ' with True.
        If Len(AppSettings.ExtraFilter) > 2 Then
            If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530) Then
            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                sSQL = sSQL & StringDecoder.DecodeString("", 60368) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), True) & StringDecoder.DecodeString("", 59505)
            Else
                ' Any other first character passes the full ExtraFilter text with False.
                sSQL = sSQL & StringDecoder.DecodeString("", 61255) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
            End If
        End If

        ' The grid and the previous DataSet are cleared before the query runs. A failing query
        ' therefore leaves only the error row added in Catch.
        Me.DetailsGrid.Rows.Clear()
        _entryTable = Nothing
        sList = ""
        Try
            ' Any exception from reading, selecting or filling rows is caught below. The grid rows
            ' added before the failure stay in place.
            _entryTable = modSQL.SQL_Read_DataSet(sSQL, Nothing, False, False, False, False)
            ' An empty filter string selects every row, sorted by column 58281. That same column
            ' is the first cell of each grid row.
            arr = _entryTable.Tables(0).Select("", StringDecoder.DecodeString("", 58281))
            ' GetUpperBound(0) is -1 for an empty result, so no rows, marker or sort follow.
            If arr.GetUpperBound(0) >= 0 Then
                For Each dr In arr
                    sList = ""
                    ' Nine columns are each added to the combined list only when their CStr text
                    ' is non-empty. Each value is cleaned through AppSettings.CleanValue and
                    ' followed by separator fragment 57628.
                    If Len(CStr(dr.Item(StringDecoder.DecodeString("", 62508)))) > 0 Then sList = sList & AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 62508)))) & StringDecoder.DecodeString("", 57628)
                    If Len(CStr(dr.Item(StringDecoder.DecodeString("", 58488)))) > 0 Then sList = sList & AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 58488)))) & StringDecoder.DecodeString("", 57628)
                    If Len(CStr(dr.Item(StringDecoder.DecodeString("", 59205)))) > 0 Then sList = sList & AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 59205)))) & StringDecoder.DecodeString("", 57628)
                    If Len(CStr(dr.Item(StringDecoder.DecodeString("", 62828)))) > 0 Then sList = sList & AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 62828)))) & StringDecoder.DecodeString("", 57628)
                    If Len(CStr(dr.Item(StringDecoder.DecodeString("", 58466)))) > 0 Then sList = sList & AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 58466)))) & StringDecoder.DecodeString("", 57628)
                    If Len(CStr(dr.Item(StringDecoder.DecodeString("", 59435)))) > 0 Then sList = sList & AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 59435)))) & StringDecoder.DecodeString("", 57628)
                    If Len(CStr(dr.Item(StringDecoder.DecodeString("", 61322)))) > 0 Then sList = sList & AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 61322)))) & StringDecoder.DecodeString("", 57628)
                    If Len(CStr(dr.Item(StringDecoder.DecodeString("", 57739)))) > 0 Then sList = sList & AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 57739)))) & StringDecoder.DecodeString("", 57628)
                    If Len(CStr(dr.Item(StringDecoder.DecodeString("", 57814)))) > 0 Then sList = sList & AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 57814)))) & StringDecoder.DecodeString("", 57628)
                    ' Two characters are cut from the end, where the last appended separator sits.
                    ' When no column had a value, the list is shorter than two characters and
                    ' stays empty.
                    If Len(sList) >= 2 Then sList = sList.Substring(0, Len(sList) - 2)
                    ' Each grid row gets nine cells in this order: the sort column, a cleaned
                    ' value, a raw value, the combined list, a cleaned value, three raw values and
                    ' a cleaned value.
                    Me.DetailsGrid.Rows.Add(dr.Item(StringDecoder.DecodeString("", 58281)), AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 61316)))), dr.Item(StringDecoder.DecodeString("", 63501)), sList, AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 60832)))), dr.Item(StringDecoder.DecodeString("", 59709)), dr.Item(StringDecoder.DecodeString("", 59174)), dr.Item(StringDecoder.DecodeString("", 61444)), AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 60611)))))
                    ' The grid was cleared first, so Rows.Count equals the rows added so far. With
                    ' CategoryCombo "100", the loop stops after the 100th row.
                    If Me.DetailsGrid.Rows.Count >= CInt(Me.CategoryCombo.Text) Then Exit For
                Next
                ' When the limit was reached, one more row is added with id 0, which makes 101
                ' rows for a limit of 100. A tip dialog then opens, but only if LoadEntry returns
                ' a positive value.
                If Me.DetailsGrid.Rows.Count >= CInt(Me.CategoryCombo.Text) Then
                    Me.DetailsGrid.Rows.Add(0, StringDecoder.DecodeString("", 58938) & Me.CategoryCombo.Text & StringDecoder.DecodeString("", 59505))
                    Dim fTip As New TipDialog
                    If fTip.LoadEntry(4, "", Me.CategoryCombo.Text) > 0 Then fTip.ShowDialog()
                    ' The dialog is disposed whether or not it was shown.
                    fTip.Dispose()
                End If
                ' The sort is on the second column, so the limit marker row is sorted by its text
                ' together with the data rows.
                Me.DetailsGrid.Sort(Me.DetailsGrid.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            End If
            ' The row count includes the limit marker row when one was added.
            If Me.DetailsGrid.Rows.Count > 0 Then
                Me.ColorSecondaryRows()
                ' The status shows the grid's row count, a separator fragment and a formatted text
                ' item.
                Me.StatusLabel4.Text = Me.DetailsGrid.RowCount & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 63461), StringDecoder.DecodeString("", 58361), "", "", "")
            Else
                ' When the grid is empty, the formatted text from fragments 57891 and 57523 takes
                ' the place of the count.
                Me.StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 63461), StringDecoder.DecodeString("", 58361), "", "", "")
            End If
        Catch ex As Exception
            ' Err.Description in the message box below is set from the exception caught here. The
            ' row with id 0 gives the empty grid a visible failure entry.
            Me.DetailsGrid.Rows.Add(0, "There was a problem with the search query")
            MsgBox("There was a problem with the search query: " & Err.Description)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Nothing is returned as Nothing, so the calls above rely on .Text never being Nothing.
    ''' </summary>
    Private Shared Function EscapeSql(ByVal sValue As String) As String
        If sValue Is Nothing Then Return sValue
        ' Backslashes are doubled first, then single quotes. For example, O'Brien\x becomes
        ' O''Brien\\x.
        Return sValue.Replace("\", "\\").Replace("'", "''")
    End Function

End Class
