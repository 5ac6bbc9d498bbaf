' Searches scheduled appointments and lists the matches in a grid, then lets the user pick one,
' export the current query to a CSV file, or choose a CSV file to read back. LoadResults builds a
' query from the category combo and the quick-search box, reads it into _editableData, and copies
' rows into ItemsGrid using the four columns that ConfigureColumns creates. GridCellClick reads
' the ApptID from the grid's first column. Export runs from the button handler through
' PickExportFile to WriteReportFile, which writes a header line and AppSettings.CurrentSql. Import
' runs from SecondStepButton through OpenReportFile to SearchFile.
Imports System.IO
Imports JallaTo

Partial Public Class SearchForm
    Inherits Form

#Region " SCHEDULE SEARCH "

    ''' <summary>
    ''' CategoryCombo.Text is used twice: as a prefix matched against ApptID in the query, and,
    ''' converted with CInt, as the most rows copied into the grid.
    ''' </summary>
    Private Sub LoadResults()
        Cursor = Cursors.WaitCursor

        ItemsGrid.Rows.Clear()

        'Build the SQL string
        Dim strSQL As String = "Select a.ApptID,a.StartDate,b.Subject,c.Location FROM Schedule a, Subjects b, Locations c WHERE " _
            & "a.SubjectID=b.SubjectID AND a.LocationID=c.LocationID AND a.ApptID Like '" & CategoryCombo.Text.Replace("'", "''") & "%' "

        ' The notes filter is added only when the box doesn't hold its placeholder. Any "Quick
        ' Search" inside the text is removed and single quotes are doubled, so O'Neil becomes
        ' O''Neil inside the Like pattern.
        If InputBox.Text <> "Quick Search" Then
            strSQL = strSQL & "AND a.Notes Like '%" & InputBox.Text.Replace("Quick Search", "").Replace("'", "''") & "%' "
        End If

        Try
            Dim rows() As DataRow
            _editableData = modSQL.SQL_Read_DataSet(strSQL)
            ' An empty filter with a sort string returns every row of the first table, ordered by
            ' StartDate.
            rows = _editableData.Tables(0).Select("", "StartDate")

            ' GetUpperBound(0) is -1 for an empty array, so nothing is added when no row matched.
            If rows.GetUpperBound(0) >= 0 Then

                Dim itm As DataRow
                For Each itm In rows
                    ItemsGrid.Rows.Add(itm.Item("ApptID"), itm.Item("StartDate"), itm.Item("Subject"), itm.Item("Location"))
                    ' Copying stops once the grid holds as many rows as the combo value. With "25"
                    ' and 40 matches, only the 25 earliest by StartDate are shown.
                    If (ItemsGrid.Rows.Count >= CInt(CategoryCombo.Text)) Then Exit For
                Next

                ' Column 1 is the Date column, so the displayed order follows the date values.
                ItemsGrid.Sort(ItemsGrid.Columns(1), System.ComponentModel.ListSortDirection.Ascending)

            End If

            'Count
            If ItemsGrid.Rows.Count > 0 Then
                StatusLabel4.Text = ItemsGrid.RowCount & " " & AppSettings.FormatText("lbl_AppointmentsFound", "Appointments Found", "", "", "")
            Else
                StatusLabel4.Text = AppSettings.FormatText("lbl_No", "No", "", "", "") & " " & AppSettings.FormatText("lbl_AppointmentsFound", "Appointments Found", "", "", "")
            End If
        Catch
            ' The error row has ID 0, which GridCellClick ignores because it only acts on IDs
            ' above zero.
            ItemsGrid.Rows.Add(0, "ERROR")
            MsgBox("Error searching SchedulesToExport: " & Err.Description)
        End Try

        ' Reached on both paths, because the Catch block doesn't rethrow.
        Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Handles double-clicks only and ignores header clicks (RowIndex -1). It has two modes: picker
    ''' mode stores the ID in _selectedId and closes the form, while edit mode stores it in
    ''' _currentId and opens the item dialog.
    ''' </summary>
    Private Sub GridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles ItemsGrid.CellDoubleClick

        If e.RowIndex < 0 Then
            Exit Sub
        End If

        ' The refresh timer is switched off before either action and is not re-enabled here.
        RefreshTimer.Enabled = False

        If _selectedId < 0 And _isBusy = False Then
            If _isLoading = False And Convert.ToInt32(ItemsGrid.CurrentRow.Cells(0).Value) > 0 Then
                _selectedId = Convert.ToInt32(ItemsGrid.CurrentRow.Cells(0).Value)
                Me.Close()
            End If
        Else
            If _isLoading = False And Convert.ToInt32(ItemsGrid.CurrentRow.Cells(0).Value) > 0 Then
                _currentId = Convert.ToInt32(ItemsGrid.CurrentRow.Cells(0).Value)
                OpenItemDialog()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The column order must match the four values LoadResults adds per row and the Cells(0) index
    ''' GridCellClick reads.
    ''' </summary>
    Private Sub ConfigureColumns()
        With ItemsGrid.Columns
            .Clear()

            Dim ID As New DataGridViewTextBoxColumn
            ID.HeaderText = AppSettings.FormatText("hdr_ApptID", "ApptID", "", "", "")
            ID.Width = 45
            ItemsGrid.Columns.Add(ID)

            Dim dateColumn As New DataGridViewTextBoxColumn()
            dateColumn.HeaderText = AppSettings.FormatText("hdr_Date", "Date", "", "", "")
            ' The Date column takes whatever width is left over, while the other three columns
            ' have fixed widths.
            dateColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ItemsGrid.Columns.Add(dateColumn)

            Dim subject As New DataGridViewTextBoxColumn()
            subject.HeaderText = AppSettings.FormatText("hdr_Subject", "Subject", "", "", "")
            subject.Width = 130
            ItemsGrid.Columns.Add(subject)

            Dim location As New DataGridViewTextBoxColumn()
            location.HeaderText = AppSettings.FormatText("hdr_Location", "Location", "", "", "")
            location.Width = 200
            ItemsGrid.Columns.Add(location)
        End With
    End Sub

    Private Sub ClearResults()
        ' Restoring the placeholder text makes the next LoadResults skip the notes filter.
        InputBox.Text = "Quick Search"
        StatusLabel4.Text = ""

        ItemsGrid.Rows.Clear()
    End Sub


#End Region

#Region "Export the currently viewed appointment "

    Private Sub OptionsClick(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteButton2.Click

        If Using_SQL_Server = False Then
            Dim msg As New TipDialog
            ' The tip is shown only without SQL Server, and only when LoadEntry returns a positive
            ' value. The export dialog follows in both cases.
            If msg.LoadEntry(2, "", "") > 0 Then msg.ShowDialog()
            msg.Dispose()
        End If

        PickExportFile()

    End Sub

    Private Sub PickExportFile()

        SaveDialog.FileName = AppSettings.ConfigValues(0) & ".CSV"
        ' The starting folder is chosen in order of precedence: the folder of ConfigValues(1),
        ' then AppDataDirectory under SQL Server, then the last-used folder when DefaultXLSXLoc is
        ' "LastUsed" and a last-used path is stored.
        SaveDialog.InitialDirectory = Path.GetDirectoryName(AppSettings.ConfigValues(1))

        If Using_SQL_Server = True Then SaveDialog.InitialDirectory = AppSettings.AppDataDirectory

        If AppSettings.SettingValue("DefaultXLSXLoc") = "LastUsed" Then
            If AppSettings.SettingValue("LastUsed_XLSX") <> "" Then SaveDialog.InitialDirectory = AppSettings.SettingValue("LastUsed_XLSX")
        End If

        SaveDialog.Title = "Select path to save CSV"
        SaveDialog.Filter = "CSV (Comma delimited) (*.csv)|*.csv"
        ' This overrides the name set above, adding a "Schedule" prefix when SQL Server is not in
        ' use.
        If Using_SQL_Server = False Then SaveDialog.FileName = "Schedule" & AppSettings.ConfigValues(0) & ".CSV" Else SaveDialog.FileName = "" & AppSettings.ConfigValues(0) & ".CSV"
        SaveDialog.CheckFileExists = False


        Dim result As DialogResult = SaveDialog.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            If SaveDialog.FileName = "" Then Exit Sub
            WriteReportFile(SaveDialog.FileName)
        End If


    End Sub

    Private Sub WriteReportFile(ByVal fileName As String, Optional ByVal silent As Boolean = False)

        Me.RefreshResults("")


        Dim keepDates As Boolean = False

        ' Yes leaves keepDates False, so the dates in the query are replaced with relative tags.
        ' No keeps the literal dates. Cancel returns before any file is written.
        Dim result As System.Windows.Forms.DialogResult = MessageBox.Show(AppSettings.FormatText("msg_DuplicateSchedules", "You have already exported this schedule once - You may be creating duplicate schedules." & _
            Chr(13) & "Do you want to remove the original schedule first?", "", "", ""), "Duplicate schedules?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If result = Windows.Forms.DialogResult.No Then keepDates = True



        If keepDates = False Then
            'Add tag for resetting the date and time
            Dim start_Date As Long = (DateDiff(DateInterval.Day, CDate(FormatDateTime(Now, DateFormat.ShortDate)), CDate(FormatDateTime(StartDatePicker.Value, DateFormat.ShortDate))))
            If start_Date < -99999 Then start_Date = -99999
            If start_Date > 99999 Then start_Date = 99999

            Dim start_dateText As String = ""
            If start_Date < 0 Then start_dateText = "SUB" & CStr(start_Date) Else start_dateText = "+" & CStr(start_Date)

            Dim end_Date As Long = (DateDiff(DateInterval.Day, CDate(FormatDateTime(Now, DateFormat.ShortDate)), CDate(FormatDateTime(EndDatePicker.Value, DateFormat.ShortDate))))
            If end_Date < -99999 Then end_Date = -99999
            If end_Date > 99999 Then end_Date = 99999

            Dim end_dateText As String = ""
            ' The end offset gets one day added, matching the end-date-plus-one text replaced
            ' below. An end date 2 days ahead gives "+3"; 4 days ago gives -3 and "SUB-3".
            If end_Date < 0 Then end_dateText = "SUB" & CStr(end_Date + 1) Else end_dateText = "+" & CStr(end_Date + 1)

            ' Replacement only happens where the query contains the dates as MM/dd/yyyy text. The
            ' end replacement also consumes the following ",#". If the text doesn't match, the
            ' query is written unchanged.
            AppSettings.CurrentSql = AppSettings.CurrentSql.Replace(StartDatePicker.Value.ToString("MM/dd/yyyy"), start_dateText)
            AppSettings.CurrentSql = AppSettings.CurrentSql.Replace(DateAdd(DateInterval.Day, 1, EndDatePicker.Value).ToString("MM/dd/yyyy") & ",#", end_dateText)

        End If


        Try
            ' CreateText overwrites an existing file. The first line is a fixed header and the
            ' second is the whole query. Passing silent suppresses only the success message, not
            ' error messages.
            Dim fs = File.CreateText(fileName)
            fs.WriteLine("JallaTo Database CSV")
            fs.WriteLine(AppSettings.CurrentSql)
            fs.Close()
            fs.Dispose()
            If silent = False Then MsgBox(AppSettings.FormatText("msg_Exported", "Exported to file", "", "", ""), MsgBoxStyle.Information)

        Catch Ex As Exception
            MsgBox("Cannot save to the selected path: " & Err.Description)
        End Try

    End Sub


#End Region

#Region "Export locations "

#Region "Export Locations"
    Private Sub ResetAndReload(ByVal sender As Object, ByVal e As EventArgs) Handles SecondStepButton.Click
        ' _closeAfterSave is cleared before the file picker opens.
        _closeAfterSave = False
        OpenReportFile()
    End Sub

    Private Sub OpenReportFile()

        ' Uses the same folder precedence as PickExportFile.
        OpenDialog.InitialDirectory = Path.GetDirectoryName(AppSettings.ConfigValues(1))

        If Using_SQL_Server = True Then
            OpenDialog.InitialDirectory = AppSettings.AppDataDirectory
        End If


        If AppSettings.SettingValue("DefaultXLSXLoc") = "LastUsed" Then
            If AppSettings.SettingValue("LastUsed_XLSX") <> "" Then OpenDialog.InitialDirectory = AppSettings.SettingValue("LastUsed_XLSX")
        End If

        OpenDialog.Title = AppSettings.FormatText("ttl_SelectExportFile", "Select path to the export file", "", "", "")
        OpenDialog.FileName = ""
        OpenDialog.Filter = "CSV (Comma delimited) (*.csv)|*.csv"
        OpenDialog.CheckPathExists = True

        Dim result As DialogResult = OpenDialog.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            If OpenDialog.FileName.Length = 0 Then Exit Sub
            ' SearchFile receives the chosen path and an empty second argument, but only when the
            ' dialog's CheckFileExists option is on.
            If OpenDialog.CheckFileExists = True Then
                SearchFile(OpenDialog.FileName, "")
            End If
        End If
    End Sub
#End Region

#End Region

End Class
