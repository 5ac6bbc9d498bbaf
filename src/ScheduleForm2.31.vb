' Handles the form's tree interactions: picking items in GroupTree with quantities, marking nodes
' in FilterTree, opening context menus, and replacing the record's photo. GroupTree selections are
' tracked in several places that must stay in step. _sourceText holds each chosen node name
' wrapped in the decoded 60849 delimiter, and _editedText holds name-and-quantity entries.
' _loadedTable holds copies of the chosen item rows. FilterTree marks live in the delimited string
' _highlightKeys, and most paths enable SaveButton so the change can be saved.
Imports System.Drawing
Imports System.Windows.Forms
#If Not Exchange = "classic" Then
Imports Microsoft.Office.Interop
#End If
Imports System.ComponentModel
Imports System.Security.Permissions
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports JallaTo
Imports JallaTo.modMain

Partial Public Class ScheduleForm2
    Inherits Form


#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Acts as a toggle on a clicked GroupTree node: a node already in _sourceText is deselected,
    ''' and any other node is selected after stock and quantity checks. Each handled path clears the
    ''' tree selection and returns False. True comes back only when the name equals the decoded
    ''' 60944 value, or when the node has no row in _dataSet.Tables(0).
    ''' </summary>
    Private Function TryOpenNode(node As TreeNode) As Boolean
        ' Every branch below parses node.Name as an integer id, so it is meant to hold a row key.
        If node.Name <> StringDecoder.DecodeString("", 60944) Then
            _isChanged = True
            _selectedId = CInt(node.Name)
            SaveButton.Enabled = True

            ' A node found in the global groups table is a container, not a pickable item, so it
            ' is only expanded.
            If modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 63385) & node.Name).GetUpperBound(0) >= 0 Then
                If Not node.IsExpanded Then node.Expand()
                GroupTree.SelectedNode = Nothing
                Return False
            End If

            If IsNumeric(node.Name) Then
                ' ShouldSkipNode can veto the pick by returning False.
                If Not ShouldSkipNode(CInt(node.Name)) Then
                    GroupTree.SelectedNode = Nothing
                    Return False
                End If
            End If

            ' The name is wrapped in delimiters on both sides so that one id cannot match inside a
            ' longer one.
            If _sourceText.Contains(StringDecoder.DecodeString("", 60849) & node.Name & StringDecoder.DecodeString("", 60849)) Then
                Dim startPos As Integer
                Dim endPos As Integer
                Dim count As String
                Dim countLen As Integer
                Dim keyLen As Integer
                Dim rows As DataRow()
                Dim answer As DialogResult

                ' Replacing with a single delimiter, not an empty string, keeps the neighbouring
                ' entries wrapped on both sides.
                _sourceText = _sourceText.Replace(StringDecoder.DecodeString("", 60849) & node.Name & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 60849))
                ' InStr is 1-based and returns 0 when nothing is found, so the check below needs
                ' startPos > 0 and a separator after it.
                startPos = InStr(_editedText, StringDecoder.DecodeString("", 60849) & node.Name & StringDecoder.DecodeString("", 57386))
                endPos = InStr(startPos + 1, _editedText, StringDecoder.DecodeString("", 57386))
                count = StringDecoder.DecodeString("", 60944)
                If startPos > 0 And endPos > startPos Then
                    countLen = InStr(_editedText.Substring(endPos + 1), StringDecoder.DecodeString("", 60849))
                    If countLen > 0 Then
                        ' Substring is 0-based, so an InStr result of 5 (zero-based index 4) used
                        ' as a Substring start begins one character later, at index 5. The
                        ' extracted quantity is then stripped from the node caption along with its
                        ' decoration.
                        count = _editedText.Substring(endPos, countLen)
                        node.Text = node.Text.Replace(StringDecoder.DecodeString("", 60711) & count & StringDecoder.DecodeString("", 58796), "")
                    End If
                    keyLen = InStr(_editedText.Substring(startPos + 1), StringDecoder.DecodeString("", 60849))
                    ' Removes this node's whole name-and-quantity entry from _editedText and
                    ' leaves one delimiter in its place.
                    If keyLen > 0 Then _editedText = _editedText.Replace(StringDecoder.DecodeString("", 60849) & _editedText.Substring(startPos, keyLen) & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 60849))
                End If

                ' Only type-2 items with a recorded positive quantity ask the user before the
                ' quantity is written back.
                If Val(count) > 0 Then
                    rows = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 63385) & node.Name & "")
                    If rows.GetUpperBound(0) >= 0 Then
                        If CInt(rows(0)(StringDecoder.DecodeString("", 59036))) = 2 Then
                            answer = MessageBox.Show(StringDecoder.DecodeString("", 63185), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If answer = DialogResult.Yes Then
                                ' The default quantity value is swapped for the decoded 61084
                                ' value before it is built into the SQL text.
                                If count = StringDecoder.DecodeString("", 60944) Then count = StringDecoder.DecodeString("", 61084)
                                ' A failed write only shows a warning; the node is still
                                ' deselected locally.
                                If Not modSQL.SQL_Write_DataSet("", StringDecoder.DecodeString("", 62960) & count & StringDecoder.DecodeString("", 59463) & node.Name, Nothing, Nothing, False) Then MsgBox(StringDecoder.DecodeString("", 58736), MsgBoxStyle.Exclamation)
                            End If
                        End If
                    End If
                End If

                ' Restores the unselected look, keeping red text for nodes listed in
                ' _flaggedNodes.
                If Not _flaggedNodes.Contains(node.Name) Then
                    node.ForeColor = Color.Black
                Else
                    node.ForeColor = Color.Red
                End If
                node.BackColor = Color.White
                ' Image indexes above 2 are reset to 1 so the selected icon does not stay after
                ' deselection.
                If node.ImageIndex > 2 Then
                    node.ImageIndex = 1
                    node.SelectedImageIndex = 1
                End If

                ' Removes every copy of this item from _loadedTable, not just the first.
                For Each row As DataRow In _loadedTable.Select(StringDecoder.DecodeString("", 63385) & node.Name)
                    row.Delete()
                Next
                ' Refreshes the tools menu after the selection state changes.
                toolsMenu()
                Return False
            End If

            Dim itemRows As DataRow()
            ' New pick: the node must have a row in _dataSet.Tables(0), otherwise control falls
            ' through to the error path below.
            itemRows = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 63385) & node.Name & "")
            If itemRows.GetUpperBound(0) >= 0 Then
                Dim quantity As String
                Dim stockData As System.Data.DataSet
                Dim available As Integer
                Dim parentNode As TreeNode

                quantity = StringDecoder.DecodeString("", 60944)
                stockData = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 60153) & node.Name & "", Nothing, False, False, False, False)
                ' The first row's decoded 60432 column of a fresh SQL read gives the stock
                ' available for this id. Fewer than one unit refuses the pick.
                available = CInt(stockData.Tables(0).Rows(0)(StringDecoder.DecodeString("", 60432)))
                stockData = Nothing
                If available < 1 Then
                    MessageBox.Show(StringDecoder.DecodeString("", 60365), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    GroupTree.SelectedNode = Nothing
                    Return False
                End If

                ' Type-2 items are checked against stock. For example, with available = 5,
                ' entering 0 asks again, 7 shows the limit message and asks again, and 3 leaves
                ' the loop.
                If CInt(itemRows(0)(StringDecoder.DecodeString("", 59036))) = 2 Then
                    Try
                        Do
                            quantity = InputBox(StringDecoder.DecodeString("", 59367) & CStr(itemRows(0)(StringDecoder.DecodeString("", 61316))) & StringDecoder.DecodeString("", 57399) & CStr(available) & StringDecoder.DecodeString("", 61333), "", StringDecoder.DecodeString("", 61084))
                            ' Non-numeric input, including a cancelled InputBox, or the default
                            ' value abandons the pick.
                            If Not IsNumeric(quantity) Or quantity = StringDecoder.DecodeString("", 60944) Then
                                GroupTree.SelectedNode = Nothing
                                Return False
                            End If
                            If CDbl(quantity) < 1 Then Continue Do
                            ' Values below 2 are raised to the decoded 61084 value, and values
                            ' above 32000 are capped to the decoded 59697 value, before the stock
                            ' comparison.
                            If CDbl(quantity) < 2 Then quantity = StringDecoder.DecodeString("", 61084)
                            If CDbl(quantity) > 32000 Then quantity = StringDecoder.DecodeString("", 59697)
                            If Not CDbl(quantity) > available Then Exit Do
                            MessageBox.Show(StringDecoder.DecodeString("", 63461) & CStr(available) & StringDecoder.DecodeString("", 63328), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Loop
                        ' The chosen quantity is written to the database right away. A failed
                        ' write only warns, and the pick still goes ahead.
                        If Not modSQL.SQL_Write_DataSet("", StringDecoder.DecodeString("", 60100) & quantity & StringDecoder.DecodeString("", 59463) & node.Name, Nothing, Nothing, False) Then MsgBox(StringDecoder.DecodeString("", 59843), MsgBoxStyle.Exclamation)
                        stockData = Nothing
                    Catch ex As Exception
                        MsgBox(StringDecoder.DecodeString("", 59152) & Err.Description)
                        GroupTree.SelectedNode = Nothing
                        Return False
                    End Try
                Else
                    ' Other types are prompted only when their row's decoded 60432 column is above
                    ' 1. The same clamping applies, but there is no stock check.
                    If CInt(itemRows(0)(StringDecoder.DecodeString("", 60432))) > 1 Then
                        quantity = InputBox(StringDecoder.DecodeString("", 59367) & CStr(itemRows(0)(StringDecoder.DecodeString("", 61316))) & StringDecoder.DecodeString("", 62005), "", StringDecoder.DecodeString("", 61084))
                        If Not IsNumeric(quantity) Or quantity = StringDecoder.DecodeString("", 60944) Then
                            GroupTree.SelectedNode = Nothing
                            Return False
                        End If
                        If CDbl(quantity) < 2 Then quantity = StringDecoder.DecodeString("", 61084)
                        If CDbl(quantity) > 32000 Then quantity = StringDecoder.DecodeString("", 59697)
                    End If
                End If

                ' ApplyGroupColor decides whether the pick is recorded. When it returns False,
                ' nothing is added to the state strings or to _loadedTable.
                If ApplyGroupColor(node.Name) Then
                    _sourceText = _sourceText & StringDecoder.DecodeString("", 60849) & node.Name & StringDecoder.DecodeString("", 60849)
                    node.Text = CStr(itemRows(0)(StringDecoder.DecodeString("", 61316)))
                    If Val(quantity) > 0 Then
                        ' A positive quantity is shown on the caption and stored in _editedText,
                        ' in the same layout the deselect path above parses back out.
                        node.Text = node.Text & StringDecoder.DecodeString("", 63623) & quantity & StringDecoder.DecodeString("", 58796)
                        _editedText = _editedText & StringDecoder.DecodeString("", 60849) & node.Name & StringDecoder.DecodeString("", 57386) & quantity & StringDecoder.DecodeString("", 60849)
                    End If
                    ' Items listed in _addedItems are drawn red instead of the usual highlight.
                    If _addedItems.Contains(node.Name) Then
                        node.BackColor = Color.Red
                        node.ForeColor = Color.White
                    Else
                        node.ForeColor = Color.White
                        node.BackColor = SystemColors.MenuHighlight
                    End If
                    ' ImportRow adds a copy of the row, which the deselect path later removes by
                    ' id.
                    _loadedTable.ImportRow(itemRows(0))

                    ' Walks up to the root and also selects each ancestor that is neither a group
                    ' nor already in _sourceText. Each such ancestor needs its own row in
                    ' _dataSet, because itemRows(0) is read without a count check.
                    parentNode = node
                    Do While parentNode.Parent IsNot Nothing
                        If modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 63385) & parentNode.Parent.Name).GetUpperBound(0) < 0 Then
                            If Not _sourceText.Contains(StringDecoder.DecodeString("", 60849) & parentNode.Parent.Name & StringDecoder.DecodeString("", 60849)) Then
                                If ApplyGroupColor(parentNode.Parent.Name) Then
                                    _sourceText = _sourceText & StringDecoder.DecodeString("", 60849) & parentNode.Parent.Name & StringDecoder.DecodeString("", 60849)
                                    parentNode.Parent.ForeColor = Color.White
                                    parentNode.Parent.BackColor = SystemColors.MenuHighlight
                                    itemRows = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 63385) & parentNode.Parent.Name & "")
                                    _loadedTable.ImportRow(itemRows(0))
                                End If
                            End If
                        End If
                        parentNode = parentNode.Parent
                    Loop
                    toolsMenu()
                End If
                Return False
            End If

            ' The id has no row in _dataSet.Tables(0): after the message, the state strings are
            ' normalised.
            MsgBox(StringDecoder.DecodeString("", 62673), MsgBoxStyle.Critical)
            itemRows = Nothing
            ' Loops until InStr finds no more of the decoded 58359 sequence, since one Replace
            ' pass may not remove every occurrence.
            Do While InStr(_sourceText, StringDecoder.DecodeString("", 58359)) > 0
                _sourceText = _sourceText.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
            Loop
            Do While InStr(_editedText, StringDecoder.DecodeString("", 58359)) > 0
                _editedText = _editedText.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
            Loop
            GroupTree.SelectedNode = Nothing
        End If
        Return True
    End Function

    ''' <summary>
    ''' A right-click sets _selectedId for the context menu: a positive id for a node with a data
    ''' row, or a negative id for any other node. It is reset to 0 first, so an empty spot or a
    ''' missing _dataSet disables the item commands.
    ''' </summary>
    Private Sub OnTreeMouseUp(sender As Object, e As MouseEventArgs) Handles GroupTree.MouseUp
        _selectedId = 0
        If e.Button = MouseButtons.Right Then
            Dim node As TreeNode
            Dim rows As DataRow()

            node = GroupTree.GetNodeAt(e.X, e.Y)
            If node IsNot Nothing And _dataSet IsNot Nothing Then
                rows = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 63385) & node.Name & "")
                If rows.GetUpperBound(0) >= 0 Then
                    _selectedId = CInt(node.Name)
                Else
                    ' Negating the id keeps the node's number while marking it as having no data
                    ' row.
                    _selectedId = 0 - CInt(node.Name)
                    GroupTree.SelectedNode = Nothing
                End If
            Else
                ExportMenuItem2.Enabled = False
                DeleteMenuItem.Enabled = False
            End If

            ' Export and delete are offered only for real item rows.
            If _selectedId > 0 Then
                ExportMenuItem2.Enabled = True
                DeleteMenuItem.Enabled = True
            Else
                ExportMenuItem2.Enabled = False
                DeleteMenuItem.Enabled = False
            End If

            GroupTree.SelectedNode = Nothing
            GroupTree.Refresh()
            ' Converts the screen mouse position to form coordinates, with a small offset, so the
            ' menu opens beside the pointer.
            TreeContextMenu.Show(Me, MousePosition.X - Me.Left + 6, MousePosition.Y - Me.Top - 6)
        End If
    End Sub

    ''' <summary>
    ''' Runs after any FilterTree node collapses and resets SearchTextBox to text formatted by
    ''' AppSettings.FormatText from two decoded values.
    ''' </summary>
    Private Sub ShowSelectedNodeText(sender As Object, e As TreeViewEventArgs) Handles FilterTree.AfterCollapse
        SearchTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")
    End Sub

    ''' <summary>
    ''' Runs before a FilterTree node expands. Unless _allowCollapse is set, it collapses the whole
    ''' tree and loads the expanding node's children through LoadPageNodes starting at 0, so only
    ''' one branch is open at a time.
    ''' </summary>
    Private Sub OnBeforeCollapse(sender As Object, e As TreeViewCancelEventArgs) Handles FilterTree.BeforeExpand
        If Not _allowCollapse Then
            FilterTree.CollapseAll()
            LoadPageNodes(e.Node, 0)
        End If
    End Sub

    ''' <summary>
    ''' Turns a mouse click into a three-state mark instead of a selection: unmarked, then
    ''' highlighted, then red, then unmarked again. Nodes that match a row in _expensesDataSet skip
    ''' the marking and are selected normally.
    ''' </summary>
    Private Sub ToggleNodeMark(sender As Object, e As TreeViewCancelEventArgs) Handles FilterTree.BeforeSelect
        If e.Action = TreeViewAction.ByMouse Then
            _isNewEvent = True
            If _expensesDataSet.Tables(0).Select(StringDecoder.DecodeString("", 62319) & e.Node.Name).GetUpperBound(0) < 0 Then
                SaveButton.Enabled = True
                ' A plain delimited entry means highlighted. It is rewritten with the decoded
                ' 61649 prefix to become the red state.
                If _highlightKeys.Contains(StringDecoder.DecodeString("", 60849) & e.Node.Name & StringDecoder.DecodeString("", 60849)) Then
                    _highlightKeys = _highlightKeys.Replace(StringDecoder.DecodeString("", 60849) & e.Node.Name & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 61649) & e.Node.Name & StringDecoder.DecodeString("", 60849))
                    e.Node.ForeColor = Color.White
                    e.Node.BackColor = Color.Red
                    e.Cancel = True
                ElseIf _highlightKeys.Contains(StringDecoder.DecodeString("", 61649) & e.Node.Name & StringDecoder.DecodeString("", 60849)) Then
                    _highlightKeys = _highlightKeys.Replace(StringDecoder.DecodeString("", 61649) & e.Node.Name & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 60849))
                    e.Node.ForeColor = Color.Black
                    e.Node.BackColor = Color.White
                    e.Cancel = True
                Else
                    ' A node not in _highlightKeys is appended in plain form and shown as
                    ' highlighted.
                    _highlightKeys = _highlightKeys & StringDecoder.DecodeString("", 60849) & e.Node.Name & StringDecoder.DecodeString("", 60849)
                    e.Node.ForeColor = Color.White
                    e.Node.BackColor = SystemColors.MenuHighlight
                    e.Cancel = True
                End If
                FilterTree.SelectedNode = Nothing

                ' Loops until InStr finds no more of the decoded 58359 sequence, so the string has
                ' the same form _sourceText gets in TryOpenNode.
                Do While InStr(_highlightKeys, StringDecoder.DecodeString("", 58359)) > 0
                    _highlightKeys = _highlightKeys.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
                Loop

                ' When ClearMenuItem2 is checked, the tree is collapsed after every mark change.
                If ClearMenuItem2.Checked Then
                    CollapseTree(False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens MainForm2 as a modal dialog, seeded with the current image path, the id parsed from
    ''' IdTextBox and the shown image. The file number comes from CInt, so IdTextBox must hold a
    ''' number.
    ''' </summary>
    Private Sub ChoosePhoto(sender As Object, e As EventArgs) Handles ImagePicture.Click
        Dim photoDialog As MainForm2
        photoDialog = New MainForm2()
        photoDialog.ImagePath = ImagePicture.ImageLocation
        photoDialog.FileNumber = CInt(IdTextBox.Text)
        photoDialog.PreviewPictureBox.Image = ImagePicture.Image
        photoDialog.ShowDialog()
        ' Only a No result removes the photo, clearing both the picture and _imagePath and
        ' enabling Save. Any other result leaves the current image as it is.
        If photoDialog.DialogResult = DialogResult.No Then
            ImagePicture.Image = Nothing
            _imagePath = ""
            SaveButton.Enabled = True
        End If
        photoDialog.Dispose()
    End Sub

End Class
