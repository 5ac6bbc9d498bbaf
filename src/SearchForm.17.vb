' Runs a search built from the category combo and the query box, copies six values from each
' returned row into ResultsGrid2 and reports the row count in StatusLabel4. BuildResultColumns2
' lays out the six columns in the same order RunSearch adds values, so the first cell of each row
' is the id that HandleCellClick reads. A double-click either stores that id in _selectedId and
' closes the form, when _selectedId is negative, or hides the form, reads the entry, sets
' AppSettings.PageSize and calls EditItem before showing the form again. Other methods open
' OptionsForm2 for a new or existing schedule, and SaveGroups writes one statement per group row
' and then reloads Global_DataTable_Groups.
Imports JallaTo

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

#Region " Variablies "

#End Region

    ''' <summary>
    ''' The query is built from decoded fragments around the category text, and the wait cursor is
    ''' restored at the end in both outcomes, because the Catch handles the failure without
    ''' rethrowing.
    ''' </summary>
    Private Sub RunSearch()

        Dim sql As String

        Cursor = Cursors.WaitCursor

        sql = StringDecoder.DecodeString("", 59028) & CategoryCombo.Text & StringDecoder.DecodeString("", 59088)

        'Append Search Criteria
        If QueryTextBox.Text <> StringDecoder.DecodeString("", 60391) Then
            ' Only non-matching query text is appended, with every occurrence of one fragment
            ' replaced by another before it is inserted.
            sql &= StringDecoder.DecodeString("", 59624) & QueryTextBox.Text.Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 62043)
        End If
        If Not AppSettings.IsOffline Then
            ' The paging clause is added only when the application is not offline, and it places
            ' AppSettings.DisplayPage into the text twice.
            sql &= StringDecoder.DecodeString("", 59981) & CStr(AppSettings.DisplayPage) & StringDecoder.DecodeString("", 63395) & CStr(AppSettings.DisplayPage) & StringDecoder.DecodeString("", 59505)
        End If

        'Get Records
        ResultsGrid2.Rows.Clear()
        Try
            Dim results As DataSet = SQL_Read_DataSet(sql, Nothing, False, False, False, False)
            ' An empty filter keeps all rows, and the sort expression orders them by the same
            ' column that supplies the second grid value.
            Dim rws() As DataRow = results.Tables(0).Select("", StringDecoder.DecodeString("", 63214))
            ' GetUpperBound(0) returns -1 for an empty array, so no rows are added when the query
            ' returns nothing.
            If rws.GetUpperBound(0) >= 0 Then
                For Each rw As DataRow In rws
                    ResultsGrid2.Rows.Add(rw(StringDecoder.DecodeString("", 58281)), rw(StringDecoder.DecodeString("", 63214)), rw(StringDecoder.DecodeString("", 57657)), rw(StringDecoder.DecodeString("", 62010)), rw(StringDecoder.DecodeString("", 63134)), rw(StringDecoder.DecodeString("", 62064)))
                Next
            End If
            ' With rows, the count comes first in the status text. With none, formatted text takes
            ' the place of the count.
            If ResultsGrid2.Rows.Count > 0 Then
                StatusLabel4.Text = CStr(ResultsGrid2.RowCount) & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 57898), StringDecoder.DecodeString("", 60704), "", "", "")
            Else
                StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 57898), StringDecoder.DecodeString("", 60704), "", "", "")
            End If
        Catch
            ' The error row has id 0, which fails the "> 0" test in HandleCellClick, so
            ' double-clicking it does nothing.
            ResultsGrid2.Rows.Add(0, StringDecoder.DecodeString("", 57359))
            MsgBox(StringDecoder.DecodeString("", 57712) & Err.Description)
        End Try
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Header cells report RowIndex -1 and are ignored. For any data row the refresh timer is
    ''' stopped before either branch runs.
    ''' </summary>
    Private Sub HandleCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ResultsGrid2.CellDoubleClick

        If e.RowIndex >= 0 Then

            RefreshTimer.Enabled = False

            ' A negative _selectedId puts the form in picking mode, where a double-click returns a
            ' choice instead of opening an editor.
            If _selectedId < 0 Then

                'Exit
                If (Not _isLoading) And Convert.ToInt32(ResultsGrid2.CurrentRow.Cells(0).Value) > 0 Then
                    ' The id is stored before Close, and once it is non-negative a later
                    ' double-click would take the editing branch.
                    _selectedId = Convert.ToInt32(ResultsGrid2.CurrentRow.Cells(0).Value)
                    Me.Close()
                End If

            Else

                If (Not _isLoading) And Convert.ToInt32(ResultsGrid2.CurrentRow.Cells(0).Value) > 0 Then
                    Try
                        ' The form is hidden while the entry is edited. Show at the end runs even
                        ' after a failure, because the empty Catch handles any exception.
                        Me.Hide()
                        ' The entry is read by appending the id from the row's first, narrow
                        ' column to a decoded query.
                        Dim entrySql As String = StringDecoder.DecodeString("", 62657) & CStr(ResultsGrid2.CurrentRow.Cells(0).Value)
                        Dim entryData As DataSet = SQL_Read_DataSet(entrySql, Nothing, False, False, False, False)
                        If entryData.Tables(0).Rows.Count > 0 Then
                            RefreshTimer.Enabled = False
                            ' PageSize is taken from the first returned row with CInt before
                            ' EditItem runs, and EditItem is skipped when no row comes back.
                            AppSettings.PageSize = CInt(entryData.Tables(0).Rows(0)(StringDecoder.DecodeString("", 62566)))
                            EditItem()
                        End If
                        entryData = Nothing
                    Catch ex As Exception
                    End Try
                    Me.Show()
                    Cursor = Cursors.Arrow
                    StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' The six columns must stay in the order of the values RunSearch adds, or the cells will no
    ''' longer match their headers. The 5-pixel first column holds the id, and the third column
    ''' fills the remaining width.
    ''' </summary>
    Private Sub BuildResultColumns2()

        ResultsGrid2.Columns.Clear()

        Dim column1 As New DataGridViewTextBoxColumn
        With column1
            .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61097), StringDecoder.DecodeString("", 58281), "", "", "")
            .Width = 5
        End With
        ResultsGrid2.Columns.Add(column1)

        Dim column2 As New DataGridViewTextBoxColumn
        With column2
            .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61673), StringDecoder.DecodeString("", 61935), "", "", "")
            .Width = 75
        End With
        ResultsGrid2.Columns.Add(column2)

        Dim column3 As New DataGridViewTextBoxColumn
        With column3
            .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 60543), StringDecoder.DecodeString("", 57657), "", "", "")
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
        ResultsGrid2.Columns.Add(column3)

        Dim column4 As New DataGridViewTextBoxColumn
        With column4
            .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 59491), StringDecoder.DecodeString("", 62913), "", "", "")
            .Width = 75
        End With
        ResultsGrid2.Columns.Add(column4)

        Dim column5 As New DataGridViewTextBoxColumn
        With column5
            .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 63719), StringDecoder.DecodeString("", 62940), "", "", "")
            .Width = 100
        End With
        ResultsGrid2.Columns.Add(column5)

        Dim column6 As New DataGridViewTextBoxColumn
        With column6
            .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61975), StringDecoder.DecodeString("", 62056), "", "", "")
            .Width = 100
        End With
        ResultsGrid2.Columns.Add(column6)

    End Sub

    ''' <summary>
    ''' ItemGrid gets four columns, and the second and third columns use the same header text.
    ''' </summary>
    Private Sub BuildSearchColumns()

        ItemGrid.Columns.Clear()

        Dim column1 As New DataGridViewTextBoxColumn
        With column1
            .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61097), StringDecoder.DecodeString("", 58281), "", "", "")
            .Width = 5
        End With
        ItemGrid.Columns.Add(column1)

        Dim column2 As New DataGridViewTextBoxColumn
        With column2
            .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61673), StringDecoder.DecodeString("", 61935), "", "", "")
            .Width = 75
        End With
        ItemGrid.Columns.Add(column2)

        Dim column3 As New DataGridViewTextBoxColumn
        With column3
            .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61673), StringDecoder.DecodeString("", 61935), "", "", "")
            .Width = 75
        End With
        ItemGrid.Columns.Add(column3)

        Dim column4 As New DataGridViewTextBoxColumn
        With column4
            .HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 60543), StringDecoder.DecodeString("", 57657), "", "", "")
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
        ItemGrid.Columns.Add(column4)

    End Sub

    ''' <summary>
    ''' Empties both the status text and the results grid.
    ''' </summary>
    Private Sub ClearStatus()
        StatusLabel4.Text = ""
        ResultsGrid2.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Saving is refused only when the application is online and editing is not allowed. In offline
    ''' mode it goes ahead whatever AllowEdit holds.
    ''' </summary>
    Private Sub SaveGroups()

        'Check to see if you can
        If (Not AppSettings.IsOffline) And (Not AppSettings.AllowEdit) Then
            MsgBox(StringDecoder.DecodeString("", 60948), MsgBoxStyle.Critical)
            Exit Sub
        End If

        'Check the user wants to do this
        Dim answer As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 60400), StringDecoder.DecodeString("", 63023), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        ' Only Yes continues. Cancel and No both leave without changing anything.
        If answer = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If answer = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Try
            ' AddToList(-1) is called before the statements are built, so it runs even if building
            ' or writing them later fails.
            AppSettings.AddToList(-1)
            Dim statements As New ArrayList
            ' Each group row yields one statement ending in that row's id. All of them are passed
            ' to a single SQL_Write_DataSet call, and then the groups table is read again so the
            ' global copy reflects the write.
            For Each rw As DataRow In _groupDataSet.Tables(0).Select
                statements.Add(StringDecoder.DecodeString("", 59634) & CStr(rw(StringDecoder.DecodeString("", 58281))))
            Next
            SQL_Write_DataSet("", "", statements, Nothing, False)
            Global_DataTable_Groups = SQL_Read_DataSet(StringDecoder.DecodeString("", 58939), Nothing, False, False, False, False).Tables(0)
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 63382) & Err.Description)
        End Try

    End Sub

    Private Sub OpenNewEntry()
        Dim entryForm As New OptionsForm2
        With entryForm
            ' An id of 0 loads a blank schedule. ShowDialog blocks until the user closes it, after
            ' which the form is disposed.
            .LoadSchedule(0)
            entryForm.ShowDialog()
            .Dispose()
            StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
        End With
    End Sub

    Private Sub EditEntry2()
        ' The id is read from ResultsGrid's current row, and the schedule is loaded and saved
        ' without ever being shown, passing False.
        If Convert.ToInt32(ResultsGrid.CurrentRow.Cells(0).Value) > 0 Then
            Dim entryForm As New OptionsForm2
            With entryForm
                .LoadSchedule(Convert.ToInt32(ResultsGrid.CurrentRow.Cells(0).Value))
                .SaveSchedule(False)
                entryForm.Close()
                entryForm.Dispose()
                StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
            End With
        End If
    End Sub

    Private Sub OpenEntry()
        ' The "> 0" check reads ResultsGrid's current row, while the schedule actually loaded
        ' comes from _currentEntryId.
        If Convert.ToInt32(ResultsGrid.CurrentRow.Cells(0).Value) > 0 Then
            Try
                Me.Hide()
                Dim entryForm As New OptionsForm2
                entryForm.LoadSchedule(_currentEntryId)
                entryForm.ShowDialog()
                entryForm.Dispose()
                StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
            Catch ex As Exception
            End Try
            Me.Show()
        End If
    End Sub

    ''' <summary>
    ''' Runs AppHelpers when ImportButton is clicked.
    ''' </summary>
    Private Sub OnRefreshTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportButton.Click
        Me.AppHelpers()
    End Sub

End Class
