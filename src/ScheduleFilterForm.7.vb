' Builds the event tree in this form one level at a time and lets the user mark tree nodes in the
' shared list modSQL.FilterEventList. PopulateNode fetches a node's child rows from the database,
' colours each child by its entry in that list, and adds placeholder children that show an expand
' glyph, a "more" row or an empty row. The expand and collapse handlers keep _currentFilterTitle
' as a string of delimited node names along the open path, and PopulateNode reads it to reopen
' those branches. Mouse selection is cancelled and turned into a toggle of list entries, and
' _isLoading is set while PopulateNode fills the tree.
Imports JallaTo

Partial Public Class ScheduleFilterForm
    Inherits Form

#Region "Members"
#End Region
#Region "Methods"
    Private Sub PopulateNode(node As TreeNode, Optional nodeId As Integer = 0, Optional resetFilter As Boolean = False)

        Dim depth As Integer
        ' A node whose Name equals its parent's Name is not queried; it only gets one placeholder
        ' child and the method returns before the menu state is touched.
        If node Is Nothing = False Then
            If node.Parent Is Nothing = False Then
                If node.Name = node.Parent.Name Then
                    node.Nodes.Add(StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 59130))
                    Exit Sub
                End If
            End If
        End If
        ' Delete and Close are enabled only when the tree has nodes and the filter list lacks one
        ' specific entry.
        If Me.EventTree.Nodes.Count > 0 Then
            If modSQL.FilterEventList.Contains(StringDecoder.DecodeString("", 62856)) Then
                Me.DeleteItem.Enabled = False
                Me.CloseMenuItem.Enabled = False
            Else
                Me.DeleteItem.Enabled = True
                Me.CloseMenuItem.Enabled = True
            End If
        Else
            Me.DeleteItem.Enabled = False
            Me.CloseMenuItem.Enabled = False
        End If
        ' With no node given, the root whose Name is nodeId as text is used, so nodeId 5 selects
        ' the root named "5".
        If node Is Nothing Then
            For Each rootNode As TreeNode In Me.EventTree.Nodes
                If rootNode.Name = CStr(nodeId) Then
                    node = rootNode
                    Exit For
                End If
            Next
        End If
        ' Counts ancestors and stops once there are more than 15, which caps the recursive
        ' reopening done further down.
        Dim parentNode As TreeNode = node.Parent
        Do Until parentNode Is Nothing
            depth += 1
            If depth > 15 Then Exit Sub
            parentNode = parentNode.Parent
        Loop
        parentNode = Nothing
        If node Is Nothing = False Then
            ' The BeforeExpand handler does nothing while this flag is True, so the Expand call at
            ' the end does not reload the node.
            Me._isLoading = True
            ' Old children, including any placeholder, are removed before the fresh rows are
            ' added.
            node.Nodes.Clear()
            If modSQL.FilterEventList.Contains(node.Name) Then

                node.BackColor = SystemColors.MenuHighlight
                node.ForeColor = Color.White
            Else
                node.BackColor = Color.White
                node.ForeColor = Color.Black
            End If
            Dim eventFilter As String = ""

            Dim query As String
            Dim childNode As TreeNode
            Dim rows() As DataRow
            Dim searchText As String = Me.FilterTextBox.Text
            ' If the box still shows its prompt text, or resetFilter is set, there is no search
            ' term and the prompt is written back; otherwise the typed text, with one substring
            ' replaced, and the joined _currentFilterTitle both become part of the query.
            If (searchText = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")) Or resetFilter Then
                searchText = ""
                Me.FilterTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")
            Else
                searchText = StringDecoder.DecodeString("", 59799) & searchText.Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 62058)
                searchText = searchText & StringDecoder.DecodeString("", 60234) & AppSettings.JoinColumnValues(Nothing, Nothing, Me._currentFilterTitle, False) & StringDecoder.DecodeString("", 63238)
            End If

            ' ExtraFilter counts only when it is longer than 2 characters. Its first character
            ' chooses the case: one marker adds nothing, a second marker uses the text after it,
            ' and any other start uses the whole value.
            If Len(AppSettings.ExtraFilter) > 2 Then
                If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530) Then
                    'do nothing
                ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                    eventFilter = StringDecoder.DecodeString("", 60665) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & StringDecoder.DecodeString("", 59505)
                Else
                    eventFilter = StringDecoder.DecodeString("", 62239) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
                End If
            End If

            ' RetryCount is placed in the query and later acts as the page size checked when
            ' deciding whether to add a "more" row.
            query = StringDecoder.DecodeString("", 63206) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 63064) & node.Name & searchText & eventFilter & StringDecoder.DecodeString("", 63556)
            Dim eventsSetRef As DataSet = Nothing
            Dim eventsSet As DataSet = modSQL.SQL_Read_DataSet(query, eventsSetRef, True, False, False, False)
            ' A result with no tables counts as a failed read. The flag is cleared before
            ' returning so that later expansions still load.
            If eventsSet.Tables.Count = 0 Then
                MessageBox.Show(StringDecoder.DecodeString("", 59507), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me._isLoading = False
                Exit Sub
            End If

            ' node.Name must be numeric here, because CLng throws on other text.
            Me.AddGroupTreeNodes(CLng(node.Name), node)

            ' A second query takes every ID value of the fetched rows at once. Its result decides
            ' which children get an expand placeholder.
            query = StringDecoder.DecodeString("", 60244) & AppSettings.JoinColumnValues(eventsSet.Tables(0).Select(), StringDecoder.DecodeString("", 58281), "", False) & StringDecoder.DecodeString("", 59505)

            Dim relationsSetRef As DataSet = Nothing
            Dim relationsSet As DataSet = modSQL.SQL_Read_DataSet(query, relationsSetRef, False, False, False, False)

            rows = eventsSet.Tables(0).Select()
            If rows.GetUpperBound(0) >= 0 Then
                For Each row As DataRow In rows
                    childNode = node.Nodes.Add(Convert.ToString(row(StringDecoder.DecodeString("", 58281))), _
                                        AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61316)))))
                    ' Item nodes use image 1, which the expand and collapse handlers leave as it
                    ' is, because they only swap images 0 and 2.
                    childNode.ImageIndex = 1
                    childNode.SelectedImageIndex = 0
                    ' A plain entry in the filter list shows the child highlighted, and a prefixed
                    ' entry shows it red.
                    If modSQL.FilterEventList.Contains(childNode.Name) Then
                        childNode.BackColor = SystemColors.MenuHighlight
                        childNode.ForeColor = Color.White
                    ElseIf modSQL.FilterEventList.Contains(StringDecoder.DecodeString("", 60743) & childNode.Name) Then
                        childNode.BackColor = Color.Red
                        childNode.ForeColor = Color.White
                    End If

                    ' A child also gets group nodes added under it, based on its numeric ID.
                    Me.AddGroupTreeNodes(CLng(row(StringDecoder.DecodeString("", 58281))), childNode)
                    ' When the relations result has any row for this child's ID, a placeholder
                    ' child is added so the tree shows it as expandable before it is loaded.
                    If relationsSet.Tables(0).Select(StringDecoder.DecodeString("", 62319) & Convert.ToString(row(StringDecoder.DecodeString("", 58281)))).GetUpperBound(0) >= 0 Then
                        childNode.Nodes.Add(StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60743))
                    End If
                    ' A child whose delimited ID is in _currentFilterTitle was open on the current
                    ' path, so it is loaded again right away.
                    If Me._currentFilterTitle.Contains(StringDecoder.DecodeString("", 60849) & Convert.ToString(row(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)) Then
                        Me.PopulateNode(childNode, 0, False)
                    End If
                Next

                'see if we have more
                If rows.GetUpperBound(0) >= AppSettings.RetryCount - 1 Then
                    Dim moreNode As TreeNode = node.Nodes.Add(StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 58101) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 59505))
                    moreNode.ImageIndex = 1
                    moreNode.SelectedImageIndex = 1
                End If
            End If

            ' A node with no children at all gets one row built from two localized texts, so the
            ' user sees that the branch is empty rather than an unexpanded node.
            If node.Nodes.Count = 0 Then
                Dim emptyNode As TreeNode = node.Nodes.Add(StringDecoder.DecodeString("", 60944), AppSettings.FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 63461), StringDecoder.DecodeString("", 58361), "", "", ""))
                emptyNode.ImageIndex = 1
                emptyNode.SelectedImageIndex = 1
            End If

            node.Expand()
            node.EnsureVisible()
            Me._isLoading = False
        End If
    End Sub
