' Adds time-prefix parsing, deletion and refresh of result rows, and per-column width management
' to the search form's results grid. Column widths live in one "|"-separated setting per display
' page, with -1 meaning hidden. A header right-click, a column resize or a menu toggle rewrites
' that setting through UpdateColumnSetting, which then calls LoadColumnLayout to apply it.
' LoadColumnLayout raises _isRefreshing while it sets widths, so HandleColumnWidthChanged ignores
' the resize events it triggers and does not loop back into UpdateColumnSetting. The two parse
' functions split a time string into a marker, a leading number and the remainder.
Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    Private Function ParseTitleAndValue(ByVal a As String, ByVal ii As String) As String

        Dim i As Integer
        i = Len(ii)

        Try

            ' Drops as many leading characters as ii is long. What remains must be at least two
            ' characters, or Substring(0, 2) throws and the catch returns "".
            a = a.Substring(i)

            ' Two-letter markers are tested before "A" and "a", so "AM" and "am" never reach the
            ' single-letter branches. InStr is 1-based: for "AM10:30" it returns 5, so
            ' Substring(2, 2) gives "10" and the returned remainder is "30".
            If a.Substring(0, 2) = "AM" Then

                DetailBox.Text = "AM"
                PathTextBox2.Text = a.Substring(2, InStr(a, ":") - 3)
                a = a.Substring(InStr(a, ":"))
            ElseIf a.Substring(0, 2) = "PM" Then
                DetailBox.Text = "PM"
                PathTextBox2.Text = a.Substring(2, InStr(a, ":") - 3)
                a = a.Substring(InStr(a, ":"))
            ElseIf a.Substring(0, 2) = "am" Then
                DetailBox.Text = "am"
                PathTextBox2.Text = a.Substring(2, InStr(a, ":") - 3)
                a = a.Substring(InStr(a, ":"))
            ElseIf a.Substring(0, 1) = "A" Then
                DetailBox.Text = "A"
                PathTextBox2.Text = a.Substring(1, InStr(a, ":") - 2)
                a = a.Substring(InStr(a, ":") - 1)
            ElseIf a.Substring(0, 1) = "a" Then
                DetailBox.Text = "a"
                PathTextBox2.Text = a.Substring(1, InStr(a, ":") - 2)
                a = a.Substring(InStr(a, ":") - 1)
            ElseIf a.Substring(0, 1) = "P" Then
                DetailBox.Text = "P"
                PathTextBox2.Text = a.Substring(1, InStr(a, ":") - 2)
                a = a.Substring(InStr(a, ":") - 1)
            End If

            Return a
        Catch ex As Exception
            MsgBox("Please check the time format.  -  " & Err.Description)
            Return ""

        End Try


    End Function

    Private Function ParseSecondaryTitleAndValue(ByVal a As String, ByVal ii As String) As String

        Dim i As Integer
        i = Len(ii)

        Try


            ' Same parsing as ParseTitleAndValue, but it fills GroupCombo and KeywordTextBox
            ' instead. The single-letter tests are mutually exclusive, so their order does not
            ' change the result.
            a = a.Substring(i)

            If a.Substring(0, 2) = "AM" Then

                GroupCombo.Text = "AM"
                KeywordTextBox.Text = a.Substring(2, InStr(a, ":") - 3)
                a = a.Substring(InStr(a, ":"))
            ElseIf a.Substring(0, 2) = "PM" Then
                GroupCombo.Text = "PM"
                KeywordTextBox.Text = a.Substring(2, InStr(a, ":") - 3)
                a = a.Substring(InStr(a, ":"))
            ElseIf a.Substring(0, 2) = "am" Then
                GroupCombo.Text = "am"
                KeywordTextBox.Text = a.Substring(2, InStr(a, ":") - 3)
                a = a.Substring(InStr(a, ":"))
            ElseIf a.Substring(0, 1) = "A" Then
                GroupCombo.Text = "A"
                KeywordTextBox.Text = a.Substring(1, InStr(a, ":") - 2)
                a = a.Substring(InStr(a, ":") - 1)
            ElseIf a.Substring(0, 1) = "P" Then
                GroupCombo.Text = "P"
                KeywordTextBox.Text = a.Substring(1, InStr(a, ":") - 2)
                a = a.Substring(InStr(a, ":") - 1)
            ElseIf a.Substring(0, 1) = "a" Then
                GroupCombo.Text = "a"
                KeywordTextBox.Text = a.Substring(1, InStr(a, ":") - 2)
                a = a.Substring(InStr(a, ":") - 1)
            End If
            Return a
        Catch ex As Exception
            MsgBox("Please check the time format.  -  " & Err.Description)
            Return ""

        End Try
    End Function

    Private Sub HandleRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultsGrid4.Sorted
        ' Sorting reorders rows, so colouring is applied again after every sort.
        ColorResultRows()
    End Sub


    Private Sub HandleGridCellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles ResultsGrid4.CellMouseClick
        Try
            ' RowIndex -1 is the header row. A right-click there opens the column-visibility menu;
            ' a right-click on a data row goes to the deletion branch.
            If e.RowIndex = -1 And e.Button = MouseButtons.Right Then
                ' The first 13 menu items are relabelled with the current header texts, so they
                ' follow whatever the grid headers say.
                For i As Integer = 0 To 12
                    ItemContextMenu.Items(i).Text = ResultsGrid4.Columns(i).HeaderText
                Next
                ' An item is checked unless its stored width is -1. The setting must yield at
                ' least 13 entries, or the indexing below throws and the generic error message is
                ' shown.
                Dim ComboChecked As ArrayList = AppSettings.ParseIntegerList(AppSettings.SettingValue("Column_Widths" & CStr(AppSettings.DisplayPage)) & "", True)
                If CInt(ComboChecked(0)) = -1 Then MenuItemOne.Checked = False Else MenuItemOne.Checked = True
                If CInt(ComboChecked(1)) = -1 Then MenuItemTwo.Checked = False Else MenuItemTwo.Checked = True
                If CInt(ComboChecked(2)) = -1 Then MenuItemThree.Checked = False Else MenuItemThree.Checked = True
                If CInt(ComboChecked(3)) = -1 Then MenuItemFour.Checked = False Else MenuItemFour.Checked = True
                If CInt(ComboChecked(4)) = -1 Then MenuItemFive.Checked = False Else MenuItemFive.Checked = True
                If CInt(ComboChecked(5)) = -1 Then MenuItemSix.Checked = False Else MenuItemSix.Checked = True
                If CInt(ComboChecked(6)) = -1 Then MenuItemSeven.Checked = False Else MenuItemSeven.Checked = True
                If CInt(ComboChecked(7)) = -1 Then MenuItemEight.Checked = False Else MenuItemEight.Checked = True
                If CInt(ComboChecked(8)) = -1 Then MenuItemNine.Checked = False Else MenuItemNine.Checked = True
                If CInt(ComboChecked(9)) = -1 Then MenuItemTen.Checked = False Else MenuItemTen.Checked = True
                If CInt(ComboChecked(10)) = -1 Then MenuItemEleven.Checked = False Else MenuItemEleven.Checked = True
                If CInt(ComboChecked(11)) = -1 Then MenuItemTwelve.Checked = False Else MenuItemTwelve.Checked = True
                If CInt(ComboChecked(12)) = -1 Then MenuItemThirteen.Checked = False Else MenuItemThirteen.Checked = True
                ' The menu position is the mouse position converted to coordinates relative to
                ' Reporting.MainForm.AppContext, with fixed offsets.
                ItemContextMenu.Show(Reporting.MainForm.AppContext, MousePosition.X - Reporting.MainForm.AppContext.Left + 6, MousePosition.Y - Reporting.MainForm.AppContext.Top - 29)


            ElseIf e.RowIndex >= 0 And e.Button = MouseButtons.Right Then
                ' The prompt appears only when several rows, but not every row, are selected. A
                ' single row or a full selection goes to the timer branch instead.
                If ResultsGrid4.SelectedRows.Count > 1 And ResultsGrid4.SelectedRows.Count <> ResultsGrid4.Rows.Count Then

                    Dim msgans = MessageBox.Show(AppSettings.FormatText("Would you like to remove these events from the database?  ", " rows selected.", CStr(ResultsGrid4.SelectedRows.Count), "", ""), "Multiple Rows Selected", MessageBoxButtons.YesNoCancel)
                    If msgans = Windows.Forms.DialogResult.Yes Then


                        ' Ids from the first cell are appended with "|" separators. For ids 4 and
                        ' 9 this gives "WHERE id=|4|9", and RefreshResults receives it prefixed
                        ' with "wip". Rows with a non-numeric first cell are left out.
                        Dim sdel As String = "WHERE id="
                        For Each sdr As DataGridViewRow In ResultsGrid4.SelectedRows
                            If IsNumeric(sdr.Cells(0).Value) Then
                                sdel &= "|" & CStr(sdr.Cells(0).Value)
                            End If
                        Next
                        RefreshResults("wip" & sdel & "")

                    ElseIf msgans = Windows.Forms.DialogResult.No Then
                        ' No keeps the rows but clears the selection; Cancel leaves everything as
                        ' it is.
                        ResultsGrid4.ClearSelection()
                    Else

                        Exit Sub
                    End If
                Else

                    ' Here the work is handed to RefreshTimer instead of running RefreshResults
                    ' directly.
                    RefreshTimer.Enabled = True

                End If
            End If
        Catch ex As Exception
            MsgBox("You've made an error.", MsgBoxStyle.Critical)
        End Try

    End Sub


    Private Sub HandleColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles ResultsGrid4.ColumnWidthChanged
        ' While LoadColumnLayout is applying widths, each Width assignment raises this event.
        ' Skipping it during that time prevents a loop through UpdateColumnSetting and
        ' LoadColumnLayout.
        If _isRefreshing = False Then
            UpdateColumnSetting(e.Column.Index, e.Column.Width)
        End If
    End Sub


    '**** store a column width (-1 hides it) and re-apply the layout
    Private Sub UpdateColumnSetting(ByVal index As Integer, ByVal width As Integer)
        Dim st As String = ""
        ' Entries that are not numeric fall back to 100. The rebuilt string always has 13 entries
        ' with a trailing "|". For example, index 2 set to -1 on "100|80|120|…" gives
        ' "100|80|-1|…".
        Dim ComboChecked As ArrayList = AppSettings.ParseIntegerList(AppSettings.SettingValue("Column_Widths" & CStr(AppSettings.DisplayPage)) & "", False)
        For i As Integer = 0 To 12
            If Not IsNumeric(ComboChecked(i)) Then ComboChecked(i) = 100
            If i = index Then
                st &= CStr(width) & "|"
            Else
                st &= CStr(ComboChecked(i)) & "|"
            End If
        Next
        AppSettings.SettingValue("Column_Widths" & CStr(AppSettings.DisplayPage)) = st
        ' The stored value is applied to the grid straight away, so the setting and the visible
        ' columns stay in step.
        LoadColumnLayout()
    End Sub

    Private Sub LoadColumnLayout()
        _isRefreshing = True
        Try
            ' The grid is hidden while the thirteen columns are adjusted and is shown again only
            ' if no exception occurs.
            ResultsGrid4.Visible = False
            Dim pr As Boolean = False

            Dim ComboChecked As ArrayList = AppSettings.ParseIntegerList(AppSettings.SettingValue("Column_Widths" & CStr(AppSettings.DisplayPage)) & "", True)
            For i As Integer = 0 To 12
                If IsNumeric(ComboChecked(i)) Then
                    ' -1 hides the column. Values above 2 become the width. Any other number, such
                    ' as 0 or -5, shows the column at 100.
                    If CInt(ComboChecked(i)) = -1 Then
                        ResultsGrid4.Columns(i).Visible = False
                    ElseIf CInt(ComboChecked(i)) > 2 Then
                        ResultsGrid4.Columns(i).Width = CInt(ComboChecked(i))
                        ResultsGrid4.Columns(i).Visible = True
                    Else
                        ResultsGrid4.Columns(i).Width = 100
                        ResultsGrid4.Columns(i).Visible = True
                    End If
                Else
                    ' A non-numeric entry leaves that column as it is and marks the setting to be
                    ' rebuilt.
                    pr = True
                End If
            Next
            If pr = True Then
                Dim st As String = ""
                ' The rebuild writes the grid's current widths, so every entry is numeric on the
                ' next read. Hidden columns are saved with their width, not -1.
                For i As Integer = 0 To 12
                    st &= CStr(ResultsGrid4.Columns(i).Width) & "|"
                Next
                AppSettings.SettingValue("Column_Widths" & CStr(AppSettings.DisplayPage)) = st
            End If
            ResultsGrid4.Visible = True
        Catch ex As Exception
            MsgBox("There was an error given the np.mysql.query: " & Err.Description)
        End Try
        ' The flag is cleared after the Try block, so resize events are handled again even if
        ' applying the layout failed.
        _isRefreshing = False
        ResultsGrid4.Refresh()
    End Sub

    Private Sub ToggleFirstColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemOne.Click

        ' An unchecked item stores 100 so the column is shown again; a checked item stores -1,
        ' which LoadColumnLayout turns into a hidden column.
        UpdateColumnSetting(0, If(MenuItemOne.Checked = False, 100, -1))
    End Sub

    Private Sub ToggleSecondColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemTwo.Click

        UpdateColumnSetting(1, If(MenuItemTwo.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleThirdColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemThree.Click

        UpdateColumnSetting(2, If(MenuItemThree.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleFourthColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemFour.Click

        UpdateColumnSetting(3, If(MenuItemFour.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleFifthColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemFive.Click

        UpdateColumnSetting(4, If(MenuItemFive.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleSixthColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemSix.Click

        UpdateColumnSetting(5, If(MenuItemSix.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleSeventhColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemSeven.Click

        UpdateColumnSetting(6, If(MenuItemSeven.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleEighthColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemEight.Click

        UpdateColumnSetting(7, If(MenuItemEight.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleNinthColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemNine.Click

        UpdateColumnSetting(8, If(MenuItemNine.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleTenthColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemTen.Click

        UpdateColumnSetting(9, If(MenuItemTen.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleEleventhColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemEleven.Click

        UpdateColumnSetting(10, If(MenuItemEleven.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleTwelfthColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemTwelve.Click

        UpdateColumnSetting(11, If(MenuItemTwelve.Checked = False, 100, -1))
    End Sub
    Private Sub ToggleThirteenthColumnWidth(ByVal a As Object, ByVal e As EventArgs) Handles MenuItemThirteen.Click

        ' Index 12 is the last of the thirteen columns that the layout and menu code handle.
        UpdateColumnSetting(12, If(MenuItemThirteen.Checked = False, 100, -1))
    End Sub


End Class
