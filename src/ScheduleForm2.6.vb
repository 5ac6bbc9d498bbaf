' Sets up the appointment editing form and loads or creates the appointment record it edits. On
' load, the form takes its size, position and splitter layout from an INI file, sets the save menu
' and captions from application settings, and records an edit lock for the appointment in the
' am_appointment table. If another session already holds that lock, the form warns the user
' instead. LoadEntry picks the record to show: an explicit id, the id remembered in
' AppSettings.PageSize, or a new record whose id comes from SQL_Get_NextID.
Imports JallaTo

Partial Public Class ScheduleForm2
    Inherits Form

    Friend WithEvents ResultsGrid As DataGridView
    Friend WithEvents FilterGroupBox As GroupBox
    Friend WithEvents CaptionLabel As Label
    Friend WithEvents DescriptionTextBox As TextBox

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & "frmAppointment_Size.ini")
        ' The stored value MAXIMIZED falls into an empty branch, so the window state is left as it
        ' is; only CENTER restores saved sizes.
        Dim sizeMode As String = settingsFile.ReadString("Sizes", "iWindowState", "MAXIMIZED")
        Select Case sizeMode
            Case "MAXIMIZED"
            Case "CENTER"
                ' Any exception in this block is swallowed, so properties already assigned keep
                ' their values and the later ones, such as the splitters, keep their designer
                ' values.
                Try
                    Me.Width = CType(Convert.ToInt16(settingsFile.ReadString("Sizes", "iWidth", "1024")), Integer)
                    Me.Height = CType(Convert.ToInt16(settingsFile.ReadString("Sizes", "iHeight", "768")), Integer)
                    ' A saved size larger than the primary screen is cut to 50 pixels less than
                    ' the screen in that dimension.
                    If Me.Width > Screen.PrimaryScreen.Bounds.Width Then
                        Me.Width = Screen.PrimaryScreen().Bounds.Width - 50
                    End If
                    If Me.Height > Screen.PrimaryScreen.Bounds.Height Then
                        Me.Height = Screen.PrimaryScreen().Bounds.Height - 50
                    End If
                    ' Centres the form on the primary screen: a 1024-wide form on a 1920 screen
                    ' gets Left = (1920-1024)/2 = 448. Convert.ToInt16 rounds a half to even, so
                    ' 447.5 becomes 448.
                    Me.Left = CType(Convert.ToInt16((Screen.PrimaryScreen().Bounds.Width - Me.Width) / 2), Integer)
                    Me.Top = CType(Convert.ToInt16((Screen.PrimaryScreen().Bounds.Height - Me.Height) / 2), Integer)
                    ' AppSettings.DefaultLanguage can hold an "x,y" pair that overrides the
                    ' centring with a 30-pixel offset, so "100,200" gives Left 130 and Top 230. It
                    ' is then cleared so that only one form uses it.
                    If AppSettings.DefaultLanguage <> "" Then
                        Dim position() As String = AppSettings.DefaultLanguage.Split(",")
                        If IsNumeric(position(0)) And IsNumeric(position(1)) Then
                            Me.Left = Convert.ToInt32(CType(position(0), Double) + 30)
                            Me.Top = Convert.ToInt32(CType(position(1), Double) + 30)
                            AppSettings.DefaultLanguage = ""
                        End If
                    End If
                    MainSplitter.SplitterDistance = CType(Convert.ToInt16(settingsFile.ReadString("Sizes", "iLeftSplit", "1016")), Integer)
                    DetailSplitter.SplitterDistance = CType(Convert.ToInt16(settingsFile.ReadString("Sizes", "iCenterSplit", "1516")), Integer)
                    BottomSplit.SplitterDistance = CType(Convert.ToInt16(settingsFile.ReadString("Sizes", "iRightSplit", "1015")), Integer)
                Catch
                End Try
            Case StringDecoder.DecodeString("", 60246)
                WindowState = FormWindowState.Maximized
            Case Else
                WindowState = FormWindowState.Normal
                If AppSettings.DefaultLanguage <> "" Then
                    Dim position() As String = AppSettings.DefaultLanguage.Split(",")
                    If IsNumeric(position(0)) And IsNumeric(position(1)) Then
                        Me.Left = Convert.ToInt32(CType(position(0), Double) + 30)
                        Me.Top = Convert.ToInt32(CType(position(1), Double) + 30)
                        AppSettings.DefaultLanguage = ""
                    End If
                End If
        End Select
        ' Customizing mode enables the save menu only when the app is offline or either label
        ' contains the "CreatorID_<DisplayPage>]:" marker, the same marker LoadEntry writes into
        ' action_log.
        If AppSettings.SettingValue("bOutlook") = "TRUE" Then
            _isCustomizing = True
        End If
        If _isCustomizing Then
            If (AppSettings.IsOffline Or InStr(DetailLabel.Text, "CreatorID_" & CType(AppSettings.DisplayPage, String) & "]:") > 0 Or InStr(NameLabel.Text, "CreatorID_" & CType(AppSettings.DisplayPage, String) & "]:") > 0) Then
                SaveMenuItem2.Enabled = True
            Else
                SaveMenuItem2.Enabled = False
            End If
        End If
        If AppSettings.SettingValue("AppointmentGroup") = "TRUE" Then
            TitleLabel3.Text = AppSettings.FormatText("Appointment_And_Attendee_Detail", "Attendee_Detail", "", "", "") & ":"
            toolsMenu()
        Else
            TitleLabel3.Text = AppSettings.FormatText("Attendee_Detail", "Attendees", "", "", "") & ":"
            toolsMenu()
        End If
        ' Both time pickers take their display format from AppSettings.DataFolder.
        StartTimePicker.CustomFormat = AppSettings.DataFolder
        EndTimePicker.CustomFormat = AppSettings.DataFolder
        settingsFile = Nothing
        ApplyFieldRestrictions()
        ' The edit lock is checked or taken only when the form is already visible during Load.
        If Me.Visible Then
            Dim engine As New ScheduleEngine
            ProcessEntry(engine)
            engine = Nothing
            Dim rows As DataRow() = SQL_Read_DataSet("SELECT * FROM am_appointment WHERE idam_appointment = " & IdTextBox.Text, Nothing, True, False, True, False).Tables(0).Select()
            ' An existing lock row blocks editing if it belongs to another session tag, or if more
            ' than one row exists. The session tag is "session_<DisplayPage>@<machine>", for
            ' example "session_7@PC1". In that case _hasChanges is set after the warning.
            If rows.GetUpperBound(0) >= 0 Then
                If CType(rows(0)("use"), String) <> "session_" & AppSettings.DisplayPage & "@" & System.Environment.MachineName Or rows.GetUpperBound(0) > 0 Then
                    MessageBox.Show("The appointment: " & IdTextBox.Text & " is currently being edited by " & CType(rows(0)("use"), String) & " " & CType(rows(0)("Computer"), String) & " You will not be able to Modify it at this time.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    _hasChanges = True
                End If
            Else
                ' With no lock row present, one is inserted for this session. It holds the machine
                ' name, the program name with its quotes escaped, and the current time in ISO-like
                ' format.
                SQL_Write_DataSet("", "INSERT INTO am_appointment (idam_appointment,[use],Computer,ProgramName,LastEdit) VALUES (" & IdTextBox.Text & ",'session_" & AppSettings.DisplayPage & "@" & System.Environment.MachineName & "','" & System.Environment.MachineName & "','" & AppSettings.AddSingleQuotes(AppSettings.Subject & " " & AppSettings.HostName) & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "')", Nothing, Nothing, False)
            End If
            rows = Nothing
        End If
        ' The caption ends with the "]:CreatorID_<id>]:" marker built from the appointment id in
        ' IdTextBox.
        Me.Text = AppSettings.FormatText("CalendarScheduleCreated_By_And_On", "created:", "", "", "") & "]:CreatorID_" & IdTextBox.Text & "]:"
    End Sub

    ''' <summary>
    ''' Forwards straight to LoadRecord, passing the caller's lock flag through unchanged.
    ''' </summary>
    Public Sub SetRowLocked(ByVal id As Integer, ByVal locked As Boolean)
        LoadRecord(id, locked)
    End Sub

    ''' <summary>
    ''' The branch order decides the record. A positive entryId is loaded and remembered in
    ''' AppSettings.PageSize. Otherwise a remembered PageSize is reloaded. Only when neither applies
    ''' and the app is not locked is a new record built, using newId or, when that is 0, the next
    ''' database id.
    ''' </summary>
    Public Sub LoadEntry(Optional ByVal newId As Integer = 0, Optional ByVal entryId As Integer = 0, Optional ByVal colorText As String = "", Optional ByVal actionText As String = "")
        Try
            _colorTextHex = colorText
            If AppSettings.IsLocked Then
                ResetForm(False)
            End If
            ' _isLoading2 and _isChanged are set to True only on the new-record path, marking a
            ' fresh unsaved appointment.
            _isLoading2 = False
            If entryId > 0 Then
                AppSettings.PageSize = entryId
                LoadRecord(entryId, False)
            Else
                If AppSettings.PageSize > 0 And entryId = 0 Then
                    LoadRecord(AppSettings.PageSize, False)
                Else
                    If AppSettings.IsLocked = False Then
                        _isLoading2 = True
                        _isChanged = True
                        AppSettings.PageSize = 0
                        Dim recordId As Integer
                        If newId = 0 Then
                            recordId = SQL_Get_NextID(1, 0, 0)
                        Else
                            recordId = newId
                        End If
                        ' An id of zero or less means no id could be obtained, so the form closes
                        ' without building a row.
                        If recordId <= 0 Then
                            MsgBox("Unable to insert record into Database", MsgBoxStyle.Critical)
                            Me.Close()
                        Else
                            ' The query matches no rows by design. It returns only the
                            ' am_appointment column layout, so a new DataRow can be created with
                            ' the right schema.
                            Dim ds As DataSet = SQL_Read_DataSet("SELECT * FROM am_appointment WHERE 1 = 0", Nothing, False, False, False, False)
                            If ds.Tables.Count = 1 Then
                                _currentRow = ds.Tables(0).NewRow
                                _currentRow.Item("idam_appointment") = recordId
                                _currentRow = FillRecord(_currentRow)
                                ds.Tables(0).Rows.Add(_currentRow)
                                ds = Nothing
                                IdTextBox.Text = recordId.ToString
                                ResetForm(True)
                                _currentRow.Item("CreatorID") = AppSettings.DisplayPage
                                ' A supplied actionText becomes the first action_log entry and the
                                ' category text. Otherwise a timestamped entry with the subject
                                ' and the CreatorID marker is written.
                                If Len(actionText) > 0 Then
                                    _currentRow.Item("action_log") = actionText
                                    DetailLabel.Text = AppSettings.FormatText("First_Action_Taken", "Action", "", "", "") & ": " & actionText
                                    _categoryText = actionText
                                Else
                                    _currentRow.Item("action_log") = Now.ToString & " " & AppSettings.Subject & "]:CreatorID_" & CType(AppSettings.DisplayPage, String) & "]:"
                                    DetailLabel.Text = AppSettings.FormatText("First_Action_Taken", "Action", "", "", "") & ": " & Now.ToString & " " & AppSettings.CleanValue(AppSettings.Subject) & "]:CreatorID_" & CType(AppSettings.DisplayPage, String) & "]:"
                                End If
                                ' A Notes value of at least three characters seeds FolderCombo,
                                ' but only when the SingleResourceField setting is TRUE.
                                If Len(AppSettings.Notes) >= 3 Then
                                    If AppSettings.SettingValue("SingleResourceField") = "TRUE" Then
                                        FolderCombo.Text = AppSettings.Notes
                                    End If
                                End If
                                ' Clearing and then restoring the type text makes the combo's Text
                                ' property actually change, so its text-changed handlers run again
                                ' for the new record. The exception is text that was already
                                ' empty.
                                Dim typeText As String = TypeComboBox.Text
                                TypeComboBox.Text = ""
                                TypeComboBox.Text = typeText
                            Else
                                MessageBox.Show("New appointment record not present in Database", "Information", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Me.Close()
                            End If
                        End If
                    End If
                End If
            End If
            ' Editing is disabled after loading when the app is locked, whichever branch ran
            ' above.
            If AppSettings.IsLocked = True Then
                DisableEditing()
                SaveMenuItem2.Enabled = False
                SaveButton.Enabled = False
            Else
                TypeComboBox.Focus()
            End If
        Catch ex As Exception
            MsgBox("Unable to insert record into Database" & Err.Description)
            Me.Close()
        End Try
    End Sub
End Class
