' Rebuilds two cost grids for the record whose id is in IdTextBox and builds a tree of nodes from
' delimited entries. RefreshHours lists the record's Projects_Employees rows in ResultsGrid and
' sums their rates into _priceAmount, which it writes back to CommentTextBox and the database. It
' then prices the matching on-leave rows in EntriesGrid using the picker date range. Both queries
' are cached, in _dataSet3 and _detailTable. The ResultsGrid click handler clears _dataSet3 after
' its edit dialog closes and calls RefreshHours, so the grid is read again. BuildCodeTree relies
' on _nodeCache, which maps each key to a node that earlier calls created.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' When roundTotal is False, an out-of-step total is written back unrounded. When it is True,
    ''' the first write-back is skipped and only the cent-rounded comparison at the end can save.
    ''' _priceAmount is reset first, so if IdTextBox does not hold a positive number, the end step
    ''' compares against zero.
    ''' </summary>
    Private Sub RefreshHours(Optional ByVal roundTotal As Boolean = False)
        _priceAmount = 0.0
        Dim enteredAmount As Double

        If IsNumeric(IdTextBox.Text) Then

            If Convert.ToInt32(IdTextBox.Text) > 0 Then
                Try
                    Dim userFilter As String = ""
                    ' When online, rows are limited to the project in AppSettings.DisplayPage. The
                    ' same condition appears twice joined by OR, so it still matches just that one
                    ' id.
                    If AppSettings.IsOffline = False Then userFilter = userFilter & "AND (Project_ID = " & AppSettings.DisplayPage & " OR Project_ID = " & AppSettings.DisplayPage & ")"
                    ' The query runs only while _dataSet3 is Nothing. Later calls reuse the cached
                    ' rows until OnHoursGridCellClick clears it.
                    If _dataSet3 Is Nothing Then _dataSet3 = modSQL.SQL_Read_DataSet("SELECT * FROM Projects_Employees WHERE Project_Employee_ID = " & Convert.ToInt32(IdTextBox.Text).ToString(Globalization.CultureInfo.InvariantCulture) & " " & userFilter, Nothing, False, False, False, False)

                    Dim rate As Double = 0.0
                    ResultsGrid.Rows.Clear()
                    Dim rows As DataRow() = _dataSet3.Tables(0).Select("", "Project_ID")

                    ' GetUpperBound(0) is -1 for an empty Select result, so no data rows are
                    ' added, although the placeholder row below still is.
                    If rows.GetUpperBound(0) >= 0 Then
                        ResultsGrid.ColumnHeadersVisible = True
                        For Each row As DataRow In rows
                            If IsNumeric(row("Rate")) Then
                                rate = row("Rate")
                            Else
                                rate = 0.0
                            End If
                            ResultsGrid.Rows.Add()
                            ResultsGrid.Item(0, ResultsGrid.Rows.Count - 1).Value = Convert.ToString(row("Project_ID"))
                            ResultsGrid.Item(1, ResultsGrid.Rows.Count - 1).Value = Convert.ToString(FormatDateTime(row("Start_Date"), Microsoft.VisualBasic.DateFormat.ShortDate))
                            ResultsGrid.Item(2, ResultsGrid.Rows.Count - 1).Value = Convert.ToString(row("Activity"))
                            ResultsGrid.Item(3, ResultsGrid.Rows.Count - 1).Value = Convert.ToString(row("Is_On_Leave"))
                            ResultsGrid.Item(4, ResultsGrid.Rows.Count - 1).Value = rate.ToString("c")
                            ' _priceAmount is the plain sum of each listed row's Rate, with
                            ' non-numeric rates counted as 0.
                            _priceAmount += rate
                        Next
                    End If
                    ' The trailing placeholder row has id 0 in column 0. OnHoursGridCellClick uses
                    ' that id to show ResultsMenu instead of the edit dialog.
                    ResultsGrid.Rows.Add()
                    ResultsGrid.Item(0, ResultsGrid.Rows.Count - 1).Value = 0
                    ResultsGrid.Item(1, ResultsGrid.Rows.Count - 1).Value = ""
                    ResultsGrid.Item(2, ResultsGrid.Rows.Count - 1).Value = "Add New Resource"
                    ResultsGrid.Rows(ResultsGrid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Gray

                    ResultsGrid.Rows(0).Selected = False
                    ' A count of 1 means only the placeholder exists. The date, leave and rate
                    ' columns and the headers are then hidden.
                    If ResultsGrid.Rows.Count <= 1 Then

                        ResultsGrid.Columns.Item(1).Visible = False
                        ResultsGrid.Columns.Item(3).Visible = False
                        ResultsGrid.Columns.Item(4).Visible = False
                        ResultsGrid.ColumnHeadersVisible = False
                    Else
                        ResultsGrid.Columns.Item(1).Visible = True
                        ResultsGrid.Columns.Item(3).Visible = True
                        ResultsGrid.Columns.Item(4).Visible = True

                        ResultsGrid.Rows(0).Selected = False
                    End If

                    If roundTotal = False Then
                        ' CDbl on non-numeric text throws. That jumps to the Catch, which clears
                        ' ResultsGrid and skips the rest of this block.
                        If CDbl(CommentTextBox.Text) <> _priceAmount Then
                            ' The enabled state is saved before the text is changed and restored
                            ' after the update. This keeps the automatic rewrite from altering
                            ' SaveButton.
                            Dim wasEnabled As Boolean = SaveButton.Enabled
                            CommentTextBox.Text = _priceAmount.ToString("c")

                            modSQL.SQL_Write_DataSet("", "UPDATE Projects_Employees SET Rate = " & _priceAmount & " WHERE Project_Employee_ID = " & Convert.ToInt32(IdTextBox.Text).ToString(Globalization.CultureInfo.InvariantCulture), Nothing, Nothing, False)
                            SaveButton.Enabled = wasEnabled
                        End If
                    End If

                    'read human resources

                    Dim idList As New ArrayList
                    idList = AppSettings.ParseIntegerList(_sourceText, False)
                    ' The parenthesis opened here is closed inside the query string. For example,
                    ' an id list of 3 and 7 gives "AND (Project_ID is NULL OR Project_ID = 3OR
                    ' Project_ID = 7)". Entries that are not numeric are left out.
                    Dim projectFilter As String = "AND (Project_ID is NULL "
                    For Each idText As String In idList
                        If IsNumeric(idText) Then
                            projectFilter += "OR Project_ID = " & idText
                        End If
                    Next
                    ' The detail rows are re-read when _isChanged is True or nothing is cached.
                    ' Otherwise the previous table is reused.
                    If _isChanged = True Or _detailTable Is Nothing Then _detailTable = modSQL.SQL_Read_DataSet("SELECT * FROM Projects_Employees WHERE Is_On_Leave " & projectFilter & ")", Nothing, False, False, False, False).Tables(0)

                    rate = 0.0
                    Dim total As Double = 0.0
                    Dim cost As Double = 0.0
                    Dim hours As Double = 0.0
                    Dim description As String = ""

                    EntriesGrid.Rows.Clear()
                    rows = _detailTable.Select("", "Person_Name")

                    Dim engine As ScheduleEngine = New ScheduleEngine()

                    For Each row As DataRow In rows
                        If IsNumeric(row("Rate")) Then
                            rate = row("Rate")
                        Else
                            rate = 0.0
                        End If
                        cost = rate
                        ' Rows with a zero or non-numeric Rate never reach the Select and add
                        ' nothing to EntriesGrid. A Calculation_Type outside the listed cases
                        ' keeps its raw text as the description, and its row is shown at cost =
                        ' rate.
                        If rate <> 0 Then
                            description = CStr(row("Calculation_Type"))

                            Select Case description
                                Case "FIXED"
                                    description = "Fixed: " & rate.ToString("c")
                                Case "HOURLY"
                                    ' The start and end dates and times are joined as text and
                                    ' parsed back to DateTime. GetAvailableMinutes returns
                                    ' minutes, and the next line converts them to hours. For
                                    ' example, 450 minutes becomes 7.5 hours, and at a rate of 20
                                    ' the cost is 150.
                                    hours = engine.GetAvailableMinutes(CType(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime), DateTime), CType(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime), DateTime), "'" & Convert.ToString(row("Project_ID")) & "'", False, DateTime.MinValue, DateTime.MinValue)
                                    hours /= 60
                                    description = "Hours " & hours & " @ " & rate.ToString("c")
                                    cost = rate * hours
                                ' An empty description makes the Len check below skip the row, so
                                ' NONE rows never appear.
                                Case "NONE"
                                    description = ""
                                Case "PERSON"
                                    hours = engine.GetAvailableMinutes(CType(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime), DateTime), CType(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime), DateTime), "'" & Convert.ToString(row("Project_ID")) & "'", True, DateTime.MinValue, DateTime.MinValue)
                                    hours /= 60
                                    Dim keys As New ArrayList
                                    Dim values As New ArrayList
                                    Dim people As Integer = 1
                                    ' The people count comes from the key/value pairs in
                                    ' _editedText, keyed by Project_ID text, and defaults to 1
                                    ' when the key is absent. The value must convert with CInt.
                                    AppSettings.ParseKeyValuePairs(_editedText, keys, values)
                                    If keys.Contains(Convert.ToString(row("Project_ID"))) Then people = CInt(values(keys.IndexOf(Convert.ToString(row("Project_ID")))))
                                    description = "People " & people & " @ " & rate.ToString("c")
                                    ' For PERSON, cost is people times rate. The hours computed
                                    ' above feed neither the description nor the cost.
                                    cost = people * rate
                                Case "PERSON_HOURLY"
                                    hours = engine.GetAvailableMinutes(CType(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime), DateTime), CType(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime), DateTime), "'" & Convert.ToString(row("Project_ID")) & "'", True, DateTime.MinValue, DateTime.MinValue)
                                    hours /= 60
                                    Dim keys As New ArrayList
                                    Dim values As New ArrayList
                                    Dim people As Integer = 1
                                    AppSettings.ParseKeyValuePairs(_editedText, keys, values)
                                    If keys.Contains(Convert.ToString(row("Project_ID"))) Then people = CInt(values(keys.IndexOf(Convert.ToString(row("Project_ID")))))
                                    description = "People x Hours " & people & " @ " & hours & " @ " & rate.ToString("c")
                                    ' For example, 2 people at 7.5 hours and a rate of 25 gives 2
                                    ' × 25 × 7.5 = 375.
                                    cost = people * rate * hours
                            End Select

                            If Len(description) > 0 Then

                                EntriesGrid.Rows.Add()
                                EntriesGrid.Item(0, EntriesGrid.Rows.Count - 1).Value = "Project " & Convert.ToString(row("Project_ID"))
                                EntriesGrid.Item(1, EntriesGrid.Rows.Count - 1).Value = Convert.ToString(row("Person_Name"))
                                EntriesGrid.Item(2, EntriesGrid.Rows.Count - 1).Value = description
                                EntriesGrid.Item(3, EntriesGrid.Rows.Count - 1).Value = cost.ToString("c")
                                ' Column 3 holds the formatted currency text, and column 4 holds
                                ' the numeric cost.
                                EntriesGrid.Item(4, EntriesGrid.Rows.Count - 1).Value = cost

                                total += cost
                            End If

                        End If

                        If EntriesGrid.Rows.Count > 0 Then
                            EntriesGrid.Rows(0).Selected = False
                        End If

                    Next

                    engine = Nothing

                Catch ex As Exception
                    ResultsGrid.Rows.Clear()
                    MsgBox("Error reading employee costs: " & Err.Description)
                End Try
            End If

        End If

        If IsNumeric(CommentTextBox.Text) Then
            enteredAmount = CDbl(CommentTextBox.Text)
        Else
            enteredAmount = 0.0
        End If

        Try
            ' Both amounts are compared as whole cents, so differences below a cent are ignored.
            ' CInt rounds half to even.
            If CInt(enteredAmount * 100) <> CInt(_priceAmount * 100) And roundTotal = True Then

                ' This rounds to cents. For example, 12.3456 becomes 1234.56, then 1235, then
                ' 12.35.
                _priceAmount = CInt(_priceAmount * 100) / 100

                Dim wasEnabled As Boolean = SaveButton.Enabled
                CommentTextBox.Text = _priceAmount.ToString("c")

                ' This is the same write-back as in the roundTotal False path, but with the
                ' rounded amount. IdTextBox must convert to Int32 here even when the id branch
                ' above was skipped, or the Catch reports the error.
                modSQL.SQL_Write_DataSet("", "UPDATE Projects_Employees SET Rate = " & _priceAmount & " WHERE Project_Employee_ID = " & Convert.ToInt32(IdTextBox.Text).ToString(Globalization.CultureInfo.InvariantCulture), Nothing, Nothing, False)
                SaveButton.Enabled = wasEnabled

            End If
        Catch ex As Exception
            MsgBox("Error saving rate " & Err.Description)
        End Try
    End Sub

    Private Sub OnHoursGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles ResultsGrid.CellClick
        ' While _isLoading2 is True, every click only shows a notice and returns.
        If _isLoading2 = True Then
            MessageBox.Show("Not Available in Trial Version", "JallaTo Trial", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If e.RowIndex >= 0 Then
            ' Id 0 marks the placeholder row. The menu position subtracts the form's Left and Top
            ' from the screen mouse position, with small offsets.
            If (Convert.ToInt32(ResultsGrid.CurrentRow.Cells(0).Value) = 0) Then
                ResultsMenu.Show(Me, MousePosition.X - Me.Left + 6, MousePosition.Y - Me.Top - 5)
            ElseIf (Convert.ToInt32(ResultsGrid.CurrentRow.Cells(0).Value) >= 0) Then

                Me.Cursor = Cursors.WaitCursor
                Dim editForm As New TransactionEditForm
                editForm.ParentId = Convert.ToInt32(IdTextBox.Text)
                editForm.EntryId = Convert.ToInt32(ResultsGrid.CurrentRow.Cells(0).Value)

                editForm.ShowDialog()
                ' Clearing _dataSet3 forces RefreshHours to re-query, so the grid shows changes
                ' made in the dialog.
                _dataSet3 = Nothing

                editForm.Dispose()
                Me.Cursor = Cursors.Arrow
                RefreshHours(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' source must hold at least three "|"-separated parts: key, parent key and node text. Fewer
    ''' parts make the index reads throw.
    ''' </summary>
    Private Sub BuildCodeTree(ByVal source As String)
        Dim separator As String = "|"
        Dim parts() As String = Split(source, separator)
        Dim key As String = parts(0)
        Dim parentKey As String = parts(1)
        Dim text As String = parts(2)
        Dim parentNode As System.Windows.Forms.TreeNode

        If _nodeCache.ContainsKey(parentKey) Then
            parentNode = CType(_nodeCache(parentKey), TreeNode)
        Else
            parentNode = CodeTree.Nodes.Add(text)
            _nodeCache.Add(key, parentNode)
        End If

        ' A key that is already cached adds no node. Only the node stored under parentKey is
        ' restyled, using parentKey for the Project and Total checks.
        If _nodeCache.Contains(key) Then
            Dim node As TreeNode = CType(_nodeCache(parentKey), TreeNode)

            If node Is Nothing = False Then
                ' Project_ plus the current IdTextBox text marks the record being edited. It is
                ' highlighted and scrolled into view, and this branch also applies a bold font.
                If parentKey = "Project_" & IdTextBox.Text Then
                    node.BackColor = Color.LightGreen
                    node.NodeFont = New Font("Tahoma", 8, FontStyle.Bold)
                    node.EnsureVisible()
                End If

                If parentKey = "Total" Then
                    node.ForeColor = Color.DarkGray
                    node.EnsureVisible()

                End If

                If key = "Resource" Then node.ForeColor = Color.DarkGray

            End If
        Else
            ' A new key becomes a child of the parent found above and is cached so later entries
            ' can attach under it. The same styling is applied based on key, but without the bold
            ' font.
            Dim node As System.Windows.Forms.TreeNode = parentNode.Nodes.Add(text)

            _nodeCache.Add(key, node)
            If node Is Nothing = False Then
                If key = "Project_" & IdTextBox.Text Then
                    node.BackColor = Color.LightGreen
                    node.EnsureVisible()
                End If

                If key = "Total" Then
                    node.ForeColor = Color.DarkGray
                    node.EnsureVisible()

                End If

                If key = "Resource" Then node.ForeColor = Color.DarkGray

            End If
        End If
    End Sub
End Class
