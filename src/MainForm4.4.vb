' Edits one record at a time. ShowRecord loads a record into the form's controls, ClearFields
' resets them, and CreateGroup starts a new record with an id taken from the database. Both
' ShowRecord and CreateGroup end by rebuilding the root level of the group tree and recomputing
' which tabs and buttons are enabled. The tree is filled lazily: each expandable node gets a
' placeholder child so it shows an expand glyph, and its real children are loaded when it is about
' to expand. The shared _isLoading flag stops expansion loading while nodes are being added.
' _currentName holds a comma-delimited list of group ids that decides which nodes are highlighted.
Imports JallaTo

Partial Public Class MainForm4
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Enables the tabs, Delete and the detail controls only when the id box holds a numeric id.
    ''' The AppSettings.CacheReady block runs last, so it overrides both branches and switches off
    ''' every tab, even General, plus Delete. Callers such as ShowRecord and CreateGroup set Save
    ''' and Delete again after calling this.
    ''' </summary>
    Private Sub UpdateControlStates()
        Dim ctl As Control

        ' Always sets any Enabled property on the tabs to FALSE if there is no ID yet
        If IdTextBox.Text = "" Or IsNumeric(IdTextBox.Text) = False Then
            ScheduleTab.Enabled = False
            MembersTab.Enabled = False
            ReportsTab.Enabled = False
            NotesTab.Enabled = False
            DeleteButton.Enabled = False
            ' The child controls are disabled one by one while DetailsGroup2 itself stays enabled
            ' below.
            For Each ctl In DetailsGroup2.Controls
                ctl.Enabled = False
            Next ctl
            GeneralTab.Enabled = True ' Always allow this tab
            DetailsGroup2.Enabled = True
            ' Save is only switched off in this branch; the numeric-id branch leaves Save's
            ' current state alone.
            SaveButton.Enabled = False ' Save

        Else
            GeneralTab.Enabled = True
            ScheduleTab.Enabled = True
            MembersTab.Enabled = True
            ReportsTab.Enabled = True
            NotesTab.Enabled = True
            DeleteButton.Enabled = True

            For Each ctl In DetailsGroup2.Controls
                ctl.Enabled = True
            Next ctl
            DetailsGroup2.Enabled = True

        End If
        ' This only disables AutoOpenCheckBox; nothing in this method enables it again when
        ' DoubleAllowCheckBox is checked.
        If DoubleAllowCheckBox.Checked = False Then AutoOpenCheckBox.Enabled = False

        If AppSettings.CacheReady Then
            GeneralTab.Enabled = False
            ScheduleTab.Enabled = False
            MembersTab.Enabled = False
            ReportsTab.Enabled = False
            NotesTab.Enabled = False
            DeleteButton.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Owner-draw handler for ProfileCombo that draws the image-list icon with the same index as
    ''' the item at the item's top-left corner. It draws no text or background. An index of -1 is
    ''' raised when there is no item to draw, so nothing is drawn then.
    ''' </summary>
    Private Sub DrawTreeItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ProfileCombo.DrawItem
        If Not e.Index = -1 Then
            e.Graphics.DrawImage(IconImageList.Images(e.Index), e.Bounds.Left, e.Bounds.Top)
        End If
    End Sub

    ''' <summary>
    ''' First resets all states through UpdateControlStates, then adjusts Delete for the selected
    ''' tab and loads that tab's content.
    ''' </summary>
    Private Sub OnMainTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainTabs.SelectedIndexChanged
        UpdateControlStates()

        ' The nested If means Convert.ToInt32 only runs once IsNumeric has accepted the text. For
        ' example, id "12" with CacheReady False enables Delete on the first tab.
        If MainTabs.SelectedIndex = 0 And IsNumeric(IdTextBox.Text) Then
            If Convert.ToInt32(IdTextBox.Text) > 0 And AppSettings.CacheReady = False Then DeleteButton.Enabled = True
        ElseIf MainTabs.SelectedIndex = 1 Then
            DeleteButton.Enabled = False
            ' Tabs 1 to 4 each load their own content when selected: group details, tree, grid
            ' data and grid refresh.
            ShowSelectedGroup()
        ElseIf MainTabs.SelectedIndex = 2 Then
            LoadTree()
            DeleteButton.Enabled = False
        ElseIf MainTabs.SelectedIndex = 3 Then
            LoadGridData()
            DeleteButton.Enabled = False
        ElseIf MainTabs.SelectedIndex = 4 Then
            DeleteButton.Enabled = False
            RefreshGrid()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the root level of CategoryTree from the in-memory group rows whose ParentID is '0',
    ''' ordered by SortOrder. Deeper levels are filled later by LoadChildNodes when a node expands.
    ''' </summary>
    Private Sub LoadGroups()
        Dim oldCursor As System.Windows.Forms.Cursor = Windows.Forms.Cursor.Current
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim groupNode As TreeNode = Nothing
        ' Set so the BeforeExpand handler does not load children while nodes are being added here.
        _isLoading = True
        CategoryTree.Nodes.Clear()
        Try
            Dim rootRows() As DataRow = modSQL.Global_DataTable_Groups.Select("ParentID = '0'", "SortOrder")
            For rowIndex As Integer = 0 To rootRows.Length - 1

                ' The node key is the GroupID text. Later code uses node.Name as the parent id in
                ' filters and queries, so keys must stay numeric ids.
                groupNode = CategoryTree.Nodes.Add(Convert.ToString(rootRows(rowIndex)("GroupID")), AppSettings.CleanValue(Convert.ToString(rootRows(rowIndex)("Name"))))
                groupNode.ImageIndex = 0
                groupNode.SelectedImageIndex = 0

                ' Highlights groups listed in _currentName. For example, ",3,7," highlights node
                ' "7" but not node "17", because the commas delimit whole ids.
                If _currentName.Contains("," & groupNode.Name & ",") Then
                    groupNode.BackColor = SystemColors.MenuHighlight
                    groupNode.ForeColor = Color.White
                Else
                    groupNode.BackColor = Color.White
                    groupNode.ForeColor = Color.Black
                End If


                ' GetUpperBound(0) is -1 for an empty result, so ">= 0" means at least one child
                ' row exists. The placeholder only provides the expand glyph; LoadChildNodes
                ' clears it on expansion.
                If OptionCheckBox.Checked = True Or modSQL.Global_DataTable_Groups.Select("ParentID = " & groupNode.Name).GetUpperBound(0) >= 0 Then groupNode.Nodes.Add("EMPTY", StringDecoder.DecodeString("", 60743))

            Next rowIndex
        Catch
            ' The cursor is restored before the message box. The loop stops at the failing row, so
            ' the nodes added up to that point stay in the tree.
            Windows.Forms.Cursor.Current = oldCursor
            MsgBox(StringDecoder.DecodeString("", 62925) & Err.Description)
        End Try
        ' Reached both after a successful load and after the Catch.
        _isLoading = False
        Windows.Forms.Cursor.Current = oldCursor
    End Sub


    ''' <summary>
    ''' On collapse, swaps the open-folder icon 2 back to 0. Nodes with other icons, such as 1 for
    ''' child rows, are left as they are.
    ''' </summary>
    Private Sub ResetNodeIcon(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles CategoryTree.AfterCollapse
        If e.Node.ImageIndex = 2 Then
            e.Node.ImageIndex = 0
            e.Node.SelectedImageIndex = 0
        End If
    End Sub


    ''' <summary>
    ''' The counterpart to ResetNodeIcon: only nodes showing icon 0 switch to icon 2 on expand.
    ''' </summary>
    Private Sub ToggleNodeIcon(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles CategoryTree.AfterExpand
        If Not e.Node Is Nothing Then
            If e.Node.ImageIndex = 0 Then
                e.Node.ImageIndex = 2
                e.Node.SelectedImageIndex = 2
            End If
        End If
    End Sub

    Private Sub OnNodeBeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles CategoryTree.BeforeExpand
        ' Every expansion clears and reloads the node's children, so expanding a node again
        ' fetches fresh data. The level argument defaults to 0.
        If _isLoading = False Then LoadChildNodes(e.Node)
    End Sub

    ''' <summary>
    ''' Replaces a node's children with real data. It adds sub-groups from the in-memory table
    ''' through AddGroupNodes. When OptionCheckBox is checked, it also adds gray icon-1 nodes for
    ''' the rows returned by a database query, each with its own in-memory sub-groups and a
    ''' placeholder where the rows have children. A final message node is added if nothing was
    ''' added.
    ''' </summary>
    Private Sub LoadChildNodes(ByVal parentNode As System.Windows.Forms.TreeNode, Optional ByVal level As Integer = 0)
        If parentNode Is Nothing Then
        Else
            _isLoading = True
            Dim childNodes As TreeNodeCollection = parentNode.Nodes
            ' Clearing removes the placeholder child that LoadGroups or AddGroupNodes added.
            childNodes.Clear()
            ' Now Create the Child Leaves
            Dim childNode As TreeNode
            Dim groupData As DataSet, parentData As DataSet

            Dim levelFilter As String = ""
            ' Builds the extra filter from AppSettings.ExtraFilter only when it is longer than 2
            ' characters. A leading "+" adds no filter. A leading "-" passes the text after the
            ' sign to JoinColumnValues. Any other value is passed whole with a different prefix.
            ' For example, "-ab" passes "ab", while "-a" is too short and adds nothing.
            If Len(AppSettings.ExtraFilter) > 2 Then
                If AppSettings.ExtraFilter.Substring(0, 1) = "+" Then
                    levelFilter = ""
                ElseIf AppSettings.ExtraFilter.Substring(0, 1) = "-" Then
                    levelFilter = StringDecoder.DecodeString("", 60665) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & StringDecoder.DecodeString("", 59505)
                Else
                    levelFilter = StringDecoder.DecodeString("", 62239) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
                End If
            End If
            ' The node key is used directly as the ParentID value, and level is matched against
            ' ParentLevel.
            groupData = modSQL.SQL_Read_DataSet("SELECT * FROM Groups WHERE ParentID = " & parentNode.Name & " AND ParentLevel = " & level & levelFilter & StringDecoder.DecodeString("", 63556), Nothing, False, False, False, False)

            ' parentNode.Name is converted implicitly from text to the Long parameter.
            AddGroupNodes(parentNode.Name, parentNode)

            If OptionCheckBox.Checked = True Then
                parentData = modSQL.SQL_Read_DataSet("SELECT ParentID FROM Groups WHERE ParentID IN (" & AppSettings.JoinColumnValues(groupData.Tables(0).Select, "GroupID", "", False) & StringDecoder.DecodeString("", 59505), Nothing, False, False, False, False)
                Dim groupRows() As DataRow = groupData.Tables(0).Select()
                If groupRows.GetUpperBound(0) >= 0 Then
                    For rowIndex As Integer = 0 To groupRows.Length - 1
                        childNode = parentNode.Nodes.Add(Convert.ToString(groupRows(rowIndex)("GroupID")), AppSettings.CleanValue(Convert.ToString(groupRows(rowIndex)("Name"))))
                        childNode.ImageIndex = 1
                        childNode.SelectedImageIndex = 1
                        If _currentName.Contains("," & childNode.Name & ",") Then
                            childNode.BackColor = SystemColors.MenuHighlight
                            childNode.ForeColor = Color.White
                        Else
                            childNode.BackColor = Color.White
                            childNode.ForeColor = Color.Gray
                        End If

                        AddGroupNodes(groupRows(rowIndex)("GroupID"), childNode)
                        ' Adds a placeholder child only when the second query found rows under
                        ' this group, so the node shows an expand glyph.
                        If parentData.Tables(0).Select("ParentID = " & Convert.ToString(groupRows(rowIndex)("GroupID"))).GetUpperBound(0) >= 0 Then childNode.Nodes.Add("", StringDecoder.DecodeString("", 60743))

                    Next rowIndex
                    ' GetUpperBound is the row count minus one, so this triggers when the count
                    ' reaches RetryCount. For example, RetryCount 50 with 50 rows gives 49 >= 49,
                    ' and the "View more" node is added.
                    If groupRows.GetUpperBound(0) >= AppSettings.RetryCount - 1 Then
                        Dim moreNode As TreeNode = parentNode.Nodes.Add("EMPTY", "View more " & AppSettings.RetryCount & StringDecoder.DecodeString("", 59505))
                        moreNode.ImageIndex = 1
                        moreNode.SelectedImageIndex = 1
                    End If
                End If
            End If

            ' If nothing at this level then add an empty message node
            If parentNode.Nodes.Count = 0 Then
                ' Checked after both sources have added their nodes, so this message node appears
                ' only when neither source added anything.
                Dim emptyNode As TreeNode = parentNode.Nodes.Add("EMPTY", AppSettings.FormatText(StringDecoder.DecodeString("", 57891), StringDecoder.DecodeString("", 57523), "", "", "") & " is empty.")
                emptyNode.ImageIndex = 1
                emptyNode.SelectedImageIndex = 1
            End If
            _isLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Adds under parentNode the in-memory groups whose ParentID equals parentId, ordered by
    ''' SortOrder, with icon 0 and the _currentName highlighting. Unlike LoadGroups, names are used
    ''' without CleanValue, and the placeholder's key is the group id rather than "EMPTY".
    ''' </summary>
    Private Sub AddGroupNodes(ByVal parentId As Long, ByVal parentNode As System.Windows.Forms.TreeNode)
        Dim groupRows() As DataRow, rowIndex As Integer, newNode As TreeNode
        groupRows = modSQL.Global_DataTable_Groups.Select("ParentID = " & Convert.ToString(parentId), "SortOrder")
        ' rowIndex starts at its default of 0 and is advanced before the row is used, so every row
        ' is visited once.
        Do While rowIndex <= (groupRows.Length - 1)
            Dim groupRow As DataRow = groupRows(rowIndex)
            rowIndex = rowIndex + 1
            newNode = parentNode.Nodes.Add(Convert.ToString(groupRow("GroupID")), Convert.ToString(groupRow("Name")))
            newNode.ImageIndex = 0
            newNode.SelectedImageIndex = 0
            If _currentName.Contains("," & newNode.Name & ",") Then
                newNode.BackColor = SystemColors.MenuHighlight
                newNode.ForeColor = Color.White
            Else
                newNode.BackColor = Color.White
                newNode.ForeColor = Color.Black
            End If
            ' Same placeholder rule as LoadGroups: the option box is checked, or the group has
            ' children in the in-memory table.
            If OptionCheckBox.Checked = True Or modSQL.Global_DataTable_Groups.Select("ParentID = " & newNode.Name).GetUpperBound(0) >= 0 Then newNode.Nodes.Add(Convert.ToString(groupRow("GroupID")), StringDecoder.DecodeString("", 60743))
        Loop
        newNode = Nothing
    End Sub

    ''' <summary>
    ''' Finds the selected group from _currentName and shows its caption and approval details. For
    ''' example, ",4,9," splits into "", "4", "9", ""; the last numeric entry wins, so
    ''' _selectedGroupId becomes 9.
    ''' </summary>
    Private Sub ShowSelectedGroup()
        Dim groupIds() As String, index As Integer
        Try
            ' Reset first, so a list with no numeric entry leaves 0 and skips the lookup.
            _selectedGroupId = 0
            groupIds = _currentName.Split(","c)
            Dim lastIndex As Integer = groupIds.GetUpperBound(0)
            For index = 0 To lastIndex
                If IsNumeric(groupIds(index)) Then _selectedGroupId = CInt(groupIds(index))
            Next index
            If _selectedGroupId > 0 Then
                Dim groupRows() As DataRow = modSQL.Global_DataTable_Groups.Select("GroupID = " & CStr(_selectedGroupId))
                ' If no row matches, the caption and details keep whatever they showed before.
                If groupRows.GetUpperBound(0) >= 0 Then
                    DetailsGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59418), StringDecoder.DecodeString("", 59468), "", "", "") & StringDecoder.DecodeString("", 62705) & AppSettings.FormatText(StringDecoder.DecodeString("", 57716), StringDecoder.DecodeString("", 62484), "", "", "") & StringDecoder.DecodeString("", 61880) & CStr(groupRows(0)("Name")) & StringDecoder.DecodeString("", 58796)
                    ' A DBNull ApprovalLevels value is passed to DisplayDetails as an empty
                    ' string.
                    If IsDBNull(groupRows(0)("ApprovalLevels")) Then
                        DisplayDetails("")
                    Else
                        DisplayDetails(CStr(groupRows(0)("ApprovalLevels")))
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 57628) & Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Show one record: 0 starts a new record, any other id loads that record.
    ''' </summary>
    Public Sub ShowRecord(ByVal recordId As Integer)
        ' Zero or a negative id starts a new record through CreateGroup(True). That skips the
        ' confirmation prompt but can still ask about unsaved changes.
        If recordId <= 0 Then
            Me.CreateGroup(True)
            Exit Sub
        End If
        ' Clears first so nothing from the previously shown record survives. The id is set
        ' afterwards because ClearFields empties IdTextBox.
        Me.ClearFields()
        IdTextBox.Text = recordId.ToString
        _isLoading = True
        Try
            Dim rows() As DataRow = modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 63132) & CStr(recordId), Nothing, False, False, False, False).Tables(0).Select()
            ' If the query returns no row, the fields stay cleared but the id box still shows
            ' recordId.
            If rows.GetUpperBound(0) >= 0 Then
                _currentRow = rows(0)
                NameTextBox.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 61316)))
                EmailTextBox.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 58156)))
                ' Color columns go through Val, so an empty or non-numeric value gives 0, which
                ' FromWin32 turns into black.
                NameTextBox.ForeColor = ColorTranslator.FromWin32(CInt(Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 59709))))))
                NameTextBox.BackColor = ColorTranslator.FromWin32(CInt(Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 62441))))))
                ForeColorSwatch.BackColor = NameTextBox.ForeColor
                BackColorSwatch.BackColor = NameTextBox.BackColor
                ColorSwatch.BackColor = ColorTranslator.FromWin32(CInt(Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 59174))))))
                AccentColorSwatch.BackColor = ColorTranslator.FromWin32(CInt(Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 59127))))))
                _currentName = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 61444)))
                AmountTextBox.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 63539)))
                ' Setting SelectedIndex to an index outside the list throws. The Catch then shows
                ' a message box, and the fields after this line stay as ClearFields left them.
                LanguageComboBox.SelectedIndex = CInt(Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 60974)))))
                ProfileCombo.SelectedIndex = CInt(Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 59036)))))
                SearchTextBox.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 63501)))
                ModeComboBox.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 62472)))
                ' Any nonzero number, such as "1" or "-1", checks the box; "" gives 0 and leaves
                ' it unchecked.
                DoubleAllowCheckBox.Checked = (Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 61774)))) <> 0)
                AutoOpenCheckBox.Checked = (Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 59697)))) <> 0)
                ResizeCheckBox.Checked = (Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 58078)))) <> 0)
                SecondComboBox.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 62508)))
                FirstComboBox.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 58488)))
                FilterComboBox.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 59205)))
                ComboBox4.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 62828)))
                ComboBox5.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 58466)))
                ComboBox6.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 59435)))
                ComboBox7.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 61322)))
                ComboBox8.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 57739)))
                ComboBox9.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 57814)))
                NameTextBox2.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 60542)))
                ScheduleListCombo.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 60611)))
                _errorText = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 58192)))
                InputTextBox.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 60276)))
                _categoryList = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 60150)))
                EnableCheckBox.Checked = (Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 60790)))) <> 0)
                SecondOptionCheckBox.Checked = (Val(Convert.ToString(_currentRow(StringDecoder.DecodeString("", 60122)))) <> 0)
                ' ApplyCheckBox and ActiveCheckBox read the same column, each compared with its
                ' own value.
                ApplyCheckBox.Checked = (Convert.ToString(_currentRow(StringDecoder.DecodeString("", 61344))) = StringDecoder.DecodeString("", 61084))
                ActiveCheckBox.Checked = (Convert.ToString(_currentRow(StringDecoder.DecodeString("", 61344))) = StringDecoder.DecodeString("", 60246))
                _imageLocation = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 61606)))
                ' The image is only loaded when a path is stored; ClearFields has already removed
                ' any earlier image.
                If Len(_imageLocation) > 0 Then ImagePreview.ImageLocation = _imageLocation
                FileListTextBox.Text = Convert.ToString(_currentRow(StringDecoder.DecodeString("", 63266)))
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 62925) & Err.Description)
        End Try
        ' Runs after the Try, so it is reached even when loading fails. Setting _hasChanges to
        ' False marks the record as unmodified.
        _isLoading = False
        _hasChanges = False
        ' Runs after _currentName has been read, so the tree highlights this record's groups.
        Me.LoadGroups()
        Me.UpdateControlStates()
        ' Set after UpdateControlStates so a freshly loaded record starts with Save off.
        SaveButton.Enabled = False
    End Sub

    ''' <summary>
    ''' Resets every record field and control to empty or its default. It does not touch _hasChanges
    ''' or _isLoading, which callers set themselves.
    ''' </summary>
    Private Sub ClearFields()
        _currentRow = Nothing
        _currentName = ""
        _categoryList = ""
        _imageLocation = ""
        _errorText = ""
        _cachedTable = Nothing
        _cachedDataSet = Nothing
        _groupChanged = False
        _groupSelected = False
        IdTextBox.Text = ""
        NameTextBox.Text = ""
        NameTextBox.ForeColor = SystemColors.WindowText
        NameTextBox.BackColor = SystemColors.Window
        ForeColorSwatch.BackColor = NameTextBox.ForeColor
        BackColorSwatch.BackColor = NameTextBox.BackColor
        ColorSwatch.BackColor = SystemColors.Window
        AccentColorSwatch.BackColor = SystemColors.Window
        For Each box As Control In New Control() {EmailTextBox, AmountTextBox, SearchTextBox, ModeComboBox, InputTextBox, NameTextBox2, FileListTextBox, ScheduleListCombo, FirstComboBox, SecondComboBox, FilterComboBox, ComboBox4, ComboBox5, ComboBox6, ComboBox7, ComboBox8, ComboBox9}
            box.Text = ""
        Next
        For Each check As CheckBox In New CheckBox() {EnableCheckBox, SecondOptionCheckBox, ApplyCheckBox, ActiveCheckBox, DoubleAllowCheckBox, AutoOpenCheckBox, ResizeCheckBox}
            check.Checked = False
        Next
        ImagePreview.Image = Nothing
    End Sub

    ''' <summary>
    ''' Add a new record. Display a message window if other changes have not been saved. 
    ''' </summary>
    Public Sub CreateGroup(Optional ByVal skipPrompt As Boolean = False)
        ' Starts a new record. An optional confirmation comes first. Then, if Save is enabled, the
        ' user is asked about saving: Yes saves first, No discards the changes, and Cancel stops.
        ' Finally a new id is requested from SQL_Get_NextID.
        Dim proceed As Boolean
        Dim newId As Integer
        Dim result As System.Windows.Forms.DialogResult
        Dim confirmed As Boolean
        If Not skipPrompt Then
            confirmed = (MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 61223), StringDecoder.DecodeString("", 59526), "", "", ""), MsgBoxStyle.YesNo) = MsgBoxResult.Yes)
            If confirmed Then proceed = True
        Else
            proceed = True
        End If

        If proceed = True Then
            ' Set before the unsaved-changes prompt; this method does not reset it afterwards.
            _hasChanges = True
            ' The Save button's enabled state is what decides whether there are unsaved changes to
            ' ask about.
            If SaveButton.Enabled = True Then
                result = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 60324), StringDecoder.DecodeString("", 59884), "", "", ""), "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                ElseIf result = Windows.Forms.DialogResult.Yes Then
                    Me.SaveSchedule()
                End If
            End If

            newId = modSQL.SQL_Get_NextID(1, 0, 0)
            ' A non-positive id shows an error and closes the form instead of opening an empty
            ' record.
            If newId <= 0 Then
                MsgBox(StringDecoder.DecodeString("", 61379), MsgBoxStyle.Critical)
                Me.Close()
            Else
                Me.ClearFields()
                IdTextBox.Text = newId.ToString
                Me.LoadGroups()
                Me.UpdateControlStates()
                ' UpdateControlStates has just enabled Delete for the numeric id, so Delete and
                ' Save are switched off here for the unsaved new record.
                SaveButton.Enabled = False ' SAVE CHANGES
                DeleteButton.Enabled = False
                NameTextBox.Focus()

            End If
        End If
    End Sub


End Class
