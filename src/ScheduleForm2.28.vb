' Handles several click events and the group tree of ScheduleForm2. Each of the three click
' handlers drives a temporary EntryEditorForm through its properties and ChooseSource, disposes
' it, then clears _cachedData and calls LoadGroups. The tree handlers share image indexes: 0 marks
' a group node, swapped to 2 while it is expanded, and 1 marks a room node. They also share the
' _currentKey string: OnBeforeExpand appends a quoted marker for the expanded node and each
' ancestor, and OnAfterCollapse removes the collapsed node's marker. PopulateGroupNodes builds the
' tree recursively from Global_DataTable_Groups and the first table of a supplied DataSet.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "GROUPS"

    ''' <summary>
    ''' Returns early while _isLoading2 is True. Otherwise it asks a Yes/No question that shows the
    ''' current row's second cell. Only on Yes does it load the entry in the first cell, for the
    ''' file number in IdTextBox, into an EntryEditorForm and call SaveEntry. A failure there is
    ''' reported from Err.Description, and the reload is skipped.
    ''' </summary>
    Private Sub OnDeleteClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportItem.Click
        If _isLoading2 = True Then
            MessageBox.Show(StringDecoder.DecodeString("The 'Edit Grouping' switch is disabled in Read-Only Mode.", 59623), StringDecoder.DecodeString("Read-Only Mode", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If MsgBox(StringDecoder.DecodeString("Are you sure you wish to permanently delete the Grouping named '", 59682) & CStr(DetailGrid.CurrentRow.Cells(1).Value) & StringDecoder.DecodeString("'?", 58395), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then 'Destroy it!
            Try
                Dim xForm As New EntryEditorForm
                xForm.EntryId = CInt(DetailGrid.CurrentRow.Cells(0).Value)
                xForm.FileNumber = CInt(IdTextBox.Text)
                xForm.ChooseSource()
                xForm.SaveEntry()
                xForm.Dispose()
                _cachedData = Nothing
                LoadGroups()
            Catch ex As Exception
                MsgBox(StringDecoder.DecodeString("ERROR Deleting: ", 59399) & Err.Description, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

    Private Sub OnNewItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RulesItem.Click
        If _isLoading2 = True Then
            MessageBox.Show(StringDecoder.DecodeString("The 'Edit Grouping' switch is disabled in Read-Only Mode.", 59623), StringDecoder.DecodeString("Read-Only Mode", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The first ChooseSource runs with the current row's EntryId, so FilePath receives
        ' whatever NameBox shows for that entry. Only after that are EntryId set to -5 and
        ' TypeCombo to index 4 for the second ChooseSource. Reordering these steps would copy
        ' NameBox from a different load.
        Dim xForm As New EntryEditorForm
        xForm.ParentId = -1
        xForm.EntryId = CInt(DetailGrid.CurrentRow.Cells(0).Value)
        xForm.FileNumber = CInt(IdTextBox.Text)
        xForm.ChooseSource()
        xForm.FilePath = xForm.NameBox.Text
        xForm.EntryId = -5
        xForm.TypeCombo.SelectedIndex = 4
        xForm.ChooseSource()
        xForm.Dispose()
        _cachedData = Nothing
        LoadGroups()
    End Sub

    ''' <summary>
    ''' Unlike the other two handlers, it has no _isLoading2 guard and reads no grid row. It opens
    ''' the editor with ParentId -1 and EntryId -5 for the file in IdTextBox.
    ''' </summary>
    Private Sub OnEditClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshMenuItem2.Click
        Dim xForm As New EntryEditorForm
        xForm.ParentId = -1
        xForm.EntryId = -5
        xForm.FileNumber = CInt(IdTextBox.Text)
        xForm.ChooseSource()
        xForm.Dispose()
        _cachedData = Nothing
        LoadGroups()
    End Sub
#End Region

#Region "ROOMS"

    Private Sub OnAfterCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles GroupTree.AfterCollapse
        ' Only a node showing image 2, the expanded image set in OnNodeSelected, is switched back
        ' to 0, so room nodes keep image 1.
        If e.Node.ImageIndex = 2 Then 'Safety
            e.Node.ImageIndex = 0
            e.Node.SelectedImageIndex = 0
        End If
        DescriptionTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")
        ' Removes exactly the marker OnBeforeExpand built for this node and leaves the ancestors'
        ' markers in _currentKey.
        _currentKey = _currentKey.Replace(StringDecoder.DecodeString(Chr(34) & "<", 60849) & e.Node.Name & StringDecoder.DecodeString(">" & Chr(34), 60849), "")
    End Sub

    Private Sub OnNodeSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles GroupTree.AfterExpand
        If Not e.Node Is Nothing Then
            ' Only image 0 becomes 2, so expanding a room node changes nothing here.
            If e.Node.ImageIndex = 0 Then
                e.Node.ImageIndex = 2
                e.Node.SelectedImageIndex = 2
            End If
        End If
    End Sub

    Private Sub OnBeforeExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles GroupTree.BeforeExpand
        ' Everything below, FillTreeView included, is skipped while _allowCollapse is True.
        If _allowCollapse = False Then
            If e.Action = TreeViewAction.Expand Then
                ' Collapsing every node first leaves only the branch now being expanded open. This
                ' happens only when e.Action is Expand.
                GroupTree.CollapseAll()
                ' The ini value is written only for a top-level node and only while _filterText is
                ' empty.
                If e.Node.Parent Is Nothing And Len(_filterText) = 0 Then AppSettings.IniValue(StringDecoder.DecodeString("GroupHirearchy", 59046), StringDecoder.DecodeString("TreeSortLast", 62204)) = e.Node.Name
                ' Holds the negated node name, so node "12" gives -12.
                _selectedId = 0 - CInt(e.Node.Name)
                If IsNumeric(e.Node.Name) Then
                    _selectedGroupId = CInt(e.Node.Name)
                    Dim xNode As TreeNode = e.Node
                    ' Walks from the node up to its root and adds each marker once. Expanding "12"
                    ' under root "3" appends the marker for 12, then the one for 3, and a marker
                    ' already present is not added again.
                    While Not xNode Is Nothing
                        If Not _currentKey.Contains(StringDecoder.DecodeString(Chr(34) & "<", 60849) & xNode.Name & StringDecoder.DecodeString(">" & Chr(34), 60849)) Then _currentKey &= StringDecoder.DecodeString(Chr(34) & "<", 60849) & xNode.Name & StringDecoder.DecodeString(">" & Chr(34), 60849)
                        xNode = xNode.Parent
                    End While
                End If
            End If
            ' Runs on every expand while _allowCollapse is False, whatever e.Action is.
            FillTreeView(e.Node, 0, True)
        End If
    End Sub

    Private Sub PopulateGroupNodes(ByVal xGroupNode As TreeNode, ByVal xData As DataSet)
        ' Adds a child node, keyed by ID, for each group row whose Parent equals this node's Name,
        ' in sort-column order.
        For Each xRow As DataRow In Global_DataTable_Groups.Select(StringDecoder.DecodeString("Parent ='", 62306) & xGroupNode.Name & StringDecoder.DecodeString("'", 62794), StringDecoder.DecodeString("SortOrder", 62085))
            Dim xMIT As TreeNode = xGroupNode.Nodes.Add(CStr(xRow(StringDecoder.DecodeString("ID", 58281))), CStr(xRow(StringDecoder.DecodeString("Name ", 61316))))
            xMIT.ImageIndex = 0
            xMIT.SelectedImageIndex = 0
        Next
        ' Runs as a second pass after all children exist. Each child gets its subgroups by
        ' recursion first and then its rows from the DataSet, so rooms are listed below subgroups.
        For Each xMIT As TreeNode In xGroupNode.Nodes
            PopulateGroupNodes(xMIT, xData)
            For Each xRow As DataRow In xData.Tables(0).Select(StringDecoder.DecodeString("RoomUID  ='", 62319) & xMIT.Name, StringDecoder.DecodeString("Weight", 62085))
                ' Room nodes are keyed by UID. Recursing into a room also adds any groups whose
                ' Parent equals that UID.
                Dim xRoom As TreeNode = xMIT.Nodes.Add(CStr(xRow(StringDecoder.DecodeString("UID", 57465))), AppSettings.CleanValue(CStr(xRow(StringDecoder.DecodeString("name", 61316)))))
                xRoom.ToolTipText = toolsButton(xRow)
                xRoom.ImageIndex = 1
                xRoom.SelectedImageIndex = 1
                xRoom.BackColor = System.Drawing.SystemColors.MenuHighlight
                xRoom.ForeColor = System.Drawing.Color.White
                PopulateGroupNodes(xRoom, xData)
            Next
            ' A child is expanded whenever it received at least one node.
            If xMIT.Nodes.Count > 0 Then
                xMIT.Expand()
            ElseIf xMIT.Nodes.Count = 0 And Global_DataTable_Groups.Select(StringDecoder.DecodeString("Parent ='", 63385) & xMIT.Name).GetUpperBound(0) >= 0 Then
            End If
        Next
        If xGroupNode.Nodes.Count = 0 And Global_DataTable_Groups.Select(StringDecoder.DecodeString("Parent ='", 63385) & xGroupNode.Name).GetUpperBound(0) >= 0 Then
        End If
    End Sub

#End Region

End Class
