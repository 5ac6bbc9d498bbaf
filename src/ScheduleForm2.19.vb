' Builds and handles a tree view of the entries related to the schedule entry shown on the form,
' together with that entry's history records. ShowHistoryTree queries the database twice through
' SQL_Read_DataSet and converts each row's start and end times with AppSettings.AdjustForTimeZone.
' It places related entries at root level, the current entry highlighted under the last root node,
' its history records under that, and a grey placeholder at the end. The expand and collapse
' handlers set _isLoading and enable RefreshTimer3, and the Click handler does nothing while
' _isLoading is true. Clicking a node either shows a context menu or opens another entry in a
' nested modal ScheduleForm2, after which the tree is rebuilt.
Imports JallaTo.modSQL

Partial Public Class ScheduleForm2
    Inherits Form


    ''' <summary>
    ''' Rebuilds CodeTree from scratch for the entry in IdTextBox and the code in CodeTextBox,
    ''' reading _currentRow for the current entry's times, zone and text columns.
    ''' </summary>
    Private Sub ShowHistoryTree()


        ' Cleared together with the tree so that entries from a previous build are not kept
        ' alongside the new nodes.
        _nodeCache.Clear()

        CodeTree.Nodes.Clear()

        Dim endDate As DateTime, startDate As DateTime
        Dim parentNode As TreeNode = Nothing
        Dim currentNode, childNode As TreeNode
        Dim sql As String
        Dim row As DataRow, historyRow As DataRow
        Dim data As DataSet
        Dim i As Integer
        Dim rows As DataRow()
        Dim j As Integer
        Dim historyRows As DataRow()

        ' Uses Or rather than OrElse, so all three tests run. A blank or non-numeric code skips
        ' the related-entries query entirely and only grey placeholder roots are added.
        If CodeTextBox.Text = StringDecoder.DecodeString("", 60944) Or CodeTextBox.Text = "" Or Not IsNumeric(CodeTextBox.Text) Then
            parentNode = CodeTree.Nodes.Add(StringDecoder.DecodeString("", 59033), StringDecoder.DecodeString("", 63518) & AppSettings.FormatText(StringDecoder.DecodeString("", 57476), StringDecoder.DecodeString("", 62528), "", "", "") & StringDecoder.DecodeString("", 59505))
            parentNode.ForeColor = System.Drawing.Color.Gray
            ' A second root with the same key as the one above. parentNode ends up pointing at
            ' this node, so the current entry is nested under it.
            parentNode = CodeTree.Nodes.Add(StringDecoder.DecodeString("", 59033), "" & AppSettings.FormatText(StringDecoder.DecodeString("", 63740), StringDecoder.DecodeString("", 60171), "", "", "") & "")
        Else
            parentNode = CodeTree.Nodes.Add(StringDecoder.DecodeString("", 59033), StringDecoder.DecodeString("", 63518) & AppSettings.FormatText(StringDecoder.DecodeString("", 57476), StringDecoder.DecodeString("", 62528), "", "", "") & StringDecoder.DecodeString("", 59505))
            parentNode.ForeColor = System.Drawing.Color.Gray

            sql = StringDecoder.DecodeString("", 58109) & CodeTextBox.Text & ""
            data = Nothing
            ' DataTable.Select applies the decoded filter and sorts by the start-time column, so
            ' related entries appear in start order.
            rows = SQL_Read_DataSet(sql, data, False, False, False, False).Tables(0).Select(StringDecoder.DecodeString("", 60931), StringDecoder.DecodeString("", 58441))
            For i = 0 To rows.Length - 1
                row = rows(i)
                ' Start and end are overwritten in the DataTable itself with their zone-adjusted
                ' values, using the row's own zone column, before they are formatted into the node
                ' text.
                row(StringDecoder.DecodeString("", 58441)) = AppSettings.AdjustForTimeZone(CDate(row(StringDecoder.DecodeString("", 58441))), CStr(row(StringDecoder.DecodeString("", 63266))), True, True, False, True, False)
                row(StringDecoder.DecodeString("", 61984)) = AppSettings.AdjustForTimeZone(CDate(row(StringDecoder.DecodeString("", 61984))), CStr(row(StringDecoder.DecodeString("", 63266))), True, True, False, True, False)
                ' Each related row becomes a root node keyed by its id column. Because parentNode
                ' is reassigned on every pass, with three rows the current entry is later added
                ' under the third, i.e. the latest-starting, node.
                parentNode = CodeTree.Nodes.Add(CStr(row(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 58014) & CStr(row(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57628) & CDate(row(StringDecoder.DecodeString("", 58441))).ToShortDateString & StringDecoder.DecodeString("", 61491) & Format(CDate(row(StringDecoder.DecodeString("", 58441))), AppSettings.DataFolder) & StringDecoder.DecodeString("", 61880) & CDate(row(StringDecoder.DecodeString("", 61984))).ToShortDateString & StringDecoder.DecodeString("", 61491) & Format(CDate(row(StringDecoder.DecodeString("", 61984))), AppSettings.DataFolder) & StringDecoder.DecodeString("", 62336) & AppSettings.NormalizeSegments(CStr(row(StringDecoder.DecodeString("", 62642))), False) & StringDecoder.DecodeString("", 60715) & CStr(row(StringDecoder.DecodeString("", 59729))) & "")
            Next

            If CodeTree.Nodes.Count = 0 Then
                parentNode = CodeTree.Nodes.Add(StringDecoder.DecodeString("", 59033), StringDecoder.DecodeString("", 63518) & AppSettings.FormatText(StringDecoder.DecodeString("", 57476), StringDecoder.DecodeString("", 62528), "", "", "") & StringDecoder.DecodeString("", 59797) & AppSettings.FormatText(StringDecoder.DecodeString("", 63740), StringDecoder.DecodeString("", 60171), "", "", "") & "")
                parentNode.ForeColor = System.Drawing.Color.Gray
            End If
        End If

        startDate = CDate(_currentRow(StringDecoder.DecodeString("", 58441)))
        endDate = CDate(_currentRow(StringDecoder.DecodeString("", 61984)))

        ' The current entry's times go through the same conversion, with the same flags, as the
        ' related and history rows. This keeps all node texts in one time basis.
        startDate = AppSettings.AdjustForTimeZone(CDate(_currentRow(StringDecoder.DecodeString("", 58441))), CStr(_currentRow(StringDecoder.DecodeString("", 63266))), True, True, False, True, False)
        endDate = AppSettings.AdjustForTimeZone(CDate(_currentRow(StringDecoder.DecodeString("", 61984))), CStr(_currentRow(StringDecoder.DecodeString("", 63266))), True, True, False, True, False)

        ' Keyed by IdTextBox.Text, so the Click handler can recognise this node as the entry
        ' already open. Its label ends with the selected type from TypeComboBox.
        currentNode = parentNode.Nodes.Add(IdTextBox.Text, StringDecoder.DecodeString("", 58014) & IdTextBox.Text & StringDecoder.DecodeString("", 57628) & startDate.ToShortDateString & StringDecoder.DecodeString("", 61491) & Format(startDate, AppSettings.DataFolder) & StringDecoder.DecodeString("", 61880) & endDate.ToShortDateString & StringDecoder.DecodeString("", 61491) & Format(endDate, AppSettings.DataFolder) & StringDecoder.DecodeString("", 62336) & AppSettings.NormalizeSegments(CStr(_currentRow(StringDecoder.DecodeString("", 62642))), False) & StringDecoder.DecodeString("", 63047) & TypeComboBox.Text)
        currentNode.BackColor = System.Drawing.Color.LightGreen


        Dim details As String = ""

        Dim entryId As Integer
        ' A non-numeric id yields an empty history, so only the grey placeholder is added under
        ' the current entry. The id goes into the SQL in invariant culture so digits are not
        ' localised.
        If Integer.TryParse(IdTextBox.Text, entryId) Then
            sql = StringDecoder.DecodeString("", 61699) & entryId.ToString(System.Globalization.CultureInfo.InvariantCulture) & ""
            data = Nothing
            historyRows = SQL_Read_DataSet(sql, data, False, False, False, False).Tables(0).Select(StringDecoder.DecodeString("", 60931), StringDecoder.DecodeString("", 58441))
        Else
            historyRows = New DataRow() {}
        End If
        ' Each history row has its times zone-adjusted in place, then gets a label built from its
        ' times, normalised segment text and the column also shown at the end of related-entry
        ' labels.
        For j = 0 To historyRows.Length - 1
            historyRow = historyRows(j)
            historyRow(StringDecoder.DecodeString("", 58441)) = AppSettings.AdjustForTimeZone(CDate(historyRow(StringDecoder.DecodeString("", 58441))), CStr(historyRow(StringDecoder.DecodeString("", 63266))), True, True, False, True, False)
            historyRow(StringDecoder.DecodeString("", 61984)) = AppSettings.AdjustForTimeZone(CDate(historyRow(StringDecoder.DecodeString("", 61984))), CStr(historyRow(StringDecoder.DecodeString("", 63266))), True, True, False, True, False)

            details = ""
            If 1 _
            Or CStr(historyRow(StringDecoder.DecodeString("", 58441))) <> CStr(_currentRow(StringDecoder.DecodeString("", 58441))) _
            Or CStr(historyRow(StringDecoder.DecodeString("", 61984))) <> CStr(_currentRow(StringDecoder.DecodeString("", 61984))) _
            Then
                details &= CDate(historyRow(StringDecoder.DecodeString("", 58441))).ToShortDateString & StringDecoder.DecodeString("", 61491) & Format(CDate(historyRow(StringDecoder.DecodeString("", 58441))), AppSettings.DataFolder) & StringDecoder.DecodeString("", 61880) & CDate(historyRow(StringDecoder.DecodeString("", 61984))).ToShortDateString & StringDecoder.DecodeString("", 61491) & Format(CDate(historyRow(StringDecoder.DecodeString("", 61984))), AppSettings.DataFolder)
            End If

            If 1 _
            Or CStr(historyRow(StringDecoder.DecodeString("", 62642))) <> "" And CStr(historyRow(StringDecoder.DecodeString("", 62642))) <> CStr(_currentRow(StringDecoder.DecodeString("", 62642))) _
            Then
                ' A separator is added only when something is already in details, so the label
                ' does not start with one.
                If Len(details) > 1 Then
                    details &= StringDecoder.DecodeString("", 57628)
                End If
                details &= StringDecoder.DecodeString("", 63518) & AppSettings.NormalizeSegments(CStr(historyRow(StringDecoder.DecodeString("", 62642))), False) & StringDecoder.DecodeString("", 59505)
            End If

            If 1 _
            Or CStr(historyRow(StringDecoder.DecodeString("", 59729))) <> CStr(_currentRow(StringDecoder.DecodeString("", 59729))) _
            Then
                If Len(details) > 1 Then
                    details &= StringDecoder.DecodeString("", 57628)
                End If
                details &= CStr(historyRow(StringDecoder.DecodeString("", 59729)))
            End If

            ' History nodes are keyed by their id column. The Click handler opens a positive
            ' numeric key as a separate entry.
            childNode = currentNode.Nodes.Add(CStr(historyRow(StringDecoder.DecodeString("", 58281))), CStr(historyRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57628) & details)
        Next
        ' The trailing placeholder uses a fixed key that the Click handler checks for in order to
        ' show BlankMenu.
        childNode = currentNode.Nodes.Add(StringDecoder.DecodeString("", 60791), StringDecoder.DecodeString("", 63518) & AppSettings.FormatText(StringDecoder.DecodeString("", 59124), StringDecoder.DecodeString("", 61626), "", "", "") & StringDecoder.DecodeString("", 59505))
        childNode.ForeColor = System.Drawing.Color.Gray

        ' Expanding fires BeforeExpand, which sets _isLoading and enables RefreshTimer3. Clicks
        ' are therefore ignored until _isLoading is cleared again.
        parentNode.Expand()
        currentNode.Expand()
        childNode.Expand()
    End Sub
    ''' <summary>
    ''' Collapsing or expanding a node also counts as a click on the tree. Setting _isLoading here
    ''' makes the Click handler skip that click.
    ''' </summary>
    Private Sub CodeTree_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles CodeTree.BeforeCollapse
        _isLoading = True
        RefreshTimer3.Enabled = True
    End Sub
    Private Sub CodeTree_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles CodeTree.BeforeExpand
        _isLoading = True
        RefreshTimer3.Enabled = True
    End Sub
    Private Sub CodeTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CodeTree.Click
        If _isLoading Then Exit Sub

        ' Equivalent to a not-Nothing test: a click with no node selected does nothing.
        If CodeTree.SelectedNode Is Nothing = False Then
            Try
                ' Root nodes and the grey placeholder root share the item context menu. A positive
                ' numeric code enables five items, while a zero or negative code disables only two
                ' and leaves the other three as they were.
                If CodeTree.SelectedNode.Parent Is Nothing Or CodeTree.SelectedNode.Name = StringDecoder.DecodeString("", 59033) Then
                    If IsNumeric(CodeTextBox.Text) Then
                        If CInt(CodeTextBox.Text) > 0 Then
                            MoveDownItem.Enabled = True
                            CopyMenuItem2.Enabled = True
                            EditMenuItem4.Enabled = True
                            CopyMenuItem.Enabled = True
                            DeleteMenuItem2.Enabled = True
                        Else
                            MoveDownItem.Enabled = False
                            CopyMenuItem2.Enabled = False
                        End If
                    Else
                        CopyMenuItem2.Enabled = False
                    End If
                    ' The menu is placed at the mouse position relative to the form's left and
                    ' top, nudged 6 pixels right and 5 up.
                    ItemContextMenu.Show(Me, MousePosition.X - Me.Left + 6, MousePosition.Y - Me.Top - 5)
                ElseIf CodeTree.SelectedNode.Name = StringDecoder.DecodeString("", 60791) Then
                    ' While SaveButton is enabled, clicking the trailing placeholder only shows an
                    ' informational message instead of BlankMenu.
                    If SaveButton.Enabled Then
                        MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 58552), StringDecoder.DecodeString("", 63719), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        BlankMenu.Show(Me, MousePosition.X - Me.Left + 6, MousePosition.Y - Me.Top - 5)
                    End If
                ElseIf IsNumeric(CodeTree.SelectedNode.Name) Then
                    If CInt(CodeTree.SelectedNode.Name) > 0 Then


                        ' Clicking the node of the entry already open on this form does nothing.
                        If CodeTree.SelectedNode.Name = IdTextBox.Text Then
                        Else
                            Dim entryForm As ScheduleForm2
                            ' This form's left and top, joined by a separator, are stored in a
                            ' shared setting while the nested form is created and shown, then
                            ' reset to empty afterwards.
                            AppSettings.DefaultLanguage = Me.Left & StringDecoder.DecodeString("", 60849) & Me.Top
                            entryForm = New ScheduleForm2
                            entryForm.LoadEntry(0, CInt(CodeTree.SelectedNode.Name), "", "")
                            ' LoadEntry may leave the new form disposed, so the dialog is shown
                            ' only if it is still alive.
                            If entryForm.IsDisposed = False Then entryForm.ShowDialog()
                            entryForm.Dispose()
                            AppSettings.DefaultLanguage = ""
                            ' After the nested dialog closes, the history tree is rebuilt.
                            ' RebuildTree runs only when ValueBox holds a non-zero number.
                            ShowHistoryTree()
                            If IsNumeric(ValueBox.Text) Then
                                If CInt(ValueBox.Text) <> 0 Then
                                    RebuildTree()
                                End If
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any exception in the handler is reported through a message box that appends
                ' Err.Description. The tree and menus stay as they were when the error occurred.
                MsgBox(StringDecoder.DecodeString("", 62786) & Err.Description)
            End Try
        End If


    End Sub









End Class
