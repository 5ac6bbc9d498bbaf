' Refreshes a cached schedule table and the bars drawn in ScheduleControl for the ids held in
' AppSettings.SelectedIds. LoadSchedule deletes the cached rows matching the selection and
' re-imports them from a database query. In one configuration it also widens the selection with
' ids from a second query and reconciles rows that share a group key. It then clears and redraws
' the bars for each selected id. ScrollToItem moves the control's top row, either to an item whose
' text matches a prefix or by a relative offset.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient

Partial Public Class ScheduleForm4
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region


#Region "Schedule Master"

    Private Sub LoadSchedule()
        Try

            ' The status text is cleared after the Try block, so it is reset whether loading
            ' succeeds or an exception is caught.
            Reporting.MainForm.AppContext.StatusLabel.Text = StringDecoder.DecodeString("", 60873)
            Dim n As Short
            Dim d As Short

            Dim sortedRows() As DataRow = Nothing
            Dim staleRows() As DataRow = Nothing
            Dim sql As String
            Cursor = Cursors.WaitCursor

            ' Matching cached rows are deleted and committed with AcceptChanges before the fresh
            ' copies are imported, so the table does not end up holding both old and new versions
            ' of a row.
            staleRows = _scheduleData.Tables(0).Select(StringDecoder.DecodeString("XX XX", 62813) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.SelectedIds, False) & StringDecoder.DecodeString("XX", 59505))
            Dim staleRow As DataRow
            For Each staleRow In staleRows
                staleRow.Delete()
            Next
            _scheduleData.AcceptChanges()


            sql = StringDecoder.DecodeString("XX XX", 62023) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.SelectedIds, False) & StringDecoder.DecodeString("XX", 59505)
            Dim newRow As DataRow
            ' ImportRow copies each fetched row, with its values, into the cached table.
            For Each newRow In JallaTo.modSQL.SQL_Read_DataSet(sql, Nothing, True, False, False, False).Tables(0).Select
                _scheduleData.Tables(0).ImportRow(newRow)
            Next

            ' The extra step runs only when the setting for the current display page equals a
            ' fixed value and the selection does not already contain a given token.
            If AppSettings.SettingValue(StringDecoder.DecodeString("XX", 60852) & CStr(AppSettings.DisplayPage)) = StringDecoder.DecodeString("XX", 61084) And Not AppSettings.SelectedIds.Contains(StringDecoder.DecodeString("XX", 62633)) Then

                sql = StringDecoder.DecodeString("XX XX", 62718) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.SelectedIds, False) & StringDecoder.DecodeString("XX", 60600)
                Dim userRows() As DataRow = JallaTo.modSQL.SQL_Read_DataSet(sql, Nothing, True, False, False, False).Tables(0).Select
                Dim userRow As DataRow

                For Each userRow In userRows
                    ' Each related id is wrapped in the same delimiter and appended only if that
                    ' wrapped form is not already in the selection, so repeated query rows add no
                    ' duplicates.
                    If Not AppSettings.SelectedIds.Contains(StringDecoder.DecodeString("XX", 60849) & CType(userRow(StringDecoder.DecodeString("XX", 58281)), String) & StringDecoder.DecodeString("XX", 60849)) Then AppSettings.SelectedIds = AppSettings.SelectedIds + StringDecoder.DecodeString("XX", 60849) & CType(userRow(StringDecoder.DecodeString("XX", 58281)), String) & StringDecoder.DecodeString("XX", 60849)
                Next

                ' The delete-and-reload from above is repeated with the enlarged selection.
                staleRows = _scheduleData.Tables(0).Select(StringDecoder.DecodeString("XX XX", 62813) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.SelectedIds, False) & StringDecoder.DecodeString("XX", 59505))
                Dim oldRow As DataRow

                For Each oldRow In staleRows
                    oldRow.Delete()
                Next

                _scheduleData.AcceptChanges()


                sql = StringDecoder.DecodeString("XX XX", 62023) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.SelectedIds, False) & StringDecoder.DecodeString("XX", 59505)
                Dim addedRow As DataRow

                For Each addedRow In JallaTo.modSQL.SQL_Read_DataSet(sql, Nothing, True, False, False, False).Tables(0).Select
                    _scheduleData.Tables(0).ImportRow(addedRow)
                Next

                'NEW REMOVAL OF DUPLICATE RESOURCES
                'FOR EACH RESOURCE ID, GET THE LAST MODIFIED DATE/ CONCATENATE HIDDEN FIELDS TO REMOVE
                Dim processedIds As New ArrayList
                Dim updatedIds As New ArrayList

                ' The rows are read into a sorted snapshot, and the nested loops compare every row
                ' of that snapshot with every other row.
                sortedRows = _scheduleData.Tables(0).Select(StringDecoder.DecodeString("XX XX", 63651) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.SelectedIds, False) & StringDecoder.DecodeString("XX", 59505), StringDecoder.DecodeString("XX", 58441))
                For Each current As DataRow In sortedRows
                    'find all records with this id to compare.
                    If Not (current.RowState = DataRowState.Deleted) Then
                        For Each other As DataRow In sortedRows
                            ' A pair is handled only when the two rows share the group column and
                            ' differ in the id column.
                            If CType(other(StringDecoder.DecodeString("XX", 59195)), Integer) = CType(current(StringDecoder.DecodeString("XX", 59195)), Integer) Then
                                If CType(other(StringDecoder.DecodeString("XX", 58281)), Integer) <> CType(current(StringDecoder.DecodeString("XX", 58281)), Integer) Then
                                    ' The group key is added to processedIds after its first row's
                                    ' pass, so only the first row of each group in sort order can
                                    ' take a later date. For example, if that row has day 1 and a
                                    ' partner has day 5, it takes day 5, its flag is set, and its
                                    ' id is recorded.
                                    If Not processedIds.Contains(current(StringDecoder.DecodeString("XX", 59195))) Then
                                        If CType(other(StringDecoder.DecodeString("XX", 61984)), Date) > CType(current(StringDecoder.DecodeString("XX", 61984)), Date) Then
                                            'add new date to db
                                            current(StringDecoder.DecodeString("XX", 61984)) = other(StringDecoder.DecodeString("XX", 61984))
                                            current(StringDecoder.DecodeString("XX", 58607)) = True
                                            If Not updatedIds.Contains(current(StringDecoder.DecodeString("XX", 58281))) Then
                                                updatedIds.Add(current(StringDecoder.DecodeString("XX", 58281)))
                                            End If
                                        End If
                                    End If
                                    ' For any row whose id was recorded, each non-empty
                                    ' comma-separated part of its list field that appears
                                    ' delimited in the partner's list field is replaced in the
                                    ' partner by the bare delimiter.
                                    If updatedIds.Contains(current(StringDecoder.DecodeString("XX", 58281))) Then
                                        For Each part As String In CStr(current(StringDecoder.DecodeString("XX", 62566))).Split(","c)
                                            If Len(part) > 0 And CStr(other(StringDecoder.DecodeString("XX", 62566))).Contains(StringDecoder.DecodeString("XX", 60849) & part & StringDecoder.DecodeString("XX", 60849)) Then
                                                other(StringDecoder.DecodeString("XX", 62566)) = CStr(other(StringDecoder.DecodeString("XX", 62566))).Replace(StringDecoder.DecodeString("XX", 60849) & part & StringDecoder.DecodeString("XX", 60849), StringDecoder.DecodeString("XX", 60849))
                                            End If
                                        Next

                                    End If
                                End If
                            End If
                        Next
                        processedIds.Add(current(StringDecoder.DecodeString("XX", 59195)))
                    End If
                Next
                ' This commits the edited dates, flags and lists, so the rows no longer read as
                ' modified.
                _scheduleData.AcceptChanges()

                'END OF NEW CODE TO REMOVE DUPLICATE RESOURCES
            End If

            Dim p As String
            ' Only positive numeric ids are redrawn. Every bar keyed by that id gets its key
            ' overwritten. RemoveNonNumericBars then deletes each bar whose key is not numeric.
            ' DateFill redraws the id only when neither check flag is set.
            For Each p In AppSettings.SelectedIds.Split(","c)
                If IsNumeric(p) Then
                    If CType(p, Integer) > 0 Then
                        For n = 1 To ScheduleControl.ListCount
                            For d = 1 To ScheduleControl.BarCount(n)
                                If ScheduleControl.BarKeyID(n, d) = p Then
                                    ScheduleControl.BarKeyID(n, d) = StringDecoder.DecodeString("XX", 60151)
                                End If
                            Next
                        Next
                        Call RemoveNonNumericBars()
                        If _checkActiveEvents = False And _checkDuplicateEvents = False Then DateFill(Convert.ToInt64(p), 0)
                    End If
                End If
            Next

            ' When either check flag is set, the selection is replaced and RefreshSchedule(False)
            ' runs once, instead of a per-id DateFill.
            If _checkActiveEvents Or _checkDuplicateEvents Then
                AppSettings.SelectedIds = StringDecoder.DecodeString("XX XX", 61220)
                Call RefreshSchedule(False)

            End If
        Catch ex As Exception
            ' Err.Description is the legacy error object's text for the exception caught here.
            MsgBox("Schedule: " & Err.Description)
        End Try
        Reporting.MainForm.AppContext.StatusLabel.Text = ""
        Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Lists and bars are both 1-based. After a deletion, b stays on the same index and BarCount is
    ''' re-read on each pass, so the bar that follows is tested at that index.
    ''' </summary>
    Private Sub RemoveNonNumericBars()
        Dim n As Short = 1
        Dim b As Short = 1
        Do While n <= ScheduleControl.ListCount
            Do While b <= ScheduleControl.BarCount(n)
                'validate demand
                If IsNumeric(ScheduleControl.BarKeyID(n, b)) = True Then
                    b += 1S
                Else
                    ScheduleControl.DeleteTimeBar(n, b)
                End If
            Loop
            ' The bar index restarts at 1 for each list.
            b = 1
            n += 1S
        Loop
    End Sub
    Public Sub ScrollToItem(ByVal offset As Integer, ByVal value As String)
        ' A non-empty value selects prefix search, and an empty value selects relative scrolling
        ' by offset.
        If Len(value) > 0 Then
            Dim b As Short

            For b = 0 To ScheduleControl.ListCount
                ' Items with empty cargo, or with cargo starting with a given character, are
                ' skipped.
                If Len(ScheduleControl.ItemCargo(b)) > 0 Then

                    If ScheduleControl.ItemCargo(b).Substring(0, 1) <> StringDecoder.DecodeString("XX XX", 60944) Then
                        ' The length check comes before Substring, so shorter texts cannot raise
                        ' an out-of-range error. The comparison ignores case.
                        If Len(ScheduleControl.ItemText(b)) >= Len(value) AndAlso LCase(ScheduleControl.ItemText(b).Substring(0, Len(value))) = LCase(value) Then
                            ' The first match sets the top row one above it. For example, "ab"
                            ' matching "Abc" at index 4 gives TopRow 3.
                            ScheduleControl.TopRow = CShort(b - 1)
                            Exit For
                        End If
                    End If
                End If
            Next
        Else
            ' A negative offset that would reach or pass zero is clamped to -TopRow. For example,
            ' TopRow 3 with offset -5 becomes offset -3, giving TopRow 0. Positive offsets are not
            ' clamped.
            If offset < 0 And ScheduleControl.TopRow + offset <= 0 Then
                offset = -ScheduleControl.TopRow
            End If
            ScheduleControl.TopRow = CShort(ScheduleControl.TopRow + offset)
        End If

    End Sub
#End Region

End Class