#Region "Events"
    ''' <summary>
    ''' Collapsing swaps an open-folder image 2 back to 0, resets the search box to its prompt and
    ''' drops this node's delimited name from the open path.
    ''' </summary>
    Private Sub OnNodeCollapsed(sender As Object, e As TreeViewEventArgs) Handles EventTree.AfterCollapse
        If e.Node.ImageIndex = 2 Then
            e.Node.ImageIndex = 0
            e.Node.SelectedImageIndex = 0
        End If
        Me.FilterTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")
        Me._currentFilterTitle = Me._currentFilterTitle.Replace(StringDecoder.DecodeString("", 60849) + e.Node.Name + StringDecoder.DecodeString("", 60849), "")
    End Sub
    ''' <summary>
    ''' Only image 0 is swapped to 2, so item nodes that use image 1 keep their icon.
    ''' </summary>
    Private Sub OnNodeExpanded(sender As Object, e As TreeViewEventArgs) Handles EventTree.AfterExpand
        If e.Node Is Nothing = False Then
            If e.Node.ImageIndex = 0 Then
                e.Node.ImageIndex = 2
                e.Node.SelectedImageIndex = 2
            End If
        End If
    End Sub
    ''' <summary>
    ''' Skipped while PopulateNode is running. Otherwise every branch is collapsed first so that one
    ''' path stays open.
    ''' </summary>
    Private Sub OnNodeExpanding(sender As Object, e As TreeViewCancelEventArgs) Handles EventTree.BeforeExpand
        If Me._isLoading = False Then
            With Me.EventTree
                .CollapseAll()
            End With
            ' Collapsing runs the AfterCollapse handler, which removes names from
            ' _currentFilterTitle. This loop adds back the expanding node and each of its
            ' ancestors, each one only once.
            If IsNumeric(e.Node.Name) Then
                Dim current As TreeNode = e.Node
                Do While current Is Nothing = False
                    If Me._currentFilterTitle.Contains(StringDecoder.DecodeString("", 60849) + current.Name + StringDecoder.DecodeString("", 60849)) = False Then
                        Me._currentFilterTitle += StringDecoder.DecodeString("", 60849) + current.Name + StringDecoder.DecodeString("", 60849)
                    End If
                    current = current.Parent
                Loop
            End If
            ' resetFilter is True, so a user expansion always clears any search text.
            Me.PopulateNode(e.Node, 0, True)
        End If
    End Sub
    ''' <summary>
    ''' Only mouse selections of non-placeholder nodes count. The selection itself is always
    ''' cancelled or cleared, and the click toggles filter entries instead.
    ''' </summary>
    Private Sub ToggleNodeFilter2(sender As Object, e As TreeViewCancelEventArgs) Handles EventTree.BeforeSelect
        Dim isGroup As Boolean
        If e.Action = TreeViewAction.ByMouse And e.Node.Name <> StringDecoder.DecodeString("", 60944) Then
            AppSettings.DataFilePath = ""
            ' A node counts as a group when its Name matches a row of the global group table.
            If modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 63385) & e.Node.Name).GetUpperBound(0) >= 0 Then
                isGroup = True
                'COLOR LOGIC FOR ITEM GROUPS
                If e.Node.IsExpanded = False Then
                    e.Cancel = True
                    Me.EventTree.SelectedNode = Nothing
                    e.Node.Expand()
                    Exit Sub
                Else
                    ' Clicking an expanded group that is not in the list adds all of its unlisted
                    ' children. If the group is listed, the click removes each child's plain or
                    ' prefixed entry.
                    If modSQL.FilterEventList.Contains(e.Node.Name) = False Then
                        For Each child As TreeNode In e.Node.Nodes
                            If modSQL.FilterEventList.Contains(child.Name) = False Then
                                modSQL.FilterEventList.Add(child.Name)
                                child.ForeColor = Color.White
                                child.BackColor = SystemColors.MenuHighlight
                            End If
                        Next
                    Else
                        For Each child As TreeNode In e.Node.Nodes
                            If modSQL.FilterEventList.Contains(child.Name) Then
                                modSQL.FilterEventList.Remove(child.Name)
                                child.ForeColor = Color.Black
                                child.BackColor = Color.White
                            ElseIf modSQL.FilterEventList.Contains(StringDecoder.DecodeString("", 60743) + child.Name) Then
                                modSQL.FilterEventList.Remove(StringDecoder.DecodeString("", 60743) + child.Name)
                                child.ForeColor = Color.Black
                                child.BackColor = Color.White
                            End If
                        Next
                    End If
                End If
            End If
            'red should take presendent to blue
            '(red = not in current view list) (blue = in current view list)

            If modSQL.FilterEventList.Contains(StringDecoder.DecodeString("", 60743) + e.Node.Name) Then
                modSQL.FilterEventList.Remove(StringDecoder.DecodeString("", 60743) + e.Node.Name)
                e.Node.ForeColor = Color.Black
                e.Node.BackColor = Color.White
                e.Cancel = True
            ElseIf modSQL.FilterEventList.Contains(e.Node.Name) Then
                If isGroup = False Then
                    modSQL.FilterEventList.Remove(e.Node.Name)
                    modSQL.FilterEventList.Add(StringDecoder.DecodeString("", 60743) & e.Node.Name)
                    e.Node.ForeColor = Color.White
                    e.Node.BackColor = Color.Red
                Else
                    modSQL.FilterEventList.Remove(e.Node.Name)
                    e.Node.ForeColor = Color.Black
                    e.Node.BackColor = Color.White
                End If
                e.Cancel = True
            Else
                modSQL.FilterEventList.Add(e.Node.Name)
                e.Node.ForeColor = Color.White
                e.Node.BackColor = SystemColors.MenuHighlight

                e.Cancel = True
            End If

            With Me.EventTree
                .SelectedNode = Nothing
            End With
            ' The count label is refreshed after every toggle so that it matches the list.
            Me.UpdateCountLabel()
        End If
    End Sub
#End Region
#End Region
End Class
