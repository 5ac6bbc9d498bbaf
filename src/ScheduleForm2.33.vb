' Handlers on this schedule form save combo-box choices for each display page, fill a four-column
' grid from a cached dataset, and write schedule rows through SQL_Write_DataSet before opening
' modal dialogs. Setting keys end with AppSettings.DisplayPage, so each page keeps its own values.
' SaveButton works as a dirty flag shared by the handlers: EnableActionButton turns it on, and
' EditSelectedRow will not open an editor while it is on and turns it off after a successful
' write. When IsJallatoCloud is True, both add methods skip every database write and show a
' critical message.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

#Region "Global Variables"

#End Region

#Region "Class Methods"

    ''' <summary>
    ''' Runs only after the user answers Yes. It then stores three combo indexes as strings under
    ''' keys that end with the current page number. For example, with DisplayPage = 2 each key gets
    ''' "2" appended. A combo with no selection stores "-1".
    ''' </summary>
    Private Sub ConfirmSaveSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollapseMenuItem.Click
        Dim result As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62654), StringDecoder.DecodeString("", 60962), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59063) & CStr(AppSettings.DisplayPage)) = Convert.ToString(AlarmTypeComboBox.SelectedIndex)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61246) & CStr(AppSettings.DisplayPage)) = Convert.ToString(AlarmPeriodComboBox.SelectedIndex)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59701) & CStr(AppSettings.DisplayPage)) = Convert.ToString(AlarmFromComboBox.SelectedIndex)
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60968), StringDecoder.DecodeString("", 59835), "", "", ""))
        End If
    End Sub

    ''' <summary>
    ''' Same confirm-then-save pattern as ConfirmSaveSettings, but stores the single value returned
    ''' by GetSelectedOption under one page-suffixed key.
    ''' </summary>
    Private Sub ConfirmSaveSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrefsMenuItem.Click
        Dim result As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62114), StringDecoder.DecodeString("", 58656), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            AppSettings.SettingValue(StringDecoder.DecodeString("", 60547) & CStr(AppSettings.DisplayPage)) = Convert.ToString(GetSelectedOption())
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60968), StringDecoder.DecodeString("", 59835), "", "", ""))
        End If
    End Sub

    ''' <summary>
    ''' The grid is always cleared first. The query runs only while _dataSet2 is Nothing, so later
    ''' calls reuse the cached rows even if IdTextBox has changed since.
    ''' </summary>
    Private Sub LoadScheduleGrid()
        ResultsGrid2.Rows.Clear()
        Dim row As DataRow
        Try
            If _dataSet2 Is Nothing Then
                _dataSet2 = SQL_Read_DataSet(StringDecoder.DecodeString("", 58014) & AppSettings.AddSingleQuotes(IdTextBox.Text) & StringDecoder.DecodeString("", 59075), Nothing, False, False, False, False)
            End If
            ' The empty filter selects every row, and the second argument gives the sort order.
            For Each row In _dataSet2.Tables(0).Select("", StringDecoder.DecodeString("", 61492))
                ResultsGrid2.ColumnHeadersVisible = True
                ResultsGrid2.Rows.Add()
                ' Rows.Count - 1 is the index of the row just added. CDate throws if the field is
                ' not a date, and the empty Catch then stops the loop, leaving the rows added so
                ' far in the grid.
                ResultsGrid2(0, ResultsGrid2.Rows.Count - 1).Value = CDate(row(StringDecoder.DecodeString("", 61333)))
                ResultsGrid2(1, ResultsGrid2.Rows.Count - 1).Value = Convert.ToString(row(StringDecoder.DecodeString("", 60131)))
                ResultsGrid2(2, ResultsGrid2.Rows.Count - 1).Value = Convert.ToString(row(StringDecoder.DecodeString("", 61116)))
                ResultsGrid2(3, ResultsGrid2.Rows.Count - 1).Value = Convert.ToString(row(StringDecoder.DecodeString("", 61185)))
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Any toggle of the check box, including one made in code, marks the form as having unsaved
    ''' changes.
    ''' </summary>
    Private Sub EnableActionButton(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnabledCheckBox.CheckedChanged
        SaveButton.Enabled = True
    End Sub

    Public Sub AddNewSchedule()
        ' In the cloud case, unchecking EnabledCheckBox fires CheckedChanged if it was checked,
        ' which enables SaveButton through EnableActionButton.
        If IsJallatoCloud() = True Then
            MsgBox(StringDecoder.DecodeString("", 61776), MsgBoxStyle.Critical)
            _completeText = ""
            EnabledCheckBox.Checked = False
        Else
            Dim importType As String = AppSettings.IniValue(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 57487))
            ' The Then branch is empty, so the write and the import dialog happen only when none
            ' of these four conditions hold.
            If importType = "" Or importType = StringDecoder.DecodeString("", 60381) Or importType = StringDecoder.DecodeString("", 62289) Or AppSettings.SettingValue(StringDecoder.DecodeString("", 63136)) = StringDecoder.DecodeString("", 61084) Then
            Else
                Dim list = New ArrayList
                ' The ID is passed through AddSingleQuotes before it goes into the statement text.
                list.Add(StringDecoder.DecodeString("", 59172) & AppSettings.AddSingleQuotes(IdTextBox.Text) & "")
                SQL_Write_DataSet("", "", list, Nothing, False)
                Dim dlg As New OptionsDialog
                dlg.ImportMode = True
                dlg.ShowDialog()
                dlg.Dispose()
            End If
        End If
    End Sub

    Public Sub AddScheduleWithLog()
        If IsJallatoCloud() = True Then
            MsgBox(StringDecoder.DecodeString("", 61776), MsgBoxStyle.Critical)
            _completeText = ""
        Else
            Try
                Dim list = New ArrayList
                list.Add(StringDecoder.DecodeString("", 59172) & AppSettings.AddSingleQuotes(IdTextBox.Text) & "")
                ' The second statement embeds the quoted ID, the quoted Subject and HostName
                ' joined by a separator, and the current time formatted with a pattern.
                list.Add(StringDecoder.DecodeString("", 63287) & AppSettings.AddSingleQuotes(IdTextBox.Text) & StringDecoder.DecodeString("", 62632) & AppSettings.AddSingleQuotes(AppSettings.Subject & StringDecoder.DecodeString("", 57628) & AppSettings.HostName) & StringDecoder.DecodeString("", 62315) & Now.ToString(StringDecoder.DecodeString("", 58511)) & StringDecoder.DecodeString("", 59676))
                list.Add(StringDecoder.DecodeString("", 58733) & AppSettings.AddSingleQuotes(IdTextBox.Text) & "")
                ' The import dialog follows only when the batch write reports True. A False result
                ' leaves _completeText unchanged and shows nothing.
                If SQL_Write_DataSet("", "", list, Nothing, False) = True Then
                    _completeText = ""
                    Dim importType As String = AppSettings.IniValue(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 57487))
                    If importType = "" Or importType = StringDecoder.DecodeString("", 60381) Or importType = StringDecoder.DecodeString("", 62289) Or AppSettings.SettingValue(StringDecoder.DecodeString("", 63136)) = StringDecoder.DecodeString("", 61084) Then
                    Else
                        Dim dlg As New OptionsDialog
                        ' Unlike AddNewSchedule, this call also sets AddMode.
                        dlg.ImportMode = True : dlg.AddMode = True
                        dlg.ShowDialog()
                        dlg.Dispose()
                    End If
                End If
                list = Nothing
            Catch ex As Exception
                ' Err.Description carries the message of the exception just caught.
                MsgBox(StringDecoder.DecodeString("", 63071) & Err.Description)
            End Try
        End If
    End Sub

    Private Sub EditSelectedRow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshMenuItem3.Click
        Dim parts As String()
        ' Editing is blocked while unsaved changes exist, and only an informational box is shown.
        If SaveButton.Enabled = True Then
            MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 57503), StringDecoder.DecodeString("", 60549), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Else
            ' The ini value picks the editor type. Both editors receive _currentRow, the CodeBox
            ' text and _sourceText, and their edited code is copied back into CodeBox after the
            ' dialog closes.
            If AppSettings.IniValue(StringDecoder.DecodeString("", 63267), StringDecoder.DecodeString("", 62826)) = StringDecoder.DecodeString("", 61084) Then
                Dim editor As CoordinateEditorForm
                editor = New CoordinateEditorForm
                editor.SelectedRow = _currentRow
                editor.CurrentUser = CodeBox.Text
                editor.CurrentFilter = _sourceText
                editor.LoadRow()
                editor.ShowDialog()
                CodeBox.Text = editor.CurrentUser
                editor.Dispose()
            Else
                Dim viewer As ItemViewDialog
                viewer = New ItemViewDialog
                viewer.SelectedRow = _currentRow
                viewer.CodeText = CodeBox.Text
                viewer.SourceText = _sourceText
                viewer.LoadRow()
                viewer.ShowDialog()
                CodeBox.Text = viewer.CodeText
                viewer.Dispose()
            End If
            ' The in-memory row is updated before the write, so it keeps the new value even if the
            ' database write fails.
            _currentRow(StringDecoder.DecodeString("", 63266)) = CodeBox.Text
            ' The five parts are joined into one statement, with the row value and the ID each
            ' quoted.
            parts = New String() {StringDecoder.DecodeString("", 57488), AppSettings.AddSingleQuotes(CStr(_currentRow(StringDecoder.DecodeString("", 63266)))), StringDecoder.DecodeString("", 58811), AppSettings.AddSingleQuotes(IdTextBox.Text), ""} : Dim saved As Boolean
            saved = SQL_Write_DataSet("", String.Concat(parts), Nothing, Nothing, False)
            If saved = True Then SaveButton.Enabled = False
        End If
    End Sub

    Private Sub ConfigureTree(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportMenuItem2.Click
        Dim dlg As New MainForm4
        With dlg
            .ShowRecord(_selectedId)
            .ShowDialog()
            ' The tree is collapsed only when the dialog reports changes. The dialog is disposed
            ' in both cases.
            If .HasChanges = True Then
                GroupTree.CollapseAll()
            End If
            .Dispose()
        End With
    End Sub
#End Region

End Class
