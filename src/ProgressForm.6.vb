' Writes a multi-section text export to the file named by _inputPath. Rows are read from the
' database through SQL_Read_DataSet, and in one case through AppSettings.QueryEvents, and each row
' becomes one line built from DecodeString texts and column values. A header block comes first,
' then the sections chosen by in_masterSubname and bb_full; in full mode only the first three
' sections run, and the second section's query is built from keys collected while the first is
' written. Text builds up in one StringBuilder, which is passed to FlushToFile whenever it passes
' 2,550,000 characters and once more at the end. A row that fails is caught, marked in the output
' and remembered, so the caller gets True only when no row failed and nothing else threw.
Imports JallaTo

Partial Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every row was written without error. bb_quietMode suppresses only the
    ''' final success box; the error dialogs still appear. bb_full turns on the key-driven second
    ''' section and skips every section after the third. in_profileID of 0 means the header uses
    ''' AppSettings.TimeoutSeconds instead. ptx_filename is appended into several queries.
    ''' in_masterSubname, when non-empty, limits which sections run. The file is always written to
    ''' _inputPath.
    ''' </summary>
    Public Function ExportReport(ByVal bb_quietMode As Boolean, ByVal bb_full As Boolean, Optional ByVal in_UserID As Integer = 99999, Optional ByVal in_profileID As Integer = 0, Optional ByVal ptx_filename As String = "", Optional ByVal in_masterSubname As String = "") As Boolean

        ' 99999 is the default of in_UserID, so this is True when the caller omits the argument or
        ' passes 99999 explicitly; in_UserID then takes AppSettings.TimeoutSeconds.
        Dim bb_enteringFromMenu As Boolean = (in_UserID = 99999)
        If bb_enteringFromMenu Then in_UserID = AppSettings.TimeoutSeconds

        ' Precondition: _inputPath must be set. An empty path shows a warning and returns False
        ' before the cursor changes or any file is touched, whatever bb_quietMode says.
        If _inputPath = "" Then
            ' The warning text comes from AppSettings.FormatText applied to two DecodeString
            ' texts, with the other three arguments left empty.
            Call MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 62078), StringDecoder.DecodeString("", 63634), "", "", ""), MsgBoxStyle.Exclamation)
            Return False
        End If

        'WRITE FILE
        Dim bb_currentCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Scratch text for the number columns. It is overwritten in each section that cleans a
        ' number before writing it, so it never carries a value from one row to the next.
        Dim str_dolor As String = ""
        ' Holds the message of the most recent row failure only. Each caught row error overwrites
        ' it, and any value longer than one character at the end makes the export return False.
        Dim bx_errorMsg As String = ""

        ' Covers everything from emptying the file to the final dialogs. Exceptions that escape a
        ' row handler, such as a failing query, a bad path or a row in the unguarded loop near the
        ' end, skip straight to the Catch below.
        Try
            Dim bx_fileText As System.Text.StringBuilder = New System.Text.StringBuilder
            ' WriteAllText creates the file or empties an existing one before any section is
            ' built, so an earlier export at this path never survives. A bad path or locked file
            ' throws here and goes to the outer Catch.
            System.IO.File.WriteAllText(_inputPath, "")
            Dim pt_line As String = ""
            ' One DataSet variable is reused by every section. Each query replaces the previous
            ' result before its loop starts.
            Dim ds_temp As DataSet

            ' The first header line carries in_profileID when it is non-zero. Otherwise it carries
            ' AppSettings.TimeoutSeconds converted with CInt; for example, a profile ID of 0 and a
            ' setting of 30 give 30.
            If in_profileID <> 0 Then
                bx_fileText.Append(StringDecoder.DecodeString("", 60255) & CStr(in_profileID) & StringDecoder.DecodeString("", 60622))
            Else
                bx_fileText.Append(StringDecoder.DecodeString("", 60255) & CStr(CInt(AppSettings.TimeoutSeconds)) & StringDecoder.DecodeString("", 60622))
            End If
            ' Each header line wraps one value between its own leading DecodeString text and the
            ' shared closing text for key 63453. The four lines always appear in this fixed order.
            bx_fileText.Append(StringDecoder.DecodeString("", 57399) & Convert.ToString(AppSettings.DisplayPage) & StringDecoder.DecodeString("", 63453))
            bx_fileText.Append(StringDecoder.DecodeString("", 61961) & Convert.ToString(AppSettings.Recipient) & StringDecoder.DecodeString("", 63453))
            ' Convert.ToString(Now) formats with the current culture, so the timestamp looks
            ' different on machines with different regional settings. The row dates below use an
            ' explicit format instead.
            bx_fileText.Append(StringDecoder.DecodeString("", 59523) & Convert.ToString(Now) & StringDecoder.DecodeString("", 63453))
            bx_fileText.Append(StringDecoder.DecodeString("", 63195) & Me.BuildVersionString() & StringDecoder.DecodeString("", 63453))
            ' An empty in_masterSubname runs every section. Otherwise the first three sections run
            ' only when the name contains the text for key 61282. Or evaluates both sides, so
            ' in_masterSubname must not be Nothing, or Contains throws and the outer Catch ends
            ' the export.
            If Len(in_masterSubname) = 0 Or in_masterSubname.Contains(StringDecoder.DecodeString("", 61282)) Then
                ' Seed for the key list that feeds the second section's query in full mode. It
                ' grows by one separator and one row key per row while its length is under 255.
                ' The check comes before the append, so at length 250 a separator plus a six-digit
                ' key still goes in, giving 257, and later keys are then left out.
                Dim str_filterSQL_appt As String = StringDecoder.DecodeString("", 61277)
                ' The form title shows progress. The same title text is read back into both error
                ' dialogs, so they name the section or row being processed when the problem
                ' surfaced.
                Me.Text = StringDecoder.DecodeString("", 61872)
                bx_fileText.AppendLine()
                ' Source of the first section's rows. Without ptx_filename, the result depends on
                ' _isRunning: a fixed query when it is set, AppSettings.QueryEvents when it is
                ' not. With ptx_filename, the name is appended to a query text.
                If ptx_filename = "" Then
                    If _isRunning Then
                        ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 58516))
                    Else
                        ' This is the only section whose rows come from AppSettings.QueryEvents
                        ' rather than SQL_Read_DataSet. The arguments are passed exactly as shown.
                        ds_temp = AppSettings.QueryEvents(StringDecoder.DecodeString("", 57762), True, 9999999, "")
                    End If
                Else
                    ' ptx_filename is concatenated as-is onto the end of the query text, so the
                    ' value the caller passes ends up inside the SQL statement.
                    ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 61274) & ptx_filename)
                End If
                ' Select() with no arguments returns an array of every row in the first table. An
                ' empty result writes nothing for this section beyond the blank line appended
                ' above.
                For Each dr_grid As DataRow In ds_temp.Tables(0).Select()
                    ' Each row gets its own Try, so a bad value skips the rest of that row's line
                    ' but not the remaining rows or sections.
                    Try
                        ' In full mode, the key column of each row is collected for the second
                        ' section's query while the key list is still shorter than 255 characters.
                        If bb_full And Len(str_filterSQL_appt) < 255 Then str_filterSQL_appt &= StringDecoder.DecodeString("", 60849) & CStr(dr_grid(StringDecoder.DecodeString("", 58281)))
                        pt_line = StringDecoder.DecodeString("", 61275)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57951)
                        ' The title is updated per row with the row's key, so an error dialog
                        ' shown later names the last row reached.
                        Me.Text = StringDecoder.DecodeString("", 62549) & CStr(dr_grid(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 61491)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 62566))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 59729))) & StringDecoder.DecodeString("", 57951)
                        ' ToString on a DBNull value gives an empty string, whereas CStr on DBNull
                        ' throws InvalidCastException and sends the row to its Catch. Columns read
                        ' with CStr therefore must not be null, or the line is marked as failed.
                        pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(dr_grid(StringDecoder.DecodeString("", 58421)).ToString()) & StringDecoder.DecodeString("", 57951)
                        ' Every date in the export uses the same format string, from key 60637. A
                        ' null or non-date value makes CDate throw, and the row becomes an error
                        ' line.
                        pt_line &= StringDecoder.DecodeString("", 60166) & CDate(dr_grid(StringDecoder.DecodeString("", 58441))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CDate(dr_grid(StringDecoder.DecodeString("", 61984))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 57951)
                        ' Fields come in two wrapping styles: a value between the texts for 60166
                        ' and 57951, or a bare value followed by the text for 60849. Downstream
                        ' readers depend on the exact sequence of styles, so fields should not be
                        ' reordered or restyled.
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 58189))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 60432))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 63283))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 62441))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 63210))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 60373))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 62642))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 59127))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 60046))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 63724))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 58878))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 58305))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 58607))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 63501))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 57794))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 62739))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 59865))) & StringDecoder.DecodeString("", 60849)
                        ' The number is cleaned for the current culture: the currency group
                        ' separator is removed, and the percent decimal separator is replaced by
                        ' the text for key 59042. Under a culture with "," grouping and "."
                        ' decimals, "1,234.50" becomes "1234" plus the replacement text plus "50".
                        str_dolor = dr_grid(StringDecoder.DecodeString("", 63539)).ToString.Replace(System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator, "")
                        str_dolor = str_dolor.Replace(System.Globalization.NumberFormatInfo.CurrentInfo.PercentDecimalSeparator, StringDecoder.DecodeString("", 59042))
                        pt_line &= StringDecoder.DecodeString("", 60166) & str_dolor & StringDecoder.DecodeString("", 57951)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 62406))) & StringDecoder.DecodeString("", 60849)
                        ' A fixed piece with no column value is inserted here. It keeps the fields
                        ' that follow in their expected positions.
                        pt_line &= StringDecoder.DecodeString("", 63677)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 61173))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 59195))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 60612))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 57815))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 61544))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 59680))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 61160))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 57677))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 58291))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 57706))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 58192))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 57706))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CDate(dr_grid(StringDecoder.DecodeString("", 61037))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 57951)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 57848))) & StringDecoder.DecodeString("", 60849)
                        ' Column 61653 is appended twice in the same style, so each line carries
                        ' that value in two consecutive fields.
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 61653))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 61653))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 61344))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= "" & CStr(dr_grid(StringDecoder.DecodeString("", 58741))) & StringDecoder.DecodeString("", 60849)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 57811))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 59993))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 59138))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 61606))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_grid(StringDecoder.DecodeString("", 63266))) & StringDecoder.DecodeString("", 57951)
                        ' Every data line ends with the text for key 60622, the same closing text
                        ' used by the first header line.
                        pt_line &= StringDecoder.DecodeString("", 60622)
                    Catch ex As Exception
                        ' Only the failure message is kept; the exception itself is dropped. The
                        ' line is rebuilt to carry the part built before the failure, framed by
                        ' error marker texts, followed by the message.
                        bx_errorMsg = ex.Message
                        pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                    End Try
                    ' The line, good or marked as failed, is appended in both cases, so the output
                    ' keeps exactly one entry per source row.
                    bx_fileText.Append(pt_line)
                    ' The size check runs after every row, so a flush can occur in the middle of
                    ' any section. The text reaches FlushToFile in section order.
                    If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                Next

                ' The second section follows the first in every mode. Its full-mode query depends
                ' on the key list collected in the loop above, so the two loops must stay in this
                ' order.
                Me.Text = StringDecoder.DecodeString("", 63367)
                bx_fileText.AppendLine()
                If bb_full Then
                    ' The collected key list is placed between two fixed query texts. If the first
                    ' section returned no rows, only the seed value from the start of the list is
                    ' used.
                    ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 61069) & str_filterSQL_appt & StringDecoder.DecodeString("", 57438))
                Else
                    ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 63631))
                End If
                ' Lines in this section are built only from columns of the metric rows. The same
                ' per-row error handling and flush check apply as in the first section.
                For Each dr_metric As DataRow In ds_temp.Tables(0).Select()
                    Try
                        pt_line = StringDecoder.DecodeString("", 60871)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CDate(dr_metric(StringDecoder.DecodeString("", 61333))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_metric(StringDecoder.DecodeString("", 60131))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr_metric(StringDecoder.DecodeString("", 62410))) & StringDecoder.DecodeString("", 57951)
                        ' Two text columns are passed through AppSettings.AddSingleQuotes before
                        ' being wrapped; the columns read with CStr are not.
                        pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr_metric(StringDecoder.DecodeString("", 61116)))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr_metric(StringDecoder.DecodeString("", 61185)))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60622)
                    Catch ex As Exception
                        bx_errorMsg = ex.Message
                        pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                    End Try
                    bx_fileText.Append(pt_line)
                    If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                Next

                Me.Text = StringDecoder.DecodeString("", 57499)
                ' This extra Try wraps the query and the loop of the third section. A failing
                ' query abandons only this section, and the export moves on.
                Try
                    bx_fileText.AppendLine()
                    If Len(ptx_filename) > 0 Then
                        ' When a file name is given, it is placed between two fixed query texts;
                        ' otherwise a fixed query is used.
                        ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 58015) & ptx_filename & StringDecoder.DecodeString("", 59505))
                    Else
                        ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 60576))
                    End If
                    ' Rows are written with the same per-row Try, marking and flush check as in
                    ' the earlier sections.
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        Try
                            pt_line = StringDecoder.DecodeString("", 59005)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57951)
                            Me.Text = StringDecoder.DecodeString("", 62603) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 61491)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62566))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 61316))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CDate(dr(StringDecoder.DecodeString("", 63328))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CDate(dr(StringDecoder.DecodeString("", 59789))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 61024))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 63112))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60622)
                        Catch ex As Exception
                            bx_errorMsg = ex.Message
                            pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                        End Try
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next
                Catch ex As Exception
                    ' This handler only rebuilds pt_line. Nothing is appended and bx_errorMsg is
                    ' not changed, so a failure here does not show the error dialog or change the
                    ' return value.
                    pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                End Try
            End If

            ' Everything from here to the closing lines runs only when bb_full is False. A full
            ' export ends after the third section.
            If Not bb_full Then
                ' This section matches in_masterSubname by equality, unlike the Contains checks
                ' used for most sections, so a longer name that merely includes this text skips
                ' it.
                If Len(in_masterSubname) = 0 Or in_masterSubname = StringDecoder.DecodeString("", 63651) Then
                    Me.Text = StringDecoder.DecodeString("", 60703)
                    bx_fileText.AppendLine()
                    ' When a master subname is given, ptx_filename is appended to the query, even
                    ' if it is empty. The resource and extra filters below are then skipped.
                    If Len(in_masterSubname) > 0 Then
                        ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 63147) & ptx_filename & "")
                    Else
                        Dim str_resourceFilter As String = ""
                        ' The resource filter applies only when _isRunning is False and
                        ' modSQL.Filter_Resource_SQL is non-empty. It is wrapped between two fixed
                        ' texts.
                        If Not _isRunning Then
                            If Len(modSQL.Filter_Resource_SQL) > 0 Then str_resourceFilter = StringDecoder.DecodeString("", 61255) & modSQL.Filter_Resource_SQL & StringDecoder.DecodeString("", 59505)
                        End If
                        Dim str_extraFilter As String = ""
                        ' AppSettings.ExtraFilter is used only when it is longer than two
                        ' characters, so a value of one or two characters is ignored. Its first
                        ' character then decides which branch below applies.
                        If Len(AppSettings.ExtraFilter) > 2 Then
                            ' A value starting with the text for key 61530 adds no extra filter at
                            ' all.
                            If AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 61530) Then
                                str_extraFilter = ""
                            ElseIf AppSettings.ExtraFilter.Substring(0, 1) = StringDecoder.DecodeString("", 59082) Then
                                ' A value starting with the text for key 59082 has that first
                                ' character removed. The rest goes through
                                ' AppSettings.JoinColumnValues and gets a different leading text
                                ' than the default branch.
                                str_extraFilter = StringDecoder.DecodeString("", 60368) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter.Substring(1), False) & StringDecoder.DecodeString("", 59505)
                            Else
                                ' Any other value passes through AppSettings.JoinColumnValues
                                ' whole and gets the same leading text as the resource filter.
                                str_extraFilter = StringDecoder.DecodeString("", 61255) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505)
                            End If
                        End If
                        ' The resource filter comes before the extra filter, and both are added
                        ' after the fixed base query. Either can be empty.
                        ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 57547) & str_resourceFilter & str_extraFilter & "")
                    End If
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        Try
                            pt_line = StringDecoder.DecodeString("", 59559)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57951)
                            Me.Text = StringDecoder.DecodeString("", 60917) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 61491)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61316)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 58156)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 59709))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62441))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 59174))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 59127))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 63677)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 61444))) & StringDecoder.DecodeString("", 57951)
                            ' Unlike the first section, this reads the number with CStr, so a null
                            ' value here fails the row instead of writing an empty number.
                            str_dolor = CStr(dr(StringDecoder.DecodeString("", 63539))).Replace(System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator, "")
                            str_dolor = str_dolor.Replace(System.Globalization.NumberFormatInfo.CurrentInfo.PercentDecimalSeparator, StringDecoder.DecodeString("", 59042))
                            pt_line &= StringDecoder.DecodeString("", 60166) & str_dolor & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 60974))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 63501)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62472))) & StringDecoder.DecodeString("", 57951)
                            ' Several fixed pieces are inserted with no column value. They keep
                            ' the fields that follow in their expected positions.
                            pt_line &= StringDecoder.DecodeString("", 63677)
                            pt_line &= StringDecoder.DecodeString("", 63677)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 61774))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 59697))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 63164)
                            pt_line &= StringDecoder.DecodeString("", 63164)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58078))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 63677)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 62508)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 58488)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 59205)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 62828)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 58466)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 59435)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61322)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 57739)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 57814)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 60542)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 60611)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 58192)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 60276))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 60150))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 60790))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 60122))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 61344))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 59036))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61606)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 63266))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60622)
                        Catch ex As Exception
                            bx_errorMsg = ex.Message
                            pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                        End Try
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next
                End If

                ' This section is also matched by equality. Its subname key is the same key used
                ' as a column name in the section above.
                If Len(in_masterSubname) = 0 Or in_masterSubname = StringDecoder.DecodeString("", 62472) Then
                    Me.Text = StringDecoder.DecodeString("", 61340)
                    bx_fileText.AppendLine()
                    ' With a master subname, ptx_filename is appended to the query; otherwise a
                    ' fixed query is used with no filters.
                    If Len(in_masterSubname) > 0 Then
                        ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 63476) & ptx_filename & "")
                    Else
                        ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 63735))
                    End If
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        Try
                            pt_line = StringDecoder.DecodeString("", 63720)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57951)
                            Me.Text = StringDecoder.DecodeString("", 61538) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 61491)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61316)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 63677)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 59709))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 63677)
                            pt_line &= StringDecoder.DecodeString("", 63677)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 62702)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58606))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61663)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 63069)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 57542)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 58789)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 60215)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61529)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 60884)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58318))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58589))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 59453))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 59174))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62739))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60622)
                        Catch ex As Exception
                            bx_errorMsg = ex.Message
                            pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                        End Try
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next
                End If

                ' This condition runs two queries in turn, each with its own title and blank
                ' separator line. They are always written together.
                If Len(in_masterSubname) = 0 Or in_masterSubname.Contains(StringDecoder.DecodeString("", 61344)) Then
                    Me.Text = StringDecoder.DecodeString("", 62353)
                    bx_fileText.AppendLine()
                    ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 60670))
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        Try
                            pt_line = StringDecoder.DecodeString("", 60907)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 57565))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61316)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60622)
                        Catch ex As Exception
                            bx_errorMsg = ex.Message
                            pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                        End Try
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next

                    ' The second query of this group writes lines that carry an extra leading
                    ' column compared with the lines above.
                    Me.Text = StringDecoder.DecodeString("", 58335)
                    bx_fileText.AppendLine()
                    ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 58096))
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        Try
                            pt_line = StringDecoder.DecodeString("", 61226)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62802))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 57565))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61316)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62189))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60622)
                        Catch ex As Exception
                            bx_errorMsg = ex.Message
                            pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                        End Try
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next
                End If

                ' This section is matched by equality. It appends ptx_filename to its query only
                ' when a master subname is given.
                If Len(in_masterSubname) = 0 Or in_masterSubname = StringDecoder.DecodeString("", 60107) Then
                    Me.Text = StringDecoder.DecodeString("", 58731)
                    bx_fileText.AppendLine()
                    ' Only this section's query takes the file name; the text sections after it
                    ' use fixed queries.
                    If Len(in_masterSubname) > 0 Then
                        ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 63297) & ptx_filename & "")
                    Else
                        ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 61289))
                    End If
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        Try
                            pt_line = StringDecoder.DecodeString("", 62689)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57951)
                            Me.Text = StringDecoder.DecodeString("", 61534) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 61491)
                            pt_line &= StringDecoder.DecodeString("", 60166) & AppSettings.AddSingleQuotes(CStr(dr(StringDecoder.DecodeString("", 61316)))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58617))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62422))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58513))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 57590))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 57770))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 57951) & CStr(dr(StringDecoder.DecodeString("", 59112))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 63501))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62403))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 57558))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 61432))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 63509))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 61883))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 60463))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 63266))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60622)
                        Catch ex As Exception
                            bx_errorMsg = ex.Message
                            pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                        End Try
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next
                End If

                ' The sections from here to the end are matched with Contains, so one
                ' in_masterSubname can select several of them at once.
                If Len(in_masterSubname) = 0 Or in_masterSubname.Contains(StringDecoder.DecodeString("", 59059)) Then
                    Me.Text = StringDecoder.DecodeString("", 57702)
                    bx_fileText.AppendLine()
                    ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 58529))
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        Try
                            pt_line = StringDecoder.DecodeString("", 61814)
                            ' The title is set before the first field is read, so a row that fails
                            ' still shows its key in the title.
                            Me.Text = StringDecoder.DecodeString("", 60744) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 61491)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CDate(dr(StringDecoder.DecodeString("", 58441))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 61618))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 59203))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60622)
                        Catch ex As Exception
                            bx_errorMsg = ex.Message
                            pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                        End Try
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next
                End If

                ' This section writes the date with the shared format and cleans its number column
                ' in the same way as the other sections that clean a number.
                If Len(in_masterSubname) = 0 Or in_masterSubname.Contains(StringDecoder.DecodeString("", 61211)) Then
                    Me.Text = StringDecoder.DecodeString("", 59878)
                    bx_fileText.AppendLine()
                    ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 59370))
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        Try
                            pt_line = StringDecoder.DecodeString("", 61335)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57951)
                            Me.Text = StringDecoder.DecodeString("", 57445) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 61491)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62566))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CDate(dr(StringDecoder.DecodeString("", 63214))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 57657))) & StringDecoder.DecodeString("", 57951)
                            ' The same two-step number cleanup as before: group separators are
                            ' removed, then the percent decimal separator is replaced. CStr is
                            ' used, so a null value fails the row.
                            str_dolor = CStr(dr(StringDecoder.DecodeString("", 62010))).Replace(System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyGroupSeparator, "")
                            str_dolor = str_dolor.Replace(System.Globalization.NumberFormatInfo.CurrentInfo.PercentDecimalSeparator, StringDecoder.DecodeString("", 59042))
                            pt_line &= StringDecoder.DecodeString("", 60166) & str_dolor & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 63134))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58100))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 57794))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62064))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 61067))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58741))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 63210))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60622)
                        Catch ex As Exception
                            bx_errorMsg = ex.Message
                            pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                        End Try
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next
                End If

                ' Two date columns go through CDate with the shared format. A null in either one
                ' turns the line into an error line.
                If Len(in_masterSubname) = 0 Or in_masterSubname.Contains(StringDecoder.DecodeString("", 63653)) Then
                    Me.Text = StringDecoder.DecodeString("", 63075)
                    bx_fileText.AppendLine()
                    ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 62212))
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        Try
                            pt_line = StringDecoder.DecodeString("", 62453)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57951)
                            Me.Text = StringDecoder.DecodeString("", 61543) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 61491)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62566))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 62789))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CDate(dr(StringDecoder.DecodeString("", 59181))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CDate(dr(StringDecoder.DecodeString("", 58907))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60622)
                        Catch ex As Exception
                            bx_errorMsg = ex.Message
                            pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                        End Try
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next
                End If

                ' This group runs two queries. Only the first gets a title update and a blank
                ' separator line; the second's lines follow directly after it.
                If Len(in_masterSubname) = 0 Or in_masterSubname.Contains(StringDecoder.DecodeString("", 61864)) Then
                    Me.Text = StringDecoder.DecodeString("", 57593)
                    bx_fileText.AppendLine()
                    ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 57376))
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        Try
                            pt_line = StringDecoder.DecodeString("", 59583)
                            pt_line &= StringDecoder.DecodeString("", 62955)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 57418))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58806))) & StringDecoder.DecodeString("", 57951)
                            pt_line &= StringDecoder.DecodeString("", 60622)
                        Catch ex As Exception
                            bx_errorMsg = ex.Message
                            pt_line = StringDecoder.DecodeString("", 58258) & pt_line & StringDecoder.DecodeString("", 62656) & ex.Message & StringDecoder.DecodeString("", 60622)
                        End Try
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next

                    ' The second loop below has no per-row Try. A failing row, such as a null read
                    ' by CStr, leaves through the outer Catch and aborts the whole export with a
                    ' False result.
                    ds_temp = SQL_Read_DataSet(StringDecoder.DecodeString("", 63434))
                    For Each dr As DataRow In ds_temp.Tables(0).Select()
                        ' Each line of this loop starts with the text for key 58318, which is also
                        ' used as a column name elsewhere.
                        pt_line = StringDecoder.DecodeString("", 58318)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60166) & CStr(dr(StringDecoder.DecodeString("", 61714))) & StringDecoder.DecodeString("", 57951)
                        pt_line &= StringDecoder.DecodeString("", 60622)
                        bx_fileText.Append(pt_line)
                        If bx_fileText.Length > 2550000 Then Call FlushToFile(bx_fileText, _inputPath)
                    Next
                End If
            End If

            ' Closing lines: a blank line and a fixed trailing text are added after every selected
            ' section, whatever mode was used.
            bx_fileText.AppendLine()
            bx_fileText.Append(StringDecoder.DecodeString("", 58889))
            ' The final flush writes whatever text is left after the last size-triggered flush.
            If bx_fileText.Length > 0 Then Call FlushToFile(bx_fileText, _inputPath)

            ' The cursor is restored before any result dialog, so the user is not left with a wait
            ' cursor while a box is open.
            System.Windows.Forms.Cursor.Current = bb_currentCursor
            ' Any recorded row failure makes the export return False, even in quiet mode. The
            ' dialog shows the last title and only the most recent error message.
            If Len(bx_errorMsg) > 1 Then
                ' The YesNo dialog lets the user decide whether the partly failed file is kept.
                If MessageBox.Show(StringDecoder.DecodeString("", 61235) & Me.Text & StringDecoder.DecodeString("", 57628) & bx_errorMsg & StringDecoder.DecodeString("", 62575), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                    ' Yes deletes the whole file, including every section that was written
                    ' correctly.
                    Call System.IO.File.Delete(_inputPath)
                End If

                ' False is returned whether the file was deleted or kept.
                Return False
            End If

            ' Quiet mode suppresses only this success message. The warnings and error dialogs
            ' above still appear.
            If Not bb_quietMode Then Call MsgBox(StringDecoder.DecodeString("", 62426), MsgBoxStyle.Information)
            Return True
        Catch Exs As Exception
            ' Err.Description reflects the exception caught here. No deletion is offered, so the
            ' file keeps whatever had been flushed before the failure.
            Call MsgBox(StringDecoder.DecodeString("", 62393) & Me.Text & StringDecoder.DecodeString("", 59121) & Err.Description)
        End Try

        ' Reached only through the outer Catch. Every other exit returns from inside the Try.
        Return False
    End Function

End Class
