' Builds a tree of groups and events from the groups table and database queries, removes group
' nodes that end up with no children, and handles the menu and button events that set or clear the
' event and resource filter lists. ReloadTrees adds the top-level groups from
' Global_DataTable_Groups and reads the event rows. AddChildNodes then adds subgroups and events
' under each node, recursing through them. RemoveEmptyNodes and RemoveEmptyChildNodes strip the
' leaf group nodes, which have image index 0. The filter handlers clear AppSettings.DataFilePath,
' then update FilterEventList or FilterResourceList and recolour the top-level nodes of their
' tree.
Imports JallaTo

Partial Public Class ScheduleFilterForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A click on CancelButton rebuilds the whole event tree through ReloadTrees.
    ''' </summary>
    Private Sub RefreshTrees(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ReloadTrees()
    End Sub

    ''' <summary>
    ''' Works in four steps: root groups, event data, recursive children, then pruning.
    ''' RemoveEmptyNodes and the reset of _isLoading follow End Try, so they run even when a query
    ''' or lookup throws.
    ''' </summary>
    Private Sub ReloadTrees()
        '************************
        Dim Rt As DataRow
        Dim search As String
        Dim Ds_Wrk, Ds_Event As DataSet
        Dim Dr_List() As DataRow
        Dim Counter As Integer
        Dim nodeX_Group, nodeX_Event As TreeNode
        '************************

        Try

            With EventTree
                .ShowPlusMinus = False
            End With

            ' Stays True for the whole rebuild, pruning included, and is cleared only at the end
            ' of the method.
            _isLoading = True

            FilterTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")

            '************************
            ' Add Groups
            '************************

            EventTree.Nodes.Clear()

            ' Root groups are taken in [Order] sequence; each is keyed by G_Code, so the Select
            ' filters further down can append a node's Name to match child rows.
            Dr_List = Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 63498), "[Order]")

            For Counter = 0 To Dr_List.Length - 1
                Rt = Dr_List(Counter)
                nodeX_Group = EventTree.Nodes.Add(Convert.ToString(Rt("G_Code")), Convert.ToString(Rt("G_Name")))
                ' Image index 0 marks a group node; the pruning methods remove only childless
                ' nodes that carry this index.
                nodeX_Group.ImageIndex = 0
                nodeX_Group.SelectedImageIndex = 0
            Next

            '************************
            ' Load Events
            '************************

            search = StringDecoder.DecodeString("", 58743)
            ' The event filter columns from Filter_Event_SQL are joined onto the base query text
            ' before the terminating semicolon.
            search &= AppSettings.JoinColumnValues(Nothing, Nothing, Filter_Event_SQL, False)
            search &= ";"

            Ds_Event = SQL_Read_DataSet(search, Nothing, False, False, False, False)

            search = StringDecoder.DecodeString("", 58609)

            Ds_Wrk = SQL_Read_DataSet(search, Nothing, False, False, False, False)

            ' With G_Code as primary key, the Merge below matches incoming rows to existing rows
            ' by G_Code instead of appending them as new rows.
            Ds_Wrk.Tables(0).PrimaryKey = {Ds_Wrk.Tables(0).Columns("G_Code")}
            Ds_Wrk.Tables(0).Columns("G_Code").Unique = True

            ' The merge happens only when the first event query returned at least one row.
            If Ds_Event.Tables(0).Rows.Count > 0 Then
                Ds_Wrk.Merge(Ds_Event)
            End If

            ' The TOP limit comes from AppSettings.RetryCount, and rows are ordered by E.Group.
            search = "SELECT TOP " & CStr(AppSettings.RetryCount) & " E.* FROM "
            search &= StringDecoder.DecodeString("", 57528)
            search &= AppSettings.JoinColumnValues(Nothing, Nothing, Filter_Event_SQL, False)
            search &= " Order By E.Group;"

            Ds_Event = SQL_Read_DataSet(search, Nothing, False, False, False, False)

            For Each nodeX_Group In EventTree.Nodes

                ' Subgroups and their contents are added before the group's own events, so within
                ' a group the subgroups are listed first.
                AddChildNodes(nodeX_Group, Ds_Event)

                ' The group's Name, its G_Code, is appended without quotes, and matching event
                ' rows are sorted by Order.
                Dr_List = Ds_Event.Tables(0).Select(StringDecoder.DecodeString("", 62319) & nodeX_Group.Name, "Order")

                For Counter = 0 To Dr_List.Length - 1

                    Rt = Dr_List(Counter)

                    ' Event nodes are keyed by Code, and their text is passed through CleanValue.
                    ' Image index 1 and the highlight colours set them apart from groups, so
                    ' pruning never removes them even when they have no children.
                    nodeX_Event = nodeX_Group.Nodes.Add(CStr(Rt("Code")), AppSettings.CleanValue(CStr(Rt("G_Name"))))
                    With nodeX_Event
                        .ImageIndex = 1
                        .SelectedImageIndex = 1
                        .BackColor = SystemColors.MenuHighlight
                        .ForeColor = Color.White
                    End With

                    ' Groups whose filter matches this event's Code are nested under the event
                    ' node.
                    AddChildNodes(nodeX_Event, Ds_Event)

                Next

                If nodeX_Group.Nodes.Count > 0 Then
                    nodeX_Group.Expand()

                ElseIf nodeX_Group.Nodes.Count = 0 And
                            Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 63385) & nodeX_Group.Name).GetUpperBound(0) >= 0 Then

                End If

            Next

        Catch ex As Exception
            ' The partially built tree is still pruned after this message.
            MsgBox("Problems loading Event Filter " & Err.Description)
        End Try

        RemoveEmptyNodes()
        _isLoading = False

    End Sub

    ''' <summary>
    ''' Recursive builder: a is the parent node and bq holds the event rows. Matching group rows
    ''' become children of a, and each child is then filled in the same way. Recursion stops at a
    ''' node for which no group or event rows match.
    ''' </summary>
    Private Sub AddChildNodes(ByVal a As TreeNode, ByVal bq As DataSet)
        '************************
        Dim Rt, Rt_SubNode As DataRow
        Dim Dr_List() As DataRow
        Dim Counter As Integer

        Dim nodeX_Group, nodeX_Groups As TreeNode
        '************************

        Dr_List = Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 62306) & a.Name & "'", "Order")

        For Counter = 0 To Dr_List.Length - 1
            Rt_SubNode = Dr_List(Counter)
            nodeX_Group = a.Nodes.Add(CStr(Rt_SubNode("G_Code")), CStr(Rt_SubNode("G_Name")))
            nodeX_Group.ImageIndex = 0
            nodeX_Group.SelectedImageIndex = 0
        Next

        ' Walks every child of a, both the groups just added and any nodes it already had.
        For Each nodeX_Groups In a.Nodes

            AddChildNodes(nodeX_Groups, bq)

            ' Uses the same event selection as ReloadTrees, applied at this depth.
            Dr_List = bq.Tables(0).Select(StringDecoder.DecodeString("", 62319) & nodeX_Groups.Name, "Order")

            For Counter = 0 To Dr_List.Length - 1

                Rt = Dr_List(Counter)

                nodeX_Group = nodeX_Groups.Nodes.Add(CStr(Rt("Code")), AppSettings.CleanValue(CStr(Rt("G_Name"))))
                With nodeX_Group
                    .ImageIndex = 1
                    .SelectedImageIndex = 1
                    .BackColor = SystemColors.MenuHighlight
                    .ForeColor = Color.White
                End With

                AddChildNodes(nodeX_Group, bq)

            Next

            If nodeX_Groups.Nodes.Count > 0 Then
                nodeX_Groups.Expand()

            ElseIf nodeX_Groups.Nodes.Count = 0 And
                        Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 63385) & nodeX_Groups.Name).GetUpperBound(0) >= 0 Then

            End If

        Next

        If a.Nodes.Count = 0 And
                   Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 63385) & a.Name).GetUpperBound(0) >= 0 Then
        End If

    End Sub

    ''' <summary>
    ''' Repeats passes because removing a leaf group can leave its parent group empty. Example: root
    ''' G holds only subgroup S, which has no events. Pass 1 removes S, pass 2 removes G, and pass 3
    ''' finds nothing and exits.
    ''' </summary>
    Private Sub RemoveEmptyNodes()
        '****************************************
        Dim Items_Deleted As Boolean
        Dim Counter As Integer
        '****************************************

        Try

            Counter = 0

            Items_Deleted = True

            Do While Items_Deleted

                Counter += 1

                ' The 25-pass cap bounds the loop, so a chain of empty groups nested deeper than
                ' that can survive.
                If Counter > 25 Then
                    Exit Do
                End If

                Items_Deleted = False

                For Each nodeX As TreeNode In EventTree.Nodes

                    If nodeX.Nodes.Count > 0 Then

                        RemoveEmptyChildNodes(nodeX, Items_Deleted)

                    ElseIf nodeX.ImageIndex = 0 Then

                        nodeX.Remove()
                        Items_Deleted = True

                    End If

                Next

            Loop

        Catch ex As Exception

            MsgBox("Problems deleting Nodes: " & Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' bo is ByRef, so a removal at any depth sets the caller's Items_Deleted and forces another
    ''' pass.
    ''' </summary>
    Private Sub RemoveEmptyChildNodes(ByVal a As TreeNode, ByRef bo As Boolean)
        '*********************************
        Dim nodeX_Base As TreeNode
        '*********************************

        For Each nodeX_Base In a.Nodes

            If nodeX_Base.Nodes.Count > 0 Then

                RemoveEmptyChildNodes(nodeX_Base, bo)

            ElseIf nodeX_Base.ImageIndex = 0 Then

                nodeX_Base.Remove()
                bo = True

            End If

        Next

    End Sub

    Private Sub ApplyEventFilter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearFilterMenuItem.CheckedChanged

        '********************************
        Dim isChecked As Boolean
        '********************************

        AppSettings.DataFilePath = ""

        isChecked = ClearFilterMenuItem.Checked

        If isChecked Then
            ' The Contains check keeps the entry from being added twice when the menu item is
            ' checked again.
            If Not FilterEventList.Contains(StringDecoder.DecodeString("", 59821)) Then FilterEventList.Add(StringDecoder.DecodeString("", 59821))
        Else
            FilterEventList.Remove(StringDecoder.DecodeString("", 59821))
        End If

    End Sub

    Private Sub ShowFilterMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterButton.Click
        ' Opens the menu just below the button, one pixel in from its left edge.
        FilterMenu.Show(FilterButton, New System.Drawing.Point(1, FilterButton.Height))
    End Sub

    Private Sub ClearResourceSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResourceTree.GotFocus
        ResourceTree.SelectedNode = Nothing
    End Sub

    Private Sub ClearEventSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles EventTree.GotFocus
        EventTree.SelectedNode = Nothing
    End Sub

    Private Sub ShowSetupDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles EventTree.Enter
        '********************************
        Dim Tip As TipDialog
        '********************************

        If Not _hasShownSetup Then
            ' The tip is shown at most once per form instance; _hasShownSetup is set even when
            ' LoadEntry returns 0, so it is not tried again.
            Tip = New TipDialog

            If Tip.LoadEntry(15, "", "") > 0 Then
                Tip.ShowDialog()
            End If

            Tip.Dispose()

            _hasShownSetup = True
        End If

    End Sub

    Private Sub ToggleFirstOption(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileMenuItem.Click
        FileMenuItem.Checked = Not FileMenuItem.Checked
    End Sub

    Private Sub ToggleSecondOption(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableFilterMenuItem.Click
        EnableFilterMenuItem.Checked = Not EnableFilterMenuItem.Checked
    End Sub

    Private Sub ToggleFilterEventsOption(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearFilterMenuItem.Click
        ' Changing Checked raises CheckedChanged, which runs ApplyEventFilter.
        ClearFilterMenuItem.Checked = Not ClearFilterMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Resets the event filter: the list and title are emptied, and only the root nodes get their
    ''' colours reset before the count label is refreshed.
    ''' </summary>
    Private Sub ClearEventFilter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteItem.Click

        AppSettings.DataFilePath = ""

        FilterEventList.Clear()

        _currentFilterTitle = ""

        EventTree.CollapseAll()

        For Each nodeX As TreeNode In EventTree.Nodes
            nodeX.ForeColor = Color.Black
            nodeX.BackColor = Color.White
        Next

        UpdateCountLabel()

    End Sub

    Private Sub ChooseEventFilter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseMenuItem.Click

        AppSettings.DataFilePath = ""

        EventTree.Enabled = True

        'Display Form 
        Dim EventFilter As New SkillsFilterForm

        With EventFilter
            .FilterEvents = True
            ' The dialog is modal, so the loop below runs only after it closes.
            .ShowDialog()
            .Dispose()
        End With

        ' Every root event node missing from FilterEventList is added and highlighted, so
        ' afterwards all root names are in the list.
        For Each aX_Event As TreeNode In EventTree.Nodes
            If Not FilterEventList.Contains(aX_Event.Name) Then

                FilterEventList.Add(aX_Event.Name)
                aX_Event.ForeColor = Color.White
                aX_Event.BackColor = SystemColors.MenuHighlight

            End If
        Next

        CollapseEventTree()

    End Sub

    ''' <summary>
    ''' Resource counterpart of ClearEventFilter, resetting FilterResourceList, _currentFilterKey
    ''' and the root resource nodes.
    ''' </summary>
    Private Sub ClearResourceFilter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyItem.Click

        AppSettings.DataFilePath = ""

        FilterResourceList.Clear()

        _currentFilterKey = ""

        ResourceTree.CollapseAll()

        For Each nodeX As TreeNode In ResourceTree.Nodes
            nodeX.ForeColor = Color.Black
            nodeX.BackColor = Color.White
        Next

        UpdateCountLabel()

    End Sub

    ''' <summary>
    ''' Resource counterpart of ChooseEventFilter: the dialog is opened with FilterEvents False, and
    ''' every root resource node is added to FilterResourceList.
    ''' </summary>
    Private Sub ChooseResourceFilter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click

        AppSettings.DataFilePath = ""

        ResourceTree.Enabled = True

        'Display Form 
        Dim Resource_Location As New SkillsFilterForm

        With Resource_Location
            .FilterEvents = False
            .ShowDialog()
            .Dispose()
        End With

        For Each aX_Resource_Type As TreeNode In ResourceTree.Nodes
            If Not FilterResourceList.Contains(aX_Resource_Type.Name) Then
                FilterResourceList.Add(aX_Resource_Type.Name)
                aX_Resource_Type.ForeColor = Color.White
                aX_Resource_Type.BackColor = SystemColors.MenuHighlight
            End If
        Next

        CollapseResourceTree()

    End Sub

    Private Sub ShowResourceMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        ' Opens ListContextMenu just below ExitButton, one pixel in from its left edge.
        ListContextMenu.Show(ExitButton, New System.Drawing.Point(1, ExitButton.Height))
    End Sub

End Class
