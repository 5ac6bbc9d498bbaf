' Lets the user link skills to resources. On load, one grid lists the skills held by the resources
' in ResourceFilter and the other lists the resources holding skills in SkillFilter. Each grid row
' keeps the id in column 0 and the display name in column 1. AddButton_Click reads the selected
' rows of both grids and asks for confirmation. It then queues an insert into resource_skills_tb
' for each missing resource/skill pair and an update of each resource's skill_ids string, and
' sends the whole batch in one SQL_Write_DataSet call.
Imports JallaTo

Public Class SkillAssignmentForm

    Public Property StartDate() As Date
    Public Property EndDate() As Date

    ''' <summary>
    ''' Comma-separated resource ids read only when the form loads, so they must be set before
    ''' showing it; the skills grid lists skills linked to these resources.
    ''' </summary>
    Public Property ResourceFilter() As String = ""
    ''' <summary>
    ''' Comma-separated skill ids read only at load; the resources grid lists resources linked to
    ''' any of these skills.
    ''' </summary>
    Public Property SkillFilter() As String = ""

    Private Sub SkillAssignmentForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        fill_datagrid()

    End Sub

    Private Sub fill_datagrid()
        ' The old cursor is kept so it can be restored after the Try block, which also runs after
        ' an error because the Catch swallows it.
        Dim cursorOld As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try

            Dim strSQL As String
            Dim ds As DataSet

            ' Resetting both row counts keeps a reload from appending to earlier rows.
            SkillsGrid.RowCount = 0
            ResourcesGrid.RowCount = 0


            Dim intResourceCount As Integer = 0
            Dim intSkillCount As Integer = 0
            For Each strItem As String In ResourceFilter.Split(","c)
                If IsNumeric(strItem) = True Then
                    intResourceCount += 10
                End If
            Next


            ' The subquery on the link table yields each skill once even when several filtered
            ' resources hold it.
            strSQL = "SELECT skill_id, skill_name FROM skill_tb WHERE skill_id IN (SELECT skill_id FROM resource_skills_tb WHERE resource_id IN (" & AppSettings.JoinColumnValues(Nothing, Nothing, ResourceFilter, False) & ")) ORDER BY skill_name;"
            ds = SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)
            For Each rowT As DataRow In ds.Tables(0).Select()
                ' Each row is added by growing RowCount and then filling the new last row; ids are
                ' stored as strings and later tested with IsNumeric.
                SkillsGrid.RowCount += 1 : SkillsGrid(0, SkillsGrid.RowCount - 1).Value = CStr(rowT.Item("skill_id")) : SkillsGrid(1, SkillsGrid.RowCount - 1).Value = AppSettings.CleanValue(CStr(rowT.Item("skill_name")))
            Next

            ' DISTINCT is needed because the join returns one row per matching link, so a resource
            ' holding two filtered skills would otherwise be listed twice.
            strSQL = "SELECT DISTINCT resource_tb.resource_id, resource_tb.resource_name FROM resource_tb INNER JOIN resource_skills_tb ON resource_tb.resource_id = resource_skills_tb.resource_id WHERE resource_skills_tb.skill_id IN (" & AppSettings.JoinColumnValues(Nothing, Nothing, SkillFilter, False) & ") ORDER BY resource_tb.resource_name;"
            ds = SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)
            For Each rowT As DataRow In ds.Tables(0).Select()
                ResourcesGrid.RowCount += 1 : ResourcesGrid(0, ResourcesGrid.RowCount - 1).Value = CStr(rowT.Item("resource_id")) : ResourcesGrid(1, ResourcesGrid.RowCount - 1).Value = AppSettings.CleanValue(CStr(rowT.Item("resource_name")))
            Next


            ds = Nothing

            'DeSelect All
            ResourcesGrid.ClearSelection()
            ' Nothing starts selected, so Add acts only on rows the user picks.
            SkillsGrid.ClearSelection()

        Catch ex As Exception
            ' Err.Description reflects the exception just caught.
            MsgBox("Error Encountered: " & Err.Description)
        End Try
        System.Windows.Forms.Cursor.Current = cursorOld
    End Sub


    Public Sub New()


        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'SET SOME TEXT
        formatForm()

    End Sub
    ''' <summary>
    ''' Runs from the constructor after InitializeComponent, because the buttons it relabels do not
    ''' exist before that call.
    ''' </summary>
    Private Sub formatForm()

        Me.Text = AppSettings.FormatText("Select Resources", "[SELECT RESOURCES]", "", "", "")

        Me.CloseButton.Text = AppSettings.FormatText("Done", "[FINISH]", "", "", "")
        Me.AddButton.Text = AppSettings.FormatText("Add", "[ADD]", "", "", "")

    End Sub

    Private Sub AddButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim intResourceCount As Integer = 0
        Dim intSkillCount As Integer = 0

        ' A row counts only if it is selected and its id is numeric and above zero; the same test
        ' is repeated when building the statements, so the numbers in the prompt match what gets
        ' written.
        For Each rowT As DataGridViewRow In SkillsGrid.Rows
            If rowT.Selected = True Then
                If IsNumeric(rowT.Cells(0).Value) = True Then
                    If CInt(rowT.Cells(0).Value) > 0 Then
                        intSkillCount += 1
                    End If
                End If
            End If
        Next

        For Each rowT As DataGridViewRow In ResourcesGrid.Rows
            If rowT.Selected = True Then
                If IsNumeric(rowT.Cells(0).Value) = True Then
                    If CInt(rowT.Cells(0).Value) > 0 Then
                        intResourceCount += 1
                    End If
                End If
            End If
        Next

        ' Skills are checked first, so with nothing selected only the skill message appears.
        If intSkillCount = 0 Then
            MsgBox("Select at least one skill", MsgBoxStyle.Information)
        Else
            If intResourceCount = 0 Then
                MsgBox("Select at least one resource", MsgBoxStyle.Information)
            Else

                If MessageBox.Show("Are you sure you want to add " & intSkillCount & " selected skills to " & intResourceCount & " selected resources in the database?", "[ADD]", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    Dim SQL As String = ""
                    For Each rowT As DataGridViewRow In ResourcesGrid.Rows
                        If rowT.Selected = True Then
                            If IsNumeric(rowT.Cells(0).Value) = True Then
                                If CInt(rowT.Cells(0).Value) > 0 Then
                                    ' The list starts with a comma, e.g. ids 3 and 7 give ",3,7",
                                    ' and is handed to JoinColumnValues to form the IN list.
                                    SQL = SQL & "," & CStr(rowT.Cells(0).Value)
                                End If
                            End If
                        End If
                    Next


                    Dim skillids As String

                    Dim insertArr As ArrayList = New ArrayList

                    Dim rs As DataSet
                    Dim row As DataRow
                    skillids = ""
                    rs = SQL_Read_DataSet("SELECT * FROM resource_tb WHERE resource_id IN (" & AppSettings.JoinColumnValues(Nothing, Nothing, SQL, False) & ")", Nothing, False, False, False, False)

                    For Each row In rs.Tables(0).Select

                        skillids = row.Item("skill_ids")

                        For Each rowT1 As DataGridViewRow In SkillsGrid.Rows
                            If rowT1.Selected = True Then
                                If IsNumeric(rowT1.Cells(0).Value) = True Then
                                    If CInt(rowT1.Cells(0).Value) > 0 Then
                                        ' Matching includes both delimiters so id 2 is not found
                                        ' inside 12: with ",12," and selected skills 2 and 5, both
                                        ' are appended and get insert statements.
                                        If Not skillids.Contains("," & CStr(rowT1.Cells(0).Value) & ",") Then
                                            skillids = skillids & "," & CStr(rowT1.Cells(0).Value) & ","
                                            insertArr.Add("INSERT INTO resource_skills_tb (resource_skill_id, resource_id, skill_id) VALUES (NULL,'" & CStr(row.Item("resource_id")) & "','" & CStr(rowT1.Cells(0).Value) & "');")
                                        End If
                                    End If
                                End If
                            End If
                        Next

                        ' Appending ",id," after a trailing comma doubles it: ",2," plus 5 gives
                        ' ",2,,5,", which becomes ",2,5,".
                        skillids = skillids.Replace(",,", ",")

                        ' An update is queued for every resource read, even when none of its
                        ' skills changed.
                        insertArr.Add("UPDATE resource_tb SET skill_ids ='" & skillids & "' WHERE resource_id = " & CStr(row.Item("resource_id")))

                    Next
                    rs = Nothing


                    ' On failure the form stays open with its selections, so the user can try
                    ' again.
                    If SQL_Write_DataSet("", "", insertArr, Nothing, False) = False Then
                        MsgBox("Failure adding skills to resource database", MsgBoxStyle.Critical)
                    Else
                        Me.Close()
                    End If

                End If
            End If
        End If

    End Sub
End Class
