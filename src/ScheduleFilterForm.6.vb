' Builds and maintains a tree of groups and resources on a filter form, and marks which of them
' belong to the shared filter list in modSQL. PopulateResourceNodes clears a node and queries the
' database for its child resources, using the name box text, a sort setting and a row limit. It
' calls AddGroupNodes to attach subgroups from the cached groups table. Both methods call back
' into PopulateResourceNodes for nodes named in the comma-delimited _currentFilterKey or in the
' filter list. Placeholder children give unfilled nodes an expand sign, and ToggleNodeFilter turns
' mouse clicks into list additions or removals, recolors the nodes and refreshes the count label.
Imports JallaTo

Partial Public Class ScheduleFilterForm
    Inherits System.Windows.Forms.Form


#Region " Private Declarations "

#End Region

    ''' <summary>
    ''' Node names hold resource ids: the name is passed to CLng and put into the query, so a node
    ''' whose name is not numeric fails here. Calling it again on the same node rebuilds its
    ''' children from scratch.
    ''' </summary>
    Private Sub PopulateResourceNodes(ByVal resourceNode As TreeNode, Optional ByVal resourceId As Int32 = 0, Optional ByVal clearFilter As Boolean = False)
        'It receives the node to fill in.
        'If the node is Nothing, the top level node with the given resource id is used.
        'sub that reads the groups and resources, and populates the Treeview list box. 

        Dim FilterResources As String, depth As Int32, strSort As String, CalendarDataSet As DataSet, CalendarDataRows() As DataRow,
            CalendarDataRow As DataRow, NewCalendarNode As TreeNode, NewNode As TreeNode, SelectCommand As String, FromSQLDataSet As DataSet,
            ChildDataSet As DataSet, rootNode As TreeNode

        ' Placeholder children added by AddGroupNodes carry their group's id as their name, so
        ' this test matches them. Such a node gets one text child, no query is run for it, and
        ' _isLoading is left untouched.
        If resourceNode IsNot Nothing AndAlso resourceNode.Parent IsNot Nothing Then
            If resourceNode.Name = resourceNode.Parent.Name Then
                resourceNode.Nodes.Add("", StringDecoder.DecodeString("", 59130))
                Return
            End If
        End If

        ' Both menu items are enabled only while the tree holds at least one node.
        If ResourceTree.Nodes.Count > 0 Then
            CopyItem.Enabled = True
            AboutMenuItem.Enabled = True
        Else
            CopyItem.Enabled = False
            AboutMenuItem.Enabled = False
        End If

        ' With no node passed, only top-level nodes are searched, matching the id as text; for
        ' example, resourceId 7 finds the root named "7".
        If resourceNode Is Nothing Then
            For Each rootNode In ResourceTree.Nodes
                If rootNode.Name = CStr(resourceId) Then
                    resourceNode = rootNode
                    Exit For
                End If
            Next
        End If
        ' No matching root leaves the tree unchanged.
        If resourceNode Is Nothing Then Return

        ' Counts the node's ancestors and gives up past 15, for example on a node 16 levels below
        ' a root. This caps the mutual recursion with AddGroupNodes, which can fill nested nodes
        ' automatically.
        Dim treeNodeA As TreeNode = resourceNode.Parent
        Do While Not treeNodeA Is Nothing
            depth = depth + 1
            If depth > 15 Then Return
            treeNodeA = treeNodeA.Parent
        Loop
        treeNodeA = Nothing

        ' Every exit after this point resets the flag, including the early exit when the query
        ' returns no table.
        _isLoading = True

        ' Existing children, including any placeholder, are removed before the refill. A plain id
        ' in the filter list colors the node highlight-blue, an id prefixed with "_G" colors it
        ' red, and anything else resets it to black on white.
        resourceNode.Nodes.Clear()
        'recolor the nodes if they are in the resource filter list
        If modSQL.FilterResourceList.Contains(resourceNode.Name) = True Then
            resourceNode.BackColor = SystemColors.MenuHighlight
            resourceNode.ForeColor = Color.White
        ElseIf modSQL.FilterResourceList.Contains("_G" & resourceNode.Name) = True Then
            resourceNode.BackColor = Color.Red
            resourceNode.ForeColor = Color.White
        Else
            resourceNode.BackColor = Color.White
            resourceNode.ForeColor = Color.Black
        End If

        ' If the box still shows its formatted prompt text, or clearFilter is set, no name clause
        ' is applied and the prompt is restored. Otherwise the typed text, with one substring
        ' replaced, becomes a clause, and the ids in _currentFilterKey are joined onto it.
        FilterResources = NameTextBox.Text
        If FilterResources = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "") Or clearFilter = True Then
            FilterResources = ""
            NameTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")
        Else
            FilterResources = StringDecoder.DecodeString("", 59799) & FilterResources.Replace(StringDecoder.DecodeString("", 60391), StringDecoder.DecodeString("", 59942)) & StringDecoder.DecodeString("", 62058)
            FilterResources = FilterResources & StringDecoder.DecodeString("", 60234) & AppSettings.JoinColumnValues(Nothing, Nothing, _currentFilterKey, False) & StringDecoder.DecodeString("", 63238)
        End If

        ' Only settings longer than two characters sort. A leading "N" adds no sort, a leading "-"
        ' uses the rest of the value with a different clause prefix, and any other value is used
        ' whole.
        strSort = ""
        'sort command None, A-Z, Created, Z-A, -Created
        If Len(AppSettings.ExtraFilter) > 2 Then
            If AppSettings.ExtraFilter.Substring(0, 1) = "N" Then
                'none
            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "-" Then
                strSort = StringDecoder.DecodeString("", 60665) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & StringDecoder.DecodeString("", 59505)
            Else
                strSort = StringDecoder.DecodeString("", 62239) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
            End If
        End If
        ' AppSettings.RetryCount is put into the query and is later compared with the number of
        ' rows returned, to decide whether a continuation node is shown.
        SelectCommand = StringDecoder.DecodeString("", 63206) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 63064) & resourceNode.Name & FilterResources & strSort & StringDecoder.DecodeString("", 63556)


        FromSQLDataSet = Nothing
        ' The returned data set is the one read; FromSQLDataSet is passed in as Nothing.
        CalendarDataSet = modSQL.SQL_Read_DataSet(SelectCommand, FromSQLDataSet, True, False, False, False)

        ' Subgroup nodes are added before any resource rows, so they come first among the
        ' children. They are added even when the query returns no table.
        Call AddGroupNodes(CLng(resourceNode.Name), resourceNode)

        ' With no table, the node keeps only its subgroups and is neither expanded nor given a
        ' stub.
        If CalendarDataSet.Tables.Count = 0 Then
            'nothing happens here, folder was most likely deleted
            _isLoading = False
            Exit Sub
        End If

        ' A second query built from the ids of every returned row finds which resources have
        ' children of their own. Its first table is then filtered per row.
        Dim SQLGroupCommand As String = StringDecoder.DecodeString("", 60244) & AppSettings.JoinColumnValues(CalendarDataSet.Tables(0).Select(), StringDecoder.DecodeString("", 58281), "", False) & StringDecoder.DecodeString("", 59505)
        FromSQLDataSet = Nothing
        ChildDataSet = modSQL.SQL_Read_DataSet(SQLGroupCommand, FromSQLDataSet, False, False, False, False)

        CalendarDataRows = CalendarDataSet.Tables(0).Select

        ' An upper bound of 0 or more means at least one row was returned.
        If CalendarDataRows.GetUpperBound(0) >= 0 Then
            For Each CalendarDataRow In CalendarDataRows
                'add the resources in a group to the node

                NewCalendarNode = resourceNode.Nodes.Add(Convert.ToString(CalendarDataRow(StringDecoder.DecodeString("", 58281))), AppSettings.CleanValue(Convert.ToString(CalendarDataRow(StringDecoder.DecodeString("", 61316)))))
                ' Resource nodes use image 1; group nodes added by AddGroupNodes use image 0.
                NewCalendarNode.ImageIndex = 1
                NewCalendarNode.SelectedImageIndex = 1

                If modSQL.FilterResourceList.Contains(NewCalendarNode.Name) Then
                    NewCalendarNode.BackColor = SystemColors.MenuHighlight
                    NewCalendarNode.ForeColor = Color.White
                ElseIf modSQL.FilterResourceList.Contains("_G" & NewCalendarNode.Name) Then
                    NewCalendarNode.BackColor = Color.Red
                    NewCalendarNode.ForeColor = Color.White
                End If

                ' Each resource node also gets its own subgroups from the cached groups table.
                Call AddGroupNodes(CLng(CalendarDataRow(StringDecoder.DecodeString("", 58281))), NewCalendarNode)

                'add a dummy node so it can be expanded and filled in.
                If ChildDataSet.Tables(0).Select("RESOURCEID=" & Convert.ToString(CalendarDataRow(StringDecoder.DecodeString("", 58281)))).GetUpperBound(0) >= 0 Then
                    ' The placeholder has an empty name, which ToggleNodeFilter ignores, and it is
                    ' added only when the second query returned rows for this RESOURCEID.
                    NewCalendarNode.Nodes.Add("", "_G")
                End If
                ' Wrapping the id in commas stops partial matches: ",3,12," contains ",12," but
                ' not ",2,". The key must therefore start and end with a comma for the first and
                ' last ids to match.
                If _currentFilterKey.Contains("," & Convert.ToString(CalendarDataRow(StringDecoder.DecodeString("", 58281))) & ",") = True Then
                    PopulateResourceNodes(NewCalendarNode, 0, False)
                End If
            Next CalendarDataRow
            'Add the next row resource
            If CalendarDataRows.GetUpperBound(0) >= AppSettings.RetryCount - 1 Then
                ' The query hit its row limit, for example 50 rows with RetryCount 50, so a
                ' nameless node showing the count is appended to mark that more rows may exist.
                NewNode = resourceNode.Nodes.Add("", StringDecoder.DecodeString("", 58101) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 59505))
                NewNode.ImageIndex = 1
                NewNode.SelectedImageIndex = 1
            End If
        End If
        ' Reached only when no subgroup and no resource was added.
        If resourceNode.Nodes.Count = 0 Then
            'add a stub node to start with.
            NewNode = resourceNode.Nodes.Add("", AppSettings.FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 63461), StringDecoder.DecodeString("", 58361), "", "", ""))
            NewNode.ImageIndex = 1
            NewNode.SelectedImageIndex = 1
        End If
        ' Expanding and scrolling happen before the flag is cleared.
        resourceNode.Expand()
        resourceNode.EnsureVisible()
        _isLoading = False
    End Sub
    ''' <summary>
    ''' Subgroups are read from the cached Global_DataTable_Groups rather than the database. Each
    ''' gets a placeholder child named with its own id, which PopulateResourceNodes recognizes and
    ''' skips. A subgroup found both in the filter list and in _currentFilterKey is filled twice;
    ''' since each fill clears the node first, the second call rebuilds it.
    ''' </summary>
    Private Sub AddGroupNodes(ByVal CurrentResource As Long, ByVal Current_Parent As TreeNode)

        'adds a recursive resource to any node type.

        Dim ResourcesDataRows() As DataRow, ResourcesDataRow As DataRow, NewChildResourceNode As TreeNode
        'Find any subresources of the current resource.
        ResourcesDataRows = modSQL.Global_DataTable_Groups.Select("GROUPID=" & Convert.ToString(CurrentResource), StringDecoder.DecodeString("", 62085))
        For Each ResourcesDataRow In ResourcesDataRows
            NewChildResourceNode = Current_Parent.Nodes.Add(Convert.ToString(ResourcesDataRow(StringDecoder.DecodeString("", 58281))), AppSettings.CleanValue(Convert.ToString(ResourcesDataRow(StringDecoder.DecodeString("", 61316)))))
            NewChildResourceNode.ImageIndex = 0
            NewChildResourceNode.SelectedImageIndex = 0
            'add a dummy node in the group so it can be expanded.
            NewChildResourceNode.Nodes.Add(Convert.ToString(ResourcesDataRow(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 58403))
            If modSQL.FilterResourceList.Contains(NewChildResourceNode.Name) Then
                NewChildResourceNode.BackColor = SystemColors.MenuHighlight
                NewChildResourceNode.ForeColor = Color.White
                Call PopulateResourceNodes(NewChildResourceNode, 0, False)
            End If
            If _currentFilterKey.Contains("," & Convert.ToString(ResourcesDataRow(StringDecoder.DecodeString("", 58281))) & ",") = True Then
                Call PopulateResourceNodes(NewChildResourceNode, 0, False)
            End If
        Next ResourcesDataRow
        NewChildResourceNode = Nothing
    End Sub

    ''' <summary>
    ''' Builds subgroup nodes the same way as AddGroupNodes, but without coloring. It fills only
    ''' those whose comma-wrapped id appears in _currentFilterTitle, and it fills them through
    ''' PopulateNode.
    ''' </summary>
    Private Sub AddGroupTreeNodes(ByVal CurrentResource As Long, ByVal Current_Parent As TreeNode)

        Dim ResourcesDataRows() As DataRow, ResourcesDataRow As DataRow, NewChildResourceNode As TreeNode
        'Find any subresources of the current resource.
        ResourcesDataRows = modSQL.Global_DataTable_Groups.Select("GROUPID=" & Convert.ToString(CurrentResource), StringDecoder.DecodeString("", 62085))
        For Each ResourcesDataRow In ResourcesDataRows
            NewChildResourceNode = Current_Parent.Nodes.Add(Convert.ToString(ResourcesDataRow(StringDecoder.DecodeString("", 58281))), AppSettings.CleanValue(Convert.ToString(ResourcesDataRow(StringDecoder.DecodeString("", 61316)))))
            NewChildResourceNode.ImageIndex = 0
            NewChildResourceNode.SelectedImageIndex = 0
            'add a dummy node in the group so it can be expanded.
            NewChildResourceNode.Nodes.Add(Convert.ToString(ResourcesDataRow(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 58403))
            If _currentFilterTitle.Contains("," & Convert.ToString(ResourcesDataRow(StringDecoder.DecodeString("", 58281))) & ",") = True Then
                Call PopulateNode(NewChildResourceNode, 0, False)
            End If
        Next ResourcesDataRow
        NewChildResourceNode = Nothing
    End Sub

    ''' <summary>
    ''' Keyboard selections and nodes with an empty name, such as placeholders and the continuation
    ''' node, are ignored.
    ''' </summary>
    Private Sub ToggleNodeFilter(ByVal sender As System.Object, ByVal ab As System.Windows.Forms.TreeViewCancelEventArgs) Handles ResourceTree.BeforeSelect
        'This event is triggered by a click on a node.
        'A click on a group expands it, or adds or removes its members in the filter list.
        'A click on a resource adds it to the filter list or removes it.

        Dim resourcetreeNode As TreeNode, FilterResourceNode As TreeNode

        'mouse only, (not keyboard)
        If Not ab.Action = TreeViewAction.ByMouse Or ab.Node.Name = "" Then
            Exit Sub
        End If
        ' A node whose name finds rows in the cached groups table is handled as a group. A
        ' collapsed group only expands: the selection is cancelled and the filter list is left
        ' alone.
        If modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 63385) & ab.Node.Name).GetUpperBound(0) >= 0 Then
            If Not ab.Node.IsExpanded Then
                ab.Cancel = True
                EventTree.SelectedNode = Nothing
                ab.Node.Expand()
                Exit Sub
            ElseIf ab.Node.IsExpanded Then
                ' For an expanded group that is not itself listed, every child not yet listed is
                ' added. If the group is listed in either form, its children are removed in both
                ' their plain and "_G" forms. Either way, the group node itself is then toggled
                ' below.
                If modSQL.FilterResourceList.Contains(ab.Node.Name) = False And modSQL.FilterResourceList.Contains("_G" & ab.Node.Name) = False Then
                    For Each FilterResourceNode In ab.Node.Nodes
                        If modSQL.FilterResourceList.Contains(FilterResourceNode.Name) = False Then
                            modSQL.FilterResourceList.Add(FilterResourceNode.Name)
                            FilterResourceNode.ForeColor = Color.White
                            FilterResourceNode.BackColor = SystemColors.MenuHighlight

                        End If
                    Next
                Else
                    For Each FilterResourceNode In ab.Node.Nodes
                        If modSQL.FilterResourceList.Contains(FilterResourceNode.Name) = True Then
                            modSQL.FilterResourceList.Remove(FilterResourceNode.Name)
                            FilterResourceNode.ForeColor = Color.Black
                            FilterResourceNode.BackColor = Color.White

                        ElseIf modSQL.FilterResourceList.Contains("_G" & FilterResourceNode.Name) = True Then
                            modSQL.FilterResourceList.Remove("_G" & FilterResourceNode.Name)
                            FilterResourceNode.ForeColor = Color.Black
                            FilterResourceNode.BackColor = Color.White
                        End If
                    Next
                End If
            End If
        End If

        AppSettings.DataFilePath = "" 'reset so the next reset does not find the remembered text.
        ' A listed node is removed; an unlisted one is added along with each ancestor up to the
        ' root that is not already listed in either form. Both branches cancel the selection, so
        ' the colors alone show membership.
        If modSQL.FilterResourceList.Contains(ab.Node.Name) = True Then
            modSQL.FilterResourceList.Remove(ab.Node.Name)
            ab.Node.ForeColor = Color.Black
            ab.Node.BackColor = Color.White
            ab.Cancel = True
        Else
            modSQL.FilterResourceList.Add(ab.Node.Name)
            ab.Node.ForeColor = Color.White
            ab.Node.BackColor = SystemColors.MenuHighlight
            If ab.Node.Parent Is Nothing = False Then
                resourcetreeNode = ab.Node
                Do While resourcetreeNode.Parent Is Nothing = False
                    If modSQL.FilterResourceList.Contains(resourcetreeNode.Parent.Name) = False And modSQL.FilterResourceList.Contains("_G" & resourcetreeNode.Parent.Name) = False Then
                        modSQL.FilterResourceList.Add(resourcetreeNode.Parent.Name)
                        resourcetreeNode.Parent.ForeColor = Color.White
                        resourcetreeNode.Parent.BackColor = SystemColors.MenuHighlight
                    End If
                    resourcetreeNode = resourcetreeNode.Parent
                Loop
            End If
            ab.Cancel = True
        End If
        ResourceTree.SelectedNode = Nothing


        ' The count label is refreshed after every toggle that reaches this point.
        Call UpdateCountLabel()
    End Sub
End Class
