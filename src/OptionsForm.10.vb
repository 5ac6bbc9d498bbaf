' Lets the user edit an options form. Colour labels open a shared colour dialog whose 16 custom
' colours are loaded from and saved back to the "ColorRecents"/"CSV" entry of persistence.sio in
' the app data folder. Number boxes accept only digits and are range-checked on leaving. A test
' mail is built from the SMTP fields. Check boxes enable or clear each other. A navigation tree
' picks which tab page is shown by moving pages between MainTabControl and the MainTabs store.
' Folder pickers share one FolderDialog, so a Description set by one picker stays for later ones.
Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    Private Sub OnChooseColorClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorSampleLabel.Click
        Dim history As String
        Dim settingsFile As IniFile = New IniFile(AppSettings.AppDataDirectory & "\persistence.sio")
        ' An empty entry skips loading, so the dialog keeps the custom colours it already has.
        Dim storedHistory As String = Convert.ToString(settingsFile.ReadString("ColorRecents", "CSV", ""))
        history = storedHistory
        Try
            If Len(history) > 0 Then
                ' A comma is appended because saved text already ends in one. For example,
                ' "255,abc,...," gives at least 17 parts. Text with fewer than 16 fields makes
                ' parts(index) throw, which the Catch reports, and the loaded colours are not
                ' applied.
                Dim parts() As String = (history & ",").Split(New [Char]() {","c})
                Dim colors(16) As Integer
                For index As Short = 0 To 15
                    ' Each field that is not numeric becomes white (&HFFFFFF). For example,
                    ' "255,abc" gives 255 and then white.
                    If IsNumeric(parts(index)) Then
                        colors(index) = CInt(parts(index))
                    Else
                        colors(index) = &HFFFFFF
                    End If
                Next
                ' Only indexes 0 to 15 are copied. The dialog's custom colour grid holds 16
                ' entries.
                ColorPicker.CustomColors = New Integer() {colors(0), colors(1), colors(2), colors(3), colors(4), colors(5), colors(6), colors(7), colors(8), colors(9), colors(10), colors(11), colors(12), colors(13), colors(14), colors(15)}
            End If
        Catch ex As System.Exception
            MsgBox("There was an error reading the application color history: " & Err.Description)
        End Try
        ColorPicker.AnyColor = True
        ' The dialog starts from the label's background colour, but the chosen colour is written
        ' to its ForeColor.
        ColorPicker.Color = ColorSampleLabel.BackColor
        ' The dialog result is not checked, so Cancel still stores the current colour and saves
        ' the custom colours.
        ColorPicker.ShowDialog()
        ColorSampleLabel.ForeColor = ColorPicker.Color
        PrimaryButton.Enabled = True
        history = ""
        ' Each of the 16 values is followed by a comma, which gives the trailing comma that the
        ' reading code allows for.
        For index As Short = 0 To 15
            history &= ColorPicker.CustomColors(index) & ","
        Next
        settingsFile.WriteString("ColorRecents", "CSV", history)
        settingsFile = Nothing
        ' The shared ColorPicker is disposed after every use, here and in PickLabelColor.
        ColorPicker.Dispose()
    End Sub

    Private Sub OnTextColorLabelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextColorLabel.Click
        PickLabelColor(TextColorLabel)
    End Sub

    Private Sub OnHeaderColorLabelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles HeaderColorLabel.Click
        PickLabelColor(HeaderColorLabel)
    End Sub

    Private Sub OnLinkColorLabelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkColorLabel.Click
        PickLabelColor(LinkColorLabel)
    End Sub

    ''' <summary>
    ''' Same load, show and save sequence as OnChooseColorClick, but the chosen colour goes to the
    ''' target label's BackColor. The three colour labels share this method.
    ''' </summary>
    Private Sub PickLabelColor(ByVal target As Label)
        Dim history As String
        Dim settingsFile As IniFile = New IniFile(AppSettings.AppDataDirectory & "\persistence.sio")
        Dim storedHistory As String = Convert.ToString(settingsFile.ReadString("ColorRecents", "CSV", ""))
        history = storedHistory
        Try
            If Len(history) > 0 Then
                Dim parts() As String = (history & ",").Split(New [Char]() {","c})
                Dim colors(16) As Integer
                For index As Short = 0 To 15
                    If IsNumeric(parts(index)) Then
                        colors(index) = CInt(parts(index))
                    Else
                        colors(index) = &HFFFFFF
                    End If
                Next
                ColorPicker.CustomColors = New Integer() {colors(0), colors(1), colors(2), colors(3), colors(4), colors(5), colors(6), colors(7), colors(8), colors(9), colors(10), colors(11), colors(12), colors(13), colors(14), colors(15)}
            End If
        Catch ex As System.Exception
            MsgBox("There was an error reading the application color history: " & Err.Description)
        End Try
        ColorPicker.AnyColor = True
        ColorPicker.Color = target.BackColor
        ColorPicker.ShowDialog()
        ' Taken even if the dialog was cancelled, which leaves the colour unchanged because it was
        ' preset from BackColor.
        target.BackColor = ColorPicker.Color
        PrimaryButton.Enabled = True
        history = ""
        For index As Short = 0 To 15
            history &= ColorPicker.CustomColors(index) & ","
        Next
        settingsFile.WriteString("ColorRecents", "CSV", history)
        settingsFile = Nothing
        ColorPicker.Dispose()
    End Sub

    Private Sub OnMaxRowsKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MaxRowsBox.KeyPress
        ' Chr(48) to Chr(57) are the characters "0" through "9".
        Dim digits As String = Chr(48) & Chr(49) & Chr(50) & Chr(51) & Chr(52) & Chr(53) & Chr(54) & Chr(55) & Chr(56) & Chr(57)
        ' Any key that is neither a digit nor Backspace (code 8) is marked handled, so the box
        ' never receives it.
        If (InStr(1, digits, CStr(e.KeyChar)) <= 0 And System.Convert.ToInt32(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub

    Private Sub OnMaxBytesKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MaxBytesBox.KeyPress
        Dim digits As String = Chr(48) & Chr(49) & Chr(50) & Chr(51) & Chr(52) & Chr(53) & Chr(54) & Chr(55) & Chr(56) & Chr(57)
        If (InStr(1, digits, CStr(e.KeyChar)) <= 0 And System.Convert.ToInt32(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs when the box loses focus. Non-numeric text, or a value outside 0 to 32000, resets the
    ''' box to "000".
    ''' </summary>
    Private Sub ValidateMaxRows(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaxRowsBox.LostFocus
        If (Not IsNumeric(MaxRowsBox.Text)) Then
            MaxRowsBox.Text = "000"
        ElseIf CInt(MaxRowsBox.Text) < 0 Or CInt(MaxRowsBox.Text) > 32000 Then
            MaxRowsBox.Text = "000"
        End If
    End Sub

    ''' <summary>
    ''' Non-numeric text becomes "000000". A number outside 0 to 250000 becomes "100000", so the two
    ''' failures give different defaults.
    ''' </summary>
    Private Sub ValidateMaxBytes(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaxBytesBox.LostFocus
        If (Not IsNumeric(MaxBytesBox.Text)) Then
            MaxBytesBox.Text = "000000"
        ElseIf CInt(MaxBytesBox.Text) < 0 Or CInt(MaxBytesBox.Text) > 250000 Then
            MaxBytesBox.Text = "100000"
        End If
    End Sub

    Private Sub SendTestMail(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim recipient As String
        Try
            ' FirstValueBox is offered as the default recipient. Cancel returns an empty string,
            ' so nothing is sent.
            recipient = InputBox("Enter a valid email address to send this test to:", "Test Mail Setup", FirstValueBox.Text)
            If Len(recipient) > 0 Then
                Dim message As Net.Mail.MailMessage = New Net.Mail.MailMessage()
                Dim client As Net.Mail.SmtpClient = Nothing
                Try
                    ' The SMTP client takes its host from FourthValueBox, its user name from
                    ' ThirdValueBox and PasswordBox, its port from FifthValueBox, and its SSL
                    ' switch from DeleteAfterSyncCheckBox. A non-numeric port throws here and is
                    ' reported by the inner Catch.
                    client = New Net.Mail.SmtpClient(System.Convert.ToString(FourthValueBox.Text))
                    client.Credentials = New System.Net.NetworkCredential(System.Convert.ToString(ThirdValueBox.Text), System.Convert.ToString(PasswordBox.Text))
                    client.Port = System.Convert.ToInt32(FifthValueBox.Text)
                    client.EnableSsl = DeleteAfterSyncCheckBox.Checked
                    message.To.Add(New Net.Mail.MailAddress(recipient.Trim()))
                    If Len(SenderNameBox.Text) > 0 Then
                        ' FirstValueBox is both the From and the ReplyTo address. SenderNameBox,
                        ' when not empty, becomes the display name.
                        message.From = New Net.Mail.MailAddress(FirstValueBox.Text, SenderNameBox.Text)
                    Else
                        message.From = New Net.Mail.MailAddress(FirstValueBox.Text)
                    End If
                    message.ReplyTo = New Net.Mail.MailAddress(FirstValueBox.Text)
                    message.Body = AppSettings.CleanValue("Hi!")
                    message.Subject = AppSettings.CleanValue("Hi!")
                    client.Send(message)
                    client = Nothing
                    message.Dispose()
                    ' Reaching this line only means Send returned without throwing.
                    MsgBox("Mail was sent successfully if SMTP settings are valid on this machine/network.", MsgBoxStyle.Information)
                Catch ex As System.Exception
                    MsgBox("There was an error testing sending mail from this application on this machine: " & Err.Description)
                End Try
            End If
        Catch ex As System.Exception
            MsgBox("There was an error testing sending mail from this application on this machine: " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Every dependent control follows the check box's state.
    ''' </summary>
    Private Sub OnAdvancedToggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableAdvancedCheck.CheckedChanged
        FifthComboBox.Enabled = EnableAdvancedCheck.Checked
        AddCheckBox.Enabled = EnableAdvancedCheck.Checked
        FifthCheckBox.Enabled = EnableAdvancedCheck.Checked
        DeleteCheckBox.Enabled = EnableAdvancedCheck.Checked
        CompactViewCheck.Enabled = EnableAdvancedCheck.Checked
        SecureConnectionCheck.Enabled = EnableAdvancedCheck.Checked
        ViewCheckBox.Enabled = EnableAdvancedCheck.Checked
        FirstCheckBox.Enabled = EnableAdvancedCheck.Checked
        NineteenthCheckBox.Enabled = EnableAdvancedCheck.Checked
        EighteenthCheckBox.Enabled = EnableAdvancedCheck.Checked
        DetailsLabel.Enabled = EnableAdvancedCheck.Checked
        ' Turning the option off also clears the nine dependent check boxes, so no hidden option
        ' stays on.
        If (EnableAdvancedCheck.Checked = False) Then
            AddCheckBox.Checked = False
            FifthCheckBox.Checked = False
            DeleteCheckBox.Checked = False
            CompactViewCheck.Checked = False
            SecureConnectionCheck.Checked = False
            ViewCheckBox.Checked = False
            FirstCheckBox.Checked = False
            NineteenthCheckBox.Checked = False
            EighteenthCheckBox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' AutoLoadCheck and AutoSaveCheck2 exclude each other: checking one clears the other. The
    ''' second CheckedChanged this raises finds the condition false, so the handlers do not loop.
    ''' </summary>
    Private Sub OnAutoSaveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoLoadCheck.CheckedChanged
        If (AutoSaveCheck2.Checked And AutoLoadCheck.Checked) Then AutoSaveCheck2.Checked = False
    End Sub

    Private Sub OnAutoLoadChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoSaveCheck2.CheckedChanged
        If (AutoSaveCheck2.Checked And AutoLoadCheck.Checked) Then AutoLoadCheck.Checked = False
    End Sub

    Private Sub OnBrowseOutputClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        BrowseOutputFolder()
    End Sub

    Private Sub BrowseOutputFolder()
        Try
            ' The picker always starts in the Downloads folder under the app data directory. Only
            ' OK copies the chosen path into OutputFolderBox.
            FolderDialog.SelectedPath = AppSettings.AppDataDirectory & "\Downloads\"
            Dim result As DialogResult = FolderDialog.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                OutputFolderBox.Text = FolderDialog.SelectedPath
            End If
        Catch ex As System.Exception
            MsgBox("There was an error setting the target directory: " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Has no Handles clause. It only forwards to UpdateControlStates.
    ''' </summary>
    Private Sub OnRefreshStatesClick(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateControlStates()
    End Sub

    Private Sub OnBrowseFolderClick2(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ' Passes 1 to BrowseFolder.
        BrowseFolder(1)
    End Sub

    Private Sub SyncTabsWithTree(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles NavigationTree.AfterSelect
        Dim forceSelect As Boolean = False
        Try
            ' forceSelect is always False, so only expansion decides. An expanded parent selects
            ' its first child, which raises AfterSelect again for that child. A collapsed parent
            ' clears the selection.
            If e.Node.Nodes.Count > 0 Then
                If (e.Node.IsExpanded Or forceSelect) Then
                    NavigationTree.SelectedNode = e.Node.Nodes(0)
                Else
                    NavigationTree.SelectedNode = Nothing
                End If
            Else
                ' Adding a page to MainTabs takes it out of MainTabControl. The loop counts down
                ' so removals do not shift the indexes still to be visited, and ends with every
                ' shown page stored.
                For shownIndex As Integer = MainTabControl.TabCount - 1 To 0 Step -1
                    Me.MainTabs.TabPages.Add(MainTabControl.TabPages(shownIndex))
                Next
                ' Moves back only the first stored page, searching from the end, whose Name
                ' matches the selected node's Name.
                For storedIndex As Integer = Me.MainTabs.TabCount - 1 To 0 Step -1
                    If (Me.MainTabs.TabPages(storedIndex).Name = e.Node.Name) Then
                        MainTabControl.TabPages.Add(Me.MainTabs.TabPages(storedIndex))
                        Exit For
                    End If
                Next
                ' If no page name matched, AdvancedTab is shown so the tab control is never left
                ' empty.
                If MainTabControl.TabCount = 0 Then MainTabControl.TabPages.Add(AdvancedTab)
            End If
        Catch ex As System.Exception
            MsgBox("There was an error selecting the font section feature: " & Err.Description)
        End Try
    End Sub

    Private Sub OnBrowseArchiveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        Try
            FolderDialog.SelectedPath = AppSettings.AppDataDirectory & "\Downloads\"
            ' This Description stays on the shared FolderDialog, so BrowseOutputFolder shows it as
            ' well.
            FolderDialog.Description = "Select the location to store the exported records."
            Dim result As DialogResult = FolderDialog.ShowDialog()
            ' Only OK updates ArchiveFolderBox. Cancel leaves the old path.
            If result = Windows.Forms.DialogResult.OK Then
                ArchiveFolderBox.Text = FolderDialog.SelectedPath
            End If
        Catch ex As System.Exception
            MsgBox("There was an error setting the target directory: " & Err.Description)
        End Try

    End Sub

End Class
