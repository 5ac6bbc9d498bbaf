' Handles part of the options dialog: it reads a numeric limit from a license status check, tests
' database credentials typed into the form, copies a file from the startup folder to a path chosen
' by a combo box, and holds rules on a numeric input and two check boxes. The credential test
' first writes the typed values into AppSettings, and only then builds the connection from those
' stored values. Each handler is wired through a Handles clause, and clicking the combo box sets
' _isDirty.
Imports System.IO

Partial Public Class OptionsForm
    Inherits Form

    ''' <summary>
    ''' Gets the limit from the text left in nError after the license status call and keeps it in
    ''' the range 1 to 999, falling back to 1 on any error.
    ''' </summary>
    Private Function ReadLimit() As Integer
        ' *** Intialize locals
        Dim n As Integer = 1
        Dim nError As String

        Try
            nError = ""
            Dim outlookHelper As New LicenseForm
            With outlookHelper
                Dim db As Long = 0
                ' nError is read after this call as the limit text, and the helper form is
                ' disposed straight after.
                .RefreshLicenseStatus(db, nError)
            End With
            With outlookHelper
                .Dispose()
            End With
            ' VB's Or evaluates both sides, so AllowEmptyValues forces 99 even for numeric text,
            ' and text such as "abc" also gives 99.
            If Not IsNumeric(nError) Or AppSettings.AllowEmptyValues Then
                n = 99
            Else
                n = CInt(nError)
            End If

            ' Zero and anything above 999 fall back to 1, so "1500" gives 1 and "0" gives 1, while
            ' a negative value such as "-5" passes through unchanged.
            If n > 999 Or n = 0 Then
                n = 1
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("¾ÿų°ÓÁÎųÞ°Õ", 59044) & Err.Description)
            ' Any failure in the status call or the conversion shows the error and still returns
            ' 1.
            n = 1
        End Try
        Return n
    End Function

    Private Sub TestConnection(sender As Object, e As EventArgs) Handles FirstButton.Click

        ' Either box being non-empty is enough to run the test, and an empty box is stored as
        ' empty.
        If Len(ThirdTextBox.Text) > 0 Or Len(PasswordTextBox.Text) > 0 Then
            Cursor = Cursors.WaitCursor
            ResultTextBox.Text = ""
            Try
                ' The credentials are saved before validation, so the connection string below is
                ' built from the stored values rather than from the text boxes.
                AppSettings.IniValue(StringDecoder.DecodeString("¶ÕÀ°ÓÁηö", 61509), StringDecoder.DecodeString("§ÀÓÅÒ", 57487)) = ThirdTextBox.Text
                AppSettings.IniValue(StringDecoder.DecodeString("¶ÕÀ°ÓÁηö", 61509), StringDecoder.DecodeString("©ÅÔÀζ¼µ", 63659)) = PasswordTextBox.Text
                If AppSettings.IsConnectionValid(True) Then

                    Try
                        Dim NewConnection As New MySql.Data.MySqlClient.MySqlConnection
                        Dim NewCommand As New MySql.Data.MySqlClient.MySqlCommand
                        NewConnection.ConnectionString = JallaTo.modSQL.GetMySQLConnectionString(AppSettings.IniValue(StringDecoder.DecodeString("¶ÕÀ°ÓÁηö", 61509), StringDecoder.DecodeString("§ÀÓÅÒ", 57487)), AppSettings.IniValue(StringDecoder.DecodeString("¶ÕÀ°ÓÁηö", 61509), StringDecoder.DecodeString("©ÅÔÀζ¼µ", 63659)))
                        NewCommand.Connection = NewConnection
                        If NewCommand.Connection.State = ConnectionState.Open Then NewCommand.Connection.Close()
                        Try
                            ' A failed Open is swallowed here, so Ping alone decides which message
                            ' the user sees.
                            NewCommand.Connection.Open()
                        Catch ex As Exception

                        End Try

                        ' If Ping fails, a warning with BackupFileName appended is shown, and
                        ' otherwise an information box.
                        If Not NewConnection.Ping Then MessageBox.Show(StringDecoder.DecodeString("Õ··³)» Ö¬³)Û³» ±¬³)Ê«§ÚÊÇÖ z»´»£³» ·´³. ", 61546) & AppSettings.BackupFileName & "", StringDecoder.DecodeString("ÚÔÖ Ì×´ÀƼŹû", 58085), MessageBoxButtons.OK, MessageBoxIcon.Exclamation) Else MessageBox.Show(StringDecoder.DecodeString("× z»´³Ì±§·´ ´× »Œ·³) ´»ó³·´»¿ÌÅÒ.", 57785), StringDecoder.DecodeString("ÚÔÖ Ì×´ÀƼŹû", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        NewCommand.Connection.Close()
                        NewCommand.Dispose()
                        NewConnection.Dispose()
                    Catch ex As Exception
                        ' This catch covers building, opening and disposing the test connection,
                        ' separately from the outer catch around saving the settings.
                        MsgBox(StringDecoder.DecodeString("×·´»£³»Œ Ì»Á³) à±») µ» ż±Ó´Û»¼Ø ×´»Œ³Ì»). ", 59781) & Err.Description)
                    End Try
                End If

            Catch ex As Exception
                MsgBox(StringDecoder.DecodeString("Ú·´»£³»Œ ×´»Œ³Ì»). ÐÌ» Ì»Ó»«ÀæŹÖ Ì±· §»¿» ¬×´ µÕ¿·» ÆÁÀ§°ÀÁζßÌŹû ¬×ÕæÀζÀ»·ÓÀÌÅ )Ð§Å¬Å § »ÖÖ§Åó¨Õ»Àζ ¬×´ ·Õ» Æ·¿³) ÌŹÁλ´.", 60184) & Err.Description)
            End Try
            ' The wait cursor is reset after the test whether it passed or failed, because both
            ' inner and outer errors are caught above this line.
            Cursor = Cursors.Default
        Else
            ' With both boxes empty, nothing is saved and only a critical message is shown.
            MsgBox(StringDecoder.DecodeString("×· ŽŹ¿°ÛŹ¬»Óľ Ƴؼ»Û± »Ï»°·´ ÌÓÀ»ó³Óµ·³- Û·Êπ¼±Ó ŽŹÅ¬°Í³) ´» ·»°»Ó»®ÌÀÞ»Àζß·¬Å. ", 63582), MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub HandleMouseDown(sender As Object, e As MouseEventArgs) Handles OutlookVersionComboBox.MouseClick
        ' A click alone marks the form dirty, even if the selection does not change.
        _isDirty = True
    End Sub

    Private Sub CreateShortcut(sender As Object, e As EventArgs) Handles OutlookVersionComboBox.SelectedIndexChanged
        Try
            ' The default base folder is AppDataDirectory plus a suffix, and CheckBoxTwo replaces
            ' it.
            Dim b As String = AppSettings.AppDataDirectory & StringDecoder.DecodeString("º³§±ÚŹû", 62824)
            If CheckBoxTwo.Checked Then
                ' A non-empty stored setting wins, and otherwise the folder of ConfigValues(1) is
                ' used.
                If Not AppSettings.SettingValue(StringDecoder.DecodeString("§ÕÀ°ÌÒ´³§", 61520)) = "" Then
                    b = AppSettings.SettingValue(StringDecoder.DecodeString("§ÕÀ°ÌÒ´³§", 61520)) & StringDecoder.DecodeString("ÚÖÖŹû", 63377)
                Else
                    b = Path.GetDirectoryName(AppSettings.ConfigValues(1)) & StringDecoder.DecodeString("ÚÖÖŹû", 63377)
                End If
            End If

            Dim dbl As String = ""
            ' The index is turned into text, so "nothing selected" becomes "-1" before it is
            ' compared with the decoded case labels.
            Dim selectedIndex As String = CStr(OutlookVersionComboBox.SelectedIndex)
            Select Case selectedIndex
                Case StringDecoder.DecodeString("", 60246)
                    dbl = b & StringDecoder.DecodeString("°¼±» ± §´±²»ß¿³±¸", 60872)
                Case StringDecoder.DecodeString("", 58278)
                    dbl = b & StringDecoder.DecodeString("·Ó¶³)", 60077)
                Case StringDecoder.DecodeString("", 62026)
                    dbl = b & StringDecoder.DecodeString("Ö°ïïųý", 59167)
                Case StringDecoder.DecodeString("", 63586)
                    dbl = b & StringDecoder.DecodeString("Ö°ïïųýï", 57438)
                Case StringDecoder.DecodeString("", 63574)
                    dbl = b & StringDecoder.DecodeString("·Ó¶³)ï", 59872)
                Case StringDecoder.DecodeString("", 62558)
                    dbl = b & StringDecoder.DecodeString("ÚÆÆïß¼»Ê«", 63081)
                Case StringDecoder.DecodeString("", 60052)
                    dbl = b & StringDecoder.DecodeString("°¼±» ± §´±²»ß¿³±¸ï", 59323)
                Case StringDecoder.DecodeString("", 62836)
                    dbl = b & StringDecoder.DecodeString("ÆÁ·³²ïïÌ»§¿·Ó±ï", 58709)
                Case StringDecoder.DecodeString("", 58384)
                    dbl = b & StringDecoder.DecodeString("ŵľ±»±ß¼±²Ê«ïïÓïÌ»", 59331)
                Case StringDecoder.DecodeString("", 60862)
                    dbl = b & StringDecoder.DecodeString("éÜÉïßÕ¼¿§°ÛŹû", 62501)
                Case StringDecoder.DecodeString("", 61713)
                    dbl = b & StringDecoder.DecodeString("Æ·¿³±±²ïïÌ»§¿·Ó±ï", 57637)
                Case StringDecoder.DecodeString("", 59162)
                    dbl = b & StringDecoder.DecodeString("Ú°³±±²ïïç¼ú", 57435)
                Case StringDecoder.DecodeString("", 59863)
                    dbl = b & StringDecoder.DecodeString("Ú°³±±²ïïúß³)¼³)Ü³", 59438)
            End Select

            ' Two indexes skip the copy, and an existing target file is never overwritten because
            ' the copy runs only when dbl does not exist yet.
            If selectedIndex <> StringDecoder.DecodeString("", 60944) And selectedIndex <> StringDecoder.DecodeString("", 61084) And Not File.Exists(dbl) Then

                Try
                    ' The source is a fixed path under the application's startup folder, copied to
                    ' the path built above.
                    File.Copy(Application.StartupPath & StringDecoder.DecodeString("ïï×³¼ÌïÖ±°Ê©", 61280), dbl)
                    ' The prompt text splices in the combo box text and dbl, and answering Yes
                    ' opens the containing folder and then the copied file through the shell.
                    If MessageBox.Show(StringDecoder.DecodeString("ÚÖÖ·³±§·´ ÊÀ¿§ûïßŵ¼·Þ¬ ¥§»Ó·¿³Àζ ·´³ ¹»ÖÖ» ×ïÊÀ¿§ûÀζÀ·³ ÆÁà  ´»Ø¬ ×ïÊÀ¿§ûß±·´» § µÕ¿·» ÛŹû·») ÆÁà §»¿» ¬×´ ÚÖÖŹû·»ïÆÁà Ü·¿³) ´»ß±¼¶±»ß¬× àïּ·¬×´ »ß±·´» §»¿» ´¼¶» ÆÁà ¼ó¾× ·¶±»·¶±»Ü´°¼· ¬×´ ·Õ» ± ¿°»°Ü§»» ¼¾Õ»·¬×´ ·Õ» ±·´»Ð°Ô»Ô·³ ºË»( Æ·Õ» Æ·»¬»¿% ±·¿¼) Ü ßïú×¬»Àζ §»¿» ´¼¶» ßŹûँ»°»°){} ¬×´ ÚÖÖŹû°»Ü ·¬»Ô±Ï».", 57688) & OutlookVersionComboBox.Text & StringDecoder.DecodeString("", 60011) & OutlookVersionComboBox.Text & StringDecoder.DecodeString("", 59264) & OutlookVersionComboBox.Text & StringDecoder.DecodeString("", 59939) & dbl & StringDecoder.DecodeString("", 59356) & OutlookVersionComboBox.Text & StringDecoder.DecodeString("¬±¼Ø¼³±§·Ô°» ±Ü§»»¼¾Ý«§´¼§µ°ï", 63292), StringDecoder.DecodeString("ÚÔÖ Ì×´ÀƼŹû", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                        System.Diagnostics.Process.Start(Path.GetDirectoryName(dbl))
                        System.Diagnostics.Process.Start(dbl)
                    End If
                Catch ex As Exception
                    ' A copy or launch failure is reported here, so the outer catch only sees
                    ' errors from building the path.
                    MsgBox(StringDecoder.DecodeString("×Ó·Ó»»´÷µ·³û) к»Á³) à±») µ» ż±Ó´Û»¼» ×Ó·Óß»¼Ø ·´(»Ò¶»§¬Å. ", 61885) & Err.Description)
                End Try
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("×Ó·Ó»»´÷µ·³û ÛŹ쵱 ÆÁ)·»§ ×Ó·Ó»»´÷µ·³û»». к»Á³) à±») µ» ż±Ó´Û»¼ 쳲±ÏàïÏ·Ó»). ", 58267) & Err.Description)
        End Try

    End Sub

    Private Sub ValidateLimitValue(sender As Object, e As EventArgs) Handles FourthNumericInput.ValueChanged
        ' Values 1 to 4 are raised to 5 while 0 is left alone, so 3 becomes 5. Setting Value
        ' raises ValueChanged again, but 5 fails the test, so it stops there.
        If FourthNumericInput.Value > 0 And FourthNumericInput.Value < 5 Then
            FourthNumericInput.Value = 5
        End If
    End Sub

    Private Sub ValidateCheckBoxes(sender As Object, e As EventArgs) Handles SecondOptionCheckBox.CheckedChanged
        ' FirstCheckBox requires SecondOptionCheckBox: unchecking the second while the first is
        ' checked shows a message and re-checks it, and the re-check raises CheckedChanged once
        ' more, which then passes.
        If SecondOptionCheckBox.Checked = False And FirstCheckBox.Checked = True Then
            MsgBox(StringDecoder.DecodeString("ÚÔÔÁÞÂżÕ൞ÅæŹû¿£» ·Ó èÕ»»´ó ©Ü»¾Ý µÕ¿·» ·Ó ص» Às»rÔ°·»´Ž", 58375))
            SecondOptionCheckBox.Checked = True
        End If

    End Sub
End Class
