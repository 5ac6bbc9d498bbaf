' Builds and filters the form's tree views from room data and a search query. AddGroupNodes adds
' one node per room of a centre under a given node, sorted by name, and fills straight away those
' rooms listed in _currentKey. LoadPageNodes rebuilds the children of a FilterTree top node from
' query rows and colours those listed in _highlightKeys. GroupTree mouse selection is vetoed
' through TryOpenNode, and ShouldSkipNode reports whether Tree_get_RoomName yields no check option
' for a room.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits Form


    Private Sub AddGroupNodes(ByVal CentreID As Long, ByVal AttachTonode As TreeNode)

        Dim Row As DataRow

        'Read rooms into tree
        '----------------------------------------------------------------------------------------------------------------------------------------
        Dim RoomDataRows() As DataRow
        ' Rows are filtered in memory by centre ID and sorted by name, so room nodes appear
        ' alphabetically.
        RoomDataRows = Global_DataTable_Groups.Select("RoomCentreID = " & Convert.ToString(CentreID) & "", "pvt_Name Asc")



        For Each Row In RoomDataRows
            'Add To Tree
            Dim treeNode As TreeNode = AttachTonode.Nodes.Add( _
                                                             Convert.ToString(Row("")), _
                                                             AppSettings.CleanValue(Convert.ToString(Row(""))) _
                                                             )

            treeNode.ImageIndex = 0
            treeNode.SelectedImageIndex = 0

            ' A placeholder child gives each room an expand marker before its real children are
            ' loaded.
            treeNode.Nodes.Add(Convert.ToString(Row("")), "")

            'Selected - mark it
            If _currentKey.Contains("," & Convert.ToString(Row("")) & ",") Then
                FillTreeView(treeNode, 0, False)
            End If
        Next Row
    End Sub

    Private Sub LoadPageNodes(ByVal Node As TreeNode, Optional ByVal PageID As Integer = 0)

        ' With no node passed, the top-level FilterTree node whose name equals PageID is used; if
        ' none matches, nothing is loaded.
        If Node Is Nothing Then
            For Each childNode As TreeNode In FilterTree.Nodes
                If childNode.Name = CStr(PageID) Then
                    Node = childNode
                    Exit For
                End If
            Next
        End If

        If Node Is Nothing Then
            Exit Sub
        End If

        ' _allowCollapse is True only while the children are cleared and the node is re-expanded.
        _allowCollapse = True
        Node.Nodes.Clear()

        Dim searchValue As String = SearchTextBox.Text
        If searchValue = AppSettings.FormatText("", "", "", "", "") Then
            searchValue = ""
            SearchTextBox.Text = AppSettings.FormatText("", "", "", "", "")
        Else
            searchValue = "" & searchValue.Replace("", "") & ""
        End If

        Dim sql As String = "" & searchValue
        Dim result As DataSet = SQL_Read_DataSet(sql, Nothing, False, False, False, False)
        Dim rows() As DataRow = result.Tables(0).Select("", "")

        For Each row As DataRow In rows
            ' Only rows whose column value equals this node's name become its children.
            If CStr(row("")) = Node.Name Then
                Dim newNode As TreeNode = Node.Nodes.Add(CStr(row("")), CStr(row("")))
                If _highlightKeys.Contains("," & newNode.Name & ",") Then
                    newNode.BackColor = SystemColors.MenuHighlight
                    newNode.ForeColor = Color.White
                ElseIf _highlightKeys.Contains("" & newNode.Name & ",") Then
                    newNode.BackColor = Color.Red
                    newNode.ForeColor = Color.White
                End If
            End If
        Next

        Node.Expand()
        Node.EnsureVisible()
        _allowCollapse = False
    End Sub


    Private Sub OnGroupTreeBeforeSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles GroupTree.BeforeSelect
        ' Keyboard selection and the "Rooms" node are never cancelled; a mouse click is refused
        ' when TryOpenNode returns False.
        If e.Action = TreeViewAction.ByMouse And e.Node.Name <> "Rooms" Then
            'Stop checking of our root directories
            e.Cancel = Not TryOpenNode(e.Node)
        End If
    End Sub

    Private Function ShouldSkipNode(ByVal AddRoomID As Integer) As Boolean

        Dim CheckOption As String = ""
        Dim NewCheckedID As String = ""

        ' The last argument is 2 when the room ID is in _sourceText's comma list, otherwise 1.
        If _sourceText.Contains("," & CStr(AddRoomID) & ",") = True Then
            Tree_get_RoomName(CStr(AddRoomID), CheckOption, NewCheckedID, False, 2)
        Else
            Tree_get_RoomName(CStr(AddRoomID), CheckOption, NewCheckedID, False, 1)
        End If

        ' Any non-empty CheckOption keeps the room; an empty one means it is skipped.
        If Len(CheckOption) > 0 Then
            Return False
        End If

        Return True

    End Function
End Class
