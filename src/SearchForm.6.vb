' Keeps a tabbed edit form's tabs, buttons and title in step with the selected tab, and fills a
' filter combo box with fixed category entries followed by employee names read from tblemployee. A
' click on the tab control checks for a negative sentinel in _selectedId, warns, enables and
' selects the tab tied to that value, then calls RefreshTabState. RefreshTabState resets the
' buttons, sets the title and, when reload is requested and _selectedId is negative, runs the
' loader for the selected tab index. LoadValues fills FilterComboBox2.Items and _eventRows
' together, so on the success path index i in one matches index i in the other.
#Region "Imports"
Imports JallaTo
#End Region


Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only four values of _selectedId show a warning: -1 selects tab 1, -2 tab 0, -5 tab 4 and -6
    ''' tab 5. Any other value, including every non-negative one, skips straight to the refresh.
    ''' </summary>
    Private Sub OnSearchClick2(ByVal sender As Object, ByVal e As EventArgs) Handles MainTabs.Click
        If _selectedId = -1 Then
            Dim result As MsgBoxResult = MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("Please save first.", 60142), StringDecoder.DecodeString("Warning", 63471), "", "", ""), MsgBoxStyle.Information)
            ' The target tab is enabled before it is selected so the user lands on a usable page.
            AdvancedTab.Enabled = True
            MainTabs.SelectedIndex = 1
        ElseIf _selectedId = -2 Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("Please save first.", 57679), StringDecoder.DecodeString("Warning", 57646), "", "", ""), MsgBoxStyle.Information)
            SearchTab.Enabled = True
            MainTabs.SelectedIndex = 0
        ElseIf _selectedId = -5 Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("Please save first.", 58146), StringDecoder.DecodeString("Warning", 61311), "", "", ""), MsgBoxStyle.Information)
            ResultsTab.Enabled = True
            MainTabs.SelectedIndex = 4
        ElseIf _selectedId = -6 Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("Please save first.", 61944), StringDecoder.DecodeString("Warning", 61566), "", "", ""), MsgBoxStyle.Information)
            FifthTab.Enabled = True
            MainTabs.SelectedIndex = 5
        End If
        ' This runs on every click with reload True, so the loader for the newly selected tab also
        ' runs whenever _selectedId is still negative.
        Call RefreshTabState(True)
    End Sub

    Private Sub RefreshTabState(ByVal reload As Boolean)
        ' All three controls are switched off first, so only tab 0 turns them back on and every
        ' other tab leaves them disabled.
        Me.DeleteButton2.Enabled = False
        Me.SecondStepButton.Enabled = False
        Me.ConfirmCheckBox.Enabled = False

        ' The title is a decoded prefix followed by the caption of the selected tab, so it changes
        ' on every switch.
        Me.Text = StringDecoder.DecodeString("Edit Holiday/Event - ", 60924) & MainTabs.SelectedTab.Text
        StatusLabel4.Text = ""
        If MainTabs.SelectedIndex = 0 Then
            DeleteButton2.Enabled = True
            SecondStepButton.Enabled = True
            ConfirmCheckBox.Enabled = True
        ElseIf MainTabs.SelectedIndex = 1 Then
            ' The non-short-circuit And evaluates both tests, and both must hold. With _selectedId
            ' = 3 or reload False nothing loads, and tab 0 has no loader at all.
            If _selectedId < 0 And reload = True Then
                LoadSchedule()
            End If
        ElseIf MainTabs.SelectedIndex = 2 Then
            If _selectedId < 0 And reload = True Then
                RunSearch2()
            End If
        ElseIf MainTabs.SelectedIndex = 3 Then
            If _selectedId < 0 And reload = True Then
                RunSearch()
            End If
        ElseIf MainTabs.SelectedIndex = 4 Then
            If _selectedId < 0 And reload = True Then
                AppHelpers()
            End If
        ElseIf MainTabs.SelectedIndex = 5 Then
            If _selectedId < 0 And reload = True Then
                LoadResults()
            End If
        ElseIf MainTabs.SelectedIndex = 6 Then
            If _selectedId < 0 And reload = True Then
                ResetFilters()
            End If
        End If

    End Sub



    ''' <summary>
    ''' Leaving minId at its default of 0 means the un_id lower bound at the end is never applied.
    ''' </summary>
    Private Sub LoadValues(Optional ByVal minId As Integer = 0)
        ' Both lists are cleared together because later code depends on their indexes lining up.
        Me.FilterComboBox2.Items.Clear()
        Me._eventRows.Clear()
        ' Nine fixed entries come first, and each is paired with the same placeholder in
        ' _eventRows, so indexes 0 to 8 carry no employee id.
        Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("--As Vacation Time--", 60391))
        Me._eventRows.Add(StringDecoder.DecodeString("", 60944))
        Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("--As Programming Time--", 58176))
        Me._eventRows.Add(StringDecoder.DecodeString("", 60944))
        ' The same label expression is rebuilt in the comparison below, so any change to a label
        ' here must also be made there.
        Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("Skill Based", 59093), StringDecoder.DecodeString("Scheduling Needs", 61170), "", "", "") & "")
        Me._eventRows.Add(StringDecoder.DecodeString("", 60944))
        Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("--As Meeting--", 60961))
        Me._eventRows.Add(StringDecoder.DecodeString("", 60944))
        Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 60226), StringDecoder.DecodeString("", 61857), "", "", "") & "")
        Me._eventRows.Add(StringDecoder.DecodeString("", 60944))
        Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("Fixed", 59890), StringDecoder.DecodeString("Lunch", 63717), "", "", "") & "")
        Me._eventRows.Add(StringDecoder.DecodeString("", 60944))
        Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("Flex", 62090), StringDecoder.DecodeString("Lunches", 62768), "", "", "") & "")
        Me._eventRows.Add(StringDecoder.DecodeString("", 60944))
        Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("Outbound", 62254), StringDecoder.DecodeString("Sequential", 62142), "", "", "") & "")
        Me._eventRows.Add(StringDecoder.DecodeString("", 60944))
        Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("OVERRIDE", 61244), StringDecoder.DecodeString("Times", 58508), "", "", "") & "")
        Me._eventRows.Add(StringDecoder.DecodeString("", 60944))
        Try
            Dim myrole As String = ""
            ' ExtraFilter is used only when it is longer than 2 characters, so a value such as
            ' "ab" adds no role clause. Otherwise its first character is compared with two decoded
            ' markers: one adds nothing, one adds a LIKE clause on r_name, and any other character
            ' adds an equality clause on r_name.
            If Len(AppSettings.ExtraFilter) > 2 Then
                If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("-", 61530) Then
                    myrole = ""
                ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("%", 59082) Then
                    ' Substring(1) drops the marker character before the rest is passed on. This
                    ' branch is the only one that passes True.
                    myrole = StringDecoder.DecodeString("or (r_name like '", 60368) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), True) & StringDecoder.DecodeString("')", 59505)
                Else
                    myrole = StringDecoder.DecodeString("and (r_name='", 61255) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("')", 59505)
                End If
            End If


            ' The combo box's current text is quoted with AddSingleQuotes and placed between the
            ' base query and the ordering.
            Dim myNameSQL As String = StringDecoder.DecodeString("select *, case when remember<>'' then remember else concat(first_name,' ',last_name,' - ',username) end as name from tblemployee where deleted=0 ", 59315) & AppSettings.AddSingleQuotes(FilterComboBox2.Text) & StringDecoder.DecodeString(" order by ccn, name", 62058)


            ' When the current text is empty or is one of the nine fixed labels, the query is
            ' replaced by one without the quoted text.
            If FilterComboBox2.Text = StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("Skill Based", 59093), StringDecoder.DecodeString("Scheduling Needs", 61170), "", "", "") & "" _
            Or FilterComboBox2.Text = StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("Outbound", 62254), StringDecoder.DecodeString("Sequential", 62142), "", "", "") & "" _
            Or FilterComboBox2.Text = StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("OVERRIDE", 61244), StringDecoder.DecodeString("Times", 58508), "", "", "") & "" _
            Or FilterComboBox2.Text = StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("Fixed", 59890), StringDecoder.DecodeString("Lunch", 63717), "", "", "") & "" _
            Or FilterComboBox2.Text = StringDecoder.DecodeString("--As Shared Schedule--", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("Flex", 62090), StringDecoder.DecodeString("Lunches", 62768), "", "", "") & "" _
            Or FilterComboBox2.Text = "" Or FilterComboBox2.Text = StringDecoder.DecodeString("--As Vacation Time--", 60391) Or FilterComboBox2.Text = StringDecoder.DecodeString("--As Programming Time--", 58176) Or FilterComboBox2.Text = StringDecoder.DecodeString("--As Meeting--", 60961) Then
                myNameSQL = StringDecoder.DecodeString("select *, case when remember<>'' then remember else concat(first_name,' ',last_name,' - ',username) end as name from tblemployee where activated=1 ", 62838)
            End If


            ' The SQL is built from a prefix, RetryCount, a clause, myNameSQL and myrole. The rows
            ' are then taken through Select with an empty filter and a decoded sort expression.
            Dim dtFindName As DataRow() = SQL_Read_DataSet(StringDecoder.DecodeString("select *, case when remember<>'' then remember else concat(first_name,' ',last_name,' - ',username) end as name from tblemployee where activated=1 ", 63206) & AppSettings.RetryCount & StringDecoder.DecodeString(" and deleted=0 ", 58304) & myNameSQL & myrole, Nothing, False, False, False, False).Tables(0).Select("", StringDecoder.DecodeString("", 62085))
            ' GetUpperBound(0) is the row count minus one. It is -1 for no rows and 0 for a single
            ' row, and both cases trigger the fallback query.
            If dtFindName.GetUpperBound(0) <= 0 Then
                ' The fallback leaves out myNameSQL and the clause after RetryCount, and adds a
                ' closing fragment in their place, while keeping myrole.
                dtFindName = SQL_Read_DataSet(StringDecoder.DecodeString("select *, case when remember<>'' then remember else concat(first_name,' ',last_name,' - ',username) end as name from tblemployee where activated=1 ", 63206) & AppSettings.RetryCount & StringDecoder.DecodeString(")", 60700) & myrole, Nothing, False, False, False, False).Tables(0).Select("", StringDecoder.DecodeString("", 62085))
            End If

            Dim dr As DataRow
            ' Each row adds its cleaned name to the combo box and its un_id text to _eventRows, in
            ' that order, which keeps the two lists paired.
            For Each dr In dtFindName
                Me.FilterComboBox2.Items.Add(AppSettings.CleanValue(dr.Item(StringDecoder.DecodeString("name", 61316))))
                Me._eventRows.Add(Convert.ToString(dr.Item(StringDecoder.DecodeString("un_id", 58281))))
            Next
            ' myNameSQL is rebuilt for a second pass over the table.
            myNameSQL = StringDecoder.DecodeString("select *, case when remember<>'' then remember else concat(first_name,' ',last_name,' - ',username) end as name from tblemployee where deleted=1 ", 59631) & AppSettings.AddSingleQuotes(FilterComboBox2.Text) & StringDecoder.DecodeString(" order by un_id desc", 62043)
            ' When minId is positive, the un_id lower bound replaces the whole myNameSQL value
            ' rather than being added to it.
            If minId > 0 Then myNameSQL = StringDecoder.DecodeString(" and un_id>", 63385) & minId & ""

            ' Rows from this second query are added after those of the first pass, using the same
            ' prefix, RetryCount and myrole.
            For Each dr In SQL_Read_DataSet(StringDecoder.DecodeString("select *, case when remember<>'' then remember else concat(first_name,' ',last_name,' - ',username) end as name from tblemployee where activated=1 ", 63206) & AppSettings.RetryCount & StringDecoder.DecodeString(" and deleted=0 ", 58304) & myNameSQL & myrole, Nothing, False, False, False, False).Tables(0).Select("", StringDecoder.DecodeString("", 62085))
                Me.FilterComboBox2.Items.Add(AppSettings.CleanValue(dr.Item(StringDecoder.DecodeString("name", 61316))))
                Me._eventRows.Add(Convert.ToString(dr.Item(StringDecoder.DecodeString("un_id", 58281))))
            Next
            ' Select All is added only once the list reaches RetryCount + 2 entries. For example,
            ' with RetryCount 10 it needs 12 entries, which after the nine fixed ones means at
            ' least three employee rows.
            If Me._eventRows.Count >= AppSettings.RetryCount + 2 Then
                Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("Select All", 60871))
                Me._eventRows.Add(StringDecoder.DecodeString("", 60944))
            End If


        Catch localException As Exception
            ' On any failure, the combo box's DataSource is cleared and an error line is appended.
            ' _eventRows gets no matching entry here, so it can end up one shorter than the combo
            ' list, and items added before the failure stay in place.
            Me.FilterComboBox2.DataSource = Nothing
            Me.FilterComboBox2.Items.Add(StringDecoder.DecodeString("DataException error: ", 62925) & Err.Description)
        End Try
    End Sub

End Class
