' Checks whether the reservations named in a comma-separated list are over-booked for the period
' chosen on the form, with that period widened by a configured buffer. It builds a filter from the
' numeric tokens and loads the matching reservation rows. It then loads the appointments that
' overlap the period and, for each reservation, adds the units already booked to the units this
' booking needs. Reservations over their limit are appended by name to the room or resource string
' passed by reference, and the result tells whether either string is non-empty.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits Form

    ''' <summary>
    ''' Both ByRef strings are only appended to, so any text they already hold on entry also makes
    ''' the function return True.
    ''' </summary>
    Private Function CollectConflicts(ByRef resourceConflicts As String, ByRef roomConflicts As String, ByVal reservationNumbers As String) As Boolean
        Try
            Dim reservationFilter As String
            Dim found As Integer
            Dim reservationText As String
            Dim startTime, endTime As DateTime
            Dim bufferMinutes As Long
            Dim reservationData As DataSet
            Dim query As String
            Dim reservationRow As DataRow
            Dim overlapData As DataSet
            Dim usedCount As Integer
            Dim row As DataRow
            Dim markerStart, closedMarker, entryStart, entryStar, entryNext As Integer
            Dim overlapRow As DataRow
            Dim countText As String

            found = 0
            reservationFilter = "SELECT ReservationNumber from reservations where "
            ' Tokens that are not numeric or not above zero are skipped; for "0,abc" found stays 0
            ' and no query is run.
            For Each reservationText In reservationNumbers.Split(",")
                If IsNumeric(reservationText) Then
                    If CInt(reservationText) > 0 Then
                        ' found marks whether a term already exists, so "3,8" yields "... where
                        ' ReservationNumber=3 OR ReservationNumber=8".
                        If found = 1 Then reservationFilter &= " OR "
                        reservationFilter &= "ReservationNumber=" & reservationText
                        found = 1
                    End If
                End If
            Next
            If found = 1 Then 'Since results were found search for all appointments in the reservations that match
                endTime = Convert.ToDateTime(FormatDateTime(Me.EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                startTime = Convert.ToDateTime(FormatDateTime(Me.StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(Me.StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
                ' Both ends pass through AdjustForTimeZone with the same code and flags, so they
                ' shift alike.
                endTime = AppSettings.AdjustForTimeZone(endTime, Me.CodeBox.Text, False, False, True, False, False)
                startTime = AppSettings.AdjustForTimeZone(startTime, Me.CodeBox.Text, False, False, True, False, False)
                'Get the length of the time buffer
                bufferMinutes = CLng(AppSettings.SettingValue("Settings:AppointmentBuffer"))
                ' The window grows by the buffer at each end; with a 15-minute buffer, 10:00–11:00
                ' becomes 09:45–11:15.
                endTime = DateAdd(DateInterval.Minute, bufferMinutes, endTime)
                startTime = DateAdd(DateInterval.Minute, -bufferMinutes, startTime)
                query = ""
                ' The filter string is embedded as a subquery inside the IN clause.
                query = "select distinct reservations.Name, appointments.* from appointments,reservations where reservations.ReservationNumber IN (" & reservationFilter & ") AND reservations.ReservationNumber=appointments.Reservation"
                reservationData = SQL_Read_DataSet(query, Nothing, False, False, False, False)
                ' The filter is rebuilt from the rows the join actually returned, so the overlap
                ' query only covers those reservations.
                reservationFilter = "SELECT ReservationNumber from reservations where "
                found = 0
                For Each reservationRow In reservationData.Tables(0).Select
                    If found = 1 Then reservationFilter &= " OR "
                    reservationFilter &= "ReservationNumber=" & CStr(reservationRow.Item("ReservationNumber"))
                    found = 1
                Next
                If found = 1 Then
                    ' An appointment overlaps when it begins before the widened end and ends after
                    ' the widened start, so one that merely touches an edge is not counted. The
                    ' appointment whose ID equals _expandDepth is left out.
                    query = "select distinct reservations.Name, appointments.RoomNumber, appointments.AppointmentID, appointments.Length,appointments.Text, appointments.BeginDate from appointments,reservations where Appointments.BeginDate<'" & endTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND Appointments.EndDate>'" & startTime.ToString("yyyy-MM-dd HH:mm:ss") & "' AND reservations.ReservationNumber=appointments.Reservation AND appointments.AppointmentID<>" & _expandDepth & " AND reservations.ReservationNumber IN (" & reservationFilter & ")"
                    ' On SQL Server a NOLOCK hint is inserted into the FROM clause.
                    If Using_SQL_Server Then query = query.Replace(" from appointments,", " FROM appointments WITH(NOLOCK),")
                    overlapData = SQL_Read_DataSet(query, Nothing, False, False, False, False)
                    usedCount = 0
                    For Each row In reservationData.Tables(0).Select
                        ' Each reservation starts at one unit for the booking being checked.
                        usedCount = 1
                        If Len(_editedText) > 2 And CInt(row.Item("ResourceAddOn")) < 2 Then
                            ' The requested count is read from a "[number*count[" marker. For
                            ' "[12*10[", the '*' is at position 4 and the next '[' is 2 characters
                            ' past it, so Substring(4,2) gives "10".
                            entryStart = InStr(_editedText, "[" & CStr(row.Item("ReservationNumber")) & "*")
                            entryStar = InStr(entryStart + 1, _editedText, "*")
                            entryNext = InStr(_editedText.Substring(entryStar + 1), "[")
                            If entryStart > 0 And entryStar > 0 And entryNext > 0 Then
                                usedCount = CInt(_editedText.Substring(entryStar, entryNext))
                            Else
                                usedCount = 1
                            End If
                            ' A parsed count below 1 is raised to 1.
                            If usedCount < 1 Then
                                usedCount = 1
                            End If
                        End If
                        markerStart = 0
                        closedMarker = 0
                        ' Overlapping appointments are matched to a reservation through their
                        ' RoomNumber column.
                        For Each overlapRow In overlapData.Tables(0).Select("RoomNumber=" & CStr(row.Item("ReservationNumber")))
                            markerStart = InStr(CStr(overlapRow.Item("Text")), "[" & CStr(row.Item("ReservationNumber")) & "*")
                            closedMarker = InStr(CStr(overlapRow.Item("Text")), "[" & CStr(row.Item("ReservationNumber")) & "]")
                            ' A "[n*" marker without a closed "[n]" carries a unit count. For the
                            ' text "[7*2[", the code cuts after the '*', then before the next '[',
                            ' which leaves "2" to add. A non-numeric piece adds nothing.
                            If markerStart > 0 And closedMarker <= 0 Then
                                countText = CStr(overlapRow.Item("Text")).Substring(markerStart)
                                markerStart = InStr(countText, "*")
                                countText = countText.Substring(markerStart)
                                markerStart = InStr(countText, "[")
                                countText = countText.Substring(0, markerStart - 1)
                                If IsNumeric(countText) Then
                                    If CInt(countText) < 0 Then countText = "0" 'Just do a check to make sure that a negative number did not get passed in
                                    usedCount += CInt(countText)
                                End If
                            Else
                                ' Any other overlapping appointment, including one with a closed
                                ' "[n]" marker, counts as one unit.
                                usedCount += 1
                            End If
                        Next
                        'check to see if the room has allowed the resources needed
                        If CInt(row.Item("ResourceAddOn")) < 2 And usedCount > CInt(row.Item("Quantity")) Or CInt(row.Item("ResourceAddOn")) = 2 And usedCount > 1 Then
                            If CStr(row.Item("ResourceType")) = "Room" Then
                                ' A name is skipped if it already appears anywhere in the string,
                                ' so each reservation is listed once.
                                If Not roomConflicts.Contains(CStr(row.Item("Name"))) Then
                                    roomConflicts &= ", " & CStr(row.Item("Name"))
                                    ' The "[used/quantity]" part, such as " [5/3]", is written
                                    ' only for counted reservations whose Quantity exceeds 1.
                                    If CInt(row.Item("Quantity")) > 1 And CInt(row.Item("ResourceAddOn")) < 2 Then 'Add the Quantity to the end if its bigger than 1 (otherwise it should not show)
                                        roomConflicts = roomConflicts & " [" & CStr(usedCount) & "/" & CStr(row.Item("Quantity")) & "]"
                                    End If
                                    roomConflicts &= "]"
                                End If
                            ElseIf CStr(row.Item("ResourceType")) = "Resource" Then
                                If Not resourceConflicts.Contains(CStr(row.Item("Name"))) Then
                                    resourceConflicts &= ", " & CStr(row.Item("Name"))
                                    If CInt(row.Item("Quantity")) > 1 And CInt(row.Item("ResourceAddOn")) < 2 Then
                                        resourceConflicts = resourceConflicts & " [" & CStr(usedCount) & "/" & CStr(row.Item("Quantity")) & "]"
                                    End If
                                    resourceConflicts = resourceConflicts & "]"
                                End If
                            End If
                        End If
                    Next
                End If
            End If
            ' The result reflects the final state of both strings, not only what this call added.
            If Len(roomConflicts) > 0 Or Len(resourceConflicts) > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' On any exception the user is shown the message and False is returned, even if
            ' entries were already appended.
            MsgBox("Error in Find Scheduling Conflicts: " & Err.Description)
            Return False
        End Try
    End Function

End Class
