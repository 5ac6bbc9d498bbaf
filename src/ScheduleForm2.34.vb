' Builds FolderTree from a cached table and lets the menu handlers change the id list that drives
' it. toolsMenu loads _loadedTable only when it is Nothing, with a query built from the delimited
' ids in _sourceText, and asks toolsButton for each node's tooltip by filling the _notesText
' template from the row. Handlers that change _sourceText or let a dialog edit data set
' _loadedTable to Nothing before calling toolsMenu, which forces a fresh query. The toggle
' handlers store their check state through AppSettings.IniValue and then call CollapseTree(False)
' while _allowCollapse is raised.
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.Office.Interop
Imports AxMULTIDAYLib
Imports System.Math
Imports System.Drawing.Printing
Imports System.Web.HttpUtility
Imports System.DirectoryServices
Imports System.EventArgs


Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the tooltip text for one row by replacing each placeholder in the _notesText
    ''' template with a column of that row, then stripping trailing separators. Any exception is
    ''' turned into an error message that is returned as the tooltip.
    ''' </summary>
    Private Function toolsButton(ByVal row As DataRow) As String
        ' An empty template gives an empty tooltip, and no replacement or trimming is attempted.
        If Len(_notesText) = 0 Then Return ""

        Dim cnt As String = _notesText

        Try
            ' This first column goes in as Convert.ToString gives it, while every later column
            ' goes through AppSettings.CleanValue first. The replacements run in sequence, so a
            ' value inserted here is searched again by each later Replace.
            Dim oldcnt As String = Replace(cnt, StringDecoder.DecodeString("", 58462), Convert.ToString(row.Item(StringDecoder.DecodeString("", 58281))))
            cnt = Replace(oldcnt, StringDecoder.DecodeString("", 57535), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 61316)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 58924), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 63501)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 57376), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 60542)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 59660), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 62508)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 60839), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 58488)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 63278), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 59205)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 57557), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 62828)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 61907), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 58466)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 60510), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 59435)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 57979), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 61322)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 61057), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 57739)))))
            cnt = Replace(cnt, StringDecoder.DecodeString("", 58077), AppSettings.CleanValue("" & Convert.ToString(row.Item(StringDecoder.DecodeString("", 57814)))))
            ' Trimming first makes the loop below test the last visible character, not trailing
            ' whitespace.
            cnt = cnt.Trim

            ' While the text ends in either separator, two characters are cut from the end and the
            ' text is trimmed again, so a chain of empty fields such as several trailing separator
            ' pairs is removed pair by pair. If the text is empty here, Substring throws and the
            ' Catch below returns the error text instead.
            Do While (cnt.Substring(Len(cnt) - 1, 1) = StringDecoder.DecodeString("", 60849) Or cnt.Substring(Len(cnt) - 1, 1) = StringDecoder.DecodeString("", 61491))
                ' Text of two characters or fewer is left as it is, so the loop cannot cut it down
                ' to nothing.
                If Len(cnt) > 2 Then
                    cnt = cnt.Substring(0, Len(cnt) - 2)
                Else
                    Exit Do
                End If
                cnt = cnt.Trim
            Loop

        Catch ex As Exception
            ' The error prefix plus Err.Description becomes the tooltip, so a failure shows on the
            ' node and is not raised.
            cnt = StringDecoder.DecodeString("", 61123) & Err.Description
        End Try

        Return cnt

    End Function

    ''' <summary>
    ''' Rebuilds FolderTree from _loadedTable, with one node for each distinct key value. The query
    ''' runs only when a caller has set _loadedTable to Nothing beforehand.
    ''' </summary>
    Private Sub toolsMenu()
        FolderTree.Nodes.Clear()

        Dim added As New ArrayList

        Try
            ' The table is cached across calls, so changes to _sourceText show up only after the
            ' cache is cleared.
            If _loadedTable Is Nothing Then
                Dim sql As String = StringDecoder.DecodeString("", 62691) & AppSettings.JoinColumnValues(Nothing, Nothing, _sourceText, False) & StringDecoder.DecodeString("", 59505)
                _loadedTable = JallaTo.modSQL.SQL_Read_DataSet(sql, Nothing, False, False, False, False).Tables(0)
            End If

            ' Rows are taken in the sort order given by the decoded sort expression. When several
            ' rows share a key, the first in that order supplies the node text and tooltip.
            For Each row As DataRow In _loadedTable.Select("", StringDecoder.DecodeString("", 63449))
                ' The added list keeps duplicate keys from producing more than one node. Later
                ' rows with a key already seen are skipped completely.
                If Not added.Contains(CStr(row.Item(StringDecoder.DecodeString("", 58281)))) Then
                    Dim node As TreeNode = FolderTree.Nodes.Add(CStr(row.Item(StringDecoder.DecodeString("", 58281))), AppSettings.CleanValue(CStr(row.Item(StringDecoder.DecodeString("", 61316)))))
                    node.ToolTipText = toolsButton(row)
                    added.Add(CStr(row.Item(StringDecoder.DecodeString("", 58281))))

                    ' The icon is chosen by looking for the key, wrapped in the leading delimiter
                    ' and a status suffix, inside _editedText. The checks run in order and the
                    ' first match wins, so a key listed with two suffixes gets the earlier one's
                    ' icon. A key with no match gets image 1.
                    If _editedText.Contains(StringDecoder.DecodeString("", 60849) & CStr(row.Item(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 58800)) Then
                        node.ImageIndex = 3
                        node.SelectedImageIndex = 3
                    ElseIf _editedText.Contains(StringDecoder.DecodeString("", 60849) & CStr(row.Item(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60602)) Then
                        node.ImageIndex = 4
                        node.SelectedImageIndex = 4
                    ElseIf _editedText.Contains(StringDecoder.DecodeString("", 60849) & CStr(row.Item(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 58967)) Then
                        node.ImageIndex = 5
                        node.SelectedImageIndex = 5
                    ElseIf _editedText.Contains(StringDecoder.DecodeString("", 60849) & CStr(row.Item(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57740)) Then
                        node.ImageIndex = 7
                        node.SelectedImageIndex = 7
                    ElseIf _editedText.Contains(StringDecoder.DecodeString("", 60849) & CStr(row.Item(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 59250)) Then
                        node.ImageIndex = 6
                        node.SelectedImageIndex = 6
                    Else
                        node.ImageIndex = 1
                        node.SelectedImageIndex = 1
                    End If
                End If
            Next

        Catch ex As Exception
            ' Nodes added before the failure stay in place, and one extra node with the error text
            ' is added after them.
            FolderTree.Nodes.Add(StringDecoder.DecodeString("", 60944), StringDecoder.DecodeString("", 61123) & Err.Description)
        End Try

        ' Runs on both the success and the error path.
        FolderTree.ExpandAll()
    End Sub

    ''' <summary>
    ''' Clearing the selection right away keeps FolderTree for display only, with no node left
    ''' selected.
    ''' </summary>
    Private Sub FolderTree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles FolderTree.AfterSelect
        FolderTree.SelectedNode = Nothing
    End Sub

    Private Sub ActionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionButton.Click
        ' The menu opens just under the button's bottom-left corner.
        GridContextMenu2.Show(ActionButton, New System.Drawing.Point(1, ActionButton.Height))
    End Sub

    ''' <summary>
    ''' Toggles the EditMenuItem2 check and writes the matching value to the INI setting. addButton
    ''' reads this check to decide how the search text is prefilled.
    ''' </summary>
    Private Sub filterItem(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditMenuItem2.Click
        If EditMenuItem2.Checked = False Then
            EditMenuItem2.Checked = True
            AppSettings.IniValue(StringDecoder.DecodeString("", 61566), StringDecoder.DecodeString("", 58441)) = StringDecoder.DecodeString("", 61084)
        Else
            EditMenuItem2.Checked = False
            AppSettings.IniValue(StringDecoder.DecodeString("", 61566), StringDecoder.DecodeString("", 58441)) = StringDecoder.DecodeString("", 60944)
        End If

        ' CollapseTree runs only when _allowCollapse is not already raised. The flag is raised for
        ' the call and lowered afterwards, so a call already in progress is not run again.
        If Not _allowCollapse Then
            _allowCollapse = True
            CollapseTree(False)
            _allowCollapse = False
        End If
    End Sub

    Private Sub SelectPagesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddMenuItem2.Click
        ' At least two characters of _highlightKeys are needed before the page dialog opens.
        If Len(_highlightKeys) < 2 Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59996), StringDecoder.DecodeString("", 59275), "", "", ""), MsgBoxStyle.OkOnly, AppSettings.FormatText(StringDecoder.DecodeString("", 58747), StringDecoder.DecodeString("", 61502), "", "", ""))
            Return
        End If

        Dim d As New PageSelectForm
        With d
            .SelectedIds = _sourceText
            .PageIds = _highlightKeys
            ' The date from one picker and the time from the other are joined as text and parsed
            ' back, so the result depends on the current culture's short date and long time
            ' formats.
            .StartDate = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
            .EndDate = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
            d.ShowDialog()
            d.Dispose()
            ' Only a changed selection clears the cache and rebuilds the tree. If the ids are
            ' unchanged, the tree is left as it is.
            If _sourceText <> d.SelectedIds Then
                _sourceText = d.SelectedIds
                _loadedTable = Nothing
                GroupTree.CollapseAll()
                toolsMenu()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same toggle pattern as filterItem, applied to SaveMenuItem3 and a different INI key.
    ''' </summary>
    Private Sub SaveMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveMenuItem3.Click
        If SaveMenuItem3.Checked = False Then
            SaveMenuItem3.Checked = True
            AppSettings.IniValue(StringDecoder.DecodeString("", 61566), StringDecoder.DecodeString("", 58947)) = StringDecoder.DecodeString("", 61084)
        Else
            SaveMenuItem3.Checked = False
            AppSettings.IniValue(StringDecoder.DecodeString("", 61566), StringDecoder.DecodeString("", 58947)) = StringDecoder.DecodeString("", 60944)
        End If

        If Not _allowCollapse Then
            _allowCollapse = True
            CollapseTree(False)
            _allowCollapse = False
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick one record in SearchForm and adds its id to _sourceText. SelectedCount
    ''' starts at -1, so closing the dialog without a pick leaves r at or below zero and nothing is
    ''' added.
    ''' </summary>
    Private Sub addButton(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenMenuItem2.Click
        Dim r As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        Dim d As New SearchForm
        With d
            .SelectedCount = -1
            .PopulateForm(False, False)
            ' The prefill needs more than two characters, whereas the dialogs guarded below only
            ' need two. A two-character _highlightKeys passes those guards but is not copied here.
            If Len(_highlightKeys) > 2 Then
                If EditMenuItem2.Checked Then
                    .SearchTextBox.Text = _highlightKeys.Replace(StringDecoder.DecodeString("", 60849), StringDecoder.DecodeString("", 57398))
                Else
                    .SearchTextBox.Text = _highlightKeys
                End If
            End If
            ' The path box is prefilled only when the description differs from its default
            ' formatted text.
            If DescriptionTextBox.Text <> AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "") Then
                .PathTextBox.Text = DescriptionTextBox.Text & StringDecoder.DecodeString("", 60391)
            End If
            .LoadSchedule()
            .ShowDialog()
            r = .SelectedCount
            .Dispose()
            Me.Cursor = Cursors.Default
            If r > 0 Then
                ' The id is searched with delimiters on both sides, so with 4 already in the list,
                ' adding 42 is not mistaken for a duplicate.
                If InStr(_sourceText, StringDecoder.DecodeString("", 60849) & Convert.ToString(r) & StringDecoder.DecodeString("", 60849)) <= 0 Then

                    ' The id is added only when ShouldSkipNode returns True. After the append, the
                    ' color, tree rebuild and collapse run in that order, and SaveButton is
                    ' enabled.
                    If ShouldSkipNode(r) Then
                        _sourceText = _sourceText & StringDecoder.DecodeString("", 60849) & Convert.ToString(r) & StringDecoder.DecodeString("", 60849)
                        ApplyGroupColor(CStr(r))
                        _loadedTable = Nothing
                        toolsMenu()

                        CollapseTree(False)
                        SaveButton.Enabled = True
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        TreeMenu.Show(CloseButton, New System.Drawing.Point(1, CloseButton.Height))
    End Sub


    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        TreeContextMenu2.Show(CancelButton, New System.Drawing.Point(1, CancelButton.Height))
    End Sub

    ''' <summary>
    ''' Clears _highlightKeys before reloading the schedule tree, so the reload starts with no
    ''' highlight.
    ''' </summary>
    Private Sub SettingsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsMenuItem.Click
        _highlightKeys = ""
        FilterTree.CollapseAll()
        LoadScheduleTree()

        If Not _allowCollapse Then
            _allowCollapse = True
            CollapseTree(False)
            _allowCollapse = False
        End If
    End Sub


    ''' <summary>
    ''' Needs the same two-character minimum as SelectPagesButton_Click. Once the dialog closes, the
    ''' cache is always cleared and the tree rebuilt, whatever the dialog did.
    ''' </summary>
    Private Sub HelpMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenuItem3.Click
        If Len(_highlightKeys) < 2 Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 61203), StringDecoder.DecodeString("", 58113), "", "", ""), MsgBoxStyle.OkOnly, StringDecoder.DecodeString("", 58085))
            Return
        End If

        Dim d As New SkillAssignmentForm
        With d
            .SkillFilter = _sourceText
            .ResourceFilter = _highlightKeys
            .ShowDialog()
            .Dispose()
            _loadedTable = Nothing
            GroupTree.CollapseAll()
            toolsMenu()
        End With
    End Sub

    ''' <summary>
    ''' Opens record 0 in MainForm4 as a modal dialog, with a wait cursor while it loads.
    ''' </summary>
    Private Sub AboutMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem2.Click
        Me.Cursor = Cursors.WaitCursor
        Dim r As New MainForm4
        With r
            .ShowRecord(0)
            .ShowDialog()
            .Dispose()
            Me.Cursor = Cursors.Arrow
        End With

        ' Unlike the toggle handlers, this call does not check or raise _allowCollapse.
        CollapseTree(False)

    End Sub


End Class
