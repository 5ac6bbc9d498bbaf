' Backs the EULA, scheduling, connection-test, database-selection and input-filtering controls of
' the options form through event handlers. Picking a language in ThirdComboBox loads that EULA
' file into TextBoxFive and remembers its path in _currentFilePath. When TextBoxFive loses focus
' the text is written back to that same path, but only once _initialized has been set by a text
' change. Several checkbox handlers share UpdateControlStates so that enabling rules live in one
' place. Two key-press handlers and a lost-focus handler limit what may be typed into their text
' boxes.
Imports System.Math
Imports System.IO
Imports Microsoft.Win32

Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region
    ''' <summary>
    ''' Maps indexes 0 to 10 to one EULA file each under AppSettings.SourceFolder, then reads the
    ''' whole file into TextBoxFive. For any other index, such as -1 when nothing is selected,
    ''' _currentFilePath keeps its previous value and that file is reloaded.
    ''' </summary>
    Private Sub cmdopen_click(ByVal a As System.Object, ByVal e As System.EventArgs) Handles ThirdComboBox.SelectedIndexChanged
        Dim myFileString As StreamReader

        If ThirdComboBox.SelectedIndex = 0 Then
            'View the EULA TXT file
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA.txt"
        ElseIf ThirdComboBox.SelectedIndex = 1 Then
            'chinese
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA_CN.txt"
        ElseIf ThirdComboBox.SelectedIndex = 2 Then
            'danish
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA_DK.txt"
        ElseIf ThirdComboBox.SelectedIndex = 3 Then
            'dutch
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA_DU.txt"
        ElseIf ThirdComboBox.SelectedIndex = 4 Then
            'french
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA_FR.txt"
        ElseIf ThirdComboBox.SelectedIndex = 5 Then
            'german
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA_GE.txt"
        ElseIf ThirdComboBox.SelectedIndex = 6 Then
            'hungarian
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA_HU.txt"
        ElseIf ThirdComboBox.SelectedIndex = 7 Then
            'italian
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA_IT.txt"
        ElseIf ThirdComboBox.SelectedIndex = 8 Then
            'japanese
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA_JP.txt"
        ElseIf ThirdComboBox.SelectedIndex = 9 Then
            'portugese
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA_PO.txt"
        ElseIf ThirdComboBox.SelectedIndex = 10 Then
            'spanish
            _currentFilePath = AppSettings.SourceFolder & "\EULA\EULA_ES.txt"
        End If

        ' Any open or read failure, such as a missing language file, is reported through a message
        ' box and TextBoxFive keeps its old text.
        Try
            'Open the EULA TXT file
            myFileString = File.OpenText(_currentFilePath)

            'Place the contents of the EULA in the text box
            TextBoxFive.Text = myFileString.ReadToEnd()
            myFileString.Close()
            myFileString.Dispose()
        Catch ex As Exception
            MsgBox(AppSettings.FormatText("EULAErr") & Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the box back to the file last loaded, so editing one language and switching languages
    ''' saves to the right file as long as focus leaves the box first.
    ''' </summary>
    Private Sub EULAsave_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFive.LostFocus

        ' Assigning TextBoxFive.Text during a load raises TextChanged, which sets this flag, so
        ' after the first successful load every focus loss rewrites the current file.
        If _initialized Then

            Try 'write textbox to EULA file
                System.IO.File.WriteAllText(_currentFilePath, TextBoxFive.Text)
            Catch ex As Exception
                MsgBox(AppSettings.FormatText("EULASaveErr") & Err.Description)
            End Try
        End If

    End Sub

    ' if someone starts typing in the EULA text box, track it. 
    Private Sub udtypesEULA(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFive.TextChanged
        _initialized = True
    End Sub
#Region " Event registration "
    ''' <summary>
    ''' Whichever picker changes, the start value is raised to the end value when it is earlier, so
    ''' the start never stays before the end. For example, with start 1 March and end 5 March, start
    ''' becomes 5 March.
    ''' </summary>
    Private Sub setendtime(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndDatePicker.ValueChanged
        If StartDatePicker.Value < EndDatePicker.Value Then StartDatePicker.Value = EndDatePicker.Value
    End Sub
    Private Sub setstarttime(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartDatePicker.ValueChanged
        If StartDatePicker.Value < EndDatePicker.Value Then StartDatePicker.Value = EndDatePicker.Value
    End Sub

    ''' <summary>
    ''' With TenthCheckBox2 checked, only a folder summary for the text in AuthTokenTextBox is
    ''' shown. Otherwise a live connection is tried with the proxy fields passed in the order shown.
    ''' </summary>
    Private Sub cmdVerifySettings_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondButton.Click
        Try

            If TenthCheckBox2.Checked = True Then
                Dim folderForm As New ScheduleForm
                MsgBox(folderForm.GetFolderSummary(AuthTokenTextBox.Text))
                folderForm.Dispose()
            Else
                Cursor.Current = Cursors.WaitCursor

                Dim uploader As New FtpUploader
                Dim rslt As Integer
                ' CInt throws on a non-numeric host box, and that lands in the outer Catch. The
                ' last argument turns the checkbox into "1" or "0" through BoolToShort and CInt.
                rslt = uploader.waitRecever(ProxyPortTextBox.Text, CInt(ProxyHostTextBox.Text), ProxyUserTextBox.Text, ProxyPasswordTextBox.Text, CStr(CInt(AppSettings.BoolToShort(CheckBoxTwentyOne.Checked))))
                ' -1 means failure and shows uploader.lastException. Zero or more is success, and
                ' the connection is closed. Any other negative result shows nothing.
                If rslt = -1 Then
                    MsgBox(AppSettings.FormatText("CnnFail") + uploader.lastException, MsgBoxStyle.Critical)
                ElseIf rslt >= 0 Then
                    MsgBox(AppSettings.FormatText("Complete"), MsgBoxStyle.OkOnly)
                    uploader.CloseConnection()
                End If

                ' clean it up. 
                uploader = Nothing
            End If

            ' ok, done.
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgBox(AppSettings.FormatText("ErrSaveSTting") + Err.Description)
        End Try
    End Sub

    Private Sub chkOption1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxThirteen.CheckedChanged
        UpdateControlStates()
    End Sub

    Private Sub chkOption2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedCheckBox.CheckedChanged
        UpdateControlStates()
    End Sub

    Private Sub chkOption3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxTwenty.CheckedChanged
        UpdateControlStates()
    End Sub

    Private Sub chkOption4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainCheckBox.CheckedChanged
        UpdateControlStates()
    End Sub

    ''' <summary>
    ''' Tests the FTP settings by listing the root directory. The Do loop runs at most once, and ret
    ''' lets the Catch leave the method before the success message is shown.
    ''' </summary>
    Private Sub cmdTestFtp_click(ByVal sender As Object, ByVal f As EventArgs) Handles ApplyButton.Click

        Dim ret As Boolean = False

        Cursor.Current = Cursors.WaitCursor

        Do
            Try 'test connection
                Dim client As New Utilities.FTP.FTPclient(FtpHostBox.Text, FtpUserBox.Text, FtpPasswordBox.Text)
                ' The listing is discarded. Reaching this line without an exception is the whole
                ' test.
                Dim directories() As String = client.ListDirectory("").ToArray()

                client = Nothing
            Catch ex As Exception
                Cursor.Current = Cursors.Default
                MsgBox(AppSettings.FormatText("FTPConFail") & Err.Description)
                ret = True
            End Try

            If ret Then
                Exit Sub
            End If
            Exit Do
        Loop
        MsgBox(AppSettings.FormatText("SUCCESS"), MsgBoxStyle.Information)

    End Sub

    Private Sub AppConstants(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecondButton2.Click
        ThirdTextBox2.Text = ""
    End Sub

    Private Sub cmdBrowseDatabaseFolder_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThirdButton2.Click
        Try
            ' Starts the browser in the databases subfolder, and the chosen path only replaces
            ' SixthTextBox when the user confirms with OK.
            FolderDialog.SelectedPath = AppSettings.SourceLabel & "\databases\"
            FolderDialog.ShowNewFolderButton = True
            Dim result As DialogResult = FolderDialog.ShowDialog
            FolderDialog.Description = ls(0)
            If result = DialogResult.OK Then
                SixthTextBox.Text = FolderDialog.SelectedPath & ""
            End If
        Catch ex As Exception
            MsgBox(AppSettings.FormatText("ErrSaveSTting") + Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the file picker in the folder of ConfigValues(1), with localized title and filter
    ''' strings whose English defaults are passed in case no translation is found.
    ''' </summary>
    Private Sub LocalizedText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstButton2.Click
        FileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(AppSettings.ConfigValues(1))
        FileDialog.Title = AppSettings.FormatText("DBSelect", "Select Absence Database", "", "", "")
        FileDialog.FileName = ""
        FileDialog.Filter = AppSettings.FormatText("AllFiles", "All Files", "", "", "") & "|*.*"
        FileDialog.CheckPathExists = True
        Dim result As DialogResult = FileDialog.ShowDialog
        If result = DialogResult.OK Then
            Me.ThirdTextBox2.Text = Me.FileDialog.FileName
        End If
    End Sub

    Private Sub chkValidation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TenthCheckBox2.CheckedChanged
        UpdateControlStates()
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder, removes a fixed prefix and rewrites "\databases\" as
    ''' "Databases\" so the stored value is relative. The user is asked for confirmation only when
    ''' the result differs from the current AuthTokenTextBox value.
    ''' </summary>
    Private Sub cmdSelectActiveFolder_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FourthButton2.Click
        Dim tempdbString As String

        Dim folderForm As New ScheduleForm
        tempdbString = folderForm.PickOutlookFolder()

        folderForm.Dispose()

        If (Len(tempdbString) > 0) Then

            tempdbString = tempdbString.Replace(StringDecoder.DecodeString("", 58279), "")
            tempdbString = tempdbString.Replace("\databases\", "Databases\")

            'check to see if current db is same as the chosen one.. if yes, skip
            If AuthTokenTextBox.Text <> tempdbString Then
                If MsgBox("Set Active Database to: " & tempdbString & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    AuthTokenTextBox.Text = tempdbString
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Appends the chosen folder to RetryDelayTextBox, with entries separated by ls(3) and each
    ''' folder preceded by ls(17).
    ''' </summary>
    Private Sub cmdAddFolders_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FifthButton2.Click
        Try

            Dim tfrmdb As New ScheduleForm
            Dim newDb As String = tfrmdb.PickOutlookFolder()
            tfrmdb.Dispose()

            If (Len(newDb) > 0) Then

                newDb = newDb.Replace(StringDecoder.DecodeString("", 58279), "")
                newDb = newDb.Replace("\databases\", "Databases\")

                Dim answer = MessageBox.Show(ls(1) & newDb & ls(2), ls(4), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If answer = Windows.Forms.DialogResult.Yes Then

                    Me.Cursor = Cursors.WaitCursor

                    Dim tprog = New SearchForm
                    ' SelectedCount starts at -1 so that a dialog closed without setting it adds
                    ' no entry.
                    tprog.SelectedCount = -1
                    tprog.PopulateForm(False, False)
                    tprog.LoadSchedule()
                    tprog.ShowDialog()

                    Dim processed As Double = tprog.SelectedCount
                    tprog.Dispose()

                    Me.Cursor = Cursors.Default

                    ' got NewCount?
                    If processed > 0 Then
                        'add a separator if there is already data.
                        If Len(RetryDelayTextBox.Text) > 0 Then RetryDelayTextBox.Text &= ls(3)

                        ' add db with count value. 
                        RetryDelayTextBox.Text &= processed & ls(17) & newDb

                    End If

                Else

                    'add a separator if there is already data.
                    If Len(RetryDelayTextBox.Text) > 0 Then RetryDelayTextBox.Text &= ls(3)

                    ' When the user answers No, the folder is still added, just without a leading
                    ' count.
                    RetryDelayTextBox.Text &= ls(17) & newDb

                End If

            End If

        Catch ex As Exception
            MsgBox(AppSettings.FormatText("ErrDBSelect") & Err.Description)
        End Try
    End Sub

    Private Sub chkOption5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EleventhCheckBox2.CheckedChanged
        UpdateControlStates()
    End Sub

    Private Sub SetDirty_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SecondComboBox.MouseClick
        _isDirty = True
    End Sub

    Private Sub cboMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThirdComboBox2.SelectedIndexChanged
        ' FourthGroup is usable only while the first mode, index 0, is selected.
        FourthGroup.Enabled = (ThirdComboBox2.SelectedIndex = 0)
    End Sub

    Private Sub cmdClearResults_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SixthButton.Click
        ResultTextBox.Text = ""
    End Sub

#End Region

    ''' <summary>
    ''' Drops every key whose character is not in the allowed set from FormatText("LIC"), with
    ''' backspace (code 8) always let through so that deleting still works.
    ''' </summary>
    Private Sub txtUser_KeyPressed(ByVal sender As Object, ByVal f As System.Windows.Forms.KeyPressEventArgs) Handles EleventhTextBox.KeyPress
        Dim t_str As String = AppSettings.FormatText("LIC")
        If InStr(1, t_str, f.KeyChar) <= 0 And Not Convert.ToInt32(f.KeyChar) = 8 Then
            f.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty box falls back to the installed default version. Each version is then turned into a
    ''' single integer and compared with Application.ProductVersion.
    ''' </summary>
    Private Sub FixDueDateFormat_handler(ByVal sender As Object, ByVal f As System.EventArgs) Handles EleventhTextBox.LostFocus

        Try 'check version value.. and complain if they enter a version newer than the installed one... 

            ' if empty, we use the current install version.. 
            If Len(EleventhTextBox.Text) <= 0 Then EleventhTextBox.Text = AppSettings.FormatText("zrs")

            'get txtbox value.
            Dim tempStr As String() = (EleventhTextBox.Text & AppSettings.FormatText("0hi")).Split("."c)
            ' Weights the first three dotted parts as 10000, 1000 and 1. For example, "2.3.4"
            ' gives 20000 + 3000 + 4 = 23004. Fewer than three parts or a non-numeric part throws
            ' and is handled by the Catch.
            Dim verValue As Integer = Convert.ToInt32(tempStr(0)) * 10000 + Convert.ToInt32(tempStr(1)) * 1000 + Convert.ToInt32(tempStr(2)) * 1

            'get current version string
            tempStr = (Application.ProductVersion).Split("."c)
            Dim curVersion As Integer = Convert.ToInt32(tempStr(0)) * 10000 + Convert.ToInt32(tempStr(1)) * 1000 + Convert.ToInt32(tempStr(2)) * 1

            'Ok, let's see if we can use the entry as the current version or not.. 
            If curVersion < verValue Then
                ' An entry newer than the running build is rejected and replaced with the default.
                MsgBox(AppSettings.FormatText("vedVar"), MsgBoxStyle.Critical)
                EleventhTextBox.Text = AppSettings.FormatText("zrs")
            End If

        Catch ex As Exception
            ' Parse failures reset the box to the same default, so the box never keeps a value
            ' that could not be converted.
            MsgBox(AppSettings.FormatText("ErrDBFormat") & Err.Description)
            EleventhTextBox.Text = AppSettings.FormatText("zrs")
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same filtering rule as txtUser_KeyPressed, but the allowed characters come from a
    ''' decoded string, and backspace is again always accepted.
    ''' </summary>
    Private Sub txtFilter_KeyPressed(ByVal sender As Object, ByVal f As System.Windows.Forms.KeyPressEventArgs) Handles WeekendCodeBox.KeyPress
        Dim t_str As String = StringDecoder.DecodeString("", 58700)
        If InStr(1, t_str, f.KeyChar) <= 0 And Not Convert.ToInt32(f.KeyChar) = 8 Then
            f.Handled = True
        End If
    End Sub

End Class
