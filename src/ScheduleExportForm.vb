''' <summary>
''' Exports the schedule of one or all main-window tabs as HTML into a per-tab output folder, and
''' can upload the result over FTP. The constructor loads every export setting from Data.ini into
''' fields. AttachScheduleHost must then supply the schedule host form, because RunExport uses it.
''' RunExport prepares the folder and swaps in a saved filter. It then calls either ExportToHTML,
''' which fills one page from database queries, or ExportImageMapHTML, which renders the host's
''' schedule control to images and writes image-map pages. ExportImageMapHTML changes the control's
''' view and puts it back on both its success and error paths.
''' </summary>
Public Class ScheduleExportForm

    Dim DatabaseFileName As String = ""
    ''' <summary>
    ''' Day offset from today at which both exporters start their date window; a negative value
    ''' starts the window in the past.
    ''' </summary>
    Dim ExportToFile_Day_Count As Integer
    ''' <summary>
    ''' Read from the DayNo key but used as a pixel width. A zero falls back to 90 percent of the
    ''' primary screen width, and ExportImageMapHTML raises it to at least the list width plus 100.
    ''' What remains after the list is split across the days of one page.
    ''' </summary>
    Dim ExportToFile_NoOfDays As Integer
    ''' <summary>
    ''' Read from the Height key and written into the page template as a height. ExportImageMapHTML
    ''' replaces a zero with the first rendered image height, and because this is a field the new
    ''' value stays for later runs of the same instance.
    ''' </summary>
    Dim ExportToFolder_Filenames As Integer
    ''' <summary>
    ''' Number of days on one rendered page. EndDate_Range is divided by it to get the page count,
    ''' and a value of 1 switches bar positions to an hourly scale. A zero makes that division
    ''' infinite, so the conversion throws and the export ends in its error handler.
    ''' </summary>
    Dim ExportToFolder_Filenames_Width As Integer
    ''' <summary>
    ''' The value 1 makes RunExport use ExportToHTML instead of ExportImageMapHTML; the value only
    ''' matters when AutoUpload is false.
    ''' </summary>
    Dim ExportChangesOnly As Integer
    Dim ExportToFolder_Path As String = ""
    ''' <summary>
    ''' Total number of days covered: the span of the ExportToHTML query window and the numerator of
    ''' the page count in ExportImageMapHTML.
    ''' </summary>
    Dim EndDate_Range As Integer
    ''' <summary>
    ''' Read from the HiddenDays key. Any value other than 7 makes ExportImageMapHTML shift each
    ''' page back to that weekday, with Monday counting as 1, and widens its event query by a week
    ''' on both sides. The value 7 turns the shift off, and pages narrower than 7 days force it to
    ''' 7.
    ''' </summary>
    Dim StartDate_Offset As Integer
    ''' <summary>
    ''' When true, RunExport walks every tab instead of only the selected one. An automatic export
    ''' may clear it after asking, and the cleared value stays for later runs.
    ''' </summary>
    Dim ImageFormat As Boolean
    ''' <summary>
    ''' Chooses the image-map area markup that links to a per-bar page, and turns on writing those
    ''' per-bar pages.
    ''' </summary>
    Dim GenerateHTML As Boolean
    ''' <summary>
    ''' Upload settings, read once by the constructor. Upload happens only when this is true and
    ''' Upload_Directory has at least three characters.
    ''' </summary>
    Dim Upload_HTML As Boolean
    Dim Upload_Server As String = ""
    Dim Upload_Directory As String = ""
    Dim Upload_Username As String = ""
    Dim Upload_Password As String = ""
    ''' <summary>
    ''' Starts with one fixed value and is switched to another when AcceptChanges is set.
    ''' ExportImageMapHTML compares it with the starting value to decide whether to save a GIF copy
    ''' of each page image and delete the JPG files afterwards. It is also inserted into the page
    ''' markup next to the image size.
    ''' </summary>
    Dim FTP_Overwrite_Text As String = StringDecoder.DecodeString("", 61863)
    ''' <summary>
    ''' Reset by each RunExport from whether Timetable_EntryText.ini exists. ExportImageMapHTML
    ''' reads that template and writes entry files only while this is true.
    ''' </summary>
    Dim File_TimetableEntries_Exists As Boolean = True
    ''' <summary>
    ''' Host schedule form set by AttachScheduleHost. RunExport and ExportImageMapHTML use it
    ''' without a null check, so it has to be attached first; otherwise the first use throws and
    ''' RunExport's handler reports the error.
    ''' </summary>
    Dim FrmJallaTo As ScheduleForm4
    Dim dt_ScheduleStartDate As Integer
    Dim dt_ScheduleEndDate As Integer
    Dim dt_ScheduleRowHeight As Double

    ''' <summary>
    ''' Loads the settings in the order written. A failed conversion, such as a non-numeric DayCount
    ''' making Convert.ToInt32 throw, shows the error and skips every read after it. Later fields
    ''' then keep their declared defaults, while earlier ones keep what was loaded.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ApplyLocalizedText()

        Dim oSet As IniFile

        With Me
            Try
                oSet = New IniFile(AppSettings.AppDataDirectory & "Data.ini")

                DatabaseFileName = Convert.ToString(oSet.ReadString("Data", "Filename", StringDecoder.DecodeString("", 62419)))
                ExportToFile_Day_Count = Convert.ToInt32(oSet.ReadString("Data", "DayCount", StringDecoder.DecodeString("", 63066)))
                ExportToFile_NoOfDays = Convert.ToInt32(oSet.ReadString("Data", "DayNo", StringDecoder.DecodeString("", 60944)))

                ' Example: on a primary screen 1920 pixels wide, a stored zero becomes
                ' CInt(1728.0) = 1728.
                If ExportToFile_NoOfDays = 0 Then ExportToFile_NoOfDays = CInt(Screen.PrimaryScreen.Bounds.Width * 0.9)

                ExportToFolder_Filenames = Convert.ToInt32(oSet.ReadString("Data", "Height", StringDecoder.DecodeString("", 60944)))
                ExportToFolder_Filenames_Width = Convert.ToInt32(oSet.ReadString("Data", "Width", StringDecoder.DecodeString("", 62558)))
                EndDate_Range = Convert.ToInt32(oSet.ReadString("Data", StringDecoder.DecodeString("", 57544), StringDecoder.DecodeString("", 59651)))
                StartDate_Offset = Convert.ToInt32(oSet.ReadString("Data", "HiddenDays", StringDecoder.DecodeString("", 60944)))

                ExportToFolder_Path = Convert.ToString(oSet.ReadString("Data", "Path", AppSettings.SourceLabel & ""))
                ' CBool on these strings accepts numeric text such as "0" or "1" and words such as
                ' "True"; any other text throws and lands in the handler below.
                ImageFormat = CBool(oSet.ReadString("Data", "ImageFormat", StringDecoder.DecodeString("", 60944)))
                GenerateHTML = CBool(oSet.ReadString("Data", "GenerateHTML", "0"))
                ExportChangesOnly = Convert.ToInt32(oSet.ReadString("Data", "ExportChangesOnly", "0"))
                Upload_HTML = CBool(oSet.ReadString("Data", "Upload_HTML", StringDecoder.DecodeString("", 60944)))

                Upload_Username = Convert.ToString(oSet.ReadString("Data", "Username", ""))
                Upload_Password = Convert.ToString(oSet.ReadString("Data", "Password", ""))
                Upload_Server = Convert.ToString(oSet.ReadString("Data", "Server", StringDecoder.DecodeString("", 59292)))
                Upload_Directory = Convert.ToString(oSet.ReadString("Data", "Directory", StringDecoder.DecodeString("", 62177)))

                Dim newtext As Boolean = CBool(oSet.ReadString("Data", "AcceptChanges", StringDecoder.DecodeString("", 60944)))
                ' The overwrite text is swapped only here, so it keeps its starting value for the
                ' life of the form unless AcceptChanges is set.
                If newtext Then FTP_Overwrite_Text = StringDecoder.DecodeString("", 61255)

                oSet = Nothing
            Catch ex As Exception
                ' Exit Sub leaves the constructor after the message; the form is still created,
                ' with whatever fields were loaded before the failure.
                MsgBox(StringDecoder.DecodeString("", 57761) & Err.Description) : Exit Sub
            End Try
        End With
    End Sub

    Private Sub ApplyLocalizedText()
        ' Sets the initial caption. RunExport overwrites Me.Text at every stage, so this text
        ' shows only until an export starts.
        TryCast(Me, Form).Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59559), "Export to file progress...", "", "", "")
    End Sub

    ''' <summary>
    ''' A null form shows a message and keeps whatever host was attached before. CType throws
    ''' InvalidCastException when the form is not a ScheduleForm4, and nothing here catches it, so
    ''' it reaches the caller.
    ''' </summary>
    Public Sub AttachScheduleHost(ByVal ShowProgress As Boolean, ByVal HostForm As System.Windows.Forms.Form)
        If HostForm Is Nothing Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60736), StringDecoder.DecodeString("", 59654), "", "", ""))
        Else
            FrmJallaTo = CType(HostForm, ScheduleForm4)
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole export. Its Finally block resets the cursor and, when a host is attached,
    ''' clears the host's busy flag, including on the early Exit Sub paths. For each tab it makes
    ''' the output folder, saves the current filter and loads the export filter, clears the folder,
    ''' generates the HTML, copies support files, uploads, then reloads the saved filter and group.
    ''' Answering No to creating a folder ends the run for all remaining tabs.
    ''' </summary>
    Public Sub RunExport(Optional ByVal AutoExport As Boolean = False, Optional ByVal AutoUpload As Boolean = False)
        Try
            If Me.Visible = False Then Me.Show()
            Me.ProgressBar1.Value = 0
            ' 600 is the wrap point of ExportImageMapHTML's per-bar counter; ExportToHTML resets
            ' the maximum to its resource count instead.
            Me.ProgressBar1.Maximum = 600
            Me.Refresh()
            FrmJallaTo.IsBusy = True
            ' The three dt_ schedule fields are handed to AppSettings.GetDayWindow at the start of
            ' every run.
            AppSettings.GetDayWindow(dt_ScheduleStartDate, dt_ScheduleEndDate, dt_ScheduleRowHeight)

            ' Only an automatic export with image format asks first. Answering No clears the field
            ' itself, so this run and every later run of this instance export just the selected
            ' tab.
            If AutoExport And ImageFormat Then
                Dim response As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 61381), StringDecoder.DecodeString("", 63335), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = DialogResult.No Then ImageFormat = False
            End If

            ' The three templates checked here are required by the image-map exporter. A missing
            ' one shows a message naming the source folder and ends the run before anything is
            ' written.
            If Not System.IO.File.Exists(AppSettings.SourceFolder & "Timetable_Export.ini") Then MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58654), StringDecoder.DecodeString("", 58800), "", "", "") & StringDecoder.DecodeString("", 59592) & AppSettings.SourceFolder & StringDecoder.DecodeString("", 61701)) : Exit Sub
            If Not System.IO.File.Exists(AppSettings.SourceFolder & "Timetable_Export.htm") Then MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58654), StringDecoder.DecodeString("", 58800), "", "", "") & StringDecoder.DecodeString("", 59592) & AppSettings.SourceFolder & StringDecoder.DecodeString("", 59168)) : Exit Sub
            If Not System.IO.File.Exists(AppSettings.SourceFolder & "Timetable_Entries.htm") Then MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58654), StringDecoder.DecodeString("", 58800), "", "", "") & StringDecoder.DecodeString("", 59592) & AppSettings.SourceFolder & StringDecoder.DecodeString("", 57702)) : Exit Sub
            ' The entry-text template is optional, so its presence is recorded instead of ending
            ' the run.
            File_TimetableEntries_Exists = System.IO.File.Exists(AppSettings.SourceFolder & "Timetable_EntryText.ini")

            ' The tab loop runs from iStart_time to iCount_time - 1. Example: with 4 tabs and tab
            ' 2 selected, image format gives tabs 0 to 3; otherwise both bounds give tab 2 only.
            Dim iCount_time As Integer = 1
            Dim iStart_time As Integer = 0
            Dim StartIndex As Integer = Reporting.MainForm.AppContext.MainTabs.SelectedIndex
            If ImageFormat Then
                iCount_time = Reporting.MainForm.AppContext.MainTabs.Controls.Count
            Else
                iStart_time = Reporting.MainForm.AppContext.MainTabs.SelectedIndex
                iCount_time = iStart_time + 1
            End If

            Dim oldCursor As Cursor = Cursor.Current
            For i As Integer = iStart_time To iCount_time - 1
                ' The tab is switched, and the main form updated, only when it differs, so the tab
                ' that is already selected is not reselected.
                If Reporting.MainForm.AppContext.MainTabs.SelectedIndex <> i Then
                    Reporting.MainForm.AppContext.MainTabs.SelectedIndex = i
                    Reporting.MainForm.AppContext.UpdateTabSelection()
                End If

                Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62725), StringDecoder.DecodeString("", 63387), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 61285)

                Cursor.Current = Cursors.WaitCursor

                ' The output folder is the export path plus AppSettings.ConfigValues(0), read
                ' after the tab switch. Every later step builds it the same way, so a change to
                ' this expression has to be made everywhere it appears.
                If Not System.IO.Directory.Exists(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0)) Then
                    Dim response As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 59407), StringDecoder.DecodeString("", 58915), ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0), "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' No ends RunExport entirely and skips the remaining tabs; the Finally block
                    ' still clears the busy flag.
                    If response = DialogResult.No Then
                        Exit Sub
                    ElseIf response = DialogResult.Yes Then
                        Try
                            System.IO.Directory.CreateDirectory(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0))
                        Catch ex As Exception
                            MsgBox(StringDecoder.DecodeString("", 58101) & Err.Description) : Exit Sub
                        End Try
                    End If
                End If

                ' Saved so the selected group can be restored after the export filter has changed
                ' it.
                Dim bak_Schedule_Name As String = AppSettings.SelectedGroup

                Dim fFilter As New ScheduleFilterForm()
                ' Saves the current filter to an app data file named from ConfigValues(14), then
                ' loads the export filter from DatabaseFileName if that file exists. The saved
                ' file is reloaded after the upload to put the user's filter back.
                fFilter.SaveFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60375) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694), True, False)
                If System.IO.File.Exists(DatabaseFileName) Then fFilter.LoadFile(DatabaseFileName, True, False)
                fFilter.Dispose()
                ' The selection is reset before refreshing, so the schedule is redrawn under the
                ' export filter.
                AppSettings.SelectedIds = StringDecoder.DecodeString("", 62633)
                FrmJallaTo.RefreshSchedule(False)

                Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62999), StringDecoder.DecodeString("", 60550), "", "", "")

                'Clear any other schedules
                Try
                    ' Empties the output folder so files from an earlier export do not remain. A
                    ' failure is shown in a tip dialog and the export carries on.
                    For Each iFile As String In System.IO.Directory.GetFiles(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0))
                        System.IO.File.Delete(iFile)
                    Next

                Catch ex As Exception
                    Dim FrmError As New TipDialog()
                    FrmError.LoadEntry(0, StringDecoder.DecodeString("", 60494) & Err.Description, "")
                    FrmError.ShowDialog()
                    FrmError.Dispose()
                End Try

                Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62999), StringDecoder.DecodeString("", 60550), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 60893), StringDecoder.DecodeString("", 63579), "", "", "")

                Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61756), StringDecoder.DecodeString("", 57567), "", "", "")
                ' AutoUpload or ExportChangesOnly = 1 selects the single-page ExportToHTML; every
                ' other case renders images through ExportImageMapHTML.
                If AutoUpload Or ExportChangesOnly = 1 Then
                    ExportToHTML()
                Else
                    ExportImageMapHTML()
                End If
                ' Both filter lists are cleared after each tab's export, before the support files
                ' are copied.
                JallaTo.modSQL.FilterResourceList.Clear()
                JallaTo.modSQL.FilterEventList.Clear()

                Try
                    ' Copies the support files from an app data subfolder into the output folder.
                    ' File.Copy is called without overwrite, so a name that already exists there
                    ' throws; the handler reports it, and the files after it are not copied.
                    For Each iFile As String In System.IO.Directory.GetFiles(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 62832))
                        System.IO.File.Copy(iFile, ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 63377) & System.IO.Path.GetFileName(iFile))
                    Next

                Catch ex As Exception
                    Dim FrmError As New TipDialog()
                    FrmError.LoadEntry(0, StringDecoder.DecodeString("", 61473) & Err.Description, "")
                    FrmError.ShowDialog()
                    FrmError.Dispose()
                End Try

                Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61756), StringDecoder.DecodeString("", 57567), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 60893), StringDecoder.DecodeString("", 63579), "", "", "")

                'Move files to FTP location
                If Upload_HTML = True Then
                    ' A remote directory shorter than three characters shows a message and skips
                    ' the upload, but the rest of the tab's steps still run.
                    If Len(Upload_Directory) < 3 Then
                        MsgBox(StringDecoder.DecodeString("", 59658))
                    Else
                        Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63089), StringDecoder.DecodeString("", 60591), "", "", "")
                        Dim FTP As New Utilities.FTP.FTPclient(Upload_Server, Upload_Username, Upload_Password)
                        ' This listing sits outside the inner Try, so a failure here ends
                        ' RunExport through the outer handler instead of the tip dialog.
                        Dim result As String = FTP.ListDirectory("").ToString
                        Try
                            ' The remote folder is deleted and recreated before uploading, so
                            ' files from an earlier upload are removed before the new ones go up.
                            ' A failure at any step stops the remaining uploads and is shown in a
                            ' tip dialog.
                            FTP.FtpDeleteDirectory(Upload_Directory & StringDecoder.DecodeString("", 57509) & AppSettings.ConfigValues(0))
                            FTP.FtpCreateDirectory(Upload_Directory & StringDecoder.DecodeString("", 57509) & AppSettings.ConfigValues(0))
                            FTP.CurrentDirectory = Upload_Directory & StringDecoder.DecodeString("", 57509) & AppSettings.ConfigValues(0)

                            ' Uploads every file in the local output folder, under its own name,
                            ' into the remote directory set above.
                            For Each iFile As String In System.IO.Directory.GetFiles(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0))
                                Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63429), StringDecoder.DecodeString("", 59275), "", "", "") & StringDecoder.DecodeString("", 59592) & System.IO.Path.GetFileName(iFile) & StringDecoder.DecodeString("", 59389)
                                FTP.Upload(iFile, System.IO.Path.GetFileName(iFile))
                            Next

                        Catch ex As Exception
                            Dim FrmError As New TipDialog()
                            FrmError.LoadEntry(0, StringDecoder.DecodeString("", 62930) & Err.Description, "")
                            FrmError.ShowDialog()
                            FrmError.Dispose()
                        End Try
                        FTP = Nothing

                        Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63089), StringDecoder.DecodeString("", 60591), "", "", "") & StringDecoder.DecodeString("", 61491) & AppSettings.FormatText(StringDecoder.DecodeString("", 60893), StringDecoder.DecodeString("", 63579), "", "", "")
                    End If
                End If

                ' Reloads the filter saved before the export and puts the group name back.
                Dim fRestore As New ScheduleFilterForm()
                fRestore.LoadFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60375) & AppSettings.ConfigValues(14) & StringDecoder.DecodeString("", 59694), True, False)
                fRestore.Dispose()
                AppSettings.SelectedGroup = bak_Schedule_Name
            Next

            ' After a run over every tab, clears the page path the exporters stored and reselects
            ' the tab that was active at the start.
            If ImageFormat Then
                AppSettings.DefaultLanguage = ""
                Reporting.MainForm.AppContext.MainTabs.SelectedIndex = StartIndex
                Reporting.MainForm.AppContext.UpdateTabSelection()
            End If

            ' Normal completion clears the busy flag, resets the selection and redraws the
            ' schedule under the restored filter.
            FrmJallaTo.IsBusy = False
            AppSettings.SelectedIds = StringDecoder.DecodeString("", 62633)
            FrmJallaTo.RefreshSchedule(False)
            Cursor.Current = oldCursor
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 60850) & Err.Description)
        Finally
            ' Runs on every exit path; the null check covers a run that failed because no host was
            ' attached.
            If FrmJallaTo IsNot Nothing Then FrmJallaTo.IsBusy = False
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Function AppVersion() As String
        Dim vers As System.Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
        Return String.Concat(vers.Major.ToString, StringDecoder.DecodeString("", 59042), vers.Minor.ToString, StringDecoder.DecodeString("", 59042), vers.Build.ToString)
    End Function

    Private Sub ExportToHTML()
        ' When AllowEmptyValues is set, a query returning 26 or more rows makes GetUpperBound(0)
        ' at least 25, so CheckForUpdates(1) is called and nothing is exported. With 25 rows the
        ' upper bound is 24 and the export goes on.
        If AppSettings.AllowEmptyValues Then
            Dim data() As DataRow = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 57723), Nothing, True, False, False, False).Tables(0).Select
            If data.GetUpperBound(0) >= 25 Then AppSettings.CheckForUpdates(1) : Exit Sub
            data = Nothing
        End If

        Try
            Dim sReadWriteINIFile As String
            ' The whole page template is read into one string, and every later step works on that
            ' string by replacing placeholders.
            sReadWriteINIFile = System.IO.File.ReadAllText(AppSettings.SourceFolder & StringDecoder.DecodeString("", 59726))
            If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 60595)) Then sReadWriteINIFile = Replace(sReadWriteINIFile, StringDecoder.DecodeString("", 60595), "" & AppVersion())
            If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 59565)) Then sReadWriteINIFile = Replace(sReadWriteINIFile, StringDecoder.DecodeString("", 59565), Now.ToString)

            ' Without the required marker the template cannot be filled, so a warning is shown and
            ' no page is written.
            If InStr(1, sReadWriteINIFile, StringDecoder.DecodeString("", 59153)) < 1 Then
                MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 57951), StringDecoder.DecodeString("", 59572), "", "", ""), MsgBoxStyle.Exclamation)
            Else
                sReadWriteINIFile = Replace(sReadWriteINIFile, StringDecoder.DecodeString("", 59153), StringDecoder.DecodeString("", 57910) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 58599) & Application.ProductVersion & StringDecoder.DecodeString("", 57883) & Application.ProductVersion & StringDecoder.DecodeString("", 61000))

                ' The four builders collect the body styles, header styles, event entries and
                ' connector rows that are put into the template at the end.
                Dim Filter_Event_Text As New System.Text.StringBuilder, Group_Header_Style As New System.Text.StringBuilder
                Dim Group_Body_Style As New System.Text.StringBuilder, Export_Connector_Row As New System.Text.StringBuilder
                ' The bar entry template starts from a fixed fragment. It gets one extra fragment
                ' for each marker the page template contains, in the order tested, and then a
                ' closing fragment; a marker missing from the page leaves its fragment out.
                Dim Entry_BarMapping_Text As String = StringDecoder.DecodeString("", 59811)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 58408)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 57926)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 60839)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 61727)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 59648)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 57732)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 60606)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 59771)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 61998)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 60953)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 62808)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 63586)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 61641)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 61158)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 57847)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 59693)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 62739)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 59453)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 58453)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 60854)
                If sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 63635)) Then Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 58347)
                Entry_BarMapping_Text = Entry_BarMapping_Text & StringDecoder.DecodeString("", 58514)

                Dim Group_Mapping_Text As String = StringDecoder.DecodeString("", 60089)
                Dim Entry_Mapping_Text As String = StringDecoder.DecodeString("", 60343)
                Dim Export_Connector_Row_Text As String = StringDecoder.DecodeString("", 60135)

                Dim iDays As Integer = EndDate_Range
                ' StartDate keeps the current time of day, while EndDate is cut to midnight by
                ' formatting it as a short date and parsing it back. Example: at 10:30, with a day
                ' count of -2 and a range of 14, StartDate is two days ago at 10:30 and EndDate is
                ' twelve days ahead at 00:00.
                Dim StartDate As DateTime = DateAdd(DateInterval.Day, ExportToFile_Day_Count, Now)
                Dim EndDate As DateTime = CDate(FormatDateTime(DateAdd(DateInterval.Day, iDays, StartDate), DateFormat.ShortDate))

                ' The end date is inserted before the start date, and both use the same format
                ' string.
                Dim sSQL As String = StringDecoder.DecodeString("", 58308) & EndDate.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 62271) & StartDate.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61809)
                ' On SQL Server, one token in the query text is replaced by another.
                If JallaTo.modSQL.Using_SQL_Server Then sSQL = sSQL.Replace(StringDecoder.DecodeString("", 63562), StringDecoder.DecodeString("", 62043))

                Dim ds_Connectors As DataSet = JallaTo.modSQL.SQL_Read_DataSet(sSQL, Nothing, False, False, False, False)
                For Each data_Row As DataRow In ds_Connectors.Tables(0).Select
                    ' The separator is added only before the second and later rows, so n rows give
                    ' n minus 1 separators. The same pattern builds every list in this method.
                    If Len(Export_Connector_Row.ToString) > 0 Then Export_Connector_Row.Append(StringDecoder.DecodeString("", 60849))
                    ' Each connector row fills three placeholders of the row template from its
                    ' fields, the middle one as a formatted date.
                    Export_Connector_Row.Append(Export_Connector_Row_Text.Replace(StringDecoder.DecodeString("", 62433), CStr(data_Row(StringDecoder.DecodeString("", 58281)))).Replace(StringDecoder.DecodeString("", 59295), CDate(data_Row(StringDecoder.DecodeString("", 58441))).ToString(StringDecoder.DecodeString("", 60209))).Replace(StringDecoder.DecodeString("", 59954), CStr(data_Row(StringDecoder.DecodeString("", 59203)))))
                Next

                Dim Group_Header_Text As String = ""
                ' The header filter starts from the resource filter. ExtraFilter adds to it only
                ' when longer than two characters, and its first character chooses between adding
                ' nothing, adding the text after that character, or adding the whole filter, each
                ' passed through JoinColumnValues.
                If Len(JallaTo.modSQL.Filter_Resource_SQL) > 0 Then Group_Header_Text = StringDecoder.DecodeString("", 61255) & JallaTo.modSQL.Filter_Resource_SQL & StringDecoder.DecodeString("", 59505)
                If Len(AppSettings.ExtraFilter) > 2 Then
                    If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530) Then
                    ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                        Group_Header_Text = Group_Header_Text & StringDecoder.DecodeString("", 60368) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & StringDecoder.DecodeString("", 59505)
                    Else
                        Group_Header_Text = Group_Header_Text & StringDecoder.DecodeString("", 61255) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
                    End If
                End If

                ' Caps the resource query. Example: a PageNumber of 20 gives 60 rows per group
                ' query, while 100 or more keeps 1999.
                Dim Overflow_row_count As Integer = 1999
                If AppSettings.PageNumber < 100 Then Overflow_row_count = AppSettings.PageNumber * 3

                Dim Group_Mapping_Style As String = ""
                ' This first result is used only for its columns. Clone copies the structure
                ' without rows, giving an empty table that the group loop fills.
                Dim Table_dsGroups As DataSet = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 63636), Nothing, False, False, False, False)
                Dim ds_Resources As DataSet = Table_dsGroups.Clone()
                Dim DrColor As Color
                Dim htmlColor As String

                ' Groups come from the global groups table, filtered by the fixed prefix plus the
                ' header filter and sorted by a fixed column.
                For Each drGroup As DataRow In JallaTo.modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 58911) & Group_Header_Text, StringDecoder.DecodeString("", 62085))
                    Group_Mapping_Style = Group_Mapping_Text.Replace(StringDecoder.DecodeString("", 59288), CStr(drGroup(StringDecoder.DecodeString("", 58281)))).Replace(StringDecoder.DecodeString("", 62901), CStr(drGroup(StringDecoder.DecodeString("", 61316))))
                    ' Colours are stored as OLE integers, which keep red in the low byte, so 255
                    ' converts to pure red before being written as an HTML colour.
                    DrColor = ColorTranslator.FromOle(Convert.ToInt32(drGroup(StringDecoder.DecodeString("", 59453))))
                    htmlColor = ColorTranslator.ToHtml(DrColor)
                    Group_Mapping_Style = Group_Mapping_Style.Replace(StringDecoder.DecodeString("", 62249), htmlColor)
                    DrColor = ColorTranslator.FromOle(Convert.ToInt32(drGroup(StringDecoder.DecodeString("", 59174))))
                    htmlColor = ColorTranslator.ToHtml(DrColor)
                    Group_Mapping_Style = Group_Mapping_Style.Replace(StringDecoder.DecodeString("", 57977), htmlColor)

                    If Len(Group_Header_Style.ToString) > 0 Then
                        Group_Mapping_Style = StringDecoder.DecodeString("", 60849) & Group_Mapping_Style
                    End If

                    Group_Header_Style.Append(Group_Mapping_Style & StringDecoder.DecodeString("", 60622))

                    ' The cap is checked before each group's query, so groups stop adding
                    ' resources once the total reaches it, although one query can take the total
                    ' past it. Example: a cap of 60 with 55 rows already imported lets the next
                    ' group add up to 60 more.
                    If Overflow_row_count > ds_Resources.Tables(0).Rows.Count Then
                        Table_dsGroups = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 63206) & CStr(Overflow_row_count) & StringDecoder.DecodeString("", 61674) & CStr(drGroup(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60585) & Group_Header_Text & StringDecoder.DecodeString("", 62745), Nothing, False, False, False, False)
                        For Each drRow As DataRow In Table_dsGroups.Tables(0).Rows
                            ' A resource already imported for an earlier group is skipped, so each
                            ' key appears once.
                            If Not ds_Resources.Tables(0).Select(StringDecoder.DecodeString("", 63385) & CStr(drRow(StringDecoder.DecodeString("", 58281)))).GetUpperBound(0) >= 0 Then ds_Resources.Tables(0).ImportRow(drRow)
                        Next
                    End If
                Next

                ' Events for the same date window, with the row limit set to 9999999.
                Dim ds_Events As DataSet = AppSettings.QueryEvents(StringDecoder.DecodeString("", 61115) & EndDate.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 60884) & StartDate.ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 61809), False, 9999999, "")
                Dim TempFile As New DateFormatter()
                Me.ProgressBar1.Value = 0
                ' The progress bar now counts resources, one step per resource.
                Me.ProgressBar1.Maximum = ds_Resources.Tables(0).Rows.Count

                Dim sFileName As String = ""
                Dim ds_Files As DataSet = Nothing
                Dim EntryTemplate As String = ""
                Dim EntryHTML As String = ""
                EntryTemplate = System.IO.File.ReadAllText(AppSettings.SourceFolder & "Timetable_EntryText.ini")
                ' Entry files are written only when the page template contains the same text that
                ' is used as their file suffix.
                Dim Write_Entry_Files As Boolean = sReadWriteINIFile.Contains(StringDecoder.DecodeString("", 58358))

                For Each drResource As DataRow In ds_Resources.Tables(0).Select("", StringDecoder.DecodeString("", 62085))
                    Group_Mapping_Style = Entry_Mapping_Text.Replace(StringDecoder.DecodeString("", 58462), CStr(drResource(StringDecoder.DecodeString("", 58281)))).Replace(StringDecoder.DecodeString("", 57535), CStr(drResource(StringDecoder.DecodeString("", 61316)))).Replace(StringDecoder.DecodeString("", 60785), CStr(drResource(StringDecoder.DecodeString("", 62472))))
                    DrColor = ColorTranslator.FromOle(Convert.ToInt32(drResource(StringDecoder.DecodeString("", 62441))))
                    htmlColor = ColorTranslator.ToHtml(DrColor)
                    Group_Mapping_Style = Group_Mapping_Style.Replace(StringDecoder.DecodeString("", 60203), htmlColor)
                    DrColor = ColorTranslator.FromOle(Convert.ToInt32(drResource(StringDecoder.DecodeString("", 59174))))
                    htmlColor = ColorTranslator.ToHtml(DrColor)
                    Group_Mapping_Style = Group_Mapping_Style.Replace(StringDecoder.DecodeString("", 60166), htmlColor)
                    If Len(Group_Body_Style.ToString) > 0 Then Group_Mapping_Style = StringDecoder.DecodeString("", 60849) & Group_Mapping_Style
                    Group_Body_Style.Append(Group_Mapping_Style & StringDecoder.DecodeString("", 60622))

                    Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
                    Me.ProgressBar1.Refresh()

                    ' The events for each resource are found with a Select on the resource key.
                    For Each drEvent As DataRow In ds_Events.Tables(0).Select(StringDecoder.DecodeString("", 61082) & Convert.ToString(drResource(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60720))
                        ' A comma-separated field of the event yields one bar entry for each item
                        ' that is numeric and positive. Example: "3,x,0,5" gives entries for 3 and
                        ' 5 and skips "x" and "0".
                        For Each sub_items As String In CStr(drEvent(StringDecoder.DecodeString("", 62566))).Split(","c)
                            If IsNumeric(sub_items) Then
                                If CInt(sub_items) > 0 Then
                                    Group_Mapping_Style = Entry_BarMapping_Text.Replace(StringDecoder.DecodeString("", 63247), sub_items)
                                    If Len(Filter_Event_Text.ToString) > 0 Then Group_Mapping_Style = StringDecoder.DecodeString("", 60849) & Group_Mapping_Style

                                    ds_Files = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 61133) & CStr(drEvent(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 59505), Nothing, False, False, False, False)
                                    For Each drFile As DataRow In ds_Files.Tables(0).Select
                                        ' Four characters of the stored path are each replaced
                                        ' with the same character, so the result can serve as a
                                        ' single file name inside the output folder. The source
                                        ' file is copied only when it exists, overwriting any
                                        ' earlier copy.
                                        sFileName = CStr(drFile(StringDecoder.DecodeString("", 61316))).Replace(StringDecoder.DecodeString("", 63377), StringDecoder.DecodeString("", 61940)).Replace(StringDecoder.DecodeString("", 57509), StringDecoder.DecodeString("", 61940)).Replace(StringDecoder.DecodeString("", 59467), StringDecoder.DecodeString("", 61940)).Replace(StringDecoder.DecodeString("", 61491), StringDecoder.DecodeString("", 61940))
                                        If System.IO.File.Exists(CStr(drFile(StringDecoder.DecodeString("", 61316)))) Then
                                            System.IO.File.Copy(CStr(drFile(StringDecoder.DecodeString("", 61316))), ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 63377) & sFileName, True)
                                        End If
                                        ' The placeholder is replaced by the file name followed by
                                        ' a second token; after the loop both tokens are removed,
                                        ' so neither reaches the page.
                                        Group_Mapping_Style = Group_Mapping_Style.Replace(StringDecoder.DecodeString("", 59321), sFileName & StringDecoder.DecodeString("", 61785))
                                    Next
                                    Group_Mapping_Style = Group_Mapping_Style.Replace(StringDecoder.DecodeString("", 61785), "")
                                    Group_Mapping_Style = Group_Mapping_Style.Replace(StringDecoder.DecodeString("", 59321), "")
                                    ' The filled entry is rendered against the event row and added
                                    ' to the event list.
                                    Filter_Event_Text.Append(TempFile.RenderTemplate("", 0, Group_Mapping_Style, drEvent) & StringDecoder.DecodeString("", 60622))

                                    ' This runs inside the item loop, so an event with several
                                    ' positive items writes the same entry file each time, and the
                                    ' last write stays.
                                    If Write_Entry_Files Then
                                        EntryHTML = TempFile.RenderTemplate("", 0, EntryTemplate, drEvent)
                                        System.IO.File.WriteAllText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 59883) & Convert.ToString(drEvent(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 58358), EntryHTML)
                                    End If
                                End If
                            End If
                        Next
                    Next
                Next

                TempFile = Nothing
                ds_Files = Nothing

                ' Each of the four collected lists goes into its placeholder in one pass; a
                ' placeholder missing from the template is simply not filled.
                sReadWriteINIFile = sReadWriteINIFile.Replace(StringDecoder.DecodeString("", 62697), Group_Body_Style.ToString)
                sReadWriteINIFile = sReadWriteINIFile.Replace(StringDecoder.DecodeString("", 62150), Group_Header_Style.ToString)
                sReadWriteINIFile = sReadWriteINIFile.Replace(StringDecoder.DecodeString("", 57447), Filter_Event_Text.ToString)
                sReadWriteINIFile = sReadWriteINIFile.Replace(StringDecoder.DecodeString("", 63622), Export_Connector_Row.ToString)

                ' The encoding setting picks one of six encodings. Any other value uses
                ' File.WriteAllText's default, which is UTF-8 without a byte order mark. Code page
                ' 1252 is Windows Western European.
                Dim sEncoding As String = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 58914))
                If sEncoding = StringDecoder.DecodeString("", 61084) Then
                    System.IO.File.WriteAllText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 62888), sReadWriteINIFile, System.Text.Encoding.ASCII)
                ElseIf sEncoding = StringDecoder.DecodeString("", 60246) Then
                    System.IO.File.WriteAllText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 62888), sReadWriteINIFile, System.Text.Encoding.UTF7)
                ElseIf sEncoding = StringDecoder.DecodeString("", 58278) Then
                    System.IO.File.WriteAllText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 62888), sReadWriteINIFile, System.Text.Encoding.UTF8)
                ElseIf sEncoding = StringDecoder.DecodeString("", 62026) Then
                    System.IO.File.WriteAllText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 62888), sReadWriteINIFile, System.Text.Encoding.UTF32)
                ElseIf sEncoding = StringDecoder.DecodeString("", 63586) Then
                    System.IO.File.WriteAllText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 62888), sReadWriteINIFile, System.Text.Encoding.Unicode)
                ElseIf sEncoding = StringDecoder.DecodeString("", 63574) Then
                    System.IO.File.WriteAllText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 62888), sReadWriteINIFile, System.Text.Encoding.GetEncoding(1252))
                Else
                    System.IO.File.WriteAllText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 62888), sReadWriteINIFile)
                End If

                ' The path of the written page is stored; RunExport clears it after a run over
                ' every tab.
                AppSettings.DefaultLanguage = ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 62888)
            End If

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 63173) & Err.Description)
        End Try
    End Sub

    Private Sub ExportImageMapHTML()
        ' Same row-count check as ExportToHTML: 26 or more rows call CheckForUpdates(1), and
        ' nothing is exported.
        If AppSettings.AllowEmptyValues Then
            Dim data() As DataRow = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 57723), Nothing, True, False, False, False).Tables(0).Select
            If data.GetUpperBound(0) >= 25 Then AppSettings.CheckForUpdates(1) : Exit Sub
            data = Nothing
        End If

        ' The schedule control's scale and date range are saved because each page changes them;
        ' both the normal end and the error handler put them back.
        Dim OldTimeDistance As Short = FrmJallaTo.ScheduleControl.TimeDistance
        Dim OldDateStart As Integer = FrmJallaTo.ScheduleControl.DateStart
        Dim OldDateEnd As Integer = FrmJallaTo.ScheduleControl.DateEnd

        Try
            Dim oReader As System.IO.StreamReader = System.IO.File.OpenText(AppSettings.SourceFolder & "Timetable_Export.ini")
            Dim sReadWriteINIFile As String = oReader.ReadToEnd()
            Dim EntryText As String = ""
            ' The entry template is read only if RunExport found it, so EntryText stays empty
            ' otherwise.
            If File_TimetableEntries_Exists Then
                oReader = System.IO.File.OpenText(AppSettings.SourceFolder & "Timetable_EntryText.ini")
                EntryText = oReader.ReadToEnd()
            End If
            oReader = System.IO.File.OpenText(AppSettings.SourceFolder & "Timetable_Export.htm")
            Dim Bar_Body_HTML As String = oReader.ReadToEnd()
            oReader = System.IO.File.OpenText(AppSettings.SourceFolder & "Timetable_Entries.htm")
            Dim Entries_HTML As String = oReader.ReadToEnd()
            oReader = System.IO.File.OpenText(AppSettings.SourceFolder & StringDecoder.DecodeString("", 57489))
            Dim Legend_HTML As String = oReader.ReadToEnd()
            oReader.Dispose()

            Dim HTML_Open_Filename As Boolean = False
            ' When this setting matches, the files linked to each bar are copied into the output
            ' folder under the bar's key.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 63585)) = StringDecoder.DecodeString("", 61084) Then HTML_Open_Filename = True

            Dim oSet As New IniFile(AppSettings.AppDataDirectory & "Data.ini")
            ' The page title and style come from a separate section of Data.ini and are read on
            ' each call.
            Dim HTMLTitle As String = Convert.ToString(oSet.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 63659), ""))
            Dim HTMLStyle As String = Convert.ToString(oSet.ReadString(StringDecoder.DecodeString("", 61509), StringDecoder.DecodeString("", 57487), StringDecoder.DecodeString("", 60381)))
            oSet = Nothing

            If InStr(1, sReadWriteINIFile, StringDecoder.DecodeString("", 59153)) < 1 Then MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 57951), StringDecoder.DecodeString("", 59572), "", "", ""), MsgBoxStyle.Exclamation) : Exit Sub
            ' The next step deletes every file in the output folder, so exporting into the
            ' application's startup folder, or into the fixed path under it that is tested next,
            ' is refused.
            If ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) = Application.StartupPath Then MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 59918), StringDecoder.DecodeString("", 57405), "", "", ""), MsgBoxStyle.Exclamation) : Exit Sub
            If ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) = Application.StartupPath & StringDecoder.DecodeString("", 63154) Then MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 58094), StringDecoder.DecodeString("", 58728), "", "", ""), MsgBoxStyle.Exclamation) : Exit Sub

            Try
                For Each iFile As String In System.IO.Directory.GetFiles(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0))
                    System.IO.File.Delete(iFile)
                Next
            Catch ex As Exception
                Dim FrmError As New TipDialog()
                FrmError.LoadEntry(0, StringDecoder.DecodeString("", 63255) & Err.Description, "")
                FrmError.ShowDialog()
                FrmError.Dispose()
            End Try

            sReadWriteINIFile = Replace(sReadWriteINIFile, StringDecoder.DecodeString("", 57889), Now.ToShortDateString)
            sReadWriteINIFile = Replace(sReadWriteINIFile, StringDecoder.DecodeString("", 59642), Now.ToLongTimeString)

            ' Convert.ToInt64 rounds the quotient to the nearest whole number, with ties going to
            ' the even number. Example: 30 days at 7 per page gives 4.29, so 4 pages; 10 days at 4
            ' per page gives 2.5, so 2 pages.
            Dim PageIndex As Long = Convert.ToInt64(EndDate_Range / ExportToFolder_Filenames_Width)
            If Not (PageIndex = Int(PageIndex)) And PageIndex > Int(PageIndex) Then PageIndex = Int(PageIndex) + 1
            Dim TotalPages As Long = Convert.ToInt64(PageIndex)

            ' Sets the control to a window one page wide, starting from its current start, before
            ' the scale is computed.
            FrmJallaTo.SetupCalendarView(AppSettings.DateFromNumber(FrmJallaTo.ScheduleControl.DateStart), AppSettings.DateFromNumber(FrmJallaTo.ScheduleControl.DateStart + ExportToFolder_Filenames_Width - 1), False, False, True)
            If ExportToFile_NoOfDays < FrmJallaTo.ScheduleControl.ListWidth + 100 Then ExportToFile_NoOfDays = FrmJallaTo.ScheduleControl.ListWidth + 100
            ' TimeDistance is the pixel width of one day. Example: 1728 pixels, a list width of
            ' 200 and 7 days give (1728 - 40 - 200) / 7 = 212.57, which CShort rounds to 213. When
            ' TimeType is 0, that is then divided by 24 and rounded to 9.
            FrmJallaTo.ScheduleControl.TimeDistance = CShort((ExportToFile_NoOfDays - 40 - FrmJallaTo.ScheduleControl.ListWidth) / ExportToFolder_Filenames_Width)
            If FrmJallaTo.ScheduleControl.TimeType = CType(0, CTSCHEDULELib.enumTimeType) Then FrmJallaTo.ScheduleControl.TimeDistance = CShort(FrmJallaTo.ScheduleControl.TimeDistance / 24.0#)
            ' Pages shorter than a week turn off the weekday shift by setting the offset to 7.
            ' Because this is a field, the change stays for later calls.
            If ExportToFolder_Filenames_Width < 7 Then StartDate_Offset = 7

            Dim oBriefoINIFile As System.IO.StreamWriter = Nothing
            Bar_Body_HTML = Replace(Bar_Body_HTML, StringDecoder.DecodeString("", 61242), HTMLStyle)
            Bar_Body_HTML = Replace(Bar_Body_HTML, StringDecoder.DecodeString("", 63308), HTMLTitle)
            Bar_Body_HTML = Replace(Bar_Body_HTML, StringDecoder.DecodeString("", 59001), Application.ProductVersion)

            Dim TempFile As New DateFormatter()
            ' The legend page is written once per call, before the page loop. read_data is kept
            ' because each bar's legend part starts from it.
            oBriefoINIFile = System.IO.File.CreateText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 60197))
            Dim Link_Headder_Color_code As String = ""
            Dim read_data As String = TempFile.BuildRowSummary("")
            Legend_HTML = Replace(Legend_HTML, StringDecoder.DecodeString("", 63692), read_data.Replace(StringDecoder.DecodeString("", 59696), ""))
            Legend_HTML = Replace(Legend_HTML, StringDecoder.DecodeString("", 59001), Application.ProductVersion)
            Legend_HTML = Replace(Legend_HTML, StringDecoder.DecodeString("", 61242), HTMLStyle)
            Legend_HTML = Replace(Legend_HTML, StringDecoder.DecodeString("", 63308), HTMLTitle)
            oBriefoINIFile.Write(Legend_HTML)
            oBriefoINIFile.Close()
            TempFile = Nothing

            ' The event window runs, in day numbers, from today plus the day count to that point
            ' plus one page width plus the range. Example: a day count of 0, a width of 7 and a
            ' range of 28 cover today to today + 35. With the weekday shift on, the window widens
            ' to today - 7 through today + 42, so shifted pages still find their events.
            Dim sSQL As String = StringDecoder.DecodeString("", 61999) & AppSettings.DateFromNumber(AppSettings.ToDayNumber(Date.Today) + ExportToFile_Day_Count + ExportToFolder_Filenames_Width + EndDate_Range).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 62254) & AppSettings.DateFromNumber(AppSettings.ToDayNumber(Date.Today) + ExportToFile_Day_Count).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 63562)
            If Not Convert.ToInt32(StartDate_Offset) = 7 Then
                sSQL = StringDecoder.DecodeString("", 61999) & AppSettings.DateFromNumber(AppSettings.ToDayNumber(Date.Today) + 7 + ExportToFile_Day_Count + ExportToFolder_Filenames_Width + EndDate_Range).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 62254) & AppSettings.DateFromNumber(AppSettings.ToDayNumber(Date.Today) - 7 + ExportToFile_Day_Count).ToString(StringDecoder.DecodeString("", 60209)) & StringDecoder.DecodeString("", 63562)
            End If

            sSQL = sSQL & JallaTo.modSQL.Filter_Event_SQL
            If JallaTo.modSQL.Using_SQL_Server Then sSQL = sSQL.Replace(StringDecoder.DecodeString("", 63562), StringDecoder.DecodeString("", 62043))

            Dim ds_Export_Events As DataSet = Nothing
            ds_Export_Events = JallaTo.modSQL.SQL_Read_DataSet(sSQL, Nothing, False, False, False, False)
            ' Only the first row for each value of the tested column is kept; later rows with a
            ' value already imported are dropped.
            Dim ds_Export_Events_Exclude_Groups As DataSet = ds_Export_Events.Clone

            ds_Export_Events_Exclude_Groups.Tables(0).Rows.Clear()

            For Each data_Row As DataRow In ds_Export_Events.Tables(0).Select
                If ds_Export_Events_Exclude_Groups.Tables(0).Select(StringDecoder.DecodeString("", 63385) & CStr(data_Row(StringDecoder.DecodeString("", 62410)))).GetUpperBound(0) < 0 Then ds_Export_Events_Exclude_Groups.Tables(0).ImportRow(data_Row)
            Next

            ds_Export_Events = ds_Export_Events_Exclude_Groups

            Dim Event_Data As DataSet = Nothing

            ' Each resource key is stored with the separator on both sides, so the Contains test
            ' matches whole keys and does not find a key such as 2 inside 12. The list is then
            ' passed to JoinColumnValues for the linked-data query.
            Dim Filter_Exclude_Resource_No As String = StringDecoder.DecodeString("", 57749)
            For Each data_Row As DataRow In ds_Export_Events.Tables(0).Select
                If Not Filter_Exclude_Resource_No.Contains(StringDecoder.DecodeString("", 60849) & CStr(data_Row(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)) Then
                    Filter_Exclude_Resource_No = Filter_Exclude_Resource_No & StringDecoder.DecodeString("", 60849) & CStr(data_Row(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)
                End If
            Next

            Event_Data = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 57731) & AppSettings.JoinColumnValues(Nothing, Nothing, Filter_Exclude_Resource_No, False) & StringDecoder.DecodeString("", 59505), Nothing, False, False, False, False)

            Dim objName As String = ""
            Dim objBase As String = ""
            Dim objext As String = ""

            ' A page count of zero still renders one page.
            If TotalPages < 1 Then TotalPages = 1
            For PageIndex = 1 To TotalPages
                ' oldText is a fresh copy of the template for each page, so placeholder
                ' replacements on one page do not carry over to the next.
                Dim oldText As String = sReadWriteINIFile

                ' y is the day offset of this page. Example: page 2 with 7 days per page gives y =
                ' 7, so the page runs from today + day count + 7 to today + day count + 13.
                Dim y As Long = Convert.ToInt64(PageIndex * ExportToFolder_Filenames_Width - ExportToFolder_Filenames_Width)
                FrmJallaTo.ScheduleControl.DateStart = Convert.ToInt32(AppSettings.ToDayNumber(Date.Today) + ExportToFile_Day_Count + y)
                FrmJallaTo.ScheduleControl.DateEnd = Convert.ToInt32(AppSettings.ToDayNumber(Date.Today) + ExportToFolder_Filenames_Width + ExportToFile_Day_Count + y - 1)

                Dim OffsetDay As Integer = 0
                ' With the shift on, the page moves back to the weekday given by the offset, with
                ' Monday counting as 1. Example: a Wednesday start (3) with offset 1 moves back 2
                ' days to Monday. A start already on Monday gives 0, which becomes 7, so the page
                ' moves back a whole week.
                If Not Convert.ToInt32(StartDate_Offset) = 7 Then
                    If Convert.ToInt32(Weekday(AppSettings.DateFromNumber(FrmJallaTo.ScheduleControl.DateStart), FirstDayOfWeek.Monday) - StartDate_Offset) <= 0 Then
                        OffsetDay = 7 + Convert.ToInt32(Weekday(AppSettings.DateFromNumber(FrmJallaTo.ScheduleControl.DateStart), FirstDayOfWeek.Monday) - StartDate_Offset)
                    Else
                        OffsetDay = Convert.ToInt32(Weekday(AppSettings.DateFromNumber(FrmJallaTo.ScheduleControl.DateStart), FirstDayOfWeek.Monday) - StartDate_Offset)
                    End If
                End If
                FrmJallaTo.ScheduleControl.DateStart = FrmJallaTo.ScheduleControl.DateStart - OffsetDay
                FrmJallaTo.ScheduleControl.DateEnd = FrmJallaTo.ScheduleControl.DateEnd - OffsetDay

                ' Pixels per minute. Example: a TimeDistance of 213 gives 213 / 1440 = 0.148. On
                ' one-day pages TimeDistance is the width of an hour, so the factor of 24 is
                ' applied.
                Dim MinuteWidth As Double = FrmJallaTo.ScheduleControl.TimeDistance / (60.0# * 24.0#)
                If ExportToFolder_Filenames_Width = 1 Then MinuteWidth = MinuteWidth * 24.0#

                Dim BarTop As Long = FrmJallaTo.ScheduleControl.TitleHeight + 2
                ' With more than one row, the control is scrolled to the top and its selection
                ' reset, so the image starts at the first row.
                If FrmJallaTo.ScheduleControl.ListCount > 1 Then FrmJallaTo.ScheduleControl.TopRow = 0 : FrmJallaTo.ScheduleControl.Selected = 0
                FrmJallaTo.ScheduleControl.ReDraw(True)

                ' Renders the current page of the control to a numbered JPG in the output folder;
                ' the rest of this page reads its size back from that file.
                FrmJallaTo.ScheduleControl.CreateJPG(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 60956) & PageIndex & StringDecoder.DecodeString("", 62936), -1, -1)

                ' VB does not reset these locals on each pass of the loop, so when a page image is
                ' missing they keep the previous page's values, or zero on the first page.
                Dim ImageHeight As Int16
                Dim ImageWidth As Int16
                Dim RowHeight As Long

                Dim BarImage As System.Drawing.Image
                Try
                    If Not System.IO.File.Exists(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 60956) & PageIndex & StringDecoder.DecodeString("", 62936)) Then
                        MsgBox(StringDecoder.DecodeString("", 62047) & ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 60956) & PageIndex & StringDecoder.DecodeString("", 62936))
                    Else
                        BarImage = System.Drawing.Image.FromFile(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 60956) & PageIndex & StringDecoder.DecodeString("", 62936))
                        ImageHeight = CShort(BarImage.Height + 2)
                        ImageWidth = CShort(BarImage.Width + 1)

                        ' Row height is the image height below the title divided by the row count.
                        ' Example: 620 pixels, a title of 20 and 30 rows give 20. With no rows the
                        ' division is infinite, CLng throws, and the handler below shows the
                        ' page's settings.
                        RowHeight = CLng((BarImage.Height - FrmJallaTo.ScheduleControl.TitleHeight) / (FrmJallaTo.ScheduleControl.ListCount - 0))

                        ' A GIF copy is saved only while the overwrite text keeps its starting
                        ' value; the same test later removes the JPG files.
                        If FTP_Overwrite_Text = StringDecoder.DecodeString("", 61863) Then BarImage.Save(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 60956) & PageIndex & StringDecoder.DecodeString("", 57803), System.Drawing.Imaging.ImageFormat.Gif)

                        BarImage.Dispose()
                        BarImage = Nothing
                    End If

                Catch ex As Exception
                    MsgBox(StringDecoder.DecodeString("", 61181) & ExportToFolder_Filenames_Width & StringDecoder.DecodeString("", 60849) & FrmJallaTo.ScheduleControl.DateStart & StringDecoder.DecodeString("", 60849) & FrmJallaTo.ScheduleControl.DateEnd & StringDecoder.DecodeString("", 60849) & ExportToFile_Day_Count & StringDecoder.DecodeString("", 60849) & y & StringDecoder.DecodeString("", 60715) & Err.Description)
                End Try

                ' Bar areas are added in front of this string, so the finished map lists the bars
                ' in reverse order and ends with this starting part. The starting part is placed
                ' just right of the image and list.
                Dim ImagemapStart As String = StringDecoder.DecodeString("", 58779) & (ImageWidth + FrmJallaTo.ScheduleControl.ListWidth + 9) & StringDecoder.DecodeString("", 60849) & BarTop & StringDecoder.DecodeString("", 58204)
                Dim Bar_Sub_Text As String = ""

                Dim EventFormatter As New DateFormatter()
                Dim Found_Events() As DataRow
                Dim Bar_Left As Long
                Dim Bar_Right As Double
                Dim StrEventText As String
                Dim FilterSQL As String
                Dim oColor As Color
                Dim Link_Color_code As String

                For H As Short = 1 To FrmJallaTo.ScheduleControl.ListCount
                    For B As Short = 1 To FrmJallaTo.ScheduleControl.BarCount(H)
                        ' The bar counter wraps from 600 back to 1, so the progress bar never
                        ' passes the maximum that RunExport set.
                        If Me.ProgressBar1.Value = 600 Then
                            Me.ProgressBar1.Value = 1
                        Else
                            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
                        End If

                        ' A bar is used when it overlaps the page: it starts no later than the day
                        ' after the page end and ends no earlier than the page start.
                        If FrmJallaTo.ScheduleControl.BarDateStart(H, B) <= FrmJallaTo.ScheduleControl.DateEnd + 1 And FrmJallaTo.ScheduleControl.BarDateEnd(H, B) >= FrmJallaTo.ScheduleControl.DateStart Then
                            Found_Events = ds_Export_Events.Tables(0).Select(StringDecoder.DecodeString("", 63385) & CStr(CInt(FrmJallaTo.ScheduleControl.BarKeyID(H, B))))
                            ' A bar with no matching event leaves the bar loop for this row, so
                            ' later bars in the same row are not mapped.
                            If Found_Events.GetUpperBound(0) < 0 Then Exit For

                            ' The left edge in pixels is the whole days from the page start times
                            ' the day width, plus the start time times pixels per minute, plus the
                            ' list width and 9. Example: 2 days in, 213 pixels per day, minute 720
                            ' and a list width of 200 give 426 + 106 + 209 = 741.
                            If ExportToFolder_Filenames_Width = 1 Then
                                Bar_Left = (FrmJallaTo.ScheduleControl.BarDateStart(H, B) - FrmJallaTo.ScheduleControl.DateStart) * (FrmJallaTo.ScheduleControl.TimeDistance * 24)
                            Else
                                Bar_Left = (FrmJallaTo.ScheduleControl.BarDateStart(H, B) - FrmJallaTo.ScheduleControl.DateStart) * FrmJallaTo.ScheduleControl.TimeDistance
                            End If
                            Bar_Left = Bar_Left + Convert.ToInt64(FrmJallaTo.ScheduleControl.BarTimeStart(H, B) * MinuteWidth)
                            Bar_Left = Bar_Left + (FrmJallaTo.ScheduleControl.ListWidth + 9)

                            ' The right edge is the left edge plus the bar's length in pixels.
                            ' Example: a same-day bar from minute 720 to 840 adds 120 times 0.148,
                            ' about 17.75, giving 758.75, which is written as 758.
                            Bar_Right = (FrmJallaTo.ScheduleControl.BarDateEnd(H, B) - FrmJallaTo.ScheduleControl.BarDateStart(H, B)) * 1440 * MinuteWidth
                            Bar_Right = Bar_Right + (FrmJallaTo.ScheduleControl.BarTimeEnd(H, B) - FrmJallaTo.ScheduleControl.BarTimeStart(H, B)) * MinuteWidth
                            Bar_Right = Bar_Right + Bar_Left

                            ' Bars that start before the page are clamped to the list width plus
                            ' 5.
                            If Bar_Left < FrmJallaTo.ScheduleControl.ListWidth + 9 Then Bar_Left = FrmJallaTo.ScheduleControl.ListWidth + 5

                            ' The area text is the key, bar text and sub text, HTML-encoded, after
                            ' which two characters are swapped. Text over 100 characters is cut to
                            ' its first 99, while text of exactly 100 is kept.
                            Bar_Sub_Text = System.Web.HttpUtility.HtmlEncode(FrmJallaTo.ScheduleControl.BarKeyID(H, B) & StringDecoder.DecodeString("", 61701) & FrmJallaTo.ScheduleControl.BarText(H, B) & StringDecoder.DecodeString("", 60622) & FrmJallaTo.ScheduleControl.BarSubText(H, B))
                            Bar_Sub_Text = Bar_Sub_Text.Replace(StringDecoder.DecodeString("", 62043), StringDecoder.DecodeString("", 62392))
                            Bar_Sub_Text = Bar_Sub_Text.Replace(StringDecoder.DecodeString("", 60622), StringDecoder.DecodeString("", 57628))

                            If Len(Bar_Sub_Text) > 100 Then
                                Bar_Sub_Text = Bar_Sub_Text.Substring(0, 99)
                            End If

                            'Here we amend the output flename to a link to the Image File rather than the image itself
                            If HTML_Open_Filename And Not Event_Data Is Nothing Then
                                ' Files linked to this bar are copied under the bar's key plus the
                                ' part of the file name after the first separator, overwriting any
                                ' earlier copy.
                                For Each datarow As DataRow In Event_Data.Tables(0).Select(StringDecoder.DecodeString("", 58532) & FrmJallaTo.ScheduleControl.BarKeyID(H, B), "")
                                    objName = CStr(datarow(StringDecoder.DecodeString("", 61316)))
                                    objBase = System.IO.Path.GetFileName(objName)

                                    If System.IO.File.Exists(objName) Then
                                        objext = objBase.Substring(InStr(objBase, StringDecoder.DecodeString("", 59042)))
                                        objBase = objBase.Substring(0, InStr(objBase, StringDecoder.DecodeString("", 59042)) - 1)
                                        System.IO.File.Copy(objName, ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 63377) & CStr(datarow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 59042) & objext, True)
                                    End If
                                Next
                            End If

                            ' Area corners: the top is RowHeight times (H - 1) plus BarTop, and
                            ' the bottom is RowHeight times H plus BarTop - 1. Example: a row
                            ' height of 20, a bar top of 22 and row 3 give 62 to 81. Without
                            ' GenerateHTML the area carries only the text; otherwise it also links
                            ' to the bar's page.
                            If Not GenerateHTML Then

                                ImagemapStart = StringDecoder.DecodeString("", 60862) & Int(Bar_Left) & StringDecoder.DecodeString("", 60849) & (Int(RowHeight * H - RowHeight) + BarTop) & StringDecoder.DecodeString("", 61491) & Int(Bar_Right) & StringDecoder.DecodeString("", 60849) & Int(RowHeight * H + BarTop - 1) & StringDecoder.DecodeString("", 60149) & Bar_Sub_Text & StringDecoder.DecodeString("", 60524) & Bar_Sub_Text & StringDecoder.DecodeString("", 63491) & ImagemapStart

                            Else

                                ImagemapStart = StringDecoder.DecodeString("", 60862) & Int(Bar_Left) & StringDecoder.DecodeString("", 60849) & (Int(RowHeight * H - RowHeight) + BarTop) & StringDecoder.DecodeString("", 61491) & Int(Bar_Right) & StringDecoder.DecodeString("", 60849) & Int(RowHeight * H + BarTop - 1) & StringDecoder.DecodeString("", 63112) & FrmJallaTo.ScheduleControl.BarKeyID(H, B) & StringDecoder.DecodeString("", 62839) & Bar_Sub_Text & StringDecoder.DecodeString("", 60524) & Bar_Sub_Text & StringDecoder.DecodeString("", 63491) & ImagemapStart

                                ' Each bar page starts from the bar template. A description block
                                ' in it is cut out, filled with one copy per linked file, and put
                                ' back in its place.
                                StrEventText = Bar_Body_HTML
                                If InStr(StrEventText, StringDecoder.DecodeString("", 59663)) >= 1 Then
                                    FilterSQL = ReadHTMLCodeBarDescription(StrEventText)
                                    FilterSQL = ProcessResourceTextSQL(CInt(Found_Events(0)(StringDecoder.DecodeString("", 58281))), FilterSQL, Event_Data)
                                    StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 61251), FilterSQL)
                                End If

                                StrEventText = EventFormatter.RenderTemplate("", 0, StrEventText, Found_Events(0))
                                StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 59001), Application.ProductVersion)

                                ' The legend summary is copied for each bar, and the entry for
                                ' every numeric item of the event's item field is marked, so the
                                ' bar page highlights its own categories.
                                Link_Headder_Color_code = read_data
                                For Each mystring As String In CStr(Found_Events(0)(StringDecoder.DecodeString("", 62566))).Split(","c)
                                    If IsNumeric(mystring) Then Link_Headder_Color_code = Link_Headder_Color_code.Replace(StringDecoder.DecodeString("", 61355) & mystring & StringDecoder.DecodeString("", 62837), StringDecoder.DecodeString("", 61355) & mystring & StringDecoder.DecodeString("", 63626))
                                Next
                                Link_Headder_Color_code = Link_Headder_Color_code.Replace(StringDecoder.DecodeString("", 59696), "")
                                StrEventText = StrEventText.Replace(StringDecoder.DecodeString("", 63692), Link_Headder_Color_code)

                                ' The bar page colour comes from the event's OLE colour field,
                                ' converted the same way as in ExportToHTML.
                                oColor = System.Drawing.ColorTranslator.FromOle(Convert.ToInt32(Found_Events(0)(StringDecoder.DecodeString("", 62441))))
                                Link_Color_code = System.Drawing.ColorTranslator.ToHtml(oColor)
                                StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 60290), StringDecoder.DecodeString("", 61272) & Link_Color_code & StringDecoder.DecodeString("", 60166))

                                StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 59657), "" & Convert.ToString(Found_Events(0)(StringDecoder.DecodeString("", 62642))))
                                StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 57868), "" & Convert.ToString(Found_Events(0)(StringDecoder.DecodeString("", 58607))))

                                If Len(Convert.ToString(Found_Events(0)(StringDecoder.DecodeString("", 59127)))) > 0 Then
                                    ' Status values 2, 3 and 4 each fill the same placeholder with
                                    ' their own text; other values leave it unchanged here.
                                    If Convert.ToInt32(Found_Events(0)(StringDecoder.DecodeString("", 59127))) = 2 Then StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 59349), StringDecoder.DecodeString("", 61568))
                                    If Convert.ToInt32(Found_Events(0)(StringDecoder.DecodeString("", 59127))) = 3 Then StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 59349), StringDecoder.DecodeString("", 57663))
                                    If Convert.ToInt32(Found_Events(0)(StringDecoder.DecodeString("", 59127))) = 4 Then StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 59349), StringDecoder.DecodeString("", 58931))
                                End If

                                StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 59933), "")
                                StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 60344), "")
                                StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 61242), HTMLStyle)
                                StrEventText = Replace(StrEventText, StringDecoder.DecodeString("", 63308), HTMLTitle)

                                ' One detail page is written per bar, named from the bar's key; a
                                ' bar shown on several pages rewrites the same file.
                                oBriefoINIFile = System.IO.File.CreateText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 59883) & Convert.ToString(FrmJallaTo.ScheduleControl.BarKeyID(H, B)) & StringDecoder.DecodeString("", 57494))
                                oBriefoINIFile.Write(StrEventText)
                                oBriefoINIFile.Close()
                            End If

                            ' Each rendered entry is inserted before the marker while the marker
                            ' is kept, so the entries gather in bar order; the marker is removed
                            ' once the page is complete.
                            If InStr(oldText, StringDecoder.DecodeString("", 61849)) > 0 Then oldText = Replace(oldText, StringDecoder.DecodeString("", 61849), EventFormatter.RenderTemplate("", CInt(FrmJallaTo.ScheduleControl.BarKeyID(H, B)), Entries_HTML, Nothing) & StringDecoder.DecodeString("", 61849))

                            ' An entry file is written only if the entry template exists and the
                            ' bar template contains its placeholder.
                            If File_TimetableEntries_Exists And InStr(Bar_Body_HTML, StringDecoder.DecodeString("", 60344)) > 0 And Found_Events.GetUpperBound(0) >= 0 Then
                                StrEventText = EventFormatter.RenderTemplate("", 0, EntryText, Found_Events(0))
                                oBriefoINIFile = System.IO.File.CreateText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 59883) & Convert.ToString(FrmJallaTo.ScheduleControl.BarKeyID(H, B)) & StringDecoder.DecodeString("", 58358))
                                oBriefoINIFile.Write(StrEventText)
                                oBriefoINIFile.Close()
                            End If
                        End If
                    Next
                Next

                EventFormatter = Nothing

                If InStr(1, sReadWriteINIFile, StringDecoder.DecodeString("", 59153)) < 1 Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 57951), StringDecoder.DecodeString("", 59572), "", "", ""), MsgBoxStyle.Exclamation)
                Else
                    oldText = Replace(oldText, StringDecoder.DecodeString("", 59153), StringDecoder.DecodeString("", 57910) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 61906) & Application.ProductVersion & StringDecoder.DecodeString("", 57883) & Application.ProductVersion & StringDecoder.DecodeString("", 61000))
                    oldText = Replace(oldText, StringDecoder.DecodeString("", 57849), ImagemapStart)
                    oldText = Replace(oldText, StringDecoder.DecodeString("", 61849), "")

                    ' The first page's image height fills a zero height setting, and later pages
                    ' then keep that value.
                    If ExportToFolder_Filenames = 0 Then ExportToFolder_Filenames = ImageHeight
                    oldText = Replace(oldText, StringDecoder.DecodeString("", 57821), CStr(ExportToFolder_Filenames))

                    ' The image tag is built from the overwrite text and from the size read from
                    ' this page's image.
                    oldText = Replace(oldText, StringDecoder.DecodeString("", 58523), StringDecoder.DecodeString("", 63200) & FTP_Overwrite_Text & StringDecoder.DecodeString("", 59530) & CInt(ImageWidth) & StringDecoder.DecodeString("", 58594) & CInt(ImageHeight) & StringDecoder.DecodeString("", 61914))

                    ' A single page clears the four navigation placeholders and is written under
                    ' the same main page name that ExportToHTML uses.
                    If TotalPages = 1 Then
                        oldText = Replace(oldText, StringDecoder.DecodeString("", 60192), "")
                        oldText = Replace(oldText, StringDecoder.DecodeString("", 57562), "")
                        oldText = Replace(oldText, StringDecoder.DecodeString("", 59790), StringDecoder.DecodeString("", 63562))
                        oldText = Replace(oldText, StringDecoder.DecodeString("", 58268), StringDecoder.DecodeString("", 63562))
                        oBriefoINIFile = System.IO.File.CreateText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 62888))
                        oBriefoINIFile.Write(oldText)
                        oBriefoINIFile.Close()
                    Else
                        ' Page files are named from the page number. When the name matches a fixed
                        ' value it is emptied, so that page uses the bare suffix as its name.
                        Dim sFileName As String = PageIndex & StringDecoder.DecodeString("", 60743)
                        If sFileName = StringDecoder.DecodeString("", 59418) Then sFileName = ""

                        ' Every page before the last gets a link to the next page number.
                        If TotalPages > 1 And PageIndex < TotalPages Then
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 57562), StringDecoder.DecodeString("", 62853) & (PageIndex + 1) & StringDecoder.DecodeString("", 58781))
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 58268), (PageIndex + 1) & StringDecoder.DecodeString("", 62592))
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 59789) & FTP_Overwrite_Text & "", StringDecoder.DecodeString("", 62594) & PageIndex & StringDecoder.DecodeString("", 59042) & FTP_Overwrite_Text & "")
                        End If

                        ' Page 2 links back with a fixed value, and pages after 2 link back with
                        ' the previous page number; the block after these clears any navigation
                        ' placeholders still left.
                        If PageIndex = 2 Then
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 60192), StringDecoder.DecodeString("", 63416))
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 59790), StringDecoder.DecodeString("", 57545))
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 59789) & FTP_Overwrite_Text & "", StringDecoder.DecodeString("", 62594) & PageIndex & StringDecoder.DecodeString("", 59042) & FTP_Overwrite_Text & "")
                        End If

                        If PageIndex > 2 Then
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 60192), StringDecoder.DecodeString("", 62853) & (PageIndex - 1) & StringDecoder.DecodeString("", 60327))
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 59790), (PageIndex - 1) & StringDecoder.DecodeString("", 62592))
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 59789) & FTP_Overwrite_Text & "", StringDecoder.DecodeString("", 62594) & PageIndex & StringDecoder.DecodeString("", 59042) & FTP_Overwrite_Text & "")
                        End If

                        ' TotalPages is always above 1 in this branch, so the leftover
                        ' placeholders are cleared and the image reference is rewritten with this
                        ' page number.
                        If TotalPages > 1 Then
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 60192), "")
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 57562), "")
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 59790), StringDecoder.DecodeString("", 63562))
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 58268), StringDecoder.DecodeString("", 63562))
                            oldText = Replace(oldText, StringDecoder.DecodeString("", 59789) & FTP_Overwrite_Text & "", StringDecoder.DecodeString("", 62594) & PageIndex & StringDecoder.DecodeString("", 59042) & FTP_Overwrite_Text & "")
                        End If

                        oBriefoINIFile = System.IO.File.CreateText(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 63377) & sFileName & StringDecoder.DecodeString("", 57545))
                        oBriefoINIFile.Write(oldText)
                        oBriefoINIFile.Close()
                    End If
                End If
            Next

            ' After all pages, every linked file that the fixed filter selects from the query
            ' result is copied into the output folder, whether or not its bar was mapped.
            If HTML_Open_Filename Then
                For Each datarow As DataRow In Event_Data.Tables(0).Select(StringDecoder.DecodeString("", 62902))
                    objName = CStr(datarow(StringDecoder.DecodeString("", 61316)))
                    objBase = System.IO.Path.GetFileName(objName)

                    If System.IO.File.Exists(objName) Then
                        objext = objBase.Substring(InStr(objBase, StringDecoder.DecodeString("", 59042)))
                        objBase = objBase.Substring(0, InStr(objBase, StringDecoder.DecodeString("", 59042)) - 1)
                        System.IO.File.Copy(objName, ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 63377) & CStr(datarow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 59042) & objext, True)
                    End If
                Next
            End If

            AppSettings.DefaultLanguage = ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0) & StringDecoder.DecodeString("", 62888)
            ' The last writer used is disposed here; each earlier writer was already closed after
            ' its write.
            oBriefoINIFile.Dispose()
            oBriefoINIFile = Nothing

            GC.Collect()

            ' The control's original scale and range are restored after all pages are written.
            FrmJallaTo.ScheduleControl.TimeDistance = OldTimeDistance
            FrmJallaTo.ScheduleControl.DateStart = OldDateStart
            FrmJallaTo.ScheduleControl.DateEnd = OldDateEnd

            ' With the overwrite text at its starting value, the GIF copies stay and the JPG files
            ' are removed by matching their last four characters; errors here are ignored.
            If FTP_Overwrite_Text = StringDecoder.DecodeString("", 61863) Then
                Try
                    For Each iFile As String In System.IO.Directory.GetFiles(ExportToFolder_Path & StringDecoder.DecodeString("", 63377) & AppSettings.ConfigValues(0))
                        If Mid(iFile, Len(iFile) - 3) = StringDecoder.DecodeString("", 62936) Then System.IO.File.Delete(iFile)
                    Next
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception
            ' On any error, the control's view is restored after the message, so the host form is
            ' not left showing the last export page.
            Dim FrmError As New TipDialog()
            FrmError.LoadEntry(0, StringDecoder.DecodeString("", 60246) & Err.Description, "")
            FrmError.ShowDialog()
            FrmError.Dispose()
            FrmJallaTo.ScheduleControl.TimeDistance = OldTimeDistance
            FrmJallaTo.ScheduleControl.DateStart = OldDateStart
            FrmJallaTo.ScheduleControl.DateEnd = OldDateEnd
        End Try
    End Sub

    ''' <summary>
    ''' Finds the start and end markers of a block and returns the text that begins 10 characters
    ''' after the start marker's position and ends just before the end marker. Example: markers at
    ''' positions 5 and 40 give Mid(sHTML, 15, 25), which is characters 15 to 39. Start marker,
    ''' returned text and end marker together are then replaced in the ByRef string by a placeholder
    ''' the caller fills. Without both markers in order, nothing changes and an empty string is
    ''' returned.
    ''' </summary>
    Private Function ReadHTMLCodeBarDescription(ByRef sHTML As String) As String
        Dim ReadHTMLCodeBar As String = ""

        Dim intStartBar As Integer
        Dim intEndBar As Integer

        intStartBar = InStr(1, sHTML, StringDecoder.DecodeString("", 59663))

        intEndBar = InStr(1, sHTML, StringDecoder.DecodeString("", 62111))

        If intStartBar > 0 Then
            If intEndBar > intStartBar Then
                ReadHTMLCodeBar = Mid(sHTML, intStartBar + 10, intEndBar - intStartBar - 10)
                sHTML = Replace(sHTML, StringDecoder.DecodeString("", 62111), StringDecoder.DecodeString("", 62111))
                sHTML = Replace(sHTML, StringDecoder.DecodeString("", 59663) & ReadHTMLCodeBar & StringDecoder.DecodeString("", 62111), StringDecoder.DecodeString("", 61251))
            End If
        End If

        ReadHTMLCodeBarDescription = ReadHTMLCodeBar

    End Function

    ''' <summary>
    ''' Returns an empty string for a key of 0 or less. Otherwise, each linked row for the key,
    ''' sorted by the path column, whose file exists yields one copy of the template with its full
    ''' path, file name, key and extension filled in. The copies are joined with nothing between
    ''' them. Example: two existing files give two filled copies back to back.
    ''' </summary>
    Private Function ProcessResourceTextSQL(ByVal KeyId As Integer, ByVal LinkTemplate As String, ByVal Get_Event_Data As DataSet) As String
        Dim ProcessResourceText As String = ""
        Dim FileExtension As String = ""
        Dim ExtendResourceName_Linked_SQL As String

        If Convert.ToInt64(KeyId) <= 0 Then Return ProcessResourceText

        For Each ExtendResourceName As DataRow In Get_Event_Data.Tables(0).Select(StringDecoder.DecodeString("", 58532) & CStr(KeyId) & StringDecoder.DecodeString("", 61545), StringDecoder.DecodeString("", 61316))
            If System.IO.File.Exists(Convert.ToString(ExtendResourceName(StringDecoder.DecodeString("", 61316)))) Then
                ExtendResourceName_Linked_SQL = LinkTemplate
                ExtendResourceName_Linked_SQL = Replace(ExtendResourceName_Linked_SQL, StringDecoder.DecodeString("", 63333), "" & Convert.ToString(ExtendResourceName(StringDecoder.DecodeString("", 61316))))
                ExtendResourceName_Linked_SQL = Replace(ExtendResourceName_Linked_SQL, StringDecoder.DecodeString("", 58293), System.IO.Path.GetFileName("" & Convert.ToString(ExtendResourceName(StringDecoder.DecodeString("", 61316)))))
                ExtendResourceName_Linked_SQL = Replace(ExtendResourceName_Linked_SQL, StringDecoder.DecodeString("", 58514), "" & Convert.ToString(ExtendResourceName(StringDecoder.DecodeString("", 58281))))
                FileExtension = CStr(ExtendResourceName(StringDecoder.DecodeString("", 61316))).Substring(InStr(CStr(ExtendResourceName(StringDecoder.DecodeString("", 61316))), StringDecoder.DecodeString("", 59042)))
                ExtendResourceName_Linked_SQL = Replace(ExtendResourceName_Linked_SQL, StringDecoder.DecodeString("", 57690), FileExtension)
                ProcessResourceText = ProcessResourceText & ExtendResourceName_Linked_SQL
            End If
        Next

        Return ProcessResourceText

    End Function

    ''' <summary>
    ''' Centres the form over the main window. Example: a main window at left 100 and 1200 wide,
    ''' with this form 400 wide, puts this form at 100 + 600 - 200 = 500.
    ''' </summary>
    Private Sub ScheduleExportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Left = Convert.ToInt32(Reporting.MainForm.AppContext.Left + (Reporting.MainForm.AppContext.Width / 2 - Me.Width / 2))
        Me.Top = Convert.ToInt32(Reporting.MainForm.AppContext.Top + (Reporting.MainForm.AppContext.Height / 2 - Me.Height / 2))
    End Sub

End Class
