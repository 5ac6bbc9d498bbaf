' Lets the user browse a tree of groups, resources or equipment read from the database and pick
' one or more of their keys, which the caller reads back through SelectedKeys. The caller sets
' Criteria and the Show/Allow flags before showing the form. Load restores the saved window size
' and calls Populate_Treeview_Filter to build the root branches. Expanding a node loads its
' children on demand through PopulateTreeChildResource and AddSubNodes, and BeforeSelect keeps the
' pipe-delimited key list in step with the node colours. Typing in the search box restarts a timer
' that reloads the expanded roots, and only the OK button keeps the selection when the form
' closes.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports JallaTo

''' <summary>
''' Its state lives in the fields below, shared by the event handlers; several of these fields are
''' pipe-delimited strings that are searched with Contains.
''' </summary>
Public Class ResourcePickerForm

    Private mstrCurrentPath As String = ""

    Private arrAssignedGroups As New ArrayList
    ''' <summary>
    ''' Set to True while PopulateTreeChildResource rebuilds nodes, so the BeforeExpand events
    ''' raised by its own Expand calls do not start another load.
    ''' </summary>
    Private mblnPopulateTreeView As Boolean
    Private arrAvailableUsers As New ArrayList

    ''' <summary>
    ''' These four flags pick which root branches Populate_Treeview_Filter builds and which branch
    ''' PopulateTreeChildResource takes; ShowByCategory also enables the right-click menu and lets
    ''' any clicked node be selected in single mode.
    ''' </summary>
    Private mblnShowByTopic As Boolean
    Private mblnShowUngrouped As Boolean
    Private mblnShowByCategory As Boolean
    ''' <summary>
    ''' True gives single selection, where each click replaces the key list; False gives multi
    ''' selection, where each click toggles one key.
    ''' </summary>
    Private mblnAllowSelection As Boolean
    Private mblnShowDetails As Boolean

    Private mstrCriteria As String = ""
    ''' <summary>
    ''' Names of the nodes on the path from the last expanded node up to the root, each wrapped in
    ''' pipes; expanding node 12 under node 3 gives "|12||3|". PopulateTreeChildResource uses it to
    ''' re-expand that path after a reload and to narrow a search.
    ''' </summary>
    Private mstrSelectedResourceNodes As String = ""
    Private mstrSelection As String

    ''' <summary>
    ''' Each key is wrapped in its own pipes, as in "|5||9|", so a test for "|5|" cannot match 15; a
    ''' caller may preset it to highlight nodes, and it is cleared on any close except OK.
    ''' </summary>
    Private mstrSelectedKeys As String = ""

    ''' <summary>
    ''' Only the OK button sets this; FormClosing checks it to decide whether the selection
    ''' survives.
    ''' </summary>
    Private blnVerifyClose As Boolean

    ''' <summary>
    ''' Result of the latest resource query; BeforeSelect also reads it in category mode to look for
    ''' child rows, so it must be loaded before the user clicks.
    ''' </summary>
    Private tblRes1 As DataSet
    Private tblEquipment As DataSet

    ''' <summary>
    ''' Key of the node last right-clicked in category mode; EditTemplateItem_Click opens it and
    ''' does nothing while it is 0.
    ''' </summary>
    Private SelectedNodeID As Integer = 0

    ''' <summary>
    ''' TranslateForm has to run after InitializeComponent, because it writes to controls that only
    ''' exist once the designer code has made them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        TranslateForm()
    End Sub

    ''' <summary>
    ''' Appended verbatim to the end of every SQL string this form builds, so it has to be text that
    ''' can follow the rest of each query.
    ''' </summary>
    Public Property Criteria() As String
        Get
            Return mstrCriteria
        End Get
        Set(ByVal Value As String)
            mstrCriteria = Value
        End Set
    End Property

    Public Property Selection() As String
        Get
            Return mstrSelection
        End Get
        Set(ByVal Value As String)
            mstrSelection = Value
        End Set
    End Property

    ''' <summary>
    ''' Read by the caller after the dialog closes; it is cleared unless the user pressed OK.
    ''' </summary>
    Public Property SelectedKeys() As String
        Get
            Return mstrSelectedKeys
        End Get
        Set(ByVal Value As String)
            mstrSelectedKeys = Value
        End Set
    End Property

    Public Property CurrentPath() As String
        Get
            Return mstrCurrentPath
        End Get
        Set(ByVal Value As String)
            mstrCurrentPath = Value
        End Set
    End Property

    Public Property ShowUngrouped() As Boolean
        Get
            Return mblnShowUngrouped
        End Get
        Set(ByVal Value As Boolean)
            mblnShowUngrouped = Value
        End Set
    End Property

    Public Property ShowByTopic() As Boolean
        Get
            Return mblnShowByTopic
        End Get
        Set(ByVal Value As Boolean)
            mblnShowByTopic = Value
        End Set
    End Property

    Public Property ShowByCategory() As Boolean
        Get
            Return mblnShowByCategory
        End Get
        Set(ByVal Value As Boolean)
            mblnShowByCategory = Value
        End Set
    End Property

    Public Property AllowSelection() As Boolean
        Get
            Return mblnAllowSelection
        End Get
        Set(ByVal Value As Boolean)
            mblnAllowSelection = Value
        End Set
    End Property

    Public Property ShowDetails() As Boolean
        Get
            Return mblnShowDetails
        End Get
        Set(ByVal Value As Boolean)
            mblnShowDetails = Value
        End Set
    End Property

    ''' <summary>
    ''' Every way of closing other than OK (Cancel, the title bar button, Alt+F4) reaches this
    ''' handler with blnVerifyClose False, so the caller sees an empty selection.
    ''' </summary>
    Private Sub ResourcePickerForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If blnVerifyClose = True Then Exit Sub
        mstrSelectedKeys = ""
        Exit Sub

    End Sub

    ''' <summary>
    ''' Restores the saved window state and size, sets the search placeholder, then builds the tree;
    ''' the placeholder has to be set first because the populate methods compare the search text
    ''' against it.
    ''' </summary>
    Private Sub ResourcePickerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim myIni As New IniFile(AppSettings.AppDataDirectory & "")

        ' The value is the integer FormWindowState that was saved on closing; an empty value means
        ' nothing was saved, so the designer size stays.
        Dim strX As String = myIni.ReadString("0", "Screen Size", "")

        Select Case strX
            Case ""
            Case "0"
                Try

                    ' If a saved value is not numeric or is over 32767, Convert.ToInt16 throws and
                    ' the empty Catch leaves the current size; missing keys fall back to 383 by
                    ' 403.
                    Me.Width = Convert.ToInt16(myIni.ReadString("0", "Window Width", "383"))
                    Me.Height = Convert.ToInt16(myIni.ReadString("0", "Window Height", "403"))

                    '   keep window size the same if the screen resolution was changed to lower than last time form was used.
                    If Me.Width > Screen.PrimaryScreen.Bounds.Width Then
                        Me.Width = Screen.PrimaryScreen.Bounds.Width - 50
                    End If
                    If Me.Height > Screen.PrimaryScreen.Bounds.Height Then
                        Me.Height = Screen.PrimaryScreen.Bounds.Height - 50
                    End If
                    ' Centres the form on the primary screen; on a screen 1920 wide with width
                    ' 383, (1920 - 383) / 2 = 768.5, which Convert.ToInt16 rounds to the even 768.
                    Me.Left = Convert.ToInt16((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
                    Me.Top = Convert.ToInt16((Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)

                Catch

                End Try
            Case "2"
                WindowState = FormWindowState.Maximized
            ' Any other saved state, such as 1 for Minimized, opens the form in Normal state and
            ' does not restore the saved size.
            Case Else
                WindowState = FormWindowState.Normal

        End Select

        myIni = Nothing

        If mblnShowByCategory Then
            Me.Text = ""
        End If

        ' This placeholder text is how the rest of the form tells that no search has been entered.
        SearchBox.Text = AppSettings.FormatText("", "Search...", "", "", "")

        Populate_Treeview_Filter()


    End Sub

    ''' <summary>
    ''' Saves the window state as its enum integer (Maximized is written as "2") along with size and
    ''' position; the size is written even when maximized, and on the next load a saved "2" just
    ''' maximizes.
    ''' </summary>
    Private Sub ResourcePickerForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim myIni As New IniFile(AppSettings.AppDataDirectory & "")
        myIni.WriteString("0", "Screen Size", System.Convert.ToString(CInt(WindowState)))
        myIni.WriteString("0", "Window Width", System.Convert.ToString(Me.Width))
        myIni.WriteString("0", "Window Height", System.Convert.ToString(Me.Height))
        myIni.WriteString("0", "Top", System.Convert.ToString(Me.Top))
        myIni.WriteString("0", "Left", System.Convert.ToString(Me.Left))

        myIni = Nothing
    End Sub


    ''' <summary>
    ''' Roots are added in a fixed order (category, then topic, then groups), and
    ''' PopulateTreeChildResource partly tells a node's kind from its Index, so reordering these
    ''' calls changes which branch loads.
    ''' </summary>
    Private Sub Populate_Treeview_Filter()
        '******************************************************************************************
        '* Procedure: Populate_Treeview_Filter
        '* Purpose:   This procedure populates the Resources in the treeview
        '******************************************************************************************

        Dim MousePointer As Cursor = Cursor.Current

        ' The cursor in use before is kept in MousePointer and put back at the end, because the
        ' nested populate calls also switch it.
        Cursor.Current = Cursors.WaitCursor

        ' remove all selections
        GroupTree.Nodes.Clear()

        If mblnShowByCategory Then
            Call Populate_Hosts()
        End If

        If mblnShowByTopic Then
            Call Populate_EQ()
        End If

        ' Groups appear when ShowUngrouped is set or when neither other view is chosen, so a form
        ' with every flag off still shows groups.
        If mblnShowUngrouped Or (Not mblnShowByTopic And Not mblnShowByCategory) Then
            Call Populate_Groups()
        End If

        ' With no node selected, the first click on any node raises BeforeSelect, where the
        ' selection logic runs.
        GroupTree.SelectedNode = Nothing

        Cursor.Current = MousePointer
    End Sub

    ''' <summary>
    ''' Caption, button and label texts all come from AppSettings.FormatText.
    ''' </summary>
    Private Sub TranslateForm()
        Me.Text = AppSettings.FormatText("", "", "", "", "")
        OkButton.Text = AppSettings.FormatText("", "Done", "", "", "")
        StatusLabel.Text = AppSettings.FormatText("", "Filter Resources", "", "", "")
    End Sub

    ''' <summary>
    ''' Builds one root whose children are the resource rows returned by the search and Criteria;
    ''' children whose keys are in mstrSelectedKeys are highlighted, and if no rows come back a
    ''' single placeholder child is added.
    ''' </summary>
    Private Sub Populate_Hosts()
        '******************************************************************************************
        '* Procedure: Populate_Hosts
        '* Purpose:   This procedure populates the Resources in the treeview
        '******************************************************************************************
        Dim thisData As System.Data.DataRow
        Dim node As System.Windows.Forms.TreeNode
        Dim subNode As System.Windows.Forms.TreeNode
        Dim strSearchText As String
        Dim strSQL As String

        Dim MousePointer As Cursor = Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        Try
            strSearchText = SearchBox.Text

            ' The placeholder counts as no filter; otherwise single quotes are doubled so the text
            ' can sit inside a quoted SQL literal, so O'Neil becomes O''Neil.
            If strSearchText = AppSettings.FormatText("", "Search...", "", "", "") Then
                strSearchText = ""
            Else
                strSearchText = "" & strSearchText.Replace("'", "''") & ""
            End If

            strSQL = "" & strSearchText & mstrCriteria
            tblRes1 = modSQL.SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)

            ' The root is named "0", so BeforeSelect ignores clicks on it and the right-click menu
            ' is not shown for it.
            node = GroupTree.Nodes.Add("0", "")
            node.ImageIndex = 0
            node.SelectedImageIndex = 0

            Dim ds As DataRow() = tblRes1.Tables(0).Select("", "")

            For Each thisData In ds

                subNode = node.Nodes.Add(System.Convert.ToString(thisData.Item("")), CStr(thisData.Item("")))
                subNode.ImageIndex = 1
                subNode.SelectedImageIndex = 1

                If mstrSelectedKeys.Contains("|" & CStr(thisData.Item("")) & "|") Then
                    subNode.BackColor = SystemColors.MenuHighlight
                    subNode.ForeColor = Color.White
                End If

            Next

            ' if the user doesn't have permissions to see any branch then there is no point in displaying it (similar to Windows Documents and Settings)
            If tblRes1.Tables(0).Rows.Count = 0 Then
                ' The placeholder's key is "0", so BeforeSelect and the context menu ignore it.
                subNode = node.Nodes.Add("0", AppSettings.FormatText("", "", "", "", "") & "")
                subNode.ImageIndex = 1
                subNode.SelectedImageIndex = 1
            End If

            ' Expanding raises BeforeExpand, which hands the root to PopulateTreeChildResource, so
            ' the category root's children are queried again at this point.
            GroupTree.ExpandAll()

        Catch oExcept As Exception
            ' On an error the message is shown and the tree keeps whatever nodes were already
            ' added; the cursor is still put back below.
            MsgBox("" & Err.Description)
        End Try

        Cursor.Current = MousePointer

    End Sub

    ''' <summary>
    ''' Same shape as Populate_Hosts but for the equipment query, except that it does not highlight
    ''' selected keys and expands only its own root.
    ''' </summary>
    Private Sub Populate_EQ()
        '******************************************************************************************
        '* Procedure: Populate_EQ
        '* Purpose:   This procedure populates the Equipment in the treeview
        '******************************************************************************************
        Dim thisData As System.Data.DataRow
        Dim node As System.Windows.Forms.TreeNode
        Dim subNode As System.Windows.Forms.TreeNode
        Dim strSearchText As String
        Dim strSQL As String

        Dim MousePointer As Cursor = Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        Try
            strSearchText = SearchBox.Text

            If strSearchText = AppSettings.FormatText("", "Search...", "", "", "") Then
                strSearchText = ""
            Else
                strSearchText = "" & strSearchText.Replace("'", "''") & ""
            End If

            strSQL = "" & strSearchText & mstrCriteria
            tblEquipment = modSQL.SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)

            node = GroupTree.Nodes.Add("0", "")
            node.ImageIndex = 0
            node.SelectedImageIndex = 0

            Dim ds As DataRow() = tblEquipment.Tables(0).Select("", "")

            For Each thisData In ds

                subNode = node.Nodes.Add(System.Convert.ToString(thisData.Item("")), CStr(thisData.Item("")))
                subNode.ImageIndex = 1
                subNode.SelectedImageIndex = 1

            Next

            ' if the user doesn't have permissions to see any branch then there is no point in displaying it (similar to Windows Documents and Settings)
            If tblEquipment.Tables(0).Rows.Count = 0 Then
                subNode = node.Nodes.Add("0", AppSettings.FormatText("", "", "", "", "") & "")
                subNode.ImageIndex = 1
                subNode.SelectedImageIndex = 1
            End If

            node.Expand()

        Catch oExcept As Exception
            MsgBox("" & Err.Description)
        End Try

        Cursor.Current = MousePointer

    End Sub


    ''' <summary>
    ''' Adds each group from the in-memory Global_DataTable_Groups as a root folder, with no
    ''' database call, narrowed by AppSettings.ExtraFilter.
    ''' </summary>
    Private Sub Populate_Groups()
        '******************************************************************************************
        '* Procedure: Populate_Groups
        '* Purpose:   This procedure populates the Groups in the treeview
        '******************************************************************************************
        Dim thisData As System.Data.DataRow
        Dim node As System.Windows.Forms.TreeNode
        Dim strStart As String

        Dim MousePointer As Cursor = Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        Try
            strStart = ""

            ' ExtraFilter counts only when it is longer than 2 characters; a leading "\" means no
            ' restriction, a leading "/" is stripped before the rest goes to JoinColumnValues, and
            ' any other text goes in whole.
            If Len(AppSettings.ExtraFilter) > 2 Then
                If AppSettings.ExtraFilter.Substring(0, 1) = "\" Then
                    strStart = ""
                ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "/" Then
                    strStart = "" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & ""
                Else
                    strStart = "" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & ""
                End If
            End If

            Dim ds As DataRow() = modSQL.Global_DataTable_Groups.Select("" & strStart, "")

            For Each thisData In ds

                node = GroupTree.Nodes.Add(System.Convert.ToString(thisData.Item("")), System.Convert.ToString(thisData.Item("")))
                node.ImageIndex = 0
                node.SelectedImageIndex = 0

                ' This dummy "+" child makes the expand glyph appear; BeforeExpand then clears it
                ' and loads the real children.
                node.Nodes.Add(System.Convert.ToString(thisData.Item("")), "+")

                If mstrSelectedKeys.Contains("|" & CStr(thisData.Item("")) & "|") Then
                    node.BackColor = SystemColors.MenuHighlight
                    node.ForeColor = Color.White
                End If

            Next

        Catch oExcept As Exception
            MsgBox("" & Err.Description)
        End Try

        Cursor.Current = MousePointer
    End Sub

    ''' <summary>
    ''' Puts the open-folder image 2 back to the closed image 0, resets the search box and drops
    ''' this node from the remembered path.
    ''' </summary>
    Private Sub GroupTree_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles GroupTree.AfterCollapse

        If e.Node.ImageIndex = 2 Then
            e.Node.ImageIndex = 0
            e.Node.SelectedImageIndex = 0
        End If

        ' BeforeExpand calls CollapseAll, which raises this event, so each expand also clears any
        ' search text that was typed.
        Me.SearchBox.Text = AppSettings.FormatText("", "Search...", "", "", "")

        ' always remember the nodes that have been expanded to be restored
        mstrSelectedResourceNodes = mstrSelectedResourceNodes.Replace("|" & e.Node.Name & "|", "")

    End Sub

    ''' <summary>
    ''' Only folder nodes (image 0) switch to the open image 2; resource leaves keep image 1.
    ''' </summary>
    Private Sub GroupTree_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles GroupTree.AfterExpand

        If (e.Node IsNot Nothing) Then
            If e.Node.ImageIndex = 0 Then
                e.Node.ImageIndex = 2
                e.Node.SelectedImageIndex = 2
            End If
        End If

    End Sub

    ''' <summary>
    ''' CollapseAll runs first, so opening one branch closes the others; then, unless a load is
    ''' already running, the path to this node is rebuilt and its children are loaded.
    ''' </summary>
    Private Sub GroupTree_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles GroupTree.BeforeExpand

        Dim objTemp As TreeNode

        GroupTree.CollapseAll()

        If Not mblnPopulateTreeView Then

            ' always remember the nodes that have been expanded to be restored
            If IsNumeric(e.Node.Name) Then
                mstrSelectedResourceNodes = ""
                objTemp = e.Node
                Do While Not objTemp Is Nothing
                    If Not mstrSelectedResourceNodes.Contains("|" & objTemp.Name & "|") Then
                        mstrSelectedResourceNodes = mstrSelectedResourceNodes & "|" & objTemp.Name & "|"
                    End If
                    objTemp = objTemp.Parent
                Loop
            End If

            ' inSearchFlag True makes the load ignore the search text and reset the search box, so
            ' a manual expand always shows the node's full contents.
            PopulateTreeChildResource(e.Node, 0, True)

        End If

    End Sub

    ''' <summary>
    ''' Reloads the children of objNode in one of three ways: the topic root and the category root
    ''' are queried again with the search text, and any other node with a positive numeric name is
    ''' treated as a group or resource key and gets child groups, resources and expand markers.
    ''' </summary>
    Private Sub PopulateTreeChildResource(ByVal objNode As TreeNode, Optional ByVal messageID As Integer = 0, Optional ByVal inSearchFlag As Boolean = False)
        '******************************************************************************************
        '* Procedure: PopulateTreeChildResource
        '* Purpose:   This procedure populates the Resources in the treeview
        '******************************************************************************************
        Dim thisData As System.Data.DataRow, strSQL As String
        Dim objTemp As TreeNode
        Dim strChildText As String
        Dim strWhereGroup As String
        Dim rsRes As DataSet
        Dim rsChildren As DataSet
        Dim qRes1 As DataRow()

        Dim MousePointer As Cursor

        ' A node at Index 0 counts as the view root while ShowByTopic or ShowByCategory is set.
        If mblnShowByTopic And objNode.Index = 0 Then

            MousePointer = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            Try
                strChildText = SearchBox.Text

                If strChildText = AppSettings.FormatText("", "Search...", "", "", "") Then
                    strChildText = ""
                Else
                    strChildText = "" & strChildText.Replace("'", "''") & ""
                End If

                strSQL = "" & strChildText & mstrCriteria
                tblEquipment = modSQL.SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)

                ' Set only once the query has returned and reset after the Catch, so the later
                ' Expand call does not loop back into this method.
                mblnPopulateTreeView = True

                objNode.Nodes.Clear()

                Dim ds As DataRow() = tblEquipment.Tables(0).Select("", "")

                For Each thisData In ds

                    objTemp = objNode.Nodes.Add(System.Convert.ToString(thisData.Item("")), CStr(thisData.Item("")))
                    objTemp.ImageIndex = 1
                    objTemp.SelectedImageIndex = 1

                Next

                ' if the user doesn't have permissions to see any branch then there is no point in displaying it (similar to Windows Documents and Settings)
                If tblEquipment.Tables(0).Rows.Count = 0 Then
                    objTemp = objNode.Nodes.Add("0", AppSettings.FormatText("", "", "", "", "") & "")
                    objTemp.ImageIndex = 1
                    objTemp.SelectedImageIndex = 1
                End If

                objNode.Expand()
                objTemp = Nothing

            Catch oExcept As Exception
                MsgBox("" & Err.Description)
            End Try

            Cursor.Current = MousePointer
            mblnPopulateTreeView = False

        ElseIf mblnShowByCategory And objNode.Index = 0 Then

            MousePointer = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            mblnPopulateTreeView = True

            objNode.Nodes.Clear()

            Try
                strChildText = SearchBox.Text

                If strChildText = AppSettings.FormatText("", "Search...", "", "", "") Then
                    strChildText = ""
                Else
                    strChildText = "" & strChildText.Replace("'", "''") & ""
                End If

                strSQL = "" & strChildText & mstrCriteria
                tblRes1 = modSQL.SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)

                Dim ds As DataRow() = tblRes1.Tables(0).Select("", "")

                For Each thisData In ds

                    objTemp = objNode.Nodes.Add(System.Convert.ToString(thisData.Item("")), CStr(thisData.Item("")))
                    objTemp.ImageIndex = 1
                    objTemp.SelectedImageIndex = 1

                    If mstrSelectedKeys.Contains("|" & CStr(thisData.Item("")) & "|") Then
                        objTemp.BackColor = SystemColors.MenuHighlight
                        objTemp.ForeColor = Color.White
                    End If

                Next

                If tblRes1.Tables(0).Rows.Count = 0 Then
                    objTemp = objNode.Nodes.Add("0", AppSettings.FormatText("", "", "", "", "") & "")
                    objTemp.ImageIndex = 1
                    objTemp.SelectedImageIndex = 1
                End If

                GroupTree.ExpandAll()

            Catch oExcept As Exception
                MsgBox("" & Err.Description)
            End Try

            objTemp = Nothing
            Cursor.Current = MousePointer
            mblnPopulateTreeView = False

        ElseIf CInt(objNode.Name) > 0 Then
            ' find the parent - it must exist
            If objNode Is Nothing Then
                For Each objFind As TreeNode In GroupTree.Nodes
                    If objFind.Name = CStr(messageID) Then
                        objNode = objFind
                        Exit For
                    End If
                Next
            End If

            If Not objNode Is Nothing Then

                mblnPopulateTreeView = True

                objNode.Nodes.Clear()

                ' When inSearchFlag is set or no search is entered, the search box is reset;
                ' otherwise the quote-doubled text is combined with the remembered expanded path
                ' to narrow the query.
                strChildText = SearchBox.Text

                If strChildText = AppSettings.FormatText("", "Search...", "", "", "") Or inSearchFlag Then
                    strChildText = ""
                    SearchBox.Text = AppSettings.FormatText("", "Search...", "", "", "")
                Else
                    strChildText = "" & strChildText.Replace("'", "''") & ""
                    strChildText = strChildText & "" & AppSettings.JoinColumnValues(Nothing, Nothing, mstrSelectedResourceNodes, False) & ""
                End If

                strWhereGroup = ""

                ' Same ExtraFilter rule as in Populate_Groups, here narrowing the resource query
                ' for this node.
                If Len(AppSettings.ExtraFilter) > 2 Then
                    If AppSettings.ExtraFilter.Substring(0, 1) = "\" Then
                        strWhereGroup = ""
                    ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "/" Then
                        strWhereGroup = "" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & ""
                    Else
                        strWhereGroup = "" & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & ""
                    End If
                End If

                ' AppSettings.RetryCount goes into the query text, and its value is also the row
                ' count that adds the trailing marker node below.
                strSQL = "" & CStr(AppSettings.RetryCount) & "" & objNode.Name & strChildText & strWhereGroup & mstrCriteria & ""
                rsRes = modSQL.SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)

                ' Child groups are added before the resource rows, so folders list above resources
                ' under each node.
                AddSubNodes(CLng(objNode.Name), objNode)

                ' With no result table the method returns early but still resets the load flag,
                ' and the node is left neither expanded nor given a placeholder.
                If rsRes.Tables.Count = 0 Then
                    mblnPopulateTreeView = False
                    Exit Sub
                End If

                ' A second query over the keys of every returned row finds which of those
                ' resources have children of their own, so each one gets its "+" marker without a
                ' query per row.
                strSQL = "" & AppSettings.JoinColumnValues(rsRes.Tables(0).Select(), "", "", False) & ""
                rsChildren = modSQL.SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)

                qRes1 = rsRes.Tables(0).Select()

                If qRes1.GetUpperBound(0) >= 0 Then

                    For Each thisData In qRes1

                        objTemp = objNode.Nodes.Add(System.Convert.ToString(thisData.Item("")), AppSettings.CleanValue(System.Convert.ToString(thisData.Item(""))))
                        objTemp.ImageIndex = 1
                        objTemp.SelectedImageIndex = 1

                        ' The test uses the node's own name, which was just set from the row's
                        ' key.
                        If mstrSelectedKeys.Contains("|" & objTemp.Name & "|") Then
                            objTemp.BackColor = SystemColors.MenuHighlight
                            objTemp.ForeColor = Color.White
                        End If

                        AddSubNodes(CLng(thisData.Item("")), objTemp)

                        ' If rsChildren has rows for this resource, a dummy "+" child is added so
                        ' it can be expanded later.
                        If rsChildren.Tables(0).Select("" & System.Convert.ToString(thisData.Item(""))).GetUpperBound(0) >= 0 Then
                            objTemp.Nodes.Add("0", "+")
                        End If

                        ' Resources on the remembered path are reloaded by recursion, so a
                        ' search-timer reload opens the same branch again.
                        If mstrSelectedResourceNodes.Contains("|" & System.Convert.ToString(thisData.Item("")) & "|") Then
                            PopulateTreeChildResource(objTemp, 0, False)
                        End If

                    Next

                    ' GetUpperBound is the row count minus one, so with a RetryCount of 50 a
                    ' result of 50 rows gives 49 >= 49 and adds the marker node.
                    If qRes1.GetUpperBound(0) >= AppSettings.RetryCount - 1 Then
                        objNode.Nodes.Add("0", "" & CStr(AppSettings.RetryCount) & "")
                    End If

                End If

                ' A node left with no children gets a placeholder leaf named "0" instead of an
                ' empty branch.
                If objNode.Nodes.Count = 0 Then
                    objTemp = objNode.Nodes.Add("0", AppSettings.FormatText("", "", "", "", "") & "" & AppSettings.FormatText("", "", "", "", ""))
                    objTemp.ImageIndex = 1
                    objTemp.SelectedImageIndex = 1
                End If

                objNode.Expand()

                ' EnsureVisible scrolls the tree so the reloaded node can be seen after the
                ' earlier CollapseAll.
                objNode.EnsureVisible()

                mblnPopulateTreeView = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds under objParentNode every group in the cached group table whose ParentID equals
    ''' messageID; messageID 12 gives the filter "ParentID = 12". Each added group gets a dummy "+"
    ''' child so it can be expanded.
    ''' </summary>
    Private Sub AddSubNodes(ByVal messageID As Long, ByVal objParentNode As TreeNode)
        '******************************************************************************************
        '* Procedure: AddSubNodes
        '* Purpose:   This procedure adds the children groups
        '******************************************************************************************
        Dim rsGrouplist As DataRow()
        Dim qRes1 As DataRow
        Dim objTemp As TreeNode

        ' find all nodes whose parent is messageID
        rsGrouplist = modSQL.Global_DataTable_Groups.Select("ParentID = " & System.Convert.ToString(messageID), "")

        For Each qRes1 In rsGrouplist
            objTemp = objParentNode.Nodes.Add(System.Convert.ToString(qRes1.Item("")), System.Convert.ToString(qRes1.Item("")))
            objTemp.ImageIndex = 0
            objTemp.SelectedImageIndex = 0
            objTemp.Nodes.Add(System.Convert.ToString(qRes1.Item("")), "+")

        Next

        objTemp = Nothing

    End Sub

    ''' <summary>
    ''' Resets the colours of every descendant of objParentNode by recursion, but not of the node
    ''' itself; BeforeSelect calls it on each root to clear all highlighting.
    ''' </summary>
    Private Sub SelectNode(ByVal objParentNode As TreeNode)
        Dim objChild As TreeNode
        For Each objChild In objParentNode.Nodes
            objChild.ForeColor = Color.Black
            objChild.BackColor = Color.White
            SelectNode(objChild)
        Next
    End Sub

    ''' <summary>
    ''' Only mouse clicks on nodes not named "0" change the selection; keyboard moves and
    ''' placeholders are ignored.
    ''' </summary>
    Private Sub GroupTree_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles GroupTree.BeforeSelect

        ' highlight the name of the Resources and Equipment selected

        If e.Action = TreeViewAction.ByMouse And e.Node.Name <> "0" Then

            Dim ds As DataRow()
            Dim objTemp As TreeNode

            ' In single mode only leaves can be picked, meaning nodes with no child rows, unless
            ' the category view is on, where any node can be picked; the pick then replaces the
            ' whole key list.
            If mblnAllowSelection Then

                If Not mblnShowByCategory Then
                    ds = modSQL.Global_DataTable_Groups.Select("ParentID=" & e.Node.Name)
                Else
                    ds = tblRes1.Tables(0).Select("ParentID=" & e.Node.Name)
                End If

                If ds.GetUpperBound(0) < 0 Or mblnShowByCategory Then
                    mstrSelectedKeys = ""

                    For Each objTemp In GroupTree.Nodes
                        SelectNode(objTemp)
                    Next

                    mstrSelectedKeys = "|" & e.Node.Name & "|"
                    e.Node.ForeColor = Color.White
                    e.Node.BackColor = SystemColors.MenuHighlight
                End If

            Else

                ' In multi mode, in the plain group view, a group that has child groups cannot be
                ' toggled; any other node toggles, so clicking 5 with "|5|" leaves "|", and
                ' clicking 9 with "|5|" gives "|5||9|".
                If Not mblnShowByCategory And Not mblnShowByTopic And modSQL.Global_DataTable_Groups.Select("ParentID=" & e.Node.Name).GetUpperBound(0) >= 0 Then
                    e.Node.ForeColor = Color.Black
                    e.Node.BackColor = Color.White
                Else
                    If mstrSelectedKeys.Contains("|" & e.Node.Name & "|") Then
                        mstrSelectedKeys = mstrSelectedKeys.Replace("|" & e.Node.Name & "|", "|")
                        e.Node.ForeColor = Color.Black
                        e.Node.BackColor = Color.White
                        ' Cancelling keeps the TreeView's own highlight from moving, so the node
                        ' colours alone show what is selected.
                        e.Cancel = True
                    Else
                        mstrSelectedKeys = mstrSelectedKeys & "|" & e.Node.Name & "|"
                        e.Node.ForeColor = Color.White
                        e.Node.BackColor = SystemColors.MenuHighlight
                        e.Cancel = True
                    End If
                End If

                ' Clearing the selected node lets a second click on the same node raise
                ' BeforeSelect again.
                GroupTree.SelectedNode = Nothing

                Do While InStr(mstrSelectedKeys, "") > 0
                    mstrSelectedKeys = mstrSelectedKeys.Replace("", "|")
                Loop

            End If

        End If

    End Sub

    ''' <summary>
    ''' Removes the placeholder when the box gets focus so typing starts with an empty box.
    ''' </summary>
    Private Sub SearchBox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchBox.GotFocus

        If SearchBox.Text = AppSettings.FormatText("", "Search...", "", "", "") Then SearchBox.Text = ""

    End Sub

    ''' <summary>
    ''' Ignores the placeholder, which the code sets itself, strips it if the user typed into it,
    ''' then restarts the timer so the search runs only after typing pauses.
    ''' </summary>
    Private Sub SearchBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchBox.TextChanged

        If SearchBox.Text = AppSettings.FormatText("", "Search...", "", "", "") Then Exit Sub

        SearchBox.Text = SearchBox.Text.Replace(AppSettings.FormatText("", "Search...", "", "", ""), "")

        ' resets the search timeout
        SearchTimer.Enabled = False
        SearchTimer.Enabled = True

    End Sub

    ''' <summary>
    ''' Stops the timer so one search runs per pause, then reloads each expanded root with
    ''' inSearchFlag False so the search text and the remembered path are applied; only root-level
    ''' nodes are checked.
    ''' </summary>
    Private Sub SearchTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchTimer.Tick
        ' timer used to allow a timeout on the search

        SearchTimer.Enabled = False

        Dim v As TreeNode

        For Each v In Me.GroupTree.Nodes
            If v.IsExpanded = True Then
                Call PopulateTreeChildResource(v, 0, False)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Closes without setting blnVerifyClose, so FormClosing clears the selection.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Right-click opens the context menu only in the category view, for nodes with a positive key;
    ''' the menu position is the mouse position made relative to the form, moved 6 pixels right and
    ''' 6 up.
    ''' </summary>
    Private Sub GroupTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupTree.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            SelectedNodeID = 0

            Dim objTemp As TreeNode = Me.GroupTree.GetNodeAt(e.X, e.Y)

            If Not objTemp Is Nothing Then

                If mblnShowByCategory Then
                    SelectedNodeID = CInt(objTemp.Name)
                    Me.GroupTree.SelectedNode = Nothing
                    If SelectedNodeID > 0 Then
                        Me.TreeContextMenu.Show(Me, MousePosition.X - Me.Left + 6, MousePosition.Y - Me.Top - 6)
                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens the right-clicked entry in ScheduleForm2 as a modal dialog, ignores any exception from
    ''' it, then rebuilds the whole tree so edits show.
    ''' </summary>
    Private Sub EditTemplateItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditTemplateItem.Click
        If SelectedNodeID > 0 Then
            Try
                AppSettings.AddToList(SelectedNodeID)

                Dim frmX As New ScheduleForm2
                frmX.LoadEntry(0, SelectedNodeID, "", "")
                frmX.ShowDialog()
                frmX.Dispose()
            Catch ex As Exception
            End Try

            ' Reload the tree
            Populate_Treeview_Filter()

        End If

    End Sub

    ''' <summary>
    ''' Setting the flag before Close stops FormClosing from clearing the selected keys.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        blnVerifyClose = True
        mstrSelectedKeys = mstrSelectedKeys.Replace("", "|")
        Me.Close()

    End Sub

End Class
