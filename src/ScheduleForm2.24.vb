' Checks a comma-separated list of page ids against per-group minimum and maximum counts, and
' saves a page selection into the current row's filter after asking whether pages at the same
' level should be included. ValidatePageList loads the pages named in the list, counts how many
' belong to each selected group, and stops at the first group whose count is out of range.
' SavePages gathers the list from _editedText, writes it through DateFormatter, shows a success
' message and then writes a record to the database. EditSelectedPage opens a modal
' TransactionEditForm for the clicked grid row and calls RefreshHours after it closes.
Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip

#Region "Properties"


#End Region

    ''' <summary>
    ''' Returns True when every selected group's page count is within its limits. On failure,
    ''' message and groupId hold the first group that failed. When all pass, they hold the last
    ''' group checked. If an exception occurs, an error box is shown and the function returns the
    ''' Boolean default, False.
    ''' </summary>
    Private Function ValidatePageList(ByVal pageList As String, ByRef message As String, ByRef groupId As Integer) As Boolean
        Dim idList As String
        Dim isValid As Boolean
        Dim maxCount As Integer
        Dim minCount As Integer
        Dim matchCount As Integer
        Dim item As String
        Dim pages As DataSet
        Dim groupRow As DataRow
        Dim pageRow As DataRow

        Try
            idList = StringDecoder.DecodeString("", 61277)

            ' Only numeric ids above zero are added to the query list, each with a leading comma.
            ' For example, "3,x,0,7" adds ",3" and then ",7".
            For Each item In pageList.Split(","c)
                If IsNumeric(item) Then
                    If CInt(item) > 0 Then
                        idList += "," + item
                    End If
                End If
            Next

            maxCount = 0
            minCount = 0
            matchCount = 0
            isValid = True

            ' Nothing is queried when no group row matches the filter, and the list counts as
            ' valid.
            If JallaTo.modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 62186)).GetUpperBound(0) >= 0 Then
                Dim query As String = StringDecoder.DecodeString("", 59018) + idList + StringDecoder.DecodeString("", 59505)
                pages = JallaTo.modSQL.SQL_Read_DataSet(query, Nothing, False, False, False, False)

                For Each groupRow In JallaTo.modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 62186))
                    matchCount = 0

                    message = CStr(groupRow.Item(StringDecoder.DecodeString("", 61316)))
                    groupId = CInt(groupRow.Item(StringDecoder.DecodeString("", 58281)))

                    ' These replacements change the min and max columns of the shared global
                    ' groups table in place, before the values are tested as numbers.
                    groupRow.Item(StringDecoder.DecodeString("", 61663)) = CStr(groupRow.Item(StringDecoder.DecodeString("", 61663))).Replace(",", StringDecoder.DecodeString("", 57356)).Replace(StringDecoder.DecodeString("", 59042), StringDecoder.DecodeString("", 57356))
                    groupRow.Item(StringDecoder.DecodeString("", 63069)) = CStr(groupRow.Item(StringDecoder.DecodeString("", 63069))).Replace(",", StringDecoder.DecodeString("", 57356)).Replace(StringDecoder.DecodeString("", 59042), StringDecoder.DecodeString("", 57356))

                    ' minCount and maxCount are not reset for each group. A group that sets
                    ' neither value keeps the limits of the group checked before it.
                    If CStr(groupRow.Item(StringDecoder.DecodeString("", 58606))) = StringDecoder.DecodeString("", 61084) Then
                        minCount = 1
                    End If

                    If IsNumeric(CStr(groupRow.Item(StringDecoder.DecodeString("", 61663)))) Then
                        minCount = CInt(groupRow.Item(StringDecoder.DecodeString("", 61663)))
                        ' A limit outside 0–100 is treated as 0. A maximum of 0 means there is no
                        ' upper limit (see the maxCount > 0 test below).
                        If minCount < 0 Or minCount > 100 Then
                            minCount = 0
                        End If
                    End If

                    If IsNumeric(CStr(groupRow.Item(StringDecoder.DecodeString("", 63069)))) Then
                        maxCount = CInt(groupRow.Item(StringDecoder.DecodeString("", 63069)))
                        If maxCount < 0 Or maxCount > 100 Then
                            maxCount = 0
                        End If
                    End If

                    For Each pageRow In pages.Tables(0).Select(StringDecoder.DecodeString("", 63385) + CStr(groupRow.Item(StringDecoder.DecodeString("", 58281))))
                        ' An id counts only when commas surround it in pageList. The first or last
                        ' id is matched only if the caller wrapped the list in commas.
                        If pageList.Contains("," + CStr(pageRow.Item(StringDecoder.DecodeString("", 57465))) + ",") Then
                            matchCount += 1
                        End If
                    Next

                    ' The check exits on the first failing group, so later groups are not checked
                    ' and message keeps that group's formatted text.
                    If matchCount < minCount Then
                        message = AppSettings.FormatText(StringDecoder.DecodeString("", 63394), StringDecoder.DecodeString("", 60624), message, CStr(minCount), "")
                        isValid = False
                        Exit For
                    End If

                    If maxCount > 0 And matchCount > maxCount Then
                        message = AppSettings.FormatText(StringDecoder.DecodeString("", 59939), StringDecoder.DecodeString("", 60203), message, CStr(maxCount), "")
                        isValid = False
                        Exit For
                    End If
                Next

                Return isValid
            End If

            Return True
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 63676) + Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Saving runs only while SaveButton is disabled. Otherwise the user just gets an information
    ''' message.
    ''' </summary>
    Private Sub SavePages(ByVal pageList As String)
        Dim answer As DialogResult

        If SaveButton.Enabled Then
            MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57503), StringDecoder.DecodeString("", 60549), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                Dim formatter As DateFormatter
                Dim level As Integer
                Dim parts() As String
                Dim input As String
                Dim entry As String
                Dim detail As String

                formatter = New DateFormatter()

                If Len(pageList) > 0 Then
                    input = pageList + ","
                    ' The level is taken from whichever marked form of pageList appears first in
                    ' _editedText, with -1 checked before -2 and then -3. If none is found, the
                    ' level stays at 0.
                    level = 0
                    If _editedText.Contains(pageList + StringDecoder.DecodeString("", 60503)) Then
                        level = -1
                    ElseIf _editedText.Contains(pageList + StringDecoder.DecodeString("", 59032)) Then
                        level = -2
                    ElseIf _editedText.Contains(pageList + StringDecoder.DecodeString("", 62566)) Then
                        level = -3
                    End If

                    ' Adds every other entry whose level part equals the chosen level. For
                    ' example, with pageList "12", level 0 and entries "15|0" and "20|-1", input
                    ' becomes "12,15," before the trailing comma is cut.
                    For Each entry In _editedText.Split(","c)
                        parts = (entry + StringDecoder.DecodeString("", 57386)).Split("|"c)

                        If pageList <> parts(0) And parts(1) = CStr(level) Then
                            input = input + parts(0) + ","
                        End If
                    Next

                    ' Removes the trailing comma. input always ends in one, because pageList + ","
                    ' was its starting value.
                    input = input.Substring(0, Len(input) - 1)
                    If input <> pageList Then
                        detail = AppSettings.FormatText(StringDecoder.DecodeString("", 60226), StringDecoder.DecodeString("", 61857), "", "", "")

                        If level = -2 Then
                            detail = AppSettings.FormatText(StringDecoder.DecodeString("", 59890), StringDecoder.DecodeString("", 63717), "", "", "")
                        ElseIf level = -3 Then
                            detail = AppSettings.FormatText(StringDecoder.DecodeString("", 62090), StringDecoder.DecodeString("", 62768), "", "", "")
                        End If

                        answer = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 58162), StringDecoder.DecodeString("", 61310), detail, "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        ' No keeps only the original page, Yes keeps the expanded list, and Cancel
                        ' is handled below. When input was never expanded, answer keeps its
                        ' default value, None, so the Cancel test does not fire.
                        If answer = Windows.Forms.DialogResult.No Then input = pageList
                    End If

                    ' Cancel leaves the method before anything is written, so neither the success
                    ' message nor the database write happens.
                    If answer = Windows.Forms.DialogResult.Cancel Then
                        formatter = Nothing
                        Exit Sub
                    End If

                    formatter.SetFilterValue(_currentRow, "#UID_2537", "#NUMR_69", input)
                Else
                    ' With an empty list, a lookup filter is set only when the folder text is
                    ' longer than three characters, and then the user confirms. A shorter text
                    ' counts as Yes without a prompt.
                    If Len(FolderCombo.Text) > 3 Then
                        formatter.SetLookupFilter(_currentRow, "#UID_2537", "117", FolderCombo.Text, AppSettings.SettingValue(StringDecoder.DecodeString("", 63379)), "list=true,height=225,nopinwin=true,width=400,readOnly=true")
                        answer = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62667), StringDecoder.DecodeString("", 59631), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Else
                        answer = Windows.Forms.DialogResult.Yes
                    End If

                    If answer = Windows.Forms.DialogResult.Yes Then
                        ' When _sourceText is longer than two characters, it is written to both
                        ' filter fields.
                        If Len(_sourceText) > 2 Then
                            formatter.SetFilterValue(_currentRow, "#UID_2537", "#NUMR_69", _sourceText)
                            formatter.SetFilterValue(_currentRow, "#UID_2537", "#NUMR_70", _sourceText)
                        End If
                    End If
                End If

                formatter = Nothing

                ' The success message is shown before the database write below, so it appears even
                ' if that write then throws.
                MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 61783), StringDecoder.DecodeString("", 63416), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)

                Dim sqlCmd As String = ""
                ' Each value from the form is passed through AddSingleQuotes before being joined
                ' into the command text. The record includes the id, the folder text, the subject
                ' and host, and the current time.
                JallaTo.modSQL.SQL_Write_DataSet(sqlCmd, StringDecoder.DecodeString("", 63036) + AppSettings.AddSingleQuotes(IdTextBox.Text) + StringDecoder.DecodeString("", 61092) + AppSettings.AddSingleQuotes(FolderCombo.Text) + StringDecoder.DecodeString("", 62315) + AppSettings.AddSingleQuotes(AppSettings.Subject + StringDecoder.DecodeString("", 57628) + AppSettings.HostName) + StringDecoder.DecodeString("", 62315) + Now.ToString(StringDecoder.DecodeString("", 58511)) + StringDecoder.DecodeString("", 59676), Nothing, Nothing, False)
            Catch ex As Exception
                MsgBox(StringDecoder.DecodeString("", 57833) + Err.Description)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs on every cell click but reads CurrentRow, not e.RowIndex. Clicks are refused with a
    ''' message while _isLoading2 is set.
    ''' </summary>
    Private Sub EditSelectedPage(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles EntriesGrid.CellClick
        If _isLoading2 Then
            MessageBox.Show(StringDecoder.DecodeString("", 59623), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Only rows with a value in column 4 open the editor. That value becomes the amount,
            ' and columns 1 and 2 are joined into the description.
            If CStr(EntriesGrid.CurrentRow.Cells(4).Value) <> "" Then
                Dim editForm As New TransactionEditForm
                ' Convert.ToInt32 throws if IdTextBox does not hold an integer, and this handler
                ' has no Try block.
                editForm.ParentId = Convert.ToInt32(IdTextBox.Text)
                editForm.EntryId = 0
                editForm.DescriptionBox.Text = CStr(EntriesGrid.CurrentRow.Cells(1).Value) + StringDecoder.DecodeString("", 57628) + CStr(EntriesGrid.CurrentRow.Cells(2).Value)
                editForm.AmountBox.Text = CStr(EntriesGrid.CurrentRow.Cells(4).Value)
                If IsNumeric(editForm.AmountBox.Text) Then editForm.AmountBox.Text = Format(CDbl(editForm.AmountBox.Text), StringDecoder.DecodeString("", 62521))
                ' ShowDialog blocks until the editor closes. Only then is _dataSet3 cleared, the
                ' form disposed and the hours reloaded with RefreshHours(False).
                editForm.ShowDialog()

                _dataSet3 = Nothing
                editForm.Dispose()
                Me.Cursor = Cursors.Arrow
                Me.RefreshHours(False)
            End If
        End If
    End Sub

End Class
