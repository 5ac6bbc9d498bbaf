' Handles the events of a settings form: drop-downs refill themselves from database queries each
' time they open, edits and selections enable SaveButton, and dialogs collect a record number, a
' file path or colours. FillComboBox and LoadScheduleList both clear and rebuild their combo box
' on DropDown, so each list reflects the data at the moment it is opened, and both add one
' fallback item if the query throws. The four menu handlers open EntryEditorForm with fixed
' negative ParentId and EntryId values and the number in IdTextBox, then clear _cachedDataSet and
' call LoadGridData. The three colour pickers share one stored custom-colour list, which they read
' from and write back to the same INI section and key around each ColorPicker dialog.
Partial Public Class MainForm4
    Inherits System.Windows.Forms.Form

#Region " Class level variables declaration "


#End Region

#Region " Class Property Definitions "

    Public Property HasChanges As Boolean

#End Region

#Region " Sub Routines and Functions "

    ''' <summary>
    ''' The query is built from columnName: it reads the view named CALENDAR_VIEW_ plus the column
    ''' name plus Expr1, skips empty values, and groups and sorts by that column, so each distinct
    ''' non-empty value appears once in ascending order. For example, columnName Region gives SELECT
    ''' * FROM CALENDAR_VIEW_RegionExpr1 WHERE Region &lt;&gt; '' GROUP BY Region ORDER BY Region
    ''' ASC.
    ''' </summary>
    Private Sub FillComboBox(ByVal target As System.Windows.Forms.ComboBox, ByVal columnName As String)
        Try
            Cursor = Cursors.WaitCursor
            ' Clearing first keeps repeated drop-downs from duplicating items.
            target.Items.Clear()
            Dim query As String = "SELECT * FROM CALENDAR_VIEW_" & columnName & "Expr1 WHERE " & columnName & " <> '' GROUP BY " & columnName & " ORDER BY " & columnName & " ASC"
            Dim data As DataSet = Nothing
            ' Select with no arguments returns every row of the first table in stored order, and
            ' each row's value in columnName becomes one item.
            For Each row As DataRow In JallaTo.modSQL.SQL_Read_DataSet(query, data, False, False, False, False).Tables(0).Select
                target.Items.Add(row(columnName))
            Next
        Catch ex As System.Exception
            ' On failure the list keeps any items added before the error, plus this single
            ' fallback entry.
            target.Items.Add(StringDecoder.DecodeString("", 61388))
        Finally
            ' Runs on success and on failure, so the wait cursor set above is always restored.
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Each of these three handlers refills its own combo box on DropDown from a different column,
    ''' whose name is passed as a decoded string.
    ''' </summary>
    Private Sub OnTertiaryFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.DropDown
        Call FillComboBox(ComboBox7, StringDecoder.DecodeString("", 61322))
    End Sub

    Private Sub OnSecondaryFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.DropDown
        Call FillComboBox(ComboBox8, StringDecoder.DecodeString("", 57739))
    End Sub

    Private Sub OnPrimaryFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.DropDown
        Call FillComboBox(ComboBox9, StringDecoder.DecodeString("", 57814))
    End Sub

    ''' <summary>
    ''' The user picks a record in SearchForm and its number is written into FirstComboBox. The text
    ''' before the first colon of FirstComboBox becomes the search filter when it is numeric; for
    ''' example "42:abc" splits into "42" and "abc", so FilterBox gets "42".
    ''' </summary>
    Private Sub OnTimeSlotChosen(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActionButton.Click
        Dim selectedId As Integer = 0
        Dim parts() As String = FirstComboBox.Text.Split(CType(":", Char))
        Cursor = Cursors.WaitCursor
        Dim searchDialog As New SearchForm()
        ' Starting at -1 means that, unless the dialog changes it, the check below finds no
        ' selection, because only values above zero are applied.
        searchDialog.SelectedCount = -1
        searchDialog.PopulateForm(True, False)
        searchDialog.FormatCombo.SelectedIndex = 1
        If IsNumeric(parts(0)) = True Then searchDialog.FilterBox.Text = "" & parts(0) & ""
        ' LoadSchedule runs after the format index and filter text are set, so those settings are
        ' in place when it runs.
        Call searchDialog.LoadSchedule()
        searchDialog.ShowDialog()
        ' The value is read before Dispose, while the form still exists.
        selectedId = searchDialog.SelectedCount
        searchDialog.Dispose()
        Cursor = Cursors.Default
        Try
            If selectedId > 0 Then
                ' If FirstComboBox already holds text, the user must confirm the replacement;
                ' answering No leaves the text unchanged.
                If Len(FirstComboBox.Text) > 0 Then If MsgBox(StringDecoder.DecodeString("", 57723), MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                Dim suffix As String = ""
                ' The new text is the chosen number followed by a decoded separator; suffix is
                ' empty, so nothing comes after it.
                FirstComboBox.Text = "" & Convert.ToString(selectedId) & StringDecoder.DecodeString("", 59467) & suffix
            End If
        Catch ex As Exception
            ' Err.Description supplies the message of the exception that was caught.
            MsgBox(StringDecoder.DecodeString("", 63097) & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds ScheduleListCombo on each DropDown: three fixed entries come first, then one entry
    ''' per row of a decoded query. The same decoded column serves as both the sort key and the
    ''' displayed value.
    ''' </summary>
    Private Sub LoadScheduleList(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScheduleListCombo.DropDown
        Try
            Cursor = Cursors.WaitCursor
            ScheduleListCombo.Items.Clear()
            ScheduleListCombo.Items.Add(StringDecoder.DecodeString("", 60119))
            ScheduleListCombo.Items.Add(StringDecoder.DecodeString("", 63120))
            ScheduleListCombo.Items.Add(StringDecoder.DecodeString("", 60743))
            Dim query As String = StringDecoder.DecodeString("", 62284)
            Dim row As DataRow
            Dim data As DataSet = Nothing
            ' An empty filter string keeps every row, so Select only applies the sort.
            Dim rows() As DataRow = JallaTo.modSQL.SQL_Read_DataSet(query, data, False, False, False, False).Tables(0).Select("", StringDecoder.DecodeString("", 60611))
            Dim index As Integer = 0
            While index < rows.Length
                row = rows(index)
                ScheduleListCombo.Items.Add(row(StringDecoder.DecodeString("", 60611)))
                index += 1
            End While
        Catch ex As System.Exception
            ' On failure the fixed entries and any rows already added stay, plus one fallback
            ' entry.
            ScheduleListCombo.Items.Add(StringDecoder.DecodeString("", 61388))
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub EnableApplyOnChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScheduleListCombo.SelectedIndexChanged
        SaveButton.Enabled = True
    End Sub

    ''' <summary>
    ''' _errorText holds the last path chosen. When it is set, the dialog reopens on that path;
    ''' otherwise it starts on a decoded default name under AppSettings.SourceFolder.
    ''' </summary>
    Private Sub BrowseForFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles EmailTemplateButton.Click

        If Len(_errorText) > 0 Then
            FileDialog.FileName = _errorText
            FileDialog.InitialDirectory = _errorText
        Else
            FileDialog.FileName = StringDecoder.DecodeString("", 57902)
            FileDialog.InitialDirectory = AppSettings.SourceFolder & StringDecoder.DecodeString("", 57902)
        End If
        FileDialog.Title = AppSettings.FormatText(StringDecoder.DecodeString("", 60538), StringDecoder.DecodeString("", 61542), "", "", "")
        Dim result As System.Windows.Forms.DialogResult = FileDialog.ShowDialog
        If result = Windows.Forms.DialogResult.OK Then
            ' Only an OK result stores the path and enables SaveButton; cancelling keeps the
            ' previous value.
            _errorText = FileDialog.FileName
            SaveButton.Enabled = True
        End If
    End Sub

#End Region

#Region " Control Events "

    ''' <summary>
    ''' Only digits and Backspace (character code 8) reach the text box; any other key is marked
    ''' handled and dropped. Text that bypasses KeyPress is checked again in ValidateValueInput.
    ''' </summary>
    Private Sub FilterNumericKeys(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InputTextBox.KeyPress
        Dim allowableChars As String = "1234567890" & ""

        ' InStr returns 0 when the character is not found, so a result of 0 or less means the key
        ' is not a digit.
        If (InStr(1, allowableChars, e.KeyChar) <= 0) And (Convert.ToInt32(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Non-numeric text is replaced by a decoded default. Numbers are clamped: values below 0 get
    ''' the same default, and values above 32000 get another decoded value. For example, 40000 is
    ''' replaced, while 32000 is kept.
    ''' </summary>
    Private Sub ValidateValueInput(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputTextBox.LostFocus
        If IsNumeric(InputTextBox.Text) = False Then
            MsgBox(StringDecoder.DecodeString("", 58157), MsgBoxStyle.Critical)
            InputTextBox.Text = StringDecoder.DecodeString("", 61084)
        Else
            If CDbl(InputTextBox.Text) < 0 Then InputTextBox.Text = StringDecoder.DecodeString("", 61084)
            ' This check reads the text again, which the line above may already have replaced.
            If CDbl(InputTextBox.Text) > 32000 Then InputTextBox.Text = StringDecoder.DecodeString("", 59697)
        End If
    End Sub

    Private Sub EnableApplyOnEdit(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputTextBox.TextChanged
        SaveButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Index 2 disables AmountTextBox; any other index, including -1 when nothing is selected,
    ''' enables it.
    ''' </summary>
    Private Sub OnModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LanguageComboBox.SelectedIndexChanged
        If LanguageComboBox.SelectedIndex = 2 Then
            AmountTextBox.Enabled = False
        Else
            AmountTextBox.Enabled = True
        End If
        SaveButton.Enabled = True
    End Sub

    ''' <summary>
    ''' The two option boxes exclude each other. Checking one unchecks the other, which raises the
    ''' other box's CheckedChanged. That handler acts only when its own box is checked, so the chain
    ''' stops there.
    ''' </summary>
    Private Sub OnFirstOptionToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableCheckBox.CheckedChanged
        SaveButton.Enabled = True
        If EnableCheckBox.Checked = True Then SecondOptionCheckBox.Checked = False
    End Sub

    Private Sub OnSecondOptionToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondOptionCheckBox.CheckedChanged
        SaveButton.Enabled = True
        If SecondOptionCheckBox.Checked = True Then EnableCheckBox.Checked = False
    End Sub

    Private Sub EnableApplyOnSelect(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScheduleListCombo.TextChanged
        SaveButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens EntryEditorForm with ParentId -2 and EntryId -2 for the file number in IdTextBox; CInt
    ''' throws if IdTextBox does not hold a number. _cachedDataSet is cleared only when the editor
    ''' reports a save, but LoadGridData runs either way.
    ''' </summary>
    Private Sub AddScheduleEntry(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenMenuItem.Click
        Dim editor As New EntryEditorForm()
        With editor
            .ParentId = -2
            .EntryId = -2
            .FileNumber = CInt(IdTextBox.Text)
            editor.ShowDialog()
            If editor.IsSaved = True Then _cachedDataSet = Nothing
            editor.Dispose()
            Call LoadGridData()
        End With
    End Sub

    ''' <summary>
    ''' Same sequence as AddScheduleEntry, but with EntryId -1.
    ''' </summary>
    Private Sub CopyScheduleEntry(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveMenuItem.Click
        Dim editor As New EntryEditorForm()
        With editor
            .ParentId = -2
            .EntryId = -1
            .FileNumber = CInt(IdTextBox.Text)
            editor.ShowDialog()
            If editor.IsSaved = True Then _cachedDataSet = Nothing
            editor.Dispose()
            Call LoadGridData()
        End With
    End Sub

    ''' <summary>
    ''' Uses EntryId -6 and sets TypeCombo to index 4 before the editor is shown. Unlike the other
    ''' menu handlers, this one clears the cache whether or not the editor saved.
    ''' </summary>
    Private Sub EditScheduleTemplate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
        Dim editor As New EntryEditorForm()
        With editor
            .ParentId = -2
            .EntryId = -6
            .FileNumber = CInt(IdTextBox.Text)
            editor.TypeCombo.SelectedIndex = 4
            editor.ShowDialog()
            _cachedDataSet = Nothing
            editor.Dispose()
            Call LoadGridData()
        End With
    End Sub

    ''' <summary>
    ''' Same sequence as AddScheduleEntry, but with EntryId -3.
    ''' </summary>
    Private Sub AppPaths(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameMenuItem.Click
        Dim editor As New EntryEditorForm()
        With editor
            .ParentId = -2
            .EntryId = -3
            .FileNumber = CInt(IdTextBox.Text)
            editor.ShowDialog()
            If editor.IsSaved = True Then _cachedDataSet = Nothing
            editor.Dispose()
            Call LoadGridData()
        End With
    End Sub

    Private Sub EnableApplyOnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProfileCombo.SelectedIndexChanged
        SaveButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows ColorPicker for NameTextBox's foreground colour and copies the result to
    ''' ForeColorSwatch. The stored custom colours are loaded into the dialog first, and after it
    ''' closes, all sixteen slots are written back as one string.
    ''' </summary>
    Private Sub PickForeColor(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForeColorSwatch.Click
        Dim customColors As String
        Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        customColors = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63674), ""))

        Try
            If Len(customColors) > 0 Then
                Dim padded As String = customColors & StringDecoder.DecodeString("", 63260)
                ' The padded text is split on commas, and the first sixteen parts fill the slots;
                ' a part that is not numeric gets the fixed value 16777215.
                Dim values() As String = padded.Split(CType(",", Char))
                Dim colors(16) As Integer
                Dim colorIndex As Short
                For colorIndex = 0 To 15
                    If IsNumeric(values(colorIndex)) Then
                        colors(colorIndex) = values(colorIndex)
                    Else
                        colors(colorIndex) = 16777215
                    End If
                Next
                ' Only the first sixteen entries of colors are passed, one for each custom-colour
                ' slot of the dialog.
                ColorPicker.CustomColors = New Int32() {colors(0), colors(1), colors(2), colors(3), colors(4), colors(5), colors(6), colors(7), colors(8), colors(9), colors(10), colors(11), colors(12), colors(13), colors(14), colors(15)}
            End If
        Catch ex As Exception
            ' A parse error shows a message, but the dialog still opens with its existing custom
            ' colours.
            MsgBox(StringDecoder.DecodeString("", 59003) & Err.Description)
        End Try

        ColorPicker.AnyColor = True
        ColorPicker.Color = NameTextBox.ForeColor
        ColorPicker.ShowDialog()
        ' The ShowDialog result is not checked, so the colour is applied after Cancel too; Color
        ' then keeps the starting value set above, and nothing visibly changes.
        ForeColorSwatch.BackColor = ColorPicker.Color
        NameTextBox.ForeColor = ColorPicker.Color

        SaveButton.Enabled = True

        customColors = String.Empty
        Dim slot As Short
        For slot = 0 To 15
            ' Each slot value is followed by a decoded separator, and the resulting string is what
            ' the next picker call reads back.
            customColors = customColors & ColorPicker.CustomColors(slot) & StringDecoder.DecodeString("", 60849)
        Next
        settingsFile.WriteString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63674), customColors)

        settingsFile = Nothing
        Call ColorPicker.Dispose()
    End Sub

    ''' <summary>
    ''' Same steps as PickForeColor, applied to NameTextBox.BackColor and BackColorSwatch, and using
    ''' the same stored custom colours.
    ''' </summary>
    Private Sub PickBackColor(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackColorSwatch.Click
        Dim customColors As String
        Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        customColors = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63674), ""))

        Try
            If Len(customColors) > 0 Then
                Dim padded As String = customColors & StringDecoder.DecodeString("", 63260)
                Dim values() As String = padded.Split(CType(",", Char))
                Dim colors(16) As Integer
                Dim colorIndex As Short
                For colorIndex = 0 To 15
                    If IsNumeric(values(colorIndex)) Then
                        colors(colorIndex) = values(colorIndex)
                    Else
                        colors(colorIndex) = 16777215
                    End If
                Next
                ColorPicker.CustomColors = New Int32() {colors(0), colors(1), colors(2), colors(3), colors(4), colors(5), colors(6), colors(7), colors(8), colors(9), colors(10), colors(11), colors(12), colors(13), colors(14), colors(15)}
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 59003) & Err.Description)
        End Try

        ColorPicker.AnyColor = True
        ColorPicker.Color = NameTextBox.BackColor
        ColorPicker.ShowDialog()
        BackColorSwatch.BackColor = ColorPicker.Color
        NameTextBox.BackColor = ColorPicker.Color

        SaveButton.Enabled = True

        customColors = String.Empty
        Dim slot As Short
        For slot = 0 To 15
            customColors = customColors & ColorPicker.CustomColors(slot) & StringDecoder.DecodeString("", 60849)
        Next
        settingsFile.WriteString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63674), customColors)

        settingsFile = Nothing
        Call ColorPicker.Dispose()
    End Sub

    ''' <summary>
    ''' Same steps again for AccentColorSwatch alone: its own BackColor is the starting colour, and
    ''' no other control changes.
    ''' </summary>
    Private Sub PickAccentColor(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccentColorSwatch.Click
        Dim customColors As String
        Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        customColors = Convert.ToString(settingsFile.ReadString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63674), ""))

        Try
            If Len(customColors) > 0 Then
                Dim padded As String = customColors & StringDecoder.DecodeString("", 63260)
                Dim values() As String = padded.Split(CType(",", Char))
                Dim colors(16) As Integer
                Dim colorIndex As Short
                For colorIndex = 0 To 15
                    If IsNumeric(values(colorIndex)) Then
                        colors(colorIndex) = values(colorIndex)
                    Else
                        colors(colorIndex) = 16777215
                    End If
                Next
                ColorPicker.CustomColors = New Int32() {colors(0), colors(1), colors(2), colors(3), colors(4), colors(5), colors(6), colors(7), colors(8), colors(9), colors(10), colors(11), colors(12), colors(13), colors(14), colors(15)}
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 59003) & Err.Description)
        End Try

        ColorPicker.AnyColor = True
        ColorPicker.Color = AccentColorSwatch.BackColor
        ColorPicker.ShowDialog()
        AccentColorSwatch.BackColor = ColorPicker.Color
        SaveButton.Enabled = True

        customColors = String.Empty
        Dim slot As Short
        For slot = 0 To 15
            customColors = customColors & ColorPicker.CustomColors(slot) & StringDecoder.DecodeString("", 60849)
        Next
        settingsFile.WriteString(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 63674), customColors)

        settingsFile = Nothing
        Call ColorPicker.Dispose()
    End Sub

#End Region

End Class
