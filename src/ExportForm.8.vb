' Restricts typing in several text boxes to a fixed set of allowed characters plus backspace,
' ticks the archive checkbox whenever the page width text changes, and lets the user pick an
' output file through a save dialog. The browse handler starts the dialog from the current file
' name text. If the chosen file already exists, it asks before deleting it, and only then writes
' the path back and records its folder in _lastDirectory.
Partial Public Class ExportForm
    Inherits System.Windows.Forms.Form

    Private _hasChanges As Boolean = False
    Private _lastPath As String = ""
    Private _disposed As Boolean = False
    Private _chunkSize As Integer = 0
    Private _outputPath As String = ""
    Private _imagePath As String = ""
    Private _pageHeader As String = ""
    Private _filterPath As String = ""
    Private _calendarPainter As MainForm5 = New MainForm5
    Private _account As ScheduleForm4 = New ScheduleForm4
    Private _buffers As EventListView = New EventListView
    Private _imageWriter As CalendarForm = New CalendarForm
    Private _colStart As Integer = 1
    Private _colIndex As Integer = 1
    Private _colStep As Integer = 1
    Private _cellIndex As Integer = 1
    Private _lastDirectory As String = AppSettings.AppDataDirectory
    Private _statusText As String = ""
    Private _periodCount As Integer = 1
    Private _defaultFileName As String = AppSettings.AppDataDirectory + StringDecoder.DecodeString("", 58525)

    Public Sub New()
        InitializeComponent()
        ApplyLocalizedText()
    End Sub

    Private Sub ValidatePathKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PageWidthTextBox.KeyPress
        ' InStr returns 0 when the typed character is not in the allowed set. Such keys are
        ' swallowed by setting Handled, except character code 8 (backspace), so the user can still
        ' delete.
        If InStr(1, StringDecoder.DecodeString("", 63446), CStr(e.KeyChar)) <= 0 And Convert.ToInt32(e.KeyChar) <> 8 Then e.Handled = True
    End Sub
    Private Sub OnOverwriteCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageWidthTextBox.TextChanged
        ' The guard only sets Checked when the box is still unticked.
        If ArchiveCheck.Checked = False Then ArchiveCheck.Checked = True
    End Sub
    Private Sub ValidateNameKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FirstInputBox.KeyPress, SecondInputBox.KeyPress, NotesBox.KeyPress, FourthInputBox.KeyPress
        ' Applies the same key rule as the page width box, to four more inputs.
        If InStr(1, StringDecoder.DecodeString("", 63446), CStr(e.KeyChar)) <= 0 And Convert.ToInt32(e.KeyChar) <> 8 Then e.Handled = True
    End Sub
    Private Sub OnBrowseSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Try
            SaveDialog.FileName = IO.Path.GetFileName(FileNameTextBox.Text)
            SaveDialog.Title = StringDecoder.DecodeString("", 62971)
            SaveDialog.Filter = StringDecoder.DecodeString("", 59098)
            ' Turning off CheckFileExists lets the user name a file that does not exist yet.
            SaveDialog.CheckFileExists = False
            SaveDialog.InitialDirectory = IO.Path.GetDirectoryName(FileNameTextBox.Text)

            Dim ret As DialogResult = SaveDialog.ShowDialog()
            If ret = DialogResult.OK Then
                If SaveDialog.FileName = "" Then Return
                If (IO.File.Exists(SaveDialog.FileName)) Then
                    If (MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58176), StringDecoder.DecodeString("", 62409), "", "", ""), MsgBoxStyle.YesNo) = MsgBoxResult.No) Then Return
                    ' Answering Yes removes the old file right away, before any export is written.
                    ' Answering No leaves the text box unchanged.
                    IO.File.Delete(SaveDialog.FileName)
                End If
                ' If the file still exists after the delete, the user is told and the previous
                ' path is kept.
                If (IO.File.Exists(SaveDialog.FileName)) Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 62548), StringDecoder.DecodeString("", 62854), "", "", ""))
                    Return
                End If

                FileNameTextBox.Text = SaveDialog.FileName
                ' _lastDirectory changes only when a usable path was accepted.
                _lastDirectory = IO.Path.GetDirectoryName(FileNameTextBox.Text)

            End If
        Catch ex As Exception
            ' Err.Description holds the message of the exception caught here.
            MsgBox(StringDecoder.DecodeString("", 63633) & Err.Description)
        End Try
    End Sub

End Class
