' Saves the page settings shown in this options dialog and lets the user reorder pages in its
' tree. SavePages checks the dialog, builds an ordered list of statement strings from decoded text
' fragments and the control values, adds one statement per row selected from _dataSet.Tables(0),
' and sends the whole list in a single modSQL.SQL_Write_DataSet call. MoveNodeUp and MoveNodeDown
' swap the selected tree node's contents with a sibling, swap one column between the two matching
' data rows, and enable ApplyButton. These members share _dataSet, _isDirty and _lastSavedTicks
' with the rest of the class.
#Region "Imports"
Imports JallaTo
#End Region

Partial Public Class OptionsForm2
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Subroutines and Functions"
    ''' <summary>
    ''' Returns early, with nothing written and AddToList not called, when either check below fails.
    ''' Otherwise, errors thrown while the statements are built or written are caught and reported
    ''' in a message box, and the code after the Try block still runs.
    ''' </summary>
    Private Sub SavePages()


        ' True only when the application is online and editing is not allowed, so an offline
        ' session can still save.
        Dim blnSQL As Boolean = (AppSettings.IsOffline = False) _
                                And (AppSettings.AllowEdit = False)

        ' verify contents of dialog
        If blnSQL = True Then
            MsgBox(StringDecoder.DecodeString("", 60948), vbCritical)
            Exit Sub
        End If
        ' An end page of 0 skips this check. For example, count 5 with end page 3 is rejected, but
        ' count 5 with end page 0 is accepted.
        If (CountInput.Value > EndPageUpDown.Value) And (EndPageUpDown.Value > 0) Then
            MsgBox(StringDecoder.DecodeString("", 60532), vbCritical)
            Exit Sub
        End If
        ' save to sql
        Try
            ' Text in IdTextBox that is not numeric makes Convert.ToInt32 throw, which the Catch
            ' below reports, so no statements are sent.
            Dim intId As Integer = Convert.ToInt32(IdTextBox.Text)
            ' Statements are sent in the order they are added: the content statement, then the
            ' page statement, then one statement per selected row.
            Dim lst As New ArrayList
            Dim sSQL As String = ""
            ' _isDirty chooses between two layouts of the page statement. Both layouts carry the
            ' same values: id, last-saved ticks, content text, the ten label texts, count, end
            ' page, two check flags, and the two colors.
            If _isDirty = True Then
                sSQL = StringDecoder.DecodeString("", 57717)
                sSQL += StringDecoder.DecodeString("", 61123)

                ' User text goes through AddSingleQuotes. The ten label texts are joined into one
                ' quoted value, with fragment 60849 between them. The check flags become 0 or 1
                ' through BoolToShort, and the colors become Win32 integers through
                ' ColorTranslator.
                sSQL = sSQL & StringDecoder.DecodeString("", 57694) & intId _
                        & StringDecoder.DecodeString("", 60849) & CType(_lastSavedTicks, String) _
                        & StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(ContentBox.Text) _
                        & StringDecoder.DecodeString("", 62315) _
                        & AppSettings.AddSingleQuotes(Label1Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label2Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label3Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label4Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label5Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label6Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label7Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label8Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label9Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label10Text.Text) _
                        & StringDecoder.DecodeString("", 59180) & CountInput.Value _
                        & StringDecoder.DecodeString("", 62315) & EndPageUpDown.Value _
                        & StringDecoder.DecodeString("", 63566) & CType(AppSettings.BoolToShort(ActiveCheck.Checked), Integer) _
                        & StringDecoder.DecodeString("", 60849) & CType(AppSettings.BoolToShort(HideMainCheck.Checked), Integer) _
                        & StringDecoder.DecodeString("", 61092) & CType(ColorTranslator.ToWin32(Me.ContentBox.ForeColor), String) _
                        & StringDecoder.DecodeString("", 62315) & Convert.ToString(ColorTranslator.ToWin32(Me.ContentBox.BackColor)) _
                        & StringDecoder.DecodeString("", 62043)


                sSQL += StringDecoder.DecodeString("", 59505)

                ' This statement holds the id, the content text, the subject and host name joined
                ' by fragment 57628, and the current time formatted with a decoded pattern. It is
                ' added before the page statement.
                lst.Add(StringDecoder.DecodeString("", 60810) & intId _
                        & StringDecoder.DecodeString("", 59813) _
                        & AppSettings.AddSingleQuotes(ContentBox.Text) _
                        & StringDecoder.DecodeString("", 62315) _
                        & AppSettings.AddSingleQuotes(AppSettings.Subject & StringDecoder.DecodeString("", 57628) & AppSettings.HostName) _
                        & StringDecoder.DecodeString("", 62315) _
                        & Now.ToString(StringDecoder.DecodeString("", 58511)) _
                        & StringDecoder.DecodeString("", 59676))
                lst.Add(sSQL)

                SaveButton.Enabled = True
            Else


                ' This layout builds the page statement field by field and ends it with the id,
                ' placed after the last-saved ticks.
                sSQL = StringDecoder.DecodeString("", 62807)
                sSQL = sSQL & StringDecoder.DecodeString("", 59631) & AppSettings.AddSingleQuotes(ContentBox.Text) & StringDecoder.DecodeString("", 61462)
                sSQL = sSQL & StringDecoder.DecodeString("", 59501) _
                        & AppSettings.AddSingleQuotes(Label1Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label2Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label3Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label4Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label5Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label6Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label7Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label8Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label9Text.Text & StringDecoder.DecodeString("", 60849) _
                                         & Label10Text.Text) _
                        & StringDecoder.DecodeString("", 61462)
                sSQL += StringDecoder.DecodeString("", 59115)
                sSQL = sSQL & StringDecoder.DecodeString("", 62178) & CountInput.Value & StringDecoder.DecodeString("", 61462)
                sSQL = sSQL & StringDecoder.DecodeString("", 57664) & EndPageUpDown.Value & StringDecoder.DecodeString("", 61462)
                sSQL += StringDecoder.DecodeString("", 58249)
                sSQL += StringDecoder.DecodeString("", 59869)
                sSQL += StringDecoder.DecodeString("", 59068)
                sSQL += StringDecoder.DecodeString("", 58100)
                sSQL += StringDecoder.DecodeString("", 61720)
                sSQL = sSQL & StringDecoder.DecodeString("", 57550) & CType(AppSettings.BoolToShort(ActiveCheck.Checked), Integer) & StringDecoder.DecodeString("", 60849)
                sSQL = sSQL & StringDecoder.DecodeString("", 63593) & CType(AppSettings.BoolToShort(HideMainCheck.Checked), Integer) & StringDecoder.DecodeString("", 60849)
                sSQL = sSQL & StringDecoder.DecodeString("", 62389) & CType(ColorTranslator.ToWin32(Me.ContentBox.ForeColor), String) & StringDecoder.DecodeString("", 61462)
                sSQL = sSQL & StringDecoder.DecodeString("", 63679) & CType(ColorTranslator.ToWin32(Me.ContentBox.BackColor), String) & StringDecoder.DecodeString("", 61462)


                sSQL = sSQL & StringDecoder.DecodeString("", 62306) & CType(_lastSavedTicks, String) & ""

                sSQL = sSQL & StringDecoder.DecodeString("", 58927) & intId

                ' Same values as the content statement in the other branch, but with different
                ' leading fragments.
                lst.Add(StringDecoder.DecodeString("", 61208) & intId _
                        & StringDecoder.DecodeString("", 58341) _
                        & AppSettings.AddSingleQuotes(ContentBox.Text) _
                        & StringDecoder.DecodeString("", 62315) _
                        & AppSettings.AddSingleQuotes(AppSettings.Subject & StringDecoder.DecodeString("", 57628) & AppSettings.HostName) _
                        & StringDecoder.DecodeString("", 62315) _
                        & Now.ToString(StringDecoder.DecodeString("", 58511)) _
                        & StringDecoder.DecodeString("", 59676))
                lst.Add(sSQL)

            End If

            ' Called before the rows are selected, so any values it writes to _dataSet appear in
            ' the per-row statements.
            Me.AssignNodeNumbers(Nothing)
            ' The filter and sort are decoded fragments. Each matching row adds one statement made
            ' from three of its columns. Column 59709 is the one the move handlers swap.
            Dim rsSelect() As DataRow = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 61960), StringDecoder.DecodeString("", 62085))

            For Each r As DataRow In rsSelect
                sSQL = ""

                sSQL = StringDecoder.DecodeString("", 59319) & CType(r(StringDecoder.DecodeString("", 59709)), String) _
                & StringDecoder.DecodeString("", 63366) & CType(r(StringDecoder.DecodeString("", 62739)), String) _
                & StringDecoder.DecodeString("", 58927) & CType(r(StringDecoder.DecodeString("", 58281)), String)

                lst.Add(sSQL)
            Next

            ' All statements go in one call. Only a True result clears _isDirty and disables
            ' ApplyButton; otherwise both stay as they were, so the user can apply again.
            If modSQL.SQL_Write_DataSet("", "", lst, Nothing, False) Then
                _isDirty = False
                Me.ApplyButton.Enabled = False
            End If
        Catch ex As Exception
            ' Err.Description holds the message of the exception caught here.
            MsgBox(StringDecoder.DecodeString("", 58502) & Err.Description)
        End Try

        ' Runs after both a successful write and a caught failure.
        AppSettings.AddToList(-1)
        ' SaveButton is re-enabled only on the first tab and only for a positive id.
        If Me.OptionsTabs.SelectedIndex = 0 Then
            If Convert.ToInt32(IdTextBox.Text) > 0 Then
                SaveButton.Enabled = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Moves the selected node up by exchanging its Text and Name with those of the previous
    ''' sibling, so the node objects keep their places and only their contents trade. The matching
    ''' data rows then trade their column 59709 values, and the tree is renumbered and reloaded.
    ''' </summary>
    Private Sub MoveNodeUp(sender As Object, e As System.EventArgs) Handles MoveGroupUpButton.Click
        If PageTree.SelectedNode Is Nothing = False Then
            Dim b As String
            Dim s As String
            Dim t As TreeNode
            Dim a As TreeNode

            ' PrevNode is Nothing for the first node at its level. Nothing moves then, but
            ' ApplyButton is still enabled below.
            a = PageTree.SelectedNode.PrevNode()
            If Not a Is Nothing Then
                ' save the required info
                b = a.Text
                s = CType(a.Name, String)
                t = PageTree.SelectedNode()


                ' assign the new values
                a.Text = t.Text
                ' After the exchange, s holds the sibling's old name and a.Name holds the selected
                ' node's old name. The filter below therefore names both original rows.
                a.Name = t.Name

                t.Text = b
                t.Name = s

                ' resort the arrays
                Dim r() As DataRow

                r = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 57936) _
                                              & s & StringDecoder.DecodeString("", 60849) _
                                              & a.Name & StringDecoder.DecodeString("", 59505), "")

                ' GetUpperBound(0) >= 1 means at least two rows matched. With fewer than two, the
                ' tree text moves but no row values change. The sort argument is empty, so r(0)
                ' and r(1) are simply the first two matches.
                If r.GetUpperBound(0) >= 1 Then
                    b = CType(r(0)(StringDecoder.DecodeString("", 59709)), String)
                    r(0)(StringDecoder.DecodeString("", 59709)) = r(1)(StringDecoder.DecodeString("", 59709))
                    r(1)(StringDecoder.DecodeString("", 59709)) = b
                End If

                ' refresh the treeview
                Me.AssignNodeNumbers(Nothing)
                t.Collapse()
                a.Collapse()
                ' Node a now holds the moved item, so the selection follows the item to its new
                ' position before LoadTree runs.
                PageTree.SelectedNode = a
                Me.LoadTree()
            End If

            ApplyButton.Enabled = True
        Else
            ' Shown when no node is selected. No rows change and ApplyButton is not enabled.
            MessageBox.Show(StringDecoder.DecodeString("", 60096), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Same steps as MoveNodeUp, but the exchange is with the next sibling, which moves the
    ''' selected item down one place.
    ''' </summary>
    Private Sub MoveNodeDown(sender As Object, e As System.EventArgs) Handles MoveGroupDownButton.Click
        If PageTree.SelectedNode Is Nothing = False Then
            Dim b As String
            Dim s As String
            Dim t As TreeNode
            Dim a As TreeNode

            ' NextNode is Nothing for the last node at its level. Nothing moves then, but
            ' ApplyButton is still enabled below.
            a = PageTree.SelectedNode.NextNode()
            If Not a Is Nothing Then
                ' save the required info
                b = a.Text
                s = CType(a.Name, String)
                t = PageTree.SelectedNode()


                ' assign the new values
                a.Text = t.Text
                ' As in MoveNodeUp, the names are swapped before the filter is built, so s and
                ' a.Name together name both original rows.
                a.Name = t.Name

                t.Text = b
                t.Name = s

                ' resort the arrays
                Dim r() As DataRow

                r = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 57936) _
                                              & s & StringDecoder.DecodeString("", 60849) _
                                              & a.Name & StringDecoder.DecodeString("", 59505), "")

                ' The column 59709 values are swapped only when at least two rows match.
                If r.GetUpperBound(0) >= 1 Then
                    b = CType(r(0)(StringDecoder.DecodeString("", 59709)), String)
                    r(0)(StringDecoder.DecodeString("", 59709)) = r(1)(StringDecoder.DecodeString("", 59709))
                    r(1)(StringDecoder.DecodeString("", 59709)) = b
                End If

                ' refresh the treeview
                Me.AssignNodeNumbers(Nothing)
                t.Collapse()
                a.Collapse()
                ' The selection moves to node a, which now holds the moved item.
                PageTree.SelectedNode = a
                Me.LoadTree()
            End If

            ApplyButton.Enabled = True
        Else
            MessageBox.Show(StringDecoder.DecodeString("", 60096), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
#End Region
End Class
