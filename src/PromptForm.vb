' A yes/no prompt that can remember the user's answer in an INI file in the application data
' directory, stored under a key equal to UserName. ValidateLogFile runs first: it reads the stored
' entry and, if a remembered answer still applies, sets DialogResult and returns False. Otherwise
' the dialog is shown, and CountdownTimer can answer on its own when SecondsLeft runs out.
' Clicking Yes or No saves an entry chosen by ActionComboBox under the same section and key that
' ValidateLogFile reads back.
Imports System.IO

Public Class PromptForm

    ''' <summary>
    ''' Text copied into LogTextBox when ValidateLogFile runs, so it must be set before that call.
    ''' </summary>
    Private mMessage As String
    ''' <summary>
    ''' INI key for this user's stored entry; the button handlers write it and ValidateLogFile reads
    ''' it.
    ''' </summary>
    Private mUserName As String
    ''' <summary>
    ''' Countdown length in timer ticks; zero or less leaves the timer handler doing nothing.
    ''' </summary>
    Private mSecondsLeft As Integer
    ''' <summary>
    ''' Picks the answer the countdown gives: 1 means No, and any other value means Yes.
    ''' </summary>
    Private mMode As Integer

    Public Property Message() As String
        Get
            Return mMessage
        End Get
        Set(ByVal value As String)
            mMessage = value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return mUserName
        End Get
        Set(ByVal value As String)
            mUserName = value
        End Set
    End Property

    Public Property SecondsLeft() As Integer
        Get
            Return mSecondsLeft
        End Get
        Set(ByVal value As Integer)
            mSecondsLeft = value
        End Set
    End Property

    Public Property Mode() As Integer
        Get
            Return mMode
        End Get
        Set(ByVal value As Integer)
            mMode = value
        End Set
    End Property

    ''' <summary>
    ''' Index 0 matches no branch, so nothing is stored. Indexes 1 and 2 store a prefix plus the
    ''' current time, index 3 stores a prefix plus LogFilePath2, and index 4 stores a marker alone.
    ''' </summary>
    Private Sub YesButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles YesButton.Click
        Dim settings As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 59949))
        ' These indexes follow the order of the five items added in PromptForm_Load.
        If ActionComboBox.SelectedIndex = 1 Then
            settings.WriteString(StringDecoder.DecodeString("", 63395), mUserName, StringDecoder.DecodeString("", 63539) & Now.ToString(StringDecoder.DecodeString("", 58511)))
        ElseIf ActionComboBox.SelectedIndex = 2 Then
            settings.WriteString(StringDecoder.DecodeString("", 63395), mUserName, StringDecoder.DecodeString("", 59501) & Now.ToString(StringDecoder.DecodeString("", 58511)))
        ElseIf ActionComboBox.SelectedIndex = 3 Then
            settings.WriteString(StringDecoder.DecodeString("", 63395), mUserName, StringDecoder.DecodeString("", 60753) & AppSettings.LogFilePath2)
        ElseIf ActionComboBox.SelectedIndex = 4 Then
            settings.WriteString(StringDecoder.DecodeString("", 63395), mUserName, StringDecoder.DecodeString("", 62191))
        End If
        settings = Nothing
        DialogResult = System.Windows.Forms.DialogResult.Yes
    End Sub

    ''' <summary>
    ''' Mirrors YesButton_Click with its own set of prefixes, so ValidateLogFile can tell a stored
    ''' No from a stored Yes by the entry's first character.
    ''' </summary>
    Private Sub NoButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NoButton.Click
        Dim settings As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 59949))
        If ActionComboBox.SelectedIndex = 1 Then
            settings.WriteString(StringDecoder.DecodeString("", 63395), mUserName, StringDecoder.DecodeString("", 58777) & Now.ToString(StringDecoder.DecodeString("", 58511)))
        ElseIf ActionComboBox.SelectedIndex = 2 Then
            settings.WriteString(StringDecoder.DecodeString("", 63395), mUserName, StringDecoder.DecodeString("", 57713) & Now.ToString(StringDecoder.DecodeString("", 58511)))
        ElseIf ActionComboBox.SelectedIndex = 3 Then
            settings.WriteString(StringDecoder.DecodeString("", 63395), mUserName, StringDecoder.DecodeString("", 62915) & AppSettings.LogFilePath2)
        ElseIf ActionComboBox.SelectedIndex = 4 Then
            settings.WriteString(StringDecoder.DecodeString("", 63395), mUserName, StringDecoder.DecodeString("", 60581))
        End If
        settings = Nothing
        DialogResult = System.Windows.Forms.DialogResult.No
    End Sub

    ''' <summary>
    ''' Returns True when no stored answer applies. Returns False after setting DialogResult from
    ''' the stored answer, Yes or No depending on which marker the entry's first character matches.
    ''' </summary>
    Public Function ValidateLogFile() As Boolean
        LogTextBox.Text = mMessage
        ' Creates an empty file if none exists, so the read below has a file to open.
        If Not File.Exists(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 59949)) Then
            File.Create(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 59949)).Dispose()
        End If
        Dim settings As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 59949))
        ' A missing key reads as "", and a decoded suffix is appended before the character checks.
        Dim entry As String = settings.ReadString(StringDecoder.DecodeString("", 63395), mUserName, "") & StringDecoder.DecodeString("", 61026)
        settings = Nothing
        ' Character 1 picks a rule: a 60-second window, a 3600-second window, or a match against
        ' LogFilePath2. Any other character makes the answer permanent.
        If entry.Substring(0, 1) = StringDecoder.DecodeString("", 62191) Then
            If entry.Substring(1, 1) = StringDecoder.DecodeString("", 61084) Then
                ' The time is read from fixed positions: characters 2–5 give the year, 7–8 the
                ' month, 10–11 the day, 13–14 the hour and 16–17 the minute, with one character
                ' between each field. Seconds are dropped.
                Dim stamp As New DateTime(CInt(entry.Substring(2, 4)), CInt(entry.Substring(7, 2)), CInt(entry.Substring(10, 2)), CInt(entry.Substring(13, 2)), CInt(entry.Substring(16, 2)), 0, 0)
                ' For example, an entry saved 45 seconds ago gives 45, which is not over 60, so
                ' the stored Yes is applied. At 61 seconds the method returns True.
                If DateDiff(DateInterval.Second, stamp, Now) > 60L Then Return True
                DialogResult = System.Windows.Forms.DialogResult.Yes
                Return False
            End If
            If entry.Substring(1, 1) = StringDecoder.DecodeString("", 60246) Then
                Dim stamp As New DateTime(CInt(entry.Substring(2, 4)), CInt(entry.Substring(7, 2)), CInt(entry.Substring(10, 2)), CInt(entry.Substring(13, 2)), CInt(entry.Substring(16, 2)), 0, 0)
                If DateDiff(DateInterval.Second, stamp, Now) > 3600L Then Return True
                DialogResult = System.Windows.Forms.DialogResult.Yes
                Return False
            End If
            If entry.Substring(1, 1) = StringDecoder.DecodeString("", 58278) Then
                ' The stored path must equal the current LogFilePath2, and that path must not be
                ' empty. Otherwise the method returns True.
                If entry.Substring(0, Len(AppSettings.LogFilePath2) + 2) = StringDecoder.DecodeString("", 60753) & AppSettings.LogFilePath2 And Not (AppSettings.LogFilePath2 = "") Then
                    DialogResult = System.Windows.Forms.DialogResult.Yes
                    Return False
                End If
                Return True
            End If
            DialogResult = System.Windows.Forms.DialogResult.Yes
            Return False
        ElseIf entry.Substring(0, 1) = StringDecoder.DecodeString("", 60581) Then
            If entry.Substring(1, 1) = StringDecoder.DecodeString("", 61084) Then
                Dim stamp As New DateTime(CInt(entry.Substring(2, 4)), CInt(entry.Substring(7, 2)), CInt(entry.Substring(10, 2)), CInt(entry.Substring(13, 2)), CInt(entry.Substring(16, 2)), 0, 0)
                If DateDiff(DateInterval.Second, stamp, Now) > 60L Then Return True
                DialogResult = System.Windows.Forms.DialogResult.No
                Return False
            End If
            If entry.Substring(1, 1) = StringDecoder.DecodeString("", 60246) Then
                Dim stamp As New DateTime(CInt(entry.Substring(2, 4)), CInt(entry.Substring(7, 2)), CInt(entry.Substring(10, 2)), CInt(entry.Substring(13, 2)), CInt(entry.Substring(16, 2)), 0, 0)
                If DateDiff(DateInterval.Second, stamp, Now) > 3600L Then Return True
                DialogResult = System.Windows.Forms.DialogResult.No
                Return False
            End If
            If entry.Substring(1, 1) = StringDecoder.DecodeString("", 58278) Then
                If entry.Substring(0, Len(AppSettings.LogFilePath2) + 2) = StringDecoder.DecodeString("", 62915) & AppSettings.LogFilePath2 And Not (AppSettings.LogFilePath2 = "") Then
                    DialogResult = System.Windows.Forms.DialogResult.No
                    Return False
                End If
                Return True
            End If
            DialogResult = System.Windows.Forms.DialogResult.No
            Return False
        End If
        ' Reached when the first character matches neither marker, including when no entry is
        ' stored.
        Return True
    End Function

    ''' <summary>
    ''' Gives focus back to YesButton each time the form is activated.
    ''' </summary>
    Private Sub PromptForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        YesButton.Focus()
    End Sub

    ''' <summary>
    ''' Fills the action list in the order that the click handlers' indexes expect. Index 0 is
    ''' preselected and stores nothing.
    ''' </summary>
    Private Sub PromptForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ActionComboBox.Items.Add(StringDecoder.DecodeString("", 59394))
        ActionComboBox.Items.Add(StringDecoder.DecodeString("", 61189))
        ActionComboBox.Items.Add(StringDecoder.DecodeString("", 62281))
        ActionComboBox.Items.Add(StringDecoder.DecodeString("", 58653))
        ActionComboBox.Items.Add(StringDecoder.DecodeString("", 57781))
        ActionComboBox.SelectedIndex = 0
        LogTextBox.SelectionStart = 0
        LogTextBox.SelectionLength = 0
    End Sub

    ''' <summary>
    ''' Each tick lowers the count by one. When it reaches zero, the form closes with the default
    ''' answer set by Mode.
    ''' </summary>
    Private Sub CountdownTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles CountdownTimer.Tick
        If mSecondsLeft > 0 Then
            mSecondsLeft -= 1
            If mMode = 1 Then
                ' The label shows one less than the remaining count. From 3, the first tick leaves
                ' 2 and displays 1, and the third tick reaches 0 and closes the form.
                NoButton.Text = StringDecoder.DecodeString("", 60296) & CStr(mSecondsLeft - 1) & StringDecoder.DecodeString("", 59505)
                NoButton.Focus()
                ' Close runs only once, because later ticks find mSecondsLeft at 0 and do nothing.
                If mSecondsLeft = 0 Then
                    DialogResult = System.Windows.Forms.DialogResult.No
                    Close()
                End If
            Else
                YesButton.Text = StringDecoder.DecodeString("", 62973) & CStr(mSecondsLeft - 1) & StringDecoder.DecodeString("", 59505)
                YesButton.Focus()
                If mSecondsLeft = 0 Then
                    DialogResult = System.Windows.Forms.DialogResult.Yes
                    Close()
                End If
            End If
        End If
    End Sub

End Class
