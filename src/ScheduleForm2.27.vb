' Partial code for the schedule form: the grid and menu handlers open EntryEditorForm dialogs for
' the file number in IdTextBox, and a few helpers handle bulk re-saving, report export and tree
' filtering. Most editor handlers pass a negative sentinel EntryId or the id in the current row's
' first cell, then clear _cachedData when needed and call RefreshGrid so the grid reloads.
' SaveButton.Enabled is turned on after a saved edit and, while on, blocks OpenReport.
' _allowCollapse suppresses the description-filter handler during programmatic text changes and
' tree refills. _isLoading2 blocks the delete and cell-click actions while it is set.
Option Strict Off

Imports System.IO

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shown by CellClickMenu when the clicked row's first cell holds zero.
    ''' </summary>
    Friend WithEvents DetailsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _searchLabel As System.Windows.Forms.Label
    Friend WithEvents _countLabel As System.Windows.Forms.Label
    Friend WithEvents _dateLabel As System.Windows.Forms.Label
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Re-saves every matching record through a throwaway ScheduleForm2. When the setting differs
    ''' from the decoded value, AllowDelete becomes True and the whole body is skipped.
    ''' </summary>
    Private Sub ImportRecords()
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 63309)) <> StringDecoder.DecodeString("", 61084) Then
            Me.AllowDelete = True
        End If

        Try
            If Me.AllowDelete = False Then
                ' Runs only for non-empty numeric ValueBox text that differs from the decoded
                ' value.
                If Len(Me.ValueBox.Text) > 0 And IsNumeric(Me.ValueBox.Text) And Me.ValueBox.Text <> StringDecoder.DecodeString("", 60944) Then
                    Dim answer As DialogResult = DialogResult.No
                    ' The table name comes from IdTextBox, bracket-quoted by QuoteTableName. The
                    ' Inactive column is matched against the ValueBox text.
                    Dim mstring As String = "SELECT * FROM " & QuoteTableName(Me.IdTextBox.Text) & " WHERE Inactive = '" & Me.ValueBox.Text & "'"
                    Dim source As DataSet = Nothing
                    Dim ds As DataSet = JallaTo.modSQL.SQL_Read_DataSet(mstring, source, False, False, False, False)
                    ' If no DataSet or table comes back, the resulting exception lands in the
                    ' Catch and shows a message.
                    Dim Therows As Integer = ds.Tables(0).Rows.Count
                    ' With zero rows, answer stays No, so no prompt appears and the loop is
                    ' skipped.
                    If Therows >= 1 Then
                        answer = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62496), StringDecoder.DecodeString("", 62688), CStr(Therows), "", ""), "JallaTo", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    End If
                    If answer = DialogResult.Yes Then
                        ' For each row, PageSize is reset, a new form loads the entry keyed by the
                        ' Ga column, and the entry is saved with AllowDelete on. The form is then
                        ' disposed before the next row.
                        For Each dr As DataRow In ds.Tables(0).Select
                            AppSettings.PageSize = 0
                            Dim f As New ScheduleForm2
                            f.LoadEntry(0, CInt(dr("Ga")), "", "")
                            f.AllowDelete = True
                            f.SaveSchedule(True, False, False, False)
                            f.Dispose()
                        Next
                    End If
                    answer = DialogResult.None
                    GC.Collect()
                End If
            End If

        Catch ex As Exception
            ' Err.Description here reflects the exception just caught.
            MsgBox(StringDecoder.DecodeString("", 62294) & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Doubles every closing bracket so the name stays one bracketed identifier, e.g. "a]b" becomes
    ''' "[a]]b]".
    ''' </summary>
    Private Shared Function QuoteTableName(ByVal name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

    Private Sub OpenReport()

        ' An enabled SaveButton stops the export and shows an information message instead.
        If Me.SaveButton.Enabled = True Then
            MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57503), StringDecoder.DecodeString("", 60549), "", "", ""), "JallaTo", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim exportDialog As ExportForm = New ExportForm
            Dim startDate As Date = Me.StartDatePicker.Value
            exportDialog.ConfigureExport(startDate, -99, Nothing)
            exportDialog.CurrentFilePath = StringDecoder.DecodeString("", 63385) & Me.IdTextBox.Text & ")"
            ' The dialog is configured before ShowDialog, and its date, days and mode controls are
            ' disabled, so the user cannot change the range it was given.
            exportDialog.IsBusy = True
            exportDialog.EndDatePicker.Enabled = False
            exportDialog.StartDatePicker.Enabled = False
            exportDialog.DaysPerTextReportTextBox.Enabled = False
            exportDialog.ModeComboBox.Enabled = False
            exportDialog.ShowDialog()
            exportDialog.Dispose()

            Try
                ' After the dialog closes, a non-empty DefaultLanguage is treated as a file path.
                ' It is opened through the shell if it exists, or a warning naming it is shown.
                If Len(AppSettings.DefaultLanguage) > 0 Then
                    If File.Exists(AppSettings.DefaultLanguage) = False Then
                        MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59176), StringDecoder.DecodeString("", 62847), "", "", "") & StringDecoder.DecodeString("", 59592) & AppSettings.DefaultLanguage & StringDecoder.DecodeString("", 60146), MsgBoxStyle.Exclamation)
                    Else
                        Process.Start(AppSettings.DefaultLanguage)
                    End If
                    ' Cleared so a later report does not reopen the same file. If Process.Start
                    ' throws, control jumps to the Catch first and the value stays set.
                    AppSettings.DefaultLanguage = ""
                End If

            Catch exc As Exception
                MsgBox(StringDecoder.DecodeString("", 60687) & Err.Description)
            End Try

            GC.Collect()
        End If

    End Sub

    Private Sub OpenReportClick(ByVal sender As Object, ByVal e As EventArgs)
        Me.OpenReport()
    End Sub

    ''' <summary>
    ''' Runs on DescriptionTextBox focus and removes the placeholder text. _allowCollapse is True
    ''' during the assignment so FilterTimerTick ignores the resulting TextChanged.
    ''' </summary>
    Private Sub ClearFilterClick(ByVal sender As Object, ByVal e As EventArgs) Handles DescriptionTextBox.GotFocus
        Me._allowCollapse = True

        If Me.DescriptionTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "") Then
            Me.DescriptionTextBox.Text = ""
        End If

        Me._allowCollapse = False

    End Sub

    ''' <summary>
    ''' Runs on DescriptionTextBox text changes. When not suppressed, it ignores the bare
    ''' placeholder, strips the placeholder from typed text and restarts RefreshTimer, so the tree
    ''' refresh waits for a pause in typing.
    ''' </summary>
    Private Sub FilterTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles DescriptionTextBox.TextChanged
        If Me._allowCollapse = False Then
            If Me.DescriptionTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "") Then
                Exit Sub
            End If

            Me.DescriptionTextBox.Text = Me.DescriptionTextBox.Text.Replace(AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", ""), "")
            ' Disabling then re-enabling resets the timer's countdown, which is how each keystroke
            ' postpones the refresh.
            Me.RefreshTimer.Enabled = False
            Me.RefreshTimer.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Stops the timer so it fires once per pause. It then refills every expanded top-level node;
    ''' collapsed nodes are left alone. _allowCollapse stays True for the whole refill.
    ''' </summary>
    Private Sub ExpandTreeNodes(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
        Me._allowCollapse = True
        Me.RefreshTimer.Enabled = False

        For Each node As TreeNode In Me.GroupTree.Nodes
            If node.IsExpanded Then
                FillTreeView(node, 0, False)
            End If
        Next
        Me._allowCollapse = False
    End Sub

    Private Sub OnDragEnterText(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DescriptionTextBox2.DragEnter
        ' Only plain-text drags get a drop effect; other data shows no drop cursor.
        If e.Data.GetDataPresent(DataFormats.Text) = True Then
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Private Sub OnDragDropText(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DescriptionTextBox2.DragDrop
        If e.Data.GetDataPresent(DataFormats.Text) = True Then
            DescriptionTextBox2.Text = e.Data.GetData(DataFormats.Text)
        End If
    End Sub

    ''' <summary>
    ''' Runs on ExitMenuItem click with EntryId -2. The cache is cleared only on a save, but the
    ''' grid is refreshed either way. Unlike the edit handlers, SaveButton is not enabled.
    ''' </summary>
    Private Sub AddRecordClick(ByVal sender As Object, ByVal e As EventArgs) Handles ExitMenuItem.Click

        Dim t As New EntryEditorForm

        t.ParentId = -1
        t.EntryId = -2
        t.FileNumber = Me.IdTextBox.Text

        t.ShowDialog()
        If t.IsSaved = True Then
            Me._cachedData = Nothing
        End If
        t.Dispose()
        Me.RefreshGrid()

    End Sub

    ''' <summary>
    ''' Runs on ExportMenuItem click with EntryId -1. A saved dialog clears the cache and enables
    ''' SaveButton, which then blocks OpenReport.
    ''' </summary>
    Private Sub EditRecordClick(ByVal sender As Object, ByVal e As EventArgs) Handles ExportMenuItem.Click
        Dim t As New EntryEditorForm
        t.ParentId = -1
        t.EntryId = -1
        t.FileNumber = Me.IdTextBox.Text
        t.ShowDialog()
        If t.IsSaved = True Then
            Me._cachedData = Nothing
            Me.SaveButton.Enabled = True
        End If
        t.Dispose()
        Me.RefreshGrid()

    End Sub

    ''' <summary>
    ''' Runs on HelpMenuItem click with EntryId -6 and TypeCombo index 4, set before the dialog
    ''' shows. TypeCombo needs at least five items, or SelectedIndex throws. IsSaved is not checked,
    ''' so the cache is always cleared.
    ''' </summary>
    Private Sub DuplicateRecordClick(ByVal sender As Object, ByVal e As EventArgs) Handles HelpMenuItem.Click
        Dim t As New EntryEditorForm
        t.ParentId = -1

        t.EntryId = -6

        t.FileNumber = Me.IdTextBox.Text
        t.TypeCombo.SelectedIndex = 4
        t.ShowDialog()
        t.Dispose()
        Me._cachedData = Nothing
        Me.RefreshGrid()
    End Sub

    ''' <summary>
    ''' Runs on ClearMenuItem click with EntryId -3, with the same save handling as EditRecordClick.
    ''' </summary>
    Private Sub CopyRecordClick(ByVal sender As Object, ByVal e As EventArgs) Handles ClearMenuItem.Click
        Dim t As New EntryEditorForm
        t.ParentId = -1
        t.EntryId = -3
        t.FileNumber = Me.IdTextBox.Text
        t.ShowDialog()
        If t.IsSaved = True Then
            Me._cachedData = Nothing
            Me.SaveButton.Enabled = True
        End If
        t.Dispose()
        Me.RefreshGrid()
    End Sub

    ''' <summary>
    ''' Runs on CollapseItem click. It opens no dialog: it loads the current row's entry with
    ''' ChooseSource and then calls OpenOutput. A row whose id starts with the decoded value opens
    ''' locked.
    ''' </summary>
    Private Sub ViewRecordClick(ByVal sender As Object, ByVal e As EventArgs) Handles CollapseItem.Click
        Dim appt_state As String
        Try
            ' With no current row or an empty first cell, this throws and the Catch shows the
            ' message.
            appt_state = CStr(Me.DetailGrid.CurrentRow.Cells(0).Value).Substring(0, 1)

            Dim t As New EntryEditorForm
            If appt_state = StringDecoder.DecodeString("", 60944) Then t.Locked = True
            t.ParentId = -1
            t.EntryId = CInt(Me.DetailGrid.CurrentRow.Cells(0).Value)
            t.FileNumber = Me.IdTextBox.Text
            t.ChooseSource()
            t.OpenOutput()
            t.Dispose()
            Me.RefreshGrid()

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 57657) & Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on ImportItem click and opens the current row's entry for editing, locked under the
    ''' same first-character rule.
    ''' </summary>
    Private Sub EditCellClick(ByVal sender As Object, ByVal e As EventArgs) Handles ImportItem.Click
        Dim appt_state As String
        Dim t As EntryEditorForm

        Try
            appt_state = CStr(Me.DetailGrid.CurrentRow.Cells(0).Value).Substring(0, 1)
            t = New EntryEditorForm
            If appt_state = StringDecoder.DecodeString("", 60944) Then t.Locked = True
            t.ParentId = -1
            t.EntryId = CInt(Me.DetailGrid.CurrentRow.Cells(0).Value)
            t.FileNumber = Me.IdTextBox.Text

            t.ShowDialog()
            If t.IsSaved = True Then
                Me._cachedData = Nothing
                Me.SaveButton.Enabled = True
            End If
            t.Dispose()
            Me.RefreshGrid()
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 57657) & Err.Description, MsgBoxStyle.Exclamation)
        End Try


    End Sub

    ''' <summary>
    ''' Runs on ExpandItem click and is refused while _isLoading2 is set. The entry is loaded under
    ''' its real id first; only then is EntryId switched to 0 before SaveEntry, so the save acts on
    ''' the loaded data.
    ''' </summary>
    Private Sub DeleteRecordClick(ByVal sender As Object, ByVal e As EventArgs) Handles ExpandItem.Click

        If Me._isLoading2 = True Then
            MessageBox.Show(StringDecoder.DecodeString("", 59623), "JallaTo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim appt_state As String
        Dim t As EntryEditorForm
        Try
            appt_state = CStr(Me.DetailGrid.CurrentRow.Cells(0).Value).Substring(0, 1)
            t = New EntryEditorForm
            If appt_state = StringDecoder.DecodeString("", 60944) Then t.Locked = True
            t.ParentId = -1
            t.EntryId = CInt(Me.DetailGrid.CurrentRow.Cells(0).Value)
            t.FileNumber = Me.IdTextBox.Text
            t.ChooseSource()
            t.EntryId = 0
            t.SaveEntry()
            t.Dispose()
            Me._cachedData = Nothing
            Me.RefreshGrid()
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 57657) & Err.Description, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on MoveItem click. It has no Try, so a missing current row throws to the caller.
    ''' </summary>
    Private Sub ConfirmDeleteClick(ByVal sender As Object, ByVal e As EventArgs) Handles MoveItem.Click
        If Me._isLoading2 = True Then
            Dim result As DialogResult = MessageBox.Show(StringDecoder.DecodeString("", 59623), "JallaTo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim t As New EntryEditorForm
        t.ParentId = -1
        t.EntryId = CInt(Me.DetailGrid.CurrentRow.Cells(0).Value)
        t.FileNumber = Me.IdTextBox.Text
        t.ChooseSource()

        ' NameBox text from the first load is kept in FilePath before EntryId becomes -6 and type
        ' index 4, then ChooseSource runs a second time.
        t.FilePath = t.NameBox.Text
        t.EntryId = -6
        t.TypeCombo.SelectedIndex = 4

        t.ChooseSource()
        t.Dispose()
        Me._cachedData = Nothing
        Me.RefreshGrid()
    End Sub

    ''' <summary>
    ''' Shows GridContextMenu near the cursor when the first cell is positive. Screen coordinates
    ''' are offset by the form's position, and row 0 is deselected afterwards.
    ''' </summary>
    Private Sub ShowRowMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DetailGrid.CellClick

        If IsNumeric(Convert.ToInt32(Me.DetailGrid.CurrentRow.Cells(0).Value)) = True _
                              Then
            If Convert.ToInt32(Me.DetailGrid.CurrentRow.Cells(0).Value) > 0 Then

                Me.GridContextMenu.Show(Me, MousePosition.X - Me.Left + 6, MousePosition.Y - Me.Top - 5)
                Me.DetailGrid.Rows(0).Selected = False

            End If

        End If

    End Sub

    ''' <summary>
    ''' Refused while _isLoading2 is set, and header clicks (RowIndex -1) are ignored. A first cell
    ''' of 0 shows DetailsMenu. The ElseIf is reached only for positive values, which open the
    ''' editor, while negative values do nothing.
    ''' </summary>
    Private Sub CellClickMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DetailsGrid.CellClick
        Dim appt_state As String
        Dim t As EntryEditorForm

        If Me._isLoading2 = True Then
            Dim result As DialogResult = MessageBox.Show(StringDecoder.DecodeString("", 59623), "JallaTo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If e.RowIndex >= 0 Then
            If IsNumeric(Convert.ToInt32(Me.DetailsGrid.CurrentRow.Cells(0).Value)) = True Then

                If Convert.ToInt32(Me.DetailsGrid.CurrentRow.Cells(0).Value) = 0 Then
                    Me.DetailsMenu.Show(Me, MousePosition.X - Me.Left + 6, MousePosition.Y - Me.Top - 5)

                ElseIf Convert.ToInt32(Me.DetailsGrid.CurrentRow.Cells(0).Value) >= 0 Then
                    Try
                        appt_state = CStr(Me.DetailsGrid.CurrentRow.Cells(0).Value).Substring(0, 1)
                        t = New EntryEditorForm
                        If appt_state = StringDecoder.DecodeString("", 60944) Then t.Locked = True
                        t.ParentId = -1
                        t.EntryId = CInt(Me.DetailsGrid.CurrentRow.Cells(0).Value)
                        t.FileNumber = Me.IdTextBox.Text

                        t.ShowDialog()
                        If t.IsSaved = True Then
                            Me._cachedData = Nothing
                        End If
                        t.Dispose()
                        Me.RefreshGrid()

                    Catch ex As Exception
                        MsgBox(StringDecoder.DecodeString("", 57657) & Err.Description, MsgBoxStyle.Exclamation)
                    End Try

                End If

            End If
        End If
    End Sub

End Class
