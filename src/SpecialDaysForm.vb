' Lists collaborations from the TIME_Special_Collabs table in a grid and lets the user open one,
' or a new one, in ScheduleEntryForm. Load fills the grid through refreshData, which always ends
' the list with a gray placeholder row whose ID is 0. Clicking a cell runs Edit_Business, which
' opens the entry form modally with the row's ID and then rebuilds the grid. Closing the form
' rereads time_special_days into the shared modSQL.Global_DataTable_SpecialDays.
Imports JallaTo

Public Class SpecialDaysForm
    ''' <summary>
    ''' True only while refreshData is rebuilding the grid, and reset to False when it finishes.
    ''' </summary>
    Private SelfClosed As Boolean

    Public Sub New()
        InitializeComponent()
        ApplyLanguage()
    End Sub

    Private Sub refreshData()
        Dim oldCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        SelfClosed = True
        Try
            DaysGrid.Rows.Clear()
            Dim SQL As String = "SELECT * FROM TIME_Special_Collabs ORDER BY CollabName ASC"
            Dim SQL_DB As System.Data.DataSet = Nothing

            ' Reads the first table of the result and sorts its rows by CollabName again in
            ' memory; the grid columns are ID, created date and name.
            Dim rows As DataRow() = modSQL.SQL_Read_DataSet(SQL, SQL_DB, False, False, False, False).Tables(0).Select("", "CollabName ASC")
            ' An empty array has an upper bound of -1, so no rows are added.
            If rows.GetUpperBound(0) >= 0 Then

                For Each row As DataRow In rows
                    DaysGrid.Rows.Add(row("CollabID"), FormatDateTime(CDate(row("CollabCreated")), DateFormat.ShortDate), row("CollabName"))
                Next
            End If

            ' The placeholder row carries ID 0, which Edit_Business treats as a request for a new
            ' entry.
            DaysGrid.Rows.Add()
            DaysGrid.Item(0, DaysGrid.Rows.Count - 1).Value = 0
            DaysGrid.Item(1, DaysGrid.Rows.Count - 1).Value = ""
            DaysGrid.Item(2, DaysGrid.Rows.Count - 1).Value = "Create a new collaboration..."
            DaysGrid.Rows(DaysGrid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Gray

            ' Row 0 always exists here because the placeholder was just added.
            DaysGrid.Rows(0).Selected = False
            ' A count of 1 means only the placeholder is present, so the empty date column is
            ' hidden.
            If DaysGrid.Rows.Count = 1 Then
                DaysGrid.Columns(1).Visible = False
            Else
                DaysGrid.Columns(1).Visible = True
            End If
        Catch
            ' Any error ends the rebuild early; the steps below the Try still clear the selection
            ' and restore the cursor.
            Cursor.Current = oldCursor
        Finally
        End Try
        DaysGrid.ClearSelection()
        SelfClosed = False
        Cursor.Current = oldCursor
    End Sub

    ''' <summary>
    ''' If the query returns no table, a message is shown and the shared table keeps its old value;
    ''' the form still closes because e.Cancel is never set.
    ''' </summary>
    Private Sub SpecialDaysForm_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim SQL As String = "SELECT * FROM time_special_days ORDER BY SpecialName ASC"
        Dim SQL_DB As System.Data.DataSet = Nothing
        Dim sqlDB_DataSet As DataSet = modSQL.SQL_Read_DataSet(SQL, SQL_DB, False, False, False, False)
        If sqlDB_DataSet.Tables.Count = 0 Then
            Windows.Forms.MessageBox.Show("No special days data table was created.  This usually means something went wrong with the Database connection." & vbNewLine & "Contact Contoso Ltd if problem persists.", "No Data Table", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        Else
            modSQL.Global_DataTable_SpecialDays = sqlDB_DataSet.Tables(0)
        End If
        sqlDB_DataSet = Nothing
    End Sub

    Private Sub SpecialDaysForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        refreshData()

        If AppSettings.IsLocked = True Then
            DaysTab.Enabled = False
        End If
    End Sub

    Private Sub ApplyLanguage()
        MyBase.Text = AppSettings.FormatText("bgbase.Text", "Collaborations", "", "", "")
        DaysTab.Text = AppSettings.FormatText("bgbase.tabpage1", "Collaborations", "", "", "")
        DaysGroup.Text = AppSettings.FormatText("bgbase.groupbox4", "Collaborations", "", "", "")
        CloseButton.Text = AppSettings.FormatText("base.cmdclose", "&Close", "", "", "")
    End Sub

    Private Sub DaysGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DaysGrid.CellClick
        Edit_Business()
    End Sub

    Private Sub Edit_Business()
        ' Blank or non-numeric IDs do nothing; ID 0 opens an empty entry, while an ID such as 17
        ' opens the form with EntryId 17.
        If Not CStr(DaysGrid.CurrentRow.Cells(0).Value) = "" Then
            If IsNumeric(DaysGrid.CurrentRow.Cells(0).Value) Then
                If CInt(DaysGrid.CurrentRow.Cells(0).Value) = 0 Then
                    Dim manager_newCollabitionDays = New ScheduleEntryForm
                    manager_newCollabitionDays.EntryId = 0
                    ' ShowDialog blocks until the entry form closes, so the refreshData call below
                    ' rereads the database after any edit.
                    manager_newCollabitionDays.ShowDialog()
                    manager_newCollabitionDays.Dispose()
                    Cursor = Cursors.Arrow

                    refreshData()
                Else
                    Dim manager_NewCollabition = New ScheduleEntryForm
                    manager_NewCollabition.EntryId = Convert.ToInt32(DaysGrid.CurrentRow.Cells(0).Value)
                    manager_NewCollabition.ShowDialog()
                    manager_NewCollabition.Dispose()
                    Cursor = Cursors.Arrow

                    refreshData()
                End If
            End If
        End If
    End Sub
End Class
