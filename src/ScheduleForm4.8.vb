' Filters schedule events and loads schedule rows for the form. HasMatchingEvent checks an event
' against FilterEventList. LoadEventData builds a query from several inputs: the resource and
' event filter SQL, the date picker with its tab offset, the display page and other AppSettings.
' It reads the result and merges only rows with unseen integer keys into the shared _scheduleData
' set.
Imports JallaTo.modSQL

Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form

    Public Function HasMatchingEvent(ByVal _DV1 As DataSet, ByVal Event_ID As String) As Boolean

        ' A filter list that is empty, or holds only the empty entry, lets every event through.
        If FilterEventList.Count = 1 AndAlso FilterEventList.Contains("") Then Return True

        If FilterEventList.Count = 0 Then Return True

        ' When the empty entry sits beside other items, only numeric items are checked, and each
        ' must select at least one row. For {"", "5", "x"}, only "5" is tested, and zero rows
        ' gives an upper bound of -1, so the result is False.
        If FilterEventList.Contains("") Then
            For Each FilterItem As String In FilterEventList
                If IsNumeric(FilterItem) Then
                    If _DV1.Tables(0).Select("" & Event_ID & "" & FilterItem & "").GetUpperBound(0) < 0 Then Return False
                End If
            Next
            Return True
        End If

        Dim z As DataRow
        ' Otherwise the event passes as soon as one selected row's value is in the list, and fails
        ' if no row matches.
        For Each z In _DV1.Tables(0).Select("" & Event_ID & "")
            If FilterEventList.Contains(CStr(z(""))) Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Sub LoadEventData(ByVal NewFilter As String)

        ' The setting value "N" skips loading entirely and leaves _scheduleData unchanged.
        If AppSettings.SelectedIds = "N" Then Exit Sub

        Try

            Dim NewApptSQL As String
            Dim Staff As String

            If NewFilter = "" Then

                If _hasPendingChanges Then
                    If Len(Filter_Resource_SQL) > 3 Then
                        Staff = "and " & Filter_Resource_SQL & " and "
                    Else
                        Staff = "where "
                    End If
                    ' The range starts at the picker date plus CurrentTabIndex days and ends at
                    ' the picker date. An index of -7 spans the week up to the picker.
                    Staff = Staff & "game_date>='" &
                        DateAdd(DateInterval.Day, Reporting.MainForm.AppContext.CurrentTabIndex, Reporting.MainForm.AppContext.DatePicker.Value).ToString("") & "' and game_date<= '" &
                        Reporting.MainForm.AppContext.DatePicker.Value.ToString("") & "'"
                Else
                    If Len(Filter_Resource_SQL) > 3 Then
                        Staff = "and " & Filter_Resource_SQL & " and "
                    Else
                        Staff = "where "
                    End If
                End If

            Else

                If _hasPendingChanges Then
                    Dim Days As Integer = Reporting.MainForm.AppContext.CurrentTabIndex
                    ' Negative offsets are clamped here, so the start date is never before the
                    ' picker date in this branch.
                    If Days < 0 Then Days = 0
                    Staff = "" & NewFilter & "" &
                        DateAdd(DateInterval.Day, Days, Reporting.MainForm.AppContext.DatePicker.Value).ToString("") & "" &
                        Reporting.MainForm.AppContext.DatePicker.Value.ToString("") & "'"
                    Staff = "" & NewFilter & "" &
                        DateAdd(DateInterval.Day, Days, Reporting.MainForm.AppContext.DatePicker.Value).ToString("") & "" &
                        Reporting.MainForm.AppContext.DatePicker.Value.ToString("") & "'"
                Else
                    Staff = "" & NewFilter & ""
                    Staff = "" & NewFilter & ""
                End If

            End If

            ' On SQL Server the date column is named differently, so every occurrence in the
            ' clause is renamed.
            If Using_SQL_Server Then Staff = Staff.Replace("game_date", "start_time")

            Staff = Staff & "" & CStr(AppSettings.DisplayPage) & "" & CStr(AppSettings.DisplayPage) & ""
            If _hasPending Then Staff &= ""

            NewApptSQL = ""
            If AppSettings.AllowEmptyValues Then NewApptSQL &= ""
            NewApptSQL = NewApptSQL & "" & Staff

            NewApptSQL = NewApptSQL & Filter_Event_SQL

            If Len(AppSettings.ExtraFilter) > 2 And Len(NewApptSQL) > 1 Then
                If AppSettings.ExtraFilter.Substring(0, 1) = "" Then
                    NewApptSQL = NewApptSQL & " and " &
                        AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & ""
                Else
                    NewApptSQL = NewApptSQL & " and " &
                    AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & ""

                End If
            End If
            Dim dvMasterView As DataSet = _scheduleData.Clone

            Dim dv As DataSet = Nothing

            dvMasterView = SQL_Read_DataSet(NewApptSQL, dv, False, False, False, False)

            ' Keys already loaded are collected first. A non-numeric key makes CInt throw, which
            ' the Catch reports.
            Dim RowsAlreadyAdded As New ArrayList

            Dim dr As DataRow

            For Each dr In _scheduleData.Tables(0).Select
                RowsAlreadyAdded.Add(CInt(dr("")))
            Next

            Dim dr1 As DataRow

            For Each dr1 In dvMasterView.Tables(0).Select


                ' A row is skipped if its key is already loaded or was already imported earlier in
                ' this result. Adding each new key keeps duplicates within the result to one copy.
                If RowsAlreadyAdded.Contains(CInt(dr1(""))) Then
                    Continue For
                End If
                RowsAlreadyAdded.Add(CInt(dr1("")))
                _scheduleData.Tables(0).ImportRow(dr1)
            Next
            RowsAlreadyAdded = Nothing

        Catch ex As Exception
            ' Any failure in building, reading or merging is shown to the user. Rows imported
            ' before the failure stay in _scheduleData.
            MsgBox("" & Err.Description)
        End Try

    End Sub

End Class
