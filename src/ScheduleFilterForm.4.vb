' Reads and writes a line-based filter file that fills the shared modSQL.FilterResourceList and
' FilterEventList, and keeps the form's controls in step with those lists. LoadFile empties both
' lists, parses the file section by section, then refreshes the trees and calls BuildFilterSql.
' SaveFile writes the lists back in the layout LoadFile expects, so a saved file can be read back.
' ShowSaveDialog picks a path for SaveFile, the BrowseButton handler adds marker entries from the
' checked menu items and may save automatically, and the FileMenuItem handler switches the event
' filter between tree selection and one SQL entry held in AppSettings.CurrentSql.
Imports Microsoft.VisualBasic
Imports JallaTo

Partial Public Class ScheduleFilterForm
    Inherits System.Windows.Forms.Form

    Private _currentFilterKey As String = ""
    Private _currentFilterTitle As String = ""

    Public Sub New()
        InitializeComponent()
        ApplyLocalization()
    End Sub

    ''' <summary>
    ''' skipRemember = True stores an empty AppSettings.DataFilePath instead of filePath.
    ''' </summary>
    Public Sub LoadFile(ByVal filePath As String, Optional ByVal silent As Boolean = False, Optional ByVal skipRemember As Boolean = False)
        'filePath = Full path of the filter file to open.
        'silent = Don't show messages

        Call modSQL.FilterResourceList.Clear()
        Call modSQL.FilterEventList.Clear()
        ' Rebuilding the SQL before the empty-path check means a call with an empty filePath
        ' leaves no filter active.
        Call Me.BuildFilterSql()

        If filePath = "" Then Exit Sub

        _isLoading = True

        Call modSQL.FilterResourceList.Clear()
        Call modSQL.FilterEventList.Clear()

        If skipRemember = False Then AppSettings.DataFilePath = filePath Else AppSettings.DataFilePath = ""

        'Only show an error message if file does not exist and silent = False
        If IO.File.Exists(filePath) = False Then
            If silent = False Then Call MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58993), _
                                           StringDecoder.DecodeString("", 63543), _
                                           "", "", ""), MsgBoxStyle.Exclamation)
            Call Me.BuildFilterSql()
            Exit Sub
        End If
        Dim section As String       'current section
        Dim line As String          'temporary holder for what is read from the filter file
        Dim reader As IO.StreamReader

        section = ""

        reader = IO.File.OpenText(filePath)

        ' Each line is tested against the markers in order, and a line containing a marker is
        ' never taken as an ID. Other lines are kept only when numeric and only while the current
        ' section is the resource or event section. For example, the resource marker followed by
        ' 12 and then x adds only 12 to FilterResourceList.
        Do Until reader.Peek = -1

            line = reader.ReadLine

            If line.Contains(StringDecoder.DecodeString("", 62871)) Then
                section = StringDecoder.DecodeString("", 62871)
            ElseIf line.Contains(StringDecoder.DecodeString("", 62039)) THEN
                section = StringDecoder.DecodeString("", 62039)
            ElseIf line.Contains(StringDecoder.DecodeString("", 62856)) THEN
                    ' The line straight after this marker is taken whole as the SQL text, so it is
                    ' never tested against the markers or stored as an ID. The current section
                    ' does not change.
                    Call modSQL.FilterEventList.Add(StringDecoder.DecodeString("", 62856))
                    line = reader.ReadLine
                    AppSettings.CurrentSql = line
            ElseIf line.Contains(StringDecoder.DecodeString("", 59777))
                ' These two markers are flags and are stored in the event list as themselves.
                Call modSQL.FilterEventList.Add(StringDecoder.DecodeString("", 59777))
            ElseIf line.Contains(StringDecoder.DecodeString("", 59821))
                Call modSQL.FilterEventList.Add(StringDecoder.DecodeString("", 59821))
            Else
                If section = StringDecoder.DecodeString("", 62871) Then
                    'Add selected resource ID to modSQL.FilterResourceList if it is numeric
                    If IsNumeric(line.ToString) = True Then Call modSQL.FilterResourceList.Add(line.ToString)
                ElseIf section = StringDecoder.DecodeString("", 62039) THEN
                        'Add selected ID to modSQL.FilterEventList if it is numeric
                        If IsNumeric(line.ToString) = True Then Call modSQL.FilterEventList.Add(line.ToString)
                    End If
            End If
        Loop

        reader.Close()
        _isLoading = False
        'Update tree view if it is visible
        If Me.Visible = True THEN Call Me.PopulateTrees()
        Call Me.CollapseResourceTree()
        Call Me.CollapseEventTree()
        Call Me.BuildFilterSql()

        ' An empty section means no section marker was found in the file, and this message is
        ' shown even when silent is True.
        If Len(section) = 0 Then
            Call MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 62665), _
                            StringDecoder.DecodeString("", 60490), _
                            "", "", ""), MsgBoxStyle.Exclamation)

            Exit Sub
        ElseIf silent = False Then
            Call MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60877), _
                             StringDecoder.DecodeString("", 58753), _
                             "", "", ""), MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub ShowSaveDialog()
        ' The initial directory is overwritten in turn by the folder of ConfigValues(1), then the
        ' app data folder when SQL Server is in use, then a stored setting path when another
        ' setting matches and that path is not empty. The last rule that applies wins.
        SaveDialog.FileName = AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 61940)

        SaveDialog.InitialDirectory = IO.Path.GetDirectoryName(AppSettings.ConfigValues(1))
        If modSQL.Using_SQL_Server = True Then SaveDialog.InitialDirectory = AppSettings.AppDataDirectory
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 57716)) = StringDecoder.DecodeString("", 61084) AndAlso AppSettings.SettingValue(StringDecoder.DecodeString("", 61520)) <> "" THEN SaveDialog.InitialDirectory = AppSettings.SettingValue(StringDecoder.DecodeString("", 61520))

        SaveDialog.Title = StringDecoder.DecodeString("", 58571)
        SaveDialog.Filter = StringDecoder.DecodeString("", 59636)
        SaveDialog.CheckFileExists = False

        Dim result As DialogResult

        result = SaveDialog.ShowDialog
        If result = DialogResult.OK Then
            ' Cancelling, or an empty file name, saves nothing.
            If SaveDialog.FileName = "" Then Exit Sub
            Call Me.SaveFile(SaveDialog.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Writes the resource marker and each resource ID, then the event marker. When the event list
    ''' holds the SQL marker, only that marker and CurrentSql are written, so any other event
    ''' entries are left out. This matches LoadFile, which reads the line after that marker as SQL.
    ''' </summary>
    Public Sub SaveFile(ByVal filePath As String, Optional ByVal silent As Boolean = False, Optional ByVal skipRemember As Boolean = False)
        Dim resourceIndex As Integer
        Dim eventIndex As Integer


        Dim writer As IO.StreamWriter
        Try
            writer = IO.File.CreateText(filePath)

            'SAVE FILTERS
            writer.WriteLine(StringDecoder.DecodeString("", 62871))
            For resourceIndex = 0 To modSQL.FilterResourceList.Count - 1
                writer.WriteLine(modSQL.FilterResourceList(resourceIndex))
            Next
            writer.WriteLine(StringDecoder.DecodeString("", 62039))
            If modSQL.FilterEventList.Contains(StringDecoder.DecodeString("", 62856)) Then
                writer.WriteLine(StringDecoder.DecodeString("", 62856))
                ' Concatenating with "" turns a Nothing CurrentSql into an empty line, so the line
                ' after the marker is always written.
                writer.WriteLine("" & AppSettings.CurrentSql)
            Else
                For eventIndex = 0 To modSQL.FilterEventList.Count - 1
                    writer.WriteLine(modSQL.FilterEventList(eventIndex))
                Next
            End If
            writer.Close()
            If silent = False Then Call MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58823), _
                                           StringDecoder.DecodeString("", 61804), _
                                           "", "", ""), MsgBoxStyle.Information)
            ' DataFilePath changes only after the write has finished without an exception.
            If skipRemember = False THEN AppSettings.DataFilePath = filePath

        Catch ex As Exception
            ' Failures are reported even when silent is True, and DataFilePath keeps its old
            ' value.
            Call MsgBox(StringDecoder.DecodeString("", 62410) & Err.Description, MsgBoxStyle.OkOnly)
        End Try

    End Sub

    Private Sub OnSaveClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton2.Click
        Call Me.ShowSaveDialog()
    End Sub

    Private Sub OnFilterCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        ' The entry added here is added at most once to each list, so a list of count 1 holds
        ' nothing beyond it. The later count test clears both lists and returns in that case. For
        ' example, resource {entry} and event {entry} are cleared, but a checked FileMenuItem adds
        ' the SQL marker, giving event count 2, so both lists are kept.
        If modSQL.FilterResourceList.Contains(StringDecoder.DecodeString("", 60743)) = False Then Call modSQL.FilterResourceList.Add(StringDecoder.DecodeString("", 60743))
        If modSQL.FilterEventList.Contains(StringDecoder.DecodeString("", 60743)) = False Then Call modSQL.FilterEventList.Add(StringDecoder.DecodeString("", 60743))

        If FileMenuItem.Checked = True Then
            If modSQL.FilterEventList.Contains(StringDecoder.DecodeString("", 62856)) = False Then Call modSQL.FilterEventList.Add(StringDecoder.DecodeString("", 62856))

        End If
        If EnableFilterMenuItem.Checked = True Then
            If modSQL.FilterEventList.Contains(StringDecoder.DecodeString("", 59777)) = False Then Call modSQL.FilterEventList.Add(StringDecoder.DecodeString("", 59777))
        End If
        If ClearFilterMenuItem.Checked = True Then
            If modSQL.FilterEventList.Contains(StringDecoder.DecodeString("", 59821)) = False Then Call modSQL.FilterEventList.Add(StringDecoder.DecodeString("", 59821))
        End If

        If modSQL.FilterResourceList.Count <= 1 And modSQL.FilterEventList.Count <= 1 THEN
            modSQL.FilterResourceList.Clear()
            modSQL.FilterEventList.Clear()
            Exit Sub
        End If


        If _isDirty = False THEN
            ' The automatic save is silent but remembered, so its path becomes DataFilePath. It
            ' runs only when _isDirty is False and no file path is currently remembered.
            If Len(AppSettings.DataFilePath) = 0 Then Call Me.SaveFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 57481) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694), True)

        End If

    End Sub

    ''' <summary>
    ''' When checked, the event list is reduced to the SQL marker alone and the event-selection
    ''' controls are disabled. When unchecked, the controls are restored and the marker is removed.
    ''' </summary>
    Private Sub OnSetupClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileMenuItem.CheckedChanged
        ' Clearing the remembered path on every toggle lets the next BrowseButton click save
        ' automatically.
        AppSettings.DataFilePath = ""

        If FileMenuItem.Checked = True Then
            EventTree.Enabled = False
            DeleteItem.Enabled = False
            CloseMenuItem.Enabled = False
            EnableFilterMenuItem.Enabled = False
            ClearFilterMenuItem.Enabled = False
            FilterTextBox.Enabled = False

            modSQL.FilterEventList.Clear()
            Call EventTree.CollapseAll()
            If modSQL.FilterEventList.Contains(StringDecoder.DecodeString("", 62856)) = False Then Call modSQL.FilterEventList.Add(StringDecoder.DecodeString("", 62856))

            ' SearchForm is shown modally only when no SQL text is stored yet.
            If Len(AppSettings.CurrentSql) = 0 Then
                Dim searchDialog As New SearchForm
                searchDialog.ShowDialog()
                searchDialog.Dispose()
            End If

            ' Setting Checked to False raises CheckedChanged again, so this handler re-runs its
            ' Else branch before the remaining checks continue.
            If Len(AppSettings.CurrentSql) = 0 Then FileMenuItem.Checked = False
            ' SQL containing this text is refused with a warning, the marker is removed, and the
            ' option is unchecked.
            If AppSettings.CurrentSql.Contains(StringDecoder.DecodeString("", 63350)) Then
                MessageBox.Show(StringDecoder.DecodeString("", 61024), _
                                StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                modSQL.FilterEventList.Remove(StringDecoder.DecodeString("", 62856))
                FileMenuItem.Checked = False

            End If

        Else
            EventTree.Enabled = True
            EnableFilterMenuItem.Enabled = True
            ' The clear-filter item stays usable only while the enable-filter item is checked.
            ClearFilterMenuItem.Enabled = EnableFilterMenuItem.Checked
            FilterTextBox.Enabled = True
            ' Delete and close are enabled only when the event tree has nodes.
            If EventTree.Nodes.Count > 0 Then
                DeleteItem.Enabled = True
                CloseMenuItem.Enabled = True
            Else
                DeleteItem.Enabled = False
                CloseMenuItem.Enabled = False
            End If
            modSQL.FilterEventList.Remove(StringDecoder.DecodeString("", 62856))

        End If

        ' The count label is refreshed after either branch.
        Call Me.UpdateCountLabel()
    End Sub

End Class
