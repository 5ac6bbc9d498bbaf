' Pushes grid or dataset selections through export and import runs and follow-up SQL writes. The
' two sync routines build an ID list from the positive numeric first-column cells of a grid. They
' export through a ProgressForm, close connections, copy the connection string into
' sTempCloudString, run three SQL writes only if the user answers No, and then import. The results
' variant adds a final write that uses the same list. The other routines queue per-row SQL
' statements in one batch, copy the current row's ID into a setting, or open an ExportForm for the
' dataset's IDs and launch the file it leaves in DefaultLanguage.
#Region " Imports "

Imports JallaTo

#End Region

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    Private Sub SyncSelectedToCloud()

        ' When IsJallatoCloud returns true, only an error box is shown and nothing is exported.
        If IsJallatoCloud() Then
            MsgBox(StringDecoder.DecodeString("", 61776), MsgBoxStyle.Critical)
        Else
            Try

                ' If the connection check fails, the routine ends silently with no message.
                If AppSettings.IsConnectionValid(False) Then
                    Dim sResPriority As String = StringDecoder.DecodeString("", 61277)
                    ' Cells that are non-numeric or not positive are skipped. For example, cells
                    ' 5, "x", 0 and 12 add only 5 and 12, each after the same decoded separator.
                    ' If no cell qualifies, the list keeps its decoded starting value.
                    For Each drwRow As DataGridViewRow In Me.DetailsGrid.Rows
                        If IsNumeric(drwRow.Cells(0).Value) Then
                            If CInt(drwRow.Cells(0).Value) > 0 Then sResPriority &= StringDecoder.DecodeString("", 60849) & CStr(drwRow.Cells(0).Value)
                        End If
                    Next
                    Dim frm As New ProgressForm
                    frm.Caption = AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60784)
                    ' The ID list goes to the export between two decoded pieces, and the export's
                    ' result decides whether the import phase runs at all.
                    If frm.ExportReport(True, False, 99999, 0, StringDecoder.DecodeString("", 62813) & sResPriority & StringDecoder.DecodeString("", 59505), StringDecoder.DecodeString("", 63651)) Then
                        ' Connections are closed before the connection string is captured and
                        ' before the further writes and the import use the database.
                        Close_Connections()
                        sTempCloudString = AppSettings.ConnectionString
                        ' Answering No runs the three writes before the import, while Yes goes
                        ' straight to the import.
                        If MessageBox.Show(StringDecoder.DecodeString("", 61588), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            SQL_Write_DataSet("", StringDecoder.DecodeString("", 59814), Nothing, Nothing, False)
                            SQL_Write_DataSet("", StringDecoder.DecodeString("", 57774), Nothing, Nothing, False)
                            SQL_Write_DataSet("", StringDecoder.DecodeString("", 60386), Nothing, Nothing, False)
                        End If
                        If frm.RunImport(True, False, False, False, False) Then
                            MsgBox(StringDecoder.DecodeString("", 58685), MsgBoxStyle.Information)
                        Else
                            MsgBox(StringDecoder.DecodeString("", 61008), MsgBoxStyle.Critical)
                        End If
                    Else
                        MsgBox(StringDecoder.DecodeString("", 62536), MsgBoxStyle.Critical)
                    End If
                    ' Disposal and connection closing follow both outcomes of the export. An
                    ' exception raised earlier jumps to the handler instead.
                    frm.Dispose()
                    Close_Connections()
                    GC.Collect()
                End If
            Catch ex As Exception
                ' Err.Description carries the text of the exception caught here.
                MsgBox(StringDecoder.DecodeString("", 63529) & Err.Description)
            End Try
        End If


    End Sub
    ''' <summary>
    ''' Follows the same flow as SyncSelectedToCloud, but reads ResultsGrid4, passes True as the
    ''' second export flag and an empty last argument, and uses other decoded prompts and writes. It
    ''' also adds one write after a successful import.
    ''' </summary>
    Private Sub SyncResultsToCloud()
        If IsJallatoCloud() Then
            MsgBox(StringDecoder.DecodeString("", 61776), MsgBoxStyle.Critical)
        Else
            Dim iStart As Int64
            iStart = Environment.TickCount
            Try
                If AppSettings.IsConnectionValid(False) Then
                    Dim sResPriority As String = StringDecoder.DecodeString("", 61277)
                    For Each drwRow As DataGridViewRow In Me.ResultsGrid4.Rows
                        If IsNumeric(drwRow.Cells(0).Value) Then
                            If CInt(drwRow.Cells(0).Value) > 0 Then sResPriority &= StringDecoder.DecodeString("", 60849) & CStr(drwRow.Cells(0).Value)
                        End If
                    Next
                    Dim frm As New ProgressForm
                    frm.Caption = AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 60784)
                    If frm.ExportReport(True, True, 99999, 0, StringDecoder.DecodeString("", 62813) & sResPriority & StringDecoder.DecodeString("", 59505), "") Then
                        Close_Connections()
                        sTempCloudString = AppSettings.ConnectionString
                        If MessageBox.Show(StringDecoder.DecodeString("", 60423), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            SQL_Write_DataSet("", StringDecoder.DecodeString("", 63457), Nothing, Nothing, False)
                            SQL_Write_DataSet("", StringDecoder.DecodeString("", 59916), Nothing, Nothing, False)
                            SQL_Write_DataSet("", StringDecoder.DecodeString("", 61402), Nothing, Nothing, False)
                        End If
                        If frm.RunImport(True, False, False, False, False) Then
                            Close_Connections()
                            ' After the import, connections are closed again. A write built from
                            ' another decoded prefix, the same ID list and the same suffix then
                            ' chooses between the success box and the error box.
                            If SQL_Write_DataSet("", StringDecoder.DecodeString("", 58657) & sResPriority & StringDecoder.DecodeString("", 59505), Nothing, Nothing, False) Then
                                MsgBox(StringDecoder.DecodeString("", 58685), MsgBoxStyle.Information)
                            Else
                                MsgBox(StringDecoder.DecodeString("", 61913), MsgBoxStyle.Critical)
                            End If
                        Else
                            MsgBox(StringDecoder.DecodeString("", 61008), MsgBoxStyle.Critical)
                        End If
                    Else
                        MsgBox(StringDecoder.DecodeString("", 62514), MsgBoxStyle.Critical)
                    End If
                    frm.Dispose()
                    Close_Connections()
                End If
                ' GC.Collect runs here even when the connection check fails.
                GC.Collect()
            Catch ex As Exception
                MsgBox(StringDecoder.DecodeString("", 58469) & Err.Description)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' After confirmation (No exits at once), this routine treats each first-table row that
    ''' ProcessScheduleRow accepts. It extends that row's column text with an ID token and queues
    ''' one SQL statement per changed row, and all statements are sent in a single write.
    ''' </summary>
    Private Sub QueueMismatchedRows()
        If MessageBox.Show(StringDecoder.DecodeString("", 61031), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        Try
            Dim listSQL As New ArrayList()
            Dim sResources As String = ""
            Dim origins() As DataRow = _dataSet.Tables(0).Select("")
            ' GetUpperBound(0) is -1 for an empty array, so the ScheduleForm is created only when
            ' the table has at least one row.
            If origins.GetUpperBound(0) >= 0 Then
                Dim tSec As New ScheduleForm
                Dim drwResource As DataRow
                For Each drwResource In _dataSet.Tables(0).Select("")
                    If tSec.ProcessScheduleRow(drwResource, False, "") Then
                        sResources = CStr(drwResource(StringDecoder.DecodeString("", 58421)))
                        ' A row whose column text already contains its ID between the decoded
                        ' prefix and suffix queues nothing. For example, if ID 7 is already
                        ' present, the value and the batch stay unchanged, so repeated runs add no
                        ' duplicate. The appended token uses a different decoded prefix with the
                        ' same suffix.
                        If Not sResources.Contains(StringDecoder.DecodeString("", 63446) & CStr(drwResource(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 59505)) Then
                            sResources = sResources & StringDecoder.DecodeString("", 60708) & CStr(drwResource(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 59505)
                            ' QuoteSql is applied only to the extended text, and the row ID is
                            ' concatenated as it is.
                            listSQL.Add(StringDecoder.DecodeString("", 58652) & AppSettings.QuoteSql(sResources) & StringDecoder.DecodeString("", 58811) & CStr(drwResource(StringDecoder.DecodeString("", 58281))))
                        End If
                    End If
                Next
                tSec.Dispose()
            End If
            If listSQL.Count > 0 Then
                ' The whole batch goes as the list argument with an empty SQL string, and nothing
                ' is written when no row qualified.
                SQL_Write_DataSet("", "", listSQL, Nothing, False)
            End If
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 62754) & Err.Description, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub SelectCurrentRowId()
        ' Convert.ToInt32 returns 0 for a Nothing cell, so a blank, zero or negative ID leaves
        ' PageSize unchanged.
        If Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value) > 0 Then
            AppSettings.PageSize = Convert.ToInt32(Me.ResultsGrid4.CurrentRow.Cells(0).Value)
        End If
    End Sub
    Private Sub OpenSearchAndReport()
        Me.Cursor = Cursors.WaitCursor
        ' DefaultLanguage is cleared before the dialog, so a non-empty value afterwards is the
        ' path the dialog set.
        AppSettings.DefaultLanguage = ""
        Dim these As New ExportForm
        these.DailyRadio.Checked = True
        these.DoubleSidedRadio.Enabled = False
        these.IconPictureBox2.Enabled = False
        these.FitToPageRadio.Enabled = False
        these.PreviewPictureBox2.Enabled = False
        these.ConfigureExport(Reporting.MainForm.AppContext.DatePicker.Value, -99, Nothing)
        ' The dates are crossed: the export's end takes this form's start, and the export's start
        ' takes this form's end. Both pickers are then locked.
        these.EndDatePicker.Value = Me.StartDatePicker.Value
        these.StartDatePicker.Value = Me.EndDatePicker.Value
        these.EndDatePicker.Enabled = False
        these.StartDatePicker.Enabled = False
        ' The dialog is shown only when the upper-cased CurrentSql contains a decoded marker, and
        ' otherwise nothing is exported or opened.
        If UCase(AppSettings.CurrentSql).Contains(StringDecoder.DecodeString("", 59288)) Then
            Dim sResIDList As String = StringDecoder.DecodeString("", 61277)
            ' Every row of the first table contributes its ID here with no positive-number filter,
            ' unlike the grid-based lists.
            For Each drwRes As DataRow In _dataSet.Tables(0).Select
                sResIDList &= StringDecoder.DecodeString("", 60849) & CStr(drwRes(StringDecoder.DecodeString("", 58281)))
            Next
            these.CurrentFilePath = StringDecoder.DecodeString("", 62813) & sResIDList & StringDecoder.DecodeString("", 59505)
            these.ShowDialog()
            these.Dispose()
            If Len(AppSettings.DefaultLanguage) > 0 Then
                ' A missing file produces a formatted warning and an existing file is opened with
                ' Process.Start. The setting is cleared in both cases.
                If Not IO.File.Exists(AppSettings.DefaultLanguage) Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 60389), StringDecoder.DecodeString("", 58667), AppSettings.DefaultLanguage, "", ""), MsgBoxStyle.Exclamation)
                Else
                    Process.Start(AppSettings.DefaultLanguage)
                End If
                AppSettings.DefaultLanguage = ""
            End If
        End If
        Me.Cursor = Cursors.Arrow
        GC.Collect()
    End Sub

End Class
