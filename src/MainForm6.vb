''' <summary>
''' Shows a page of scheduled events in DataGridEvents and lets the user open, create and
''' multi-select events and choose which columns to show. ReloadData queries events from the date
''' picker's date onward, sorts them by Sort_By and fills the 27 columns built by
''' Add_Events_Columns. It then colours the rows with Events_Highlight and applies stored widths
''' through Check_Column_Sort. Column widths and visibility live in one per-page setting, a
''' CRLF-separated list of 25 integers where -1 hides a column; Adjust_Columns rewrites one entry
''' and Check_Column_Sort reapplies the whole list. Header sorting sets Sort_By for the next reload,
''' and the Adjusting_Columns flag keeps widths set by Check_Column_Sort from being written back
''' through the ColumnWidthChanged handler.
''' </summary>
Public Class MainForm6
    ''' <summary>
    ''' Sort expression handed to DataTable.Select in ReloadData, such as "Events_Subject DESC".
    ''' Event_Sort_By sets it after a header sort, and ReloadData falls back to the start date-time
    ''' when it holds neither ASC nor DESC.
    ''' </summary>
    Private Sort_By As String = "Events_Start_Date_Time"
    ''' <summary>
    ''' Set to True while Check_Column_Sort assigns widths. Each assignment raises
    ''' ColumnWidthChanged, and without this flag Column_Moved would call Adjust_Columns, which
    ''' calls Check_Column_Sort again and re-enters the same loop.
    ''' </summary>
    Private Adjusting_Columns As Boolean = False
    ''' <summary>
    ''' Reads and writes the same Sort_By field that ReloadData and Event_Sort_By use, so a value
    ''' set here becomes the sort for the next ReloadData.
    ''' </summary>
    Public Property Filter() As String
        Get
            Return Sort_By
        End Get
        Set(ByVal value As String)
            Sort_By = value
        End Set
    End Property
    ''' <summary>
    ''' SetWindowTitle must run after InitializeComponent because it writes to the form's title and
    ''' to the menu item that the designer creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        SetWindowTitle()
    End Sub
    Private Sub Display_Events_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        'RESIZE DATAGRIDVIEW
        Me.DataGridEvents.Top = 23
        ' Leaves a 23-pixel strip above the grid and sizes the grid from the form's outer size, so
        ' Height - 23 and Width - 2 track every resize.
        Me.DataGridEvents.Height = Me.Height - 23
        Me.DataGridEvents.Left = 1
        Me.DataGridEvents.Width = Me.Width - 2
    End Sub
    Private Sub Events_Highlight()
        ' Colours the subject cell (column 1) of every row. Any exception is reported in a message
        ' box and ends the highlighting for the remaining rows.
        Try
            If Me.DataGridEvents.Rows.Count > 0 Then

                'LOOP THROUGH MESSAGES - SET BACKGROUND COLOR
                For Each Tempevent As DataGridViewRow In DataGridEvents.Rows
                    ' Rows with id 0 in column 0 are the status-message rows added by ReloadData,
                    ' and they keep the default colours here.
                    If CInt(Tempevent.Cells(0).Value) > 0 Then
                        ' Columns 25 and 26 are the hidden columns that ReloadData fills with
                        ' Events_CatColor and Events_Status. Their integers are read as Win32
                        ' colour values for the subject cell's background and text.
                        Tempevent.Cells(1).Style.BackColor = ColorTranslator.FromWin32(CInt(Tempevent.Cells(25).Value))
                        Tempevent.Cells(1).Style.ForeColor = ColorTranslator.FromWin32(CInt(Tempevent.Cells(26).Value))
                    End If
                Next


                'LOOP THROUGH MESSAGES
                For Each Tempevent As DataGridViewRow In DataGridEvents.Rows
                    ' This pass runs after the colour pass so that red overrides the text colour
                    ' set above for any event starting before today. Message rows have an empty
                    ' column 3, which Convert.ToDateTime turns into DateTime.MinValue, so their
                    ' text also turns red.
                    If Convert.ToDateTime(Tempevent.Cells(3).Value) < Today Then
                        Tempevent.Cells(1).Style.ForeColor = Color.Red
                    End If
                Next


                ' Clears the selection that adding rows leaves behind, so no event looks selected
                ' after a load or sort.
                DataGridEvents.ClearSelection()
            End If
        Catch ex As Exception
            MsgBox("Error setting UP highlighting for Events " & Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the database. Columns are recreated, rows are added up to a limit,
    ''' and then colours, scroll position and stored column widths are restored in that order.
    ''' </summary>
    Public Sub ReloadData()
        Dim Num_of_events As Integer
        Dim TempHold As String
        ' The row limit is stored per display page. Concatenating with "" turns a missing setting
        ' into a string, which IsNumeric below then rejects.
        TempHold = "" & AppSettings.SettingValue("JallaTo_Num_Of_Events-" & CStr(AppSettings.DisplayPage))
        Num_of_events = 1000
        ' Uses 1000 unless the setting is numeric; for example, "250" gives a limit of 250.
        If IsNumeric(TempHold) Then Num_of_events = CInt(TempHold)

        ' When AllowEmptyValues is set, the limit is 25 whatever the stored setting says. The same
        ' flag is tested again at the end of this method.
        If AppSettings.AllowEmptyValues Then Num_of_events = 25

        ' Fetches events dated on or after the date picker's short date, capped at Num_of_events.
        ' The query's own ORDER BY is replaced by the Sort_By ordering below.
        Dim Mevents As DataSet = AppSettings.QueryEvents("Events_Date_Status_Time_Today>='" & Format(Reporting.MainForm.AppContext.DatePicker.Value.ToString("d"), "") & "' ORDER BY Events_Start_Date_Time", True, Num_of_events, "Events_Subject, Events_Details")
        ' Captures the top visible cell before the columns are rebuilt, so the same event can be
        ' scrolled back into view after the reload.
        Dim FirstRow As DataGridViewCell = DataGridEvents.FirstDisplayedCell
        Try
            ' Clearing the columns also empties the rows, so every reload starts from an empty
            ' grid.
            Add_Events_Columns()
            Dim intCount As Integer = 0
            ' A Sort_By without a direction, including the empty string that Event_Sort_By stores
            ' for columns past 5, is replaced by the default start date-time ordering.
            If Not Sort_By.Contains("ASC") And Not Sort_By.Contains("DESC") Then Sort_By = "Events_Start_Date_Time"
            ' Select with an empty filter returns every row of the table, ordered by Sort_By.
            Dim DRows_Arr2() As DataRow = Mevents.Tables(0).Select("", Sort_By)
            Mevents = Nothing


            ' The upper bound is -1 for an empty array, so this branch runs only when at least one
            ' event came back.
            If DRows_Arr2.GetUpperBound(0) >= 0 Then
                Dim TEventRow As DataRow
                For Each TEventRow In DRows_Arr2

                    'RESET OFFSET
                    intCount = CInt(TEventRow("Events_Status")) - 1
                    ' Events_Status picks the diamond image: status 3 gives image index 2, and a
                    ' status of 0 or below is clamped to index 0.
                    If intCount < 0 Then intCount = 0

                    'CHECK PRIVACY SETTINGS
                    If Len(AppSettings.Comment) > 24 Then
                        ' The 25th character of AppSettings.Comment acts as a switch; when it is
                        ' "1", resources are blanked before the row is added. Comments of 24
                        ' characters or fewer leave resources shown.
                        If AppSettings.Comment.Substring(24, 1) = "1" Then TEventRow("Events_Resources") = ""
                    End If

                    With DataGridEvents.Rows
                        ' The 27 values go in column order: the id lands in column 0, the diamond
                        ' image in column 13 (the only image column), and Events_CatColor and
                        ' Events_Status in the hidden columns 25 and 26 that Events_Highlight
                        ' reads.
                        .Add(TEventRow("Events_ReoccurID"), AppSettings.CleanValue(CStr(TEventRow("Events_Subject"))), TEventRow("Events_Status"), _
                        AppSettings.AdjustForTimeZone(CDate(TEventRow("Events_Start_Date")), CStr(TEventRow("Events_Start_Date_Time")), False, False, True, False, True), _
                        AppSettings.AdjustForTimeZone(CDate(TEventRow("Events_End_Date")), CStr(TEventRow("Events_Start_Date_Time")), False, False, True, False, True), _
                        AppSettings.CleanValue(CStr(TEventRow("Events_Resources"))), _
                        AppSettings.NormalizeSegments(CStr(TEventRow("Events_Details")), False), _
                        TEventRow("Events_Location"), TEventRow("Events_Category"), TEventRow("Events_Class"), _
                        TEventRow("Events_Private"), TEventRow("Events_Priority"), _
                        TEventRow("Events_Instructor"), DiamondsImages.Images(intCount), _
                        TEventRow("Events_Contact"), TEventRow("Events_Reoccur_Interval"), TEventRow("Events_Reoccur_Months"), _
                        TEventRow("Events_Reoccur_Dates"), TEventRow("Events_Reoccur_Days"), TEventRow("Events_Reoccur_Weeks"), _
                        TEventRow("Events_Reoccur_End_Date"), TEventRow("Events_Rem_Pop_min"), TEventRow("Events_Rem_Cel_min"), TEventRow("Events_Rem_Email_min"), _
                        TEventRow("Events_Arry_ID"), TEventRow("Events_CatColor"), TEventRow("Events_Status"))
                    End With

                    'CHECK FOR NUMBER OF EVENTS TO DISPLAY
                    If DataGridEvents.Rows.Count >= Num_of_events Then Exit For
                Next

                'SHOW NUMBER OF EVENTS MESSAGE
                If DataGridEvents.Rows.Count >= Num_of_events Then DataGridEvents.Rows.Add(0, "SHOWING " & CStr(Num_of_events) & " EVENTS")

                'HIGHLIGHT MESSAGES
                Events_Highlight()
            Else
                ' With no events, the grid shows a single id-0 heading row carrying the picker's
                ' short date instead of event rows.
                DataGridEvents.Rows.Add(0, AppSettings.FormatText("", "", "", "", "") & " EVENT LIST FOR " & FormatDateTime(Reporting.MainForm.AppContext.DatePicker.Value, DateFormat.ShortDate))
            End If
        Catch ex As Exception
            ' On any load error, the grid is reset to fresh columns holding one id-0 "NO EVENTS
            ' DATA FOUND" row before the message box is shown.
            DataGridEvents.Rows.Clear()
            Add_Events_Columns()
            DataGridEvents.Rows.Add(0, "NO EVENTS DATA FOUND")
            MsgBox("Error loading Events Data " & Err.Description)
        Finally
        End Try

        ' Runs whether or not loading succeeded, so the scheduler state is refreshed after every
        ' reload.
        Reporting.MainForm.AppContext.UpdateScheduleState(True)
        Reporting.MainForm.AppContext.ResetScheduler()
        Dim Arow As DataGridViewRow
        ' Scrolls back to the first row whose id equals the previously top cell's value. When the
        ' grid showed no cell before the reload, FirstRow is Nothing, and the resulting exception
        ' is swallowed, leaving the view at the top.
        Try
            For Each Arow In DataGridEvents.Rows
                If CInt(Arow.Cells(0).Value) = CInt(FirstRow.Value) Then
                    DataGridEvents.FirstDisplayedCell = DataGridEvents.Item(0, DataGridEvents.Rows.IndexOf(Arow))
                    Exit For
                End If
            Next
        Catch eex As Exception
        End Try
        ' Applies the stored per-page widths and visibility to the freshly created columns, which
        ' Add_Events_Columns always creates with its default widths.
        Check_Column_Sort()

        ' Runs only in the 25-row mode and only when the limit was reached; the "SHOWING" row
        ' counts toward Rows.Count here.
        If AppSettings.AllowEmptyValues And DataGridEvents.Rows.Count >= Num_of_events Then AppSettings.CheckForUpdates(0)

    End Sub
    ''' <summary>
    ''' Creates the 27 columns whose order must match the values passed to Rows.Add in ReloadData.
    ''' The indexes of the first 25 columns are the positions in the stored width list and in the
    ''' header menu.
    ''' </summary>
    Private Sub Add_Events_Columns()
        DataGridEvents.Columns.Clear()

        '1 COLUMN
        Dim colCol1 As New DataGridViewTextBoxColumn
        With colCol1
            .HeaderText = AppSettings.FormatText("", "#", "", "", "")
            .Width = 45
        End With
        DataGridEvents.Columns.Add(colCol1)

        '2 COLUMN
        Dim colCol2 As New DataGridViewTextBoxColumn
        With colCol2
            .HeaderText = AppSettings.FormatText("", "SUBJECT", "", "", "")
            .Width = 170
        End With
        DataGridEvents.Columns.Add(colCol2)

        '3 COLUMN
        Dim colCol3 As New DataGridViewTextBoxColumn
        With colCol3
            .HeaderText = AppSettings.FormatText("", "STAT", "", "", "")
            .Width = 20
        End With
        DataGridEvents.Columns.Add(colCol3)

        '4 COLUMN
        Dim colCol5 As New DataGridViewTextBoxColumn
        With colCol5
            .HeaderText = AppSettings.FormatText("", "START", "", "", "")
            .Width = 110
        End With
        DataGridEvents.Columns.Add(colCol5)

        '5 COLUMN
        Dim colCol6 As New DataGridViewTextBoxColumn
        With colCol6
            .HeaderText = AppSettings.FormatText("", "END", "", "", "")
            .Width = 110
        End With
        DataGridEvents.Columns.Add(colCol6)

        '6 COLUMN
        Dim colCol7 As New DataGridViewTextBoxColumn
        With colCol7
            .HeaderText = AppSettings.FormatText("", "RESOURCES", "", "", "")
            .Width = 180
        End With
        DataGridEvents.Columns.Add(colCol7)

        '7 COLUMN
        Dim colCol8 As New DataGridViewTextBoxColumn
        With colCol8
            .HeaderText = AppSettings.FormatText("", "DETAILS", "", "", "")
            .Width = 180
        End With
        DataGridEvents.Columns.Add(colCol8)

        '8 COLUMN
        Dim colCol9 As New DataGridViewTextBoxColumn
        With colCol9
            .HeaderText = AppSettings.FormatText("", "LOCATION", "", "", "")
            .Width = 120
        End With
        DataGridEvents.Columns.Add(colCol9)

        '9 COLUMN
        Dim colCol10 As New DataGridViewTextBoxColumn
        With colCol10
            .HeaderText = AppSettings.FormatText("", "PRY", "", "", "")
            .Width = 30
        End With
        DataGridEvents.Columns.Add(colCol10)

        '10 COLUMN
        Dim colCol11 As New DataGridViewTextBoxColumn
        With colCol11
            .HeaderText = AppSettings.FormatText("", "PRV", "", "", "")
            .Width = 30
        End With
        DataGridEvents.Columns.Add(colCol11)

        '11 COLUMN
        Dim colCol12 As New DataGridViewTextBoxColumn
        With colCol12
            .HeaderText = AppSettings.FormatText("", "CAT", "", "", "")
            .Width = 30
        End With
        DataGridEvents.Columns.Add(colCol12)

        '12 COLUMN
        Dim colCol13 As New DataGridViewTextBoxColumn
        With colCol13
            .HeaderText = AppSettings.FormatText("", "INSTRUCTOR", "", "", "")
            .Width = 250
        End With
        DataGridEvents.Columns.Add(colCol13)

        '13 COLUMN
        Dim colCol14 As New DataGridViewTextBoxColumn
        With colCol14
            .HeaderText = AppSettings.FormatText("", "CONTACT", "", "", "")
            .Width = 250
        End With
        DataGridEvents.Columns.Add(colCol14)

        '14 COLUMN
        Dim colCol15 As New DataGridViewImageColumn
        With colCol15
            .HeaderText = AppSettings.FormatText("", "DIA", "", "", "")
            .Width = 20
        End With
        DataGridEvents.Columns.Add(colCol15)

        '15 COLUMN
        Dim colCol16 As New DataGridViewTextBoxColumn
        With colCol16
            .HeaderText = AppSettings.FormatText("", "INT", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol16)

        '16 COLUMN
        Dim colCol17 As New DataGridViewTextBoxColumn
        With colCol17
            .HeaderText = AppSettings.FormatText("", "MON", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol17)

        '17 COLUMN
        Dim colCol18 As New DataGridViewTextBoxColumn
        With colCol18
            .HeaderText = AppSettings.FormatText("", "DATE", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol18)

        '18 COLUMN
        Dim colCol19 As New DataGridViewTextBoxColumn
        With colCol19
            .HeaderText = AppSettings.FormatText("", "DAY", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol19)

        '19 COLUMN
        Dim colCol20 As New DataGridViewTextBoxColumn
        With colCol20
            .HeaderText = AppSettings.FormatText("", "WK", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol20)

        '20 COLUMN
        Dim colCol21 As New DataGridViewTextBoxColumn
        With colCol21
            .HeaderText = AppSettings.FormatText("", "END", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol21)

        '21 COLUMN
        Dim colCol22 As New DataGridViewTextBoxColumn
        With colCol22
            .HeaderText = AppSettings.FormatText("", "POP", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol22)

        '22 COLUMN
        Dim colCol23 As New DataGridViewTextBoxColumn
        With colCol23
            .HeaderText = AppSettings.FormatText("", "CEL", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol23)

        '23 COLUMN
        Dim colCol24 As New DataGridViewTextBoxColumn
        With colCol24
            .HeaderText = AppSettings.FormatText("", "ML", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol24)

        '24 COLUMN
        Dim colCol27 As New DataGridViewTextBoxColumn
        With colCol27
            .HeaderText = AppSettings.FormatText("", "", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol27)

        '25 COLUMN
        Dim colCol28 As New DataGridViewTextBoxColumn
        With colCol28
            .HeaderText = AppSettings.FormatText("", "", "", "", "")
            .Width = 40
        End With
        DataGridEvents.Columns.Add(colCol28)

        '26 COLUMN
        Dim colCol25 As New DataGridViewTextBoxColumn
        With colCol25
            .HeaderText = ""
            .Width = 100
            .Visible = False
        End With
        DataGridEvents.Columns.Add(colCol25)

        '27 COLUMN
        Dim colCol26 As New DataGridViewTextBoxColumn
        With colCol26
            .HeaderText = ""
            .Width = 100
            .Visible = False
        End With
        DataGridEvents.Columns.Add(colCol26)

    End Sub
    ''' <summary>
    ''' Opens ScheduleForm2 modally, passing -1 where Try_To_Open_Selected_Event passes an event id,
    ''' and disposes it once the dialog closes. The grid is not reloaded here.
    ''' </summary>
    Public Sub ShowEntryDialog()
        Dim nForm As New ScheduleForm2
        With nForm
            .LoadEntry(0, -1, "", "")
        End With
        nForm.ShowDialog()
        nForm.Dispose()
    End Sub
    ''' <summary>
    ''' Lets the user pick a key in ResourcePickerForm and then opens ScheduleForm2 with that key's
    ''' row locked. Closing the picker without a selection returns an empty key, and nothing more
    ''' happens.
    ''' </summary>
    Public Sub EditSelectedEntry()
        Try
            Dim TempTA As New ResourcePickerForm()
            With TempTA.StatusLabel
                .Text = AppSettings.FormatText("", " OPTIONS", "", "", "")
            End With
            With TempTA
                .AllowSelection = True
            End With
            With TempTA
                .ShowByCategory = True
            End With
            TempTA.ShowDialog()
            ' The selected keys are read before Dispose, because the form's state is gone after
            ' disposal.
            Dim TAresponse As String = TempTA.SelectedKeys
            TempTA.Dispose()

            If Len(TAresponse) > 0 Then
                ' Line breaks are removed so that CInt below gets a bare number. A key that is
                ' still not numeric makes CInt throw, and the Catch reports it.
                TAresponse = TAresponse.Replace(vbCrLf, "")
                Dim eventForm As New ScheduleForm2
                eventForm.LoadEntry(0, -1, "", "")

                eventForm.SetRowLocked(CInt(TAresponse), True)
                eventForm.ShowHiddenCheck.Checked = False
                eventForm.ShowDialog()
                eventForm.Close()
                eventForm.Dispose()

                eventForm = Nothing
            End If
        Catch ex As Exception
            MsgBox("Error Loading Display Events " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the current row's event for editing. Message rows with id 0 and any non-numeric id are
    ''' ignored.
    ''' </summary>
    Private Sub Try_To_Open_Selected_Event()
        If IsNumeric(DataGridEvents.CurrentRow.Cells(0).Value) Then
            If Convert.ToInt32(DataGridEvents.CurrentRow.Cells(0).Value) > 0 Then
                ' The same id is stored in PageSize and passed to AddToList before the editor
                ' opens, so both hold the event being opened.
                AppSettings.PageSize = Convert.ToInt32(DataGridEvents.CurrentRow.Cells(0).Value)
                AppSettings.AddToList(Convert.ToInt32(DataGridEvents.CurrentRow.Cells(0).Value))
                Dim eventForm As New ScheduleForm2
                eventForm.LoadEntry(0, Convert.ToInt32(DataGridEvents.CurrentRow.Cells(0).Value), "", "")
                eventForm.ShowDialog()
                eventForm.Dispose()
                ' Refreshes the main view after the modal editor closes, so any changes made in it
                ' are picked up.
                Reporting.MainForm.AppContext.RefreshView()
            End If
        End If
    End Sub
    Private Sub Event_Cell_Click_Multi(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridEvents.CellClick
    End Sub
    Private Sub Event_Dbl_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridEvents.CellDoubleClick
        ' RowIndex is -1 for a header double-click, which must not open an event.
        If e.RowIndex > -1 Then Try_To_Open_Selected_Event()
    End Sub
    ''' <summary>
    ''' Right-clicking a header opens the column menu; right-clicking a row while several rows are
    ''' selected opens the multi-event search. Every exception here is swallowed silently.
    ''' </summary>
    Private Sub DataGrid_Events_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridEvents.CellMouseClick
        Try
            'RIGHT CLICK ON COLUMN
            If e.RowIndex = -1 And e.Button = Windows.Forms.MouseButtons.Right Then

                'SETUP COLUMN NAMES
                For xCol As Integer = 0 To 24
                    ' Menu items 0 to 24 take the live header texts, so their order must follow
                    ' the column order from Add_Events_Columns.
                    Me.ColumnRightClick.Items(xCol).Text = Me.DataGridEvents.Columns(xCol).HeaderText
                Next

                'SHOW COLUMN LIST
                Dim Arr_Temp As ArrayList = AppSettings.ParseIntegerList(AppSettings.SettingValue("JallaTo_Events_DataGrid-" & CStr(AppSettings.DisplayPage)) & "", True)
                ' Each item's tick mirrors the stored list entry at the same index: -1 unticks it
                ' and any other value ticks it. Example: a list starting "120, -1" ticks item 0
                ' and unticks item 1.
                If CInt(Arr_Temp(0)) = -1 Then Me.ShowCol1.Checked = False Else Me.ShowCol1.Checked = True
                If CInt(Arr_Temp(1)) = -1 Then Me.ShowCol2.Checked = False Else Me.ShowCol2.Checked = True
                If CInt(Arr_Temp(2)) = -1 Then Me.ShowCol3.Checked = False Else Me.ShowCol3.Checked = True
                If CInt(Arr_Temp(3)) = -1 Then Me.ShowCol4.Checked = False Else Me.ShowCol4.Checked = True
                If CInt(Arr_Temp(4)) = -1 Then Me.ShowCol5.Checked = False Else Me.ShowCol5.Checked = True
                If CInt(Arr_Temp(5)) = -1 Then Me.ShowCol6.Checked = False Else Me.ShowCol6.Checked = True
                If CInt(Arr_Temp(6)) = -1 Then Me.ShowCol7.Checked = False Else Me.ShowCol7.Checked = True
                If CInt(Arr_Temp(7)) = -1 Then Me.ShowCol8.Checked = False Else Me.ShowCol8.Checked = True
                If CInt(Arr_Temp(8)) = -1 Then Me.ShowCol9.Checked = False Else Me.ShowCol9.Checked = True
                If CInt(Arr_Temp(9)) = -1 Then Me.ShowCol10.Checked = False Else Me.ShowCol10.Checked = True
                If CInt(Arr_Temp(10)) = -1 Then Me.ShowCol11.Checked = False Else Me.ShowCol11.Checked = True
                If CInt(Arr_Temp(11)) = -1 Then Me.ShowCol12.Checked = False Else Me.ShowCol12.Checked = True
                If CInt(Arr_Temp(12)) = -1 Then Me.ShowCol13.Checked = False Else Me.ShowCol13.Checked = True
                If CInt(Arr_Temp(13)) = -1 Then Me.ShowCol14.Checked = False Else Me.ShowCol14.Checked = True
                If CInt(Arr_Temp(14)) = -1 Then Me.ShowCol15.Checked = False Else Me.ShowCol15.Checked = True
                If CInt(Arr_Temp(15)) = -1 Then Me.ShowCol16.Checked = False Else Me.ShowCol16.Checked = True
                If CInt(Arr_Temp(16)) = -1 Then Me.ShowCol17.Checked = False Else Me.ShowCol17.Checked = True
                If CInt(Arr_Temp(17)) = -1 Then Me.ShowCol18.Checked = False Else Me.ShowCol18.Checked = True
                If CInt(Arr_Temp(18)) = -1 Then Me.ShowCol19.Checked = False Else Me.ShowCol19.Checked = True
                If CInt(Arr_Temp(19)) = -1 Then Me.ShowCol20.Checked = False Else Me.ShowCol20.Checked = True
                If CInt(Arr_Temp(20)) = -1 Then Me.ShowCol21.Checked = False Else Me.ShowCol21.Checked = True
                If CInt(Arr_Temp(21)) = -1 Then Me.ShowCol22.Checked = False Else Me.ShowCol22.Checked = True
                If CInt(Arr_Temp(22)) = -1 Then Me.ShowCol23.Checked = False Else Me.ShowCol23.Checked = True
                If CInt(Arr_Temp(23)) = -1 Then Me.ShowCol24.Checked = False Else Me.ShowCol24.Checked = True
                If CInt(Arr_Temp(24)) = -1 Then Me.ShowCol25.Checked = False Else Me.ShowCol25.Checked = True
                ' The menu is placed relative to the main application form, using the mouse
                ' position minus that form's Left and Top, offset by 6 and -29 pixels.
                Me.ColumnRightClick.Show(Reporting.MainForm.AppContext, MousePosition.X - Reporting.MainForm.AppContext.Left + 6, MousePosition.Y - Reporting.MainForm.AppContext.Top - 29)

            ElseIf e.RowIndex >= 0 Then

                'RIGHT CLICK ON MULTIPLE EVENTS
                If e.Button = Windows.Forms.MouseButtons.Right And DataGridEvents.SelectedRows.Count > 1 Then
                    If IsNumeric(DataGridEvents.Rows(e.RowIndex).Cells(0).Value) Then
                        ' Only positive ids update PageSize, so a message row under the cursor
                        ' leaves it unchanged.
                        If Convert.ToInt32(DataGridEvents.Rows(e.RowIndex).Cells(0).Value) > 0 Then AppSettings.PageSize = Convert.ToInt32(DataGridEvents.Rows(e.RowIndex).Cells(0).Value)
                    End If
                    Try_To_Scan_Multi_Select()
                End If

            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs after the user sorts by a header. It reapplies highlighting and records an equivalent
    ''' sort for the next ReloadData.
    ''' </summary>
    Private Sub Event_Sort_By(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridEvents.Sorted
        Events_Highlight()
        Dim T_sort As String = ""
        ' Only columns 0 to 5 map to a database field; for any other column T_sort stays empty
        ' before the direction is appended.
        Select Case Me.DataGridEvents.SortedColumn.Index
            Case 0
                T_sort = "Events_ReoccurID"
            Case 1
                T_sort = "Events_Subject"
            Case 2
                T_sort = "Events_Status"
            Case 3
                T_sort = "Events_Start_Date"
            Case 4
                T_sort = "Events_End_Date"
            Case 5
                T_sort = "Events_Resources"
        End Select
        Select Case Me.DataGridEvents.SortOrder
            ' SortOrder 1 is Ascending, so clicking START ascending gives "Events_Start_Date ASC".
            ' Any other order gets DESC.
            Case 1
                T_sort = T_sort & " ASC"
            Case Else
                T_sort = T_sort & " DESC"
        End Select
        ' A sort on a column past 5 stores an empty Sort_By, which ReloadData then replaces with
        ' the start date-time ordering.
        If Me.DataGridEvents.SortedColumn.Index <= 5 Then
            Sort_By = T_sort
        Else
            Sort_By = ""
        End If
    End Sub
    Private Sub Column_Moved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridEvents.ColumnWidthChanged
        ' Saves a user-dragged width into the stored list. Changes made by Check_Column_Sort are
        ' skipped through the Adjusting_Columns flag.
        If Not Adjusting_Columns Then Adjust_Columns(e.Column.Index, e.Column.Width)
    End Sub
    ''' <summary>
    ''' Applies the stored per-page list to columns 0 to 24, so -1 hides a column, a value above 2
    ''' sets its width, and 0 to 2 shows it at width 100. If any entry is not numeric, the list is
    ''' rewritten from the grid's current widths.
    ''' </summary>
    Private Sub Check_Column_Sort()
        Dim Reset_Widths As Boolean
        Try
            With DataGridEvents
                ' The grid is hidden while up to 25 widths and visibilities change, then shown
                ' again once, instead of redrawing after each change.
                .Visible = (False)
                Reset_Widths = False
                Dim NewColList As ArrayList = AppSettings.ParseIntegerList(AppSettings.SettingValue("JallaTo_Events_DataGrid-" & CStr(AppSettings.DisplayPage)) & "", True)
                Adjusting_Columns = True
                For sindex As Integer = 0 To 24
                    If IsNumeric(NewColList(sindex)) Then
                        If CInt(NewColList(sindex)) = -1 Then
                            DataGridEvents.Columns(sindex).Visible = False
                        Else
                            If CInt(NewColList(sindex)) > 2 Then
                                DataGridEvents.Columns(sindex).Width = CInt(NewColList(sindex))
                                DataGridEvents.Columns(sindex).Visible = True
                            Else
                                ' Widths of 0, 1 or 2 are treated as "show at the default width";
                                ' the column menu handlers store 100 in the same way.
                                DataGridEvents.Columns(sindex).Width = 100
                                DataGridEvents.Columns(sindex).Visible = True
                            End If
                        End If
                    Else
                        ' A non-numeric entry leaves its column unchanged and marks the whole list
                        ' for rewriting below.
                        Reset_Widths = True
                    End If
                Next
                If Reset_Widths Then
                    Dim Width_List As String = ""
                    For windex As Integer = 0 To 24
                        ' The rewritten list has the same CRLF-separated, 25-entry shape that
                        ' Adjust_Columns produces, and it records hidden columns by width rather
                        ' than as -1.
                        Width_List = Width_List & CStr(DataGridEvents.Columns(windex).Width) & vbCrLf
                    Next
                    AppSettings.SettingValue("JallaTo_Events_DataGrid-" & CStr(AppSettings.DisplayPage)) = Width_List
                End If
                .Visible = (True)
                Adjusting_Columns = False
            End With

        Catch ex As Exception
            MsgBox("Error Formatting COLUMN Icrements " & Err.Description)
        End Try
        DataGridEvents.Refresh()
    End Sub

    ''' <summary>
    ''' Each ShowColN handler toggles column N-1 through Adjust_Columns. An unticked item stores
    ''' width 100 and shows the column; a ticked item stores -1 and hides it. The loop runs exactly
    ''' once.
    ''' </summary>
    Private Sub Col1_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol1.Click
        For TCOL As Integer = 0 To 0
            If Not Me.ShowCol1.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col2_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol2.Click
        For TCOL As Integer = 1 To 1
            If Not Me.ShowCol2.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col3_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol3.Click
        For TCOL As Integer = 2 To 2
            If Not Me.ShowCol3.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col4_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol4.Click
        For TCOL As Integer = 3 To 3
            If Not Me.ShowCol4.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col5_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol5.Click
        For TCOL As Integer = 4 To 4
            If Not Me.ShowCol5.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col6_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol6.Click
        For TCOL As Integer = 5 To 5
            If Not Me.ShowCol6.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col7_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol7.Click
        For TCOL As Integer = 6 To 6
            If Not Me.ShowCol7.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col8_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol8.Click
        For TCOL As Integer = 7 To 7
            If Not Me.ShowCol8.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col9_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol9.Click
        For TCOL As Integer = 8 To 8
            If Not Me.ShowCol9.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col10_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol10.Click
        For TCOL As Integer = 9 To 9
            If Not Me.ShowCol10.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col11_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol11.Click
        For TCOL As Integer = 10 To 10
            If Not Me.ShowCol11.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col12_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol12.Click
        For TCOL As Integer = 11 To 11
            If Not Me.ShowCol12.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col13_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol13.Click
        For TCOL As Integer = 12 To 12
            If Not Me.ShowCol13.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col14_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol14.Click
        For TCOL As Integer = 13 To 13
            If Not Me.ShowCol14.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col15_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol15.Click
        For TCOL As Integer = 14 To 14
            If Not Me.ShowCol15.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col16_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol16.Click
        For TCOL As Integer = 15 To 15
            If Not Me.ShowCol16.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col17_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol17.Click
        For TCOL As Integer = 16 To 16
            If Not Me.ShowCol17.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next

    End Sub
    Private Sub Col18_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol18.Click
        For TCOL As Integer = 17 To 17
            If Not Me.ShowCol18.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col19_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol19.Click
        For TCOL As Integer = 18 To 18
            If Not Me.ShowCol19.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col20_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol20.Click
        For TCOL As Integer = 19 To 19
            If Not Me.ShowCol20.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col21_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol21.Click
        For TCOL As Integer = 20 To 20
            If Not Me.ShowCol21.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col22_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol22.Click
        For TCOL As Integer = 21 To 21
            If Not Me.ShowCol22.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col23_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol23.Click
        For TCOL As Integer = 22 To 22
            If Not Me.ShowCol23.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    Private Sub Col24_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol24.Click
        For TCOL As Integer = 23 To 23
            If Not Me.ShowCol24.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    ''' <summary>
    ''' Handles the last menu item, column index 24, which is the highest index the stored list
    ''' holds.
    ''' </summary>
    Private Sub Col25_M(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowCol25.Click
        For TCOL As Integer = 24 To 24
            If Not Me.ShowCol25.Checked Then Adjust_Columns(TCOL, 100) Else Adjust_Columns(TCOL, -1)
        Next
    End Sub
    ''' <summary>
    ''' Empties this page's stored list and reapplies it at once through Check_Column_Sort, which
    ''' rewrites the list from the current widths for any entries that do not parse as numbers.
    ''' </summary>
    Private Sub ShowAllColumns_FORCE(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowAllToolStripMenuItem.Click

        AppSettings.SettingValue("JallaTo_Events_DataGrid-" & CStr(AppSettings.DisplayPage)) = ""
        Check_Column_Sort()

    End Sub
    ''' <summary>
    ''' Rewrites the stored list with entry Coll set to Newwidth and then reapplies it. Example:
    ''' Coll 3 with -1 keeps every other entry and hides the START column. A Coll outside 0 to 24
    ''' changes no entry, but the list is still rewritten and reapplied.
    ''' </summary>
    Private Sub Adjust_Columns(ByVal Coll As Integer, ByVal Newwidth As Integer)
        Dim Width_List As String = ""
        Dim NewColList As ArrayList = AppSettings.ParseIntegerList(AppSettings.SettingValue("JallaTo_Events_DataGrid-" & CStr(AppSettings.DisplayPage)) & "", False)

        For TCOL As Integer = 0 To 24
            ' Non-numeric entries are normalised to 100 as the list is rebuilt, so the saved list
            ' always holds 25 numbers.
            If Not IsNumeric(NewColList(TCOL)) Then NewColList(TCOL) = 100

            If TCOL = Coll Then
                Width_List = Width_List & CStr(Newwidth) & vbCrLf
            Else
                Width_List = Width_List & CStr(NewColList(TCOL)) & vbCrLf
            End If
        Next
        AppSettings.SettingValue("JallaTo_Events_DataGrid-" & CStr(AppSettings.DisplayPage)) = Width_List
        Check_Column_Sort()
    End Sub
    ''' <summary>
    ''' Also called from the constructor; it sets the window title and the SHOW ALL menu caption
    ''' through FormatText.
    ''' </summary>
    Public Sub SetWindowTitle()
        Me.Text = AppSettings.FormatText("", "JallaTo Activities", "", "", "")
        Me.ShowAllToolStripMenuItem.Text = AppSettings.FormatText("", "SHOW ALL", "", "", "")
    End Sub
    Private Sub Checklist_Key_Down(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridEvents.KeyUp
        ' Handles KeyUp, so releasing Ctrl after selecting more than one row opens the multi-event
        ' search.
        If DataGridEvents.SelectedRows.Count > 1 And e.KeyCode = Keys.ControlKey Then Try_To_Scan_Multi_Select()
    End Sub
    ''' <summary>
    ''' Opens SearchForm on the selected events and reloads the grid after it closes. Ids in column
    ''' 0 that are 0 or below, or in rows that are not selected, are left out.
    ''' </summary>
    Private Sub Try_To_Scan_Multi_Select()
        Try
            ' The list starts with 0 so the IN clause stays valid even when no row qualifies.
            ' Selecting ids 12 and 15 gives "Events_ReoccurID IN (0,12,15", and the ");" is added
            ' when the query is built.
            Dim EVneTC As String = "Events_ReoccurID IN (0"
            For Each arow As DataGridViewRow In DataGridEvents.Rows
                If CInt(arow.Cells(0).Value) > 0 And arow.Selected Then
                    EVneTC = EVneTC & "," & CStr(arow.Cells(0).Value)
                End If
            Next

            Dim ConfEv As New SearchForm
            ConfEv.PopulateForm(True, True)
            ConfEv.RefreshResults("SELECT * FROM Events WHERE " & EVneTC & ");")
            ConfEv.ShowDialog()
            ConfEv.Dispose()
            ' Reloads after the modal search closes, so changes made in SearchForm show in the
            ' grid.
            ReloadData()

        Catch ex As Exception
            MsgBox("Error in MultiEvent Load " & Err.Description)
        End Try

    End Sub

End Class
