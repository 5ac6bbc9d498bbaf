' Handles the events of an options form: ten digit-only text boxes, two colour swatches, a page
' tree edited by drag-and-drop, and a pair of page-range spinners. Almost every edit enables
' ApplyButton so the form knows there are unsaved changes. The colour handlers share one IniFile
' key, so custom colours picked in either dialog persist across both. Tree nodes are named by
' numeric IDs matching the BuID column of the first table in _dataSet. A drop rewrites BuParent in
' that table, and AssignNodeNumbers plus LoadTree then rebuild the tree from the data, while
' _isLoading suppresses repopulation during a load.
Partial Public Class OptionsForm2
    Inherits System.Windows.Forms.Form

    Private Sub ValidateKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Label1Text.KeyPress, Label2Text.KeyPress, Label3Text.KeyPress, Label4Text.KeyPress, Label5Text.KeyPress, Label6Text.KeyPress, Label7Text.KeyPress, Label8Text.KeyPress, Label9Text.KeyPress, Label10Text.KeyPress
        ' InStr returns 0 when the key is not a digit, and character code 8 (backspace) is let
        ' through so entries can still be deleted; setting Handled drops any other keystroke.
        If InStr(1, "0123456789", e.KeyChar) <= 0 And (Convert.ToInt32(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any edit in the ten boxes marks the form as changed.
    ''' </summary>
    Private Sub EnableApplyOnChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1Text.TextChanged, Label2Text.TextChanged, Label3Text.TextChanged, Label4Text.TextChanged, Label5Text.TextChanged, Label6Text.TextChanged, Label7Text.TextChanged, Label8Text.TextChanged, Label9Text.TextChanged, Label10Text.TextChanged
        ApplyButton.Enabled = True
    End Sub

    Private Sub EnableApplyOnEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles IsDefaultCheck.CheckedChanged
        ApplyButton.Enabled = True
    End Sub

    Private Sub ChooseForeColor(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForeColorSwatch.Click
        Dim mk As IniFile
        mk = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        ' Custom colours are kept under section "common", key "custommas", as comma-separated
        ' integers; the empty default means none have been stored yet.
        Dim customMasOld As String = Convert.ToString(mk.ReadString("common", "custommas", ""))
        Dim customMas() As String
        Dim customColors() As Integer
        Try
            If Len(customMasOld) > 0 Then
                ' The saved string already ends in a comma, so the split yields empty tail
                ' entries, which the loop turns into white. Fewer than 16 parts makes indexing
                ' throw, the catch shows a message, and the dialog keeps its own custom colours.
                customMas = CStr(customMasOld & ",").Split(",")
                ReDim customColors(16)
                For w As Int16 = 0 To 15
                    If IsNumeric(customMas(w)) Then
                        customColors(w) = CInt(customMas(w))
                    Else
                        customColors(w) = &HFFFFFF
                    End If
                Next
                Me.ColorPicker.CustomColors = customColors
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 59003) & Err.Description)
        End Try
        Me.ColorPicker.AnyColor = True
        ' The result of ShowDialog is not checked, so its Color is applied either way; presetting
        ' it to the current colour means a cancel leaves the preview unchanged.
        Me.ColorPicker.Color = Me.ContentBox.ForeColor
        Me.ColorPicker.ShowDialog()
        Me.ContentBox.ForeColor = Me.ColorPicker.Color
        Me.ForeColorSwatch.BackColor = Me.ColorPicker.Color
        Me.ApplyButton.Enabled = True
        customMasOld = ""
        ' Rebuilds the 16 custom colours as "value," pairs and writes them back for the next open
        ' of either swatch.
        For w As Int16 = 0 To 15
            customMasOld &= Me.ColorPicker.CustomColors(w) & ","
        Next
        mk.WriteString("common", "custommas", customMasOld)
        mk = Nothing
        Me.ColorPicker.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as ChooseForeColor but for the background, reading and writing the same INI key.
    ''' </summary>
    Private Sub ChooseBackColor(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackColorSwatch.Click
        Dim mk As IniFile
        mk = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        Dim customMasOld As String = Convert.ToString(mk.ReadString("common", "custommas", ""))
        Dim customMas() As String
        Dim customColors() As Integer
        Try
            If Len(customMasOld) > 0 Then
                customMas = CStr(customMasOld & ",").Split(",")
                ReDim customColors(16)
                For w As Int16 = 0 To 15
                    If IsNumeric(customMas(w)) Then
                        customColors(w) = CInt(customMas(w))
                    Else
                        customColors(w) = &HFFFFFF
                    End If
                Next
                Me.ColorPicker.CustomColors = customColors
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 59003) & Err.Description)
        End Try
        Me.ColorPicker.AnyColor = True
        Me.ColorPicker.Color = Me.ContentBox.BackColor()
        Me.ColorPicker.ShowDialog()
        Me.ContentBox.BackColor = Me.ColorPicker.Color
        Me.BackColorSwatch.BackColor = Me.ColorPicker.Color
        Me.ApplyButton.Enabled = True
        customMasOld = ""
        For w As Int16 = 0 To 15
            customMasOld &= Me.ColorPicker.CustomColors(w) & ","
        Next
        mk.WriteString("common", "custommas", customMasOld)
        mk = Nothing
        Me.ColorPicker.Dispose()
    End Sub

    Private Sub ToggleNodeImage(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles PageTree.AfterCollapse
        ' Index 2 is the open icon and 0 the closed one; SelectedImageIndex is set too so a
        ' selected node shows the same icon.
        If e.Node.ImageIndex = 2 Then
            With e.Node
                .ImageIndex = 0
                e.Node.SelectedImageIndex = 0
            End With
        End If
    End Sub

    Private Sub MarkNodeAsOpen(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles PageTree.AfterExpand
        If Not e.Node Is Nothing Then
            If e.Node.ImageIndex = 0 Then
                e.Node.ImageIndex = 2
                e.Node.SelectedImageIndex = 2
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on BeforeExpand and refills the node's children each time it opens, except while the
    ''' tree is being loaded.
    ''' </summary>
    Private Sub OnTreeBeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles PageTree.BeforeExpand
        If Not _isLoading Then
            Me.PopulateNodes(e.Node, 0)
        End If
    End Sub

    Private Sub OnTreeDragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PageTree.DragDrop
        ApplyButton.Enabled = True
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
            Dim targetNode As TreeNode
            ' Drop coordinates arrive in screen space and must be converted to the tree's client
            ' space for GetNodeAt.
            targetNode = Me.PageTree.GetNodeAt(Me.PageTree.PointToClient(New Point(e.X, e.Y)))
            Dim draggedNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
            If targetNode Is Nothing Then
                ' A drop on empty space falls back to the node at client point (1,1), the first
                ' visible row.
                targetNode = Me.PageTree.GetNodeAt(New Point(1, 1))
            End If
            ' Blocks dropping a node into its own subtree; a drop onto the node itself is caught
            ' separately by Equals below.
            If Me.IsInSubtree(targetNode, draggedNode.Name) = False Then
                If Not targetNode.Equals(draggedNode) Then
                    ' Node names are numeric IDs, and only non-negative ones are accepted as
                    ' targets.
                    If CLng(targetNode.Name) >= 0 Then
                        targetNode.Nodes.Add(CType(draggedNode.Clone(), TreeNode))
                        targetNode.Expand()
                        ' Reparenting is recorded in the data row whose BuID equals the dragged
                        ' node's name, because the final LoadTree rebuilds the tree from that
                        ' table.
                        Dim dr() As DataRow = Me._dataSet.Tables(0).Select("BuID=" & draggedNode.Name)
                        If dr.GetUpperBound(0) >= 0 Then
                            dr(0).Item("BuParent") = targetNode.Name
                        End If
                        ' Under a real parent the old copy is hidden by collapsing that parent; at
                        ' top level (parent named "0") it is removed directly.
                        If draggedNode.Parent.Name <> "0" Then
                            draggedNode.Parent.Collapse()
                        Else
                            draggedNode.Remove()
                        End If
                    End If
                End If
                Me.PopulateNodes(targetNode.Parent, 0)
            Else
                MsgBox(StringDecoder.DecodeString("", 57885), MsgBoxStyle.Critical)
            End If
        End If
        ' Renumbering and reloading run after every drop, even one without a TreeNode payload.
        Me.AssignNodeNumbers(Nothing)
        Me.LoadTree()
    End Sub

    ''' <summary>
    ''' Walks the ancestors of node and stops at the root named "0". Example: target C under B under
    ''' A under root: B and A are compared with nodeName, and the root is not.
    ''' </summary>
    Private Function IsInSubtree(ByVal node As TreeNode, ByVal nodeName As String) As Boolean
        If node.Parent Is Nothing Then
            Return False
        End If
        While node.Parent.Name <> "0"
            If node.Parent.Name = nodeName Then
                Return True
            End If
            node = node.Parent
        End While
    End Function

    Private Sub OnTreeDragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PageTree.DragEnter
        Dim targetNode As TreeNode = Me.PageTree.GetNodeAt(Me.PageTree.PointToClient(New Point(e.X, e.Y)))
        ' Move is offered only over a node that has a matching BuID row.
        If targetNode Is Nothing OrElse Me._dataSet.Tables(0).Select("BuID=" + targetNode.Name).GetUpperBound(0) < 0 Then
            e.Effect = DragDropEffects.None
        Else
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub OnTreeItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles PageTree.ItemDrag
        Me.PageTree.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub OnNodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles PageTree.NodeMouseClick
        ' The node name is parsed as a number, so node names must be numeric.
        Me._selectedNodeId = CDbl(e.Node.Name)
    End Sub

    Private Sub OnRefreshRequested(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableOptionCheck.CheckedChanged
        ' Toggling the option rebuilds the whole tree unless a load is in progress.
        If Not _isLoading Then
            Me.LoadTree()
        End If
    End Sub

    Private Sub SyncEndPageToStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles CountInput.ValueChanged
        ' A start above a nonzero end pulls the end up: start 5, end 3 gives end 5; an end of 0 is
        ' left alone.
        If CountInput.Value > EndPageUpDown.Value And EndPageUpDown.Value > 0 Then
            EndPageUpDown.Value = CountInput.Value
        End If
        Me.ApplyButton.Enabled = True
    End Sub

    Private Sub ClampPageRange(ByVal sender As Object, ByVal e As System.EventArgs) Handles EndPageUpDown.ValueChanged
        ' Same rule when the end changes: lowering the end to 2 while the start is 4 resets it to
        ' 4. The reassignment fires ValueChanged again, but the values are then equal, so it does
        ' not repeat.
        If CountInput.Value > EndPageUpDown.Value And EndPageUpDown.Value > 0 Then
            EndPageUpDown.Value = CountInput.Value
        End If
        Me.ApplyButton.Enabled = True
    End Sub
End Class
