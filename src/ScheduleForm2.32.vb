' Event handlers for the schedule form. They highlight the rooms of the selected event, let the
' user pick back and fore colours, pull extra event references into FolderCombo through two SQL
' reads, toggle an editing lock and store display settings for the current page. Most handlers
' mark the form as changed by enabling SaveButton. Both colour handlers read and write the same
' "defcolors" key in one INI file, so custom colours saved from one picker appear in the other.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the row whose EventRef equals _selectedId and rebuilds _highlightKeys from its
    ''' EventRoom value. It then reloads each expanded top-level node of FilterTree through
    ''' LoadPageNodes, which runs only after the keys are rebuilt.
    ''' </summary>
    Private Sub ApplyNodeFilter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
        Dim rs() As System.Data.DataRow
        Dim r As String

        Try
            ' An id of zero or less exits quietly, while a non-numeric id throws and is reported
            ' by the catch.
            If Convert.ToInt32(_selectedId) <= 0 Then Exit Sub

            ' The id is joined straight into the filter text. Select returns an empty array when
            ' nothing matches, and GetUpperBound(0) is then -1.
            rs = _dataSet.Tables(0).Select("[EventRef]=" & Convert.ToString(_selectedId) & "")
            If rs.GetUpperBound(0) >= 0 Then
                ' Cleared first so that room keys from the previously selected event do not carry
                ' over.
                _highlightKeys = ""
                ' EventRoom is split on commas, and only entries containing " - " are used. For
                ' example, "12 - Hall, 7 - Annex,Lobby" yields " 12" and " 7"; IsNumeric and CInt
                ' accept the leading space, and "Lobby" is skipped.
                For Each r In CType(rs(0).Item("EventRoom"), String).Split(","c)
                    If r.Contains(" - ") Then
                        ' InStr is 1-based, so subtracting 1 gives the length of the text before
                        ' the first " - ".
                        r = r.Substring(0, InStr(r, " - ") - 1)
                        If IsNumeric(r) Then
                            If CInt(r) > 0 Then
                                ' Wrapping both strings in commas gives a whole-token match, so
                                ' key 1 is not found inside 12. Each key is appended as ",r,",
                                ' giving ",12,,7," for the example above, and the check still
                                ' works on that form.
                                If Not ("," & _highlightKeys & ",").Contains("," & r & ",") Then
                                    _highlightKeys = _highlightKeys & "," & r & ","
                                End If
                            End If
                        End If
                    End If
                Next

                SaveButton.Enabled = True
                MsgBox("[" & CType(rs(0).Item("EventClient"), String) & "]", MsgBoxStyle.Information)

                For Each EventNode As System.Windows.Forms.TreeNode In Me.FilterTree.Nodes
                    If EventNode.IsExpanded Then
                        LoadPageNodes(EventNode, 0)
                    End If
                Next

            Else
                MsgBox("Event could not be found.", MsgBoxStyle.Information)
            End If

            Erase rs
        Catch ex As Exception
            ' Err.Description holds the message of the exception just caught.
            MsgBox("Error identifying event. " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the saved custom colours into ColorPicker and seeds it with StatusLabel's back colour.
    ''' The chosen colour is then copied to TypeComboBox, ColorSwatch and StatusLabel, and the
    ''' dialog's custom colours are written back.
    ''' </summary>
    Private Sub PickBackColor(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusLabel.Click
        Dim ColorString As System.String
        Dim i As Short

        Dim SavePos As New IniFile(AppSettings.AppDataDirectory & "\MySQL-Vardata.fil")
        ' With the empty default, a missing key leaves the dialog's own custom colours in place.
        ColorString = System.Convert.ToString(SavePos.ReadString("SETTING", "defcolors", "")) 'LOAD

        Try
            If Len(ColorString) > 0 Then
                ' The save loop writes a comma after each of 16 values, so Split yields the 16
                ' values followed by empty trailing items.
                Dim Arr_ColorString As String() = (ColorString & ",").Split(CChar(","))
                Dim myColors(16) As Integer

                ' Any entry that is not numeric becomes white, so one bad value does not stop the
                ' others from loading.
                For i = 0 To 15
                    If IsNumeric(Arr_ColorString(i)) Then
                        myColors(i) = CInt(Arr_ColorString(i))
                    Else
                        myColors(i) = 16777215 'Default to white
                    End If
                Next
                ColorPicker.CustomColors = New Integer() {myColors(0), myColors(1), myColors(2), myColors(3), myColors(4), myColors(5), myColors(6), myColors(7), myColors(8), myColors(9), myColors(10), myColors(11), myColors(12), myColors(13), myColors(14), myColors(15)}
            End If

        Catch ex As Exception
            MsgBox("Error obtaining color! [" & Err.Description)
        End Try

        ColorPicker.AnyColor = True
        ColorPicker.Color = Me.StatusLabel.BackColor
        ' The dialog result is not checked. On Cancel the colour stays at the value seeded above,
        ' and that value is applied below.
        ColorPicker.ShowDialog()

        TypeComboBox.BackColor = ColorPicker.Color
        Me.ColorSwatch.BackColor = TypeComboBox.BackColor
        Me.StatusLabel.BackColor = TypeComboBox.BackColor
        TypeComboBox.BackColor = TypeComboBox.BackColor

        SaveButton.Enabled = True

        ColorString = ""
        ' Writes 16 values, each followed by a comma, which is the format the loading code parses.
        For i = 0 To 15 'SAVE COLORS
            ColorString = ColorString & CStr(ColorPicker.CustomColors(i)) & ","
        Next i

        SavePos.WriteString("SETTING", "defcolors", ColorString) 'SAVE
        SavePos = Nothing
        ColorPicker.Dispose()

    End Sub

    ''' <summary>
    ''' Works like PickBackColor, but seeds the dialog from AccentLabel and applies the choice to
    ''' TypeComboBox's fore colour and AccentLabel's back colour.
    ''' </summary>
    Private Sub PickForeColor(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccentLabel.Click
        Dim ColorString As System.String
        Dim i As Short

        Dim SavePos As New IniFile(AppSettings.AppDataDirectory & "\MySQL-Vardata.fil")
        ColorString = System.Convert.ToString(SavePos.ReadString("SETTING", "defcolors", "")) 'LOAD

        Try
            If Len(ColorString) > 0 Then
                Dim Arr_ColorString As String() = (ColorString & ",").Split(CChar(","))
                Dim myColors(16) As Integer

                For i = 0 To 15
                    If IsNumeric(Arr_ColorString(i)) Then
                        myColors(i) = CInt(Arr_ColorString(i))
                    Else
                        myColors(i) = 16777215 'Default to white
                    End If
                Next
                ColorPicker.CustomColors = New Integer() {myColors(0), myColors(1), myColors(2), myColors(3), myColors(4), myColors(5), myColors(6), myColors(7), myColors(8), myColors(9), myColors(10), myColors(11), myColors(12), myColors(13), myColors(14), myColors(15)}
            End If

        Catch ex As Exception
            MsgBox("Error obtaining color! [" & Err.Description)
        End Try

        ColorPicker.AnyColor = True
        ColorPicker.Color = Me.AccentLabel.BackColor
        ColorPicker.ShowDialog()
        TypeComboBox.ForeColor = ColorPicker.Color
        Me.AccentLabel.BackColor = TypeComboBox.ForeColor

        SaveButton.Enabled = True

        ColorString = ""
        For i = 0 To 15 'SAVE COLORS
            ColorString = ColorString & CStr(ColorPicker.CustomColors(i)) & ","
        Next i

        SavePos.WriteString("SETTING", "defcolors", ColorString) 'SAVE
        SavePos = Nothing
        ColorPicker.Dispose()

    End Sub

    Private Sub UpdateEnabledState(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterTextBox.TextChanged
        ' While _allowCollapse is True, text changes do not enable SaveButton.
        If _allowCollapse = True Then Exit Sub

        SaveButton.Enabled = True
    End Sub

    Private Sub ShowContextMenuAtCursor(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cmsEventMenu As ContextMenuStrip = ButtonMenu
        ' Converts the screen cursor position to coordinates relative to the form's outer edge,
        ' moved 36 pixels left and 18 up, and shows ButtonMenu there.
        Dim MouseLoc_X As Integer = MousePosition.X - Me.Left - 36
        Dim MouseLoc_Y As Integer = MousePosition.Y - Me.Top - 18
        cmsEventMenu.Show(Me, MouseLoc_X, MouseLoc_Y)

    End Sub

    Private Sub ResetFilter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenMenuItem.Click
        SavePages("")
    End Sub

    ''' <summary>
    ''' Asks for event references in ResourcePickerForm and keeps only the numeric tokens. It reads
    ''' two tables using queries built around that list and merges the second table into the first.
    ''' Each value of one column that is not already listed is appended to FolderCombo.Text,
    ''' separated by sep.
    ''' </summary>
    Private Sub SearchAndFillList(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveMenuItem.Click

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim frmT As New ResourcePickerForm
        frmT.ShowByTopic = True
        frmT.ShowUngrouped = True
        frmT.Criteria = StringDecoder.DecodeString("", 61254)
        frmT.Text = "Request Additional Databases"
        frmT.StatusLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61703), StringDecoder.DecodeString("", 58682), "", "", "") & "<Please enter Event Reference numbers>"

        frmT.ShowDialog()
        Dim Tmpstring As String = frmT.SelectedKeys
        frmT.Dispose()
        Dim TempTable As DataTable
        Dim temptable2 As DataTable
        Dim r As DataRow
        ' Selections of two characters or fewer are ignored, and the cursor is reset below either
        ' way.
        If Len(Tmpstring) > 2 Then

            Dim CleanString As String = ""

            ' Only numeric tokens reach the query text; for example, "12,abc,7" becomes "12,7,".
            For Each SearchStr As String In Tmpstring.Split(","c)
                If IsNumeric(SearchStr) Then
                    CleanString = CleanString & SearchStr & ","
                End If
            Next
            ' Removes the trailing comma. If no token was numeric, CleanString is empty.
            CleanString = CleanString.Trim(CChar(","))
            TempTable = SQL_Read_DataSet(StringDecoder.DecodeString("9kPwB25pyhFBBAJq6LWi45lIWUr2APi2L7aXz+Jm97dsxcMWaxadHQ==", 62693) & CleanString & StringDecoder.DecodeString("Ecn7ZUaLTO9buphl4gZRXw==", 59505), Nothing, False, False, False, False).Tables(0)
            temptable2 = SQL_Read_DataSet(StringDecoder.DecodeString("sEHG3scjwSfMaTfIAXEqOTseQfSK6suNsoShZUH6VGs=", 59595) & CleanString & StringDecoder.DecodeString("X+rZFriBKF040QkvT8w/qg==", 59505), Nothing, False, False, False, False).Tables(0)

            'Add Remote data to the database
            For Each r In temptable2.Select
                ' ImportRow copies each row from the second table into TempTable, matching columns
                ' by name.
                TempTable.ImportRow(r)
            Next

            Dim sep As String = StringDecoder.DecodeString("5GCBJ++Y3lVNim0IYjQDOA==", 59908)
            For Each r In TempTable.Select
                ' Wrapping both sides in sep makes this a whole-value match, in the same way as
                ' the comma check in ApplyNodeFilter.
                If InStr(sep & FolderCombo.Text & sep, sep & Convert.ToString(r(StringDecoder.DecodeString("", 63501))) & sep) = 0 Then 'Does this event contain our target?
                    FolderCombo.Text = FolderCombo.Text & sep & Convert.ToString(r(StringDecoder.DecodeString("", 63501)))
                End If
            Next

            If Len(FolderCombo.Text) > 3 Then
                ' When the first two characters equal the separator, which happens when
                ' FolderCombo started empty, they are dropped.
                If Mid(FolderCombo.Text, 1, 2) = StringDecoder.DecodeString("5GCBJ++Y3lVNim0IYjQDOA==", 59908) Then
                    FolderCombo.Text = Mid(FolderCombo.Text, 3)
                End If
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens MainForm4 modally on record 0 and ignores the dialog result, then calls
    ''' CollapseTree(False) after it closes.
    ''' </summary>
    Private Sub ShowAssignmentDialog(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim ExCalendar As New MainForm4
        ExCalendar.ShowRecord(0)
        Dim dlgResult As DialogResult = ExCalendar.ShowDialog()
        ExCalendar.Dispose()
        Me.Cursor = Cursors.Arrow
        Me.CollapseTree(False)

    End Sub

    ''' <summary>
    ''' CInt throws if IdTextBox does not hold a number. Only a saved edit marks the form as changed
    ''' and clears _cachedData, but RefreshGrid runs either way.
    ''' </summary>
    Private Sub EditOptionsAndRefresh(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditMenuItem.Click
        Dim ColorBox As New EntryEditorForm
        ColorBox.ParentId = -1
        ColorBox.EntryId = -7
        ColorBox.FileNumber = CInt(IdTextBox.Text)
        ColorBox.ShowDialog()
        If ColorBox.IsSaved Then
            SaveButton.Enabled = True
            _cachedData = Nothing
        End If
        ColorBox.Dispose()
        Me.RefreshGrid()
    End Sub

    Private Sub RefreshTree(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton2.Click
        Me.OpenReport()
    End Sub

    Private Sub ToggleOptionMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveMenuItem2.Click
        ' Locking sets the menu text, sets AppSettings.BatchSize to 0 and disables editing.
        ' Unlocking sets the other text and re-enables editing but leaves BatchSize at 0.
        If _buttonsLocked = False Then
            SaveMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61137), StringDecoder.DecodeString("", 61113), "", "", "")
            AppSettings.BatchSize = 0
            _buttonsLocked = True
            Me.DisableEditing()
            SaveButton.Enabled = True
        Else
            SaveMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62008), StringDecoder.DecodeString("", 57481), "", "", "")
            _buttonsLocked = False
            Me.EnableEditing()
            SaveButton.Enabled = True
        End If
    End Sub

    Private Sub SaveColorsOnConfirm(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddMenuItem.Click
        Dim confirmResult As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62520), StringDecoder.DecodeString("", 59396), "", "", ""), StringDecoder.DecodeString("K2CRqfk6/OX0q/IfQSmKtA==", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If (confirmResult = DialogResult.Yes) Then
            ' Each setting key is a decoded prefix followed by the DisplayPage number, so every
            ' page keeps its own values. Colours are stored as Win32 integers through
            ' ColorTranslator.ToWin32, and a combo with no selection stores -1.
            AppSettings.SettingValue(StringDecoder.DecodeString("", 61774) & CStr(AppSettings.DisplayPage)) = Convert.ToString(ColorTranslator.ToWin32(Me.StatusLabel.BackColor))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 58012) & CStr(AppSettings.DisplayPage)) = Convert.ToString(ColorTranslator.ToWin32(AccentLabel.BackColor))
            AppSettings.SettingValue(StringDecoder.DecodeString("", 62166) & CStr(AppSettings.DisplayPage)) = Convert.ToString(LanguageCombo.SelectedIndex)
            AppSettings.SettingValue(StringDecoder.DecodeString("", 59060) & CStr(AppSettings.DisplayPage)) = Convert.ToString(Me.GroupCombo.SelectedIndex)
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60968), StringDecoder.DecodeString("", 59835), "", "", ""))
        End If

    End Sub

End Class
