' Loads skills into a tree view, one top-level node per skill plus a grey "(No category)" node,
' and fills each node's children from the database only when it is expanded. Mouse clicks store
' the clicked node's numeric key and text in form fields, and the rename, add and delete actions
' read those fields to build SQL passed to modSQL. After each successful write the cached dataset
' is cleared and the tree redrawn, then the last skill the user expanded is reopened. The cached
' skills table also serves as a lookup: an ID found in its SID column is handled as a skill, any
' other numeric ID as a skill group.
Imports JallaTo

Public Class SkillRequirementForm

    ''' <summary>
    ''' Set while Fill_NodeChildren rebuilds a node, so the BeforeExpand raised by its own Expand
    ''' call returns at once instead of rebuilding the same children again.
    ''' </summary>
    Private blnIgnoreNodeExpand As Boolean
    ''' <summary>
    ''' Cached skills dataset; TreeView_Draw only reloads when this is Nothing, so every successful
    ''' write sets it to Nothing before redrawing.
    ''' </summary>
    Private datTreeviewData As DataSet
    ''' <summary>
    ''' ID parsed from the last clicked node's key, or 0 when the key isn't numeric; 0 makes rename
    ''' and delete do nothing.
    ''' </summary>
    Private intCurrentClick As Integer
    ''' <summary>
    ''' SID of the last skill node the user expanded, used to reopen that skill after a redraw; it
    ''' stays 0 until a skill is expanded, and then nothing is reopened.
    ''' </summary>
    Private intCurrentSkillSelected As Integer
    ''' <summary>
    ''' Text of the last clicked node, offered as the default in rename prompts and quoted in delete
    ''' confirmations.
    ''' </summary>
    Private strCurrentSelected As String = ""

    Public Sub New()

        InitializeComponent()

        ' Runs after InitializeComponent because the captions are set on controls it creates.
        Call Form_Localize()

    End Sub


    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The cache is still Nothing here, so this first draw always reads from the database.
        Call TreeView_Draw()

    End Sub

    Private Sub Form_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    ''' <summary>
    ''' Each caption is fetched from AppSettings.FormatText by a text ID, with the English text
    ''' passed as the default.
    ''' </summary>
    Private Sub Form_Localize()

        'Captions
        CloseButton.Text = AppSettings.FormatText("IDS_CLOSE", "Close", "", "", "")
        DeleteButton.Text = AppSettings.FormatText("IDS_DELETE", "Delete", "", "", "")
        Me.Text = AppSettings.FormatText("IDS_DLG_MANAGESKILLREQUIREMENTS", "Manage skill requirements", "", "", "")
        Me.TabPageMain.Text = AppSettings.FormatText("IDS_GENERAL", "General", "", "", "")
        Me.GroupBoxSkills.Text = AppSettings.FormatText("IDS_SKILLS", "Manage skill requirements", "", "", "")

    End Sub

    ''' <summary>
    ''' Reads only when the cache is empty, so a caller wanting fresh data must set datTreeviewData
    ''' to Nothing first; with data cached the tree is left as it is.
    ''' </summary>
    Private Sub TreeView_Draw()

        'Load the treeview allowing users to make selections

        If datTreeviewData Is Nothing Then

            Try

                Dim datRow As DataRow
                Dim datSelectedRows() As DataRow
                Dim datTableProducts As DataTable
                Dim intLoop As Integer
                Dim objNewNode As TreeNode

                With TreeViewSkills.Nodes

                    .Clear()

                    ' The tree is hidden while nodes are added and shown again after the Try
                    ' block, whether or not loading succeeded.
                    TreeViewSkills.Visible = False

                    'Load treeview data
                    datTreeviewData = modSQL.SQL_Read_DataSet("Select_All_From_Skills", Nothing, False, False, False, False)
                    datTableProducts = datTreeviewData.Tables(0)

                    ' An empty filter selects every row; the second argument sorts them by Name.
                    datSelectedRows = datTableProducts.Select("", "Name")

                    For intLoop = 0 To datSelectedRows.Length - 1

                        'Grab whole row so we can access all data
                        datRow = datSelectedRows(intLoop)

                        ' The node key is the SID as text, which the click handlers test with
                        ' IsNumeric and the SID lookups match against the SID column.
                        objNewNode = TreeViewSkills.Nodes.Add(CStr(datRow.Item("SID")), CStr(datRow.Item("Name")))

                        'Now add dummy node so we get the expand/contract button
                        objNewNode.Nodes.Add("", AppSettings.FormatText("IDS_LOADING", "Loading", "", "", "") & "...")

                    Next intLoop

                    ' The "DIR" key is what a left-click tests for to add a skill group; this node
                    ' gets no placeholder child, so it shows no expand button.
                    objNewNode = TreeViewSkills.Nodes.Add("DIR", "(No category)")
                    objNewNode.ForeColor = Color.DarkGray

                End With

            Catch exExcept As Exception

                ' If the read throws, the cache may still be Nothing, so the next call to this
                ' method tries the load again.
                MsgBox("Error getting data: " & Err.Description)

            End Try

            TreeViewSkills.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' With a node given, its children are rebuilt; with Nothing, the top-level node whose key
    ''' equals lngLastDL as text is used, e.g. 7 matches key "7". If no node matches, as with 0,
    ''' nothing changes.
    ''' </summary>
    Private Sub Fill_NodeChildren(ByVal objNode As TreeNode, Optional ByVal lngLastDL As Integer = 0)

        'Resolve the selected skill
        If objNode Is Nothing Then

            'No node selected in treeview so find the node that represents the selected skill
            For Each nodCurrent As TreeNode In TreeViewSkills.Nodes
                If nodCurrent.Name = CStr(lngLastDL) Then
                    'Found it, so set this treeview node as the selected node for highlighting
                    objNode = nodCurrent
                    Exit For
                End If
            Next
        End If

        If objNode IsNot Nothing Then

            ' Set before Clear and Expand so the BeforeExpand raised by objNode.Expand below does
            ' not call this method again.
            blnIgnoreNodeExpand = True
            'Remove previous subnodes, then add new subnodes
            objNode.Nodes.Clear()

            ' The "(No category)" node only ever gets the grey prompt node.
            If objNode.Name = "DIR" Then
                'This is the Not Listed node
                Dim objNewNode As TreeNode
                objNewNode = objNode.Nodes.Add("DIR1a2", "No skills available in category")
                objNewNode.ForeColor = Color.DarkGray
            Else

                Dim datCurrentSkillGroups As DataSet
                Dim datRowSelected As DataRow
                Dim datSelectedRows() As DataRow
                Dim intLoop As Integer
                Dim objNewNode As TreeNode

                ' No parameters are passed, so the rows are filtered below by comparing each row's
                ' SID with this node's key.
                datCurrentSkillGroups = modSQL.SQL_Read_DataSet("Select_Specific_Skill_Groups", Nothing, False, False, False, False)

                ' Matching rows are added in Name order and keyed by their DID, so a click on one
                ' stores that DID in intCurrentClick.
                datSelectedRows = datCurrentSkillGroups.Tables(0).Select("", "Name")

                'Add in the skill groups belonging to the clicked node (i.e. children only)
                For intLoop = 0 To datSelectedRows.Length - 1

                    'Grab whole row so we can access all data
                    datRowSelected = datSelectedRows(intLoop)

                    'Add Skill Group node
                    If CStr(datRowSelected.Item("SID")) = objNode.Name Then objNewNode = objNode.Nodes.Add(CStr(datRowSelected.Item("DID")), CStr(datRowSelected.Item("Name")))

                Next intLoop

                'Add notification node
                objNewNode = objNode.Nodes.Add("DIR1a2", "No skills available in category")
                ' The trailing "DIR1a2" node is what a left-click uses to add a new skill under
                ' its parent's key.
                objNewNode.ForeColor = Color.DarkGray

            End If

            'Make sure the expanded node remains visible
            objNode.Expand()
            objNode.EnsureVisible()

            ' Only reset inside this branch; when no node was found the flag was never set.
            blnIgnoreNodeExpand = False

        End If

    End Sub

    ''' <summary>
    ''' Also raised by Expand calls made in code, which the flag filters out. A key found in the
    ''' cached SID column is stored as the skill to reopen after later redraws.
    ''' </summary>
    Private Sub TreeViewSkills_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeViewSkills.BeforeExpand

        'This action occurs when the user clicks on the handle to expand a node

        If blnIgnoreNodeExpand = False Then

            'Add in children levels
            If datTreeviewData.Tables(0).Select("SID='" & e.Node.Name & "'").GetUpperBound(0) >= 0 Then intCurrentSkillSelected = CInt(e.Node.Name)
            ' Children are rebuilt on every expansion, so the database is queried each time and
            ' the placeholder child is replaced.
            Call Fill_NodeChildren(e.Node)

        End If

    End Sub

    ''' <summary>
    ''' Renames the last clicked item: an ID found in the cached SID column updates SKILLS, any
    ''' other ID updates departments by DID.
    ''' </summary>
    Private Sub ContextMenuStrip1_New(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditSkillMenuItem.Click

        Dim datRows() As DataRow
        Dim strName, strQuery As String
        Dim lngAnswer As Integer
        Dim blnSuccess As Boolean

        If intCurrentClick <> 0 Then 'Check a row is selected...

            datRows = datTreeviewData.Tables(0).Select("SID='" & CStr(intCurrentClick) & "'")

            'See if we are dealing with a skill or a skill group
            If datRows.GetUpperBound(0) >= 0 Then

                'Dealing with a skill

                'Get the new name
                strName = InputBox("Enter new skill name", "Change skill (" & CStr(intCurrentClick) & ")", strCurrentSelected)

                ' A cancelled InputBox returns an empty string, so nothing is written.
                If Len(strName) > 0 Then

                    ' A result below 1 is treated as a database failure: the user is told and the
                    ' form closes.
                    lngAnswer = modSQL.SQL_Get_NextID(1, 0, 0)

                    If lngAnswer < 1 Then

                        MsgBox("Source database error!", MsgBoxStyle.Critical)
                        Me.Close()

                    Else

                        'Update names for this skill
                        strQuery = "Update [SKILLS] SET "
                        ' The new name goes through AppSettings.AddSingleQuotes before being
                        ' placed in the quoted literal; the ID is placed unquoted as a number.
                        strQuery = strQuery & "Name = '" & AppSettings.AddSingleQuotes(strName) & "' WHERE [SID] = " & CStr(intCurrentClick)
                        blnSuccess = modSQL.SQL_Write_DataSet("", strQuery, Nothing, Nothing, False)

                        If blnSuccess = True Then

                            ' Without clearing the cache, TreeView_Draw would keep the old names.
                            datTreeviewData = Nothing
                            Call TreeView_Draw()

                        Else

                            MsgBox("Error writing skill!", MsgBoxStyle.Critical)

                        End If

                    End If

                End If

            Else

                'Dealing with a skill group

                'Get the new name
                strName = InputBox("Enter new skill group name", "Change skill group (" & CStr(intCurrentClick) & ")", strCurrentSelected)

                If Len(strName) > 0 Then

                    lngAnswer = modSQL.SQL_Get_NextID(1, 0, 0)

                    If lngAnswer < 1 Then

                        MsgBox("Source database error!", MsgBoxStyle.Critical)
                        Me.Close()

                    Else

                        'Update names for this skill group
                        strQuery = "Update [departments] SET "
                        strQuery = strQuery & "Name = '" & AppSettings.AddSingleQuotes(strName) & "' WHERE [DID] = " & CStr(intCurrentClick)
                        blnSuccess = modSQL.SQL_Write_DataSet("", strQuery, Nothing, Nothing, False)

                        If blnSuccess = True Then

                            datTreeviewData = Nothing
                            Call TreeView_Draw()

                        Else

                            MsgBox("Error updating skill group.", MsgBoxStyle.Critical)

                        End If

                    End If
                End If


            End If

            ' The redraw collapses every node, so the last expanded skill is reopened; this also
            ' runs when the user cancelled the prompt.
            Fill_NodeChildren(Nothing, intCurrentSkillSelected)

        End If

    End Sub

    ''' <summary>
    ''' Records the clicked node, then acts by button and key: right-click on a numeric node opens
    ''' the menu; left-click adds a skill group on "DIR", adds a skill on "DIR1a2", or opens the
    ''' menu on a numeric node.
    ''' </summary>
    Private Sub TreeViewSkills_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeViewSkills.NodeMouseClick

        Dim objNode As TreeNode
        Dim intAnswer As Integer
        Dim strQuery As String
        Dim strReturn As String
        Dim strName As String
        Dim miscpoint As Point
        Dim X As Integer
        Dim Y As Integer
        Dim blnSuccess As Boolean

        miscpoint = MousePosition
        X = miscpoint.X

        miscpoint = MousePosition
        Y = miscpoint.Y

        'Get the node selected with the mouse-click, not the one that SHOULD be selected by default!!
        objNode = TreeViewSkills.GetNodeAt(e.X, e.Y)

        ' Non-numeric keys such as "DIR", "DIR1a2" and the empty placeholder key clear the stored
        ' selection and disable Delete.
        If IsNumeric(objNode.Name) Then
            intCurrentClick = CInt(objNode.Name)
            strCurrentSelected = objNode.Text
        Else
            intCurrentClick = 0
            strCurrentSelected = ""
            DeleteButton.Enabled = False
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then

            If IsNumeric(objNode.Name) = True Then

                If Not objNode Is Nothing And Not datTreeviewData Is Nothing Then
                    'Show window on our canvas at current mouse position...
                    TreeViewSkills.SelectedNode = Nothing
                    ' MousePosition is in screen coordinates, so the form's Left and Top are
                    ' subtracted to place the menu on the form.
                    Me.ContextMenuSkills.Show(Me, MousePosition.X - Me.Left + 6, MousePosition.Y - Me.Top - 6)
                End If

            End If

        Else
            'We've left or double clicked

            'Deselect any selected nodes
            TreeViewSkills.SelectedNode = Nothing

            ' Clearing the tree selection lets a later click on the same node raise AfterSelect
            ' again.
            If e.Node.Name = "DIR" Then

                'Add to departments
                strReturn = InputBox("Enter new skill group name:", "Confirm delete", "")

                If Len(strReturn) > 0 Then

                    intAnswer = modSQL.SQL_Get_NextID(1, 0, 0)

                    If intAnswer < 1 Then
                        'Major error!!
                        MsgBox("Source database error!", MsgBoxStyle.Critical)
                        Me.Close()
                    Else

                        strQuery = "INSERT INTO"
                        strQuery = strQuery & " [departments] ("
                        ' The new group takes the next ID as its DID and a COID of 1; e.g. next ID
                        ' 40 and name Sales give Values (40,1,'Sales').
                        strQuery = strQuery & "[DID], [COID], [Name]) Values (" & CStr(intAnswer) & ",1,'" & AppSettings.AddSingleQuotes(strReturn) & "'"
                        strQuery = strQuery & ")"

                        blnSuccess = modSQL.SQL_Write_DataSet("", strQuery, Nothing, Nothing, False)

                        If blnSuccess = True Then
                            datTreeviewData = Nothing
                            Call TreeView_Draw()
                        Else
                            'Major database error!!
                            MsgBox("Error writing skill!", MsgBoxStyle.Critical)
                        End If

                    End If

                End If

                ' Runs after the prompt whether or not anything was added.
                Call Fill_NodeChildren(Nothing, intCurrentSkillSelected)

            ElseIf e.Node.Name = "DIR1a2" Then

                'Add below the parent node
                strName = InputBox("Enter new skill name:", "Confirm delete", "")

                If Len(strName) > 0 Then

                    intAnswer = modSQL.SQL_Get_NextID(1, 0, 0)

                    If intAnswer < 1 Then
                        'Major error!!
                        MsgBox("Source database error!", MsgBoxStyle.Critical)
                        Me.Close()
                    Else

                        strQuery = "INSERT INTO"
                        strQuery = strQuery & " [SKILLS] ([SID], "
                        ' The parent's key is inserted unquoted as the DID, so the skill is filed
                        ' under the node the prompt sat in; e.g. next ID 40 under node "12" gives
                        ' Values (40,12,1,'name').
                        strQuery = strQuery & "[DID], [COID], [Name]) Values (" & CStr(intAnswer) & "," & e.Node.Parent.Name & ",1,'" & AppSettings.AddSingleQuotes(strName) & "'"
                        strQuery = strQuery & ")"

                        blnSuccess = modSQL.SQL_Write_DataSet("", strQuery, Nothing, Nothing, False)

                        If blnSuccess = True Then
                            datTreeviewData = Nothing
                            Call TreeView_Draw()
                        Else
                            'Major database error!!
                            MsgBox("Error writing skill!", MsgBoxStyle.Critical)
                        End If

                    End If

                End If

                ' The redraw collapsed the tree, so the last expanded skill is reopened.
                Call Fill_NodeChildren(Nothing, intCurrentSkillSelected)

            ElseIf IsNumeric(objNode.Name) = True And e.X > 22 Then

                'Display the context menu. Note that there is a small clickable area to the left of the symbol to expand the node (PLUS or MINUS), hence the X value of 22.
                If Not objNode Is Nothing And Not datTreeviewData Is Nothing Then
                    'Show window on our canvas at current mouse position...
                    TreeViewSkills.SelectedNode = Nothing
                    ' The tree selection is cleared before the menu opens, as in the right-click
                    ' branch.
                    Me.ContextMenuSkills.Show(Me, MousePosition.X - Me.Left + 6, MousePosition.Y - Me.Top - 6)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' The menu item and the Delete button both call DeleteSelectedSkill, so both act on
    ''' intCurrentClick.
    ''' </summary>
    Private Sub DeleteSkillRequirementToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteSkillMenuItem.Click

        'Delete selected skill from system

        DeleteSelectedSkill()

    End Sub

    ''' <summary>
    ''' Delete is enabled only for keys that parse to a positive number; it is disabled again after
    ''' a delete and on clicks of non-numeric nodes.
    ''' </summary>
    Private Sub TreeViewSkills_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeViewSkills.AfterSelect

        'Allow user to delete the selected entry, but only for numeric nodes

        If IsNumeric(e.Node.Name) = True Then
            If CInt(e.Node.Name) > 0 Then
                DeleteButton.Enabled = True 'Enable delete button
            End If
        End If

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click

        'Delete selected skill from the system

        DeleteSelectedSkill()

    End Sub

    ''' <summary>
    ''' Acts on intCurrentClick, choosing skill or group by the cached SID lookup, and passes the
    ''' queued DELETE statements to modSQL.SQL_Write_DataSet in a single call.
    ''' </summary>
    Public Sub DeleteSelectedSkill()

        Dim datRows() As DataRow
        Dim datarraylistQuery As ArrayList
        Dim datarraylistGarbage As ArrayList
        Dim datTarget As DataSet
        Dim datRow As DataRow
        Dim intLoop As Integer
        Dim blnSuccess As Boolean

        'Delete currently-selected skill from database
        If intCurrentClick <> 0 Then 'Check a row is selected...

            datRows = datTreeviewData.Tables(0).Select("SID='" & CStr(intCurrentClick) & "'")

            ' An upper bound of -1 means no row matched, so the ID is handled as a group.
            If datRows.GetUpperBound(0) >= 0 Then 'Skill

                If MessageBox.Show("Deleting the skill '" & strCurrentSelected & "' will also delete it from all areas of the application. Proceed?", "Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    datarraylistGarbage = New ArrayList
                    ' The queue order is link rows first, then SKILL_GROUPS rows, then the SKILLS
                    ' row last.
                    datarraylistGarbage.Add("DELETE FROM [LINK_SKILLS_GROUPS] WHERE [SID] = " & CStr(intCurrentClick))

                    ' One SKILL_GROUPS delete is queued per matching VISITOR_SKILLS row, by that
                    ' row's DID; two rows with DID 3 and 5 make four statements in all.
                    datTarget = modSQL.SQL_Read_DataSet("SELECT * FROM [VISITOR_SKILLS] WHERE [SDID] = " & CStr(intCurrentClick), Nothing, False, False, False, False)

                    'Get IDs
                    datRows = datTarget.Tables(0).Select()
                    For intLoop = 0 To datRows.Length - 1
                        datRow = datRows(intLoop)
                        datarraylistGarbage.Add("DELETE FROM [SKILL_GROUPS] WHERE [DID] = " & CStr(datRow("DID")))
                    Next

                    'Now delete record in table
                    datTarget = Nothing
                    datarraylistGarbage.Add("DELETE FROM [SKILLS] WHERE [SID] = " & CStr(intCurrentClick))

                    blnSuccess = modSQL.SQL_Write_DataSet("", "", datarraylistGarbage, Nothing, False)

                    Select Case blnSuccess

                        Case True 'Refresh treeview
                            ' Clearing the cache makes TreeView_Draw reread the skills so the
                            ' deleted one disappears.
                            datTreeviewData = Nothing
                            Call TreeView_Draw()

                        Case False
                            MsgBox("Error attempting to delete skill.", MsgBoxStyle.Critical)
                    End Select

                End If


            Else 'Group

                ' Two deletes are queued, both keyed on DID: the link rows, then the SKILL_GROUPS
                ' rows.
                If MessageBox.Show("Deleting the skill group '" & strCurrentSelected & "' will remove all skills too. Proceed?", "Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    datarraylistQuery = New ArrayList
                    datarraylistQuery.Add("DELETE FROM [LINK_SKILLS_GROUPS] WHERE [DID] = " & CStr(intCurrentClick))
                    datarraylistQuery.Add("DELETE FROM [SKILL_GROUPS] WHERE [DID] = " & CStr(intCurrentClick))

                    blnSuccess = modSQL.SQL_Write_DataSet("", "", datarraylistQuery, Nothing, False)

                    Select Case blnSuccess

                        Case True 'Refresh treeview
                            datTreeviewData = Nothing
                            Call TreeView_Draw()

                        Case False
                            MsgBox("Error attempting to delete skill.", MsgBoxStyle.Critical)
                    End Select

                End If


            End If

            ' Runs even when the user answered No: the last expanded skill is reopened and Delete
            ' is disabled until another numeric node is selected.
            Call Fill_NodeChildren(Nothing, intCurrentSkillSelected)
            DeleteButton.Enabled = False

        End If

    End Sub

End Class
