' Runs record-level actions from a search form's two grids: saving every loaded result row in a
' batch, opening a row's entry for editing, moving the main view to a chosen row, and writing a
' batch of statements built from each entry's id. Most actions create a ScheduleForm2 or
' MainForm4, load a record id into it, and then either show it modally or call its save method
' without showing it. Record ids come from the first cell of the current row of ResultsGrid4 or
' DetailsGrid, and only ids above zero are acted on. Shared state (AppSettings.PageSize, _busy,
' _selectedId, _closeAfterSave) decides which path a double-click or a save takes, and
' RefreshResults reloads the grid after changes.
Imports JallaTo.modSQL

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, a grid double-click opens the row for editing instead of picking the row and
    ''' closing the form.
    ''' </summary>
    Private _busy As Boolean

    Private Sub ProcessRecords()

        ' The length check guards the Substring call, which reads the third character.
        If Len(AppSettings.Comment) > 3 Then
            If AppSettings.Comment.Substring(2, 1) = StringDecoder.DecodeString("", 57356) Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 61758), StringDecoder.DecodeString("", 57702), "", "", ""), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        If AppSettings.Items(5) = StringDecoder.DecodeString("", 61084) Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 62233), StringDecoder.DecodeString("", 60491), "", "", ""), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' GetUpperBound is -1 when nothing matches, so the prompt appears only for one or more
        ' matches and shows the upper bound plus one as the count; for example, 4 matches give an
        ' upper bound of 3, shown as 4.
        Dim DataRow() As Data.DataRow = _dataSet.Tables(0).Select(StringDecoder.DecodeString("", 61845))

        If DataRow.GetUpperBound(0) >= 0 Then
            Dim str As System.Windows.Forms.DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 60215), StringDecoder.DecodeString("", 63424), CStr(DataRow.GetUpperBound(0) + 1), "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            ' Only Yes continues, because Cancel and No both leave before anything is saved.
            If str = System.Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            ElseIf str = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        AppSettings.AddToList(-1)

        ' flag2 records that an earlier form reported IsDirty2 and is passed into each later
        ' SaveSchedule call; flag3 records that the last form had AllowExport False, which raises
        ' a yes/no prompt before the next row.
        Dim flag2 As Boolean = False
        Dim flag3 As Boolean = False

        Try

            ' Select() with no filter returns every row of the table, not only the rows counted
            ' above.
            For Each DataRow1 As Data.DataRow In _dataSet.Tables(0).Select()

                If flag3 Then
                    If MessageBox.Show(StringDecoder.DecodeString("", 61460), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.No Then
                        ' Answering No skips all remaining rows and goes straight to the
                        ' completion message.
                        GoTo Displayit
                    End If

                    ' Cleared so the prompt comes back only after another row has AllowExport
                    ' False.
                    flag3 = False

                End If

                ' Each row gets a new form that is loaded by the row's id and saved without being
                ' shown, then closed and disposed before the next row.
                Dim s5 As New ScheduleForm2

                s5.LoadEntry(0, DataRow1(StringDecoder.DecodeString("", 58281)), "", "")

                s5.SaveSchedule(True, False, False, flag2)

                If s5.IsDirty2 Then flag2 = True

                If s5.AllowExport = False Then flag3 = True

                s5.Close()
                s5.Dispose()

            Next

Displayit:

            MessageBox.Show(StringDecoder.DecodeString("", 63105), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Either reloads the grid in place or closes this form.
            If _closeAfterSave = False Then

                RefreshResults("")

            Else

                '# Go back to original form....
                Me.Close()

            End If

        Catch ex As Exception
            ' An exception ends the loop at the failing row; Err.Description holds the caught
            ' exception's message.
            MsgBox(StringDecoder.DecodeString("", 62878) & Err.Description)
        End Try
    End Sub

    Private Sub ShowEditor(Optional ByVal id As Integer = 0)
        AppSettings.PageSize = 0
        Dim s2 As New ScheduleForm2
        With s2

            .LoadEntry(0, 0, "", "")
        End With

        ' A positive id is wrapped on both sides in the same decoded string and stored in
        ' DateFormat, while an id of 0 leaves DateFormat untouched.
        If id > 0 Then s2.DateFormat = StringDecoder.DecodeString("", 60849) & id & StringDecoder.DecodeString("", 60849)
        s2.ShowDialog()
        s2.Dispose()
    End Sub

    Private Sub OpenPageDetails()
        ' The record is saved with all four flags False and no window shown, and the grid is
        ' reloaded afterwards.
        If Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value) > 0 Then

            AppSettings.AddToList(Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value))

            Dim s4 As New ScheduleForm2

            s4.LoadEntry(0, Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value), "", "")
            s4.SaveSchedule(False, False, False, False)
            s4.Close()
            s4.Dispose()

            Call RefreshResults("")

        End If
    End Sub

    Private Sub SelectRecord()


        ' Only CommandTimeout values 0 and 6 allow the jump; any other value shows a message
        ' instead.
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then

            If Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value) > 0 Then
                AppSettings.AddToList(0)
                ' The id is joined into the query text, and only the first returned row is used.
                Dim dataRowArray As DataRow() = SQL_Read_DataSet(StringDecoder.DecodeString("", 61912) & Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value) & StringDecoder.DecodeString("", 62852), Nothing, False, False, False, False).Tables(0).Select()
                If (dataRowArray.GetUpperBound(0) >= 0) Then
                    ' The value goes through CStr, CDate, FormatDateTime with ShortDate, and CDate
                    ' again, which drops the time so the picker gets midnight of that day.
                    Reporting.MainForm.AppContext.DatePicker.Value = CDate(FormatDateTime(CDate(CStr(dataRowArray(0).Item(StringDecoder.DecodeString("", 58441)))), DateFormat.ShortDate))
                    ' The view is refreshed for the new date first, then the row id is selected in
                    ' it, and then this form closes.
                    Reporting.MainForm.AppContext.RefreshView()
                    Reporting.MainForm.AppContext.ApplyListSelection(Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value))
                    Me.Close()
                Else
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59542), StringDecoder.DecodeString("", 59100), "", "", ""), MsgBoxStyle.Exclamation)
                End If
            End If

        Else

            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 57371), StringDecoder.DecodeString("", 62716), "", "", ""))

        End If

    End Sub

    Private Sub EditItem()
        ' Exit Do makes the loop run once; editor errors are swallowed, and Show and
        ' ColorResultRows still run, so the hidden form comes back even after a failure.
        Do
            Try
                Me.Hide()
                AppSettings.AddToList(AppSettings.PageSize)

                Dim s3 As New ScheduleForm2
                ' PageSize holds the record id placed there by the caller, as OnGridCellClick
                ' does.
                s3.LoadEntry(0, AppSettings.PageSize, "", "")
                s3.ShowDialog()
                s3.Dispose()

                Me.RefreshResults("")
            Catch ex As Exception
            End Try
            Me.Show()
            Me.ColorResultRows()
            Exit Do
        Loop

    End Sub

    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ResultsGrid4.CellDoubleClick
        If e.RowIndex >= 0 Then
            ' With _selectedId negative and _busy False, a double-click on a positive-id row
            ' stores that id and closes the form; a row with a non-positive id, or a double-click
            ' while loading, does nothing.
            If _selectedId < 0 And Not Me._busy Then
                If _isLoading = False And Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value) > 0 Then
                    _selectedId = Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value)
                    Me.Close()
                End If
            Else
                ' The timer is switched off before the modal editor opens and is not switched back
                ' on here.
                RefreshTimer.Enabled = False
                AppSettings.PageSize = Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value)
                EditItem()
            End If
        End If
    End Sub

    Private Sub DeleteEntries()
        ' Runs only if IsPrinting or IsImporting is True; when both are False it shows an error
        ' and stops.
        If Not AppSettings.IsPrinting And Not AppSettings.IsImporting Then

            MsgBox(StringDecoder.DecodeString("", 60948), MsgBoxStyle.Critical)
            Exit Sub

        End If

        Dim answer As System.Windows.Forms.DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 58751), StringDecoder.DecodeString("", 62558), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        If answer = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        ElseIf answer = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Try

            AppSettings.AddToList(-1)

            Dim list As New ArrayList

            ' Each row adds six entries, each a different decoded prefix followed by the row's id,
            ' so n rows give 6n entries sent in a single SQL_Write_DataSet call.
            For Each DataRow1 As Data.DataRow In _entryTable.Tables(0).Select

                list.Add(StringDecoder.DecodeString("", 63083) & CStr(DataRow1.Item(StringDecoder.DecodeString("", 58281))))
                list.Add(StringDecoder.DecodeString("", 58946) & CStr(DataRow1.Item(StringDecoder.DecodeString("", 58281))))
                list.Add(StringDecoder.DecodeString("", 57362) & CStr(DataRow1.Item(StringDecoder.DecodeString("", 58281))))
                list.Add(StringDecoder.DecodeString("", 59905) & CStr(DataRow1.Item(StringDecoder.DecodeString("", 58281))))
                list.Add(StringDecoder.DecodeString("", 62031) & CStr(DataRow1.Item(StringDecoder.DecodeString("", 58281))))
                list.Add(StringDecoder.DecodeString("", 59494) & CStr(DataRow1.Item(StringDecoder.DecodeString("", 58281))))
            Next

            SQL_Write_DataSet("", "", list, Nothing, False)

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 58027) & Err.Description)
        End Try
    End Sub

    Private Sub ShowNewEntry()
        Dim frmPriority As New MainForm4
        With frmPriority
            .ShowRecord(0)
            Dim res3 As System.Windows.Forms.DialogResult = frmPriority.ShowDialog
        End With
        frmPriority.Dispose()
    End Sub

    Private Sub EditEntry()
        ' A positive DetailsGrid id is loaded and saved through Save(False) without showing the
        ' form.
        If Convert.ToInt32(Me.DetailsGrid.CurrentRow.Cells(0).Value) > 0 Then

            Dim frmPriority As New MainForm4
            With frmPriority
                .ShowRecord(Convert.ToInt32(Me.DetailsGrid.CurrentRow.Cells(0).Value))
                .Save(False)
                .Close()
                .Dispose()
            End With

        End If
    End Sub

    Private Sub OpenEntryDialog()

        ' This form stays hidden while the modal dialog is open and is shown again afterwards,
        ' even if the dialog throws.
        If _entryId > 0 Then
            Try
                Me.Hide()
                Dim frmPriority As New MainForm4
                frmPriority.ShowRecord(_entryId)
                frmPriority.ShowDialog()
                frmPriority.Dispose()
            Catch ex As Exception
            End Try
            Me.Show()
        End If

    End Sub

    Private Sub OnRefreshClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshButton.Click
        Me.LoadSchedule()
    End Sub

End Class
