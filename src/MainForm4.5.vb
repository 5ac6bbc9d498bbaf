' Shows reminder classifications in a tree and the reminders attached to one event in a grid, both
' read through modSQL.SQL_Read_DataSet. LoadTree caches the classifications in _attachmentsData
' and gives each node a placeholder child so it can be expanded. Expanding a node makes
' PopulateNodes fill it with that classification's reminders, and it highlights those listed in
' _categoryList. LoadGridData caches the event's reminders in _cachedDataSet and appends an add
' row. OnGridCellClick either opens a menu or edits a reminder, then clears the cache after a save
' so the grid is queried again.
Imports JallaTo

Partial Public Class MainForm4
    Inherits Form

    Private Sub DisplayDetails(details As String)
        Dim source As String = details & Chr(5)
        Dim parts() As String
        parts = source.Split(",")
        ' At least 16 comma-separated fields are needed (upper bound 15), though only the first
        ' ten are shown. For example, a string with exactly 10 fields has upper bound 9 and falls
        ' into the fixed values below.
        If parts.GetUpperBound(0) >= 15 Then
            DescriptionLabel2.Text = parts(0) & Chr(5)
            DetailLabel2.Text = parts(1) & Chr(5)
            DetailLabel3.Text = parts(2) & Chr(5)
            DetailLabel4.Text = parts(3) & Chr(5)
            DetailLabel5.Text = parts(4) & Chr(5)
            DetailLabel6.Text = parts(5) & Chr(5)
            CaptionLabel2.Text = parts(6) & Chr(5)
            DetailLabel8.Text = parts(7) & Chr(5)
            DetailLabel9.Text = parts(8) & Chr(5)
            CountLabel2.Text = parts(9) & Chr(5)
        Else
            DescriptionLabel2.Text = Chr(4)
            DetailLabel2.Text = Chr(0)
            DetailLabel3.Text = Chr(39)
            DetailLabel4.Text = Chr(50)
            DetailLabel5.Text = Chr(51)
            DetailLabel6.Text = Chr(52)
            CaptionLabel2.Text = Chr(53)
            DetailLabel8.Text = Chr(54)
            DetailLabel9.Text = Chr(55)
            CountLabel2.Text = Chr(56)
        End If
    End Sub

    Private Sub LoadTree()
        ' Classifications are queried only when no cached set exists, and only then is _isLoading2
        ' cleared. Later calls rebuild the tree from the same cached rows.
        If _attachmentsData Is Nothing Then _isLoading2 = False : _attachmentsData = modSQL.SQL_Read_DataSet("SELECT ClassificationID, ClassificationName, MinutesBetweenSMSReminders FROM tblReminder_Classification ORDER BY ClassificationName ASC", Nothing, True, False, False, False)
        ' If no table came back, the method exits before the tree is cleared, so the old nodes
        ' stay.
        If _attachmentsData.Tables.Count = 0 Then MessageBox.Show("Cannot refresh reminder classifications." & Chr(13) & "Your operator's database exists, but is missing necessary modules." & Chr(13) & "No operator selected.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub

        Try
            GroupTree.Nodes.Clear()
            GroupTree.Visible = False
            Dim row As DataRow
            Dim node As TreeNode
            For Each row In _attachmentsData.Tables(0).Select("", "ClassificationName")
                ' The node key is ClassificationID. PopulateNodes compares this key (the node's
                ' Name) with the reminders' ClassificationID.
                node = GroupTree.Nodes.Add(row("ClassificationID"), row("ClassificationName"))
                ' The placeholder child keyed "x" gives the node an expand button before any
                ' reminders are loaded. PopulateNodes removes it with Nodes.Clear.
                node.Nodes.Add("x", AppSettings.FormatText("Refresh", "Reminders", "", "", "") & StringDecoder.DecodeString("", 63706))
            Next
        Catch ex As Exception
            MsgBox("Cannot refresh reminder classifications." & Chr(13) & Err.Description)
        End Try
        GroupTree.Visible = True
    End Sub

    Private Sub PopulateNodes(parentNode As TreeNode, Optional classificationId As Integer = 0)
        If parentNode Is Nothing Then
            Dim candidate As TreeNode
            For Each candidate In GroupTree.Nodes
                ' When no node is passed, the classification is found by key. With the default id
                ' 0, only a node keyed "0" matches; otherwise the method exits below.
                If candidate.Name = CStr(classificationId) Then parentNode = candidate : Exit For
            Next
        End If
        If parentNode Is Nothing Then Exit Sub
        _isLoading = True ' This will freeze reminder classifications from expanding

        Dim timingList As New ArrayList ' The classification timing list (must be more than 2 in length)
        Dim typeList As New ArrayList ' The classification type list (must be more than 2 in length)
        Dim lastNode As TreeNode ' The most recently added reminder node

        ' Each entry of _categoryList longer than two characters must hold a reminder id, then
        ' Chr(5), then a label. For example, "12" & Chr(5) & "SMS" gives InStr 3, Substring(0, 2)
        ' = "12" and Substring(3) = "SMS". The two lists stay parallel by index.
        For Each entry As String In _categoryList.Split(",")
            If Len(entry) > 2 Then
                timingList.Add(entry.Substring(0, InStr(entry, Chr(5)) - 1))
                typeList.Add(entry.Substring(InStr(entry, Chr(5))))
            End If
        Next

        parentNode.Nodes.Clear()
        lastNode = Nothing
        ' All reminders are read on every expand and filtered here by comparing ClassificationID
        ' with the parent node's key.
        Dim reminders As DataSet = modSQL.SQL_Read_DataSet("SELECT * FROM tblReminder ORDER BY ReminderDescription", Nothing, False, False, False, False)
        Dim count As Integer = 0

        For Each row As DataRow In reminders.Tables(0).Select("", "ReminderDescription")
            If CStr(row("ClassificationID")) = parentNode.Name Then
                lastNode = parentNode.Nodes.Add(row("ReminderID"), row("ReminderDescription"))
                ' A listed reminder gets its label appended in parentheses and is highlighted.
                ' IndexOf returns the first match, so for a duplicated id the first label wins.
                If timingList.Contains(CStr(row("ReminderID"))) Then
                    With lastNode
                        .Text &= " (" & CStr(typeList.Item(timingList.IndexOf(CStr(row("ReminderID"))))) & ")"
                        .BackColor = SystemColors.MenuHighlight : .ForeColor = Color.White
                    End With
                End If
            End If
        Next

        ' Expand raises BeforeExpand again. _isLoading is still True at that point, so the handler
        ' skips it, and the flag is reset only afterwards.
        parentNode.Expand() : parentNode.EnsureVisible() : _isLoading = False
    End Sub

    Private Sub TreeBeforeCollapse(sender As Object, e As TreeViewCancelEventArgs) Handles GroupTree.BeforeExpand
        ' On a user expand, every node is collapsed first so only the refilled classification
        ' stays open. Its children are then reloaded from the database.
        If _isLoading = False Then GroupTree.CollapseAll() : PopulateNodes(e.Node, 0)
    End Sub

    Private Sub LoadGridData()
        With DocsGrid.Rows
            .Clear()
            ' The grid stays empty unless the id box holds a positive number.
            If IsNumeric(IdTextBox.Text) AndAlso Convert.ToInt32(IdTextBox.Text) > 0 Then
                Try
                    Dim row As DataRow, rows() As DataRow
                    Dim description As String = ""

                    ' The event id is built into the query, so the cached set only fits the
                    ' current id. It must be set to Nothing when the id changes or after an edit,
                    ' as OnGridCellClick does after a save.
                    If _cachedDataSet Is Nothing Then _cachedDataSet = modSQL.SQL_Read_DataSet("SELECT ct1.EventID, ct1.ReminderDateTime, ct2.ReminderDescription, ct1.SubscriberID, ct1.ReminderID, ct3.ClassificationName, ct2.PermitNoEdit FROM tblReminder_Control AS ct1, tblReminder AS ct2, tblReminder_Classification AS ct3 WHERE ct1.EventID = " & Convert.ToInt32(IdTextBox.Text) & " AND ct1.ReminderID = ct2.ReminderID AND ct2.ClassificationID = ct3.ClassificationID", Nothing, True, False, False, False)
                    ' Exiting here leaves the grid cleared and without the add row.
                    If _cachedDataSet.Tables.Count = 0 Then MessageBox.Show("Cannot refresh the reminder list." & Chr(13) & "Your operator's database exists, but is missing necessary modules." & Chr(13) & "No operator selected.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
                    rows = _cachedDataSet.Tables(0).Select("", "")

                    If (rows.GetUpperBound(0) >= 0) Then
                        DocsGrid.ColumnHeadersVisible = True
                        ' Columns are filled as 0 ReminderID, 1 description, 2 subscriber and 3
                        ' short date, with the newest reminder first.
                        For Each row In _cachedDataSet.Tables(0).Select("EventID = " & IdTextBox.Text & "", "ReminderDateTime DESC")
                            DocsGrid.Rows.Add()
                            DocsGrid(0, DocsGrid.Rows.Count - 1).Value = Convert.ToString(row("ReminderID"))
                            DocsGrid(2, DocsGrid.Rows.Count - 1).Value = Convert.ToString(row("subscriberid"))
                            DocsGrid(3, DocsGrid.Rows.Count - 1).Value = FormatDateTime(CDate(Convert.ToString(row("ReminderDateTime"))), DateFormat.ShortDate)
                            description = Convert.ToString(row("ReminderDescription"))
                            ' A PermitNoEdit value of "T" prefixes the description with Chr(4). An
                            ' empty description is replaced by Chr(57).
                            If CStr(row("permitnoedit")) = "T" Then description = Chr(4) & description
                            If Len(description) = 0 Then description = Chr(57)
                            DocsGrid(1, DocsGrid.Rows.Count - 1).Value = description
                        Next
                    End If

                    ' A grey row with id 0 is always added last. OnGridCellClick treats id 0 as a
                    ' request to open the context menu.
                    .Add()
                    DocsGrid(0, DocsGrid.Rows.Count - 1).Value = 0
                    DocsGrid(1, DocsGrid.Rows.Count - 1).Value = Chr(20)
                    DocsGrid(2, DocsGrid.Rows.Count - 1).Value = ""
                    DocsGrid.Rows(DocsGrid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Gray
                    ' Rows(0) exists here because the add row was just added.
                    DocsGrid.Rows(0).Selected = False

                    ' A count of one means only the add row exists, so the subscriber column and
                    ' the headers are hidden.
                    If DocsGrid.Rows.Count = 1 Then DocsGrid.Columns(2).Visible = False : DocsGrid.ColumnHeadersVisible = False Else DocsGrid.Columns(2).Visible = True

                Catch
                    ' On any failure, a row showing the error text in column 1 is added in place
                    ' of the list.
                    .Add()
                    DocsGrid(1, DocsGrid.Rows.Count - 1).Value = Err.Description
                Finally
                End Try
            End If
        End With
    End Sub

    Private Sub OnGridCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DocsGrid.CellClick
        If e.RowIndex >= 0 Then
            ' Reminders can only be added or edited once the id box holds a number greater than
            ' zero.
            If IsNumeric(IdTextBox.Text) Then
                If CInt(IdTextBox.Text) <= 0 Then MsgBox("You must save the appointment before you may add reminders.", MsgBoxStyle.Information) : Exit Sub
            Else
                MsgBox("You must save the appointment before you may add reminders.", MsgBoxStyle.Information) : Exit Sub
            End If

            If IsNumeric(Convert.ToInt32(DocsGrid.CurrentRow.Cells(0).Value)) Then
                If Convert.ToInt32(DocsGrid.CurrentRow.Cells(0).Value) = 0 Then
                    ' The menu is placed near the mouse, converted to form coordinates by
                    ' subtracting the form's Left and Top and shifted 6 right and 5 up.
                    GridContextMenu.Show(Me, MousePosition.X - Me.Left + 6, MousePosition.Y - Me.Top - 5)
                ElseIf Convert.ToInt32(DocsGrid.CurrentRow.Cells(0).Value) > 0 Then
                    Try
                        Dim editor As New EntryEditorForm()
                        editor.ParentId = -2
                        editor.EntryId = CInt(DocsGrid.CurrentRow.Cells(0).Value)
                        editor.FileNumber = CInt(IdTextBox.Text)
                        editor.ShowDialog()
                        ' The cache is cleared only after a save, so LoadGridData queries again.
                        ' Otherwise it redraws from the cached rows.
                        If editor.IsSaved = True Then _cachedDataSet = Nothing
                        editor.Dispose() : LoadGridData()
                    Catch
                        ' The message is built from decoded texts followed by the error
                        ' description.
                        MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59493), StringDecoder.DecodeString("", 61219), "", "", "") & StringDecoder.DecodeString("", 59121) & Err.Description, MsgBoxStyle.Exclamation)
                    End Try
                End If
            End If
        End If
    End Sub
End Class
