' Sets up and saves an options dialog. On load it fills an eleven-entry combo, loads the controls,
' and enables or disables settings groups from two application flags. It then fills a group combo
' from the global groups table. The group and calendar combos are each paired with a private list
' that holds the record ID at the same index as the shown name, so a selected index maps straight
' to an ID. Saving stores the settings, reloads texts and closes the form.
Imports JallaTo

Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents OutlookIncludeUserCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WeekendCodeBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondaryButton As System.Windows.Forms.Button
    Friend WithEvents SenderNameBox As System.Windows.Forms.TextBox
    Friend WithEvents OutlookUserLabel As System.Windows.Forms.Label
    Friend WithEvents OutlookQueueCheck As System.Windows.Forms.CheckBox
    Friend WithEvents WebSyncQueueCheck As System.Windows.Forms.CheckBox
    Friend WithEvents QueueGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ProxyDefaultCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DrawSeriesSingleCheck As System.Windows.Forms.CheckBox
    Friend WithEvents AutoStartCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ManualSyncCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WeekNumCustomPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents CustomizeButton As System.Windows.Forms.Button
    Friend WithEvents EmailAskCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EmailAskLabel As System.Windows.Forms.Label
    Friend WithEvents StartTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents EndTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents ResourceOptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HideEmptyGroupsCheck As System.Windows.Forms.CheckBox
    Friend WithEvents HideEmptyResourcesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents MonthStartLabel As System.Windows.Forms.Label
    Friend WithEvents MonthStartDayCombo As System.Windows.Forms.ComboBox
    Friend WithEvents EventRemindersDismissCheck As System.Windows.Forms.CheckBox

    Friend WithEvents FilterIntervalKeyPress As System.Windows.Forms.GroupBox

    Private Sub PopulateOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FirstComboBox2.Items.Clear()
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 57739))
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 59429))
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 63175))
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 57709))
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 62419))
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 58763))
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 61777))
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 60915))
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 58261))
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 58437))
        FirstComboBox2.Items.Add(StringDecoder.DecodeString("", 61653))
        ' Index 4 selects the fifth of the eleven entries just added.
        FirstComboBox2.SelectedIndex = 4
        Call LoadControls()

        ' Most groups are editable only while AppSettings.IsReloading is true; the two below
        ' follow IsSaving instead.
        SecondGroupBox2.Enabled = AppSettings.IsReloading
        SecondGroup2.Enabled = AppSettings.IsReloading
        ThirdGroup2.Enabled = AppSettings.IsReloading
        FilterIntervalKeyPress.Enabled = AppSettings.IsReloading
        FourthGroupBox2.Enabled = AppSettings.IsReloading
        SeventhGroup.Enabled = AppSettings.IsReloading
        SeventhGroupBox.Enabled = AppSettings.IsReloading
        EighthGroupBox.Enabled = AppSettings.IsReloading
        GeneralGroup.Enabled = AppSettings.IsReloading
        FifthGroup.Enabled = AppSettings.IsReloading
        ThirdGroupBox.Enabled = AppSettings.IsReloading
        FourthGroupBox.Enabled = AppSettings.IsReloading
        FifthGroupBox.Enabled = AppSettings.IsReloading
        SixthGroupBox2.Enabled = AppSettings.IsReloading

        EighthGroup.Enabled = AppSettings.IsSaving
        SixthGroupBox.Enabled = AppSettings.IsSaving

        LoadGroupList()

        ' Guarantees at least one page by adding AdvancedTab when the tab control is empty.
        If MainTabControl.TabCount = 0 Then
            MainTabControl.TabPages.Add(AdvancedTab)
        End If

        ' open all nodes
        NavigationTree.Nodes(0).Expand()
        ' Nodes(0) must exist here, or indexing the tree throws on load.
        NavigationTree.SelectedNode = NavigationTree.Nodes(0)

    End Sub

    Private Sub SaveAndClose(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrimaryButton.Click

        ' SelectedIds is set before SaveSettings, and LoadTexts runs only after the save.
        AppSettings.SelectedIds = "User Settings"
        SaveSettings()
        AppSettings.LoadTexts()

        Me.Close()

    End Sub

    Private Sub LoadGroupList()
        Dim cmbGroupIndex As Integer

        Try
            ' The flag stays true for the whole fill. It is cleared after the Try block, so it
            ' resets even when populating fails.
            Me._isInitialized = True
            Dim strSelectedGroupId As String = AppSettings.SettingValue(StringDecoder.DecodeString("", 63339))

            ThemeComboBox.Items.Clear()
            _pendingItems.Clear()

            Dim drRow As DataRow
            ' An empty filter returns every group row, sorted by its Order column.
            Dim dtGroups As DataRow() = modSQL.Global_DataTable_Groups.Select("", "Order ASC")

            For Each drRow In dtGroups

                ThemeComboBox.Items.Add(CStr(drRow("Name")))
                ' _pendingItems is kept parallel to ThemeComboBox.Items, so index i of the combo
                ' names the group whose ID is _pendingItems(i).
                _pendingItems.Add(CStr(drRow("ID")))

                If strSelectedGroupId = CStr(drRow("ID")) Then
                    ' If IDs repeat, the last match wins. Example: IDs "5","9","12" with a saved
                    ' ID of "9" give index 1.
                    cmbGroupIndex = _pendingItems.Count - 1
                End If

            Next

            If ThemeComboBox.Items.Count > 0 Then
                ThemeComboBox.SelectedIndex = 0
            End If

            ' cmbGroupIndex starts at 0, so a match on the first row and no match at all both
            ' leave the first item, set just above, selected.
            If cmbGroupIndex > 0 Then
                ThemeComboBox.SelectedIndex = cmbGroupIndex
            End If

        Catch Error1 As Exception
            MsgBox("Error occurred while populating the task drop down." & Err.Description)
        End Try

        _isInitialized = False

    End Sub

    Private Sub LoadCalendarList()
        Dim oldCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try
            FifthComboBox.Items.Clear()
            _cachedItems.Clear()

            ' The two leading entries are placeholders, a label and a blank, each paired with ID
            ' 0. Real calendar rows therefore start at combo index 2.
            _cachedItems.Add(0)
            FifthComboBox.Items.Add(StringDecoder.DecodeString("", 62476))
            _cachedItems.Add(0)
            FifthComboBox.Items.Add("")

            Dim strSQL As String = StringDecoder.DecodeString("", 62576)
            Dim dsData As DataSet = Nothing
            Dim drDataRow As DataRow

            ' Select() with no filter returns every row of the first table from the query. Each ID
            ' is stored at the same index as its name in FifthComboBox.
            For Each drDataRow In modSQL.SQL_Read_DataSet(strSQL, dsData, False, False, False, False).Tables(0).Select()
                _cachedItems.Add(drDataRow("ID"))
                FifthComboBox.Items.Add(drDataRow("Name"))
            Next

        Catch Error1 As Exception
            MsgBox(StringDecoder.DecodeString("", 60727) & Err.Description)
        End Try

        ' Runs after the Catch, so the previous cursor comes back even when loading fails.
        System.Windows.Forms.Cursor.Current = oldCursor

    End Sub
End Class
