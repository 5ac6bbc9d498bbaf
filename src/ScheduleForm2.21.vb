' Runs the tree, menu and button events of a schedule editing form. A click on a tree node picks
' what happens from the node's name: it pops up one of two context menus near the mouse, or it
' opens another ScheduleForm2 as a modal dialog for the numeric entry the node names. ShowEditor
' and AddEntry also create a new ScheduleForm2, load it, copy values into it and show it modally.
' While each child dialog is open, this form's left and top are stored in
' AppSettings.DefaultLanguage; the value is cleared afterwards and RebuildTree runs. Typing into
' ValueBox is filtered and enables SaveButton, and the save buttons call SaveSchedule.
Imports System.Windows.Forms
Imports System.Data
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    Friend WithEvents DetailsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
    Friend WithEvents FilterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DetailGrid As System.Windows.Forms.DataGridView
#End Region

    Private Sub OnActionClick(ByVal a As Object, ByVal lm As System.EventArgs) Handles ResultTree.Click

        ' While _isLoading is True, tree clicks open no menus and no dialogs.
        If _isLoading = True Then Exit Sub

        Try
            Dim ln As Boolean = False

            ' ln sends this node to the FourthContextMenu branch, but a root node still takes the
            ' first branch, because that branch is tested first.
            If ResultTree.SelectedNode.Name = StringDecoder.DecodeString("", 63236) Then ln = True

            ' If no node is selected, reading SelectedNode throws, and the Catch below reports it.
            If ResultTree.SelectedNode.Parent Is Nothing Or _
                                ResultTree.SelectedNode.Name = StringDecoder.DecodeString("", 59033) Then

                ' A nonzero number in ValueBox (for example "5") disables AddItem2 and DeleteItem2
                ' and enables DeleteItem3 and EditItem; "0" reverses all four. Non-numeric text
                ' disables only DeleteItem3 and leaves the other three as they were.
                If IsNumeric(ValueBox.Text) Then
                    If CInt(ValueBox.Text) <> 0 Then
                        AddItem2.Enabled = False
                        DeleteItem3.Enabled = True
                        EditItem.Enabled = True
                        DeleteItem2.Enabled = False
                    Else
                        AddItem2.Enabled = True
                        DeleteItem3.Enabled = False
                        EditItem.Enabled = False
                        DeleteItem2.Enabled = True
                    End If
                Else
                    DeleteItem3.Enabled = False
                End If

                ' The mouse position is shifted by the form's Left and Top, then moved 6 pixels
                ' right and 5 up.
                FirstContextMenu.Show(Me, System.Windows.Forms.Control.MousePosition.X - _
                    Me.Left + 6, System.Windows.Forms.Control.MousePosition.Y - Me.Top - 5)

            ElseIf ResultTree.SelectedNode.Name = StringDecoder.DecodeString("", 60791) Or ln = True Then

                ' SaveButton is enabled after any ValueBox edit; in that state a message is shown
                ' and the menu stays closed.
                If SaveButton.Enabled = True Then
                    MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 60383), StringDecoder.DecodeString("", 58332), "", "", ""), _
                    StringDecoder.DecodeString("", 58313), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                End If
                FourthContextMenu.Show(Me, System.Windows.Forms.Control.MousePosition.X - _
                        Me.Left + 6, System.Windows.Forms.Control.MousePosition.Y - Me.Top - 5)

            ElseIf IsNumeric(ResultTree.SelectedNode.Name) Then

                ' Only positive numeric names open an entry; zero or negative names do nothing.
                If CInt(ResultTree.SelectedNode.Name) > 0 Then

                    ' The node for the entry this form already shows is ignored.
                    If ResultTree.SelectedNode.Name = IdTextBox.Text Then

                        Exit Sub

                    End If

                    AppSettings.DefaultLanguage = Me.Left & StringDecoder.DecodeString("", 60849) & Me.Top

                    Dim mo As New ScheduleForm2
                    mo.LoadEntry(0, CInt(ResultTree.SelectedNode.Name), "", "")
                    ' The IsDisposed check skips ShowDialog if the child was disposed by the time
                    ' LoadEntry returned.
                    If mo.IsDisposed = False Then mo.ShowDialog()
                    mo.Dispose()
                    AppSettings.DefaultLanguage = ""

                    RebuildTree()

                End If

            End If

        Catch ex As Exception
            ' Any exception in this handler shows a decoded prefix followed by Err.Description.
            MsgBox(StringDecoder.DecodeString("", 62786) & Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' With a True, a resource picker runs first and its selection drives the child form; with
    ''' False, the child is locked to the row in IdTextBox.
    ''' </summary>
    Private Sub ShowEditor(ByVal a As Boolean)

        Dim lasset As String = ""

        If a = True Then

            Dim myForm As ResourcePickerForm
            myForm = New ResourcePickerForm()
            With myForm
                .Text = StringDecoder.DecodeString("", 60904)
                .StatusLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60094), StringDecoder.DecodeString("", 61286), "", "", "")
                .AllowSelection = True
                .ShowByCategory = True
                .ShowDialog()
                ' SelectedKeys is read before Dispose, because the form is unusable afterwards.
                lasset = .SelectedKeys
                .Dispose()

            End With

            ' An empty selection, including a cancelled picker, ends here without opening a child.
            If Len(lasset) > 0 Then

                ' Every occurrence of the decoded separator is removed, so the remaining text can
                ' be passed to CInt below.
                lasset = lasset.Replace(StringDecoder.DecodeString("", 60849), "")

            Else
                Exit Sub
            End If

        End If

        AppSettings.DefaultLanguage = Me.Left & StringDecoder.DecodeString("", 60849) & Me.Top
        ' PageSize is reset to 0 before each child form is created.
        AppSettings.PageSize = 0

        Dim from As New ScheduleForm2
        from.LoadEntry(0, 0, "", "")
        If a = True And Len(lasset) > 0 Then
            ' The start and end date and time pickers are copied to the child only in the picker
            ' path.
            from.SetRowLocked(CInt(lasset), True)
            from.StartDatePicker.Value = StartDatePicker.Value
            from.StartTimePicker.Value = StartTimePicker.Value
            from.EndDatePicker.Value = EndDatePicker.Value
            from.EndTimePicker.Value = EndTimePicker.Value
        Else
            ' Convert.ToInt32 throws on an empty or non-numeric IdTextBox, and this method has no
            ' Try.
            from.SetRowLocked(Convert.ToInt32(IdTextBox.Text), True)

        End If
        from.ValueBox.Text = ValueBox.Text
        from.ShowHiddenCheck.Checked = False
        ' SaveButton is enabled explicitly, whether or not assigning ValueBox fired TextChanged.
        from.SaveButton.Enabled = True
        If from.IsDisposed = False Then from.ShowDialog()
        from.Dispose()
        AppSettings.DefaultLanguage = ""

        RebuildTree()

    End Sub

    Private Sub AddEntry()
        Dim az As Integer = 0

        Dim li As DialogResult

        Dim en As New SearchForm
        With en
            ' SelectedCount is seeded with -2, so if the search picks nothing, the value stays
            ' non-positive and the method does nothing.
            .SelectedCount = -2
            .PopulateForm(True, False)
            li = .ShowDialog

        End With

        az = en.SelectedCount

        en.Dispose()

        If az > 0 Then

            ' A No result cancels, even when an id was chosen.
            If li = DialogResult.No Then
                Exit Sub
            End If

            Dim tok As Boolean = False

            ' az is an Integer, so only digits are appended to the query text.
            Dim sq As String = StringDecoder.DecodeString("", 62004) & _
                                        CStr(az) _
                                        & ""

            Dim ds As DataSet = Nothing
            Dim dr As DataRow() = _
                SQL_Read_DataSet(sq, ds, False, False, False, False) _
                                                .Tables(0).Select

            ' If the query returns at least one row, a Yes/No warning is shown, and only Yes
            ' continues.
            If dr.GetUpperBound(0) >= 0 Then
                Dim res As DialogResult = _
                    MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 61043), StringDecoder.DecodeString("", 62756), "", "", ""), _
                        StringDecoder.DecodeString("", 58085), _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

                If res <> DialogResult.Yes Then Exit Sub

            End If

            dr = Nothing

            AppSettings.DefaultLanguage = Me.Left & StringDecoder.DecodeString("", 60849) & Me.Top
            AppSettings.PageSize = 0

            Dim from As New ScheduleForm2
            ' The child loads entry az, which the search returned.
            from.LoadEntry(0, az, "", "")
            from.ValueBox.Text = ValueBox.Text
            from.ShowHiddenCheck.Checked = False
            If from.IsDisposed = False Then from.ShowDialog()
            from.Dispose()
            AppSettings.DefaultLanguage = ""

            RebuildTree()

        End If

    End Sub

    Private Sub FilterKeyPress(ByVal a As Object, ByVal lm As System.Windows.Forms.KeyPressEventArgs) Handles ValueBox.KeyPress

        Dim ln As String

        ln = StringDecoder.DecodeString("", 63446)

        ' InStr returns 0 for a character not in the allowed set. Such keys, except backspace
        ' (code 8), are marked Handled so they never reach ValueBox.
        If InStr(1, ln, lm.KeyChar) <= 0 And Not _
            Convert.ToInt32(lm.KeyChar) = 8 Then

            lm.Handled = True

        End If

    End Sub

    Private Sub RefreshOnTabChanged(ByVal a As Object, ByVal lm As System.EventArgs) Handles ValueBox.LostFocus

        Dim ln As Boolean

        ' The tree is rebuilt only when tab index 5 is selected at the moment ValueBox loses
        ' focus.
        ln = Me.MainTabs.SelectedIndex = 5

        If ln Then

            RebuildTree()

        End If

    End Sub

    Private Sub EnableOkButton(ByVal a As Object, ByVal lm As System.EventArgs) Handles ValueBox.TextChanged

        ' Any change to ValueBox text enables SaveButton.
        SaveButton.Enabled = True

        Exit Sub

    End Sub

    Private Sub CloseForm(ByVal a As Object, ByVal lm As System.EventArgs) Handles ApplyButton.Click
        Dim gh As ScheduleForm2
        gh = Me

        ' ApplyButton closes the form without calling SaveSchedule.
        gh.Close()

        Exit Sub

    End Sub

    Private Sub OnTabSelected(ByVal a As Object, ByVal lm As System.EventArgs) Handles SaveButton.Click
        Dim gh As ScheduleForm2
        gh = Me

        Dim ik As Boolean = False

        Dim gs As Boolean = False

        Dim um As Boolean = False

        Dim uk As Boolean = False

        Dim ll As Boolean = False

        Dim gj As Boolean = False

        ' SaveSchedule gets six False flags. The refresh after it depends on the tab: index 1 does
        ' nothing more, 2 refreshes the grid, 3 refreshes hours, 5 shows the history tree and then
        ' rebuilds the tree, and any other index stops here.
        gh.SaveSchedule(ik, gs, um, uk, ll, gj)

        If Me.MainTabs.SelectedIndex = 1 Then

            Exit Sub

        End If

        If Me.MainTabs.SelectedIndex = 2 Then

            Me.RefreshGrid()

            Exit Sub

        End If

        If Me.MainTabs.SelectedIndex = 3 Then

            Me.RefreshHours(False)

            Exit Sub

        End If

        If Me.MainTabs.SelectedIndex = 5 Then

            Me.ShowHistoryTree()
            RebuildTree()

        End If

        Exit Sub
    End Sub

    Private Sub OnRefreshClicked(ByVal a As Object, ByVal lm As System.EventArgs) Handles ApplyButton3.Click
        Dim gh As ScheduleForm2
        gh = Me

        Dim ik As Boolean = False

        Dim gs As Boolean = False

        Dim um As Boolean = False

        Dim uk As Boolean = False

        ' ApplyButton3 saves with the four-argument form of SaveSchedule and refreshes nothing
        ' afterwards.
        gh.SaveSchedule(ik, gs, um, uk)

        Exit Sub

    End Sub


End Class
