' Event handlers for an editing form. They enable SaveButton whenever a field changes and keep
' selections in two delimited strings: _categoryList holds group ids each paired with a value from
' 0 to 10, and _currentName holds bare ids. The two tree handlers cancel the selection and clear
' SelectedNode, so each mouse click toggles a node's membership and highlight instead of selecting
' it. Custom colours for the colour picker are read from and written back to an ini file around
' the dialog. Grid clicks, the image preview and the tools menu open dialogs or run SQL, then
' clear _cachedTable or _cachedDataSet before reloading so the grid refetches.
Partial Public Class MainForm4
    Inherits Form

    ' VARS ---------------------------------------------------------------------

    ' LOCAL DATATABLE, ETC

    ' HOLDS ID OF SELECTED GROUP

    ' EVENT HANDLERS  --------------------------------------------------------------------------------------------
    Private Sub PickColorClick(ByVal sender As Object, ByVal e As EventArgs) Handles ColorSwatch.Click
        Dim colorIndex As Short
        Dim settingsFile As IniFile
        ' The settings file lives in the application data directory; it is read before the picker
        ' opens and written after it closes.
        settingsFile = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        ' An empty string is the default, so a missing key skips the whole restore block and the
        ' picker keeps its current custom colours.
        Dim colorText As String = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63674), ""))
        Try
            If Len(colorText) > 0 Then
                ' If the split gives fewer than sixteen entries, indexing it throws and the Catch
                ' shows the error, leaving CustomColors unchanged.
                Dim parts() As String = (colorText & StringDecoder.DecodeString("", 63260)).Split(New Char() {","c})
                Dim colors(16) As Integer
                For colorIndex = 0 To 15
                    If IsNumeric(parts(colorIndex)) Then
                        colors(colorIndex) = CInt(parts(colorIndex))
                    Else
                        ' A non-numeric entry falls back to 16777215, so one bad value does not
                        ' stop the other fifteen from loading.
                        colors(colorIndex) = 16777215
                    End If
                Next
                ' Exactly sixteen values are passed, taken from indexes 0 to 15.
                ColorPicker.CustomColors = New Integer() {colors(0), colors(1), colors(2), colors(3), _
                    colors(4), colors(5), colors(6), colors(7), colors(8), colors(9), colors(10), _
                    colors(11), colors(12), colors(13), colors(14), colors(15)}
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 59003) & Err.Description, MsgBoxStyle.OkOnly)
        End Try
        ColorPicker.AnyColor = True

        ' set default color to current
        ColorPicker.Color = ColorSwatch.BackColor
        ' The dialog result is not checked, so cancelling still writes the picker's colour back to
        ' the swatch and enables saving.
        ColorPicker.ShowDialog()
        ColorSwatch.BackColor = ColorPicker.Color
        SaveButton.Enabled = True
        colorText = ""
        For colorIndex = 0 To 15
            ' Each of the sixteen custom colours is followed by a decoded separator, and the
            ' result is written under the same section and key read above.
            colorText = colorText & ColorPicker.CustomColors(colorIndex) & StringDecoder.DecodeString("", 60849)
        Next
        settingsFile.WriteString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63674), colorText)
        settingsFile = Nothing

        ColorPicker.Dispose()
    End Sub

    Private Sub OnGroupTreeBeforeSelect(ByVal sender As Object, ByVal e As  _
     TreeViewCancelEventArgs) Handles GroupTree.BeforeSelect
        ' IN: PRESS TREEVIEW NODE (CHECK CHECKBOX)

        If e.Action = TreeViewAction.ByMouse Then
            ' This flag is set on every mouse click, even when the attachment check below blocks
            ' the edit.
            _groupChanged = True

            ' Select returns an empty array when no attachment row matches this node, so
            ' GetUpperBound(0) is -1 and editing is allowed.
            If (_attachmentsData.Tables(0).Select( _
            StringDecoder.DecodeString("", 62319) & e.Node.Name).GetUpperBound(0) < 0) Then
                SaveButton.Enabled = True

                Dim defaultValue As String
                Dim answer As String
                defaultValue = ""

                If _categoryList.Contains(StringDecoder.DecodeString("", 60849) & e.Node.Name & _
                    StringDecoder.DecodeString("", 57386)) Then
                    ' The node is already listed, so the click removes its entry and resets the
                    ' colours.
                    _categoryList = _categoryList.Replace(StringDecoder.DecodeString("", 60849) & e.Node.Name & StringDecoder.DecodeString("", 57386), StringDecoder.DecodeString("", 59021))
                    e.Node.ForeColor = Color.Black
                    e.Node.BackColor = Color.White

                Else
                    defaultValue = ""

                    answer = InputBox(StringDecoder.DecodeString("", 63692) & NameTextBox.Text & _
                    StringDecoder.DecodeString("", 63559), StringDecoder.DecodeString("", 58085), defaultValue)

                    If IsNumeric(answer) Then

                        ' Only 0 to 10 inclusive is stored; any other answer, a non-numeric one or
                        ' a cancelled prompt leaves the list and the node unchanged.
                        If (answer >= 0 And answer <= 10) Then
                            _categoryList = _categoryList & StringDecoder.DecodeString("", 60849) & e.Node.Name & StringDecoder.DecodeString("", 57386) & _
                                answer & StringDecoder.DecodeString("", 60849)
                            e.Node.ForeColor = Color.White
                            e.Node.BackColor = SystemColors.MenuHighlight
                            e.Node.Text &= StringDecoder.DecodeString("", 58050) & answer & StringDecoder.DecodeString("", 61567)
                        End If
                    End If

                End If

                Dim ids As New ArrayList()
                Dim values As New ArrayList()
                For Each item As String In _categoryList.Split(New Char() {","c})
                    If Len(item) > 2 Then
                        ' InStr is 1-based, so pos-1 is the zero-based index where the separator
                        ' starts. If it starts at position 3, the id is the first two characters
                        ' and the value is everything from the third character onward.
                        ids.Add(item.Substring(0, InStr(item, StringDecoder.DecodeString("", 57386)) - 1))
                        values.Add(item.Substring(InStr(item, StringDecoder.DecodeString("", 57386))))
                    End If
                Next

                ' The clicked node comes first, followed by every positive numeric id still in the
                ' list. This makes the query cover the clicked group even after it has been
                ' removed.
                Dim nameList As String = "" & e.Node.Name
                For i As Integer = 0 To ids.Count - 1
                    If IsNumeric(ids(i)) Then
                        If CInt(ids(i)) > 0 Then nameList = nameList & StringDecoder.DecodeString("", 60849) & CStr(ids(i))
                    End If
                Next

                Dim sql As String = StringDecoder.DecodeString("", 58207) & nameList & StringDecoder.DecodeString("", 59505)
                Dim groupTable As DataTable = JallaTo.modSQL.SQL_Read_DataSet(sql, Nothing, False, False, False, False).Tables(0)

                If Not _categoryList.Contains(StringDecoder.DecodeString("", 60849) & e.Node.Name & StringDecoder.DecodeString("", 57386)) Then
                    ' When the node is no longer listed, its text is reset from the query result.
                    ' This drops the value suffix that was appended when it was added.
                    e.Node.Text = CStr(groupTable.Select(StringDecoder.DecodeString("", 62949) & e.Node.Name)(0)(StringDecoder.DecodeString("", 61316)))
                End If

                ' The list is rebuilt from the parsed pairs, keeping only ids that the query
                ' returned. Stale groups are dropped and the ends are re-wrapped.
                _categoryList = ""
                For j As Integer = 0 To ids.Count - 1
                    If IsNumeric(ids(j)) Then
                        If CInt(ids(j)) > 0 Then
                            If groupTable.Select(StringDecoder.DecodeString("", 62949) & CStr(ids(j))).GetUpperBound(0) >= 0 Then
                                _categoryList = _categoryList & StringDecoder.DecodeString("", 60849) & CStr(ids(j)) & StringDecoder.DecodeString("", 57386) & CStr(values(j))
                            End If
                        End If
                    End If
                Next
                _categoryList &= StringDecoder.DecodeString("", 60849)
                ' Cancelling stops the tree from actually selecting the node, so the colour
                ' highlight alone shows membership.
                e.Cancel = True

            End If

            GroupTree.SelectedNode = Nothing
            ' The pattern is replaced in a loop because one Replace pass can leave new matches
            ' behind. This cleanup runs for every mouse click, even when the attachment check
            ' skipped the edit.
            Do While InStr(_categoryList, StringDecoder.DecodeString("", 58359)) > 0
                _categoryList = _categoryList.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
            Loop

        End If

    End Sub

    Private Sub OnRecordCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles RecordGrid.CellClick
        ' Column 0 selects the action: 0 opens the slot dialog, a positive value asks for
        ' confirmation and then runs a write statement built from that value, and negatives do
        ' nothing.
        If IsNumeric(Convert.ToInt32(RecordGrid.CurrentRow.Cells(0).Value)) Then
            If Convert.ToInt32(RecordGrid.CurrentRow.Cells(0).Value) = 0 Then
                ShowPagesDialog()
            ElseIf Convert.ToInt32(RecordGrid.CurrentRow.Cells(0).Value) > 0 Then
                Try
                    If MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60755), StringDecoder.DecodeString("", 62842), "", "", ""), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        If JallaTo.modSQL.SQL_Write_DataSet("", StringDecoder.DecodeString("", 60815) & Convert.ToInt32(RecordGrid.CurrentRow.Cells(0).Value) & "", Nothing, Nothing, False) Then
                            ' The cached table is dropped only after a successful write, so
                            ' RefreshGrid refetches. Any exception in this block is swallowed
                            ' silently.
                            _cachedTable = Nothing
                            RefreshGrid()
                        Else
                            MsgBox(StringDecoder.DecodeString("", 57631), MsgBoxStyle.Critical)
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub OnExpandCheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ApplyCheckBox.CheckedChanged
        SaveButton.Enabled = True
        ' This handler and OnCollapseCheckChanged keep the two boxes opposite. Checking this box
        ' clears ActiveCheckBox, whose handler then sets this box to True. It is already True, so
        ' no further event fires and the bounce stops.
        ActiveCheckBox.Checked = Not ApplyCheckBox.Checked
    End Sub

    Private Sub OnImageBrowseClick(ByVal sender As Object, ByVal e As EventArgs) Handles ImagePreview.Click
        Dim dialog As MainForm2
        Dim newPath As String = ""

        dialog = New MainForm2()

        With dialog
            .ImagePath = ImagePreview.ImageLocation

            ' CInt throws if IdTextBox does not hold a number.
            .FileNumber = CInt(IdTextBox.Text)

            .ShowPreview = True

            .ShowDialog()

            ' Only an OK result updates the preview, _imageLocation and SaveButton. The image is
            ' cleared before the new location is assigned.
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                ImagePreview.Image = Nothing
                newPath = .ImagePath
                ImagePreview.ImageLocation = newPath
                _imageLocation = newPath
                SaveButton.Enabled = True
            End If

            .Dispose()

        End With

    End Sub

    Private Sub OnOpenLinkClick(ByVal sender As Object, ByVal e As EventArgs) Handles CancelButton2.Click

        Dim linkText As String = FileListTextBox.Text & StringDecoder.DecodeString("", 58283)
        Dim target As String
        ' parts(1) is indexed unconditionally below, so the text plus its decoded suffix must
        ' split into at least two pieces.
        Dim parts() As String = linkText.Split(New Char() {","c})   ' new char() assings "," as delimeter

        target = StringDecoder.DecodeString("", 60031) & parts(0)

        If Len(parts(1)) > 0 Then
            target = target & StringDecoder.DecodeString("", 60849) & parts(1)
        End If

        ' The built target is handed to the shell, which opens it with whatever handler is
        ' registered for it.
        Process.Start(target)

    End Sub

    Private Sub OnSaveEnableClick(ByVal sender As Object, ByVal e As EventArgs) Handles FileListTextBox.TextChanged
        SaveButton.Enabled = True
    End Sub

    Private Sub OnCategoryTreeBeforeSelect(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles CategoryTree.BeforeSelect
        ' Clicks are ignored while _isLoading is set, and so are nodes with the excluded decoded
        ' name.
        If Not _isLoading Then
            If e.Action = TreeViewAction.ByMouse And Not (e.Node.Name = StringDecoder.DecodeString("", 60944)) Then
                ' A node whose name equals the current record's id is refused with an error and
                ' never added.
                If e.Node.Name = IdTextBox.Text Then
                    MsgBox(StringDecoder.DecodeString("", 62936), MsgBoxStyle.Critical)
                Else
                    If CInt(e.Node.Name) >= 0 Then
                        _groupSelected = True
                        SaveButton.Enabled = True
                        If _currentName.Contains(StringDecoder.DecodeString("", 60849) & e.Node.Name & StringDecoder.DecodeString("", 60849)) Then
                            ' Removal replaces the wrapped id with a single separator, so
                            ' neighbouring entries keep their delimiters. With ids 3 and 7 listed,
                            ' removing 3 leaves only 7, still wrapped.
                            _currentName = _currentName.Replace(StringDecoder.DecodeString("", 60849) & e.Node.Name & StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 60849))
                            e.Node.ForeColor = Color.Black
                            e.Node.BackColor = Color.White
                            e.Cancel = True
                        Else
                            _currentName = _currentName & StringDecoder.DecodeString("", 60849) & e.Node.Name & StringDecoder.DecodeString("", 60849)
                            e.Node.ForeColor = Color.White
                            e.Node.BackColor = SystemColors.MenuHighlight
                            ' Only an add updates _selectedGroupId and the details panel; a
                            ' removal leaves them showing the last group added.
                            _selectedGroupId = CInt(e.Node.Name)
                            If _selectedGroupId > 0 Then
                                Dim rows() As DataRow = JallaTo.modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 63385) & _selectedGroupId)
                                If rows.GetUpperBound(0) >= 0 Then
                                    DetailsGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59418), StringDecoder.DecodeString("", 59468), "", "", "") & _
                                        StringDecoder.DecodeString("", 62705) & _
                                        AppSettings.FormatText(StringDecoder.DecodeString("", 57716), StringDecoder.DecodeString("", 62484), "", "", "") & _
                                        StringDecoder.DecodeString("", 61880) & CStr(rows(0)(StringDecoder.DecodeString("", 61316))) & _
                                        StringDecoder.DecodeString("", 58796)
                                    ' A DBNull detail column is shown as an empty string rather
                                    ' than passed to CStr.
                                    If IsDBNull(rows(0)(StringDecoder.DecodeString("", 62702))) Then
                                        DisplayDetails("")
                                    Else
                                        DisplayDetails(CStr(rows(0)(StringDecoder.DecodeString("", 62702))))
                                    End If
                                End If
                            End If
                            e.Cancel = True
                        End If
                        ' Appending after an existing trailing separator can leave the decoded
                        ' pattern, so it is collapsed until no match remains.
                        Do While _currentName.Contains(StringDecoder.DecodeString("", 58359))
                            _currentName = _currentName.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))
                        Loop
                    End If
                End If
                ' Clearing SelectedNode lets the same node be clicked again and toggled back.
                CategoryTree.SelectedNode = Nothing
            End If
        End If
    End Sub

    Private Sub OnReloadClick(ByVal sender As Object, ByVal e As EventArgs) Handles OptionCheckBox.CheckedChanged
        If Not _isLoading Then
            ' Reloading is skipped while _isLoading is set, so checkbox changes made during the
            ' form's own loading do not trigger it.
            LoadGroups()
        End If
    End Sub

    Private Sub OnEditClick(ByVal sender As Object, ByVal e As EventArgs) Handles ToolsMenuItem.Click
        ' The editor receives fixed ParentId and EntryId values together with this record's number
        ' from IdTextBox.
        Dim editor As New EntryEditorForm()
        With editor
            .ParentId = -2
            .EntryId = -7
            .FileNumber = CInt(IdTextBox.Text)
        End With
        editor.ShowDialog()
        ' The dataset cache is cleared only when the editor reports a save, but LoadGridData runs
        ' in either case.
        If editor.IsSaved Then _cachedDataSet = Nothing
        editor.Dispose()
        LoadGridData()
    End Sub

    ' Add a working-hours slot to this resource
    Private Sub ShowPagesDialog()
        ' The record id from IdTextBox is passed as the dialog's Interval.
        Dim slotDialog As New ScheduleDialog
        slotDialog.Interval = CInt(IdTextBox.Text)
        slotDialog.ShowDialog()
        slotDialog.Dispose()
        ' The cache is cleared and the grid refreshed however the dialog was closed.
        _cachedTable = Nothing
        RefreshGrid()
    End Sub

    Private Sub OnCollapseCheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ActiveCheckBox.CheckedChanged
        SaveButton.Enabled = True
        ' This mirrors OnExpandCheckChanged. The reciprocal update ends after one bounce because
        ' assigning an unchanged Checked value raises no event.
        ApplyCheckBox.Checked = Not ActiveCheckBox.Checked
    End Sub

End Class
