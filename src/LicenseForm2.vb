''' <summary>
''' Lets the user register a licence by entering a name and key, or by pointing at an existing
''' licence file, then stores where the data directory is. Load takes a snapshot of the current
''' name, key and directory setting. Save and open both change AppSettings.Company and the "DataDir"
''' setting, then have a temporary LicenseForm re-check the licence and read its status label. When
''' AppSettings.AllowEmptyValues is set after that check, the snapshot is written back; otherwise
''' the form reports acceptance and closes.
''' </summary>
Public Class LicenseForm2


    ''' <summary>
    ''' Evaluated once when the form is built, from whatever AppSettings.Company holds then; the
    ''' save and open paths reassign it after changing the directory.
    ''' </summary>
    Dim curFile As String = AppSettings.Company & Chr(92) & "reg.ini"
    ''' <summary>
    ''' Trimmed key text read from reg.ini in Load, written back on the error path of a save.
    ''' </summary>
    Dim validateData As String
    ''' <summary>
    ''' Name shown at load, restored into regN.ini on the error path of a save.
    ''' </summary>
    Dim validateData2 As String
    Dim errMsg As String = ""
    ''' <summary>
    ''' "DataDir" value captured in Load so either error path can put it back.
    ''' </summary>
    Dim attemptLocation As String


    ''' <summary>
    ''' Holds the status text from the most recent licence check, so callers can read it after the
    ''' form closes.
    ''' </summary>
    Public Property ResultText() As String
        Get
            Return errMsg
        End Get
        Set(ByVal Value As String)
            errMsg = Value
        End Set
    End Property


    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        PerformSaveFile()
    End Sub

    Private Sub PerformSaveFile()

        Try
            Dim uName As String = CompanyNameBox.Text
            Dim uKey As String = LicenseKeyBox.Text

            If Len(uName) > 0 Then

                ' Keys of 10 characters or fewer fall through with no message, matching the rule
                ' that enables the Save button.
                If Len(uKey) > 10 Then

                    If Not UseDefaultFolderCheckBox.Checked Then

                        AppSettings.Company = AppSettings.AppDataDirectory & "\"
                        AppSettings.IniValue("Software\JallaTo", "DataDir") = AppSettings.Company

                    Else

                        SaveDialog.FileName = ""
                        SaveDialog.Title = "Select Network Directory"
                        SaveDialog.Filter = "*.*|*.*"
                        SaveDialog.CheckFileExists = False

                        SaveDialog.InitialDirectory = System.IO.Path.GetDirectoryName(curFile)
                        SaveDialog.FileName = System.IO.Path.GetFileName(curFile)

                        Dim response As System.Windows.Forms.DialogResult

                        response = SaveDialog.ShowDialog
                        If response = Windows.Forms.DialogResult.OK Then

                            ' Only the chosen folder is kept; whatever file name the user typed is
                            ' replaced by reg.ini below.
                            AppSettings.Company = System.IO.Path.GetDirectoryName(SaveDialog.FileName)
                            AppSettings.IniValue("Software\JallaTo", "DataDir") = AppSettings.Company

                        Else

                            Exit Sub

                        End If

                    End If

                    curFile = AppSettings.Company & Chr(92) & "reg.ini"

                    ' The old key file is removed before the new key is written to the same path.
                    If System.IO.File.Exists(curFile) Then System.IO.File.Delete(curFile)

                    System.IO.File.WriteAllText(AppSettings.Company & Chr(92) & "regN.ini", "User=" & uName)
                    System.IO.File.WriteAllText(curFile, uKey)

                    ' The status text is copied out before Dispose, because the check's result
                    ' lives only in that form's label.
                    Dim answer As New LicenseForm

                    answer.RefreshLicenseStatus(0, "License")

                    errMsg = answer.StatusLabel.Text

                    answer.Dispose()

                    If AppSettings.AllowEmptyValues Then

                        MsgBox("License Error: " & errMsg, MsgBoxStyle.Critical)
                        ' Restores the snapshot taken in Load, but AppSettings.Company itself
                        ' keeps the new directory.
                        System.IO.File.WriteAllText(curFile, validateData)
                        System.IO.File.WriteAllText(AppSettings.Company & Chr(92) & "regN.ini", "User=" & validateData2)
                        AppSettings.IniValue("Software\JallaTo", "DataDir") = attemptLocation
                    Else

                        MsgBox(AppSettings.FormatText("LicenseAccepted", "License Accepted", "", "", "") & ": " & errMsg, MsgBoxStyle.Information)
                        Me.Close()

                    End If


                End If

            End If

        Catch ex As Exception

            MsgBox("Error: " & Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Unlike a save, this writes no files; it only repoints the data directory at the folder of
    ''' the chosen file.
    ''' </summary>
    Private Sub PerformSelectFile()

        OpenDialog.InitialDirectory = System.IO.Path.GetDirectoryName(curFile)
        OpenDialog.Title = "Select License File"
        OpenDialog.FileName = "reg.ini"

        OpenDialog.Filter = "*.*|*.*"
        OpenDialog.CheckPathExists = True

        Dim response As System.Windows.Forms.DialogResult

        response = OpenDialog.ShowDialog
        If response = Windows.Forms.DialogResult.OK Then

            AppSettings.Company = System.IO.Path.GetDirectoryName(OpenDialog.FileName)

            AppSettings.IniValue("Software\JallaTo", "DataDir") = _
                System.IO.Path.GetDirectoryName(OpenDialog.FileName)

            curFile = OpenDialog.FileName

            Dim answer As New LicenseForm

            answer.RefreshLicenseStatus(0, "License")

            errMsg = answer.StatusLabel.Text

            answer.Dispose()

            If AppSettings.AllowEmptyValues Then

                MsgBox("License Error: " & errMsg, MsgBoxStyle.Critical)
                AppSettings.IniValue("Software\JallaTo", "DataDir") = attemptLocation
                ' Here Company is also reset, to the saved "DataDir" value.
                AppSettings.Company = attemptLocation

            Else

                MsgBox(AppSettings.FormatText("LicenseAccepted", "License Accepted", "", "", "") & ": " & errMsg, MsgBoxStyle.Information)
                Me.Close()

            End If

        End If
    End Sub

    Private Sub OpenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        PerformSelectFile()
    End Sub

    Private Sub LicenseForm2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ini As New IniFile(AppSettings.Company & Chr(92) & "regN.ini")

        ' Reads key "SoftKey" under section "User"; a missing value gives an empty string.
        Dim installedTo As String = Convert.ToString(ini.ReadString("User", "SoftKey", ""))

        Dim uName As String = installedTo

        ini = Nothing

        ' With no stored name, the machine name is offered instead, and that default is also what
        ' the error path would restore.
        If Len(uName) <= 0 Then uName = System.Environment.MachineName

        CompanyNameBox.Text = uName

        validateData2 = uName

        Dim savedKey As String = ""

        ' When reg.ini is absent the snapshot key stays empty, so a failed save writes an empty
        ' key file.
        If System.IO.File.Exists(AppSettings.Company & Chr(92) & "reg.ini") _
        Then savedKey = System.IO.File.ReadAllText( _
            AppSettings.Company & Chr(92) & "reg.ini") & ""

        validateData = Trim(savedKey)

        attemptLocation = AppSettings.IniValue("Software\JallaTo", "DataDir")

    End Sub

    Private Sub CompanyNameBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyNameBox.TextChanged
        Dim bEnable As Boolean
        ' Needs a name of at least 2 characters and a key of at least 11, e.g. "AB" with an
        ' 11-character key enables Save.
        bEnable = Len(CompanyNameBox.Text) > 1 And Len(LicenseKeyBox.Text) > 10
        If bEnable = True Then
            SaveButton.Enabled = True
        Else
            SaveButton.Enabled = False
        End If
    End Sub

    Private Sub LicenseKeyBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseKeyBox.TextChanged
        Dim bEnable As Boolean
        bEnable = Len(CompanyNameBox.Text) > 1 And Len(LicenseKeyBox.Text) > 10
        If bEnable = True Then
            SaveButton.Enabled = True
        Else
            SaveButton.Enabled = False
        End If
    End Sub

End Class
