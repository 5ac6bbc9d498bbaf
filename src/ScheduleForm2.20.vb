' Lets the user open a new schedule filter form seeded from a picked record or from the current
' one, and lists the rows behind the current selection in a tree. DuplicateRecord and
' OpenRecordEditor each pick a record through a modal dialog and store this form's position in
' AppSettings.DefaultLanguage. They then zero AppSettings.PageSize, show a fresh ScheduleForm2
' modally, clear DefaultLanguage again and refresh the main view. RebuildTree reads rows for the
' number in ValueBox, shifts their times through AppSettings.AdjustForTimeZone and adds one node
' per row. Expanding or collapsing the tree sets _isLoading and starts RefreshTimer3.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents FieldLabel As System.Windows.Forms.Label
    Friend WithEvents OperatorLabel As System.Windows.Forms.Label
    Friend WithEvents ResultTree As System.Windows.Forms.TreeView

    Private Sub DuplicateRecord() 'copy
        Try
            Dim sc As SearchForm
            Dim RecID As Integer = 0

            sc = New SearchForm
            ' SelectedCount is preset to -2 and read back after the dialog closes; only a positive
            ' value counts as a pick, so closing without choosing skips everything below.
            sc.SelectedCount = -2
            sc.PopulateForm(True, False)
            sc.ShowDialog()
            RecID = sc.SelectedCount

            sc.Dispose()

            If RecID > 0 Then
                Dim answer As DialogResult = DialogResult.Cancel
                Dim handled As Boolean = False
                Dim ds2 As Data.DataSet

                Dim sqlSearch As String = "" & RecID & ""
                Dim rows() As DataRow

                ds2 = Nothing
                ' ds2 starts as Nothing and is handed to SQL_Read_DataSet; Select with no
                ' arguments returns every row of the first table.
                rows = SQL_Read_DataSet(sqlSearch, ds2, False, False, False, False).Tables(0).Select

                ' GetUpperBound(0) is -1 for an empty array, so the replace prompt appears only
                ' when the lookup returned at least one row, and any answer but Yes leaves without
                ' opening a form.
                If rows.GetUpperBound(0) >= 0 Then 'replace existing filter?
                    answer = MessageBox.Show(AppSettings.FormatText("Replace the existing filter?", "Cbang previous shfaqje?", "", "", ""), "", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    If answer <> Windows.Forms.DialogResult.Yes Then Exit Sub
                End If

                rows = Nothing

                answer = MessageBox.Show(AppSettings.FormatText("Copy with this filter applied to the data?", "Cbang me filtrin e zbatuar?", "", "", ""), "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                ' The position is stored as "left, top", for example "120, 80", and is cleared
                ' once the new form has closed.
                AppSettings.DefaultLanguage = Me.Left & ", " & Me.Top
                AppSettings.PageSize = 0

                Dim lg As ScheduleForm2
                lg = New ScheduleForm2
                lg.LoadEntry(0, RecID, "", "")

                lg.CodeTextBox.Text = IdTextBox.Text

                If answer = Windows.Forms.DialogResult.Yes Then 'copy the filter settings
                    lg.StartDatePicker.Value = Me.StartDatePicker.Value
                    lg.StartTimePicker.Value = Me.StartTimePicker.Value
                    lg.EndDatePicker.Value = Me.EndDatePicker.Value
                    lg.EndTimePicker.Value = Me.EndTimePicker.Value
                End If

                ' The new form is shown only if loading left it undisposed, while Dispose runs in
                ' both cases.
                If lg.IsDisposed = False Then lg.ShowDialog()
                lg.Dispose()

                AppSettings.DefaultLanguage = ""

                Reporting.MainForm.AppContext.RefreshView()
            End If
        Catch ex As Exception
            ' Every exception in the lookup or the new form lands here and is shown as a message
            ' instead of propagating.
            MsgBox("Error looking up filters: " & Err.Description)
        End Try
    End Sub

    Private Sub OpenRecordEditor(ByVal copyExisting As Boolean)
        Try
            Dim RecID As String = "" 'look up 
            If copyExisting = True Then
                Dim sc As ResourcePickerForm
                sc = New ResourcePickerForm
                sc.Text = "Leave blank to save the new filter"
                sc.StatusLabel.Text = AppSettings.FormatText("Filter name or code:", "Emri apo kodi i shfaqjes", "", "", "")
                sc.AllowSelection = True
                sc.ShowByCategory = True
                sc.ShowDialog()
                RecID = sc.SelectedKeys
                sc.Dispose()

                ' An empty selection exits; otherwise each ", " separator is removed so that CInt
                ' below receives the key text alone.
                If Len(RecID) > 0 Then RecID = RecID.Replace(", ", "") Else Exit Sub
            End If

            AppSettings.DefaultLanguage = Me.Left & ", " & Me.Top 'pass this to lookup to keep positioning
            AppSettings.PageSize = 0

            Dim CopyFitler As ScheduleForm2
            CopyFitler = New ScheduleForm2
            CopyFitler.LoadEntry(0, 0, "", "")
            ' Blank keys already exited above, so this branch runs exactly when copyExisting is
            ' True; otherwise the row numbered by IdTextBox is locked, and a non-numeric IdTextBox
            ' makes CInt throw into the handler below.
            If copyExisting = True And Len(RecID) > 0 Then 'copy a filter
                CopyFitler.SetRowLocked(CInt(RecID), True)


                CopyFitler.StartDatePicker.Value = Me.StartDatePicker.Value
                CopyFitler.StartTimePicker.Value = Me.StartTimePicker.Value
                CopyFitler.EndDatePicker.Value = Me.EndDatePicker.Value
                CopyFitler.EndTimePicker.Value = Me.EndTimePicker.Value
            Else
                CopyFitler.SetRowLocked(CInt(IdTextBox.Text), True)
            End If

            CopyFitler.CodeTextBox.Text = IdTextBox.Text
            CopyFitler.ShowHiddenCheck.Checked = False

            ' The caption appends this form's start and end date and time; each time is formatted
            ' with "h:mm tt" and passed back through CDate before concatenation.
            CopyFitler.Caption = CopyFitler._sourceText & ", created from " & Me.StartDatePicker.Value.ToString("MM/dd/yy") & " " & CDate(Me.StartTimePicker.Value.ToString("h:mm tt")) & ", " & Me.EndDatePicker.Value.ToString("MM/dd/yy") & " " & CDate(Me.EndTimePicker.Value.ToString("h:mm tt"))

            If CopyFitler.IsDisposed = False Then CopyFitler.ShowDialog()
            CopyFitler.Dispose()

            AppSettings.DefaultLanguage = ""

            Reporting.MainForm.AppContext.RefreshView() 'refresh cache
            ' The tree is rebuilt only when ValueBox holds a non-zero number.
            If IsNumeric(ValueBox.Text) = True Then
                If CInt(ValueBox.Text) <> 0 Then
                    RebuildTree()
                End If
            End If
        Catch ex As Exception
            MsgBox("Error saving a filter: " & Err.Description)
        End Try
    End Sub

    Private Sub RebuildTree()
        ' The link lookup and the nodes are both cleared first, so a rebuild never keeps entries
        ' from an earlier selection.
        _linkLookup.Clear()

        ResultTree.Nodes.Clear()

        ' A non-numeric ValueBox yields one gray placeholder node and stops before CInt below
        ' could throw.
        If ValueBox.Text = "" Or ValueBox.Text = "" Or IsNumeric(ValueBox.Text) = False Then
            Dim tnError As System.Windows.Forms.TreeNode
            tnError = ResultTree.Nodes.Add("Invalid Selection", "(" & AppSettings.FormatText("from the drop down list above", "prej rnmbjedhsit m siper", "", "", "") & ")")
            tnError.ForeColor = System.Drawing.Color.Gray
            Exit Sub
        End If

        Dim tn As System.Windows.Forms.TreeNode
        tn = ResultTree.Nodes.Add("", "(" & AppSettings.FormatText("from the drop down list above", "prej rnmbjedhsit m siper", "", "", "") & ")")
        tn.ForeColor = System.Drawing.Color.Gray

        Dim info As String = ""

        Dim dr() As DataRow = Nothing

        ' A positive value sorts the rows by SortPriority and zero or a negative value sorts them
        ' by Name; the header node text also differs between the two branches.
        If CInt(ValueBox.Text) > 0 Then
            Dim ds As Data.DataSet
            Dim sqlSearch As String = "" & CInt(ValueBox.Text) & ""
            ds = Nothing

            dr = SQL_Read_DataSet(sqlSearch, ds, False, False, False, False).Tables(0).Select("", "SortPriority")

            tn = ResultTree.Nodes.Add("", AppSettings.FormatText("Running", "Duke u ekzekutuar", "", "", "") & " " & ValueBox.Text)
        Else
            Dim ds As Data.DataSet
            Dim sqlSearch As String = "" & CInt(ValueBox.Text) & ""
            ds = Nothing
            dr = SQL_Read_DataSet(sqlSearch, ds, False, False, False, False).Tables(0).Select("", "Name")

            tn = ResultTree.Nodes.Add("", AppSettings.FormatText("Running", "Duke u ekzekutuar", "", "", "") & " " & ValueBox.Text.Replace("", "") & " " & "")
        End If

        Dim tn1 As System.Windows.Forms.TreeNode

        For Each dc As DataRow In dr
            ' Each row's time columns are overwritten in place with zone-adjusted values, so the
            ' table holds the adjusted times after the loop.
            dc("SortPriority") = AppSettings.AdjustForTimeZone(CDate(dc("SortPriority")), CStr(dc("")), True, True, False, True, False)
            dc("") = AppSettings.AdjustForTimeZone(CDate(dc("")), CStr(dc("")), True, True, False, True, False)

            info = ""
            ' Each time is formatted with the pattern held in AppSettings.DataFolder after its
            ' short date.
            If True Or CStr(dc("SortPriority")) <> CStr(_currentRow("SortPriority")) _
                Or CStr(dc("")) <> CStr(_currentRow("")) Then info &= CDate(dc("SortPriority")).ToShortDateString & " " & Format(CDate(dc("SortPriority")), AppSettings.DataFolder) & "  " & CDate(dc("")).ToShortDateString & " " & Format(CDate(dc("")), AppSettings.DataFolder)

            If True Or (CStr(dc("")) <> "" And CStr(dc("")) <> CStr(_currentRow(""))) _
                Then

                ' The Len(info) > 1 check adds the "; " separator only when text is already
                ' present.
                If Len(info) > 1 Then info &= "; "
                info = info & "(" & AppSettings.NormalizeSegments(CStr(dc("")), False) & ")" 'note
            End If

            If True Or CStr(dc("")) <> CStr(_currentRow("")) Then
                If Len(info) > 1 Then info &= "; "
                info &= CStr(dc("")) 'visit info
            End If

            ' Name serves as both the node key and the start of its text; the row whose Name
            ' equals IdTextBox is highlighted green.
            tn1 = tn.Nodes.Add(CStr(dc("Name")), CStr(dc("Name")) & "; " & info)
            If CStr(dc("Name")) = IdTextBox.Text Then tn1.BackColor = Color.LightGreen
        Next

        ' A gray "(none)" node is appended after the row nodes in every case, even when rows were
        ' found.
        tn1 = tn.Nodes.Add("", "(" & AppSettings.FormatText("none", "", "", "", "") & ")")
        tn1.ForeColor = System.Drawing.Color.Gray

        tn.Expand()
    End Sub

    Private Sub OnTreeBeforeExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles ResultTree.BeforeExpand
        ' Both tree handlers only flag loading and enable RefreshTimer3, leaving the actual work
        ' to that timer.
        _isLoading = True
        RefreshTimer3.Enabled = True
    End Sub

    Private Sub OnTreeBeforeCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles ResultTree.BeforeCollapse
        _isLoading = True
        RefreshTimer3.Enabled = True
    End Sub

End Class
