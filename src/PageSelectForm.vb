''' <summary>
''' A form that lets the user pick resources from a grid and passes the choice back through
''' SelectedIds. The caller sets PageIds, a comma-separated id list, before the form is shown. On
''' Load, PopulateResources looks up user ids for that list, reads their calendar rows, and fills
''' one grid row per calendar row with an id, a name and a percentage, sorted highest first. Add
''' gathers the positive numeric ids of the selected rows into SelectedIds and closes the form.
''' </summary>
Public Class PageSelectForm

#Region "Form Globals"
    Private sPageIds As String
    Private sSelectedIds As String
    Private dStartDate As Date
    Private dEndDate As Date
#End Region

#Region "Form Properties"
    Public Property StartDate() As Date
        Get
            Return dStartDate
        End Get
        Set(ByVal value As Date)
            dStartDate = value
        End Set
    End Property
    Public Property EndDate() As Date
        Get
            Return dEndDate
        End Get
        Set(ByVal value As Date)
            dEndDate = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before the form loads, because Load splits it. New sets it to "", which splits
    ''' into a single non-numeric piece.
    ''' </summary>
    Public Property PageIds() As String
        Get
            Return sPageIds
        End Get
        Set(ByVal value As String)
            sPageIds = value
        End Set
    End Property
    ''' <summary>
    ''' Each id is written with a comma on both sides, for example ",4,7,". That lets
    ''' Contains(",id,") match whole ids only.
    ''' </summary>
    Public Property SelectedIds() As String
        Get
            Return sSelectedIds
        End Get
        Set(ByVal value As String)
            sSelectedIds = value
        End Set
    End Property
#End Region

#Region "General Functions & Subroutines"
    Private Sub OpenForm(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PopulateResources()
    End Sub
    Private Sub PopulateResources()
        ' The cursor is saved here so that Finally restores it even when a query or grid step
        ' throws.
        Dim oldCursor As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Clearing the rows first keeps a reload from appending to the old rows.
            ResultGrid.RowCount = 0
            Dim iTotalMinutes As Integer = 0
            Dim iUsedMinutes As Integer = 0
            Dim ds2 As DataSet
            Dim dr2 As DataRow
            Dim ds As DataSet
            Dim dsCalendar As DataSet
            Dim dr As DataRow
            Dim sSQL As String
            Dim rngDates() As DataRow
            ' Each numeric entry adds 10 minutes and any other entry is skipped, so "3,x,5" gives
            ' 20.
            For Each s As String In sPageIds.Split(","c)
                If IsNumeric(s) Then
                    iTotalMinutes += 10
                End If
            Next
            sSQL = ""
            ' The number of rows returned is capped at AppSettings.RetryCount. The WHERE filter is
            ' built from PageIds by JoinColumnValues.
            sSQL = "SELECT TOP " & CStr(AppSettings.RetryCount) & " U.username_id FROM username_id as U WHERE " & AppSettings.JoinColumnValues(Nothing, Nothing, sPageIds, False) & " ORDER BY username;"
            ds2 = Nothing
            ds = JallaTo.modSQL.SQL_Read_DataSet(sSQL, ds2, False, False, False, False)
            Dim i As Integer = 0
            sSQL = ""
            For Each dr In ds.Tables(0).Select
                sSQL &= CStr(dr("username_id")) & ","
            Next
            ' The trailing "0" closes the last comma, so ids 4 and 7 give "4,7,0". With no rows
            ' the list is just "0", so the IN clause stays valid.
            sSQL &= "0"
            Dim sDateTemp As String = sSQL
            sSQL = "SELECT CAL.username_id, CAL.start_time, CAL.end_time FROM calendar_view AS CAL WHERE " & "CAL.username_id IN (" & sSQL & ")" & ";"
            ds2 = Nothing
            dsCalendar = JallaTo.modSQL.SQL_Read_DataSet(sSQL, ds2, False, False, False, False)
            rngDates = Nothing
            For Each dr2 In dsCalendar.Tables(0).Select
                ResultGrid.RowCount += 1
                ResultGrid.Item(0, ResultGrid.RowCount - 1).Value = CStr(dr2("username_id"))
                ResultGrid.Item(1, ResultGrid.RowCount - 1).Value = CStr(dr2("username"))
                rngDates = ds.Tables(0).Select("username_id = " & CStr(dr2("username_id")))
                If rngDates.GetUpperBound(0) >= 0 Then
                    iUsedMinutes = CInt(rngDates(0)("minutes"))
                    ' The minutes become a percentage of the total, so 15 of 30 gives 50. CInt
                    ' rounds the result to a whole number.
                    iUsedMinutes = CInt((iUsedMinutes / iTotalMinutes) * 100)
                    ResultGrid.Item(2, ResultGrid.RowCount - 1).Value = iUsedMinutes
                Else
                    ResultGrid.Item(2, ResultGrid.RowCount - 1).Value = "0"
                End If
            Next
            If ResultGrid.RowCount > 0 Then
                ' Sorts on column 2, the percentage, so the highest share comes first.
                ResultGrid.Sort(ResultGrid.Columns(2), System.ComponentModel.ListSortDirection.Descending)
            Else
                ' The placeholder row leaves column 0 empty, so Add's numeric check skips it.
                ResultGrid.RowCount = 1
                ResultGrid.Item(1, ResultGrid.RowCount - 1).Value = "No Resources"
            End If
            ' Row 0 always exists at this point, because an empty result gets the placeholder row.
            ResultGrid.Item(1, 0).Selected = True
            ResultGrid.Item(1, 0).Selected = False
        Catch ex As Exception
            ' Err.Description carries the message of the exception caught here.
            MsgBox("Error occured while populating the resource list." & vbCrLf & Err.Description)
        Finally
            Cursor.Current = oldCursor
        End Try
    End Sub
    Public Sub New()
        MyBase.New()
        sPageIds = ""
        sSelectedIds = ""
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent because it sets text on controls that call creates.
        SetSecurity()
    End Sub

    Private Sub SetSecurity()
        ' Each caption is looked up by key, with the English text as the fallback.
        Text = AppSettings.FormatText("resources", "Select a Resources to Add", "", "", "")
        CloseButton.Text = AppSettings.FormatText("close", "Cancel", "", "", "")
        AddButton.Text = AppSettings.FormatText("add", "Add", "", "", "")
    End Sub
#End Region

#Region "Form Events"
    Private Sub Click_Add(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click
        Dim iSelected As Integer
        ' This first pass only counts the valid selected ids, so the user can confirm before
        ' SelectedIds changes.
        For Each row As DataGridViewRow In ResultGrid.Rows
            If row.Selected Then
                If IsNumeric(row.Cells(0).Value) Then
                    If CInt(row.Cells(0).Value) > 0 Then iSelected += 1
                End If
            End If
        Next
        If iSelected > 0 Then
            Dim iResult As DialogResult = MessageBox.Show("You have selected " & CStr(iSelected) & " resource(s)." & vbNewLine & vbNewLine & "Would you like to add these to this event?", "Add Resources", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If iResult = Windows.Forms.DialogResult.Yes Then
                For Each row As DataGridViewRow In ResultGrid.Rows
                    If row.Selected Then
                        If IsNumeric(row.Cells(0).Value) Then
                            If CInt(row.Cells(0).Value) > 0 Then
                                ' An id that is already in the list is not added again.
                                If Not SelectedIds.Contains("," & CStr(row.Cells(0).Value) & ",") Then SelectedIds = SelectedIds & "," & CStr(row.Cells(0).Value) & ","
                            End If
                        End If
                    End If
                Next
                ' Appending ",7," to ",4," gives ",4,,7,". Each pass turns a pair of commas into
                ' one, so ",,," needs a second pass to reach ",".
                SelectedIds = SelectedIds.Replace(",,", ",")
                SelectedIds = SelectedIds.Replace(",,", ",")
                Me.Close()
            End If
        Else
            ' This shows when no selected row has a positive numeric id. The form stays open so
            ' the user can pick again.
            MsgBox("No resources selected." & vbNewLine & "Click &'Cancel' to close this window.", MsgBoxStyle.Information)
        End If
    End Sub
#End Region
End Class
