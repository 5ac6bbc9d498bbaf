' Part of a Windows Forms window that looks up resource rows and lists them in ResultsGrid. The
' rows are chosen by the category in CategoryCombo, optionally narrowed by text in CommentTextBox
' and by a customer-code filter taken from AppSettings. Double-clicking a result either stores its
' ID in _selectedId and closes the form, or stores it in _currentEntryId and calls OpenEntry,
' depending on whether _selectedId is already set and on the _isBusy flag. Other routines work on
' ItemsGrid and _editableData: they delete rows, upload the selected customer IDs through a
' ProgressForm, and open PermissionsForm dialogs. AppHelpers adds each row as three positional
' values, so it expects the three columns that BuildColumns creates.
Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    Public Property IsBusy() As Boolean
        Get
            Return _isBusy
        End Get
        Set(ByVal value As Boolean)
            _isBusy = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes _selectedId. ResultsCellClick treats a negative value as pick-and-close
    ''' mode.
    ''' </summary>
    Public Property SelectedCount() As Integer
        Get
            Return _selectedId
        End Get
        Set(ByVal value As Integer)
            _selectedId = value
        End Set
    End Property


    Private Sub AppHelpers()

        ' The cursor is restored after the Try block, so it is reset even when the query fails and
        ' the Catch handles the error.
        Me.Cursor = Cursors.WaitCursor
        ResultsGrid.Rows.Clear()

        ' Doubling quotes keeps the literal closed, so a category such as O'Neil is sent as
        ' O''Neil.
        Dim sSQL As String = "SELECT ResourceID, Resource, FName, UserName FROM tblResource WHERE Resource_ResourceType = '" & CategoryCombo.Text.Replace("'", "''") & "'"

        If CommentTextBox.Text <> "" Then
            ' The wildcards on both sides match the text anywhere in UserName, so "ann" matches
            ' "Joanne".
            sSQL = sSQL & " AND (UserName LIKE '%" & CommentTextBox.Text.Replace("'", "''") & "%')"
        End If
        ' The filter applies only when it is longer than two characters. Its first character picks
        ' the mode: "I" adds no condition, "T" passes the text after that character with True, and
        ' anything else passes the whole string with False.
        If Len(AppSettings.ExtraFilter) > 2 Then
            If AppSettings.ExtraFilter.Substring(0, 1) = "I" Then
                'read all
            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "T" Then
                sSQL = sSQL & " AND CustomerCode = '" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), True) & "'"
            Else
                sSQL = sSQL & " AND CustomerCode = '" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & "'"
            End If
        End If
        ' Cleared first, so a failed read does not leave the previous result in place.
        _groupDataSet = Nothing
        Try
            _groupDataSet = JallaTo.modSQL.SQL_Read_DataSet(sSQL, Nothing, False, False, False, False)

            Dim drResource() As DataRow
            ' An empty filter string selects every row of the first table, ordered by FName.
            drResource = _groupDataSet.Tables(0).Select("", "FName")
            ' GetUpperBound(0) is -1 for an empty array, so the fill and sort are skipped when
            ' nothing matched.
            If drResource.GetUpperBound(0) >= 0 Then

                For Each dR As DataRow In drResource
                    ResultsGrid.Rows.Add(dR("ResourceID"), dR("FName"), dR("UserName"))
                Next
                ResultsGrid.Sort(ResultsGrid.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            End If
            If ResultsGrid.Rows.Count > 0 Then
                StatusLabel4.Text = ResultsGrid.RowCount & " Records, " & AppSettings.FormatText("", "", "", "", "")
            Else
                StatusLabel4.Text = AppSettings.FormatText("", "", "", "", "") & " Records, " & AppSettings.FormatText("", "", "", "", "")
            End If
        Catch ex As Exception
            ' The placeholder row goes into ResultsGrid2, not ResultsGrid, and the error text is
            ' shown.
            ResultsGrid2.Rows.Add(0, "")
            MsgBox("Resources= " & Err.Description)
        End Try
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub ResultsCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ResultsGrid.CellDoubleClick
        ' Header clicks report RowIndex -1 and are ignored.
        Dim isValidRow As Boolean = e.RowIndex >= 0
        If isValidRow Then
            RefreshTimer.Enabled = False

            ' Example: with _selectedId at -1, _isBusy False and a row ID of 17, _selectedId
            ' becomes 17 and the form closes. With _selectedId at 5, _currentEntryId becomes 17
            ' and OpenEntry runs instead.
            If _selectedId < 0 And Not _isBusy Then
                ' IDs of zero or less are ignored, and so is every double-click while _isLoading
                ' is set.
                If Not _isLoading And Convert.ToInt32(ResultsGrid.CurrentRow.Cells.Item(0).Value) > 0 Then
                    _selectedId = Convert.ToInt32(ResultsGrid.CurrentRow.Cells.Item(0).Value)
                    Me.Close()
                End If
            Else
                If Not _isLoading And Convert.ToInt32(ResultsGrid.CurrentRow.Cells.Item(0).Value) > 0 Then
                    _currentEntryId = Convert.ToInt32(ResultsGrid.CurrentRow.Cells.Item(0).Value)
                    Call OpenEntry()
                End If
            End If
        End If
    End Sub


    Private Sub BuildColumns()
        '****Add Header Columns
        With Me.ResultsGrid.Columns
            ' Clearing first means repeated calls do not duplicate columns. The order ID,
            ' Resource, User Name matches the value order used in AppHelpers.
            .Clear()
            Dim txtID As New DataGridViewTextBoxColumn
            With txtID
                .HeaderText = AppSettings.FormatText("ID", "TKT#", "", "", "")
            End With
            With txtID
                .Width = 45
            End With
            Me.ResultsGrid.Columns.Add(txtID)

            Dim txtResource As New DataGridViewTextBoxColumn
            txtResource.HeaderText = AppSettings.FormatText("Resource", "Descr", "", "", "")
            ' Fill lets this column take whatever width the two fixed-width columns leave.
            txtResource.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Me.ResultsGrid.Columns.Add(txtResource)

            Dim txtUserName As New DataGridViewTextBoxColumn
            txtUserName.HeaderText = "User Name"
            txtUserName.Width = 40
            Me.ResultsGrid.Columns.Add(txtUserName)

        End With
    End Sub

    Private Sub UploadSelected()
        If JallaTo.modSQL.IsJallatoCloud() Then
            MsgBox("NO ADD-New Feature here", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Try

            If AppSettings.IsConnectionValid(False) Then
                ' Starting with "0" keeps the IN list from being empty. For example, rows 12 and
                ' 40 give "0,12,40". Cells that are non-numeric or not positive are skipped.
                Dim sCustomers As String = "0"

                For Each row As DataGridViewRow In Me.ItemsGrid.Rows
                    If IsNumeric(row.Cells(0).Value) Then
                        If CInt(row.Cells(0).Value) > 0 Then
                            sCustomers &= "," & CStr(row.Cells(0).Value)
                        End If
                    End If
                Next


                Dim objResource As New ProgressForm
                objResource.Caption = AppSettings.AppDataDirectory & ""
                If objResource.ExportReport(True, False, 99999, 0, "SELECT Count(CustomerID) FROM tblCustomer WHERE CustomerID IN (" & sCustomers & ")", "") Then
                    'First, close exiting connection
                    JallaTo.modSQL.Close_Connections()
                    JallaTo.modSQL.sTempCloudString = AppSettings.ConnectionString
                    If MessageBox.Show("", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        ' Runs only when the user answers No.
                        JallaTo.modSQL.SQL_Write_DataSet("", "SELECT COUNT(CustomerID) FROM tblCustomer", Nothing, Nothing, False)
                    End If

                    If objResource.RunImport(True, False, False, False, False) Then
                        MsgBox("Client Check was OK, New Client Created", MsgBoxStyle.Information)
                    Else
                        MsgBox("Client Check was OK, BUT the New Client Could Not Be Written", MsgBoxStyle.Critical)
                    End If
                Else
                    MsgBox("You Must Select 1 or More SERVICES before ADD-NEW Here", MsgBoxStyle.Critical)
                End If
                ' Cleanup runs whether or not ExportReport succeeded.
                objResource.Dispose()
                JallaTo.modSQL.Close_Connections()
                GC.Collect()
            End If


        Catch ex As Exception
            MsgBox("" & Err.Description)
        End Try
    End Sub

    Private Sub DeleteAll()
        Dim dsDeleteRows() As DataRow

        ' Continues only when the application is offline or editing is allowed.
        If Not AppSettings.IsOffline And Not AppSettings.AllowEdit Then
            MsgBox("", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim dlgResult As DialogResult = MessageBox.Show(AppSettings.FormatText("Are you sure you want to delete this Calendar Resource?", "Are you sure you want To delete this Area?", "", "", ""), "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        ' Only a Yes answer reaches the delete.
        If dlgResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        ElseIf dlgResult = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Try

            ' Only rows whose ResourceID is 0 are marked for deletion. Delete records the change
            ' in the table, and the write below sends it.
            dsDeleteRows = _editableData.Tables(0).Select("ResourceID = 0", "ResourceID")
            If dsDeleteRows.GetUpperBound(0) >= 0 Then
                For Each drDelete As DataRow In dsDeleteRows
                    drDelete.Delete()
                Next
            End If

            If JallaTo.modSQL.SQL_Write_DataSet("", "", Nothing, _editableData, False) Then
                DeleteButton2.Enabled = False
                ' AcceptChanges runs only after a successful write, so after a failure the
                ' deletions stay pending in _editableData.
                _editableData.AcceptChanges()
                ItemsGrid.Rows.Clear()
            Else
                MsgBox("")
            End If
        Catch ex As Exception
            MsgBox("" & Err.Description)
        End Try

    End Sub

    Private Sub AddNewItem()
        Dim frmSchedule_Options As New PermissionsForm
        Dim dlgResult As DialogResult
        ' ID 0 loads the dialog for a new resource.
        frmSchedule_Options.LoadResourceById(0)

        dlgResult = frmSchedule_Options.ShowDialog()

        With frmSchedule_Options
            .Dispose()
        End With

        StatusLabel4.Text = AppSettings.FormatText("", "", "", "", "")
    End Sub

    Private Sub EditSelectedItem()

        ' The dialog is built only when the current row holds a positive ID.
        If Convert.ToInt32(ItemsGrid.CurrentRow.Cells.Item(0).Value) > 0 Then
            Dim frmResource As New PermissionsForm

            Dim dlgResult As Boolean = frmResource.LoadResourceById(Convert.ToInt32(ItemsGrid.CurrentRow.Cells.Item(0).Value))

            With frmResource
                ' DeleteResource(False) runs on the loaded form, which is then closed and disposed
                ' without ever being shown.
                .DeleteResource(False)
            End With
            frmResource.Close()
            frmResource.Dispose()

            StatusLabel4.Text = AppSettings.FormatText("", "", "", "", "")
        End If
    End Sub

    Private Sub OpenItemDialog()
        Dim frmResource As PermissionsForm

        If AppSettings.IsOffline Then

            If Convert.ToInt32(ItemsGrid.CurrentRow.Cells.Item(0).Value) > 0 Then
                Try
                    ' The search form is hidden while the dialog is open. Me.Show sits after the
                    ' Try, so the form comes back even when an exception is swallowed.
                    Me.Hide()
                    frmResource = New PermissionsForm
                    ' The grid ID only decides whether this branch runs; the resource that is
                    ' loaded comes from _currentId.
                    frmResource.LoadResourceById(_currentId)
                    ' The dialog is shown only when the loaded NameTextBox text is numeric.
                    If IsNumeric(frmResource.NameTextBox.Text) Then
                        frmResource.ShowDialog()
                    End If

                    frmResource.Dispose()

                    StatusLabel4.Text = AppSettings.FormatText("", "", "", "", "")
                Catch ex As Exception
                End Try
                Me.Show()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clicking PrintButton reloads the results through LoadResults.
    ''' </summary>
    Private Sub OnRefresh(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click
        Me.LoadResults()
    End Sub
End Class
