' Saves a block of schedule appointments as new records, after an import step has succeeded. It
' reads the working rows into a DataSet and optionally zeroes two link/status columns. It then
' asks the user whether to keep dates and resources, shifts dates by whole days and swaps resource
' keys in memory. Each selected row gets a new AD_ID from a reserved consecutive range, and a
' Hashtable of old-to-new IDs lets parent references (column 62739) follow the renumbering. Every
' change is turned into command strings collected in one list and sent by a single
' SQL_Write_DataSet call, so nothing is written until all rows have been processed.
Imports JallaTo

Partial Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The flags steer the stages. pbSilent skips every prompt and treats the confirmation as Yes.
    ''' pnSD_UpdateExceptions asks the two keep-dates/keep-resources questions. A positive
    ''' pSD_CopyTo_BookingID forces a date move to that booking's date. pSD_CopyTo_Description is
    ''' appended to the key list. pnSD_ResetStatus and pnSD_ResetDone clear columns before saving.
    ''' pnSD_UpdateRepeat picks the row filter and enables the second command pass. Returns False on
    ''' a failed import, a declined prompt, no usable ID range, a failed write or any exception.
    ''' </summary>
    Public Function SaveScheduleChanges(ByVal pbSilent As Boolean, ByVal pnSD_UpdateRepeat As Boolean, _
    ByVal pnSD_UpdateExceptions As Boolean, ByVal pSD_CopyTo_BookingID As Long, ByVal pSD_CopyTo_Description As String, ByVal pnSD_ResetStatus As Boolean, ByVal pnSD_ResetDone As Boolean) As Boolean
        Dim hshBookingApptsIDs As Hashtable
        Dim dsSaveBooking As DataSet
        Dim bMoveDates As Boolean
        Dim bChangeResources As Boolean
        Dim nAnswer As DialogResult
        Dim nOriginalLinkID As Integer
        Dim drw As DataRow()
        Dim sNames As String
        Dim sDateText As String
        Dim nReply As DialogResult
        ' Whole-day offset applied to both start and end columns of every row when dates are
        ' moved.
        Dim nDayShift As Long
        Dim sSelectedKeys As String
        Dim dFirstDate As Date
        Dim frmPicker As ResourcePickerForm
        Dim colExecuteCommands As ArrayList
        Dim sCommands As String
        ' First ID of the consecutive range: selected row n (0-based, in AD_ID order) becomes
        ' nAddIDStart + n.
        Dim nAddIDStart As Integer
        Try
            hshBookingApptsIDs = New Hashtable 'keep track of old/new IDs for later lookup on sub recurrent appts.

            ' If the import step fails, nothing is read or written and the result is False.
            If Not RunImport(True, False, True, False, False) Then
                SaveScheduleChanges = False
                Exit Function
            End If

            ' All later edits happen in memory on the first table of this DataSet; the database
            ' sees nothing until the command list is executed at the end.
            dsSaveBooking = SQL_Read_DataSet(StringDecoder.DecodeString("", 61148), Nothing, False, False, False, True)
            ' An empty table skips every stage and the function still returns True.
            If dsSaveBooking.Tables(0).Rows.Count > 0 Then

                ' Each pass of the loop below overwrites this, so it ends up holding the value
                ' from the last row; only its sign is used later, to choose between +nAddIDStart
                ' and -nAddIDStart.
                nOriginalLinkID = 0
                If pnSD_ResetStatus Then
                    For Each drwRow As DataRow In dsSaveBooking.Tables(0).Rows
                        nOriginalLinkID = CInt(drwRow(StringDecoder.DecodeString("", 59195)))
                        ' Zeroed in memory so the command strings built later carry 0 for these
                        ' two columns.
                        drwRow(StringDecoder.DecodeString("", 59195)) = 0
                        drwRow(StringDecoder.DecodeString("", 60373)) = 0
                    Next
                End If

                ' Default texts for the confirmation prompt; they are replaced when dates are
                ' moved or resources are changed.
                sNames = StringDecoder.DecodeString("", 58545)
                sDateText = StringDecoder.DecodeString("", 59225)
                bMoveDates = False
                bChangeResources = False
                ' Answering No to the first question means move the rows to the day in the main
                ' date picker. Answering No to the second means choose new resources.
                If pnSD_UpdateExceptions Then
                    nReply = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 58163), StringDecoder.DecodeString("", 57638), Reporting.MainForm.AppContext.DatePicker.Value.ToShortDateString(), "", ""), StringDecoder.DecodeString("", 58494), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If nReply = DialogResult.No Then bMoveDates = True
                    nReply = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 61499), StringDecoder.DecodeString("", 57970), "", "", ""), StringDecoder.DecodeString("", 58494), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If nReply = DialogResult.No Then bChangeResources = True
                End If
                ' Copying into another booking always moves dates, even when no question was
                ' asked.
                If pSD_CopyTo_BookingID > 0 Then bMoveDates = True

                If bMoveDates Or bChangeResources Or pSD_CopyTo_BookingID > 0 Then
                    ' Starts from a fixed decoded date and is lowered to the earliest row start
                    ' date by the loop below.
                    dFirstDate = CDate(StringDecoder.DecodeString("", 60332))
                    If bMoveDates Then
                        For Each drwRow As DataRow In dsSaveBooking.Tables(0).Rows
                            ' The FormatDateTime/CDate round trip drops the time of day, so only
                            ' calendar days are compared. A negative DateDiff means this row
                            ' starts before the current minimum.
                            If DateDiff(DateInterval.Day, dFirstDate, CDate(FormatDateTime(CDate(drwRow(StringDecoder.DecodeString("", 58441))), DateFormat.ShortDate))) < 0 Then dFirstDate = CDate(FormatDateTime(CDate(drwRow(StringDecoder.DecodeString("", 58441))), DateFormat.ShortDate))
                        Next
                        If pSD_CopyTo_BookingID > 0 Then
                            ' Example: the earliest row starts on day 3 and the target booking
                            ' date is day 10, so nDayShift = 7. A row starting on day 5 at 14:00
                            ' moves to day 12 at 14:00, so spacing and times of day are kept.
                            nDayShift = DateDiff(DateInterval.Day, dFirstDate, AppSettings.GetBookingDate(pSD_CopyTo_BookingID))
                        Else
                            ' Without a copy target, the offset is measured to the main date
                            ' picker's day, using the same arithmetic as above.
                            nDayShift = DateDiff(DateInterval.Day, dFirstDate, Reporting.MainForm.AppContext.DatePicker.Value)
                        End If
                        ' The prompt always shows the picker's date here, even when the shift was
                        ' measured to a copy-target booking's date.
                        sDateText = Reporting.MainForm.AppContext.DatePicker.Value.ToShortDateString()
                    End If

                    sSelectedKeys = ""
                    If bChangeResources Then
                        ' The picker is modal. SelectedKeys must be read before Dispose, because
                        ' the form is unusable afterwards.
                        frmPicker = New ResourcePickerForm
                        frmPicker.StatusLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60500), StringDecoder.DecodeString("", 58340), "", "", "")
                        frmPicker.ShowDialog()
                        sSelectedKeys = frmPicker.SelectedKeys
                        frmPicker.Dispose()
                        ' Display names are built from the chosen keys; if none come back, a
                        ' decoded fallback text is shown instead.
                        sNames = AppSettings.BuildGroupList(sSelectedKeys, "", StringDecoder.DecodeString("", 60849))
                        If Len(sNames) = 0 Then sNames = StringDecoder.DecodeString("", 62419)
                    End If

                    ' A single pass applies the day shift and the resource/description changes to
                    ' every row, selected or not.
                    For Each drwRow As DataRow In dsSaveBooking.Tables(0).Rows
                        If bMoveDates Then
                            ' Start and end are shifted by the same nDayShift, so each appointment
                            ' keeps its length.
                            drwRow(StringDecoder.DecodeString("", 58441)) = DateAdd(DateInterval.Day, nDayShift, CDate(drwRow(StringDecoder.DecodeString("", 58441))))
                            drwRow(StringDecoder.DecodeString("", 61984)) = DateAdd(DateInterval.Day, nDayShift, CDate(drwRow(StringDecoder.DecodeString("", 61984))))
                        End If
                        ' The key list in column 62566 changes only when resources were re-picked
                        ' or a copy description was given. With pnSD_ResetDone the list is emptied
                        ' first, so the description replaces it instead of being appended.
                        If bChangeResources Or Len(pSD_CopyTo_Description) > 0 Then
                            If pnSD_ResetDone Then drwRow(StringDecoder.DecodeString("", 62566)) = ""
                            If Len(pSD_CopyTo_Description) > 0 Then
                                ' The description text is appended to the existing key list, and
                                ' the display column 62642 is rebuilt from the combined list so
                                ' the two stay consistent.
                                drwRow(StringDecoder.DecodeString("", 62566)) = CStr(drwRow(StringDecoder.DecodeString("", 62566))) & pSD_CopyTo_Description
                                drwRow(StringDecoder.DecodeString("", 62642)) = AppSettings.BuildGroupList(CStr(drwRow(StringDecoder.DecodeString("", 62566))), "", StringDecoder.DecodeString("", 60849))
                            Else
                                ' Without a description, every row receives the same picked keys
                                ' and names.
                                drwRow(StringDecoder.DecodeString("", 62566)) = sSelectedKeys
                                drwRow(StringDecoder.DecodeString("", 62642)) = sNames
                            End If
                        End If
                    Next
                End If

                ' Silent mode behaves as if the user pressed Yes. Otherwise the prompt shows the
                ' row count, the date text and the resource names, and No or Cancel returns False
                ' without writing.
                nAnswer = DialogResult.Yes
                If Not pbSilent Then nAnswer = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 63519), StringDecoder.DecodeString("", 62929), CStr(dsSaveBooking.Tables(0).Rows.Count), sDateText, sNames), StringDecoder.DecodeString("", 58494), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If nAnswer = DialogResult.Yes Then

                    ' Commands are only collected here; they run together in one SQL_Write_DataSet
                    ' call after both passes.
                    colExecuteCommands = New ArrayList
                    sCommands = ""
                    If pnSD_UpdateRepeat Then
                        ' Sorting by AD_ID makes the new IDs follow the old order: old IDs 15, 22
                        ' and 40 with nAddIDStart 1000 become 1000, 1001 and 1002. The filter used
                        ' depends on pnSD_UpdateRepeat.
                        drw = dsSaveBooking.Tables(0).Select(StringDecoder.DecodeString("", 57704), "AD_ID")
                    Else
                        drw = dsSaveBooking.Tables(0).Select(StringDecoder.DecodeString("", 61275), "AD_ID")
                    End If
                    pbSilent = False
                    ' With no matching rows, the first pass is skipped and only the repeat pass,
                    ' if enabled, can add commands.
                    If drw.GetUpperBound(0) >= 0 Then  'check there IS records to save

                        ' The request covers the whole table plus one, which is at least the
                        ' number of selected rows that will draw consecutive IDs from the returned
                        ' start.
                        nAddIDStart = SQL_Get_NextID(dsSaveBooking.Tables(0).Rows.Count + 1, 0, 0)
                        ' A start below 1 counts as failure: the user is told, the form closes,
                        ' and nothing is written.
                        If nAddIDStart < 1 Then
                            MsgBox("Sorry there is a systewm error. Please report then close and re-open the Schedule." & Chr(13) & "ERROR: 12604.", MsgBoxStyle.Critical)
                            Me.Close()
                            SaveScheduleChanges = False
                            Exit Function
                        Else
                            For nIndex As Integer = 0 To drw.GetUpperBound(0)
                                ' Keys and values are strings because parent references are later
                                ' compared via Convert.ToString/CStr. Hashtable.Add throws on a
                                ' repeated key, so a duplicate AD_ID in the selection ends in the
                                ' Catch with False.
                                hshBookingApptsIDs.Add(Convert.ToString(drw(nIndex)("AD_ID")), Convert.ToString(nAddIDStart + nIndex)) 'add original ID and new id key value pair to hashtable
                                ' The new ID is written only after the old one has been recorded
                                ' as the key.
                                drw(nIndex)("AD_ID") = nAddIDStart + nIndex 'set new id
                            Next
                        End If

                        ' This second loop runs after every row has been renumbered, so a parent
                        ' that sorts later than its child is already in the map.
                        For Each drw2 As DataRow In drw
                            Dim nId As String = Convert.ToString(drw2(StringDecoder.DecodeString("", 62739)))
                            ' Only numeric parent references that point at a renumbered row are
                            ' changed; others, such as references to rows outside the selection,
                            ' keep their old value.
                            If IsNumeric(nId) Then
                                If hshBookingApptsIDs.Contains(nId) Then drw2(StringDecoder.DecodeString("", 62739)) = Convert.ToString(hshBookingApptsIDs(nId))
                            End If
                            ' Both columns receive the same decoded value for every saved row.
                            drw2(StringDecoder.DecodeString("", 60612)) = StringDecoder.DecodeString("", 60944)
                            drw2(StringDecoder.DecodeString("", 57815)) = StringDecoder.DecodeString("", 60944)
                            ' Every row in this batch gets the same link value, the first new ID,
                            ' negated when the remembered original link was negative.
                            If pnSD_ResetStatus Then
                                If nOriginalLinkID < 0 Then
                                    drw2(StringDecoder.DecodeString("", 59195)) = -nAddIDStart
                                Else
                                    drw2(StringDecoder.DecodeString("", 59195)) = nAddIDStart
                                End If
                            End If
                            ' Column 61037 is recalculated from the (possibly shifted) start date
                            ' by AddInterval, which takes column 61653 both as an integer and as a
                            ' string.
                            drw2(StringDecoder.DecodeString("", 61037)) = AddInterval(CInt(drw2(StringDecoder.DecodeString("", 61653))), CStr(drw2(StringDecoder.DecodeString("", 61653))), CDate(drw2(StringDecoder.DecodeString("", 58441))))

                            ' The main command for this row. Text columns pass through
                            ' AppSettings.AddSingleQuotes, numbers go in as they are, and dates
                            ' use the decoded format string. The order of columns must match the
                            ' decoded fragments between them, so adding a column means changing
                            ' both sides.
                            sCommands = StringDecoder.DecodeString("", 63076)
                            sCommands &= StringDecoder.DecodeString("", 63212)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57694) & CStr(drw2("AD_ID")) &
                                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 63266)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 61606)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 60432)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 61344)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 57811)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 59993)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 59138)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 62566)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 59729)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 58421)))) &
                                StringDecoder.DecodeString("", 62315) & CDate(drw2(StringDecoder.DecodeString("", 58441))).ToString(StringDecoder.DecodeString("", 60637)) &
                                StringDecoder.DecodeString("", 62315) & CDate(drw2(StringDecoder.DecodeString("", 61984))).ToString(StringDecoder.DecodeString("", 60637)) &
                                StringDecoder.DecodeString("", 61462) & CStr(drw2(StringDecoder.DecodeString("", 58189))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 58741))) &
                                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 63283)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 62441)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 63210)))) &
                                StringDecoder.DecodeString("", 61462) & CStr(drw2(StringDecoder.DecodeString("", 60373))) &
                                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 62642)))) &
                                StringDecoder.DecodeString("", 61462) & CStr(drw2(StringDecoder.DecodeString("", 59127))) &
                                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 60046)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 63724)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 58878)))) &
                                StringDecoder.DecodeString("", 61462) & CStr(drw2(StringDecoder.DecodeString("", 58305))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 58607))) &
                                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 63501)))) &
                                StringDecoder.DecodeString("", 61462) & CStr(drw2(StringDecoder.DecodeString("", 57794))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 62739))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 59865))) &
                                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 63539)))) &
                                StringDecoder.DecodeString("", 61462) & CStr(drw2(StringDecoder.DecodeString("", 62406))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 61173))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 59195))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 60612))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 57815))) &
                                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 61544)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 59680)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 61160)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 57677)))) &
                                StringDecoder.DecodeString("", 61462) & CStr(drw2(StringDecoder.DecodeString("", 58291))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 57706))) &
                                StringDecoder.DecodeString("", 61092) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 58192)))) &
                                StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(CStr(drw2(StringDecoder.DecodeString("", 57706)))) &
                                StringDecoder.DecodeString("", 62315) & CDate(drw2(StringDecoder.DecodeString("", 61037))).ToString(StringDecoder.DecodeString("", 60637)) &
                                StringDecoder.DecodeString("", 61462) & CStr(drw2(StringDecoder.DecodeString("", 57848))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 61653))) &
                                StringDecoder.DecodeString("", 60849) & CStr(drw2(StringDecoder.DecodeString("", 61653))) & ""
                            ' The terminator is appended before the row's command is queued, ahead
                            ' of its per-key commands.
                            sCommands &= StringDecoder.DecodeString("", 59505)
                            colExecuteCommands.Add(sCommands)

                            ' One extra command is queued for each numeric entry of the
                            ' comma-separated key list in column 62566. Blank or non-numeric
                            ' pieces, such as those from a trailing comma, are skipped.
                            Dim nInvoiceDuration As Integer = 1
                            Dim sSplit As String() = CStr(drw2(StringDecoder.DecodeString("", 62566))).Split(","c)
                            For Each t As String In sSplit
                                If IsNumeric(t) Then
                                    nInvoiceDuration = 1
                                    ' The duration for key t is read from column 60432 only when
                                    ' that text is longer than two characters. The code locates
                                    ' the key wrapped in decoded delimiters, then the next
                                    ' delimiter, then the following separator.
                                    If Len(CStr(drw2(StringDecoder.DecodeString("", 60432)))) > 2 Then
                                        Dim nFirstCommaPos As Integer = InStr(CStr(drw2(StringDecoder.DecodeString("", 60432))), StringDecoder.DecodeString("", 60849) & t & StringDecoder.DecodeString("", 57386))
                                        Dim nCommaPos As Integer = InStr(nFirstCommaPos + 1, CStr(drw2(StringDecoder.DecodeString("", 60432))), StringDecoder.DecodeString("", 57386))
                                        Dim nCommaPos2 As Integer = InStr(CStr(drw2(StringDecoder.DecodeString("", 60432))).Substring(nCommaPos + 1), StringDecoder.DecodeString("", 60849))
                                        ' InStr returns 0 when a search fails, so if any of the
                                        ' three positions is missing the duration stays at its
                                        ' default of 1.
                                        If nFirstCommaPos > 0 And nCommaPos > 0 And nCommaPos2 > 0 Then
                                            nInvoiceDuration = CInt(CStr(drw2(StringDecoder.DecodeString("", 60432))).Substring(nCommaPos, nCommaPos2))
                                        End If
                                    End If

                                    ' The per-key command pairs the row's new AD_ID with the key
                                    ' and its duration.
                                    sCommands = StringDecoder.DecodeString("", 62711)
                                    sCommands &= StringDecoder.DecodeString("", 57960)
                                    sCommands = sCommands & StringDecoder.DecodeString("", 57694) & CStr(drw2("AD_ID")) & StringDecoder.DecodeString("", 60849) & t & StringDecoder.DecodeString("", 60849) & CStr(nInvoiceDuration) & ""
                                    sCommands &= StringDecoder.DecodeString("", 59505)
                                    colExecuteCommands.Add(sCommands)
                                End If
                            Next

                            ' A second comma-separated list, from column 61344, queues one command
                            ' per numeric entry.
                            sSplit = CStr(drw2(StringDecoder.DecodeString("", 61344))).Split(","c)
                            For Each t As String In sSplit
                                If IsNumeric(t) Then
                                    sCommands = StringDecoder.DecodeString("", 62720)
                                    sCommands &= StringDecoder.DecodeString("", 57747)
                                    ' These commands carry nAddIDStart, the first ID of the range,
                                    ' not this row's own new AD_ID.
                                    sCommands = sCommands & StringDecoder.DecodeString("", 57694) & CStr(nAddIDStart) & StringDecoder.DecodeString("", 60849) & t & ""
                                    sCommands &= StringDecoder.DecodeString("", 59505)
                                    colExecuteCommands.Add(sCommands)
                                End If
                            Next
                        Next

                    End If

                    ' The repeat pass uses its own filter and does not renumber rows. It only
                    ' rewrites their parent reference through the map built above, so it must run
                    ' after the first pass.
                    If pnSD_UpdateRepeat Then
                        drw = dsSaveBooking.Tables(0).Select(StringDecoder.DecodeString("", 62136), "AD_ID")
                        For Each drwRepeat As DataRow In drw
                            ' CStr matches the string keys stored earlier. References to rows that
                            ' were not renumbered are left unchanged.
                            If hshBookingApptsIDs.Contains(CStr(drwRepeat(StringDecoder.DecodeString("", 62739)))) Then drwRepeat(StringDecoder.DecodeString("", 62739)) = CStr(hshBookingApptsIDs(CStr(drwRepeat(StringDecoder.DecodeString("", 62739)))))
                            ' Same derived-date recalculation as in the first pass, so both
                            ' command forms carry a value computed from the current start date.
                            drwRepeat(StringDecoder.DecodeString("", 61037)) = AddInterval(CInt(drwRepeat(StringDecoder.DecodeString("", 61653))), CStr(drwRepeat(StringDecoder.DecodeString("", 61653))), CDate(drwRepeat(StringDecoder.DecodeString("", 58441))))

                            ' This command form puts a decoded column fragment before each value
                            ' and ends with the row's unchanged AD_ID. As in the first pass, text
                            ' values are quoted through AddSingleQuotes and numbers and dates are
                            ' inserted directly.
                            sCommands = StringDecoder.DecodeString("", 58942)
                            sCommands = sCommands & StringDecoder.DecodeString("", 61307) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 62566)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57558) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 59729)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 63256) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 58421)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 63094) & CDate(drwRepeat(StringDecoder.DecodeString("", 58441))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 62618) & CDate(drwRepeat(StringDecoder.DecodeString("", 61984))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 63577) & CStr(drwRepeat(StringDecoder.DecodeString("", 58189))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 60340) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 60432)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 59996) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 63283)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 60844) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 62441)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 59888) & CStr(drwRepeat(StringDecoder.DecodeString("", 63210))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 59454) & CStr(drwRepeat(StringDecoder.DecodeString("", 60373))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57966) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 62642)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 59897) & CStr(drwRepeat(StringDecoder.DecodeString("", 59127))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 61699) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 60046)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57504) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 63724)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 63267) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 58878)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 61348) & CStr(drwRepeat(StringDecoder.DecodeString("", 58305))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 59367) & CStr(drwRepeat(StringDecoder.DecodeString("", 58607))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 61591) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 63501)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 63233) & CStr(drwRepeat(StringDecoder.DecodeString("", 57794))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 62306) & CStr(drwRepeat(StringDecoder.DecodeString("", 62739))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 58509) & CStr(drwRepeat(StringDecoder.DecodeString("", 59865))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 59225) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 63539)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 63142) & CStr(drwRepeat(StringDecoder.DecodeString("", 62406))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57637) & CStr(drwRepeat(StringDecoder.DecodeString("", 61173))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 59690) & CStr(drwRepeat(StringDecoder.DecodeString("", 59195))) & StringDecoder.DecodeString("", 60849)
                            ' Two fixed decoded fragments sit between the column groups; keep them
                            ' in place when reordering the pairs around them.
                            sCommands &= StringDecoder.DecodeString("", 62288)
                            sCommands &= StringDecoder.DecodeString("", 61585)
                            sCommands = sCommands & StringDecoder.DecodeString("", 59228) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 61544)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 58596) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 59680)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57737) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 61160)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57803) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 57677)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57847) & CStr(drwRepeat(StringDecoder.DecodeString("", 58291))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 61582) & CStr(drwRepeat(StringDecoder.DecodeString("", 57706))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57655) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 58192)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 60397) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 57706)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 63563) & CDate(drwRepeat(StringDecoder.DecodeString("", 61037))).ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57462) & CStr(drwRepeat(StringDecoder.DecodeString("", 57848))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 58819) & CStr(drwRepeat(StringDecoder.DecodeString("", 61653))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 61628) & CStr(drwRepeat(StringDecoder.DecodeString("", 61653))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 63520) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 61344)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 60737) & CStr(drwRepeat(StringDecoder.DecodeString("", 58741))) & StringDecoder.DecodeString("", 60849)
                            sCommands = sCommands & StringDecoder.DecodeString("", 61194) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 57811)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 60557) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 59993)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 63272) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 59138)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 61669) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 61606)))) & StringDecoder.DecodeString("", 61462)
                            sCommands = sCommands & StringDecoder.DecodeString("", 57448) & AppSettings.AddSingleQuotes(CStr(drwRepeat(StringDecoder.DecodeString("", 63266)))) & StringDecoder.DecodeString("", 62043)
                            ' The original AD_ID comes last, because rows in this pass are never
                            ' assigned new IDs.
                            sCommands = sCommands & StringDecoder.DecodeString("", 58927) & CStr(drwRepeat("AD_ID")) & ""
                            colExecuteCommands.Add(sCommands)
                        Next
                    End If

                    ' All queued commands go to the database in one call. On failure the user is
                    ' told and the function returns False.
                    If colExecuteCommands.Count > 0 Then
                        If Not SQL_Write_DataSet("", "", colExecuteCommands, Nothing, False) Then
                            If Not pbSilent Then MsgBox("Save  failed", MsgBoxStyle.Critical)
                            SaveScheduleChanges = False
                            Exit Function
                        End If
                    Else
                        ' An empty command list is not an error: the user gets an information
                        ' message and the function still returns True.
                        If Not pbSilent Then
                            MsgBox(AppSettings.FormatText("No Dates could be created from the dates provided.", "A_Common37", "", "", ""), MsgBoxStyle.Information)
                        End If
                    End If
                Else
                    ' The user chose No or Cancel at the confirmation prompt, so nothing is
                    ' written.
                    SaveScheduleChanges = False
                    Exit Function
                End If
            End If

            ' The map is only needed while commands are being built.
            hshBookingApptsIDs = Nothing
            SaveScheduleChanges = True
        Catch ex As Exception
            ' Inside the Catch, Err.Description reflects the caught exception; silent mode
            ' suppresses the message but the result is still False.
            If Not pbSilent Then MsgBox("SQL Data Save - " & Err.Description)
            SaveScheduleChanges = False
        End Try
    End Function
End Class
