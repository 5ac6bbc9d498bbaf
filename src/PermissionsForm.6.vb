' Loads child departments into the trees when a node is expanded, and turns mouse clicks on tree
' nodes into toggles of comma-delimited ID lists kept in form fields. LoadGroupNodes and
' TryLoadGroupNodes query the departments under a node and add one node per row. Nodes already
' listed in _originalFullName or _moduleList are highlighted, and a placeholder child is added
' where sub-rows exist so the node can be expanded again. _isNewUser is set for the length of a
' load so the BeforeExpand handlers ignore the expansion the loader triggers itself. The
' BeforeSelect handlers cancel the real selection and instead add or remove the node's ID in
' _accessCode, _originalFullName or _moduleList, recolouring the node, and the count helpers turn
' two of those lists into label text.
Imports JallaTo

Partial Public Class PermissionsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the children of Parent_Node from the Departments table. With Parent_Node Nothing it
    ''' takes the top-level ExpandableTreeView node whose Name equals Node_Level, so Node_Level 0
    ''' picks the node named "0". Node names are department IDs and go straight into the query text.
    ''' </summary>
    Private Sub LoadGroupNodes(ByVal Parent_Node As TreeNode, Optional ByVal Node_Level As Integer = 0)

        If Parent_Node Is Nothing Then
            For Each xNode As TreeNode In ExpandableTreeView.Nodes
                If xNode.Name = CStr(Node_Level) Then 'first level node
                    Parent_Node = xNode
                    Exit For
                End If
            Next
        End If

        If Parent_Node Is Nothing Then
            Exit Sub
        End If

        ' Parent_Node.Expand() below raises BeforeExpand, and the handlers skip loading while this
        ' is True, so the load does not run again on the same node.
        _isNewUser = True

        ' Clearing also removes the placeholder child from an earlier load, which is what made the
        ' node expandable in the first place.
        Parent_Node.Nodes.Clear()

        Dim Dept_ID As String = ""

        Dim Query As String = "SELECT * FROM Departments WHERE License=" & RetryCount & " AND ParentID=" & Parent_Node.Name

        Dim Data_Set_Temp As DataSet = SQL_Read_DataSet(Query, Nothing, False, False, False, False)

        Dim x_Rows() As DataRow = Data_Set_Temp.Tables(0).Select()

        ' Dept_ID holds the ID values of the rows just read, joined by JoinColumnValues, and is
        ' spliced into both of the following queries.
        Dept_ID = JoinColumnValues(x_Rows, "ID", "", False)

        Dim Q, Q2 As String

        Q = StringDecoder.DecodeString("", 62810) & Dept_ID & ")"

        Dim Data_Set_Temp2 As DataSet

        Data_Set_Temp2 = SQL_Read_DataSet(Q, Nothing, False, False, False, False)

        Dim x_Rows_Temp() As DataRow

        x_Rows_Temp = Data_Set_Temp2.Tables(0).Select

        ' GetUpperBound(0) is -1 on an empty array, so this branch runs only when the second query
        ' returned at least one row.
        If x_Rows_Temp.GetUpperBound(0) >= 0 Then

            Q2 = StringDecoder.DecodeString("", 60244) & Dept_ID & StringDecoder.DecodeString("", 59505)

            Dim Data_Set_Temp3 As DataSet

            ' This result is read once per load and then filtered in memory for each new node,
            ' rather than queried once per row.
            Data_Set_Temp3 = SQL_Read_DataSet(Q2, Nothing, False, False, False, False)


            For Each x_Row As DataRow In x_Rows_Temp

                Dim New_Node As TreeNode

                ' The node key is the row ID and the text is the cleaned Name; the key is what the
                ' BeforeSelect handlers add to or remove from the ID lists.
                New_Node = Parent_Node.Nodes.Add(Convert.ToString(x_Row("ID")), AppSettings.CleanValue(Convert.ToString(x_Row("Name"))))

                ' IDs are stored wrapped in commas, so ",12," matches only ID 12 and not 112 or
                ' 120.
                If _originalFullName.Contains("," & New_Node.Name & ",") Then
                    New_Node.BackColor = SystemColors.MenuHighlight
                    New_Node.ForeColor = Color.White
                End If

                'add the child nodes
                If Data_Set_Temp3.Tables(0).Select("ParentID=" & Convert.ToString(x_Row("ID"))).GetUpperBound(0) >= 0 Then
                    ' The placeholder gives the node a child so the tree offers to expand it;
                    ' expanding raises BeforeExpand, the loader runs again for that node, and
                    ' Clear swaps the placeholder for real rows.
                    New_Node.Nodes.Add(Convert.ToString(x_Row("ID")), "Has users / sub-depts.")
                End If


            Next

            ' An upper bound of RetryCount - 1 means the row count reached RetryCount; with
            ' RetryCount 50, 50 rows give an upper bound of 49 and the notice node is added.
            If x_Rows_Temp.GetUpperBound(0) >= AppSettings.RetryCount - 1 Then
                Parent_Node.Nodes.Add("more", "Only first " & AppSettings.RetryCount & StringDecoder.DecodeString("", 59505))
            End If

            Data_Set_Temp3 = Nothing
        Else
            ' The "more" key keeps this message node out of the toggle logic, since every
            ' BeforeSelect handler skips nodes named "more".
            Parent_Node.Nodes.Add("more", FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") & vbCrLf & FormatText(StringDecoder.DecodeString("", 63461), StringDecoder.DecodeString("", 58361), "", "", ""))
        End If

        ' Expand runs while _isNewUser is still True, so the BeforeExpand event it raises is
        ' ignored.
        Parent_Node.Expand()
        Parent_Node.EnsureVisible()

        _isNewUser = False

    End Sub
    ''' <summary>
    ''' Same load as LoadGroupNodes, but nodes are highlighted against _moduleList instead of
    ''' _originalFullName, and any exception is reported in a message box instead of propagating.
    ''' </summary>
    Private Sub TryLoadGroupNodes(ByVal Parent_Node As TreeNode, Optional ByVal Node_Level As Integer = 0)
        Try
            'Parent_Node is either nothing or has the parent tree node
            If Parent_Node Is Nothing Then
                'find which top node has been selected
                For Each xNode As TreeNode In ExpandableTreeView.Nodes
                    If xNode.Name = CStr(Node_Level) Then 'first level node
                        Parent_Node = xNode
                        Exit For
                    End If
                Next
            End If

            If Parent_Node Is Nothing Then
                Exit Sub
            End If

            _isNewUser = True

            Parent_Node.Nodes.Clear()

            Dim Dept_ID As String = ""

            Dim Query As String = "SELECT * FROM Departments WHERE License=" & RetryCount & " AND ParentID=" & Parent_Node.Name

            Dim Data_Set_Temp As DataSet = SQL_Read_DataSet(Query, Nothing, False, False, False, False)

            Dim x_Rows() As DataRow = Data_Set_Temp.Tables(0).Select()

            Dept_ID = JoinColumnValues(x_Rows, "ID", "", False)

            Dim Q, Q2 As String

            Q = StringDecoder.DecodeString("", 62810) & Dept_ID & ")"

            Dim Data_Set_Temp2 As DataSet

            Data_Set_Temp2 = SQL_Read_DataSet(Q, Nothing, False, False, False, False)

            Dim x_Rows_Temp() As DataRow

            x_Rows_Temp = Data_Set_Temp2.Tables(0).Select

            If x_Rows_Temp.GetUpperBound(0) >= 0 Then

                Q2 = StringDecoder.DecodeString("", 60244) & Dept_ID & StringDecoder.DecodeString("", 59505)

                Dim Data_Set_Temp3 As DataSet

                Data_Set_Temp3 = SQL_Read_DataSet(Q2, Nothing, False, False, False, False)


                For Each x_Row As DataRow In x_Rows_Temp

                    Dim New_Node As TreeNode

                    New_Node = Parent_Node.Nodes.Add(Convert.ToString(x_Row("ID")), AppSettings.CleanValue(Convert.ToString(x_Row("Name"))))

                    ' _moduleList is the list OnRoleTreeBeforeSelect toggles, so IDs picked
                    ' earlier stay highlighted after a reload.
                    If _moduleList.Contains("," & New_Node.Name & ",") Then
                        New_Node.BackColor = SystemColors.MenuHighlight
                        New_Node.ForeColor = Color.White
                    End If

                    'add the child nodes
                    If Data_Set_Temp3.Tables(0).Select("ParentID=" & Convert.ToString(x_Row("ID"))).GetUpperBound(0) >= 0 Then
                        New_Node.Nodes.Add(Convert.ToString(x_Row("ID")), "Has users / sub-depts.")
                    End If

                Next

                If x_Rows_Temp.GetUpperBound(0) >= AppSettings.RetryCount - 1 Then
                    Parent_Node.Nodes.Add("more", "Only first " & AppSettings.RetryCount & StringDecoder.DecodeString("", 59505))
                End If

                Data_Set_Temp3 = Nothing
            Else
                Parent_Node.Nodes.Add("more", FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") & vbCrLf & FormatText(StringDecoder.DecodeString("", 63461), StringDecoder.DecodeString("", 58361), "", "", ""))
            End If

            Parent_Node.Expand()
            Parent_Node.EnsureVisible()

            _isNewUser = False
        Catch Ex As Exception
            ' Only a fixed error code is shown; the exception details are not displayed.
            MsgBox("Error occured - 2201")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the pages tree state and the first count label when the check box changes, and
    ''' marks the form as changed.
    ''' </summary>
    Private Sub OnResetClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles EleventhOptionCheckBox.CheckedChanged
        UpdatePagesTreeState()
        ActionButton.Enabled = True
        UpdateFirstCount()
    End Sub

    Private Sub OnGroupTreeBeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles NavigationTreeView.BeforeExpand
        ' _isNewUser is False outside a load; while a load runs, the loader's own Expand call
        ' would otherwise reload the same node.
        If Not _isNewUser Then
            LoadGroupNodes(e.Node)
        End If
    End Sub

    Private Sub OnUserTreeBeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles SecondTreeView.BeforeExpand
        If Not _isNewUser Then
            ' SecondTreeView is filled through TryLoadGroupNodes, whose highlighting follows
            ' _moduleList, the list this tree's BeforeSelect handler edits.
            TryLoadGroupNodes(e.Node)
        End If
    End Sub

    Private Sub OnGroupTreeBeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles ExpandableTreeView.BeforeSelect
        ' Only mouse clicks toggle; selections set from code pass through untouched, and "more"
        ' notice nodes are never toggled.
        If e.Action = TreeViewAction.ByMouse And e.Node.Name <> "more" Then
            ' Toggle example: with _accessCode ",5,7," a click on 5 replaces ",5," by "," and
            ' leaves ",7,"; a click on 9 then appends to give ",7,,9,".
            If _accessCode.Contains("," & e.Node.Name & ",") Then
                _accessCode = _accessCode.Replace("," & e.Node.Name & ",", ",")
                e.Node.ForeColor = Color.Black
                e.Node.BackColor = Color.White
                ' Cancelling keeps the tree from moving its own selection highlight, so the custom
                ' colours alone show which IDs are in the list.
                e.Cancel = True
            Else
                _accessCode = _accessCode & "," & e.Node.Name & ","
                e.Node.ForeColor = Color.White
                e.Node.BackColor = SystemColors.MenuHighlight
                e.Cancel = True
            End If

            ExpandableTreeView.SelectedNode = Nothing

            ' Appending ",ID," to a list that already ends in "," leaves ",,"; this loop folds
            ' every such run back to one comma, turning ",7,,9," into ",7,9,".
            Do While _accessCode.Contains(",,")
                _accessCode = _accessCode.Replace(",,", ",")
            Loop

            ' Removing the last ID leaves a lone ","; the empty string then stands for no
            ' selection.
            If _accessCode = "," Then
                _accessCode = ""
            End If

            ActionButton.Enabled = True

            UpdateSecondCount()

        End If
    End Sub
    Private Sub OnUserTreeBeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles NavigationTreeView.BeforeSelect
        If e.Action = TreeViewAction.ByMouse And e.Node.Name <> "more" Then

            ' An ID found in Global_DataTable_Groups marks a department node. Such nodes are only
            ' reset to black on white and are never added to _originalFullName, so only
            ' non-department nodes can be picked here.
            Dim Is_Dept As DataRow() = Global_DataTable_Groups.Select("ID=" & e.Node.Name & "")

            If Is_Dept.GetUpperBound(0) >= 0 Then

                e.Node.ForeColor = Color.Black
                e.Node.BackColor = Color.White
                e.Cancel = True

            Else
                ' Every other node toggles its ID in _originalFullName, using the same
                ' comma-wrapping and cleanup steps as the group tree.
                If _originalFullName.Contains("," & e.Node.Name & ",") Then
                    _originalFullName = _originalFullName.Replace("," & e.Node.Name & ",", ",")
                    e.Node.ForeColor = Color.Black
                    e.Node.BackColor = Color.White
                    e.Cancel = True
                Else
                    _originalFullName = _originalFullName & "," & e.Node.Name & ","
                    e.Node.ForeColor = Color.White
                    e.Node.BackColor = SystemColors.MenuHighlight
                    e.Cancel = True
                End If
            End If

            NavigationTreeView.SelectedNode = Nothing

            Do While _originalFullName.Contains(",,")
                _originalFullName = _originalFullName.Replace(",,", ",")
            Loop

            If _originalFullName = "," Then
                _originalFullName = ""
            End If

            ActionButton.Enabled = True

            ' Keeps NameLabel in step with the list just edited.
            UpdateFirstCount()

        End If
    End Sub

    ''' <summary>
    ''' Counts the IDs in _originalFullName by splitting on commas and keeping items that are
    ''' numeric and above zero; ",5,7," splits into "", "5", "7", "" and gives 2. The label shows
    ''' the count with a suffix, or a fixed text when the count is zero.
    ''' </summary>
    Private Sub UpdateFirstCount()
        Dim Count As Integer = 0

        For Each Item As String In _originalFullName.Split(","c)
            If IsNumeric(Item) Then
                If CInt(Item) > 0 Then
                    Count = Count + 1
                End If
            End If
        Next

        If Count > 0 Then
            NameLabel.Text = Count & StringDecoder.DecodeString("", 58837)
        Else
            NameLabel.Text = StringDecoder.DecodeString("", 58038)
        End If
    End Sub

    ''' <summary>
    ''' Same count as UpdateFirstCount, taken over _accessCode and written to TypeLabel.
    ''' </summary>
    Private Sub UpdateSecondCount()
        Dim Count As Integer = 0

        For Each Item As String In _accessCode.Split(","c)
            If IsNumeric(Item) Then
                If CInt(Item) > 0 Then
                    Count = Count + 1
                End If
            End If
        Next

        If Count > 0 Then
            TypeLabel.Text = Count & StringDecoder.DecodeString("", 58837)
        Else
            TypeLabel.Text = StringDecoder.DecodeString("", 58038)
        End If
    End Sub

    ''' <summary>
    ''' Toggles IDs in _moduleList for SecondTreeView with the same add, remove and comma cleanup
    ''' steps; unlike the other two trees it updates no count label.
    ''' </summary>
    Private Sub OnRoleTreeBeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles SecondTreeView.BeforeSelect
        If e.Action = TreeViewAction.ByMouse And e.Node.Name <> "more" Then
            If _moduleList.Contains("," & e.Node.Name & ",") Then
                _moduleList = _moduleList.Replace("," & e.Node.Name & ",", ",")
                e.Node.ForeColor = Color.Black
                e.Node.BackColor = Color.White
                e.Cancel = True
            Else
                _moduleList = _moduleList & "," & e.Node.Name & ","
                e.Node.ForeColor = Color.White
                e.Node.BackColor = SystemColors.MenuHighlight
                e.Cancel = True
            End If

            SecondTreeView.SelectedNode = Nothing

            Do While _moduleList.Contains(",,")
                _moduleList = _moduleList.Replace(",,", ",")
            Loop

            If _moduleList = "," Then
                _moduleList = ""
            End If

            ActionButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' From here on each handler only enables ActionButton, so any edit to these controls marks the
    ''' form as having changes to apply.
    ''' </summary>
    Private Sub OnGroupFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DescriptionTextBox.TextChanged
        ActionButton.Enabled = True
    End Sub
    Private Sub OnUserFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CanNotSeeRadio.CheckedChanged
        ActionButton.Enabled = True
    End Sub
    Private Sub OnRoleFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CanEditRadio.CheckedChanged
        ActionButton.Enabled = True
    End Sub
    Private Sub OnDateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FourthRadioButton.CheckedChanged
        ActionButton.Enabled = True
    End Sub
    Private Sub OnTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageReadRadio.CheckedChanged
        ActionButton.Enabled = True
    End Sub
    Private Sub OnStatusChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProfileComboBox.SelectedIndexChanged
        ActionButton.Enabled = True
    End Sub
    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstNumericUpDown.ValueChanged
        ActionButton.Enabled = True
    End Sub
    Private Sub OnNameChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinValueNumeric.ValueChanged
        ActionButton.Enabled = True
    End Sub
    Private Sub OnOwnerChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CanSeeResourcesOnly.CheckedChanged
        ActionButton.Enabled = True
    End Sub
    Private Sub OnNoteChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActiveCheckBox.CheckedChanged
        ActionButton.Enabled = True
    End Sub
    Private Sub OnFlagChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommentTextBox.TextChanged
        ActionButton.Enabled = True
    End Sub

End Class
