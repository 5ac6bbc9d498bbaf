' Lets the user build a filter by picking individual resources out of a tree of resource groups,
' then turns that pick into a list of group names when the form is closed. The load handler fills
' the top level with groups, each with a placeholder child so it can be expanded. Expanding a
' group clears its children and refills them from the resources table. Mouse clicks on resource
' nodes toggle them in the shared selectedFilter string instead of selecting them. The close
' button either keeps that string or rebuilds the event or resource filter list in modSQL.
Imports System.Data.Sql
Imports MySql.Data.MySqlClient
Imports JallaTo

Public Class SkillsFilterForm
    Private currentFilter As String = ""   'Current skills filter
    Private filterEventsValue As Boolean
    Private useFilterValue As Boolean
    ''' <summary>
    ''' Comma-delimited list of picked resource names, kept wrapped in commas, e.g. ",5,7,", so that
    ''' Contains and Replace can match a whole entry by searching for ",name,".
    ''' </summary>
    Dim selectedFilter As String = ""
    Private resourceGroups As DataSet
    ''' <summary>
    ''' Set while LoadResources is filling a node, so that its own Expand call does not re-enter the
    ''' BeforeExpand handler.
    ''' </summary>
    Private isLoadingNodes As Boolean

#Region " Menu Item Procedures "
    Public Property UseFilter() As Boolean
        Get
            Return useFilterValue
        End Get
        Set(ByVal Value As Boolean)
            useFilterValue = Value
        End Set
    End Property

    Public Property FilterEvents() As Boolean
        Get
            Return filterEventsValue
        End Get
        Set(ByVal Value As Boolean)
            filterEventsValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the raw selectedFilter string, so a caller that sets it must keep the same
    ''' comma-wrapped format.
    ''' </summary>
    Public Property SkillFilter() As String
        Get
            Return selectedFilter
        End Get
        Set(ByVal Value As String)
            selectedFilter = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs only while resourceGroups is Nothing, so the tree is built once per form instance, and
    ''' later loads keep the existing nodes.
    ''' </summary>
    Private Sub LoadResourceGroups()

        'load skill tree view
        If resourceGroups Is Nothing Then

            Dim nodeParent As TreeNode
            Dim dsResourceTypes As DataSet

            'load skill tree view
            Try
                With Me.SkillsTree.Nodes
                    .Clear()
                    Me.SkillsTree.Visible = False 'reduce flashing

                    'read resource groups
                    resourceGroups = SQL_Read_DataSet("SELECT* FROM resource_groups;", Nothing, False, False, False, False)
                    dsResourceTypes = SQL_Read_DataSet("SELECT* FROM resources;", Nothing, False, False, False, False)

                    Dim dr As DataRow
                    ' Each group node is keyed by its ID, which BeforeSelect and LoadResources
                    ' later match against.
                    For Each dr In resourceGroups.Tables(0).Select("", "resource_group_name")
                        nodeParent = SkillsTree.Nodes.Add(CStr(dr("resource_group_ID")), CStr(dr("resource_group_name")))
                        ' Placeholder child with an empty key that gives the group an expand
                        ' glyph; LoadResources clears it on first expand.
                        nodeParent.Nodes.Add("", AppSettings.FormatText("expand resources", "(expand resources", "", "", "") & " ...)")
                    Next
                End With
            Catch ex As Exception
                MsgBox("ERR: " & Err.Description)
            End Try
            ' Placed after the Try so the tree is shown again even when loading failed.
            Me.SkillsTree.Visible = True  'allow control to repaint
        End If

    End Sub
    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Dim dr() As DataRow
        Dim drSkill As DataRow
        Dim dsSkills As DataSet
        Dim iCount As Integer
        Dim isSkill As String
        Dim arrTemp() As String
        ' With UseFilter set, the string is only copied and the modSQL lists are left untouched.
        If useFilterValue Then
            currentFilter = selectedFilter
            Exit Sub
        End If
        ' Only the list chosen by FilterEvents is cleared and refilled below; the other keeps its
        ' contents.
        If filterEventsValue = True Then modSQL.FilterEventList.Clear() Else modSQL.FilterResourceList.Clear()

        dsSkills = SQL_Read_DataSet("SELECT * FROM resource_groups WHERE resource_group_ID IN (" & AppSettings.JoinColumnValues(Nothing, Nothing, selectedFilter, False) & ") ORDER BY `resource_group_ID` ASC;", Nothing, False, False, False, False)
        iCount = 0
        'get the item skill count
        arrTemp = selectedFilter.Split(","c)
        For Each isSkill In arrTemp
            If IsNumeric(isSkill) Then
                If CInt(isSkill) > 0 Then
                    iCount = iCount + 1
                End If
            End If
        Next
        If iCount > 0 Then  'only go through active skills list
            dr = dsSkills.Tables(0).Select()
            For Each drSkill In dr
                ' A group is kept when its event_Count reaches the number of picks, or for any
                ' returned group when the "some" checkbox is ticked.
                If CInt(drSkill("event_Count")) >= iCount Or FilterSomeCheckBox.Checked = True Then
                    If filterEventsValue = True Then
                        ' Contains guards against adding the same group name twice.
                        If (modSQL.FilterEventList.Contains(CStr(drSkill("resource_group_name")))) = False Then
                            modSQL.FilterEventList.Add(CStr(drSkill("resource_group_name")))
                        End If
                    Else
                        If (modSQL.FilterResourceList.Contains(CStr(drSkill("resource_group_name")))) = False Then
                            modSQL.FilterResourceList.Add(CStr(drSkill("resource_group_name")))
                        End If
                    End If
                End If
            Next
        End If
    End Sub
