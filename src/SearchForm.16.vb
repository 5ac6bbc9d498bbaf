' Sets up and drives the search window's result grid and its filter controls. BuildResultColumns
' lays out nine grid columns, and the first of them holds the numeric id that a double-click
' reads, either to hand back a selection and close the form or to open an entry dialog.
' ResetSearchFilters puts every filter back to its starting value and, like any change of the
' group combo, calls PopulateFieldLists. PopulateFieldLists refills FormatCombo and LocaleComboBox
' with the same items, taken from a fixed default set or from a comma-separated list in the
' selected group's row of a shared groups table. FilterComboBox items and _expenseRows are read by
' the same index, and the search button hands off to RunSearch.
Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

#Region "Utility Routines"

    ''' <summary>
    ''' Builds the nine result columns in a fixed order: widths 45, 200, 90, 300, 300 and 45, then
    ''' two hidden 145-wide columns, then a visible 45-wide column.
    ''' </summary>
    Private Sub BuildResultColumns()
        'This sub sets up the headers for the fields we'll 
        'be populating from the DB. 
        With DetailsGrid.Columns
            ' Clearing first lets this run more than once without stacking a second set of
            ' columns.
            .Clear()
            ' Column index 0 must stay first, because HandleResultCellClick reads the row id from
            ' Cells(0).
            Dim aColHead As New DataGridViewTextBoxColumn
            With aColHead
                ' The header comes from AppSettings.FormatText with two decoded strings and three
                ' empty arguments, and the next four headers are built the same way.
                .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 62602), StringDecoder.DecodeString("", 58281), "", "", "")
                .Width = 45
            End With
            DetailsGrid.Columns.Add(aColHead)
            ' aCol is reassigned with New before each Add, because a DataGridView throws if one
            ' column instance is added to a grid twice.
            Dim aCol As DataGridViewTextBoxColumn
            aCol = New DataGridViewTextBoxColumn
            With aCol
                .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 57394), StringDecoder.DecodeString("", 57418), "", "", "")
                .Width = 200
            End With
            DetailsGrid.Columns.Add(aCol)
            aCol = New DataGridViewTextBoxColumn
            With aCol
                .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 58191), StringDecoder.DecodeString("", 62042), "", "", "")
                .Width = 90
            End With
            DetailsGrid.Columns.Add(aCol)
            aCol = New DataGridViewTextBoxColumn
            With aCol
                .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 58353), StringDecoder.DecodeString("", 59468), "", "", "")
                .Width = 300
            End With
            DetailsGrid.Columns.Add(aCol)
            aCol = New DataGridViewTextBoxColumn
            With aCol
                .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 63656), StringDecoder.DecodeString("", 61618), "", "", "")
                .Width = 300
            End With
            DetailsGrid.Columns.Add(aCol)
            aCol = New DataGridViewTextBoxColumn
            With aCol
                ' This header is set straight from decoded text, with no FormatText call.
                .HeaderText = StringDecoder.DecodeString("", 60034)
                .Width = 45
            End With
            DetailsGrid.Columns.Add(aCol)
            ' The two hidden columns take indexes 6 and 7, so the visible column added after them
            ' lands at index 8, and inserting or removing a column here shifts every later index.
            Dim aHidden As DataGridViewTextBoxColumn
            aHidden = New DataGridViewTextBoxColumn
            With aHidden
                .HeaderText = ""
                .Width = 145
                .Visible = False
            End With
            DetailsGrid.Columns.Add(aHidden)
            Dim aHidden2 As DataGridViewTextBoxColumn
            aHidden2 = New DataGridViewTextBoxColumn
            With aHidden2
                .HeaderText = ""
                .Width = 145
                .Visible = False
            End With
            DetailsGrid.Columns.Add(aHidden2)
            Dim aProc As DataGridViewTextBoxColumn
            aProc = New DataGridViewTextBoxColumn
            With aProc
                .HeaderText = StringDecoder.DecodeString("", 60611)
                .Width = 45
                ' Visible is already True by default, so this line only states it outright.
                .Visible = True
            End With
            DetailsGrid.Columns.Add(aProc)
        End With
    End Sub

