' Manages a permissions form for a single record: it restores and saves the window's size,
' position and state through an INI file, loads an existing record by number or starts a new one,
' and enables or disables controls. FormLoad and OnFormClosing read and write the same section and
' keys, so a layout saved on closing is restored on the next load. ClearResourceFields writes into
' NameTextBox the same decoded value that UpdateControlStates treats as meaning no record, and
' those controls then stay disabled until a numeric record number is present.
Imports JallaTo

Partial Public Class PermissionsForm
    Inherits System.Windows.Forms.Form

    Private Sub FormLoad(ByVal sender As Object, e As EventArgs) Handles Me.Load
        Dim s As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))
        ' The default passed here is the same decoded value as the first Case, which does nothing
        ' and leaves the designer's size and state as they are.
        Dim sz As String = s.ReadString(StringDecoder.DecodeString("", 62630), StringDecoder.DecodeString("", 58358), StringDecoder.DecodeString("", 60942))
        Select Case sz
            Case StringDecoder.DecodeString("", 60942)
            Case StringDecoder.DecodeString("", 60944)
                Try
                    ' Any failure here is swallowed, whether from text that isn't a number or a
                    ' value outside Int16 range. If Height fails after Width was set, only the
                    ' width is kept.
                    Me.Width = Convert.ToInt16(s.ReadString(StringDecoder.DecodeString("", 62630), StringDecoder.DecodeString("", 61194), StringDecoder.DecodeString("", 57476)))
                    Me.Height = Convert.ToInt16(s.ReadString(StringDecoder.DecodeString("", 62630), StringDecoder.DecodeString("", 62680), StringDecoder.DecodeString("", 60948)))
                    ' A saved size larger than the screen is cut to 50 pixels under it. A size
                    ' exactly equal to the screen is left alone.
                    If Me.Width > Screen.PrimaryScreen.Bounds.Width Then Me.Width = Screen.PrimaryScreen.Bounds.Width - 50
                    If Me.Height > Screen.PrimaryScreen.Bounds.Height Then Me.Height = Screen.PrimaryScreen.Bounds.Height - 50
                    ' This centres the form on the primary screen. For example, a saved width of
                    ' 2000 on a 1920 screen becomes 1870, and Left becomes (1920-1870)/2 = 25. A
                    ' half-pixel result is rounded by Convert.ToInt16, so 24.5 becomes 24.
                    Me.Left = Convert.ToInt16((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2)
                    Me.Top = Convert.ToInt16((Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2)
                Catch ex As Exception
                End Try
            Case StringDecoder.DecodeString("", 60246)
                Me.WindowState = FormWindowState.Maximized
            Case Else
                Me.WindowState = FormWindowState.Normal
        End Select
        s = Nothing
        ' Controls are disabled only when the application is online and editing is not allowed. In
        ' every other case the method returns here.
        If Not AppSettings.IsOffline And Not AppSettings.AllowEdit Then
        Else
            Return
        End If
        For Each c As Control In Me.Controls
            c.Enabled = False
        Next
    End Sub
    Public Function LoadResourceById(ByVal glngLTR_Record As Integer) As Boolean
        Me.ClearResourceFields()
        Me.LoadScheduleList(0)
        ' A number above zero is put into NameTextBox before LoadResource runs, and the
        ' ActionButton is disabled afterwards. Zero or a negative number starts a new record from
        ' a freshly read data set.
        If glngLTR_Record > 0 Then
            Me.NameTextBox.Text = Convert.ToString(glngLTR_Record)
            Me.LoadResource()
            Me.ActionButton.Enabled = False
        Else
            Me._dataSet = SQL_Read_DataSet(StringDecoder.DecodeString("", 63620), Nothing, False, False, False, False)
            Me.NewResource(True)
        End If
    End Function

    Private Sub FocusResourceUrlBox(ByVal a As Object, ByVal ct As EventArgs) Handles Me.Activated
        If Me.CodeTextBox.Visible = True Then Me.CodeTextBox.Focus()
    End Sub
    Private Sub OnFormClosing(ByVal a As Object, ByVal ct As FormClosingEventArgs) Handles Me.FormClosing
        Dim a1 As IniFile
        ' An enabled ActionButton is taken to mean there are unsaved changes.
        If Me.ActionButton.Enabled = True Then
            Dim s As System.Windows.Forms.DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 59534), "Do you wish to save changes?", "", "", ""), _
                                                                         "CHANGES MADE", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If s = Windows.Forms.DialogResult.Cancel Then
                ' Cancelling stops the close and also skips saving the window layout.
                ct.Cancel = True
                Return
            End If
            If s = Windows.Forms.DialogResult.Yes Then Me.SaveSchedule()
        End If
        a1 = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62059))

        ' WindowState is written as its enum name, and FormLoad compares that text against its
        ' Case values.
        a1.WriteString(StringDecoder.DecodeString("", 62630), StringDecoder.DecodeString("", 58358), Convert.ToString(Me.WindowState))
        a1.WriteString(StringDecoder.DecodeString("", 62630), StringDecoder.DecodeString("", 61194), Convert.ToString(Me.Width))
        a1.WriteString(StringDecoder.DecodeString("", 62630), StringDecoder.DecodeString("", 62680), Convert.ToString(Me.Height))
        a1.WriteString(StringDecoder.DecodeString("", 62630), StringDecoder.DecodeString("", 59431), Convert.ToString(Me.Top))
        a1.WriteString(StringDecoder.DecodeString("", 62630), StringDecoder.DecodeString("", 62728), Convert.ToString(Me.Left))
        a1 = Nothing
    End Sub
    Private Sub UpdateControlStates()
        ' If the text is the cleared placeholder or isn't numeric, there is no loaded record, so
        ' editing and deleting are turned off.
        If Me.NameTextBox.Text = StringDecoder.DecodeString("", 60944) Or Not IsNumeric(Me.NameTextBox.Text) Then
            Me.CancelButton.Enabled = False
            Me.DeleteButton.Enabled = False
            For Each p As Control In Me.DisplayGroup.Controls
                p.Enabled = False
            Next
            Me.GeneralTab.Enabled = True
            Me.ActionButton.Enabled = False
        Else
            Me.GeneralTab.Enabled = True
            Me.CancelButton.Enabled = True
            Me.DeleteButton.Enabled = True
            For Each p As Control In Me.DisplayGroup.Controls
                p.Enabled = True
            Next
            Me.DisplayGroup.Enabled = True
            Me.mResShowResource()
        End If
        ' This check runs last so that a locked application overrides both branches above.
        If AppSettings.IsLocked Then
            Me.GeneralTab.Enabled = False
            Me.CancelButton.Enabled = False
            Me.DeleteButton.Enabled = False
        End If
    End Sub
    Private Sub ClearResourceFields()
        Me.NameTextBox.Text = StringDecoder.DecodeString("", 60944)
        Me.EmailTextBox.Text = ""
        Me.CodeTextBox.Text = ""
        Me.NotesTextBox.Text = ""
        Me.DescriptionTextBox.Text = ""
        ' A cleared record starts out with AdminCheckBox and AllowViewCheck checked and every
        ' other option unchecked.
        Me.AdminCheckBox.Checked = True
        Me.BackupCheck.Checked = False
        Me.CanEditCheck.Checked = False
        Me.SettingsEditCheckBox.Checked = False
        Me.ReportsEditCheckBox.Checked = False
        Me.AllowViewCheck.Checked = True
    End Sub

    ''' <summary>
    ''' Declaring these fields WithEvents lets Handles clauses attach event handlers to them.
    ''' </summary>
    Friend WithEvents NotesTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CanSeeResourcesOnly As System.Windows.Forms.RadioButton
    Friend WithEvents GroupComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ResourceLabel As System.Windows.Forms.Label
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents Field7v As System.Windows.Forms.CheckBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents UrlLabel As System.Windows.Forms.Label
    Friend WithEvents NewResourcesTextBox As System.Windows.Forms.TextBox
End Class
