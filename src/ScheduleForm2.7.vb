' Controls which parts of the schedule form are enabled from permission flags, runs the close
' sequence with its save prompt and layout saving, and does per-tab work when the user switches
' tabs. ApplyFieldRestrictions and the tab handler both read AppSettings.Comment as a string of
' flags by position, where Chr(0) at a position turns the matching controls off. Closing checks
' SaveButton.Enabled for unsaved work and may save or cancel the close. When it goes ahead, it may
' call modSQL.SQL_Write_DataSet and then stores the window geometry in schedules.ini. Switching
' tabs loads the selected tab's data, may show a TipDialog, then reapplies button states once
' _formReady is set.
Imports System.IO
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits Form

    ''' <summary>
    ''' WithEvents lets the Handles clauses and the tab handler below reach these controls;
    ''' PasteMenuItem is switched on and off by the permission flags.
    ''' </summary>
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Friend WithEvents ViewCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupTree As System.Windows.Forms.TreeView

    Private Sub ApplyFieldRestrictions()
        Try
            'permissions
            If Len(AppSettings.Comment) > 0 Then
                ' The appended Chr(2) is not Chr(0), so it reads as allowed. A 24-character flag
                ' string becomes 25 long, and position 24 then keeps DescriptionTextBox2 enabled.
                AppSettings.Comment = AppSettings.Comment & Chr(2)

                ' Each position holds one flag and only Chr(0) disables. A string shorter than the
                ' position read makes Substring throw, and the Catch reports it; checks already
                ' applied stay in effect.
                If AppSettings.Comment.Substring(4, 1) = Chr(0) Then AllDayCheck.Enabled = False

                If AppSettings.Comment.Substring(5, 1) = Chr(0) Then
                    StartDatePicker.Enabled = False
                    EndDatePicker.Enabled = False
                    StartTimePicker.Enabled = False
                    EndTimePicker.Enabled = False
                    FilterTextBox.Enabled = False
                    CategoryComboBox.Enabled = False
                End If

                If AppSettings.Comment.Substring(6, 1) = Chr(0) Then TypeComboBox.Enabled = False

                ' Or evaluates both sides, so position 24 is always read here, and either flag
                ' being Chr(0) disables the description box.
                If AppSettings.Comment.Substring(7, 1) = Chr(0) Or AppSettings.Comment.Substring(24, 1) = Chr(0) Then DescriptionTextBox2.Enabled = False

                If AppSettings.Comment.Substring(8, 1) = Chr(0) Then SortCombo.Enabled = False

                If AppSettings.Comment.Substring(9, 1) = Chr(0) Then CategoryComboBox2.Enabled = False

                If AppSettings.Comment.Substring(10, 1) = Chr(0) Then FolderCombo.Enabled = False

                If AppSettings.Comment.Substring(11, 1) = Chr(0) Then HeaderGroup.Enabled = False

                If AppSettings.Comment.Substring(12, 1) = Chr(0) Then DateGroup.Enabled = False

                If AppSettings.Comment.Substring(13, 1) = Chr(0) Then ActionsGroup.Enabled = False

                If AppSettings.Comment.Substring(16, 1) = Chr(0) Then ContactGroup.Enabled = False

                If AppSettings.Comment.Substring(18, 1) = Chr(0) Then AttachmentGroup.Enabled = False

                If AppSettings.Comment.Substring(19, 1) = Chr(0) Then
                    FilterGroupBox.Enabled = False
                End If

                If AppSettings.Comment.Substring(20, 1) = Chr(0) Then
                    AddressGroup.Enabled = False
                    InputGroup.Enabled = False
                End If

            End If

        Catch ex As Exception
            ' Inside Catch the Err object carries the caught exception's message.
            MsgBox("Error in loadview :" & Err.Description())
        End Try
    End Sub

    ''' <summary>
    ''' Handles the cancellable Closing event. Setting e.Cancel keeps the form open and exits before
    ''' the layout is saved, so geometry is only stored when the close goes ahead.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'autosave when closing
        If SaveButton.Enabled Then
            Dim result As System.Windows.Forms.DialogResult

            ' With Auto_Save set to Y the prompt is skipped and the Yes branch runs. A No answer
            ' falls through without saving and discards the edits.
            If AppSettings.IniValue("resources", "Auto_Save") = "Y" Then
                'auto save without asking
                result = System.Windows.Forms.DialogResult.Yes
            Else
                result = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 61793), StringDecoder.DecodeString("", 63496), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            End If

            If result = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            ElseIf result = Windows.Forms.DialogResult.Yes Then
                SaveSchedule(False, False, False, False, False, False)      'save it if yes to prompt. no will cancel any changes since the last save
                ' If _isPendingSave is still False after the save call, auto-save mode asks a
                ' Yes/No question where No keeps the form open. Without auto-save the close is
                ' always cancelled here.
                If Not _isPendingSave Then
                    If AppSettings.IniValue("resources", "Auto_Save") = "Y" Then
                        result = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 60007), StringDecoder.DecodeString("", 60898), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Error)   'Prompt for Save (Y/N)
                        If result = Windows.Forms.DialogResult.No Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    Else
                        e.Cancel = True
                        Exit Sub

                    End If
                End If

            End If
        End If

        ' When _hasChanges is False, a statement built from DisplayPage, the machine name and
        ' IdTextBox.Text is passed to modSQL.SQL_Write_DataSet.
        If Not _hasChanges Then
            modSQL.SQL_Write_DataSet("", StringDecoder.DecodeString("", 57627) & CStr(AppSettings.DisplayPage) & StringDecoder.DecodeString("", 61940) & System.Environment.MachineName & StringDecoder.DecodeString("", 61665) & IdTextBox.Text & "", Nothing, Nothing, False)
        End If

        ' The Window section holds the state, size, position and three splitter distances that the
        ' form can restore on its next start.
        Dim ini As New IniFile(AppSettings.AppDataDirectory & "\schedules.ini")

        ini.WriteString("Window", "WinState", Convert.ToString(WindowState))
        ini.WriteString("Window", "WinWidth", Convert.ToString(Width))
        ini.WriteString("Window", "WinHeight", Convert.ToString(Height))
        ini.WriteString("Window", "WinTop", Convert.ToString(Top))
        ini.WriteString("Window", "WinLeft", Convert.ToString(Left))
        ini.WriteString("Window", "WinSplit1", Convert.ToString(MainSplitter.SplitterDistance))
        ini.WriteString("Window", "WinSplit2", Convert.ToString(DetailSplitter.SplitterDistance))
        ini.WriteString("Window", "WinSplit3", Convert.ToString(BottomSplit.SplitterDistance))
        ini = Nothing
    End Sub

    ''' <summary>
    ''' Dispatches on the newly selected tab index. Index 0 and indexes above 6 get no tab-specific
    ''' work, but still reach the button update at the end.
    ''' </summary>
    Private Sub HandleTabSelected(ByVal sender As Object, ByVal e As EventArgs) Handles MainTabs.SelectedIndexChanged
        Dim reader As System.IO.StreamReader
        If _isDirty2 Then
            GroupTree.CollapseAll()
        End If

        If MainTabs.SelectedIndex = 1 Then
            ' These only ever set Checked to True; a value other than Y leaves the menu item as it
            ' was.
            If AppSettings.IniValue(StringDecoder.DecodeString("", 61566), StringDecoder.DecodeString("", 58441)) = "Y" Then EditMenuItem2.Checked = True
            If AppSettings.IniValue(StringDecoder.DecodeString("", 61566), StringDecoder.DecodeString("", 58947)) = "Y" Then SaveMenuItem3.Checked = True
            If AppSettings.IniValue(StringDecoder.DecodeString("", 61566), StringDecoder.DecodeString("", 60764)) = "Y" Then ClearMenuItem2.Checked = True

            ' _notesText loads only once. If Holiday.ini is missing it gets a header plus the
            ' path, so its length is non-zero and later visits skip the file check.
            If Len(_notesText) = 0 Then
                If File.Exists(AppSettings.SourceFolder & "Holiday.ini") Then
                    reader = File.OpenText(AppSettings.SourceFolder & "Holiday.ini")
                    _notesText = reader.ReadToEnd
                    reader.Dispose()
                Else
                    _notesText = "[Brits Holidays]" & AppSettings.SourceFolder & "Holiday.ini"
                End If
            End If

            LoadGroups(False)

            If Len(_sourceText) > 3 And Not AppSettings.IsLocked Then
                Dim tip As New TipDialog
                ' The dialog shows only when LoadEntry returns more than 0, and it is disposed in
                ' either case.
                If tip.LoadEntry(1, "", "") > 0 Then
                    tip.ShowDialog()
                End If

                tip.Dispose()
            End If

        ElseIf MainTabs.SelectedIndex = 2 Then
            RefreshGrid()

        ElseIf MainTabs.SelectedIndex = 3 Then
            RefreshHours(True)

            ' Tip 7 needs at least one grid row after RefreshHours has run.
            If Not AppSettings.IsLocked And EntriesGrid.RowCount > 0 Then
                Dim tip As New TipDialog
                If tip.LoadEntry(7, "", "") > 0 Then
                    tip.ShowDialog()
                End If

                tip.Dispose()
            End If

        ElseIf MainTabs.SelectedIndex = 4 Then
            If Not AppSettings.IsLocked Then
                Dim tip As New TipDialog
                If tip.LoadEntry(9, "", "") > 0 Then
                    tip.ShowDialog()
                End If

                tip.Dispose()
            End If

        ElseIf MainTabs.SelectedIndex = 5 Then
            ' The history tree is shown before it is rebuilt.
            ShowHistoryTree()
            RebuildTree()

        ElseIf MainTabs.SelectedIndex = 6 Then
            LoadScheduleGrid()

        End If

        ' Buttons are first re-enabled unless _buttonsLocked, then turned off again by flags. Len
        ' above 3 keeps positions 0 to 2 in range.
        If _formReady Then
            If Not _buttonsLocked Then
                ApplyButton3.Enabled = True
                EditButton.Enabled = True
                ContextDeleteItem.Enabled = True
                ContextEditItem.Enabled = True
                PasteMenuItem.Enabled = True
            End If

            If Len(AppSettings.Comment) > 3 Then
                If AppSettings.Comment.Substring(2, 1) = Chr(0) Then
                    ApplyButton3.Enabled = False
                End If

                ' Edit is disabled only when both position 0 and position 1 are Chr(0); Chr(0) at
                ' position 0 alone leaves it on but disables delete, edit and paste in the context
                ' menu.
                If AppSettings.Comment.Substring(0, 1) = Chr(0) And AppSettings.Comment.Substring(1, 1) = Chr(0) Then
                    EditButton.Enabled = False
                End If

                If AppSettings.Comment.Substring(0, 1) = Chr(0) Then
                    ContextDeleteItem.Enabled = False
                    ContextEditItem.Enabled = False
                    PasteMenuItem.Enabled = False
                End If
            End If

            ' SaveMenuItem2 is enabled whenever the form is ready, whatever the flags say.
            SaveMenuItem2.Enabled = True

        End If

    End Sub


    ''' <summary>
    ''' Tab headers are owner-drawn with the image at the same index in IconList, placed at the
    ''' top-left of the tab bounds. An index of -1 means there is no item to draw.
    ''' </summary>
    Private Sub DrawTabIcon(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles MainTabs.DrawItem
        If Not e.Index = -1 Then
            e.Graphics.DrawImage(Me.IconList.Images(e.Index), e.Bounds.Left, e.Bounds.Top)
        End If
    End Sub



End Class
