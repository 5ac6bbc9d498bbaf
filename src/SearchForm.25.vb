Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"

#End Region

#Region "Populate Location List"

    Private Sub LoadRoomItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles TypeComboBox2.DropDown
        Try
            Me.Cursor = Cursors.WaitCursor
            'binds Locations List
            TypeComboBox2.Items.Clear() 'clear items from list to prevent duplication of entries after search
            TypeComboBox2.Items.Add("All") 'Add the default "All" entry

            Dim Str_SelectLocations As String = "SELECT LocationName FROM Locations"
            For Each DataRowLocations In JallaTo.modSQL.SQL_Read_DataSet(Str_SelectLocations, Nothing, False, False, False, False).Tables(0).Select
                TypeComboBox2.Items.Add(DataRowLocations("LocationName"))
            Next
        Catch
            TypeComboBox2.Items.Add("List_Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Populate Rooms List"

    Private Sub LoadTeacherItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusComboBox.DropDown
        Try
            Me.Cursor = Cursors.WaitCursor
            'bind Rooms List
            StatusComboBox.Items.Clear() 'clear items from list to prevent duplication of entries after search
            StatusComboBox.Items.Add("All") 'Add the default "All" entry

            Dim Str_SelectRooms As String = "SELECT RoomName FROM Rooms"
            For Each DataRowRooms In JallaTo.modSQL.SQL_Read_DataSet(Str_SelectRooms, Nothing, False, False, False, False).Tables(0).Select
                StatusComboBox.Items.Add(DataRowRooms("RoomName"))
            Next
        Catch
            StatusComboBox.Items.Add("List_Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Populate Resources List"

    Private Sub LoadSubjectItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles CategoryComboBox.DropDown
        Try
            Me.Cursor = Cursors.WaitCursor
            'bind Resources List
            CategoryComboBox.Items.Clear() 'clear items from list to prevent duplication of entries after search
            CategoryComboBox.Items.Add("All") 'Add the default "All" entry

            Dim Str_SelectHeaders As String = "SELECT Resource FROM Columns"
            For Each DataRowHeaders In JallaTo.modSQL.SQL_Read_DataSet(Str_SelectHeaders, Nothing, False, False, False, False).Tables(0).Select
                CategoryComboBox.Items.Add(DataRowHeaders("Resource"))
            Next
        Catch
            CategoryComboBox.Items.Add("List_Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Reset Search Form"

    Private Sub ResetFilters()
        'Form Cleanup
        CategoryComboBox.Items.Clear()
        CategoryComboBox.Items.Add("All")
        CategoryComboBox.SelectedIndex = 0
        TypeComboBox2.Items.Clear()
        TypeComboBox2.Items.Add("All")
        TypeComboBox2.SelectedIndex = 0
        StatusComboBox.Items.Clear()
        StatusComboBox.Items.Add("All")
        StatusComboBox.SelectedIndex = 0
        ResultsGrid3.Rows.Clear()
    End Sub

#End Region

#Region "Reset" 'Click

    Private Sub OnResetFiltersClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        ResetFilters()
    End Sub

#End Region

#Region "Continuous" 'Checked
    Private Sub ArmRefreshTimer(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActionButton2.Click
        _isFilterApplied = True
        RefreshTimer.Enabled = True
    End Sub
#End Region

#Region "Export Search"

#Region "Export Search Results" 'Click

    Private Sub OnExportClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        'Export Search Results to Events Log Text File
        Dim Str_Export_Search As String
        Try
            'Setup the Export to Log File
            Dim Str_SearchLog As System.IO.StreamWriter
            Str_SearchLog = System.IO.File.CreateText(AppSettings.AppDataDirectory & "Search.log")
            For Each Row As DataGridViewRow In ResultsGrid3.Rows
                Str_Export_Search = "Date = " & CDate(Row.Cells(0).Value).ToString("G") & "; Event = " & CStr(Row.Cells(1).Value) & "; Resource = " & CStr(Row.Cells(2).Value) & "; Location = " & CStr(Row.Cells(3).Value) & "; Room = " & CStr(Row.Cells(4).Value) & ";"
                Str_SearchLog.Write(Str_Export_Search)
            Next
            Str_SearchLog.Close()
            Str_SearchLog.Dispose()
            MsgBox("Search results exported to " & AppSettings.AppDataDirectory & "Search.log", MsgBoxStyle.Information)
        Catch Ex As Exception
            MsgBox("Error exporting search results to log file: " & Err.Description)
        End Try
    End Sub

#End Region

#End Region

#Region "Delete Search Results" 'Click

    Private Sub OnDeleteClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        'Delete Search Results from the Database
        If MessageBox.Show("CONFIRM_DELETE_SEARCH_RESULTS", "CONFIRM_DELETE", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
            JallaTo.modSQL.SQL_Write_DataSet("", "DELETE e.* forms " & _currentKey, Nothing, Nothing, False)
            ResultsGrid3.Rows.Clear()
        End If
    End Sub

#End Region

#Region "Column Width Changed"

    Private Sub OnColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DetailsGrid.ColumnWidthChanged
        If Not _isRefreshing Then
            SaveColumnWidth(e.Column.Index, e.Column.Width)
        End If
    End Sub

#End Region

#Region "Save Column Widths"

    Private Sub SaveColumnWidth(ByVal index As Integer, ByVal width As Integer)
        Dim Str_Widths As String = ""
        Dim Cols_Arr As System.Collections.ArrayList = AppSettings.ParseIntegerList(AppSettings.SettingValue("Month_Columns_" & CStr(AppSettings.DisplayPage)) & "", False)
        For i As Integer = 0 To 12
            If Not IsNumeric(Cols_Arr(i)) Then Cols_Arr(i) = 100
            If i = index Then
                Str_Widths &= CStr(width) & "|"
            Else
                Str_Widths &= CStr(Cols_Arr(i)) & "|"
            End If
        Next
        AppSettings.SettingValue("Month_Columns_" & CStr(AppSettings.DisplayPage)) = Str_Widths
        ApplyColumnWidths()
    End Sub

#End Region

#Region "Apply Column Widths"

    Private Sub ApplyColumnWidths()
        _isRefreshing = True
        Dim Wide_Arr As System.Collections.ArrayList
        Dim Rsts_Test As Boolean
        Try
            DetailsGrid.Visible = False
            Dim Index As Integer
            Wide_Arr = AppSettings.ParseIntegerList(AppSettings.SettingValue("Month_Columns_" & CStr(AppSettings.DisplayPage)) & "", True)
            For Index = 0 To DetailsGrid.ColumnCount - 1
                If IsNumeric(Wide_Arr(Index)) Then
                    If CInt(Wide_Arr(Index)) = -1 Then
                        DetailsGrid.Columns(Index).Visible = False
                    ElseIf CInt(Wide_Arr(Index)) > 2 Then
                        DetailsGrid.Columns(Index).Width = CInt(Wide_Arr(Index))
                    Else
                        DetailsGrid.Columns(Index).Width = 100
                    End If
                Else
                    Rsts_Test = True
                End If
            Next
            If Rsts_Test Then
                Dim Str_ColWdth As String = "" 'New String to hold new values
                For Index = 0 To DetailsGrid.ColumnCount - 1
                    Str_ColWdth &= CStr(DetailsGrid.Columns(Index).Width) & "|"
                Next
                AppSettings.SettingValue("Month_Columns_" & CStr(AppSettings.DisplayPage)) = Str_ColWdth
            End If
            DetailsGrid.Visible = True
        Catch Ex As Exception
            MsgBox("ERR_LOADING_MONTH_COLUMN_WIDTH" & Err.Description)
        End Try
        _isRefreshing = False
        ResultsGrid4.Refresh()
    End Sub

#End Region

#Region "Restore" 'Click

    Private Sub OnRestoreClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintMenuItem2.Click
        ApplyBulkEdits()
    End Sub

#End Region

#Region "Switching Tabs On Change"

    Private Sub OnTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpMenuItem3.Click
        'When switching tabs, if on the Standard View Tab (affects Month View Tab), then choose All Resources as Current and populate
        If MainTabs.SelectedIndex = 1 Then
            ResetFilters2()
            FilterComboBox2.SelectedIndex = 0 'Select All Resources as Current
            _advancedPending = True
            FilterComboBox2.Enabled = False
            ItemComboBox.Enabled = False
            RefreshResults("") 'clear list so everything is updated
            MainTabs.SelectedIndex = 0
        End If
        RefreshTabState(True)
    End Sub

#End Region

#Region "Search Events"

#Region "Search Events Click" 'Click

    Private Sub OnSearchClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        RunSearch2()
    End Sub

#End Region

#Region "Search Events Function"

    Public Sub RunSearch2()
        Dim Str_Search_SQL As String 'Declare
        Dim Ary_Dataset As DataRow()
        Dim Rw_Search As DataRow
        Me.Cursor = Cursors.WaitCursor
        If MainTabs.SelectedIndex <> 2 Then MainTabs.SelectedIndex = 2 'Switch to the Event Searching Tab
        ' Building SQL query
        Str_Search_SQL = "SELECT e.* , r.*, c.* FROM Columns c, Events e, Forms r WHERE r.EventID = e.EventID AND c.ColumnID = r.ColumnID AND startdate >= '" & CategoryCombo.Text.Replace("'", "''") & " 12:00:00 AM' AND startdate <= '" & DatePicker.Value.ToString("d") & " 11:59:00 PM'"
        'Add on Additional Parts of the Query based on the user-choices in the Serch Events GUI
        If SearchBox.Text <> "All" Then Str_Search_SQL &= " AND e.EventName LIKE '%" & SearchBox.Text.Replace("All", "%").Replace("'", "''") & "%'" 'Events part of the Serch. Remove all instances of All and replace with % for all entries that match
        ItemGrid.Rows.Clear() 'clear search results table before searching
        If JallaTo.modSQL.Using_SQL_Server Then Str_Search_SQL = Str_Search_SQL.Replace(" LIKE ", " = ") ' Switch LIKE to = for SQL Server
        Try
            Ary_Dataset = JallaTo.modSQL.SQL_Read_DataSet(Str_Search_SQL, Nothing, False, False, False, False).Tables(0).Select("", "StartDate") 'Run the SQL query. Store the Results in a dataset
            If Ary_Dataset.GetUpperBound(0) >= 0 Then
                For Each Rw_Search In Ary_Dataset 'Retrieve each result in the Dataset. SQL Query returns all fields within the events datatable for that entry.
                    ItemGrid.Rows.Add(Rw_Search("ResourceTitle"), CType(Rw_Search("StartDate"), Date).ToShortDateString, CType(Rw_Search("EventEndDate"), Date).ToShortDateString, AppSettings.CleanValue(CStr(Rw_Search("CustomValues"))))
                Next
            End If
            If ItemGrid.Rows.Count > 0 Then
                Me.StatusLabel4.Text = CStr(ItemGrid.RowCount) & " " & AppSettings.FormatText("status", "Searching", "", "", "") 'Update the status bar to update how many search results where found
            Else
                Me.StatusLabel4.Text = AppSettings.FormatText("status", "No_EVENTS_FOUND", "", "", "") & " " & AppSettings.FormatText("status", "Searching", "", "", "")
            End If
        Catch Ex As Exception
            'Need to add this unusual bugfix. Adding an empty record fixes a very fun and confusing issue occasionally seen in SQL Express
            ItemGrid.Rows.Add(0, "Error Message")
            MsgBox("Error Loading Search Information: " & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub

#End Region

#Region "Reset Form" 'Click

    Private Sub ResetSearchFields()
        SearchBox.Text = ""
        DatePicker.Value = DateAdd(DateInterval.Day, 7, Now) 'reset the form
        ItemGrid.Rows.Clear() 'clear the search results table
    End Sub

    Private Sub OnResetSearchClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton2.Click
        ResetSearchFields()
    End Sub

#End Region

#End Region

End Class