#End Region
    ''' <summary>
    ''' A double-click on a row either returns that row's id to the caller by closing the form, or
    ''' opens the entry dialog for it, depending on _selectedId and _isBusy.
    ''' </summary>
    Private Sub HandleResultCellClick(ByVal a As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DetailsGrid.CellDoubleClick
        ' RowIndex is -1 for the column header row, so header double-clicks do nothing.
        If (e.RowIndex >= 0) Then
            ' The timer is switched off before any other check, so it stays off even when the
            ' click leads to no action.
            Me.RefreshTimer.Enabled = False
            ' A negative _selectedId with no busy state means the form is picking a row to hand
            ' back. If _isBusy is True, the ElseIf below runs instead.
            If (Me._selectedId < 0) And (Not Me._isBusy) Then
                ' Ids of zero or less are ignored, and so are clicks while _isLoading is set.
                If (Not Me._isLoading) And (Convert.ToInt32(Me.DetailsGrid.CurrentRow.Cells(0).Value) > 0) Then
                    Me._selectedId = Convert.ToInt32(Me.DetailsGrid.CurrentRow.Cells(0).Value)
                    ' After closing, the chosen id stays in _selectedId. For example, with
                    ' _selectedId at -1, not busy, and a first cell of 17, _selectedId becomes 17
                    ' and the form closes.
                    Me.Close()
                End If
            ElseIf (Not Me._isLoading) And (Convert.ToInt32(Me.DetailsGrid.CurrentRow.Cells(0).Value) > 0) Then
                Me._entryId = Convert.ToInt32(Me.DetailsGrid.CurrentRow.Cells(0).Value)
                ' OpenEntryDialog is called only after _entryId is set, since that field carries
                ' the id from this row.
                Me.OpenEntryDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns every filter control to its first value, rebuilds the group list with one blank
    ''' entry, refills the field combos and empties the result grid.
    ''' </summary>
    Private Sub ResetSearchFilters()
        Me.FilterBox.Text = StringDecoder.DecodeString("", 60391)
        ' Setting SelectedIndex to 0 throws if a combo has no items, so FormatCombo, TypeComboBox,
        ' LocaleComboBox, ModeComboBox and ThemeComboBox must already be filled when this runs.
        Me.FormatCombo.SelectedIndex = 0
        Me.TypeComboBox.SelectedIndex = 0
        Me.PathTextBox.Text = StringDecoder.DecodeString("", 60391)
        Me.LocaleComboBox.SelectedIndex = 0
        Me.ModeComboBox.SelectedIndex = 0
        Me.ThemeComboBox.SelectedIndex = 0
        Me.SearchTextBox.Text = StringDecoder.DecodeString("", 60391)
        ' _expenseRows and FilterComboBox are cleared together because PopulateFieldLists reads
        ' _expenseRows at FilterComboBox.SelectedIndex.
        Me._expenseRows.Clear()
        Me.FilterComboBox.Items.Clear()
        Me.FilterComboBox.Items.Add(StringDecoder.DecodeString("", 60391))
        ' Changing SelectedIndex raises SelectedIndexChanged, which runs PopulateFieldLists while
        ' _expenseRows is still empty. That run takes the default path because the count is zero.
        Me.FilterComboBox.SelectedIndex = 0
        ' The 0 pairs with the single blank entry at index 0, and PopulateFieldLists treats a
        ' value of zero or less as no group and adds the default items.
        Me._expenseRows.Add(0)
        ' Runs PopulateFieldLists again now that _expenseRows has its entry. With value 0 at index
        ' 0, it again ends with the default items.
        Me.PopulateFieldLists()
        ' Only the rows are cleared, and the columns from BuildResultColumns stay in place.
        Me.DetailsGrid.Rows.Clear()
        Me.StatusLabel4.Text = ""
    End Sub

    ''' <summary>
    ''' Rebuilds FormatCombo and LocaleComboBox whenever the group choice changes, so both lists
    ''' match the selected group.
    ''' </summary>
    Private Sub HandleGroupSelectionChanged(ByVal a As System.Object, ByVal e As System.EventArgs) Handles FilterComboBox.SelectedIndexChanged
        Me.PopulateFieldLists()
    End Sub
    ''' <summary>
    ''' Fills FormatCombo and LocaleComboBox with identical items in identical order, so any index
    ''' means the same entry in both lists. Each list starts with four fixed items, followed by
    ''' group-specific or default items.
    ''' </summary>
    Private Sub PopulateFieldLists()
        ' The four fixed items are added outside the Try, so they are in place before any group
        ' lookup can fail.
        Me.FormatCombo.Items.Clear()
        Me.FormatCombo.Items.Add(AppSettings.FormatText(StringDecoder.DecodeString("", 59219), StringDecoder.DecodeString("", 57418), "", "", ""))
        Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 58281))
        Me.FormatCombo.Items.Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61391), StringDecoder.DecodeString("", 60611), "", "", ""))
        Me.FormatCombo.Items.Add(AppSettings.FormatText(StringDecoder.DecodeString("", 57903), StringDecoder.DecodeString("", 61618), "", "", ""))
        Me.LocaleComboBox.Items.Clear()
        Me.LocaleComboBox.Items.Add(AppSettings.FormatText(StringDecoder.DecodeString("", 59219), StringDecoder.DecodeString("", 57418), "", "", ""))
        Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 58281))
        Me.LocaleComboBox.Items.Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61391), StringDecoder.DecodeString("", 60611), "", "", ""))
        Me.LocaleComboBox.Items.Add(AppSettings.FormatText(StringDecoder.DecodeString("", 57903), StringDecoder.DecodeString("", 61618), "", "", ""))
        Try
            ' aww marks the cases with no usable group, where the default items are added after
            ' the lookup.
            Dim aww As Boolean = False
            ' This checks only that the list is non-empty. The Item call below also needs an entry
            ' at the selected index, and if it is missing the exception reaches the Catch.
            If (Me.FilterComboBox.SelectedIndex >= 0) And (Me._expenseRows.Count > 0) Then
                ' A group value of zero or less, such as the 0 added by ResetSearchFilters, means
                ' no group.
                If CInt(Me._expenseRows.Item(Me.FilterComboBox.SelectedIndex)) > 0 Then
                    Dim aRowList() As DataRow
                    ' Rows come from the shared groups table, filtered by a decoded prefix joined
                    ' to the group value and sorted by a decoded sort expression. Only the first
                    ' row of that order is used.
                    aRowList = JallaTo.modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 63385) & CStr(Me._expenseRows.Item(Me.FilterComboBox.SelectedIndex)) & "", StringDecoder.DecodeString("", 62085))
                    ' GetUpperBound(0) is -1 when no row matches. aww then stays False, and each
                    ' combo keeps only its four fixed items.
                    If aRowList.GetUpperBound(0) >= 0 Then
                        ' Convert.ToString turns a DBNull field into an empty string, so a missing
                        ' value gives only the decoded suffix, which then splits into very few
                        ' parts and takes the default path.
                        Dim aListLine As String = Convert.ToString(aRowList(0)(StringDecoder.DecodeString("", 62702))) & StringDecoder.DecodeString("", 57577)
                        Dim charSplit() As Char
                        ' ReDim makes a one-element array, so the split uses the comma alone as
                        ' separator.
                        ReDim charSplit(0)
                        charSplit(0) = ","c
                        Dim aTempArray() As String = aListLine.Split(charSplit)

                        ' Fewer than 16 parts means the list is too short to use. For example,
                        ' "a,b,c" gives upper bound 2, so the default items are added.
                        If aTempArray.GetUpperBound(0) < 15 Then
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 61287), StringDecoder.DecodeString("", 62758), "", "", ""))
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 63152), StringDecoder.DecodeString("", 57648), "", "", ""))
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 57754), StringDecoder.DecodeString("", 58689), "", "", ""))
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 62235), StringDecoder.DecodeString("", 57800), "", "", ""))
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 60687), StringDecoder.DecodeString("", 57845), "", "", ""))
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59081), StringDecoder.DecodeString("", 58617), "", "", ""))
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59145), StringDecoder.DecodeString("", 59322), "", "", ""))
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 63725), StringDecoder.DecodeString("", 62669), "", "", ""))
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59595), StringDecoder.DecodeString("", 62262), "", "", ""))
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 57903), StringDecoder.DecodeString("", 61618), "", "", ""))
                            ' This final item follows the ten prefixed entries, giving eleven
                            ' default items in each combo.
                            Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 58905))

                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 61287), StringDecoder.DecodeString("", 62758), "", "", ""))
                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 63152), StringDecoder.DecodeString("", 57648), "", "", ""))
                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 57754), StringDecoder.DecodeString("", 58689), "", "", ""))
                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 62235), StringDecoder.DecodeString("", 57800), "", "", ""))
                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 60687), StringDecoder.DecodeString("", 57845), "", "", ""))
                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59081), StringDecoder.DecodeString("", 58617), "", "", ""))
                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59145), StringDecoder.DecodeString("", 59322), "", "", ""))
                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 63725), StringDecoder.DecodeString("", 62669), "", "", ""))
                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59595), StringDecoder.DecodeString("", 62262), "", "", ""))
                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 57903), StringDecoder.DecodeString("", 61618), "", "", ""))
                            Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 58905))
                        Else
                            ' This runs only with at least 16 parts, so indexes 0 to 9 always
                            ' exist. Parts after index 9 are not used, and no eleventh trailing
                            ' item is added on this path.
                            Dim aCount As Int16
                            For aCount = 0 To 9
                                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & aTempArray(aCount))
                                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & aTempArray(aCount))
                            Next
                        End If
                    End If
                Else
                    ' A selected group with a value of zero or less falls back to the default
                    ' items.
                    aww = True
                End If
            Else
                ' No selection, or an empty _expenseRows, also falls back to the default items.
                aww = True
            End If
            ' This repeats the same eleven items as the short-list branch, so both fallback paths
            ' produce the same lists.
            If aww Then
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 61287), StringDecoder.DecodeString("", 62758), "", "", ""))
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 63152), StringDecoder.DecodeString("", 57648), "", "", ""))
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 57754), StringDecoder.DecodeString("", 58689), "", "", ""))
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 62235), StringDecoder.DecodeString("", 57800), "", "", ""))
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 60687), StringDecoder.DecodeString("", 57845), "", "", ""))
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59081), StringDecoder.DecodeString("", 58617), "", "", ""))
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59145), StringDecoder.DecodeString("", 59322), "", "", ""))
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 63725), StringDecoder.DecodeString("", 62669), "", "", ""))
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59595), StringDecoder.DecodeString("", 62262), "", "", ""))
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 57903), StringDecoder.DecodeString("", 61618), "", "", ""))
                Me.FormatCombo.Items.Add(StringDecoder.DecodeString("", 58905))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 61287), StringDecoder.DecodeString("", 62758), "", "", ""))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 63152), StringDecoder.DecodeString("", 57648), "", "", ""))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 57754), StringDecoder.DecodeString("", 58689), "", "", ""))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 62235), StringDecoder.DecodeString("", 57800), "", "", ""))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 60687), StringDecoder.DecodeString("", 57845), "", "", ""))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59081), StringDecoder.DecodeString("", 58617), "", "", ""))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59145), StringDecoder.DecodeString("", 59322), "", "", ""))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 63725), StringDecoder.DecodeString("", 62669), "", "", ""))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59595), StringDecoder.DecodeString("", 62262), "", "", ""))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 57903), StringDecoder.DecodeString("", 61618), "", "", ""))
                Me.LocaleComboBox.Items.Add(StringDecoder.DecodeString("", 58905))
            End If
        Catch ex As Exception
            ' Inside a Catch, VB sets Err from the caught exception, so Err.Description holds its
            ' message. Any items added before the failure are kept.
            MsgBox(StringDecoder.DecodeString("", 60772) & Err.Description)
        End Try
        ' The four fixed items added before the Try make this count at least four whenever this
        ' line is reached.
        If (Me.FormatCombo.Items.Count > 0) Then
            Me.FormatCombo.SelectedIndex = 0
        End If
        If (Me.LocaleComboBox.Items.Count > 0) Then
            Me.LocaleComboBox.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' A click on the search button passes straight to RunSearch, which does all of the search
    ''' work.
    ''' </summary>
    Private Sub HandleSearchChanged(ByVal a As System.Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        Me.RunSearch()
    End Sub

End Class
