' The schedule filter (J12): what ScheduleFilterForm hands the views when its dialog closes
' (modSQL.Filter_Resource_SQL built from the chosen resource ids) and the filter file it saves.
' Hidden event types are checked only as far as the condition that BuildFilterSql builds (it then goes
' through AppSettings.ReplaceDateTokens, whose hidden date markers make it throw for any condition).
' Not covered: loading a filter file (its hidden section markers
' leave every line unread and end in a message box) and the dialog's Load (its trees come from a hidden
' DataTable.Select expression that ends in a message box).
<TestFixture>
Public Class FilterTests
    Inherits ProgramTextFiles

    Private _form As ScheduleFilterForm

    <SetUp>
    Public Sub CreateForm()
        _form = New ScheduleFilterForm()
        JallaTo.modSQL.FilterResourceList.Clear()
        JallaTo.modSQL.FilterEventList.Clear()
    End Sub

    <TearDown>
    Public Sub ClearFilter()
        _form.Dispose()
        JallaTo.modSQL.FilterResourceList.Clear()
        JallaTo.modSQL.FilterEventList.Clear()
        JallaTo.modSQL.Filter_Resource_SQL = ""
        JallaTo.modSQL.Filter_Event_SQL = ""
    End Sub

    ' Closes the dialog as the user does (its FormClosing handler applies or drops the chosen filter).
    Private Sub CloseDialog(ByVal result As DialogResult)
        _form.DialogResult = result
        Using guard As New ModalGuard
            GetType(ScheduleFilterForm).GetMethod("SaveLayoutOnClosing", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                .Invoke(_form, New Object() {_form, New FormClosingEventArgs(CloseReason.UserClosing, False)})
            Assert.AreEqual("", guard.Report, "a message box opened")
        End Using
    End Sub

    <Test, Timeout(60000)>
    Public Sub OkTurnsTheChosenResourcesIntoAnIdList()
        JallaTo.modSQL.FilterResourceList.AddRange({"3", "_G4", "0", "15"})
        CloseDialog(DialogResult.OK)
        Assert.AreEqual("3,15", JallaTo.modSQL.Filter_Resource_SQL)
        Assert.AreEqual("", JallaTo.modSQL.Filter_Event_SQL)
        CollectionAssert.AreEqual({"3", "_G4", "0", "15"}, JallaTo.modSQL.FilterResourceList)
    End Sub

    <Test, Timeout(60000)>
    Public Sub ClosingWithoutOkDropsTheChosenFilter()
        JallaTo.modSQL.FilterResourceList.Add("3")
        JallaTo.modSQL.FilterEventList.Add("4")
        CloseDialog(DialogResult.None)
        Assert.AreEqual(0, JallaTo.modSQL.FilterResourceList.Count + JallaTo.modSQL.FilterEventList.Count)
        Assert.AreEqual("", JallaTo.modSQL.Filter_Resource_SQL & JallaTo.modSQL.Filter_Event_SQL)
    End Sub

    <Test, Timeout(60000)>
    Public Sub SavedFilterFileHoldsTheChosenIds()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".flt")
        Try
            JallaTo.modSQL.FilterResourceList.AddRange({"3", "15"})
            JallaTo.modSQL.FilterEventList.Add("4")
            Using guard As New ModalGuard
                _form.SaveFile(file, True, True)
                Assert.AreEqual("", guard.Report, "a message box opened")
            End Using
            ' the section markers are hidden texts (empty lines here)
            CollectionAssert.AreEqual({"", "3", "15", "", "4"}, IO.File.ReadAllLines(file))
        Finally
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    ' The event types left out of the view become one bracketed condition of inequalities.
    <Test, Timeout(60000)>
    Public Sub HiddenEventTypesBecomeOneBracketedCondition()
        For Each hidden As String() In {New String() {"4", "7"}, New String() {"Holiday", "4", "7"}}   ' the holiday branch builds it alike
            JallaTo.modSQL.FilterEventList.Clear()
            JallaTo.modSQL.FilterEventList.AddRange(hidden)
            Try
                GetType(ScheduleFilterForm).GetMethod("BuildFilterSql", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(_form, Nothing)
            Catch ex As Reflection.TargetInvocationException When TypeOf ex.InnerException Is FormatException
            End Try
            Assert.AreEqual("AND (eventtype <> '4' AND eventtype <> '7')", JallaTo.modSQL.Filter_Event_SQL, hidden(0))
        Next
    End Sub

    ' A resource whose read returns no table (here its query is a hidden text and fails) leaves the next
    ' expanded resource to be filled in all the same (its stand-in child is cleared).
    <Test, Timeout(60000)>
    Public Sub ResourceThatReadsNoTableLetsTheNextOneExpand()
        TestDatabase.Create()
        Dim groups As DataTable = JallaTo.modSQL.Global_DataTable_Groups
        Try
            JallaTo.modSQL.Global_DataTable_Groups = New DataTable()
            JallaTo.modSQL.Global_DataTable_Groups.Columns.Add("GROUPID", GetType(Integer))
            Dim first As TreeNode = _form.ResourceTree.Nodes.Add("5", "Rooms"), second As TreeNode = _form.ResourceTree.Nodes.Add("6", "Vans")
            first.Nodes.Add("", "_G")
            second.Nodes.Add("", "_G")
            Using guard As New ModalGuard
                first.Expand()
                second.Expand()
                Assert.AreEqual("", guard.Report, "a message box opened")
            End Using
            Assert.AreEqual(0, second.Nodes.Count)
        Finally
            JallaTo.modSQL.Global_DataTable_Groups = groups
            TestDatabase.Drop()
        End Try
    End Sub

    ' The resource groups picker the filter dialog opens (SkillsFilterForm, ScheduleFilterForm.8:374) lists
    ' the groups from its plain SQL on resource_groups, and a group's resources when it is expanded.
    <Test, Timeout(60000)>
    Public Sub ResourceGroupsToFilterByAreListed()
        TestDatabase.Create()
        Try
            TestDatabase.Execute("INSERT INTO resource_groups (resource_group_ID, resource_group_name, event_Count) VALUES (3, 'Rooms', 2), (4, 'Vans', 1)")
            TestDatabase.Execute("INSERT INTO resources (ResourceID, Resource, resource_group_ID, resource_group_name) VALUES (1, 'Room A', 3, 'Rooms'), (2, 'Room B', 3, 'Rooms')")
            Using guard As New ModalGuard, picker As New SkillsFilterForm
                picker.FilterEvents = False
                picker.Show()
                Assert.AreEqual("", guard.Report, "a message box opened")
                CollectionAssert.AreEqual({"Rooms", "Vans"}, picker.SkillsTree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToList())
                Assert.AreEqual("3", picker.SkillsTree.Nodes(0).Name)
                ' an expanded group lists its resources by name
                picker.SkillsTree.Nodes(0).Expand()
                CollectionAssert.AreEquivalent({"Room A", "Room B"}, picker.SkillsTree.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToList())
                picker.Close()
            End Using
        Finally
            TestDatabase.Drop()
        End Try
    End Sub
End Class
