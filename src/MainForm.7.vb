' Handles the main form's closing by running a fixed series of shutdown steps. Most steps run only
' when a setting read through AppSettings.IniValue matches a given value: a schedule export,
' saving the last run, opening the editor and reprocessing the schedule. It then exports the
' current file, closes the database connections, empties a folder under the app data directory and
' writes the window geometry to an ini file. Last, it saves settings for the selected tab.
Option Explicit On 

Imports JallaTo.modSQL

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Form Events"

	''' <summary>
	''' Nothing here sets e.Cancel, so the close goes ahead once these steps finish.
	''' </summary>
	Private Sub OnMainFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Dim IsLite As Boolean = IsJallatoCloud()
		Dim Response As String
		Dim Frm As ScheduleExportForm
		Dim TB As ProgressForm

		If IsLite Then
			Response = CheckMySQLWithJallatoServer()
		End If

		If Not _isBusy And AppSettings.IniValue(StringDecoder.DecodeString("|^wfy,%ptwmfy~b}~", 62460), StringDecoder.DecodeString("{scz", 61510)) = StringDecoder.DecodeString("~p|r", 61084) Then
			' _isBusy is set and not cleared in this handler, so a repeated close event skips the
			' export.
			_isBusy = True
			Frm = New ScheduleExportForm()
			' With a CommandTimeout of 0 or 6 the calendar view is attached and the export runs;
			' any other value attaches Nothing and runs no export.
			If AppSettings.CommandTimeout = 0 Or AppSettings.CommandTimeout = 6 Then
				Frm.AttachScheduleHost(False, _calendarView)
				Frm.RunExport(True, False)
			Else
				Frm.AttachScheduleHost(False, Nothing)
			End If
			Frm.Dispose()
		End If
		If AppSettings.IniValue(StringDecoder.DecodeString("!ypaupu|", 57706), StringDecoder.DecodeString("w|}}y", 58128)) = StringDecoder.DecodeString("~p|r", 61084) Then
			SaveLastRun()
		End If
		If AppSettings.IniValue(StringDecoder.DecodeString("%}b,\un~", 58482), StringDecoder.DecodeString(",\~", 62012)) = StringDecoder.DecodeString("~p|r", 61084) Then
			OpenEditor()
		End If
		If AppSettings.IniValue(StringDecoder.DecodeString("\un~|\zb}f", 62042), StringDecoder.DecodeString("y,,", 59227)) = StringDecoder.DecodeString("~p|r", 61084) Then
			_hourEnd = 1
			ProcessSchedule(False, False)
		End If

		If Len(_currentFilePath) > 0 Then
			' In lite mode the path's first two uppercase characters must match one of two
			' prefixes to be exported; otherwise only a message box is shown.
			If IS_Lite And Mid(UCase(_currentFilePath), 1, 2) <> StringDecoder.DecodeString("x", 59004) And Mid(UCase(_currentFilePath), 1, 2) <> StringDecoder.DecodeString("v_", 63067) Then
				MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("zp.(PvUluV.(>,lYKv<6,=pU ", 58796), StringDecoder.DecodeString("", 62926), "", "", ""), MsgBoxStyle.Information, StringDecoder.DecodeString("UNtuKr", 58085))
			Else
				TB = New ProgressForm()
				TB.Caption = _currentFilePath
				TB.ExportReport(True, False, 99999, 0, "", "")
				TB.Dispose()
			End If
			' The path is cleared after either branch, so the file is not handled again.
			_currentFilePath = ""
		End If

		' The disconnect happens only when SQL Server is not in use, but Close_Connections runs in
		' both cases.
		If Using_SQL_Server = False Then
			SQL_Disconnect()
		End If
		Close_Connections()

		Dim Directory As String()
		Dim File As String
		Directory = System.IO.Directory.GetFiles(AppSettings.AppDataDirectory & StringDecoder.DecodeString("!sv./vl]x", 60375))
		For Each File In Directory
			' Each file is made writable before it is deleted, and errors are swallowed for each
			' file, so one locked file does not stop the rest or the close.
			Try
				If (System.IO.File.GetAttributes(File) And System.IO.FileAttributes.ReadOnly) > 0 Then
					System.IO.File.SetAttributes(File, System.IO.FileAttributes.Normal)
				End If
				System.IO.File.Delete(File)
			Catch ex As Exception
			End Try
		Next File

		AppSettings.IsVerbose2 = True

		Dim Reg As IniFile = New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("6j`x~_=ubm}", 62059))
		' The window state is stored as the integer value of the enum, and the size and position
		' as they stand at close.
		Reg.WriteString(StringDecoder.DecodeString("yp|r}b,gpc}|m,<q{m]*", 58004), StringDecoder.DecodeString("{mavy}pg*zuj,|ob)sYxcbg~|gr}<~cbg~|gk*", 58358), Convert.ToString(CInt(WindowState)))
		Reg.WriteString(StringDecoder.DecodeString("yp|r}b,gpc}|m,<q{m]*", 58004), StringDecoder.DecodeString("|ojp*wy~}*uc{|rk*", 61194), Convert.ToString(Width))
		Reg.WriteString(StringDecoder.DecodeString("yp|r}b,gpc}|m,<q{m]*", 58004), StringDecoder.DecodeString("|ojp*yx|y~b*~yk*", 62680), Convert.ToString(Height))
		Reg.WriteString(StringDecoder.DecodeString("yp|r}b,gpc}|m,<q{m]*", 58004), StringDecoder.DecodeString("vr{}*~|aps/ypg~*", 59431), Convert.ToString(Top))
		Reg.WriteString(StringDecoder.DecodeString("yp|r}b,gpc}|m,<q{m]*", 58004), StringDecoder.DecodeString("|ojp*}`Y^*_`|}/ypg~*", 62728), Convert.ToString(Left))
		Reg = Nothing

		' Tab settings are saved only if tabs exist and the selected index is not negative.
		If MainTabs.TabCount > 0 And AppSettings.GetSelectedTab() >= 0 Then
			SaveSettings(AppSettings.GetSelectedTab())
		End If
	End Sub

#End Region

End Class
