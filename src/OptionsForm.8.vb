' Code-behind for an options dialog. Button clicks open a shared folder or file dialog and copy
' the chosen path into a text box. Key-press handlers limit what can be typed into several value
' boxes. A checkbox handler blocks one option unless another option is on, and an FTP login test
' is also provided. Changes to EnableSyncCheckBox, and the two change handlers that are not wired
' here, all go through UpdateControlStates.
Option Strict On

Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.IO

Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

#Region "Private Members"

    ''' <summary>
    ''' Field initializers run before the constructor body, so both lists already exist when
    ''' InitializeState is called.
    ''' </summary>
    Private _cachedItems As ArrayList = New ArrayList()
    Private _pendingItems As ArrayList = New ArrayList()
    Private _initialized As Boolean = False


#End Region

    Public Sub New()
        ' InitializeState runs before InitializeComponent, not after it.
        InitializeState()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Wired to CheckedChanged rather than a click, so every toggle of the sync checkbox
    ''' re-evaluates the dependent controls.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnableSyncCheckBox.CheckedChanged
        UpdateControlStates()
    End Sub
    Private Sub OnBrowseOutputClick2(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThirdButton.Click
        BrowseOutputFolder2()
    End Sub
    Private Sub OnBrowseFileClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondButton3.Click
        BrowseFile()
    End Sub
    Private Sub BrowseOutputFolder2()
        Try
            ' The suffix is joined by plain string concatenation, so AppDataDirectory and the
            ' suffix must supply the path separator between them.
            FolderDialog.SelectedPath = AppSettings.AppDataDirectory + StringDecoder.DecodeString("shAHaAtLQIlASAP^HIhA&a%aALAIPAAHAhALECaPs", 63377)
            FolderDialog.ShowNewFolderButton = True
            Dim result As System.Windows.Forms.DialogResult = FolderDialog.ShowDialog
            FolderDialog.Description = AppSettings.FormatText(StringDecoder.DecodeString("shaPACHIQePAAPdXL[]XK]WURXN[ULT", 59937), StringDecoder.DecodeString("", 61497), "", "", "")
            If result = System.Windows.Forms.DialogResult.OK Then
                ' A separator is appended so the box always holds a folder path ending in a
                ' backslash; for example, C:\Out becomes C:\Out\.
                EleventhValueBox.Text = FolderDialog.SelectedPath + "\"
            End If
        Catch ex As Exception
            ' Err.Description carries the message of the exception caught here.
            MsgBox(StringDecoder.DecodeString("shaAtLQIlAIh[MXlYak^Y`__e]", 63235) + Err.Description)
        End Try
    End Sub

    Private Sub BrowseFile()
        ' The dialog opens in the folder of ConfigValues(1); for example, C:\data\app.mdb gives
        ' C:\data.
        FileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(AppSettings.ConfigValues(1))
        FileDialog.Title = AppSettings.FormatText(StringDecoder.DecodeString("bhiXK[NAacdaZQX_e___aAYWU][_lhiXK[N", 60010), StringDecoder.DecodeString("", 58524), "", "", "")
        ' Clearing FileName stops the previous selection from being prefilled.
        FileDialog.FileName = ""
        ' The filter uses the "label|pattern" form. The formatted label is closed by "*.mdb)", and
        ' only .mdb files are listed.
        FileDialog.Filter = AppSettings.FormatText(StringDecoder.DecodeString("pPaUkYKN[KPURX]eK]ZKYA`cXKZKNQTD", 61080), StringDecoder.DecodeString("", 61337), "", "", "") & "*.mdb)|*.mdb"
        FileDialog.CheckPathExists = True
        Dim result As System.Windows.Forms.DialogResult = Me.FileDialog.ShowDialog
        If result = System.Windows.Forms.DialogResult.OK Then
            ' The box changes only on OK, so Cancel keeps the earlier value.
            FileNameBox.Text = FileDialog.FileName
        End If
    End Sub
    Private Sub ClearFileName(ByVal sender As Object, ByVal e As System.EventArgs) Handles FourthButton.Click
        FileNameBox.Text = ""
    End Sub
    Private Sub OnBrowseFolderClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FifthButton.Click
        BrowseFolder(0)
    End Sub
    ''' <summary>
    ''' index picks the target box: 0 fills FirstFolderBox and 1 fills CustomZoomTextBox. Any other
    ''' value shows the dialog but drops the result.
    ''' </summary>
    Private Sub BrowseFolder(ByVal index As Integer)
        Try
            FolderDialog.SelectedPath = AppSettings.AppDataDirectory + StringDecoder.DecodeString("shAHaAtLQIlAHaAPALh", 63377)
            Dim result As System.Windows.Forms.DialogResult = FolderDialog.ShowDialog
            If result = System.Windows.Forms.DialogResult.OK Then
                Select Case index
                    Case 0
                        FirstFolderBox.Text = FolderDialog.SelectedPath
                    Case 1
                        CustomZoomTextBox.Text = FolderDialog.SelectedPath
                End Select
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("shaAtLQIlAIh[PQX]NhaA[P", 58880) + Err.Description)
        End Try
    End Sub
    Private Sub OnSettingChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        UpdateControlStates()

    End Sub
    Private Sub OnOptionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateControlStates()
    End Sub
    ''' <summary>
    ''' A keystroke is swallowed unless its character occurs in the allowed set or it is backspace
    ''' (code 8). Setting Handled keeps the character out of the box.
    ''' </summary>
    Private Sub FilterPortKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SeventhValueBox.KeyPress
        Dim allowed As String = StringDecoder.DecodeString("", 63446)
        ' InStr is 1-based and returns 0 when the character is absent.
        If InStr(1, allowed, e.KeyChar) <= 0 And Not Convert.ToInt32(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub
    Private Sub FilterNumberKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles EighthValueBox.KeyPress
        ' Digits only. For example, typing "a" gives InStr 0, so it is blocked, while backspace
        ' passes.
        If InStr(1, "0123456789", e.KeyChar) <= 0 And Not Convert.ToInt32(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub
    Private Sub FilterCountKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NinthValueBox.KeyPress
        ' Same rule as the port filter, with the same allowed set.
        Dim allowed As String = StringDecoder.DecodeString("", 63446)
        If InStr(1, allowed, e.KeyChar) <= 0 And Not Convert.ToInt32(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub
    Private Sub FilterDelayKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TenthValueBox.KeyPress
        Dim allowed As String = StringDecoder.DecodeString("", 63446)
        If InStr(1, allowed, e.KeyChar) <= 0 And Not Convert.ToInt32(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub
    Private Sub FilterLimitKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FirstTextBox.KeyPress
        Dim allowed As String = StringDecoder.DecodeString("", 63446)
        If InStr(1, allowed, e.KeyChar) <= 0 And Not Convert.ToInt32(e.KeyChar) = 8 Then
            e.Handled = True
        End If
    End Sub
    Private Sub ValidateOptions(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstCheckBox.CheckedChanged
        Dim isChecked As Boolean = FirstCheckBox.Checked
        If isChecked Then
            ' FirstCheckBox may stay checked only while SecondOptionCheckBox is checked.
            ' Unchecking it here raises CheckedChanged again, but isChecked is then False, so the
            ' handler does not loop.
            If Not SecondOptionCheckBox.Checked Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("\[NVmZSQX[MDLmRPX\TD", 62730), StringDecoder.DecodeString("", 63424), "", "", ""), MsgBoxStyle.Information)
                FirstCheckBox.Checked = False
            End If
        End If
    End Sub
    Private Sub TestFtpConnection(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cur_cursor As Cursor
        cur_cursor = Cursors.WaitCursor
        Cursor.Current = cur_cursor
        ' The client is built from the host, user and password as typed at the moment of the
        ' click.
        Dim client As New Utilities.FTP.FTPclient(FtpHostBox.Text, FtpUserBox.Text, FtpPasswordBox.Text)
redo:
        Try
            ' Success means only that this call returned without throwing. The Boolean is not
            ' inspected, so the success message appears whether or not the file exists.
            Dim result As Boolean = client.FtpFileExists(StringDecoder.DecodeString("AaAtLQIl", 61664))
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("shQPHMK]NLA_QTgksIlBZGVY_iAKWZU]Z_[^", 58651), StringDecoder.DecodeString("", 62250), "", "", ""), MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("shAKLXKMN^ITIlAIh[LX]_", 60815) + Err.Description)
        End Try
        client = Nothing
        ' Placed after the Try block, so the default cursor comes back on both the success and the
        ' failure path.
        Cursor.Current = Cursors.Default
    End Sub
End Class
