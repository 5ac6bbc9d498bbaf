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
        JallaTo.modSQL.SQL_Write_DataSet("am_appointment", "", Nothing, _currentRow.Table.DataSet, False)
    End Sub

    '****************************************************************************
    '**** Linked entries of the appointment (blank row: add one) and of its resources
    '****************************************************************************
    Private Sub RefreshGrid()
        DetailsGrid.Rows.Clear()
        DetailGrid.Rows.Clear()
        If Not IsNumeric(IdTextBox.Text) Then Exit Sub
        If _cachedData Is Nothing Then
            _cachedData = JallaTo.modSQL.SQL_Read_DataSet("SELECT EAID, EARecID, EARecType, EAType, EAPath FROM EA_ATTACHMENTS", Nothing, False, False, False, False)
        End If
        If _cachedData.Tables.Count > 0 Then
            For Each row As DataRow In _cachedData.Tables(0).Select("EARecType = -1 AND EARecID = " & CStr(CInt(IdTextBox.Text)))
                DetailsGrid.Rows.Add(row("EAID"), row("EAPath"))
            Next
        End If
        DetailsGrid.Rows.Add(0, "")
        For Each resourceId As String In _sourceText.Split(","c)
            If IsNumeric(resourceId) Then
                Dim entries As DataSet = JallaTo.modSQL.SQL_Read_DataSet("SELECT EAID, EARecID, EARecType, EAType, EAPath FROM EA_ATTACHMENTS", Nothing, False, False, False, False)
                If entries.Tables.Count > 0 Then
                    For Each row As DataRow In entries.Tables(0).Select("EARecType = -2 AND EARecID = " & CStr(CInt(resourceId)))
                        DetailGrid.Rows.Add(row("EAID"), row("EAPath"))
                    Next
                End If
            End If
        Next
    End Sub

    '****************************************************************************
    '**** Recurring copies of this appointment
    '****************************************************************************
    Private Sub ShowNotes()
        Dim series As New RecurrenceForm
        series.SeriesId = CInt(IdTextBox.Text)
        series.StartDate = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
        series.ShowDialog()
        series.Dispose()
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
