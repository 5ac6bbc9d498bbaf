' Fills a search form's lists and grid columns, chooses which tab is usable, and saves window
' geometry when the form closes. PopulateForm fills the combo boxes with decoded text, often
' passed through AppSettings.FormatText. It runs the column-building helpers in a fixed order and
' resets the filters. It then uses the negative code held in _selectedId to enable and select
' exactly one tab. The closing handler writes window state, size, position and a checkbox flag to
' an INI file, and asks a Yes/No/Cancel question that can keep the form open when _selectedId is
' negative. CheckCodeFormat compares the first two characters of AppSettings.Comment with one
' decoded character.
Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

#Region "Class level variables"

    ''' <summary>
    ''' Declared WithEvents, so its events can be wired to handlers through Handles clauses.
    ''' </summary>
    Friend WithEvents cmdExpSearch As System.Windows.Forms.Button
#End Region

#Region "Form setup"
    ''' <summary>
    ''' refreshState reaches RefreshTabState only when _selectedId matches one of the tab codes
    ''' below. closeAfterSave is only recorded here.
    ''' </summary>
    Public Sub PopulateForm(ByVal refreshState As Boolean, Optional ByVal closeAfterSave As Boolean = False)
        _closeAfterSave = closeAfterSave
        CheckCodeFormat()
        'load defaults
        FilterComboBox2.Items.Clear()
        ' Items in FilterComboBox2 are paired one to one with entries in _eventRows, so combo
        ' index i corresponds to list index i.
        FilterComboBox2.Items.Add(StringDecoder.DecodeString("", 60391))
        _eventRows.Add(0)
        ' ItemComboBox and _itemValues follow the same pairing, with one entry each here.
        ItemComboBox.Items.Clear()
        ItemComboBox.Items.Add(StringDecoder.DecodeString("", 60391))
        _itemValues.Add(0)
        ' Both the combo and _eventRows are emptied together so the rebuilt pairs start again at
        ' index 0 and stay aligned.
        FilterComboBox2.Items.Clear()
        _eventRows.Clear()
        FilterComboBox2.Items.Add(StringDecoder.DecodeString("", 60391))
        _eventRows.Add(StringDecoder.DecodeString("", 60944))
        FilterComboBox2.Items.Add(StringDecoder.DecodeString("", 58176))
        _eventRows.Add(StringDecoder.DecodeString("", 60944))
        FilterComboBox2.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59093), StringDecoder.DecodeString("", 61170), "", "", "") & "")
        _eventRows.Add(StringDecoder.DecodeString("", 60944))
        FilterComboBox2.Items.Add(StringDecoder.DecodeString("", 60961))
        _eventRows.Add(StringDecoder.DecodeString("", 60944))
        FilterComboBox2.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 60226), StringDecoder.DecodeString("", 61857), "", "", "") & "")
        _eventRows.Add(StringDecoder.DecodeString("", 60944))
        FilterComboBox2.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 59890), StringDecoder.DecodeString("", 63717), "", "", "") & "")
        _eventRows.Add(StringDecoder.DecodeString("", 60944))
        FilterComboBox2.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 62090), StringDecoder.DecodeString("", 62768), "", "", "") & "")
        _eventRows.Add(StringDecoder.DecodeString("", 60944))
        FilterComboBox2.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 62254), StringDecoder.DecodeString("", 62142), "", "", "") & "")
        _eventRows.Add(StringDecoder.DecodeString("", 60944))
        FilterComboBox2.Items.Add(StringDecoder.DecodeString("", 61940) & AppSettings.FormatText(StringDecoder.DecodeString("", 61244), StringDecoder.DecodeString("", 58508), "", "", "") & "")
        _eventRows.Add(StringDecoder.DecodeString("", 60944))
        ' The column helpers run in this sequence, with LoadColumnLayout between
        ' BuildResultColumns3 and BuildResultColumns2. ApplyColumnWidths and ConfigureColumns run
        ' only after every build step.
        BuildResultColumns3()
        LoadColumnLayout()
        BuildResultColumns2()
        ' Now includes the time of day, so the value is exactly seven days ahead. For example,
        ' Monday at 10:00 becomes the following Monday at 10:00.
        DatePicker.Value = DateAdd(DateInterval.Day, 7, Now)
        BuildSearchColumns()
        BuildColumns()
        BuildResultColumns()
        ApplyColumnWidths()
        ConfigureColumns()
        ' CategoryBox receives 22 entries, each built by FormatText from a pair of decoded
        ' strings.
        With CategoryBox.Items
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 63113), StringDecoder.DecodeString("", 59729), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 59966), StringDecoder.DecodeString("", 61618), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61864), StringDecoder.DecodeString("", 63446), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61925), StringDecoder.DecodeString("", 58909), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58278), StringDecoder.DecodeString("", 61173), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 62409), StringDecoder.DecodeString("", 58903), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 63684), StringDecoder.DecodeString("", 61014), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61443), StringDecoder.DecodeString("", 58862), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61305), StringDecoder.DecodeString("", 62607), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 60756), StringDecoder.DecodeString("", 62426), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58047), StringDecoder.DecodeString("", 63109), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61493), StringDecoder.DecodeString("", 60090), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 63468), StringDecoder.DecodeString("", 63393), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58669), StringDecoder.DecodeString("", 63303), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 57952), StringDecoder.DecodeString("", 62744), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58307), StringDecoder.DecodeString("", 62507), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 63267), StringDecoder.DecodeString("", 58748), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 62553), StringDecoder.DecodeString("", 63065), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58111), StringDecoder.DecodeString("", 60373), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58797), StringDecoder.DecodeString("", 60988), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61033), StringDecoder.DecodeString("", 62193), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 60260), StringDecoder.DecodeString("", 63539), "", "", ""))
        End With
        ' Selecting index 0 relies on the list above being non-empty; it shows the first entry.
        CategoryBox.SelectedIndex = 0
        ' DetailBox is only cleared here and starts empty.
        With DetailBox.Items
            .Clear()
        End With
        ' DistrictCombo receives the same 22 argument pairs as CategoryBox, in the same order, so
        ' both lists show identical text.
        With DistrictCombo.Items
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 63113), StringDecoder.DecodeString("", 59729), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 59966), StringDecoder.DecodeString("", 61618), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61864), StringDecoder.DecodeString("", 63446), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61925), StringDecoder.DecodeString("", 58909), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58278), StringDecoder.DecodeString("", 61173), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 62409), StringDecoder.DecodeString("", 58903), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 63684), StringDecoder.DecodeString("", 61014), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61443), StringDecoder.DecodeString("", 58862), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61305), StringDecoder.DecodeString("", 62607), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 60756), StringDecoder.DecodeString("", 62426), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58047), StringDecoder.DecodeString("", 63109), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61493), StringDecoder.DecodeString("", 60090), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 63468), StringDecoder.DecodeString("", 63393), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58669), StringDecoder.DecodeString("", 63303), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 57952), StringDecoder.DecodeString("", 62744), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58307), StringDecoder.DecodeString("", 62507), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 63267), StringDecoder.DecodeString("", 58748), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 62553), StringDecoder.DecodeString("", 63065), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58111), StringDecoder.DecodeString("", 60373), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 58797), StringDecoder.DecodeString("", 60988), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 61033), StringDecoder.DecodeString("", 62193), "", "", ""))
            .Add(AppSettings.FormatText(StringDecoder.DecodeString("", 60260), StringDecoder.DecodeString("", 63539), "", "", ""))
        End With
        DistrictCombo.SelectedIndex = 0
        ' GroupCombo is only cleared and starts empty.
        With GroupCombo.Items
            .Clear()
        End With
        ' LanguageComboBox gets two entries, and the first is preselected.
        With LanguageComboBox.Items
            .Add(StringDecoder.DecodeString("", 61390))
            .Add(StringDecoder.DecodeString("", 60687))
        End With
        LanguageComboBox.SelectedIndex = 0
        ' DetailCombo likewise gets two entries with the first preselected.
        With DetailCombo.Items
            .Add(StringDecoder.DecodeString("", 58996))
            .Add(StringDecoder.DecodeString("", 61405))
        End With
        DetailCombo.SelectedIndex = 0
        ' CategoryCombo gets seven entries; index 4 used for code -7 below is the fifth of them.
        With CategoryCombo.Items
            .Add(StringDecoder.DecodeString("", 63175))
            .Add(StringDecoder.DecodeString("", 62368))
            .Add(StringDecoder.DecodeString("", 58822))
            .Add(StringDecoder.DecodeString("", 62577))
            .Add(StringDecoder.DecodeString("", 60359))
            .Add(StringDecoder.DecodeString("", 58669))
            .Add(StringDecoder.DecodeString("", 62857))
        End With
        ' The stored choice is read through AppSettings.IniValue and assigned as text rather than
        ' as an index.
        CategoryCombo.Text = AppSettings.IniValue(StringDecoder.DecodeString("", 58822), StringDecoder.DecodeString("", 60587))
        ' An empty stored value falls back to the same decoded text as the first entry added to
        ' the list.
        If CategoryCombo.Text = "" Then CategoryCombo.Text = StringDecoder.DecodeString("", 63175)
        ' The four reset calls run only after every list above has been filled.
        ResetFilters2()
        PopulateFieldLists()
        ResetSearchFilters()
        ResetFilters()
        ' Any negative code first disables all seven tab pages; the chain below then re-enables at
        ' most one of them.
        If _selectedId < 0 Then
            SearchTab.Enabled = False
            AdvancedTab.Enabled = False
            LogTab.Enabled = False
            ResultsTab.Enabled = False
            FifthTab.Enabled = False
            DetailsTab.Enabled = False
            DetailsTabPage.Enabled = False
        End If
        ' The code-to-tab mapping is -2 to index 0, -1 to 1, -3 to 2, -5 to 4, -6 to 5 and -7 to
        ' 6. A negative value outside these, such as -4, matches no branch, so every tab stays
        ' disabled and RefreshTabState is not called. LogTab is not re-enabled in any branch.
        If _selectedId = -2 Then
            SearchTab.Enabled = True
            MainTabs.SelectedIndex = 0
            RefreshTabState(refreshState)
        ElseIf _selectedId = -1 Then
            AdvancedTab.Enabled = True
            MainTabs.SelectedIndex = 1
            RefreshTabState(refreshState)
        ElseIf _selectedId = -3 Then
            DetailsTab.Enabled = True
            MainTabs.SelectedIndex = 2
            RefreshTabState(refreshState)
        ElseIf _selectedId = -5 Then
            ResultsTab.Enabled = True
            MainTabs.SelectedIndex = 4
            RefreshTabState(refreshState)
        ElseIf _selectedId = -6 Then
            FifthTab.Enabled = True
            MainTabs.SelectedIndex = 5
            RefreshTabState(refreshState)
        ElseIf _selectedId = -7 Then
            DetailsTabPage.Enabled = True
            MainTabs.SelectedIndex = 6
            ' This overrides the category text set from the INI value above.
            CategoryCombo.SelectedIndex = 4
            RefreshTabState(refreshState)
        End If
        ' For negative codes, six action buttons are disabled. A non-negative _selectedId leaves
        ' both the tabs and these buttons untouched by this method.
        If _selectedId < 0 Then
            ButtonExport.Enabled = False
            ButtonPrint.Enabled = False
            ButtonRefresh.Enabled = False
            ApplyButton.Enabled = False
            ButtonCopy.Enabled = False
            ActionButton2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Closing runs before the form closes, and setting e.Cancel on its CancelEventArgs keeps the
    ''' form open.
    ''' </summary>
    Private Sub SaveWindowStateOnClose(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The file name is appended directly to AppSettings.AppDataDirectory, with no separator
        ' added here.
        Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        With settingsFile
            ' All six values go into the same decoded section. Convert.ToString on WindowState
            ' yields the enum name, such as "Maximized".
            .WriteString(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 58358), Convert.ToString(WindowState))
            .WriteString(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 61194), Convert.ToString(Width))
            .WriteString(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 62680), Convert.ToString(Height))
            .WriteString(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 59431), Convert.ToString(Top))
            .WriteString(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 62728), Convert.ToString(Left))
            ' The checkbox is stored through AppSettings.BoolToShort rather than as True or False
            ' text.
            .WriteString(StringDecoder.DecodeString("", 63049), StringDecoder.DecodeString("", 57383), Convert.ToString(AppSettings.BoolToShort(ConfirmCheckBox.Checked)))
        End With
        ' Only the local reference is dropped.
        settingsFile = Nothing
        ' The settings above are written before this prompt, so they are saved even when the close
        ' is later cancelled. Because And evaluates both sides, _isBusy is always read.
        If _selectedId < 0 And Not _isBusy Then
            ' Tracing the answers: Cancel sets e.Cancel and exits, and Yes also sets e.Cancel, so
            ' in both cases the form stays open. No resets _selectedId and lets the close proceed.
            Dim answer As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62067), StringDecoder.DecodeString("", 59521), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If answer = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
            If answer = Windows.Forms.DialogResult.Yes Then
                e.Cancel = True
            Else
                ' Assigning Nothing gives the type's default value, which is 0 if _selectedId is
                ' numeric, as the comparisons with negative codes imply.
                _selectedId = Nothing
            End If
        End If
    End Sub
#End Region

#Region "Functions"

    ''' <summary>
    ''' Both flags start from AppSettings.CacheReady and can only be raised to True here. Len
    ''' returns 0 for a Nothing string, so a missing Comment skips both Substring calls.
    ''' </summary>
    Private Sub CheckCodeFormat()
        Dim firstMatch, secondMatch, longEnough As Boolean
        firstMatch = AppSettings.CacheReady
        ' The length test needs more than three characters: a four-character Comment is checked,
        ' while a three-character one is not.
        longEnough = Len(AppSettings.Comment) > 3
        If longEnough Then
            If AppSettings.Comment.Substring(0, 1) = StringDecoder.DecodeString("", 57356) Then firstMatch = True
        End If
        secondMatch = AppSettings.CacheReady
        If Len(AppSettings.Comment) > 3 Then
            ' longEnough is reused here to hold whether the second character matches.
            longEnough = AppSettings.Comment.Substring(1, 1) = StringDecoder.DecodeString("", 57356)
            If longEnough Then secondMatch = True
        End If
    End Sub

#End Region

End Class