#End Region
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.TranslateCaptions()
    End Sub
    Private Sub TranslateCaptions()

        Me.CloseButton.Text = AppSettings.FormatText("OK", "OK", "", "", "")
        ' Translate titles.
        Me.Text = AppSettings.FormatText("Permitted Resource Groups", "Resource Group Permissions", "", "", "")

    End Sub
    Private Sub SkillsFilterForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.LoadResourceGroups()
    End Sub


    ' Private sub to handle the resource group node expand
    Private Sub SkillsTree_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles SkillsTree.BeforeExpand
        ' Expand calls made from inside LoadResources are ignored here.
        If Me.isLoadingNodes = False Then

            'make sure tree is collapsed
            Me.SkillsTree.CollapseAll()

            'load the resources of the node
            Me.LoadResources(e.Node, 0)
        End If

    End Sub
    Private Sub SkillsTree_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles SkillsTree.BeforeSelect

        ' Only mouse clicks toggle the filter; keyboard or code selection passes through
        ' unchanged.
        If e.Action = TreeViewAction.ByMouse Then
            Dim dr() As DataRow = resourceGroups.Tables(0).Select("resource_group_ID = " & e.Node.Name)

            ' No matching group row means the clicked node is a resource, not a group.
            If dr.GetUpperBound(0) < 0 Then   ' not a resource group node
                If selectedFilter.Contains("," & e.Node.Name & ",") Then
                    'remove this skill from the filter
                    selectedFilter = selectedFilter.Replace("," & e.Node.Name & ",", ",")
                    e.Node.ForeColor = Color.Black
                    e.Node.BackColor = Color.White
                    ' Cancelling keeps the node unselected, so only its colours show that it is
                    ' picked.
                    e.Cancel = True
                Else
                    'add this resource to the filter
                    selectedFilter = selectedFilter & "," & e.Node.Name & ","
                    e.Node.ForeColor = Color.White
                    e.Node.BackColor = SystemColors.MenuHighlight
                    e.Cancel = True
                End If
                'deselect the node
                SkillsTree.SelectedNode = Nothing
                'remove any double commas
                Do While InStr(selectedFilter, ",,") > 0
                    selectedFilter = selectedFilter.Replace(",,", ",")
                Loop
            End If
        End If
    End Sub

    ''' <summary>
    ''' With no parentNode, the top-level node whose key equals groupId is used; if none matches,
    ''' nothing happens.
    ''' </summary>
    Private Sub LoadResources(ByVal parentNode As TreeNode, Optional ByVal groupId As Integer = 0)
        Dim dsSkill As DataSet
        Dim treeNodeResourceGroup As TreeNode
        Dim drResourceGroup As DataRow
        Dim nodeResource As TreeNode

        If parentNode Is Nothing Then
            For Each nodeResource In SkillsTree.Nodes
                If nodeResource.Name = CStr(groupId) Then
                    parentNode = nodeResource
                    Exit For
                End If
            Next
        End If
        If parentNode Is Nothing = False Then
            Me.isLoadingNodes = True
            ' Clearing removes the placeholder, or the children loaded earlier, before the list is
            ' read again.
            parentNode.Nodes.Clear()

            'read resources
            dsSkill = SQL_Read_DataSet("SELECT* FROM resources;", Nothing, False, False, False, False)
            'get resources for the resource group

            For Each drResourceGroup In dsSkill.Tables(0).Select("", "resource_group_name")
                ' The full resources table is read on every expand and filtered here by group ID.
                If CStr(drResourceGroup("resource_group_ID")) = parentNode.Name Then
                    treeNodeResourceGroup = parentNode.Nodes.Add(CStr(drResourceGroup("resource")), CStr(drResourceGroup("resource")))
                    ' Picks made before the group was collapsed are shown as highlighted again.
                    If selectedFilter.Contains("," & treeNodeResourceGroup.Name & ",") Then
                        'this node is already selected
                        treeNodeResourceGroup.BackColor = SystemColors.MenuHighlight
                        treeNodeResourceGroup.ForeColor = Color.White
                    End If
                End If
            Next
            ' This Expand would re-enter BeforeExpand if isLoadingNodes were not set.
            parentNode.Expand()
            parentNode.EnsureVisible()
            Me.isLoadingNodes = False
        End If

    End Sub

End Class
