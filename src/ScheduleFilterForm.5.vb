' Drives a schedule filter form's search boxes, event filter menu and resource tree. Each search
' box shows a placeholder prompt that is cleared on focus, and typing restarts a one-shot timer
' whose tick calls a tree collapse routine, so work runs only after typing pauses. Expanding a
' resource node collapses the rest of the tree, records the node's path in _currentFilterKey as
' ζ-wrapped names and fills in the node's children. Collapsing a node removes its token from that
' key and puts the name box back to its prompt.
Imports JallaTo

Partial Public Class ScheduleFilterForm

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every caption goes through AppSettings.FormatText with the same four trailing empty
    ''' arguments; only the form title passes literal text.
    ''' </summary>
    Private Sub ApplyLocalization()
        Me.Text = AppSettings.FormatText("Choose appointments that start within Appointment Filter date range", "", "", "", "")
        SaveButton2.Text = AppSettings.FormatText("", "", "", "", "")
        BrowseButton.Text = AppSettings.FormatText("", "", "", "", "")
        ApplyButton2.Text = AppSettings.FormatText("", "", "", "", "")
        ApplyButton3.Text = AppSettings.FormatText("", "", "", "", "")
        FilterLabel.Text = AppSettings.FormatText("", "", "", "", "")
        StatusLabel.Text = AppSettings.FormatText("", "", "", "", "")
        EventGroupBox.Text = AppSettings.FormatText("", "", "", "", "")
        FilterGroupBox2.Text = AppSettings.FormatText("", "", "", "", "")
        FileMenuItem.Text = AppSettings.FormatText("", "", "", "", "")
        EnableFilterMenuItem.Text = AppSettings.FormatText("", "", "", "", "")
        ClearFilterMenuItem.Text = AppSettings.FormatText("", "", "", "", "")
        RenameItem.Text = AppSettings.FormatText("", "", "", "", "")
        PropertiesItem.Text = AppSettings.FormatText("", "", "", "", "")
        DeleteItem.Text = AppSettings.FormatText("", "", "", "", "")
        CloseMenuItem.Text = AppSettings.FormatText("", "", "", "", "")
        CopyItem.Text = AppSettings.FormatText("", "", "", "", "")
        AboutMenuItem.Text = AppSettings.FormatText("", "", "", "", "")
    End Sub

    Private Sub OnValueTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoSaveTimer.Tick
        ' Turning the timer off first makes each tick fire once, so the collapse runs a single
        ' time per pause in typing.
        AutoSaveTimer.Enabled = False
        CollapseEventTree()
    End Sub

    Private Sub OnNameTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameTimer.Tick
        NameTimer.Enabled = False
        CollapseResourceTree()
    End Sub
    ''' <summary>
    ''' Keeps the first row for each value of FieldName and removes later repeats, changing and
    ''' returning the same table. For example, values A, B, A lose only the third row.
    ''' </summary>
    Private Function RemoveDuplicateRows(ByVal MyDataTable As System.Data.DataTable, ByVal FieldName As String) As System.Data.DataTable
        Dim hashTable As New Hashtable
        Dim duplicateList As New ArrayList
        For Each drow As DataRow In MyDataTable.Rows
            If hashTable.Contains(drow(FieldName)) Then
                duplicateList.Add(drow) 'add the duplicate in list
            Else
                hashTable.Add(drow(FieldName), String.Empty)
            End If
        Next
        ' Rows are removed after the scan because removing them inside the first For Each would
        ' change the collection being enumerated and throw.
        For Each dRow As DataRow In duplicateList
            MyDataTable.Rows.Remove(dRow)
        Next
        Return MyDataTable
    End Function

    Private Sub OnNameTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameTextBox.TextChanged
        ' Leaving early when the text is exactly the prompt keeps the prompt from restarting the
        ' timer, including when the collapse handler resets the box.
        Dim MatchWholeWordCB As Boolean = (NameTextBox.Text = AppSettings.FormatText("Click Here To Search Appointments", "", "", "", ""))
        If MatchWholeWordCB Then
            Exit Sub
        Else
            ' Strips the prompt from typed text, so the prompt followed by "x" becomes "x".
            ' Setting Text raises TextChanged again, and that second pass finds no prompt.
            NameTextBox.Text = NameTextBox.Text.Replace(AppSettings.FormatText("Click Here To Search Appointments", "", "", "", ""), "")
            ' Turning off and then on restarts the countdown, so each keystroke delays the tick
            ' again.
            NameTimer.Enabled = False
            NameTimer.Enabled = True
        End If
    End Sub

    Private Sub OnValueTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterTextBox.TextChanged
        Dim MatchWholeWordCB As Boolean = (FilterTextBox.Text = AppSettings.FormatText("Click Here To Search Appointments", "", "", "", ""))
        If MatchWholeWordCB Then
            Exit Sub
        Else
            FilterTextBox.Text = FilterTextBox.Text.Replace(AppSettings.FormatText("Click Here To Search Appointments", "", "", "", ""), "")
            AutoSaveTimer.Enabled = False
            AutoSaveTimer.Enabled = True
        End If
    End Sub

    Private Sub OnValueClearClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterTextBox.GotFocus
        Dim MatchWholeWordCB As Boolean = (FilterTextBox.Text = AppSettings.FormatText("Click Here To Search Appointments", "", "", "", ""))
        If MatchWholeWordCB Then
            FilterTextBox.Text = ""
        End If
    End Sub

    Private Sub OnNameClearClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameTextBox.GotFocus
        Dim MatchWholeWordCB As Boolean = (NameTextBox.Text = AppSettings.FormatText("Click Here To Search Appointments", "", "", "", ""))
        If MatchWholeWordCB Then
            NameTextBox.Text = ""
        End If
    End Sub

    Private Sub OnEventFilterChecked(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableFilterMenuItem.CheckedChanged
        ' Both states clear AppSettings.SelectedGroup. The Contains check keeps "<Match_All>" from
        ' being added twice, and Clear is only enabled while the filter is on.
        AppSettings.SelectedGroup = ""
        If EnableFilterMenuItem.Checked Then
            If Not FilterEventList.Contains("<Match_All>") Then
                FilterEventList.Add("<Match_All>")
            End If
            ClearFilterMenuItem.Enabled = True
        Else
            FilterEventList.Remove("<Match_All>")
            ClearFilterMenuItem.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Runs on AfterCollapse, not on selection. It undoes the expanded icon and the token that
    ''' OnTreeBeforeCollapse added for this node.
    ''' </summary>
    Private Sub OnTreeAfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ResourceTree.AfterCollapse
        If e.Node.ImageIndex = 2 Then
            e.Node.ImageIndex = 0
            e.Node.SelectedImageIndex = 0
        End If
        NameTextBox.Text = AppSettings.FormatText("Click Here To Search Appointments", "", "", "", "")
        ' Tokens are wrapped in ζ on both sides, so removing "ζ1ζ" cannot match part of "ζ12ζ".
        _currentFilterKey = _currentFilterKey.Replace("ζ" & e.Node.Name & "ζ", "")
    End Sub

    Private Sub OnTreeNodeToggled(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ResourceTree.AfterExpand
        If e.Node IsNot Nothing Then
            ' Only icon 0 is swapped to 2, and the collapse handler swaps 2 back to 0, so other
            ' icon indexes stay as they are.
            If e.Node.ImageIndex = 0 Then
                e.Node.ImageIndex = 2
                e.Node.SelectedImageIndex = 2
            End If
        End If

    End Sub

    Private Sub OnTreeBeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles ResourceTree.BeforeExpand
        ' Skipped while _isLoading is set, so filling the tree in code does not collapse it or
        ' change the key.
        If _isLoading = False Then
            ' CollapseAll raises AfterCollapse for expanded nodes, which removes their tokens
            ' before the expanding path is added.
            ResourceTree.CollapseAll()

            ' Only a numeric node records a path, and then it adds itself and every ancestor.
            ' Expanding node "7" under root "3" appends "ζ7ζζ3ζ".
            If IsNumeric(e.Node.Name) Then
                Dim ParentNode As TreeNode = e.Node
                Do While Not ParentNode Is Nothing
                    If Not _currentFilterKey.Contains("ζ" & ParentNode.Name & "ζ") Then
                        _currentFilterKey = _currentFilterKey & "ζ" & ParentNode.Name & "ζ"
                    End If
                    ParentNode = ParentNode.Parent
                Loop
            End If

            PopulateResourceNodes(e.Node, 0, True)
        End If

    End Sub

End Class
