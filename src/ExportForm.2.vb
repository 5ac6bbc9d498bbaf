' Holds part of the export dialog: two properties wrap the busy flag and current file path,
' ConfigureExport records the date inputs and keeps the calling form, and the WithEvents fields
' hold the dialog's controls. ConfigureExport chooses which of three fields receives the calling
' form from AppSettings.CommandTimeout. For values 0 and 6 it also fills the page-width box.
Partial Public Class ExportForm
	Inherits System.Windows.Forms.Form
	
	Property IsBusy() As Boolean
		Get
			Return _busy
		End Get
		Set(ByVal Value As Boolean)
			_busy = Value
		End Set
	End Property

	Property CurrentFilePath() As String
		Get
			Return _imagePath
		End Get
		Set(ByVal Value As String)
			_imagePath = Value
		End Set
	End Property

	Sub ConfigureExport(ByVal anchorDate As Date, ByVal dayOffset As Short, ByVal sourceForm As Form)

        Me._anchorDate = anchorDate
        Me._dayOffset = dayOffset
        ' A missing source form still records the date and offset but leaves the page width and
        ' all three form fields untouched.
        If sourceForm Is Nothing = True Then Exit Sub
        ' CommandTimeout values other than 0, 1, 2, 4 and 6 store no source form at all.
        If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
            Me._account = sourceForm
            Try
                ' The two (Width - ListWidth) factors cancel, so the result is 1160 / ((dayOffset
                ' + 1) * 2.7) rounded to an integer: offset 0 gives 429.6, shown as 430, and
                ' offset 1 gives 214.8, shown as 215. A zero-width area makes the expression NaN,
                ' Convert.ToInt32 then throws, and the empty Catch leaves the text box as it was.
                Me.PageWidthTextBox.Text = Convert.ToString(Convert.ToInt32((_account.ScheduleControl.Width - _account.ScheduleControl.ListWidth) / ((Me._dayOffset + 1) * 2.7) * (1160 / (_account.ScheduleControl.Width - _account.ScheduleControl.ListWidth))))
            Catch ex As Exception

            End Try
        ElseIf AppSettings.CommandTimeout = 1 Or AppSettings.CommandTimeout = 2 Then
            Me._buffers = sourceForm
        ElseIf AppSettings.CommandTimeout = 4 Then
            Me._imageWriter = sourceForm
        End If

    End Sub

	''' <summary>
	''' WithEvents lets Handles clauses in the class attach to these controls' events.
	''' </summary>
	Friend WithEvents GrayscaleCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PrintTab As System.Windows.Forms.TabPage
    Friend WithEvents DetailTabs2 As System.Windows.Forms.TabControl
    Friend WithEvents PrinterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DuplexLabel As System.Windows.Forms.Label
    Friend WithEvents FileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DefaultCheck As System.Windows.Forms.CheckBox
    Friend WithEvents BrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents AutoSaveCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CountBox As System.Windows.Forms.TextBox
    Friend WithEvents DatePickerEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents DatePickerStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents DaysLabel As System.Windows.Forms.Label
    Friend WithEvents DaysPerTextReportTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FitToPageRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PreviewPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents FilterFileButton As System.Windows.Forms.Button
    Friend WithEvents PrintToFileCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DayCombo As System.Windows.Forms.ComboBox
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents PaperSizeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MediaLabel As System.Windows.Forms.Label
    Friend WithEvents FilterImageButton As System.Windows.Forms.Button
    Friend WithEvents NupCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DuplexCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Shadows hides the inherited Form.HelpButton property, so this name on ExportForm refers to
    ''' the button instead.
    ''' </summary>
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents OpenButton As System.Windows.Forms.Button
End Class
