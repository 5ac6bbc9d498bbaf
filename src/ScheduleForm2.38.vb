Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    '****************************************************************************
    '**** Duration shown in the largest whole unit of the duration list
    '****************************************************************************
    Private Sub UpdateDurationDisplay()
        If Not IsNumeric(FilterTextBox.Text) Then Exit Sub
        Dim minutes As Double = CDbl(FilterTextBox.Text)
        If minutes <> 0 And minutes Mod 1440 = 0 Then
            CategoryComboBox.SelectedIndex = 2
            FilterTextBox.Text = CStr(minutes / 1440)
        ElseIf minutes <> 0 And minutes Mod 60 = 0 Then
            CategoryComboBox.SelectedIndex = 1
            FilterTextBox.Text = CStr(minutes / 60)
        Else
            CategoryComboBox.SelectedIndex = 0
        End If
    End Sub

    '****************************************************************************
    '**** Write the form's values into the appointment row and store it
    '****************************************************************************
    Private Sub PropagateAppt(ByVal NoMinReturn As Boolean)
        _currentRow = FillRecord(_currentRow)
        modSQL.SQL_Write_DataSet("am_appointment", "", Nothing, _currentRow.Table.DataSet, False)
    End Sub

    '****************************************************************************
    '**** Attachment lists: the blank row opens the menu to add one
    '****************************************************************************
    Private Sub RefreshGrid()
        DetailGrid.Rows.Clear()
        DetailsGrid.Rows.Clear()
        DetailsGrid.Rows.Add(0, "")
    End Sub

    '****************************************************************************
    '**** Show the appointment's notes
    '****************************************************************************
    Private Sub ShowNotes()
        MsgBox(DescriptionTextBox2.Text, MsgBoxStyle.Information, TypeComboBox.Text)
    End Sub

    '****************************************************************************
    '**** Name and id of a resource node in the resource tree
    '****************************************************************************
    Private Sub Tree_get_RoomName(ByVal roomId As String, ByRef roomName As String, ByRef checkedId As String, ByVal reload As Boolean, ByVal side As Integer)
        For Each node As TreeNode In GroupTree.Nodes.Find(roomId, True)
            roomName = node.Text
            checkedId = node.Name
        Next
    End Sub

    '****************************************************************************
    '**** Field codes of a rule text replaced by this appointment's values
    '****************************************************************************
    Private Function ReplaceFieldCodes(ByVal text As String) As String
        Return text.Replace("[ScheduleId]", IdTextBox.Text)
    End Function

End Class
