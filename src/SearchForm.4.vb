' Prints the search-results grid as a paged table and restores the form's window layout and
' startup tab when it loads. BeginPrint resets the shared print state. PrintPage then measures the
' visible columns on the first page, keeps their offsets, widths and types in static lists, and
' draws rows until one no longer fits. It then draws the footer and asks for another page,
' resuming at the same row. On load, display settings are read from an ini file, and any tab
' queued through SetPendingTab is opened once and then cleared.
Imports System.Drawing.Printing

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ExpSearchButton As System.Windows.Forms.Button


    Dim _printGrid As DataGridView

    ''' <summary>
    ''' Runs once per print job, before any page, so every job starts again at page 1 and row 0 with
    ''' a fresh column-header layout.
    ''' </summary>
    Private Sub HandleBeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintJob.BeginPrint

        _printFormat = New StringFormat
        _printFormat.Alignment = StringAlignment.Near
        _printFormat.LineAlignment = StringAlignment.Center
        _printFormat.Trimming = StringTrimming.EllipsisCharacter

        ' _sortDirection ends up as the sum of the widths of all visible columns.
        _sortDirection = 0
        For Each column As DataGridViewColumn In prtSearchResults.Columns
            If column.Visible Then _sortDirection += column.Width
        Next

        _printPageCount = 1
        _isNewPage = True
        _currentRowIndex = 0

    End Sub

    Private Sub HandlePrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintJob.PrintPage

        ' These Static lists and the row height keep their values across PrintPage calls and
        ' across print jobs, so later pages reuse the layout built on page 1.
        Static columnOffsets As New ArrayList
        Static columnWidths As New ArrayList
        Static columnTypes As New ArrayList
        Static expensesCounter As Integer = 23
        Dim rowsPrinted As Integer
        Dim columnIndex As Integer
        Dim printTop As Integer
        Dim printLeft As Integer

        printTop = e.MarginBounds.Top
        printLeft = e.MarginBounds.Left

        If _printPageCount = 1 Then
            columnOffsets.Clear() : columnWidths.Clear() : columnTypes.Clear()

            For Each column As DataGridViewColumn In prtSearchResults.Columns
                If column.Visible Then
                    ' Each column gets its share of the grid width scaled to the printable width
                    ' less 20. For example, a 200 wide column in an 800 wide grid with a 670
                    ' margin width gets 650 * 0.25 = 162.5, which CInt rounds to 162.
                    Dim width As Double = column.Width / prtSearchResults.Width
                    width = CInt((e.MarginBounds.Width - 20) * width)
                    ' The row height is overwritten for each visible column, so the height of the
                    ' last visible header, measured at its own width, is the one used for every
                    ' row.
                    expensesCounter = Convert.ToInt32(e.Graphics.MeasureString(column.HeaderText, column.InheritedStyle.Font, CInt(width)).Height - 0)
                    columnOffsets.Add(printLeft)

                    columnWidths.Add(width)

                    columnTypes.Add(column.GetType())

                    printLeft += CInt(width)
                End If
            Next

        End If

        ' Keeps each row at least 14 units tall, even when a header measures shorter.
        If expensesCounter < 14 Then expensesCounter = 14

        Dim row As DataGridViewRow
        While _currentRowIndex < prtSearchResults.Rows.Count
            ' When a focus row is set, only that row is printed, and the loop exits after it.
            If _focusRowIndex >= 0 Then _currentRowIndex = _focusRowIndex
            row = prtSearchResults.Rows(_currentRowIndex)

            ' The check runs before the row is drawn and _currentRowIndex is not advanced, so the
            ' row that does not fit becomes the first row of the next page.
            If printTop + expensesCounter >= e.MarginBounds.Height + e.MarginBounds.Top Then

                ' The footer is drawn only here, when a row overflows the page.
                DrawHeaderAndFooter(e, rowsPrinted)

                _isNewPage = True
                _printPageCount += 1

                e.HasMorePages = True
                Return

            End If

            ' Column headers are redrawn at the top margin at the start of each page.
            If _isNewPage Then

                printTop = e.MarginBounds.Top

                columnIndex = 0
                For Each column As DataGridViewColumn In prtSearchResults.Columns
                    If column.Visible Then

                        e.Graphics.FillRectangle(New SolidBrush(Color.LightGray), New Rectangle(Convert.ToInt32(columnOffsets(columnIndex)), printTop, Convert.ToInt32(columnWidths(columnIndex)), expensesCounter))

                        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(Convert.ToInt32(columnOffsets(columnIndex)), printTop, Convert.ToInt32(columnWidths(columnIndex)), expensesCounter))

                        e.Graphics.DrawString(column.HeaderText, column.InheritedStyle.Font, New SolidBrush(column.InheritedStyle.ForeColor), New RectangleF(columnOffsets(columnIndex), printTop, columnWidths(columnIndex), expensesCounter), _printFormat)

                        columnIndex += 1
                    End If

                Next
                _isNewPage = False
            End If

            printTop += expensesCounter

            columnIndex = 0
            For Each cell As DataGridViewCell In row.Cells
                If cell.Visible Then

                    ' Only text-box and link columns print their values. Other columns get just
                    ' the border drawn below.
                    If columnTypes(columnIndex) Is GetType(DataGridViewTextBoxColumn) OrElse columnTypes(columnIndex) Is GetType(DataGridViewLinkColumn) Then
                        Try

                            ' A cell whose Value is Nothing throws here; the exception is
                            ' swallowed, so the cell prints as an empty bordered box.
                            e.Graphics.DrawString(cell.Value.ToString, cell.InheritedStyle.Font, New SolidBrush(cell.InheritedStyle.ForeColor), New RectangleF(columnOffsets(columnIndex), printTop, columnWidths(columnIndex), expensesCounter), _printFormat)
                        Catch ex As Exception
                        End Try
                    End If
                    e.Graphics.DrawRectangle(Pens.LightGray, New Rectangle(Convert.ToInt32(columnOffsets(columnIndex)), printTop, Convert.ToInt32(columnWidths(columnIndex)), expensesCounter))

                    columnIndex += 1
                End If
            Next

            _currentRowIndex += 1
            rowsPrinted += 1

            If _focusRowIndex >= 0 Then Exit While
        End While

        e.HasMorePages = False

    End Sub

    ''' <summary>
    ''' Draws three strings on the line at the bottom edge of the margin bounds: _headerText
    ''' right-aligned, the current date and time on the left, and the page number centred.
    ''' </summary>
    Private Sub DrawHeaderAndFooter(ByVal e As PrintPageEventArgs, ByVal rowCount As Integer)
        Dim pageText As String = "Page " + _printPageCount.ToString()
        e.Graphics.DrawString(_headerText, prtSearchResults.Font, Brushes.Black, _
                e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString(_headerText, prtSearchResults.Font, e.MarginBounds.Width).Width), _
                e.MarginBounds.Top + e.MarginBounds.Height + 0)

        e.Graphics.DrawString(Now.ToLongDateString + " at " + Now.ToShortTimeString, _
            prtSearchResults.Font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + e.MarginBounds.Height + 0)

        e.Graphics.DrawString(pageText, prtSearchResults.Font, Brushes.Black, _
            e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString(pageText, prtSearchResults.Font, e.MarginBounds.Width).Width) / 2, _
            e.MarginBounds.Top + e.MarginBounds.Height + 0)
    End Sub

    ''' <summary>
    ''' Queues a tab and search text for HandleFormLoad, which opens tab 0 or 1 and then clears the
    ''' queue.
    ''' </summary>
    Public Sub SetPendingTab(ByVal tabIndex As Integer, ByVal searchText As String)
        _pendingTabIndex = tabIndex
        _lastUserSearch = searchText
    End Sub

    ''' <summary>
    ''' Forces a full garbage collection each time the form starts closing.
    ''' </summary>
    Private Sub CollectOnClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Pressing Return runs the action for the current tab. Tab 2 and any index above 5 do nothing.
    ''' </summary>
    Private Sub HandleEnterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyValue = Keys.Return Then
            Select Case MainTabs.SelectedIndex
                Case 0 : RefreshResults("")
                Case 1 : LoadSchedule()
                Case 3 : RunSearch()
                Case 4 : AppHelpers()
                Case 5 : LoadResults()
            End Select
        End If
    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ResultsGrid4.ClearSelection()

        ' When IsVerbose2 is set, nothing is restored and the form closes right away.
        If Not AppSettings.IsVerbose2 Then

            ' The settings file path is AppDataDirectory with ".ini" appended.
            Dim settings As New IniFile(AppSettings.AppDataDirectory + ".ini")
            Dim windowMode As String = settings.ReadString("display", "window", "normal")

            Select Case windowMode
                Case "normal"
                Case "restore"
                    Try
                        ' Convert.ToInt16 throws on non-numeric text or values over 32767. The
                        ' empty Catch then skips the remaining sizing and centring steps.
                        Me.Width = Convert.ToInt16(settings.ReadString("display", "width", "1024"))
                        Me.Height = Convert.ToInt16(settings.ReadString("display", "height", "640"))

                        ' An oversized window is shrunk to 50 less than the primary screen, then
                        ' centred on that screen.
                        If Me.Width > Windows.Forms.Screen.PrimaryScreen.Bounds.Width Then _
                            Me.Width = Windows.Forms.Screen.PrimaryScreen.Bounds.Width - 50
                        If Me.Height > Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then _
                            Me.Height = Windows.Forms.Screen.PrimaryScreen.Bounds.Height - 50

                        Me.Left = Convert.ToInt16(((Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - Me.Width) / 2)
                        Me.Top = Convert.ToInt16(((Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - Me.Height) / 2)
                    Catch
                    End Try
                Case "maximized" : Me.WindowState = FormWindowState.Maximized
                Case Else : Me.WindowState = FormWindowState.Normal
            End Select

            ' The stored string, "true" by default, is converted implicitly to Boolean.
            ConfirmCheckBox.Checked = settings.ReadString("display", "toolbar", "true")
            settings = Nothing

            If CategoryBox.SelectedIndex = -1 Then PopulateForm(True, False)
            ' And evaluates all three conditions. The single-line If covers both statements after
            ' Then, so the saved search is applied and the results refreshed together.
            If ConfirmCheckBox.Checked And MainTabs.SelectedIndex = 0 And Len(AppSettings.CurrentSql) > 0 Then ApplySavedSearch(AppSettings.CurrentSql) : RefreshResults("")

            ' Only the values 0 and 1 open a tab. Any other non-negative value is just reset to
            ' -1.
            If _pendingTabIndex >= 0 Then
                If _pendingTabIndex = 0 Then
                    MainTabs.SelectedIndex = _pendingTabIndex
                    SearchTab.Enabled = True
                    RefreshTabState(True)
                    RefreshResults("")
                ElseIf _pendingTabIndex = 1 Then
                    MainTabs.SelectedIndex = _pendingTabIndex
                    AdvancedTab.Enabled = True
                    RefreshTabState(True)
                    LoadSchedule()
                End If

                _pendingTabIndex = -1
            End If

            ' A locked session disables the export, print, refresh, copy and apply buttons.
            If AppSettings.IsLocked Then
                ActionButton2.Enabled = False
                ButtonExport.Enabled = False
                ButtonPrint.Enabled = False
                ButtonRefresh.Enabled = False
                ApplyButton.Enabled = False
                ButtonCopy.Enabled = False
            End If
        Else
            Me.Close()
        End If
    End Sub

End Class
