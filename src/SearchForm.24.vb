' Event handlers for a search form. Opening FilterComboBox's dropdown rebuilds it from the shared
' groups table, keeping _expenseRows as a parallel list of ids, one per combo item. Most menu
' clicks hand off to a form method, and the ones that change data then set StatusLabel4. The
' print-preview handlers put the chosen grid in prtSearchResults and a row index in _focusRowIndex
' for as long as the modal preview is open. A cell click selects the cell and enables
' RefreshTimer, and the next tick records the clicked row's id and opens the context menu for the
' current tab.
Imports JallaTo

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the grid being previewed only while a preview dialog is open; every preview handler
    ''' resets it to Nothing once ShowDialog returns.
    ''' </summary>
    Private prtSearchResults As DataGridView

    ''' <summary>
    ''' Runs each time the dropdown opens, so the items always reflect the current contents of
    ''' Global_DataTable_Groups. FilterComboBox.Items and _expenseRows are filled in the same order,
    ''' so combo index i maps to _expenseRows(i). For example, two matching group rows give three
    ''' items and an id list of [0, id1, id2].
    ''' </summary>
    Private Sub LoadGroups(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterComboBox.DropDown
        Try
            ' The wait cursor is restored in Finally, so it is reset even when building the list
            ' fails.
            Me.Cursor = Cursors.WaitCursor
            ' Both lists are cleared together so they start empty and stay index-aligned.
            _expenseRows.Clear()
            FilterComboBox.Items.Clear()
            FilterComboBox.Items.Add(StringDecoder.DecodeString("", 60391))
            ' New Integer is 0, so the fixed leading entry is paired with id 0.
            _expenseRows.Add(New Integer)

            ' strQuery stays empty unless ExtraFilter is longer than two characters. In that case
            ' the Select filter is only the fixed prefix.
            Dim strQuery As String = ""
            ' Len returns 0 for Nothing, so an unset ExtraFilter skips the whole block.
            If Len(AppSettings.ExtraFilter) > 2 Then
                ' The first character of ExtraFilter picks one of three cases: one marker adds no
                ' clause, a second marker is stripped before joining, and any other first
                ' character passes the whole string to JoinColumnValues.
                If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530) Then
                    strQuery = ""
                ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                    ' Substring(1) drops the marker character, so only the rest of the setting is
                    ' joined into the clause.
                    strQuery = StringDecoder.DecodeString("", 60368) & _
                                    AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & StringDecoder.DecodeString("", 59505)
                Else
                    strQuery = StringDecoder.DecodeString("", 61255) & _
                                    AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
                End If
            End If

            ' The second argument to DataTable.Select is the sort expression. It is decoded from
            ' the same key as the column read for each item's text below, so the items appear in
            ' the order of that column.
            Dim rowsGroups() As DataRow = _
                    modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 59567) & strQuery, StringDecoder.DecodeString("", 61316))

            ' Each row adds exactly one combo item and one id, which keeps the two lists aligned.
            For Each rowGroup As DataRow In rowsGroups
                FilterComboBox.Items.Add(rowGroup(StringDecoder.DecodeString("", 61316)))
                _expenseRows.Add(rowGroup(StringDecoder.DecodeString("", 58281)))
            Next
        Catch ex As Exception
            ' Any exception is swallowed here. Instead of an error, an extra fixed item is
            ' appended after whatever items were already added.
            FilterComboBox.Items.Add(StringDecoder.DecodeString("", 61388))
        Finally
            Me.Cursor = Cursors.Default
        End Try

        ' This sits outside the Try, so the leading entry, which was added first, is selected
        ' whether or not loading succeeded.
        FilterComboBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The menu handlers follow one pattern: call a form method, and for the data-changing actions
    ''' set StatusLabel4 from FormatText with the same fixed arguments each time.
    ''' </summary>
    Private Sub ExecuteFirstAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveMenuItem.Click
        EditItem()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub ExecuteSecondAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        ' Unlike the editing actions, this one leaves StatusLabel4 unchanged.
        SelectCurrentRowId()
    End Sub

    Private Sub ExecuteThirdAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        RescheduleAppointments()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub ExecuteFourthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenuItem.Click
        ShiftAllAppointments()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub ExecuteFifthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameMenuItem.Click
        ProcessRecords()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub ExecuteSixthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditMenuItem.Click
        OpenSearchAndReport()
    End Sub

    Private Sub ExecuteSeventhAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshMenuItem.Click
        SyncResultsToCloud()
    End Sub

    ''' <summary>
    ''' Shared preview sequence. A fresh PageSettings is created each time, so earlier page choices
    ''' are not carried over. On OK the page and printer settings are copied into PrintJob, the grid
    ''' and row index are recorded, and the modal preview is shown. Cancel leaves PrintJob
    ''' untouched.
    ''' </summary>
    Private Sub PreviewGroupGridPrint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteMenuItem.Click
        Try
            PageSetup.PageSettings = New System.Drawing.Printing.PageSettings()
            Dim dlgResult As System.Windows.Forms.DialogResult
            dlgResult = PageSetup.ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                PrintJob.DefaultPageSettings = PageSetup.PageSettings
                PrintJob.PrinterSettings = PageSetup.PrinterSettings
                prtSearchResults = ResultsGrid4
                ' Stores the current row's index, which marks this as a single-row preview; the
                ' "All" handlers store -1 instead. If the grid has no current row, CurrentRow is
                ' Nothing, and the exception ends up in the message box.
                _focusRowIndex = ResultsGrid4.CurrentRow.Index
                Dim myPrintPreviewDialog As New PrintPreviewDialog
                myPrintPreviewDialog.Document = PrintJob
                myPrintPreviewDialog.ShowDialog()
                ' The preview is modal, so this reset runs only after the user closes it. The grid
                ' reference is therefore held for the whole preview.
                prtSearchResults = Nothing
                myPrintPreviewDialog.Dispose()
            End If
        Catch ex As System.Exception
            ' Any failure in page setup or preview is reported as a message box rather than
            ' propagated.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ExecuteEighthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click
        OpenPageDetails()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub ExecuteNinthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
        SelectRecord()
    End Sub

    Private Sub ExecuteTenthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterMenuItem.Click
        OpenEntryDialog()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub ExecuteEleventhAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseMenuItem.Click
        EditEntry()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub PreviewMemberGridPrint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomMenuItem.Click
        Try
            PageSetup.PageSettings = New System.Drawing.Printing.PageSettings()
            Dim dlgResult As System.Windows.Forms.DialogResult
            dlgResult = PageSetup.ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                PrintJob.DefaultPageSettings = PageSetup.PageSettings
                PrintJob.PrinterSettings = PageSetup.PrinterSettings
                prtSearchResults = DetailsGrid
                _focusRowIndex = DetailsGrid.CurrentRow.Index
                Dim myPrintPreviewDialog As New PrintPreviewDialog
                myPrintPreviewDialog.Document = PrintJob
                myPrintPreviewDialog.ShowDialog()
                prtSearchResults = Nothing
                myPrintPreviewDialog.Dispose()
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on tab 1. It searches _eventRows, which is parallel to FilterComboBox2's items,
    ''' for the id in cell 0 of the current DetailsGrid row. CStr on both sides lets an integer 9
    ''' match a string "9". With _eventRows = [0, 5, 9] and a row id of 9, index 2 is selected.
    ''' </summary>
    Private Sub SaveGroupSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintMenuItem.Click
        Dim blnFound As Boolean = False
        If MainTabs.SelectedIndex = 1 Then
            ResetFilters2()
            ' The lookup uses _eventRows as it stands after ResetFilters2 has run.
            For intIndex As Integer = 0 To _eventRows.Count - 1
                If CStr(_eventRows(intIndex)) = CStr(DetailsGrid.CurrentRow.Cells(0).Value) Then
                    FilterComboBox2.SelectedIndex = intIndex
                    blnFound = True
                    Exit For
                End If
            Next
            ' When the id is not found, the id from cell 0 and the display text from cell 1 are
            ' appended as a new pair. Count - 1 is then the index of the item just added.
            If Not blnFound Then
                _eventRows.Add(DetailsGrid.CurrentRow.Cells(0).Value)
                FilterComboBox2.Items.Add(DetailsGrid.CurrentRow.Cells(1).Value)
                FilterComboBox2.SelectedIndex = FilterComboBox2.Items.Count - 1
            End If
            ' The search runs with the new selection before switching to tab 0, so the results are
            ' already loaded when that tab appears.
            RefreshResults("")
            MainTabs.SelectedIndex = 0
        End If
        ' This is outside the If, so the tab state is refreshed on every tab, even when nothing
        ' was selected.
        RefreshTabState(True)
    End Sub

    Private Sub ExecuteTwelfthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutMenuItem.Click
        DeleteEntries()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub PreviewMemberGridAll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyAllMenuItem.Click
        Try
            PageSetup.PageSettings = New System.Drawing.Printing.PageSettings()
            Dim dlgResult As System.Windows.Forms.DialogResult
            dlgResult = PageSetup.ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                PrintJob.DefaultPageSettings = PageSetup.PageSettings
                PrintJob.PrinterSettings = PageSetup.PrinterSettings
                prtSearchResults = DetailsGrid
                ' -1 means no single focused row; the same grid as the current-row preview is
                ' passed, but as a whole.
                _focusRowIndex = -1
                Dim myPrintPreviewDialog As New PrintPreviewDialog
                myPrintPreviewDialog.Document = PrintJob
                myPrintPreviewDialog.ShowDialog()
                prtSearchResults = Nothing
                myPrintPreviewDialog.Dispose()
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ExecuteThirteenthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllMenuItem.Click
        ' Like the cloud and export actions, this leaves StatusLabel4 unchanged.
        SyncSelectedToCloud()
    End Sub

    ''' <summary>
    ''' Only on tab 1. It reads the id from cell 0 of the current DetailsGrid row before
    ''' ResetSearchFilters, so the value is captured first.
    ''' </summary>
    Private Sub ApplyFilterFromRow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoMenuItem.Click
        Dim strValue As String
        If MainTabs.SelectedIndex = 1 Then
            strValue = CStr(DetailsGrid.CurrentRow.Cells(0).Value)
            ResetSearchFilters()
            ' Index 14 is a fixed position in FormatCombo that is set before the id is placed in
            ' FilterBox and LoadSchedule runs.
            FormatCombo.SelectedIndex = 14
            ' Concatenating with empty strings keeps the text equal to strValue and turns a
            ' Nothing value into an empty string.
            FilterBox.Text = "" & strValue & ""
            LoadSchedule()
        End If
    End Sub

    Private Sub ExecuteFourteenthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstMenuItem.Click
        OpenEntry()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub ExecuteFifteenthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondMenuItem.Click
        EditEntry2()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub PreviewSessionGridPrint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThirdMenuItem.Click
        Try
            PageSetup.PageSettings = New System.Drawing.Printing.PageSettings()
            Dim dlgResult As System.Windows.Forms.DialogResult
            dlgResult = PageSetup.ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                PrintJob.DefaultPageSettings = PageSetup.PageSettings
                PrintJob.PrinterSettings = PageSetup.PrinterSettings
                prtSearchResults = ResultsGrid
                ' Session preview of the current ResultsGrid row; the "All" twin below passes -1
                ' for the same grid.
                _focusRowIndex = ResultsGrid.CurrentRow.Index
                Dim myPrintPreviewDialog As New PrintPreviewDialog
                myPrintPreviewDialog.Document = PrintJob
                myPrintPreviewDialog.ShowDialog()
                prtSearchResults = Nothing
                myPrintPreviewDialog.Dispose()
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ExecuteSixteenthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FifthMenuItem.Click
        SaveGroups()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub PreviewSessionGridAll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SixthMenuItem.Click
        Try
            PageSetup.PageSettings = New System.Drawing.Printing.PageSettings()
            Dim dlgResult As System.Windows.Forms.DialogResult
            dlgResult = PageSetup.ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                PrintJob.DefaultPageSettings = PageSetup.PageSettings
                PrintJob.PrinterSettings = PageSetup.PrinterSettings
                prtSearchResults = ResultsGrid
                ' -1 previews every ResultsGrid row rather than one.
                _focusRowIndex = -1
                Dim myPrintPreviewDialog As New PrintPreviewDialog
                myPrintPreviewDialog.Document = PrintJob
                myPrintPreviewDialog.ShowDialog()
                prtSearchResults = Nothing
                myPrintPreviewDialog.Dispose()
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ExecuteSeventeenthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeventhMenuItem.Click
        ExportSelectedRows()
    End Sub

    Private Sub ExecuteEighteenthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FourteenthMenuItem.Click
        DeleteAll()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub PreviewListGridAll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FifteenthMenuItem.Click
        Try
            PageSetup.PageSettings = New System.Drawing.Printing.PageSettings()
            Dim dlgResult As System.Windows.Forms.DialogResult
            dlgResult = PageSetup.ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                ' prtSearchResults is reassigned a few lines down, so between here and there the
                ' field is Nothing.
                prtSearchResults = Nothing
                PrintJob.DefaultPageSettings = PageSetup.PageSettings
                PrintJob.PrinterSettings = PageSetup.PrinterSettings
                prtSearchResults = ItemsGrid
                _focusRowIndex = -1
                Dim myPrintPreviewDialog As New PrintPreviewDialog
                myPrintPreviewDialog.Document = PrintJob
                myPrintPreviewDialog.ShowDialog()
                prtSearchResults = Nothing
                myPrintPreviewDialog.Dispose()
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ExecuteNineteenthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SixteenthMenuItem.Click
        UploadSelected()
    End Sub

    Private Sub ExecuteTwentiethAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenthMenuItem.Click
        OpenItemDialog()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub ExecuteTwentyFirstAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EleventhMenuItem.Click
        EditSelectedItem()
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59027), StringDecoder.DecodeString("", 61225), "", "", "")
    End Sub

    Private Sub PreviewListGridPrint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwelfthMenuItem.Click
        Try
            PageSetup.PageSettings = New System.Drawing.Printing.PageSettings()
            Dim dlgResult As System.Windows.Forms.DialogResult
            dlgResult = PageSetup.ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                PrintJob.DefaultPageSettings = PageSetup.PageSettings
                PrintJob.PrinterSettings = PageSetup.PrinterSettings
                prtSearchResults = ItemsGrid
                ' Records ItemsGrid's current row. A grid with no current row throws here, and the
                ' handler's message box reports it.
                _focusRowIndex = ItemsGrid.CurrentRow.Index
                Dim myPrintPreviewDialog As New PrintPreviewDialog
                myPrintPreviewDialog.Document = PrintJob
                myPrintPreviewDialog.ShowDialog()
                prtSearchResults = Nothing
                myPrintPreviewDialog.Dispose()
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PreviewReportGridAll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwentyFirstMenuItem.Click
        Try
            PageSetup.PageSettings = New System.Drawing.Printing.PageSettings()
            Dim dlgResult As System.Windows.Forms.DialogResult
            dlgResult = PageSetup.ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                PrintJob.DefaultPageSettings = PageSetup.PageSettings
                PrintJob.PrinterSettings = PageSetup.PrinterSettings
                prtSearchResults = ResultsGrid2
                ' ResultsGrid2 preview with -1; PreviewReportGridPrint below passes the current
                ' row index for the same grid.
                _focusRowIndex = -1
                Dim myPrintPreviewDialog As New PrintPreviewDialog
                myPrintPreviewDialog.Document = PrintJob
                myPrintPreviewDialog.ShowDialog()
                prtSearchResults = Nothing
                myPrintPreviewDialog.Dispose()
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PreviewReportGridPrint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NineteenthMenuItem.Click
        Try
            PageSetup.PageSettings = New System.Drawing.Printing.PageSettings()
            Dim dlgResult As System.Windows.Forms.DialogResult
            dlgResult = PageSetup.ShowDialog()
            If dlgResult = System.Windows.Forms.DialogResult.OK Then
                PrintJob.DefaultPageSettings = PageSetup.PageSettings
                PrintJob.PrinterSettings = PageSetup.PrinterSettings
                prtSearchResults = ResultsGrid2
                _focusRowIndex = ResultsGrid2.CurrentRow.Index
                Dim myPrintPreviewDialog As New PrintPreviewDialog
                myPrintPreviewDialog.Document = PrintJob
                myPrintPreviewDialog.ShowDialog()
                prtSearchResults = Nothing
                myPrintPreviewDialog.Dispose()
            End If
        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' RowIndex is -1 for a header click, which is ignored. Setting CurrentCell makes the tick
    ''' handler read the row that was clicked, not the previously selected one.
    ''' </summary>
    Private Sub SelectSessionCellOnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles ResultsGrid.CellMouseClick
        If e.RowIndex >= 0 Then
            ResultsGrid.CurrentCell = ResultsGrid(e.ColumnIndex, e.RowIndex)
            ' The menu is not opened here. Enabling the timer defers it to the next tick, after
            ' this click handler has returned.
            RefreshTimer.Enabled = True
        End If
    End Sub

    Private Sub SelectMemberCellOnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DetailsGrid.CellMouseClick
        If e.RowIndex >= 0 Then
            DetailsGrid.CurrentCell = DetailsGrid(e.ColumnIndex, e.RowIndex)
            RefreshTimer.Enabled = True
        End If
    End Sub

    Private Sub SelectReportCellOnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles ResultsGrid2.CellMouseClick
        If e.RowIndex >= 0 Then
            ResultsGrid2.CurrentCell = ResultsGrid2(e.ColumnIndex, e.RowIndex)
            RefreshTimer.Enabled = True
        End If
    End Sub

    '**** right click on a result row: show the menu of the current tab
    Private Sub ShowTabMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        ' Disabling the timer first makes each click open at most one menu.
        RefreshTimer.Enabled = False
        ' Tab 2 and any index not listed open no menu. Tab 3 opens its menu without storing an id.
        Select Case MainTabs.SelectedIndex
            Case 0
                ' Tab 0 stores the id from cell 0 of ResultsGrid4 in AppSettings.PageSize, which
                ' is shared settings state rather than a form field. Convert.ToInt32 gives 0 for
                ' Nothing and throws for DBNull.
                AppSettings.PageSize = Convert.ToInt32(ResultsGrid4.CurrentRow.Cells(0).Value)
                ' MousePosition is read when the tick fires, in screen coordinates, so the menu
                ' opens wherever the pointer is at that moment.
                TrayContextMenu.Show(MousePosition)
            Case 1
                ' _entryId set here is what ReloadPendingPage later passes to ShowEditor, so that
                ' menu item acts on the row clicked on tab 1.
                _entryId = Convert.ToInt32(DetailsGrid.CurrentRow.Cells(0).Value)
                ListContextMenu.Show(MousePosition)
            Case 3 : ContextMenuTwo.Show(MousePosition)
            Case 4
                ' Records the ResultsGrid row id for the actions on EditorContextMenu.
                _currentEntryId = Convert.ToInt32(ResultsGrid.CurrentRow.Cells(0).Value)
                EditorContextMenu.Show(MousePosition)
            Case 5
                ' Records the ItemsGrid row id before ContextMenu opens.
                _currentId = Convert.ToInt32(ItemsGrid.CurrentRow.Cells(0).Value)
                ContextMenu.Show(MousePosition)
        End Select
    End Sub

    Private Sub ReloadFirstPage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwentyThirdMenuItem.Click
        ' Passes a fixed 0, while ReloadPendingPage passes the id recorded on the last tab-1
        ' click.
        ShowEditor(0)
    End Sub

    Private Sub ExecuteTwentySecondAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwentyFourthMenuItem.Click
        ShowNewEntry()
    End Sub

    Private Sub ExecuteTwentyThirdAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwentyFifthMenuItem.Click
        OpenNewEntry()
    End Sub

    Private Sub ExecuteTwentyFourthAction(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwentySixthMenuItem.Click
        AddNewItem()
    End Sub

    Private Sub ReloadPendingPage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwentySeventhMenuItem.Click
        ' Uses the _entryId stored by the tick handler when the tab-1 menu was opened. If no tab-1
        ' row has been clicked yet, it holds whatever value it had before.
        ShowEditor(_entryId)
    End Sub

End Class
