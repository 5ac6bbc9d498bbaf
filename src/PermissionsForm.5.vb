' Lets an administrator edit one user's permissions through check boxes, radio buttons and three
' group tree views. Every check box a user toggles enables ActionButton, and some also enable or
' disable dependent panels or trees. LoadTreeNodes rebuilds the root group nodes of all three
' trees and highlights those named in the delimited lists _accessCode, _originalFullName and
' _moduleList. In ExpandableTreeView, children are fetched from the database only when a node
' expands, through ExpandNode. The _isNewUser flag keeps that expansion from re-entering itself.
Partial Public Class PermissionsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents _canNotSeeRadioButton As System.Windows.Forms.RadioButton
    Private _dataSet As New DataSet()

    ''' <summary>
    ''' Delimited list of group names highlighted in ExpandableTreeView; it is cleared when
    ''' FifthOptionCheckBox is unchecked.
    ''' </summary>
    Private _accessCode As String = ""
    ''' <summary>
    ''' Delimited list of group names highlighted in NavigationTreeView; it is cleared when
    ''' EleventhOptionCheckBox is unchecked.
    ''' </summary>
    Private _originalFullName As String = ""
    ''' <summary>
    ''' Delimited list of group names highlighted in SecondTreeView; the shown code only reads it.
    ''' </summary>
    Private _moduleList As String = ""
    Private _originalPassword As String = ""

    Dim _recordKey As String = ""
    Dim _groupNames As New ArrayList

    ''' <summary>
    ''' ApplyLocalizedText must run after InitializeComponent, because it writes to controls that
    ''' InitializeComponent creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        ApplyLocalizedText()
    End Sub

    ''' <summary>
    ''' Each caption comes from AppSettings.FormatText, given two decoded strings and three empty
    ''' arguments. The labels also get a shared decoded suffix appended after the formatted text.
    ''' </summary>
    Private Sub ApplyLocalizedText()
        Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61369), StringDecoder.DecodeString("", 61822), "", "", "")

        CancelButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58557), StringDecoder.DecodeString("", 62503), "", "", "")
        HelpButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63352), StringDecoder.DecodeString("", 60409), "", "", "")
        ActionButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62938), StringDecoder.DecodeString("", 60902), "", "", "")
        BackupCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58983), StringDecoder.DecodeString("", 58783), "", "", "")
        GeneralTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59450), StringDecoder.DecodeString("", 59046), "", "", "")

        AllowViewCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60846), StringDecoder.DecodeString("", 62412), "", "", "")
        ReportsEditCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62569), StringDecoder.DecodeString("", 59300), "", "", "")
        SettingsEditCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58284), StringDecoder.DecodeString("", 57816), "", "", "")


        CanEditCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58659), StringDecoder.DecodeString("", 59328), "", "", "")

        AdminCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62628), StringDecoder.DecodeString("", 57652), "", "", "")


        Me.ExtensionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61802), StringDecoder.DecodeString("", 61584), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.DisplayGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58008), StringDecoder.DecodeString("", 59046), "", "", "")

        Me.FontLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63293), StringDecoder.DecodeString("", 61635), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.DescriptionLabel2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58829), StringDecoder.DecodeString("", 60143), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.NoteLabel2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60596), StringDecoder.DecodeString("", 63659), "", "", "") & StringDecoder.DecodeString("", 59866)


        ' Tooltips are attached through the HintTips component, so they only show on the two
        ' buttons registered here.
        HintTips.SetToolTip(Me.CancelButton, AppSettings.FormatText(StringDecoder.DecodeString("", 58949), StringDecoder.DecodeString("", 60264), "", "", ""))

        HintTips.SetToolTip(Me.ActionButton, AppSettings.FormatText(StringDecoder.DecodeString("", 59685), StringDecoder.DecodeString("", 59632), "", "", ""))

    End Sub

    ''' <summary>
    ''' Tab 1 only refreshes the restriction panels, while tabs 2 to 4 rebuild every tree.
    ''' Rebuilding throws away any children a user expanded earlier. Tab 0 and any other index do
    ''' nothing.
    ''' </summary>
    Private Sub OnTabChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MainTabs.SelectedIndexChanged
        If Me.MainTabs.SelectedIndex = 1 Then
            UpdateRestrictionPanels()
        ElseIf Me.MainTabs.SelectedIndex = 2 Then
            RefreshOnTabChange()
        ElseIf Me.MainTabs.SelectedIndex = 3 Then
            RefreshOnTabChange()
        ElseIf Me.MainTabs.SelectedIndex = 4 Then
            RefreshOnTabChange()
        End If
    End Sub

    Private Sub RefreshOnTabChange()
        LoadTreeNodes()
    End Sub

    ''' <summary>
    ''' Each of the three restriction check boxes runs the same two steps. It recomputes which
    ''' panels are enabled, then marks the form as changed by enabling ActionButton.
    ''' </summary>
    Private Sub OnSettingsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ReadAllCheckBox.CheckedChanged
        Me.UpdateRestrictionPanels()
        Me.ActionButton.Enabled = True
    End Sub

    ''' <summary>
    ''' With ReadAllCheckBox checked, both panels are disabled whatever the other boxes say.
    ''' Otherwise PreviewPanel is enabled and FooterPanel follows the other two boxes. For example,
    ''' ReadAll off, ReadReports off and OwnOnly on gives Preview enabled and Footer enabled. With
    ''' all three off, Footer is disabled.
    ''' </summary>
    Private Sub UpdateRestrictionPanels()
        If ReadAllCheckBox.Checked = True Then

            Me.PreviewPanel.Enabled = False
            Me.FooterPanel.Enabled = False
        Else
            Me.PreviewPanel.Enabled = True
            If ReadReportsCheckBox.Checked Or OwnOnlyCheck.Checked Then
                Me.FooterPanel.Enabled = True
            Else
                Me.FooterPanel.Enabled = False
            End If

        End If
    End Sub

    Private Sub OnOptionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ReadReportsCheckBox.CheckedChanged
        Me.UpdateRestrictionPanels()
        Me.ActionButton.Enabled = True
    End Sub

    Private Sub OnScopeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OwnOnlyCheck.CheckedChanged
        Me.UpdateRestrictionPanels()
        Me.ActionButton.Enabled = True
    End Sub

    ''' <summary>
    ''' The tree state is updated first, which may rebuild all three trees, and only then are
    ''' ActionButton and the count updated.
    ''' </summary>
    Private Sub OnGroupsCheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FifthOptionCheckBox.CheckedChanged
        UpdateGroupsTreeState()
        Me.ActionButton.Enabled = True
        Me.UpdateSecondCount()
    End Sub

    ''' <summary>
    ''' Unchecking also clears _accessCode and calls LoadTreeNodes, so ExpandableTreeView loses its
    ''' highlights. That call rebuilds the other two trees as well.
    ''' </summary>
    Private Sub UpdateGroupsTreeState()
        If Me.FifthOptionCheckBox.Checked = True Then
            Me.ExpandableTreeView.Enabled = True

            Me.CanSeeResourcesOnly.Enabled = True
            Me.CanNotSeeRadio.Enabled = True
            Me.CanEditRadio.Enabled = True
        Else
            Me.ExpandableTreeView.Enabled = False

            Me.CanSeeResourcesOnly.Enabled = False
            Me.CanNotSeeRadio.Enabled = False
            Me.CanEditRadio.Enabled = False
            _accessCode = "" ' Clear the current selection

            Me.LoadTreeNodes()
        End If
    End Sub

    ''' <summary>
    ''' Works like UpdateGroupsTreeState, but for NavigationTreeView and its radio buttons. On
    ''' disable it clears _originalFullName and reloads all trees.
    ''' </summary>
    Private Sub UpdatePagesTreeState()
        If Me.EleventhOptionCheckBox.Checked = True Then
            Me.NavigationTreeView.Enabled = True
            Me.FourthRadioButton.Enabled = True
            Me.PageReadRadio.Enabled = True
        Else

            Me.NavigationTreeView.Enabled = False
            Me.FourthRadioButton.Enabled = False
            Me.PageReadRadio.Enabled = False
            _originalFullName = "" ' Clear the current selection
            Me.LoadTreeNodes()
        End If
    End Sub

    ''' <summary>
    ''' Any of these check boxes only marks the form as changed; none of them affects other
    ''' controls.
    ''' </summary>
    Private Sub OnEnableConfirm(sender As Object, e As EventArgs) Handles Field7v.CheckedChanged, ArchiveCheckBox.CheckedChanged, PrintCheckBox.CheckedChanged, EighthOptionCheckBox.CheckedChanged, ImportCheckBox.CheckedChanged, ShareCheckBox.CheckedChanged, FourthOptionCheckBox.CheckedChanged, DeleteOrdersCheckBox.CheckedChanged, DeleteInvoicesCheckBox.CheckedChanged, ModifyAllCheckBox.CheckedChanged, ModifyOrdersCheckBox.CheckedChanged, LargeIconsCheck.CheckedChanged, AutoIndentCheck.CheckedChanged, ConfirmExitCheck.CheckedChanged, RecentFilesCheck.CheckedChanged, ReadInvoicesCheckBox.CheckedChanged
        Me.ActionButton.Enabled = True
    End Sub

    ''' <summary>
    ''' The string compared here is the same one CheckToFlag returns for a checked box. So
    ''' IsNoneValue(CheckToFlag(cb)) is True exactly when cb is checked.
    ''' </summary>
    Private Function IsNoneValue(ByVal value As String) As Boolean
        If value = StringDecoder.DecodeString("", 57786) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Turns a check box state into one of two decoded flag strings, one for checked and one for
    ''' unchecked.
    ''' </summary>
    Private Function CheckToFlag(ByVal cb As System.Windows.Forms.CheckBox) As String
        If cb.Checked Then
            Return StringDecoder.DecodeString("", 57786)
        Else
            Return StringDecoder.DecodeString("", 57356)
        End If
    End Function

#Region "LogUsers"
    ''' <summary>
    ''' Rebuilds the roots of all three trees from the cached group table. The Select call uses an
    ''' empty filter, so every row is taken, and a decoded sort expression orders them.
    ''' </summary>
    Private Sub LoadTreeNodes()
        ' Turn on the wait cursor
        Dim prevCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Me.NavigationTreeView.Nodes.Clear()
        Me.ExpandableTreeView.Nodes.Clear()
        Me.SecondTreeView.Nodes.Clear()
        Dim curNode As TreeNode

        Try
            ' Get Groups
            Dim dsrGroups() As DataRow = JallaTo.modSQL.Global_DataTable_Groups.Select("", StringDecoder.DecodeString("", 63449))

            Dim thisRow As DataRow

            For Each thisRow In dsrGroups


                ' Each root is keyed by one column and shows another column as its text. The key
                ' is what the highlight lists and ExpandNode's query match against.
                curNode = Me.ExpandableTreeView.Nodes.Add(Convert.ToString(thisRow(StringDecoder.DecodeString("", 58281))), Convert.ToString(thisRow(StringDecoder.DecodeString("", 61316))))

                ' A placeholder child with the same key gives the root an expand button before its
                ' real children exist. ExpandNode clears it on first expansion.
                curNode.Nodes.Add(Convert.ToString(thisRow(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 60743))
                ' The name is wrapped in the delimiter on both sides. If every list entry is
                ' wrapped the same way, a name cannot match inside a longer name, so 1 does not
                ' match within 12.
                If _accessCode.Contains(StringDecoder.DecodeString("", 60849) & curNode.Name & StringDecoder.DecodeString("", 60849)) Then
                    curNode.BackColor = SystemColors.MenuHighlight
                    curNode.ForeColor = Color.White
                End If

                curNode = Me.NavigationTreeView.Nodes.Add(Convert.ToString(thisRow(StringDecoder.DecodeString("", 58281))), Convert.ToString(thisRow(StringDecoder.DecodeString("", 61316))))

                curNode.Nodes.Add(Convert.ToString(thisRow(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 60743))
                If _originalFullName.Contains(StringDecoder.DecodeString("", 60849) & curNode.Name & StringDecoder.DecodeString("", 60849)) Then
                    curNode.BackColor = SystemColors.MenuHighlight
                    curNode.ForeColor = Color.White
                End If


                curNode = Me.SecondTreeView.Nodes.Add(Convert.ToString(thisRow(StringDecoder.DecodeString("", 58281))), Convert.ToString(thisRow(StringDecoder.DecodeString("", 61316))))

                curNode.Nodes.Add(Convert.ToString(thisRow(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 60743))

                If _moduleList.Contains(StringDecoder.DecodeString("", 60849) & curNode.Name & StringDecoder.DecodeString("", 60849)) Then
                    curNode.BackColor = SystemColors.MenuHighlight
                    curNode.ForeColor = Color.White
                End If

            Next
        Catch ex As Exception
            ' A failure is only shown in a message box and is not rethrown. The cursor is still
            ' restored afterwards, and the trees stay partly filled up to the row that failed.
            MsgBox(StringDecoder.DecodeString("", 62925) & Err.Description)
        End Try
        ' Turn off the wait cursor
        Cursor.Current = prevCursor
    End Sub

    ''' <summary>
    ''' The _isNewUser guard matters because ExpandNode calls node.Expand itself, which raises
    ''' BeforeExpand again. While ExpandNode runs, the flag is True, so that second event does
    ''' nothing instead of reloading the node.
    ''' </summary>
    Private Sub OnGroupsBeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles ExpandableTreeView.BeforeExpand
        If _isNewUser = False Then

            ExpandNode(e.Node, 0)
        End If
    End Sub

    ''' <summary>
    ''' When node is Nothing, the root whose name equals groupId is used instead. If no root
    ''' matches, nothing happens.
    ''' </summary>
    Private Sub ExpandNode(ByVal node As TreeNode, Optional ByVal groupId As Integer = 0)
        If node Is Nothing Then
            For Each rootNode As TreeNode In Me.ExpandableTreeView.Nodes
                If rootNode.Name = CStr(groupId) Then
                    node = rootNode
                    Exit For
                End If
            Next
        End If
        If node Is Nothing Then
            Return
        End If

        _isNewUser = True
        ' Clearing first removes the placeholder, or earlier results, so repeated expansions do
        ' not duplicate children.
        node.Nodes.Clear()

        ' The first query is built from RetryCount and this node's name. Its rows are joined by
        ' JoinColumnValues into one delimited idList, which the next two queries then use.
        Dim idQuery As String = StringDecoder.DecodeString("", 63206) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 59893) & node.Name
        Dim idList As String = AppSettings.JoinColumnValues(JallaTo.modSQL.SQL_Read_DataSet(idQuery, Nothing, False, False, False, False).Tables(0).Select(), StringDecoder.DecodeString("", 57465), "", False)
        Dim groupsQuery As String = StringDecoder.DecodeString("", 62810) & idList & StringDecoder.DecodeString("", 59026)
        Dim dsGroups As DataSet = JallaTo.modSQL.SQL_Read_DataSet(groupsQuery, Nothing, False, False, False, False)
        Dim groupRows() As DataRow = dsGroups.Tables(0).Select()
        ' An empty Select result has an upper bound of -1, so this test means at least one group
        ' row came back.
        If groupRows.GetUpperBound(0) >= 0 Then
            Dim childQuery As String = StringDecoder.DecodeString("", 60244) & idList & StringDecoder.DecodeString("", 59505)
            ' The child query is read once for all rows, and each new node then filters it in
            ' memory. A node gets a placeholder child only if it has matching rows there.
            Dim dsChildren As DataSet = JallaTo.modSQL.SQL_Read_DataSet(childQuery, Nothing, False, False, False, False)
            For Each groupRow As DataRow In groupRows
                Dim childNode As TreeNode = node.Nodes.Add(Convert.ToString(groupRow(StringDecoder.DecodeString("", 58281))), AppSettings.CleanValue(Convert.ToString(groupRow(StringDecoder.DecodeString("", 61316)))))
                If _accessCode.Contains(StringDecoder.DecodeString("", 60849) & childNode.Name & StringDecoder.DecodeString("", 60849)) Then
                    childNode.BackColor = SystemColors.MenuHighlight
                    childNode.ForeColor = Color.White
                End If
                If dsChildren.Tables(0).Select(StringDecoder.DecodeString("", 62319) & Convert.ToString(groupRow(StringDecoder.DecodeString("", 58281)))).GetUpperBound(0) >= 0 Then
                    childNode.Nodes.Add(Convert.ToString(groupRow(StringDecoder.DecodeString("", 58281))), StringDecoder.DecodeString("", 60743))
                End If
            Next
            ' This adds an extra marker node when the row count reaches RetryCount. For example,
            ' with RetryCount 50, 50 rows give an upper bound of 49, which is at least 49, so the
            ' node is added. With 49 rows the upper bound is 48 and nothing is added.
            If groupRows.GetUpperBound(0) >= AppSettings.RetryCount - 1 Then
                node.Nodes.Add(StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 58101) & CStr(AppSettings.RetryCount) & StringDecoder.DecodeString("", 59505))
            End If
            dsChildren = Nothing
        Else
            ' With no rows, a single informational node built from two formatted texts takes the
            ' place of children.
            node.Nodes.Add(StringDecoder.DecodeString("", 60944), AppSettings.FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 63461), StringDecoder.DecodeString("", 58361), "", "", ""))
        End If
        node.Expand()
        node.EnsureVisible()
        ' Resetting the flag only after node.Expand lets later user expansions load again.
        _isNewUser = False
    End Sub


#End Region
End Class
