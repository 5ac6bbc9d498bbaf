' Handles a grid double-click in one of two ways, chosen by _selectedId. When it is negative, the
' clicked row's ID is stored and the form closes. Otherwise the form hides, looks up the row's
' EXCS_ID and opens a multi-day or all-day meeting form for it. Two combo handlers share a filter
' test that decides whether DetailCombo is enabled. _isLoading blocks both grid paths.
Imports JallaTo

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wired to CellDoubleClick, not CellClick. A header row has RowIndex -1 and is ignored.
    ''' </summary>
    Private Sub ResultsGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ItemGrid.CellDoubleClick

        'Now that the row is selected (it's done automatically on click, in case you use Click instead) you can get the ID from the first column
        If e.RowIndex >= 0 Then
            ' RefreshTimer is switched off on every valid row and is never switched back on in
            ' this method.
            RefreshTimer.Enabled = False

            ' A negative _selectedId puts the form in pick mode. The chosen ID is written into
            ' _selectedId before Close, so it can be read after the form closes.
            If _selectedId < 0 Then
                ''if form launch is from Reservation context menu
                If _isLoading = False And Convert.ToInt32(ItemGrid.CurrentRow.Cells(0).Value) > 0 Then
                    _selectedId = Convert.ToInt32(ItemGrid.CurrentRow.Cells(0).Value)
                    Me.Close()
                End If
            Else

                If _isLoading = False And Convert.ToInt32(ItemGrid.CurrentRow.Cells(0).Value) > 0 Then

                    Try
                        Me.Hide()

                        ''*************************************
                        ''**   launch associated meeting form  
                        ''*************************************
                        Dim Sqls2 As String = "Select EXCS_ID, RMEV_TYPE_ID from tblRoom_Maintenance_Main_Sub where RMIT_ID = " & CStr(Convert.ToInt32(ItemGrid.CurrentRow.Cells(0).Value))
                        Dim mySubEvent As DataSet = Nothing
                        ' Fetches the EXCS_ID and RMEV_TYPE_ID linked to the row's RMIT_ID. If no
                        ' row is found, nothing opens.
                        mySubEvent = SQL_Read_DataSet(Sqls2, Nothing, False, False, False, False)
                        If mySubEvent.Tables(0).Rows.Count > 0 Then
                            '' find out meeting type, multi-day or standard
                            Dim meetingType As String = modMeeting.tpeMeetingStd
                            ' Single quotes in the EXCS_ID are doubled before it goes into the SQL
                            ' literal. A match in the Child table makes the meeting multi-day.
                            Dim Sqls3 As String = "Select EXCS_ID from tblException_Instances_Sub_Child where EXCC_ID  = '" & Replace(CStr(mySubEvent.Tables(0).Rows(0).Item("EXCS_ID")), "'", "''") & "'"
                            Dim myChildEvent As DataSet = Nothing
                            myChildEvent = SQL_Read_DataSet(Sqls3, Nothing, True, False, False, False)
                            If myChildEvent.Tables(0).Rows.Count > 0 Then
                                meetingType = tpeMultiDay
                            Else
                                ' The Tag table is checked only when the Child table returned no
                                ' rows.
                                Dim Sqls4 As String = "Select EXCS_ID from tblException_Instances_Sub_Tag where EXCS_ID  = '" & Replace(CStr(mySubEvent.Tables(0).Rows(0).Item("EXCS_ID")), "'", "''") & "'"
                                Dim myChildEvent2 As DataSet = Nothing
                                myChildEvent2 = SQL_Read_DataSet(Sqls4, Nothing, True, False, False, False)
                                If myChildEvent2.Tables.Count > 0 Then
                                    meetingType = tpeAllDay
                                End If
                            End If
                            '' open associated meeting record if event
                            If meetingType = tpeMultiDay Then
                                Dim myMeet As New MainForm4()
                                ' EXCS_ID is read as a string and then converted to Int32, so a
                                ' non-numeric value throws and falls into the empty Catch.
                                myMeet.ShowRecord(Convert.ToInt32(CStr(mySubEvent.Tables(0).Rows(0).Item("EXCS_ID"))))
                                myMeet.ShowDialog()
                                myMeet.Dispose()
                            ElseIf meetingType = tpeAllDay Then
                                Dim mCal As New ScheduleForm2()
                                mCal.LoadEntry(0, Convert.ToInt32(CStr(mySubEvent.Tables(0).Rows(0).Item("EXCS_ID"))), "", "")
                                ' LoadEntry can leave mCal disposed, so ShowDialog runs only if it
                                ' is still alive.
                                If mCal.IsDisposed = False Then
                                    mCal.ShowDialog()
                                End If
                                mCal.Dispose()
                                mCal = Nothing
                            Else
                                MsgBox("Unknown meeting type", MsgBoxStyle.Critical)
                            End If
                        End If
                        mySubEvent = Nothing
                    Catch ex As Exception

                    End Try
                    Me.Show()
                    Me.Cursor = Cursors.Arrow
                    ' The status label is refreshed through AppSettings.FormatText after every
                    ' meeting lookup.
                    Me.StatusLabel4.Text = AppSettings.FormatText("HD", "", "", "", "")

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' The "" &amp; … &amp; "" wrappers add nothing, so each test compares against FormatText's
    ''' result. For example, filter "Weekends" with item "All Days" disables DetailCombo and resets
    ''' it to index 0. A filter text outside the list always enables it.
    ''' </summary>
    Private Sub RefreshDetailComboOnStatus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterComboBox2.SelectedIndexChanged
        If Me.FilterComboBox2.Text = "" & AppSettings.FormatText("rent2", " Both", "", "", "") & "" Or _
           Me.FilterComboBox2.Text = "" & AppSettings.FormatText("rent2", ": Ends", "", "", "") & "" Or _
           Me.FilterComboBox2.Text = "" & AppSettings.FormatText("rent2", ": Begins", "", "", "") & "" Or _
           Me.FilterComboBox2.Text = "" & AppSettings.FormatText("rent2", ": Entirely", "", "", "") & "" Or _
           Me.FilterComboBox2.Text = "" & AppSettings.FormatText("rent2", ": Contains", "", "", "") & "" Or _
           Me.FilterComboBox2.Text = "" Or _
           Me.FilterComboBox2.Text = "All Days" Or _
           Me.FilterComboBox2.Text = "Weekends" Or _
           Me.FilterComboBox2.Text = "Holidays" Then
            If Me.ItemComboBox.Text = "All Days" Then
                Me.DetailCombo.Enabled = False
                Me.DetailCombo.SelectedIndex = 0
            Else
                Me.DetailCombo.Enabled = True
            End If
        Else
            Me.DetailCombo.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs the same test as the filter handler but has no outer Else. When the filter text is
    ''' outside the list, DetailCombo keeps its current state.
    ''' </summary>
    Private Sub ResetDetailCombo(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItemComboBox.SelectedIndexChanged
        If Me.FilterComboBox2.Text = "" & AppSettings.FormatText("rent2", " Both", "", "", "") & "" Or _
           Me.FilterComboBox2.Text = "" & AppSettings.FormatText("rent2", ": Ends", "", "", "") & "" Or _
           Me.FilterComboBox2.Text = "" & AppSettings.FormatText("rent2", ": Begins", "", "", "") & "" Or _
           Me.FilterComboBox2.Text = "" & AppSettings.FormatText("rent2", ": Entirely", "", "", "") & "" Or _
           Me.FilterComboBox2.Text = "" & AppSettings.FormatText("rent2", ": Contains", "", "", "") & "" Or _
           Me.FilterComboBox2.Text = "" Or _
           Me.FilterComboBox2.Text = "All Days" Or _
           Me.FilterComboBox2.Text = "Weekends" Or _
           Me.FilterComboBox2.Text = "Holidays" Then
            If Me.ItemComboBox.Text = "All Days" Then
                Me.DetailCombo.Enabled = False
                ' Setting SelectedIndex to 0 assumes DetailCombo has at least one item.
                Me.DetailCombo.SelectedIndex = 0
            Else
                Me.DetailCombo.Enabled = True
            End If
        End If
    End Sub

End Class
