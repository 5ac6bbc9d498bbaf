' Handlers for the context menu and form events of ScheduleForm2 that record user roles in the
' delimited string _editedText, keyed by the id held in _selectedId. Each role is stored as a
' token of the form dash, id, role name, dash, for example "-42Parent-". Assigning a role removes
' that id's existing role tokens and then appends the new one. Every successful edit enables
' SaveButton and then calls CollapseTree(False) followed by toolsMenu. _sourceText is only read
' here, to check that the id appears as "-id-" before any role is assigned.
Imports System.Math

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Form Events"

#Region "Treeview events"

#Region "Conext menu"

    ''' <summary>
    ''' Puts the role state back to empty. It blanks the source, edited and email strings, drops
    ''' _loadedTable, collapses GroupTree and enables saving, so the cleared state can be written
    ''' out.
    ''' </summary>
    Private Sub OnResetTreeClick(ByVal a As Object, ByVal lm As EventArgs) Handles ReportMenuItem.Click
        _sourceText = ""
        _emailAddress = ""
        _editedText = ""
        ' _isChanged is set to True even though no role text remains, which marks the cleared
        ' state as an unsaved change.
        _isChanged = True
        _loadedTable = Nothing
        GroupTree.CollapseAll()
        _loadedTable = Nothing
        toolsMenu()
        SaveButton.Enabled = True
    End Sub
    ''' <summary>
    ''' Assigns the Student role to the selected id. The four Mark handlers below differ only in the
    ''' role name they append.
    ''' </summary>
    Private Sub OnMarkActiveClick(ByVal a As Object, ByVal lm As EventArgs) Handles MarkActiveMenuItem.Click
        Try
            ' Convert.ToInt32 throws on non-numeric text, and the Catch block reports that. An id
            ' of zero or below falls through, so nothing happens and no message is shown.
            If Convert.ToInt32(_selectedId) > 0 Then
                ' The leading dash anchors the match to a whole id. "-5-" is not found inside
                ' "-15-" because that 5 is preceded by 1, not by a dash.
                If _sourceText.Contains([String].Concat("-", _selectedId, "-")) Then
                    'student is selected
                    If _editedText.Contains([String].Concat("-", _selectedId, ",")) Then
                        'student is in not assigned list
                        If Not _editedText.Contains([String].Concat("-", _selectedId, ";")) Then
                            'student is already guardian, do not allow change to parent
                            MsgBox("This user is a student guardian. They cannot be assigned as both a student and a parent in the same group.", MsgBoxStyle.Information)
                            ' Exit Sub leaves _editedText and SaveButton untouched. It runs only
                            ' when "-id," is present and "-id;" is absent.
                            Exit Sub
                        End If
                        ' These five replacements clear every role this file knows for the id.
                        ' Replacing "-42Parent-" with "-" keeps one dash, so the token that
                        ' follows still starts with its own dash and can still be matched.
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "Student-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "Parent-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "GuestAdmin-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "GuestUser-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "ActiveVisitor-"), "-")
                        ' The new token always goes at the end of the string, so the order of
                        ' tokens follows the order of assignments.
                        _editedText = [String].Concat(_editedText, "-", _selectedId, "Student-")
                        SaveButton.Enabled = True
                        ' This is the same follow-up that every successful edit in this file runs,
                        ' after SaveButton has been enabled.
                        CollapseTree(False)
                        toolsMenu()
                    Else
                        ' When "-id," is absent, the token is appended directly, without the strip
                        ' step above.
                        _editedText = [String].Concat(_editedText, "-", _selectedId, "Student-")
                        SaveButton.Enabled = True
                        CollapseTree(False)
                        toolsMenu()
                    End If
                Else
                    ' This branch is reached when a positive id does not appear in _sourceText as
                    ' "-id-".
                    MsgBox("Please select a student before assigning a parent.", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            ' Err.Description reads the Visual Basic Err object, which the Catch block fills with
            ' the caught exception's message.
            MsgBox("There was an error updating the user information - " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as OnMarkActiveClick, but the token it appends is "-idParent-".
    ''' </summary>
    Private Sub OnMarkCompleteClick(ByVal a As Object, ByVal lm As EventArgs) Handles ExportMenuItem3.Click
        Try
            If Convert.ToInt32(_selectedId) > 0 Then
                If _sourceText.Contains([String].Concat("-", _selectedId, "-")) Then
                    'student is selected
                    If _editedText.Contains([String].Concat("-", _selectedId, ",")) Then
                        'student is in not assigned list
                        If Not _editedText.Contains([String].Concat("-", _selectedId, ";")) Then
                            'student is already guardian, do not allow change to parent
                            MsgBox("This user is a student guardian. They cannot be assigned as both a student and a parent in the same group.", MsgBoxStyle.Information)
                            Exit Sub
                        End If
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "Student-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "Parent-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "GuestAdmin-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "GuestUser-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "ActiveVisitor-"), "-")
                        ' Because the strip above runs first, an id that was "-42Student-" becomes
                        ' "-42Parent-" and does not hold both tokens.
                        _editedText = [String].Concat(_editedText, "-", _selectedId, "Parent-")
                        SaveButton.Enabled = True
                        CollapseTree(False)
                        toolsMenu()
                    Else
                        _editedText = [String].Concat(_editedText, "-", _selectedId, "Parent-")
                        SaveButton.Enabled = True
                        CollapseTree(False)
                        toolsMenu()
                    End If
                Else
                    MsgBox("Please select a student before assigning a parent.", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            MsgBox("There was an error updating the user information - " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Removes every role token for the selected id. Unlike the Mark handlers, it does not check
    ''' _sourceText or the comma and semicolon markers.
    ''' </summary>
    Private Sub OnClearMarkClick(ByVal a As Object, ByVal lm As EventArgs) Handles ClearMarkMenuItem.Click
        Try
            ' If the id has no tokens, each Replace leaves the string unchanged, yet SaveButton is
            ' still enabled.
            If Convert.ToInt32(_selectedId) > 0 Then
                'remove all other properties
                _editedText = _editedText.Replace([String].Concat("-", _selectedId, "Student-"), "-")
                _editedText = _editedText.Replace([String].Concat("-", _selectedId, "Parent-"), "-")
                _editedText = _editedText.Replace([String].Concat("-", _selectedId, "GuestAdmin-"), "-")
                _editedText = _editedText.Replace([String].Concat("-", _selectedId, "GuestUser-"), "-")
                _editedText = _editedText.Replace([String].Concat("-", _selectedId, "ActiveVisitor-"), "-")
                ' Save is enabled whether or not any token was actually removed.
                SaveButton.Enabled = True
                CollapseTree(False)
                toolsMenu()
            End If
        Catch ex As Exception
            MsgBox("There was an error updating the user information - " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as OnMarkActiveClick, but the token it appends is "-idGuestAdmin-".
    ''' </summary>
    Private Sub OnMarkPendingClick(ByVal a As Object, ByVal lm As EventArgs) Handles CloseMenuItem2.Click
        Try
            If Convert.ToInt32(_selectedId) > 0 Then
                If _sourceText.Contains([String].Concat("-", _selectedId, "-")) Then
                    'student is selected
                    If _editedText.Contains([String].Concat("-", _selectedId, ",")) Then
                        'student is in not assigned list
                        If Not _editedText.Contains([String].Concat("-", _selectedId, ";")) Then
                            'student is already guardian, do not allow change to parent
                            MsgBox("This user is a student guardian. They cannot be assigned as both a student and a parent in the same group.", MsgBoxStyle.Information)
                            Exit Sub
                        End If
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "Student-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "Parent-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "GuestAdmin-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "GuestUser-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "ActiveVisitor-"), "-")
                        ' The appended role name must match one of the five stripped above, or a
                        ' later reassignment or clear would not remove it.
                        _editedText = [String].Concat(_editedText, "-", _selectedId, "GuestAdmin-")
                        SaveButton.Enabled = True
                        CollapseTree(False)
                        toolsMenu()
                    Else
                        _editedText = [String].Concat(_editedText, "-", _selectedId, "GuestAdmin-")
                        SaveButton.Enabled = True
                        CollapseTree(False)
                        toolsMenu()
                    End If
                Else
                    MsgBox("Please select a student before assigning a parent.", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            MsgBox("There was an error updating the user information - " & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves the text and check changes of every listed filter control. _allowCollapse
    ''' decides whether those changes count as edits.
    ''' </summary>
    Private Sub RefreshSaveState(ByVal a As Object, ByVal lm As EventArgs) Handles ViewCombo.TextChanged, OperatorCombo.TextChanged, FilterComboBox.TextChanged, RegionCombo.TextChanged, CategoryCombo.TextChanged, StatusCombo.TextChanged, AppState.CheckedChanged, ActiveCheck.CheckedChanged, ShowHiddenCheck.CheckedChanged, CategoryComboBox2.TextChanged
        ' While _allowCollapse is True, changes to these controls leave SaveButton as it is.
        If Not _allowCollapse Then
            SaveButton.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Runs on the form's Shown event. The _dialogShown flag keeps the tip to one showing per form
    ''' instance, even if Shown fires again.
    ''' </summary>
    Private Sub ShowOptionsOnce(ByVal a As Object, ByVal lm As EventArgs) Handles MyBase.Shown
        If Not _dialogShown Then
            Dim fe As New TipDialog
            ' The dialog is shown modally only when LoadEntry returns a positive value. With zero
            ' or less, it is skipped.
            If fe.LoadEntry(14, "", "") > 0 Then
                fe.ShowDialog()
            End If
            ' Dispose runs whether or not the dialog was shown, because the TipDialog was created
            ' either way.
            fe.Dispose()
            _dialogShown = True
        End If
    End Sub

    ''' <summary>
    ''' Clicking LogoBox shows the current text of StatusLabel2 in a message box.
    ''' </summary>
    Private Sub OnShowStatusClick(ByVal a As Object, ByVal lm As EventArgs) Handles LogoBox.Click
        MsgBox(StatusLabel2.Text)
    End Sub

    ''' <summary>
    ''' Same flow as OnMarkActiveClick, but the token it appends is "-idGuestUser-". No handler in
    ''' this file appends the ActiveVisitor token, although all of them strip it.
    ''' </summary>
    Private Sub OnMarkFinalClick(ByVal a As Object, ByVal lm As EventArgs) Handles ReloadMenuItem.Click
        Try
            If Convert.ToInt32(_selectedId) > 0 Then
                If _sourceText.Contains([String].Concat("-", _selectedId, "-")) Then
                    'student is selected
                    If _editedText.Contains([String].Concat("-", _selectedId, ",")) Then
                        'student is in not assigned list
                        If Not _editedText.Contains([String].Concat("-", _selectedId, ";")) Then
                            'student is already guardian, do not allow change to parent
                            MsgBox("This user is a student guardian. They cannot be assigned as both a student and a parent in the same group.", MsgBoxStyle.Information)
                            Exit Sub
                        End If
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "Student-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "Parent-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "GuestAdmin-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "GuestUser-"), "-")
                        _editedText = _editedText.Replace([String].Concat("-", _selectedId, "ActiveVisitor-"), "-")
                        ' For example, with _selectedId "7", an existing "-7GuestAdmin-" is first
                        ' reduced to "-", and then "-7GuestUser-" is added at the end.
                        _editedText = [String].Concat(_editedText, "-", _selectedId, "GuestUser-")
                        SaveButton.Enabled = True
                        CollapseTree(False)
                        toolsMenu()
                    Else
                        _editedText = [String].Concat(_editedText, "-", _selectedId, "GuestUser-")
                        SaveButton.Enabled = True
                        CollapseTree(False)
                        toolsMenu()
                    End If
                Else
                    MsgBox("Please select a student before assigning a parent.", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            ' Any exception from the conversion or the string edits lands here. Edits made before
            ' the failure stay in _editedText.
            MsgBox("There was an error updating the user information - " & Err.Description)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
