Imports JallaTo

Partial Public Class OptionsForm2
    Inherits System.Windows.Forms.Form

    Private Sub PopulateNodes(ByVal parentNode As TreeNode, Optional ByVal depth As Integer = 0)

        If Not parentNode Is Nothing Then
            Me._isLoading = True
            With parentNode.Nodes
                'Clear nodes
                .Clear()
            End With
            Dim filterClause As String = ""
            If Len(AppSettings.ExtraFilter) > 2 Then
                If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530) Then
                    filterClause = ""
                ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                    filterClause = StringDecoder.DecodeString("", 60665) + AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) + StringDecoder.DecodeString("", 59505)
                Else
                    filterClause = StringDecoder.DecodeString("", 62239) + AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) + StringDecoder.DecodeString("", 59505)
                End If
            End If
            'Add categories
            Dim groupNode As TreeNode
            Dim categories As DataSet = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 63206) + CStr(AppSettings.RetryCount) + StringDecoder.DecodeString("", 62852) + parentNode.Name + filterClause + StringDecoder.DecodeString("", 63556), Nothing, False, False, False, False)
            With modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 63206) + CStr(AppSettings.RetryCount) + StringDecoder.DecodeString("", 58154) + parentNode.Name + StringDecoder.DecodeString("", 60849) + AppSettings.JoinColumnValues(categories.Tables(0).Select(), StringDecoder.DecodeString("", 58281), "", False) + StringDecoder.DecodeString("", 59026), Nothing, False, False, False, False)
                For Each row As DataRow In .Tables(0).Select()
                    If Me._dataSet.Tables(0).Select(StringDecoder.DecodeString("", 63385) + CStr(row(StringDecoder.DecodeString("", 58281)))).GetUpperBound(0) < 0 Then
                        Me._dataSet.Tables(0).ImportRow(row)
                    End If
                Next
            End With

            'Recursively add subcategories
            Me.AddChildNodes(CLng(parentNode.Name), parentNode)

            If EnableOptionCheck.Checked = True Then
                Dim groups As DataSet = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 60244) + AppSettings.JoinColumnValues(categories.Tables(0).Select(), StringDecoder.DecodeString("", 58281), "", False) + StringDecoder.DecodeString("", 59505), Nothing, False, False, False, False)
                Dim categoryRows() As DataRow = categories.Tables(0).Select()
                If categoryRows.GetUpperBound(0) >= 0 Then
                    For Each row As DataRow In categoryRows
                        groupNode = parentNode.Nodes.Add(Convert.ToString(row(StringDecoder.DecodeString("", 58281))), AppSettings.CleanValue(Convert.ToString(row(StringDecoder.DecodeString("", 61316)))))
                        groupNode.ImageIndex = 1
                        groupNode.SelectedImageIndex = 1
                        groupNode.ForeColor = Color.Gray
                        If groups.Tables(0).Select(StringDecoder.DecodeString("", 62319) + Convert.ToString(row(StringDecoder.DecodeString("", 58281)))).GetUpperBound(0) >= 0 Then
                            groupNode.Nodes.Add(StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60743))
                        End If
                        Me.AddChildNodes(CLng(row(StringDecoder.DecodeString("", 58281))), groupNode)
                    Next
                    'If maximum number of groups show more option.
                    If categoryRows.GetUpperBound(0) >= AppSettings.RetryCount - 1 Then
                        parentNode.Nodes.Add(StringDecoder.DecodeString("", 61277), StringDecoder.DecodeString("", 58101) + CStr(AppSettings.RetryCount) + StringDecoder.DecodeString("", 59505))
                    End If
                End If
            End If

            If parentNode.Nodes.Count = 0 Then
                Dim emptyNode As TreeNode
                emptyNode = parentNode.Nodes.Add(StringDecoder.DecodeString("", 61277), AppSettings.FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") + StringDecoder.DecodeString("", 63247))
                emptyNode.ImageIndex = 1
                emptyNode.SelectedImageIndex = 1

            End If
            _isLoading = False
        End If
    End Sub

    Private Sub AddChildNodes2(ByVal parentId As Long, ByVal parentNode As TreeNode)
        For Each row As DataRow In _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 62306) + Convert.ToString(parentId), StringDecoder.DecodeString("", 62085))
            Dim childNode As TreeNode
            Dim sourceRow As DataRow
            sourceRow = row
            childNode = parentNode.Nodes.Add(Convert.ToString(sourceRow(StringDecoder.DecodeString("", 58281))), Convert.ToString(sourceRow(StringDecoder.DecodeString("", 61316))))
            childNode.ImageIndex = 0
            childNode.SelectedImageIndex = 0
            childNode.Nodes.Add(StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 60743))
        Next
    End Sub

    Private Function AssignNodeNumbers(ByVal parentNode As TreeNode) As Windows.Forms.TreeNode
        If parentNode Is Nothing Then parentNode = PageTree.Nodes(0) : Me._nodeCounter = 0
        For Each childNode As TreeNode In parentNode.Nodes
            Dim rows() As DataRow = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 63385) + childNode.Name)
            If rows.GetUpperBound(0) >= 0 Then
                rows(0)(StringDecoder.DecodeString("", 59709)) = Me._nodeCounter
                Me._nodeCounter += 1
            End If
            Me.AssignNodeNumbers(childNode)
        Next
    End Function

    Private Sub FocusSearchBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Me.ContentBox.Visible = True Then Me.ContentBox.Focus()
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.ApplyButton.Enabled = True Then
            Dim result As DialogResult
            If AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63680)) = StringDecoder.DecodeString("", 61084) Then
                result = Windows.Forms.DialogResult.Yes
            Else
                result = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62475), StringDecoder.DecodeString("", 59930), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            End If
            If result = Windows.Forms.DialogResult.Cancel Then e.Cancel = True : Exit Sub
            If result = Windows.Forms.DialogResult.Yes Then Me.SavePages()
        End If

        Dim settingsFile As New IniFile(AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 62059))
        settingsFile.WriteString(StringDecoder.DecodeString("", 61104), StringDecoder.DecodeString("", 58358), Convert.ToString(Me.WindowState))
        settingsFile.WriteString(StringDecoder.DecodeString("", 61104), StringDecoder.DecodeString("", 61194), Convert.ToString(Me.Width))
        settingsFile.WriteString(StringDecoder.DecodeString("", 61104), StringDecoder.DecodeString("", 62680), Convert.ToString(Me.Height))
        settingsFile.WriteString(StringDecoder.DecodeString("", 61104), StringDecoder.DecodeString("", 59431), Convert.ToString(Me.Top))
        settingsFile.WriteString(StringDecoder.DecodeString("", 61104), StringDecoder.DecodeString("", 62728), Convert.ToString(Me.Left))
        settingsFile = Nothing
        Dim groups As DataSet = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 58939), Nothing, True, False, False, False)
        If groups.Tables.Count > 0 Then
            modSQL.Global_DataTable_Groups = groups.Tables(0)
        End If
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load form settings
        Dim settingsFile As New IniFile(AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 62059))
        'Set alternate dimensions/position if last closed normally
        Select Case settingsFile.ReadString(StringDecoder.DecodeString("", 61104), StringDecoder.DecodeString("", 58358), StringDecoder.DecodeString("", 60942))
            Case StringDecoder.DecodeString("", 60942)
            Case StringDecoder.DecodeString("", 60944)
                Try
                    Me.Width = Convert.ToInt16(settingsFile.ReadString(StringDecoder.DecodeString("", 61104), StringDecoder.DecodeString("", 61194), StringDecoder.DecodeString("", 57476)))
                    Me.Height = Convert.ToInt16(settingsFile.ReadString(StringDecoder.DecodeString("", 61104), StringDecoder.DecodeString("", 62680), StringDecoder.DecodeString("", 60948)))
                    If Me.Width > Windows.Forms.Screen.PrimaryScreen.Bounds.Width Then Me.Width = Windows.Forms.Screen.PrimaryScreen.Bounds.Width - 50
                    If Me.Height > Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then Me.Height = Windows.Forms.Screen.PrimaryScreen.Bounds.Height - 50
                    Me.Left = Convert.ToInt16((Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
                    Me.Top = Convert.ToInt16((Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)
                Catch
                End Try
            Case StringDecoder.DecodeString("", 60246)
                Me.WindowState = Windows.Forms.FormWindowState.Maximized
            Case Else
                Me.WindowState = Windows.Forms.FormWindowState.Normal
        End Select

        settingsFile = Nothing


        'Set selection to last selected node
        Dim foundNode As TreeNode
        foundNode = Nothing
        Dim rootNode As TreeNode
        For Each rootNode In Me.PageTree.Nodes
            foundNode = Me.FindNodeByName(rootNode)
            If Not foundNode Is Nothing Then Exit For
        Next
        If Not foundNode Is Nothing AndAlso foundNode.IsVisible = True Then Me.PageTree.SelectedNode = foundNode

        Me.UpdateButtonStates()

        If AppSettings.IsOffline = False And AppSettings.AllowEdit = False Then
            'Disable all objects.
            For Each formControl As Control In Me.Controls
                formControl.Enabled = False
            Next
        End If
    End Sub

    Public Sub LoadSchedule(ByVal recordId As Integer)
        ClearInputs()
        UpdateButtonStates()
        _dataSet = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 62326), Nothing, True, False, False, False)
        If _dataSet.Tables.Count = 0 Then
            MessageBox.Show(StringDecoder.DecodeString("", 59507), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.OptionsTabs.Enabled = False
            Exit Sub
        End If
        If recordId > 0 Then
            Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57799), StringDecoder.DecodeString("", 61804), "", "", "") + StringDecoder.DecodeString("", 58050) + CStr(recordId) + StringDecoder.DecodeString("", 59505)
            Me.IdTextBox.Text = Convert.ToString(recordId)
            Me._selectedNodeId = recordId
            Me.ApplyButton.Enabled = True
            Me.LoadSelectedRecord()
            Me.LoadTree()
            If Me.PageTree.Nodes.Count > 0 Then Me.PageTree.Nodes(0).Expand()
            Me.UpdateButtonStates()
            Me.ApplyButton.Enabled = False
        Else
            Me.CreateSchedule(True)
        End If

    End Sub

End Class
