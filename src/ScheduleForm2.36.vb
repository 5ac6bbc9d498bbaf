' Handles menu, tree and search events for a form that edits the selected item's entry inside the
' delimited text in _editedText, opens tree nodes through TryOpenNode and hands off to SearchForm
' dialogs. A right click on FolderTree stores the node's id in _selectedId, negated when the
' database query returns no rows, and the context-menu actions read that id afterwards.
' SaveButton.Enabled doubles as the unsaved-changes flag: edits set it, and OnExitClick refuses to
' leave while it is set. _allowCollapse is raised around programmatic changes so the TextChanged
' handler, SetOption and OnToggleClick skip their own work. Typing restarts RefreshTimer2, whose
' tick reloads the expanded FilterTree nodes.
Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shown by OnTreeMouseDown at the cursor, after right-click handling has set _selectedId and
    ''' enabled or disabled the export and delete items.
    ''' </summary>
    Friend WithEvents TreeContextMenu As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Rewrites the selected id's entry in _editedText, where an entry is the key-60849 marker, the
    ''' id and a suffix. Editing requires the id to appear in _sourceText wrapped by that marker on
    ''' both sides; nonpositive ids do nothing.
    ''' </summary>
    Private Sub OnApplyClick(ByVal a As Object, ByVal lm As System.EventArgs) Handles MarkFinalMenuItem.Click
        Try
            If Convert.ToInt32(_selectedId) > 0 Then
                If _sourceText.Contains(StringDecoder.DecodeString("" & Chr(34) & "", 60849) & _selectedId & StringDecoder.DecodeString("" & Chr(34) & "", 60849)) Then
                    ' With no entry carrying the key-57386 suffix, the key-59250 entry is appended
                    ' directly in the Else branch. Otherwise the key-62945 entry must also be
                    ' present, or only an information message is shown.
                    If _editedText.Contains(StringDecoder.DecodeString("" & Chr(34) & "", 60849) & _selectedId & StringDecoder.DecodeString("" & Chr(34) & "", 57386)) Then
                        If Not _editedText.Contains(StringDecoder.DecodeString("" & Chr(34) & "", 60849) & _selectedId & StringDecoder.DecodeString("" & Chr(34) & "", 62945)) Then
                            MsgBox(StringDecoder.DecodeString("" & Chr(34) & "", 63201), MsgBoxStyle.Information)
                        Else
                            ' Each Replace collapses one suffix variant for this id to the bare
                            ' marker, keeping the delimiter between neighbouring entries. Because
                            ' the key-59250 variant is also removed, the append below leaves a
                            ' single copy of it.
                            _editedText = _editedText.Replace(StringDecoder.DecodeString("" & Chr(34) & "", 60849) & _selectedId & StringDecoder.DecodeString("" & Chr(34) & "", 58800), StringDecoder.DecodeString("" & Chr(34) & "", 60849))
                            _editedText = _editedText.Replace(StringDecoder.DecodeString("" & Chr(34) & "", 60849) & _selectedId & StringDecoder.DecodeString("" & Chr(34) & "", 60602), StringDecoder.DecodeString("" & Chr(34) & "", 60849))
                            _editedText = _editedText.Replace(StringDecoder.DecodeString("" & Chr(34) & "", 60849) & _selectedId & StringDecoder.DecodeString("" & Chr(34) & "", 58967), StringDecoder.DecodeString("" & Chr(34) & "", 60849))
                            _editedText = _editedText.Replace(StringDecoder.DecodeString("" & Chr(34) & "", 60849) & _selectedId & StringDecoder.DecodeString("" & Chr(34) & "", 57740), StringDecoder.DecodeString("" & Chr(34) & "", 60849))
                            _editedText = _editedText.Replace(StringDecoder.DecodeString("" & Chr(34) & "", 60849) & _selectedId & StringDecoder.DecodeString("" & Chr(34) & "", 59250), StringDecoder.DecodeString("" & Chr(34) & "", 60849))
                            _editedText = _editedText & StringDecoder.DecodeString("" & Chr(34) & "", 60849) & _selectedId & StringDecoder.DecodeString("" & Chr(34) & "", 59250)
                            ' Enabling SaveButton marks unsaved changes, which OnExitClick checks
                            ' before leaving.
                            SaveButton.Enabled = True
                            Call CollapseTree(False)
                            Call toolsMenu()
                        End If
                    Else
                        _editedText = _editedText & StringDecoder.DecodeString("" & Chr(34) & "", 60849) & _selectedId & StringDecoder.DecodeString("" & Chr(34) & "", 59250)
                        SaveButton.Enabled = True
                        Call CollapseTree(False)
                        Call toolsMenu()
                    End If
                Else
                    MsgBox(StringDecoder.DecodeString("" & Chr(34) & "", 58621), MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            ' Errors are reported with Err.Description appended to a decoded message rather than
            ' rethrown.
            MsgBox(StringDecoder.DecodeString("" & Chr(34) & "", 59281) & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the search box when it still holds the default prompt text from
    ''' AppSettings.FormatText. The flag is raised so the resulting TextChanged does not restart the
    ''' search timer.
    ''' </summary>
    Private Sub ClearSearchIfEmpty(ByVal a As Object, ByVal lm As System.EventArgs) Handles SearchTextBox.GotFocus
        _allowCollapse = True
        Dim ln As Boolean = SearchTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("" & Chr(34) & "", 62800), StringDecoder.DecodeString("" & Chr(34) & "", 58822), "", "", "")
        If ln Then
            SearchTextBox.Text = ""
        End If
        _allowCollapse = False
    End Sub
    ''' <summary>
    ''' Runs on every TextChanged while the flag is down, and ignores the prompt text itself.
    ''' </summary>
    Private Sub OnSearchTimerTick(ByVal a As Object, ByVal lm As System.EventArgs) Handles SearchTextBox.TextChanged
        If Not _allowCollapse Then
            If SearchTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("" & Chr(34) & "", 62800), StringDecoder.DecodeString("" & Chr(34) & "", 58822), "", "", "") Then Exit Sub
            ' Strips the prompt text when it sits alongside typed text. The assignment raises
            ' TextChanged again, and that nested call finds nothing to strip.
            SearchTextBox.Text = SearchTextBox.Text.Replace(AppSettings.FormatText(StringDecoder.DecodeString("" & Chr(34) & "", 62800), StringDecoder.DecodeString("" & Chr(34) & "", 58822), "", "", ""), "")
            ' Turning the timer off and on restarts its interval, so the refresh fires only once
            ' typing pauses.
            RefreshTimer2.Enabled = False
            RefreshTimer2.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Works as a one-shot: the timer is stopped first, so each burst of typing yields one refresh.
    ''' Only expanded top-level FilterTree nodes are reloaded, via LoadPageNodes with 0, under the
    ''' flag.
    ''' </summary>
    Private Sub ExpandNodes(ByVal a As Object, ByVal lm As System.EventArgs) Handles RefreshTimer2.Tick
        _allowCollapse = True
        RefreshTimer2.Enabled = False
        For Each ln As TreeNode In FilterTree.Nodes
            If ln.IsExpanded Then
                LoadPageNodes(ln, 0)
            End If
        Next
        _allowCollapse = False
    End Sub
    ''' <summary>
    ''' Flips the checked state and persists it to the ini setting under the key 61566/60764 pair.
    ''' Unchecking writes the key-60944 value and checking writes the key-61084 value; the tree is
    ''' then recollapsed under the flag.
    ''' </summary>
    Private Sub OnToggleClick(ByVal a As Object, ByVal lm As System.EventArgs) Handles ClearMenuItem2.Click
        If Not _allowCollapse Then
            Dim ln As Boolean = ClearMenuItem2.Checked
            If ln Then
                AppSettings.IniValue(StringDecoder.DecodeString("" & Chr(34) & "", 61566), StringDecoder.DecodeString("" & Chr(34) & "", 60764)) = StringDecoder.DecodeString("" & Chr(34) & "", 60944)
                ClearMenuItem2.Checked = False
            Else
                AppSettings.IniValue(StringDecoder.DecodeString("" & Chr(34) & "", 61566), StringDecoder.DecodeString("" & Chr(34) & "", 60764)) = StringDecoder.DecodeString("" & Chr(34) & "", 61084)
                ClearMenuItem2.Checked = True
            End If
            _allowCollapse = True
            Call CollapseTree(False)
            _allowCollapse = False
        End If
    End Sub
    Private Sub OnBeforeSelect(ByVal a As Object, ByVal lm As System.Windows.Forms.TreeViewCancelEventArgs) Handles FolderTree.BeforeSelect
        ' Only mouse selections of nodes not named with the key-60944 text are handled. Every
        ' handled path sets Cancel, so a mouse click never changes FolderTree's selection itself.
        If lm.Action = TreeViewAction.ByMouse And Not lm.Node.Name = StringDecoder.DecodeString("" & Chr(34) & "", 60944) Then
            Try
                If IsNumeric(lm.Node.Name) Then
                    ' Looks up the node's row in _loadedTable and reads a comma-separated list of
                    ' group ids from it. Non-numeric entries are skipped.
                    Dim ln As DataRow() = _loadedTable.Select(StringDecoder.DecodeString("" & Chr(34) & "", 63385) & lm.Node.Name)
                    If ln.GetUpperBound(0) >= 0 Then
                        Dim lo As String = CStr(ln(0)(StringDecoder.DecodeString("" & Chr(34) & "", 62472)))
                        Dim lp As String
                        Dim lq As TreeNode
                        For Each lp In lo.Split(","c)
                            If IsNumeric(lp) Then
                                ' Once any match triggers CollapseAll, every later match is
                                ' collapsed when checked and re-triggers it. That leaves only the
                                ' last matching group in the list expanded.
                                For Each lq In GroupTree.Nodes
                                    If lq.Name = lp Then
                                        If Not lq.IsExpanded Then
                                            GroupTree.CollapseAll()
                                            ln = Nothing
                                            FolderTree.SelectedNode = Nothing
                                            lq.Expand()
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                    ln = Nothing
                    FolderTree.SelectedNode = Nothing
                End If
            Catch ex As Exception
                ' A lookup failure is only reported; the open prompt below still appears.
                MsgBox(StringDecoder.DecodeString("" & Chr(34) & "", 60969) & Err.Description)
            End Try
            Dim lr As Boolean = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("" & Chr(34) & "", 58017), StringDecoder.DecodeString("" & Chr(34) & "", 62881), lm.Node.Text, "", ""), StringDecoder.DecodeString("" & Chr(34) & "", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
            If lr Then
                ' When TryOpenNode returns False, the form is marked changed and CollapseTree and
                ' toolsMenu run. When it returns True, the selection is only cancelled.
                If Not TryOpenNode(lm.Node) Then
                    lm.Cancel = True
                    SaveButton.Enabled = True
                    Call CollapseTree(False)
                    Call toolsMenu()
                Else
                    lm.Cancel = True
                End If
            Else
                lm.Cancel = True
            End If
        End If
    End Sub
    Private Sub OnTreeMouseDown(ByVal a As Object, ByVal lm As System.Windows.Forms.MouseEventArgs) Handles FolderTree.MouseDown
        ' Any mouse button resets _selectedId, so a left click clears the id that the context-menu
        ' actions use.
        _selectedId = 0
        If lm.Button = MouseButtons.Right Then
            Dim ln As Integer = System.Windows.Forms.Control.MousePosition.X
            Dim lo As Integer = System.Windows.Forms.Control.MousePosition.Y
            Dim lp As TreeNode = FolderTree.GetNodeAt(lm.X, lm.Y)
            If lp IsNot Nothing And _dataSet IsNot Nothing Then
                Dim ls As DataSet = Nothing
                ' A query with the node's name as an integer decides the sign: found rows store
                ' the id, and no rows store its negative. For example, node 17 with no rows gives
                ' -17, which the menu handlers treat as nothing selected.
                Dim lq() As DataRow = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("" & Chr(34) & "", 61472) & CInt(lp.Name) & "", ls, False, False, False, False).Tables(0).Select
                ' In a single-line If, the colon joins statements into the Else branch, so the
                ' selection is cleared only when no rows came back.
                If lq.GetUpperBound(0) >= 0 Then _selectedId = CInt(lp.Name) Else _selectedId = -CInt(lp.Name) : FolderTree.SelectedNode = Nothing
            Else
                ExportMenuItem2.Enabled = False
                DeleteMenuItem.Enabled = False
            End If
            ' Both statements after Then, and both after Else, belong to their branch. With no
            ' node or dataset, _selectedId stays 0 and both items are disabled.
            If _selectedId > 0 Then ExportMenuItem2.Enabled = True : DeleteMenuItem.Enabled = True Else ExportMenuItem2.Enabled = False : DeleteMenuItem.Enabled = False
            FolderTree.SelectedNode = Nothing
            FolderTree.Refresh()
            ' MousePosition is in screen coordinates. Subtracting the form's Left and Top makes it
            ' relative to the form's outer corner, then it is shifted 6 pixels right and 6 up.
            TreeContextMenu.Show(Me, System.Windows.Forms.Control.MousePosition.X - Me.Left + 6, System.Windows.Forms.Control.MousePosition.Y - Me.Top - 6)
        End If
    End Sub
    ''' <summary>
    ''' Saves pages for positive ids only; zero and the negative ids set by OnTreeMouseDown are
    ''' ignored.
    ''' </summary>
    Private Sub OnContextMenuOpening(ByVal a As Object, ByVal lm As System.EventArgs) Handles FilterMenuItem.Click
        If IsNumeric(_selectedId) Then
            If _selectedId > 0 Then SavePages(_selectedId.ToString)
        End If
    End Sub
    Private Sub OnExitClick(ByVal a As Object, ByVal lm As System.EventArgs) Handles UndoMenuItem.Click
        ' The colon keeps Exit Sub inside the Then branch, so with unsaved changes the user is
        ' told and the form stays open.
        If SaveButton.Enabled Then MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("" & Chr(34) & "", 57503), StringDecoder.DecodeString("" & Chr(34) & "", 60549), "", "", ""), StringDecoder.DecodeString("" & Chr(34) & "", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
        Dim ln As New SearchForm
        ln.PopulateForm(True, False)
        ' The dialog is shown only if SearchFile returns True for the file under the startup
        ' folder and the current id. The form closes either way.
        If ln.SearchFile(Application.StartupPath & StringDecoder.DecodeString("" & Chr(34) & "", 57840), IdTextBox.Text) Then ln.ShowDialog()
        ln.Dispose()
        Me.Close()
    End Sub
    Private Sub OnAddClick(ByVal a As Object, ByVal lm As System.EventArgs) Handles EditMenuItem3.Click
        ' Asks for confirmation only when CodeTextBox holds something other than empty or the
        ' key-60944 text.
        If CodeTextBox.Text <> "" And Not CodeTextBox.Text = StringDecoder.DecodeString("" & Chr(34) & "", 60944) Then
            If Not MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("" & Chr(34) & "", 61334), StringDecoder.DecodeString("" & Chr(34) & "", 60942), "", "", ""), StringDecoder.DecodeString("" & Chr(34) & "", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Exit Sub
        End If
        Dim lo As Integer = 0
        Dim ln As New SearchForm
        ' SelectedCount is preset to -2 and read back after the dialog. Only a positive result,
        ' such as 5, is written to CodeTextBox and reloads the history tree; 0, -2 or any negative
        ' value leaves the code unchanged.
        ln.SelectedCount = -2
        ln.PopulateForm(True, False)
        ln.ShowDialog()
        lo = ln.SelectedCount
        ln.Dispose()
        If lo > 0 Then
            CodeTextBox.Text = CStr(lo)
            Call ShowHistoryTree()
        End If
    End Sub
    ''' <summary>
    ''' Keeps the three items mutually exclusive, like a radio group. Values other than 0 to 2
    ''' change no check marks but still mark the form changed unless _allowCollapse is set.
    ''' </summary>
    Private Sub SetOption(ByVal a As Integer)
        If a = 0 Then
            EditMenuItem4.Checked = True
            CopyMenuItem.Checked = False
            DeleteMenuItem2.Checked = False
        ElseIf a = 1 Then
            EditMenuItem4.Checked = False
            CopyMenuItem.Checked = True
            DeleteMenuItem2.Checked = False
        ElseIf a = 2 Then
            EditMenuItem4.Checked = False
            CopyMenuItem.Checked = False
            DeleteMenuItem2.Checked = True
        End If
        If Not _allowCollapse Then
            SaveButton.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Reads back the value that SetOption sets, checking items in order 0, 1, 2.
    ''' </summary>
    Private Function GetSelectedOption() As Integer
        If EditMenuItem4.Checked Then Return 0
        If CopyMenuItem.Checked Then Return 1
        If DeleteMenuItem2.Checked Then Return 2
        ' Nothing converts to 0 for an Integer, so with no item checked the result equals option
        ' 0.
        Return Nothing
    End Function
    Private Sub OnOptionTwoClick(ByVal a As Object, ByVal lm As System.EventArgs) Handles DeleteMenuItem2.Click
        Call SetOption(2)
    End Sub
    Private Sub OnOptionOneClick(ByVal a As Object, ByVal lm As System.EventArgs) Handles CopyMenuItem.Click
        Call SetOption(1)
    End Sub
    Private Sub OnOptionZeroClick(ByVal a As Object, ByVal lm As System.EventArgs) Handles EditMenuItem4.Click
        Call SetOption(0)
    End Sub
    ''' <summary>
    ''' Uses the same confirmation rule as OnAddClick, then resets the code to the key-60944 text,
    ''' the value both handlers treat as empty, and reloads the history tree.
    ''' </summary>
    Private Sub OnClearClick(ByVal a As Object, ByVal lm As System.EventArgs) Handles CopyMenuItem2.Click
        If CodeTextBox.Text <> "" And Not CodeTextBox.Text = StringDecoder.DecodeString("" & Chr(34) & "", 60944) Then
            If Not MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("" & Chr(34) & "", 57495), StringDecoder.DecodeString("" & Chr(34) & "", 60598), "", "", ""), StringDecoder.DecodeString("" & Chr(34) & "", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Exit Sub
        End If
        CodeTextBox.Text = StringDecoder.DecodeString("" & Chr(34) & "", 60944)
        Call ShowHistoryTree()
    End Sub
End Class
