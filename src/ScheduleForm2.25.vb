' Lets the user add groups to a selection, copy the current record to other groups, and assign the
' current row to groups. The menu and button handlers at the end mostly hand off to these routines
' or to other methods of the form. AddMissingGroups queries groups for the selected keys and may
' extend the caller's selection, clear `_loadedTable` and rebuild through `toolsMenu`.
' CopyToGroups saves one new `ScheduleForm2` per picked key. AssignToGroups writes `_currentRow`
' either through rendered templates and `GroupWriter` or through
' `ScheduleForm.ProcessScheduleRow`, chosen by a stored setting. Copying and assigning both refuse
' to run while `SaveButton` is enabled, so unsaved edits must be saved first.
Imports Microsoft.Win32
Imports System.ComponentModel
Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are declared WithEvents so that `Handles` clauses anywhere in the partial class can
    ''' attach handlers to them.
    ''' </summary>
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents SeparatorOne As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollapseItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorTwo As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImportItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorThree As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportItem As System.Windows.Forms.ToolStripMenuItem

#Region "Public Variables..."

#End Region

#Region "Tree Form..."
    ''' <summary>
    ''' `selection` is ByRef, so keys appended here are visible to the caller after the call
    ''' returns.
    ''' </summary>
    Private Sub AddMissingGroups(ByRef selection As String)

        Try

            'new search....
            Dim keyFilter As String = StringDecoder.DecodeString("", 61277)


            'collect together the selected groups...
            Dim keyList As String = selection
            ' Convert.ToChar on a string throws unless the string has exactly one character; that
            ' exception lands in the Catch below.
            Dim separator As Char = Convert.ToChar(StringDecoder.DecodeString("", 60849))
            Dim keys() As String = keyList.Split(separator)
            Dim index As Integer = 0
            Dim key As String
            For index = 0 To keys.Length - 1
                key = keys(index)
                ' Only positive numeric keys go into the filter. Empty segments, text and values
                ' such as "0" or "-3" are skipped, so for an input like "5,x,0" only 5 is added.
                If IsNumeric(key) Then
                    If CInt(key) > 0 Then
                        'primary key is numeric
                        keyFilter = String.Concat(keyFilter, StringDecoder.DecodeString("", 60849), key)
                    End If
                End If

            Next


            Dim answer As Windows.Forms.DialogResult = DialogResult.None
            Dim groupNames As String = ""

            ' The query is the decoded prefix, then the accumulated key filter, then the decoded
            ' suffix. It returns one DataSet, and only its first table is read.
            Dim groupData As DataSet = JallaTo.modSQL.SQL_Read_DataSet(String.Concat(StringDecoder.DecodeString("", 60120), keyFilter, StringDecoder.DecodeString("", 59505)), Nothing, False, False, False, False)
            Dim groupRows() As DataRow = groupData.Tables(0).Select()

            Dim groupRow As DataRow

            For index = 0 To groupRows.Length - 1
                groupRow = groupRows(index)

                ' A row is skipped when its group already exists in the global groups table, or
                ' when its key, wrapped in separators, already occurs in `selection`. The wrapping
                ' stops key 1 from matching inside key 12.
                If JallaTo.modSQL.Global_DataTable_Groups.Select(String.Concat(StringDecoder.DecodeString("", 63385), CStr(groupRow(StringDecoder.DecodeString("", 57565))))).GetUpperBound(0) >= 0 Then
                ElseIf InStr(selection, String.Concat(StringDecoder.DecodeString("", 60849), CStr(groupRow(StringDecoder.DecodeString("", 57465))), StringDecoder.DecodeString("", 60849))) > 0 Then
                Else
                    ' The question is asked at most once. The first answer then applies to every
                    ' later missing group, so answering No skips them all.
                    If answer = DialogResult.None Then
                        answer = MessageBox.Show(StringDecoder.DecodeString("", 57768), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If answer = DialogResult.Yes Then
                        ' The key is appended with separators on both sides. This keeps the
                        ' wrapped-key test above working for later rows and later calls.
                        selection = String.Concat(selection, StringDecoder.DecodeString("", 60849), CStr(groupRow(StringDecoder.DecodeString("", 57465))), StringDecoder.DecodeString("", 60849))
                        ' Clearing `_loadedTable` is the signal checked below for whether a reload
                        ' is needed.
                        _loadedTable = Nothing
                        GroupTree.CollapseAll()
                    End If

                End If
            Next


            ' The rebuild runs only when the user accepted at least one group and the loaded table
            ' was cleared.
            If answer = DialogResult.Yes And _loadedTable Is Nothing Then Call toolsMenu()

        Catch ex As Exception
            ' On any error only Err.Description is shown, so `selection` may already hold some of
            ' the new keys.
            MsgBox(String.Concat(StringDecoder.DecodeString("", 58883), Err.Description))
        End Try

    End Sub

    ''' <summary>
    ''' Duplicates the current record once per numeric key picked in `ResourcePickerForm`, with each
    ''' copy saved by a separate hidden instance of this form.
    ''' </summary>
    Private Sub CopyToGroups()

        ' An enabled Save button means unsaved edits. Copying is blocked until they are saved,
        ' because the copies take `IdTextBox` as their source.
        If SaveButton.Enabled = True Then
            MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57395), StringDecoder.DecodeString("", 62394), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim isbn13 As String = IdTextBox.Text
            ' A non-empty `ValueBox` that differs from the decoded value overrides `IdTextBox`.
            ' Otherwise `ValueBox` is set from `IdTextBox`, so both show the value that gets
            ' copied.
            If Len(ValueBox.Text) > 0 And ValueBox.Text <> StringDecoder.DecodeString("", 60944) Then
                isbn13 = ValueBox.Text
            Else
                ValueBox.Text = isbn13
            End If


            Try
                Dim picker As New ResourcePickerForm()
                picker.Text = StringDecoder.DecodeString("", 60703)
                picker.StatusLabel.Text = String.Concat(AppSettings.FormatText(StringDecoder.DecodeString("", 60929), StringDecoder.DecodeString("", 62627), "", "", ""), StringDecoder.DecodeString("", 59866))
                ' The keys are cleared before the dialog opens and read after ShowDialog returns,
                ' before Dispose, so a closed picker leaves an empty string and nothing is copied.
                picker.SelectedKeys = ""
                picker.ShowDialog()
                Dim selectedKeys As String = picker.SelectedKeys
                picker.Dispose()

                If Len(selectedKeys) > 0 Then

                    'count the number of items to be copied...
                    Dim itemCount As Integer = 0
                    ' Only numeric comma-separated entries are counted; "3,x,7" gives 2. The copy
                    ' loop below uses the same test, so the count in the prompt matches the copies
                    ' made.
                    For Each cgb_element As String In selectedKeys.Split(",")
                        If IsNumeric(cgb_element) Then itemCount += 1
                    Next

                    Dim uv_title As String = String.Concat(StringDecoder.DecodeString("", 62962), AppSettings.NormalizeSegments(_emailAddress, False), StringDecoder.DecodeString("", 57432), CStr(itemCount), StringDecoder.DecodeString("", 59041), AppSettings.NormalizeSegments(AppSettings.BuildGroupList(selectedKeys, "", StringDecoder.DecodeString("", 60849)), False), StringDecoder.DecodeString("", 62106))
                    Dim uv_response As Windows.Forms.DialogResult = MessageBox.Show(uv_title, StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    Dim bgd_write As String = ""
                    ' On No, a second picker seeded with `_sourceText` lets the user choose the
                    ' groups every copy is written to instead.
                    If uv_response = DialogResult.No Then
                        Dim box_new As New ResourcePickerForm()
                        box_new.Text = StringDecoder.DecodeString("", 62845)
                        box_new.StatusLabel.Text = StringDecoder.DecodeString("", 58949)
                        box_new.SelectedKeys = _sourceText

                        box_new.ShowDialog()
                        bgd_write = box_new.SelectedKeys
                        box_new.Dispose()
                    End If

                    For Each cgb_element As String In selectedKeys.Split(",")
                        If IsNumeric(cgb_element) Then

                            ' `SetRowLocked` uses CInt on `IdTextBox`, so a non-numeric id throws
                            ' here and is reported by the Catch.
                            Dim form_new As New ScheduleForm2() 'copy... in order to duplicate this record....
                            form_new.LoadEntry(0, -1, "", "")
                            form_new.SetRowLocked(CInt(IdTextBox.Text), True)

                            ' Yes keeps the new form's existing `DateFormat` and appends the
                            ' wrapped key. No replaces it with the wrapped key followed by the
                            ' groups from the second picker.
                            If uv_response = DialogResult.Yes Then
                                form_new.DateFormat = String.Concat(form_new.DateFormat, StringDecoder.DecodeString("", 60849), System.Convert.ToString(cgb_element), StringDecoder.DecodeString("", 60849))
                            Else

                                form_new.DateFormat = String.Concat(StringDecoder.DecodeString("", 60849), System.Convert.ToString(cgb_element), StringDecoder.DecodeString("", 60849), bgd_write)
                            End If

                            ' The value must be in place before `SaveSchedule` runs, since the
                            ' save reads it from the copy's own `ValueBox`.
                            form_new.ValueBox.Text = isbn13
                            form_new.SaveSchedule(False, False, False, False, False, False)


                            ' Each copy is closed and disposed inside the loop, so no extra forms
                            ' stay open after the loop.
                            form_new.Close() : form_new.Dispose() : form_new = Nothing
                        End If
                    Next

                    uv_response = DialogResult.None
                    ' One completion message is shown after all copies are saved, whatever the
                    ' number of copies.
                    MessageBox.Show(StringDecoder.DecodeString("", 63579), StringDecoder.DecodeString("", 63504), MessageBoxButtons.OK, MessageBoxIcon.Information)


                End If
            Catch ex As Exception
                MsgBox(String.Concat(StringDecoder.DecodeString("", 58390), Err.Description))
            End Try
        End If
    End Sub

    Private Sub ShowButtonMenu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        ' The menu opens just below the button, 1 pixel in from its left edge.
        ButtonMenu.Show(EditButton, New Point(1, EditButton.Height))
    End Sub

    Private Sub AssignItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextViewItem.Click

        ' The same unsaved-edits guard as in CopyToGroups applies before assigning.
        If SaveButton.Enabled = True Then
            MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57503), StringDecoder.DecodeString("", 60549), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            AssignToGroups(False, "")
        End If
    End Sub

    ''' <summary>
    ''' When `multipleItems` is False, the field text is also updated afterwards. `extraGroups`
    ''' holds further wrapped keys to write when a group check passes.
    ''' </summary>
    Private Sub AssignToGroups(ByVal multipleItems As Boolean, ByVal extraGroups As String)
        Dim success As Boolean

        ' A `_colorBackHex` equal to the decoded value stops the assignment before anything is
        ' written.
        If _colorBackHex = StringDecoder.DecodeString("", 60944) Then
            MsgBox(StringDecoder.DecodeString("", 57898)) : Exit Sub
        End If

        Try
            ' This setting chooses between writing through local templates and handing the row to
            ' `ScheduleForm.ProcessScheduleRow`.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 58501)) = StringDecoder.DecodeString("", 61084) Then
                'this data add only...
                Dim groupSetting As String
                groupSetting = AppSettings.SettingValue(StringDecoder.DecodeString("", 61744))
                Dim matched As Boolean = False
                ' A group setting that contains the decoded value counts as a match at once. For a
                ' single item it also drops `extraGroups`, so the extra write below is skipped.
                If groupSetting.Contains(StringDecoder.DecodeString("", 61277)) Then
                    matched = True
                    If multipleItems = False Then
                        extraGroups = ""
                    End If
                End If

                ' Otherwise a single item needs at least one numeric key from the setting to
                ' occur, wrapped in separators, in `_sourceText`.
                If multipleItems = False And matched = False Then
                    'check at least one group is selected...

                    For Each bgq_element As String In groupSetting.Split(",")
                        If Len(bgq_element) > 0 Then
                            If IsNumeric(bgq_element) Then
                                If _sourceText.Contains(String.Concat(StringDecoder.DecodeString("", 60849), bgq_element, StringDecoder.DecodeString("", 60849))) Then
                                    matched = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If


                ' Failing that, a match may still come from `extraGroups`, checked the same way.
                If Len(extraGroups) > 0 And Not (matched) Then
                    For Each bgq_element As String In groupSetting.Split(",")
                        If Len(bgq_element) > 0 Then
                            If IsNumeric(bgq_element) Then
                                If extraGroups.Contains(String.Concat(StringDecoder.DecodeString("", 60849), bgq_element, StringDecoder.DecodeString("", 60849))) Then
                                    matched = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If

                If matched = True Then
                    Dim groupTemplate As String = ""
                    Dim writeTemplate As String = ""


                    ' Both templates are filled from a file under `SourceFolder` and rendered
                    ' against `_currentRow` before `GroupWriter` writes them with `_sourceText`.
                    Dim formatter As New DateFormatter
                    formatter.LoadTemplate(String.Concat(AppSettings.SourceFolder, StringDecoder.DecodeString("", 62730)), groupTemplate, writeTemplate)

                    Dim groupText As String = formatter.RenderTemplate(Nothing, 0, groupTemplate, _currentRow)
                    Dim writeText As String = formatter.RenderTemplate(Nothing, 0, writeTemplate, _currentRow)
                    formatter = Nothing
                    Dim writer As New GroupWriter
                    writer.WriteGroups(_currentRow, _sourceText, groupText, writeText)

                    ' A single wrapped key is 3 characters long, so this test holds whenever at
                    ' least one extra key is present; these groups get the decoded fixed texts
                    ' rather than the templates.
                    If Len(extraGroups) > 2 Then
                        writer.WriteGroups(_currentRow, extraGroups, StringDecoder.DecodeString("", 62157), StringDecoder.DecodeString("", 62157))
                    End If
                    writer.Dispose()
                End If

            Else
                Dim scheduler As New ScheduleForm
                ' `success` is set only on this branch. On the template branch it stays False, so
                ' CollapseTree never runs after a template write.
                success = scheduler.ProcessScheduleRow(_currentRow, multipleItems, extraGroups)
                scheduler.Dispose()
            End If

            ' A single-item assignment leaves exactly one marker for the current id in
            ' `DescriptionTextBox2`, unless the other marker form is already there.
            If multipleItems = False Then
                'single item...
                If InStr(DescriptionTextBox2.Text, String.Concat(StringDecoder.DecodeString("", 63446), IdTextBox.Text, StringDecoder.DecodeString("", 59505))) > 0 Then
                    'already there...
                Else
                    'new one...
                    DescriptionTextBox2.Text = DescriptionTextBox2.Text.Replace(String.Concat(StringDecoder.DecodeString("", 60708), IdTextBox.Text, StringDecoder.DecodeString("", 59505)), "")
                    DescriptionTextBox2.Text = DescriptionTextBox2.Text.Replace(String.Concat(StringDecoder.DecodeString("", 63446), IdTextBox.Text, StringDecoder.DecodeString("", 59505)), "")

                    ' Both marker forms were removed just above, so appending here cannot create a
                    ' duplicate.
                    DescriptionTextBox2.Text = String.Concat(DescriptionTextBox2.Text, StringDecoder.DecodeString("", 60708), IdTextBox.Text, StringDecoder.DecodeString("", 59505))
                End If

                If success Then
                    ' The tree is collapsed only after `ProcessScheduleRow` reports success.
                    Call CollapseTree(False)
                End If
            End If
        Catch ex As Exception
            ' Errors from either branch, including template loading and group writing, are shown
            ' as critical messages.
            MsgBox(String.Concat(StringDecoder.DecodeString("", 59173), Err.Description), MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Clicking `PasteMenuItem` runs ShowNotes.
    ''' </summary>
    Private Sub NotesItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteMenuItem.Click
        Call ShowNotes()
    End Sub

    ''' <summary>
    ''' Clicking `ContextEditItem` runs the copy flow above, including its unsaved-edits guard.
    ''' </summary>
    Private Sub CopyItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextEditItem.Click
        Call CopyToGroups()
    End Sub

    ''' <summary>
    ''' Clicking `RefreshMenuItem` runs ChooseFile.
    ''' </summary>
    Private Sub ChooseFileItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshMenuItem.Click
        Call ChooseFile()
    End Sub

    ''' <summary>
    ''' Clicking `ContextDeleteItem` runs SavePages with an empty argument.
    ''' </summary>
    Private Sub SavePagesItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextDeleteItem.Click
        Call SavePages("")
    End Sub

#End Region

End Class
