' Event handlers for a schedule window route menu clicks, grid and tree mouse events and a timer
' tick to search dialogs, editor dialogs and the form's own rebuild, refresh and edit methods.
' Several handlers write a new value into ValueBox and then call RebuildTree so the tree follows
' it. SaveButton.Enabled acts as a pending-changes flag: AddRecord and ApplyZoneFilter can turn it
' on, and SaveRecord refuses to open its search while it is on. Each splitter's position is read
' from settings whenever that splitter's visibility changes, with a built-in default when the
' setting is empty.
Imports JallaTo.modSQL

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    Private Sub SaveRecord(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditItem.Click
        ' While SaveButton is enabled, only the information message is shown and the handler
        ' exits, so no search dialog opens.
        Dim found As Boolean = SaveButton.Enabled
        Dim search As SearchForm
        If found Then
            MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57503), StringDecoder.DecodeString("", 60549), "", "", ""),
                      StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        search = New SearchForm
        With search
            .PopulateForm(True, False)
        End With

        ' The search dialog is shown only when SearchFile reports a match for ValueBox's text, but
        ' this form closes after the search either way.
        found = search.SearchFile(Application.StartupPath & StringDecoder.DecodeString("", 61709), ValueBox.Text)
        If found Then search.ShowDialog()
        search.Dispose()

        Me.Close()
    End Sub

    Private Sub ClearFilter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteItem3.Click
        ' A confirmation is asked only when ValueBox holds something other than empty or the reset
        ' value; answering No leaves everything unchanged.
        Dim canClear As Boolean = ValueBox.Text <> "" And ValueBox.Text <> StringDecoder.DecodeString("", 60944)

        If canClear Then
            If MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62629), StringDecoder.DecodeString("", 59864), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Else : Exit Sub
            End If
        End If

        ' This is the same value the test above compares against, so clearing again right away
        ' skips the prompt.
        ValueBox.Text = StringDecoder.DecodeString("", 60944)
        RebuildTree()
    End Sub

    Private Sub LoadRecord(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteItem2.Click
        Dim search As SearchForm
        Dim selectedId As Integer = 0

        search = New SearchForm
        With search
            ' SelectedCount is preset to -2 and read back after the dialog as a record id; only a
            ' positive value leads to a lookup, so the preset or zero means nothing was chosen.
            .SelectedCount = -2
            .PopulateForm(True, False)
        End With

        Dim found As Boolean = search.SearchFile(Application.StartupPath & StringDecoder.DecodeString("", 62228), "")
        search.ShowDialog()
        selectedId = search.SelectedCount
        search.Dispose()

        Dim result, lookup As DataSet
        If selectedId > 0 Then
            Dim sql As String = StringDecoder.DecodeString("", 62179) & CStr(selectedId)
            lookup = Nothing
            result = SQL_Read_DataSet(sql, lookup, False, False, False, False)
            ' ValueBox is updated only when exactly one row comes back; zero or several rows leave
            ' it and the tree as they are.
            If result.Tables(0).Rows.Count = 1 Then
                ValueBox.Text = CStr(result.Tables(0).Rows(0)(StringDecoder.DecodeString("", 59195)))
                RebuildTree()
            End If
        End If
    End Sub

    Private Sub AddRecord(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportItem2.Click
        Me.Cursor = Cursors.WaitCursor

        Dim editor As New TransactionEditForm
        With editor
            ' IdTextBox must hold an integer, or Convert.ToInt32 raises an exception before the
            ' dialog opens.
            .ParentId = Convert.ToInt32(IdTextBox.Text)
            .EntryId = 0
        End With

        editor.ShowDialog()
        ' Cleared once the dialog closes, whether or not the editor saved; only a save enables
        ' SaveButton.
        _dataSet3 = Nothing
        If editor.Saved Then SaveButton.Enabled = True
        editor.Dispose()
        Me.Cursor = Cursors.Arrow

        ' Runs after the cursor is restored, on every close of the editor.
        Me.RefreshHours(False)
    End Sub

    Private Sub NegateValue(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddItem2.Click
        ValueBox.Text = IdTextBox.Text

        Dim answer As DialogResult
        answer = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 59598), StringDecoder.DecodeString("", 62549), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' Example: with IdTextBox "42", Yes gives "-42" and No keeps "42"; CInt requires numeric
        ' text.
        If answer = Windows.Forms.DialogResult.Yes Then ValueBox.Text = CStr(-CInt(ValueBox.Text))
        answer = Windows.Forms.DialogResult.None

        RebuildTree()
    End Sub

    Private Sub ShowResultsMenu(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ResultsGrid.MouseUp
        Dim HT As DataGridView.HitTestInfo

        HT = Me.ResultsGrid.HitTest(e.X, e.Y)

        ' RowIndex -1 with Y below the header means the click was in the empty area under the
        ' rows; only there does the menu appear, placed at the pointer relative to the form's
        ' outer edge, shifted 6 right and 5 up.
        If HT.RowIndex = -1 And e.Y > Me.ResultsGrid.ColumnHeadersHeight Then
            ResultsMenu.Show(Me, Control.MousePosition.X - Me.Left + 6, Control.MousePosition.Y - Me.Top - 5)
        End If
    End Sub

    Private Sub ShowDetailsMenu(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DetailsGrid.MouseUp
        Dim HT As DataGridView.HitTestInfo

        HT = DetailsGrid.HitTest(e.X, e.Y)

        If HT.RowIndex = -1 And e.Y > DetailsGrid.ColumnHeadersHeight Then
            ' Same placement rule as the results grid menu.
            DetailsMenu.Show(Me, Control.MousePosition.X - Me.Left + 6, Control.MousePosition.Y - Me.Top - 5)
        End If
    End Sub

    Private Sub SelectMainNode(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CodeTree.MouseDown
        Dim NodeClicked As TreeNode
        Dim x, y As Integer

        Try
            x = Control.MousePosition.X
            y = Control.MousePosition.Y

            ' GetNodeAt returns Nothing over empty space, which clears the selection; selecting on
            ' mouse down, for any button, keeps SelectedNode on the node under the pointer.
            NodeClicked = CodeTree.GetNodeAt(e.X, e.Y)
            CodeTree.SelectedNode = NodeClicked

        Catch ex As Exception
        End Try
    End Sub

    Private Sub SelectSideNode(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ResultTree.MouseDown
        Dim NodeClicked As TreeNode
        Dim x, y As Integer

        Try
            x = Control.MousePosition.X
            y = Control.MousePosition.Y

            ' Same selection rule as the main tree.
            NodeClicked = ResultTree.GetNodeAt(e.X, e.Y)
            ResultTree.SelectedNode = NodeClicked

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ImportData(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownItem.Click
        Dim editor As ScheduleForm2
        Dim hasCode As Boolean = CodeTextBox.Text <> "" And CodeTextBox.Text <> StringDecoder.DecodeString("", 60944)

        If hasCode Then
            ' This form's Left and Top, joined by a separator, are kept in
            ' AppSettings.DefaultLanguage only while the nested form is open, then reset to empty.
            AppSettings.DefaultLanguage = CStr(Me.Left) & StringDecoder.DecodeString("", 60849) & CStr(Me.Top)

            editor = New ScheduleForm2
            editor.LoadEntry(0, CInt(CodeTextBox.Text), "", "")
            ' LoadEntry can leave the new form disposed, in which case no dialog is shown.
            If Not editor.IsDisposed Then editor.ShowDialog()
            editor.Dispose()

            AppSettings.DefaultLanguage = ""
            Reporting.MainForm.AppContext.RefreshView()

            ' AndAlso keeps CInt from running on non-numeric text; the tree is rebuilt only for a
            ' nonzero number.
            If IsNumeric(ValueBox.Text) AndAlso CInt(ValueBox.Text) <> 0 Then
                RebuildTree()
            End If
        End If
    End Sub

    Private Sub StopTimer(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer3.Tick
        ' The timer fires once: its first tick clears _isLoading and disables the timer.
        Me._isLoading = False
        RefreshTimer3.Enabled = False
    End Sub

    Private Sub ApplyZoneFilter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectionComboBox.SelectedIndexChanged
        Dim parts As String()
        Dim row As DataRow
        Dim rows As DataRow()

        If Not _allowCollapse Then
            SaveButton.Enabled = True
        End If

        ' The first four comma-separated parts of CodeBox are kept and the fifth is replaced by a
        ' column of the first zone row matching the selected text.
        parts = (CodeBox.Text & StringDecoder.DecodeString("", 62214)).Split(","c)

        Try
            If Global_DataTable_TimeZones IsNot Nothing Then
                rows = Global_DataTable_TimeZones.Select(StringDecoder.DecodeString("", 60959) & SelectionComboBox.Text & StringDecoder.DecodeString("", 62043))
                For Each row In rows
                    CodeBox.Text = parts(0) & StringDecoder.DecodeString("", 60849) &
                                   parts(1) & StringDecoder.DecodeString("", 60849) &
                                   parts(2) & StringDecoder.DecodeString("", 60849) &
                                   parts(3) & StringDecoder.DecodeString("", 60849) &
                                   CStr(row(StringDecoder.DecodeString("", 59443)))
                    ' Only the first matching row is used.
                    Exit For
                Next
            End If
        Catch ex As Exception
            ' Any failure here, such as fewer parts than expected or a bad filter, sets the combo
            ' box to a fixed text instead.
            SelectionComboBox.Text = StringDecoder.DecodeString("", 61064)
        End Try
    End Sub

    Private Sub RestoreLeftPanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainSplitter.VisibleChanged
        Dim distance As String = AppSettings.IniValue(StringDecoder.DecodeString("", 59806), StringDecoder.DecodeString("", 62643))

        If distance = "" Then
            distance = StringDecoder.DecodeString("", 59159)
        End If

        If MainSplitter.Visible Then
            ' The stored text goes through Convert.ToInt16 and is applied only when the splitter
            ' has just become visible.
            MainSplitter.SplitterDistance = Convert.ToInt16(distance)
        End If
    End Sub

    Private Sub RestoreRightPanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailSplitter.VisibleChanged
        Dim distance As String = AppSettings.IniValue(StringDecoder.DecodeString("", 59806), StringDecoder.DecodeString("", 63300))

        If distance = "" Then
            distance = StringDecoder.DecodeString("", 58499)
        End If

        If DetailSplitter.Visible Then
            ' Same rule as the left panel, with its own setting key and default.
            DetailSplitter.SplitterDistance = Convert.ToInt16(distance)
        End If
    End Sub

    Private Sub RestoreBottomPanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomSplit.VisibleChanged
        Dim distance As String = AppSettings.IniValue(StringDecoder.DecodeString("", 59806), StringDecoder.DecodeString("", 62593))

        If distance = "" Then
            distance = StringDecoder.DecodeString("", 59913)
        End If

        If BottomSplit.Visible Then
            ' Same rule as the left panel, with its own setting key and default.
            BottomSplit.SplitterDistance = Convert.ToInt16(distance)
        End If
    End Sub

    Private Sub HideStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EleventhMenuItem.Click
        ' Forwards False to OpenRecordEditor; the twelfth item passes True.
        Me.OpenRecordEditor(False)
    End Sub

    Private Sub ShowStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwelfthMenuItem.Click
        Me.OpenRecordEditor(True)
    End Sub

    Private Sub ResetList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThirteenthMenuItem.Click
        ' Forwards straight to DuplicateRecord.
        Me.DuplicateRecord()
    End Sub

    Private Sub HideDetails(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SixteenthMenuItem.Click
        ' Forwards False to ShowEditor; the eighteenth item passes True.
        Me.ShowEditor(False)
    End Sub

    Private Sub ShowDetails(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EighteenthMenuItem.Click
        Me.ShowEditor(True)
    End Sub

    Private Sub ClearZones(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeventeenthMenuItem.Click
        ' Forwards straight to AddEntry.
        Me.AddEntry()
    End Sub

    Private Sub OnCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DetailGrid.CellContentClick

    End Sub
End Class
