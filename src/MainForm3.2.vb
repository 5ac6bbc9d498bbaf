' Sends every row of the form's MailingData table as email, and can merge consecutive rows with
' the same recipients into one message. SendMailings may first stop on a database row count,
' refreshes the schedule grid, asks for confirmation and checks the address limit. Each row then
' goes through the same steps: its body, subject and address columns are rewritten in place, and
' the parts are added to one reused MailMessage. That message is sent by SMTP or by
' ScheduleForm.SendMailViaOutlook whenever a row needs a new message, and once more after the
' loop. Processed queue numbers are then written through JallaTo.modSQL, temporary files in the
' application data subfolder are deleted, and a run with no errors writes a log row.
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Mime

Partial Public Class MainForm3
    Inherits Form

    ''' <summary>
    ''' AutomatedMode skips both confirmation prompts and the repeat-check prompt, shows the form
    ''' during the run and closes it at the end. Interactive runs ask the user at each of those
    ''' points.
    ''' </summary>
    Public Sub SendMailings(Optional ByVal AutomatedMode As Boolean = False, Optional ByVal IsOneDriveMode As Boolean = False)

        Dim myResult As DialogResult
        Dim myResultAns As DialogResult
        ' bolDit becomes True on any reported send or processing error. It stays False only for a
        ' run with no errors, and only then is the closing log row written.
        Dim bolDit As Boolean

        ' When AllowEmptyValues is set, a query returning 26 or more rows (upper bound 25 or
        ' higher) calls CheckForUpdates(1) and leaves before anything is sent or cleaned up. With
        ' 25 rows the upper bound is 24, so sending goes on.
        If AppSettings.AllowEmptyValues Then
            Dim sSQL2 As String
            Dim myRow2() As DataRow

            sSQL2 = StringDecoder.DecodeString("", 57723)
            myRow2 = JallaTo.modSQL.SQL_Read_DataSet(sSQL2, Nothing, True, False, False, False).Tables(0).Select

            If myRow2.GetUpperBound(0) >= 25 Then
                AppSettings.CheckForUpdates(1)
                Exit Sub
            End If
            myRow2 = Nothing
        End If

        bolDit = False

        ' The schedule grid is refreshed before MailingData is read, and again after sending
        ' finishes.
        Call FillInDataGridSchedule()

        ' In automated mode the confirmation counts as Yes. A No answer skips sending but still
        ' runs the temp-file cleanup and the log write further down.
        If AutomatedMode = False Then
            myResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 59357), StringDecoder.DecodeString("", 57448), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Else
            myResult = DialogResult.Yes
        End If

        If myResult = DialogResult.Yes Then
            ' An empty MailingData table skips all sending. Only the final cleanup, the log row
            ' and the automated close still run.
            If Me.MailingData.Tables(0).Rows.Count > 0 Then

                ' When SendMode equals the shared flag value (decoded from 61084), the
                ' address-count limit is not checked.
                If Me.SendMode = StringDecoder.DecodeString("", 61084) Then
                Else
                    ' The limit applies only while PageNumber is below 100. GetUpperBound gives
                    ' the number of '|' pieces minus one, and the test subtracts one more. For
                    ' example, with PageNumber 2 the limit is 6: nine pieces give upper bound 8, 8
                    ' - 1 = 7 > 6, so the dialog shows and the method exits. Eight pieces give 6,
                    ' which is not above 6, so sending proceeds.
                    If AppSettings.PageNumber < 100 Then
                        Dim iCount As Integer
                        iCount = Me.AddressList.Split("|"c).GetUpperBound(0)
                        If iCount - 1 > AppSettings.PageNumber * 3 Then
                            Dim frm As New TipDialog
                            frm.LoadEntry(0, StringDecoder.DecodeString("", 59581) & CStr(AppSettings.PageNumber * 3) & StringDecoder.DecodeString("", 61711), "")
                            frm.ShowDialog()
                            frm.Dispose()
                            Exit Sub
                        End If
                    End If
                End If

                Cursor.Current = Cursors.WaitCursor

                ' Each setting is read once for the whole run. Prefixing "" turns a Nothing
                ' setting into an empty string, so the later comparisons never meet Nothing.
                Dim sMailSysType As String = "" & AppSettings.SettingValue(StringDecoder.DecodeString("", 58444))
                Dim sSendMessage As String = "" & AppSettings.SettingValue(StringDecoder.DecodeString("", 59704))
                ' CurrentEmailAddress holds the parsed address string of the message being built.
                ' The next row compares against it to decide whether it joins this message.
                Dim CurrentEmailAddress As String = ""
                Dim GroupEmailWorker As String = "" & AppSettings.SettingValue(StringDecoder.DecodeString("", 62055))
                Dim myMailSender As String = "" & AppSettings.IniValue(StringDecoder.DecodeString("", 62042), StringDecoder.DecodeString("", 58943))

                ' A single MailMessage is reused for all rows. After each send its recipients,
                ' subject, body, views and attachments are cleared, and the next message is built
                ' in the same object.
                Dim oMail As New MailMessage

                Dim sFile As Attachment = Nothing
                ' bHasAttachment is reused as a general "already present" flag, both in the
                ' recipient duplicate check and in the two attachment duplicate checks.
                Dim bHasAttachment As Boolean = False
                Dim SMTP As SmtpClient = Nothing
                Dim myFrm As TipDialog

                'Clean up the folder
                Try
                    ' Leftover files matching the decoded pattern in the application data
                    ' subfolder are deleted before sending. Any error here, such as a missing
                    ' folder or a locked file, is ignored.
                    Dim sActiveFiles() As String = Directory.GetFiles(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63377), StringDecoder.DecodeString("", 60406))
                    Dim sFiles As String
                    For Each sFiles In sActiveFiles
                        File.Delete(sFiles)
                    Next
                Catch ex As Exception
                End Try

                ' Counter is an Int16 that grows by one for each attachment file written, so each
                ' row's file name is different. Once it passes 32767 the increment raises an
                ' overflow, which the attachment Try catches, so that row gets no file attachment.
                Dim Counter As Int16 = 0

                Try

                    ' arList gathers one statement per fully processed row. They are written in a
                    ' single batch after the loop, not row by row.
                    Dim arList As New ArrayList 'Write stats
                    Dim bolFlag As Boolean = False

                    'Refresh the GUI
                    ScanProgress.Value = 0
                    ScanProgress.Maximum = 100
                    ScanProgress.Minimum = 0
                    ' The SMTP client takes its host, credentials, port and SSL flag from
                    ' AppSettings properties. Convert.ToInt32 throws on a non-numeric port value,
                    ' and the outer catch then reports it before any row is processed.
                    SMTP = New SmtpClient(AppSettings.LastAction)
                    SMTP.Credentials = New NetworkCredential(AppSettings.DatabaseName, AppSettings.UserId)
                    SMTP.Port = System.Convert.ToInt32(AppSettings.TimeZoneCode)
                    SMTP.EnableSsl = AppSettings.IsAutoStart

                    ScanProgress.Enabled = True
                    ScanProgress.Visible = True
                    ' The progress bar maximum equals the row count, one step per row.
                    ScanProgress.Maximum = MailingData.Tables(0).Rows.Count

                    Dim StripSub As New DateFormatter
                    Dim tempPath As String = ""
                    Dim sReplacementAttachmentName As String = ""
                    Dim myDayBreak As Integer = 0
                    Dim myRow() As DataRow = Nothing
                    Dim iFileIDQueueNumber As Integer = 0
                    Dim iCheckSpam As Integer = 0
                    ' By default the user is asked again after 100 rows. An interactive run of
                    ' more than 50 rows may set a different limit.
                    Dim iCheckSpamLimit As Integer = 100
                    Dim MyResultSpam As DialogResult
                    Dim sKeeper As String

                    ' Interactive runs with more than 50 rows may turn on the repeat check. A
                    ' non-numeric reply, including an empty string from a cancelled input box,
                    ' keeps 100. A numeric reply below 0 or above 100000 is replaced by the
                    ' decoded default before conversion.
                    If AutomatedMode = False And Not MailingData.Tables(0).Rows.Count <= 50 Then
                        MyResultSpam = MessageBox.Show(CStr(MailingData.Tables(0).Rows.Count) & StringDecoder.DecodeString("", 60034), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If MyResultSpam = DialogResult.Yes Then
                            sKeeper = InputBox(StringDecoder.DecodeString("", 58403), StringDecoder.DecodeString("", 58085), StringDecoder.DecodeString("", 62368))
                            If IsNumeric(sKeeper) Then
                                If CInt(sKeeper) < 0 Or CInt(sKeeper) > 100000 Then
                                    sKeeper = StringDecoder.DecodeString("", 62368)
                                End If
                                iCheckSpamLimit = CInt(sKeeper)
                            End If
                        End If
                    End If

                    If MailingData.Tables(0).Rows.Count > 0 Then
                        ' In automated mode the form is shown and three buttons are disabled, so
                        ' the user cannot act on the grid while messages are sent. The same
                        ' buttons are disabled again after each row.
                        If AutomatedMode = True Then

                            Me.Text = StringDecoder.DecodeString("", 61229)

                            Me.Show()

                            SecondaryButton.Enabled = False
                            HelpButton.Enabled = False
                            DeleteButton.Enabled = False
                            Me.Refresh()

                        End If

                        Dim myForm100k As TipDialog
                        Dim dr As DataRow

                        For Each dr In MailingData.Tables(0).Rows

                            ' The bar is held one step below Maximum, so it never shows full
                            ' during the loop. For example, with 3 rows the values run 1, 2, and
                            ' then 3 is pulled back to 2. With a single row the value goes 1 and
                            ' back to 0.
                            ScanProgress.Value += 1
                            If ScanProgress.Value = ScanProgress.Maximum Then
                                ScanProgress.Value -= 1
                            End If

                            ' With the check on, the counter is tested before the row is
                            ' processed. With limit 100, the first prompt comes on row 101. Yes
                            ' resets the counter to 0, so the next prompt comes 101 rows later. A
                            ' limit of 0 prompts on every row. No leaves the loop, but the message
                            ' already assembled is still sent after the loop.
                            If AutomatedMode = False Then
                                If MyResultSpam = DialogResult.Yes Then
                                    iCheckSpam += 1
                                    If iCheckSpam > iCheckSpamLimit Then
                                        myResultAns = MessageBox.Show(StringDecoder.DecodeString("", 57817), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                        If myResultAns = DialogResult.No Then
                                            Exit For
                                        End If
                                        iCheckSpam = 0
                                    End If
                                End If
                            End If

                            Try
                                ' sInfo is the address column plus a decoded suffix, split on '*'.
                                ' Its second element is the replacement for the decoded
                                ' placeholder in the alternate text, the subject and the
                                ' attachment file name.
                                Dim sInfo() As String = (CStr(dr.Item(StringDecoder.DecodeString("", 62297))) & StringDecoder.DecodeString("", 61027)).Split("*"c)
                                iFileIDQueueNumber = CInt(dr.Item(StringDecoder.DecodeString("", 58281)))
                                sReplacementAttachmentName = ""
                                ' When the body column contains the marker, the text after it
                                ' becomes the alternate text. InStr returns the 1-based start p,
                                ' and Substring(p + 18) begins 19 characters after the marker's
                                ' first character. For example, a marker at index 10 gives InStr
                                ' 11, and the text starts at index 29.
                                If CStr(dr.Item(StringDecoder.DecodeString("", 57499))).Contains(StringDecoder.DecodeString("", 58197)) Then
                                    ' The alternate text is taken only when the setting read here
                                    ' differs from its decoded value, or when the send-message
                                    ' setting equals the flag. The body is cut at the marker
                                    ' either way.
                                    If AppSettings.SettingValue(StringDecoder.DecodeString("", 63559)) <> StringDecoder.DecodeString("", 60944) Or AppSettings.SettingValue(StringDecoder.DecodeString("", 59704)) = StringDecoder.DecodeString("", 61084) Then
                                        sReplacementAttachmentName = AppSettings.CleanValue(CStr(dr.Item(StringDecoder.DecodeString("", 57499))).Substring(InStr(CStr(dr.Item(StringDecoder.DecodeString("", 57499))), StringDecoder.DecodeString("", 58197)) + 18))
                                        sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 57798), sInfo(1))
                                        If Me.SendMode = StringDecoder.DecodeString("", 61084) Then
                                            ' For a 1-based match p, Substring(0, p) keeps text up
                                            ' to and including the match's first character, and
                                            ' Substring(p + 1) skips its second character. The
                                            ' decoded string therefore takes the place of that
                                            ' second character. For example, a match at index 4
                                            ' keeps indexes 0 to 4 and resumes at 6. A match at
                                            ' the very start (p = 1) is left alone.
                                            myDayBreak = InStr(UCase(sReplacementAttachmentName), StringDecoder.DecodeString("", 58905))
                                            If myDayBreak > 1 Then
                                                sReplacementAttachmentName = sReplacementAttachmentName.Substring(0, myDayBreak) & StringDecoder.DecodeString("", 60743) & sReplacementAttachmentName.Substring(myDayBreak + 1)
                                            End If
                                        End If

                                        If GroupEmailWorker = StringDecoder.DecodeString("", 61084) Or Me.SendMode = StringDecoder.DecodeString("", 61084) Then
                                            myDayBreak = InStr(UCase(sReplacementAttachmentName), StringDecoder.DecodeString("", 62039))
                                            If myDayBreak > 1 Then
                                                ' This cut drops the 14 characters from the start of
                                                ' the match and puts the decoded string in their
                                                ' place. For example, p = 5 keeps indexes 0 to 3 and
                                                ' resumes at index 18.
                                                sReplacementAttachmentName = sReplacementAttachmentName.Substring(0, myDayBreak - 1) & StringDecoder.DecodeString("", 62150) & sReplacementAttachmentName.Substring(myDayBreak + 13)
                                            End If
                                            ' This is the same one-character replacement as above,
                                            ' for a different search text.
                                            myDayBreak = InStr(UCase(sReplacementAttachmentName), StringDecoder.DecodeString("", 58336))
                                            If myDayBreak > 1 Then
                                                sReplacementAttachmentName = sReplacementAttachmentName.Substring(0, myDayBreak) & StringDecoder.DecodeString("", 60743) & sReplacementAttachmentName.Substring(myDayBreak + 1)
                                            End If

                                        End If
                                    End If
                                    ' Truncating at InStr - 1 (the marker's 0-based index) leaves
                                    ' only the text before the marker in the row's body column.
                                    ' That shortened body is what gets appended to the message.
                                    dr.Item(StringDecoder.DecodeString("", 57499)) = CStr(dr.Item(StringDecoder.DecodeString("", 57499))).Substring(0, InStr(CStr(dr.Item(StringDecoder.DecodeString("", 57499))), StringDecoder.DecodeString("", 58197)) - 1)
                                End If

                                ' Subjects of one character or less are left untouched. Otherwise
                                ' the placeholder is replaced, and a marker splits off a '|'
                                ' separated field list.
                                If Len(CStr(dr.Item(StringDecoder.DecodeString("", 59181)))) > 1 Then
                                    dr.Item(StringDecoder.DecodeString("", 59181)) = CStr(dr.Item(StringDecoder.DecodeString("", 59181))).Replace(StringDecoder.DecodeString("", 57798), sInfo(1))
                                    If CStr(dr.Item(StringDecoder.DecodeString("", 59181))).Contains(StringDecoder.DecodeString("", 63712)) Then
                                        ' Substring(InStr(...)) starts one character after the
                                        ' marker's first character. The '|' fields after that are
                                        ' indexed from 0, and field 6 becomes the subject. Fewer
                                        ' than seven fields raises an index error, which the
                                        ' per-row handler reports.
                                        Dim StringForm As String = CStr(dr.Item(StringDecoder.DecodeString("", 59181))).Substring(InStr(CStr(dr.Item(StringDecoder.DecodeString("", 59181))), StringDecoder.DecodeString("", 63712)))
                                        Dim thearrayitems1() As String = StringForm.Split("|"c)
                                        If Me.SendMode = StringDecoder.DecodeString("", 61084) Then
                                            dr.Item(StringDecoder.DecodeString("", 59181)) = thearrayitems1(6)
                                        Else
                                            ' These replacements run before the Contains checks
                                            ' that pick the alternate view's content-type
                                            ' parameter, so their order decides which branch is
                                            ' taken there. Fields 2, 3 and 6, the row's id column
                                            ' and the sender name setting are filled in here.
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 62039), StringDecoder.DecodeString("", 61266))
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 62150), StringDecoder.DecodeString("", 61266))
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 57546), StringDecoder.DecodeString("", 62418))
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 61134), thearrayitems1(2))
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 59310), thearrayitems1(3))
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 63137), StringDecoder.DecodeString("", 61009))
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 61240), StringDecoder.DecodeString("", 58096))
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 59275), Convert.ToString(dr.Item(StringDecoder.DecodeString("", 61504))))
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 57469), thearrayitems1(6))
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 58626), StringDecoder.DecodeString("", 61546))
                                            sReplacementAttachmentName = sReplacementAttachmentName.Replace(StringDecoder.DecodeString("", 57931), myMailSender)
                                            dr.Item(StringDecoder.DecodeString("", 59181)) = thearrayitems1(6)
                                        End If
                                    End If
                                End If

                                ' This loop turns the cleaned address column into a list split by
                                ' the decoded separator. Each 62043 character opens or closes a
                                ' delimited section. Outside a section each 60849 character
                                ' becomes the separator, and inside one separators become the
                                ' 59467 text, so delimited parts are not split. Each replacement
                                ' is made at the current index.
                                Dim sAllEmail As String = AppSettings.CleanValue(Convert.ToString(dr.Item(StringDecoder.DecodeString("", 62297)))) & StringDecoder.DecodeString("", 60799)
                                Dim bInparam As Boolean = False
                                Dim zCount2 As Integer
                                If Len(sAllEmail) > 1 Then
                                    For zCount2 = 0 To Len(sAllEmail) - 1
                                        If sAllEmail.Substring(zCount2, 1) = StringDecoder.DecodeString("", 62043) And bInparam = False Then
                                            bInparam = True
                                        ElseIf sAllEmail.Substring(zCount2, 1) = StringDecoder.DecodeString("", 62043) And bInparam = True Then
                                            bInparam = False
                                        End If

                                        If sAllEmail.Substring(zCount2, 1) = StringDecoder.DecodeString("", 60849) And bInparam = False Then
                                            sAllEmail = sAllEmail.Substring(0, zCount2) & StringDecoder.DecodeString("", 57398) & sAllEmail.Substring(zCount2 + 1)
                                        End If
                                        If sAllEmail.Substring(zCount2, 1) = StringDecoder.DecodeString("", 57398) And bInparam = True Then
                                            sAllEmail = sAllEmail.Substring(0, zCount2) & StringDecoder.DecodeString("", 59467) & sAllEmail.Substring(zCount2 + 1)
                                        End If
                                    Next
                                End If

                                ' When the address text contains the decoded marker, the text
                                ' starting two characters after the marker's first character fills
                                ' the body placeholder. Only the part before the marker is kept as
                                ' addresses.
                                If sAllEmail.Contains(StringDecoder.DecodeString("", 58639)) Then
                                    dr.Item(StringDecoder.DecodeString("", 57499)) = CStr(dr.Item(StringDecoder.DecodeString("", 57499))).Replace(StringDecoder.DecodeString("", 58701), sAllEmail.Substring(InStr(sAllEmail, StringDecoder.DecodeString("", 58639)) + 1))
                                    sAllEmail = sAllEmail.Substring(0, InStr(sAllEmail, StringDecoder.DecodeString("", 58639)) - 1)
                                End If

                                ' Any placeholder still in the body is removed, so rows without
                                ' the marker never show it.
                                dr.Item(StringDecoder.DecodeString("", 57499)) = CStr(dr.Item(StringDecoder.DecodeString("", 57499))).Replace(StringDecoder.DecodeString("", 58701), "")

                                ' The pending message is sent here only when this row needs a new
                                ' one. Rows are merged into the current message only when the
                                ' mail-system setting equals the flag and the parsed addresses
                                ' match the previous row. On the first row the recipient list is
                                ' empty, so nothing is sent.
                                If Not (sMailSysType = StringDecoder.DecodeString("", 61084) And CurrentEmailAddress = sAllEmail) Then

                                    Try
                                        If oMail.To.Count > 0 Then

                                            ' OverrideAddress chooses between the desktop mail
                                            ' client path (ScheduleForm.SendMailViaOutlook) and
                                            ' the SMTP client.
                                            If Me.OverrideAddress = StringDecoder.DecodeString("", 61084) Then
                                                Dim frmPhonetics As New ScheduleForm
                                                frmPhonetics.SendMailViaOutlook(oMail)
                                                frmPhonetics.Dispose()
                                            Else
                                                SMTP.Send(oMail)
                                            End If

                                        End If

                                    Catch ex As Exception
                                        ' On a send failure, OK on the dialog goes on with the
                                        ' next row, and the unsent message is still cleared below.
                                        ' Any other result stops the loop.
                                        bolDit = True
                                        Dim frm As New TipDialog
                                        frm.LoadEntry(0, AppSettings.FormatText(StringDecoder.DecodeString("", 61739), StringDecoder.DecodeString("", 63448), Err.Description, "", ""), "")
                                        frm.ShowDialog()
                                        myResult = frm.DialogResult
                                        frm.Dispose()
                                        If Not myResult = DialogResult.OK Then
                                            Exit For
                                        End If
                                    End Try

                                    ' After a send, or on the first row, the header is added and
                                    ' the reused message is reset, except its Headers and From,
                                    ' which are set again for every row.
                                    oMail.Headers.Add(StringDecoder.DecodeString("", 61064), StringDecoder.DecodeString("", 58710))
                                    CurrentEmailAddress = sAllEmail
                                    oMail.To.Clear()
                                    oMail.Bcc.Clear()
                                    oMail.Subject = ""
                                    oMail.Body = ""

                                    oMail.AlternateViews.Clear()
                                    oMail.Attachments.Clear()

                                End If

                                ' Entries of three characters or less are skipped, and an address
                                ' already in To (after trimming) is not added twice. A malformed
                                ' address makes the MailAddress constructor throw, and the per-row
                                ' handler reports it.
                                Dim temParamsPassPhon() As String = sAllEmail.Split(Convert.ToChar(StringDecoder.DecodeString("", 57398)))
                                Dim zCount As Integer
                                For zCount = 0 To temParamsPassPhon.GetUpperBound(0)
                                    If Len(temParamsPassPhon(zCount)) > 3 Then

                                        bHasAttachment = False
                                        Dim sP As MailAddress
                                        For Each sP In oMail.To
                                            If sP.Address = temParamsPassPhon(zCount).Trim Then
                                                bHasAttachment = True ' Already exists in list
                                                Exit For
                                            End If
                                        Next

                                        If Not bHasAttachment = True Then
                                            oMail.To.Add(New MailAddress(temParamsPassPhon(zCount).Trim))
                                        End If
                                    End If
                                Next

                                ' A Bcc address is added only when it is longer than three
                                ' characters and its setting equals the flag. Because Bcc is
                                ' cleared only on a new message, a merged message is checked again
                                ' each row.
                                If Len(Me.BccAddress) > 3 Then
                                    If AppSettings.SettingValue(StringDecoder.DecodeString("", 59196)) = StringDecoder.DecodeString("", 61084) Then
                                        oMail.Bcc.Add(New MailAddress(Me.BccAddress.Trim))
                                    End If
                                End If

                                ' The sender is set on every row. A configured display name longer
                                ' than one character is added to it.
                                If Len(AppSettings.ConfigValues.Trim) > 1 Then
                                    oMail.From = New MailAddress(AppSettings.ExportFolder.Trim, AppSettings.ConfigValues.Trim)
                                Else
                                    oMail.From = New MailAddress(AppSettings.ExportFolder.Trim)
                                End If

                                ' The subject is replaced on every row, but the body is appended
                                ' after a decoded separator. A merged message therefore keeps the
                                ' last row's subject and the bodies of all its rows.
                                oMail.Subject = AppSettings.CleanValue(Convert.ToString(dr.Item(StringDecoder.DecodeString("", 59181))))
                                oMail.Body &= StringDecoder.DecodeString("", 60622) & AppSettings.CleanValue(Convert.ToString(dr.Item(StringDecoder.DecodeString("", 57499))))

                                ' With SendMode equal to the flag, the recipient check and the
                                ' alternate view are both skipped.
                                If Me.SendMode = StringDecoder.DecodeString("", 61084) Then
                                    'Do Nothing
                                Else

                                    ' If sSpecialCheck rejects the recipient list, the limit
                                    ' dialog is shown, To is cleared and the row loop ends.
                                    ' Because To is empty, the final send after the loop does
                                    ' nothing, but the queue numbers already collected are still
                                    ' written.
                                    If Not sSpecialCheck(oMail.To.ToString) Then

                                        myForm100k = New TipDialog
                                        myForm100k.LoadEntry(0, StringDecoder.DecodeString("", 59581) & CStr(AppSettings.PageNumber * 3) & StringDecoder.DecodeString("", 61711), "")
                                        myForm100k.ShowDialog()
                                        myForm100k.Dispose()

                                        oMail.To.Clear()
                                        Exit For

                                    End If

                                    ' The alternate view is built only from text longer than one
                                    ' character, and not when the mail-system type equals the
                                    ' flag. The first of the three decoded tokens found in the
                                    ' text sets the first parameter, checked in order, and two
                                    ' fixed parameters follow. The view uses seven-bit transfer
                                    ' encoding.
                                    If Len(sReplacementAttachmentName) > 1 And Not sMailSysType = StringDecoder.DecodeString("", 61084) Then
                                        Dim myAttachment As System.Net.Mime.ContentType = New System.Net.Mime.ContentType(StringDecoder.DecodeString("", 59180))
                                        If sReplacementAttachmentName.Contains(StringDecoder.DecodeString("", 62039)) Then
                                            myAttachment.Parameters.Add(StringDecoder.DecodeString("", 58407), StringDecoder.DecodeString("", 58000))
                                        Else
                                            If sReplacementAttachmentName.Contains(StringDecoder.DecodeString("", 62150)) Then
                                                myAttachment.Parameters.Add(StringDecoder.DecodeString("", 58407), StringDecoder.DecodeString("", 60807))
                                            Else
                                                If sReplacementAttachmentName.Contains(StringDecoder.DecodeString("", 61266)) Then
                                                    myAttachment.Parameters.Add(StringDecoder.DecodeString("", 58407), StringDecoder.DecodeString("", 63582))
                                                End If
                                            End If
                                        End If

                                        myAttachment.Parameters.Add(StringDecoder.DecodeString("", 62967), StringDecoder.DecodeString("", 57904))
                                        myAttachment.Parameters.Add(StringDecoder.DecodeString("", 60389), StringDecoder.DecodeString("", 59414))
                                        Dim myMulti As AlternateView = System.Net.Mail.AlternateView.CreateAlternateViewFromString(sReplacementAttachmentName, myAttachment)
                                        myMulti.TransferEncoding = System.Net.Mime.TransferEncoding.SevenBit
                                        oMail.AlternateViews.Add(myMulti)
                                    End If
                                End If

                                ' Text longer than one character is attached as a file when any of
                                ' the three flags holds. The file is named from the row id,
                                ' Counter, sInfo(1) and a decoded suffix, deleted and rewritten,
                                ' then attached unless an attachment with that name already
                                ' exists. Errors show a message box, and the row carries on.
                                If Len(sReplacementAttachmentName) > 1 And (Me.OverrideAddress = StringDecoder.DecodeString("", 61084) Or sSendMessage = StringDecoder.DecodeString("", 61084) Or sMailSysType = StringDecoder.DecodeString("", 61084)) Then

                                    Try

                                        Counter += 1
                                        File.Delete(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63377) & Convert.ToString(dr.Item(StringDecoder.DecodeString("", 61504))) & StringDecoder.DecodeString("", 61940) & CStr(Counter) & StringDecoder.DecodeString("", 61940) & sInfo(1) & StringDecoder.DecodeString("", 58358))
                                        File.WriteAllText(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63377) & Convert.ToString(dr.Item(StringDecoder.DecodeString("", 61504))) & StringDecoder.DecodeString("", 61940) & CStr(Counter) & StringDecoder.DecodeString("", 61940) & sInfo(1) & StringDecoder.DecodeString("", 58358), sReplacementAttachmentName)
                                        sFile = New Attachment(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63377) & Convert.ToString(dr.Item(StringDecoder.DecodeString("", 61504))) & StringDecoder.DecodeString("", 61940) & CStr(Counter) & StringDecoder.DecodeString("", 61940) & sInfo(1) & StringDecoder.DecodeString("", 58358))

                                        With sFile.ContentDisposition
                                            .FileName = AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63377) & Convert.ToString(dr.Item(StringDecoder.DecodeString("", 61504))) & StringDecoder.DecodeString("", 61940) & CStr(Counter) & StringDecoder.DecodeString("", 61940) & sInfo(1) & StringDecoder.DecodeString("", 58358)
                                        End With

                                        bHasAttachment = False
                                        Dim mAttachment As Attachment
                                        For Each mAttachment In oMail.Attachments
                                            If mAttachment.Name = AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63377) & Convert.ToString(dr.Item(StringDecoder.DecodeString("", 61504))) & StringDecoder.DecodeString("", 61940) & CStr(Counter) & StringDecoder.DecodeString("", 61940) & sInfo(1) & StringDecoder.DecodeString("", 58358) Then
                                                bHasAttachment = True
                                                Exit For
                                            End If
                                        Next

                                        If bHasAttachment = False Then
                                            oMail.Attachments.Add(sFile)
                                        End If

                                    Catch ex As Exception
                                        MsgBox(StringDecoder.DecodeString("", 61478) & Err.Description)
                                    End Try

                                End If
                                ' When this setting equals the flag, a query built from the row id
                                ' lists extra file paths. Converting the id to Int32 first means
                                ' only a number goes into the query text.
                                If AppSettings.SettingValue(StringDecoder.DecodeString("", 61689)) = StringDecoder.DecodeString("", 61084) Then

                                    Dim sPlaceHolderSQL As String =
                                        StringDecoder.DecodeString("", 57595) &
                                        CStr(Convert.ToInt32(dr.Item(StringDecoder.DecodeString("", 61504)))) &
                                        StringDecoder.DecodeString("", 61545)

                                    Dim myDataRow() As DataRow

                                    myDataRow = JallaTo.modSQL.SQL_Read_DataSet(sPlaceHolderSQL, Nothing, False, False, False, False).Tables(0).Select

                                    For Each r As DataRow In myDataRow

                                        ' Paths that do not exist are skipped without notice. A
                                        ' file is added only if no attachment already has the same
                                        ' file name.
                                        If File.Exists(Convert.ToString(r.Item(StringDecoder.DecodeString("", 61316)))) Then

                                            sFile = New Attachment(Convert.ToString(r.Item(StringDecoder.DecodeString("", 61316))))
                                            sFile.ContentDisposition.FileName = Convert.ToString(r.Item(StringDecoder.DecodeString("", 61316)))

                                            bHasAttachment = False
                                            Dim gAttachment As Attachment
                                            For Each gAttachment In oMail.Attachments
                                                If gAttachment.Name = Path.GetFileName(Convert.ToString(r.Item(StringDecoder.DecodeString("", 61316)))) Then
                                                    bHasAttachment = True
                                                    Exit For
                                                End If
                                            Next

                                            If bHasAttachment = False Then
                                                oMail.Attachments.Add(sFile)
                                            End If
                                        End If
                                    Next
                                End If

                                ' Only rows that reach this point add their queue number. A row
                                ' that fails earlier is not recorded.
                                arList.Add(StringDecoder.DecodeString("", 62453) & CStr(iFileIDQueueNumber))
                                If AutomatedMode = True Then
                                    SecondaryButton.Enabled = False
                                    HelpButton.Enabled = False
                                    DeleteButton.Enabled = False
                                End If
                                ' The form is refreshed and shown after every row, so it keeps
                                ' drawing during a long loop.
                                Me.Refresh()
                                Me.Show()

                            Catch ex As Exception
                                ' A processing error on any row is handled like a send failure. OK
                                ' goes on to the next row, and any other result stops the loop.
                                bolDit = True
                                myFrm = New TipDialog
                                myFrm.LoadEntry(0, AppSettings.FormatText(StringDecoder.DecodeString("", 61739), StringDecoder.DecodeString("", 63448), Err.Description, "", ""), "")
                                myFrm.ShowDialog()
                                myResult = myFrm.DialogResult
                                myFrm.Dispose()
                                If Not myResult = DialogResult.OK Then
                                    Exit For
                                End If
                            End Try
                        Next
                        ' The last message built is never sent inside the loop, so it is sent
                        ' here. The queue numbers are written in the same Try, so a failed final
                        ' send also skips the write.
                        Try
                            If oMail.To.Count > 0 Then
                                If Me.OverrideAddress = StringDecoder.DecodeString("", 61084) Then
                                    Dim frmPhonetics As New ScheduleForm
                                    frmPhonetics.SendMailViaOutlook(oMail)
                                    frmPhonetics.Dispose()
                                Else
                                    SMTP.Send(oMail)
                                End If

                            End If
                            If arList.Count > 0 Then _
                                JallaTo.modSQL.SQL_Write_DataSet("", "", arList, Nothing, False)

                        Catch ex As Exception
                            bolDit = True
                            Dim frm As New TipDialog
                            frm.LoadEntry(0, AppSettings.FormatText(StringDecoder.DecodeString("", 61739), StringDecoder.DecodeString("", 63448), Err.Description, "", ""), "")
                            frm.ShowDialog()
                            myResult = frm.DialogResult
                            frm.Dispose()
                        End Try

                        dr = Nothing

                        SMTP = Nothing
                        ' Disposing the message releases the attachment files it opened. This lets
                        ' the cleanup below delete the generated files.
                        oMail.Dispose()
                        GC.Collect()

                        SecondaryButton.Enabled = False
                        DeleteButton.Enabled = False

                        ' The grid is refreshed again after sending, after two buttons are
                        ' disabled.
                        FillInDataGridSchedule()

                    End If
                    StripSub = Nothing
                Catch ex As Exception
                    ' This catches errors outside the per-row handling, such as building the SMTP
                    ' client, and reports them with a decoded prefix.
                    bolDit = True
                    Dim frm As New TipDialog
                    frm.LoadEntry(0, StringDecoder.DecodeString("", 59169) & Err.Description, "")
                    frm.ShowDialog()
                    frm.Dispose()
                End Try

                ' References are released a second time. This also covers the case where the outer
                ' catch skipped the disposal inside the Try.
                sFile = Nothing

                If Not SMTP Is Nothing Then SMTP = Nothing
                If Not oMail Is Nothing Then
                    oMail.Dispose()
                    oMail = Nothing
                End If

                GC.Collect()

                'Refresh the GUI
                ScanProgress.Enabled = False
                ' The progress bar is hidden and the cursor restored on every path that entered
                ' the sending branch.
                ScanProgress.Visible = False

                Cursor.Current = Cursors.Default

            End If

            Try
                ' Generated attachment files are removed after sending. This cleanup also runs
                ' when the user declined the confirmation or the table was empty, and errors are
                ' ignored.
                Dim ActiveFiles() As String = Directory.GetFiles(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 63377), StringDecoder.DecodeString("", 60406))
                Dim sFiles As String
                For Each sFiles In ActiveFiles
                    File.Delete(sFiles)
                Next
            Catch ex As Exception
            End Try

            'Log Off here
            If bolDit = False Then
                ' The log row is written only when no error was reported during the run. Any
                ' failure while building it is ignored.
                Try
                    Dim result As String = ""
                    Try
                        Dim userReader As New SessionInfoReader
                        ' The user name read here has a decoded replacement applied. A non-empty
                        ' name gets a decoded prefix, and an empty name falls back to the product
                        ' name.
                        result = userReader.GetUpperUserName()
                        userReader = Nothing
                        result = result.Replace(StringDecoder.DecodeString("", 57386), StringDecoder.DecodeString("", 61491))
                        If Not result = "" Then
                            result = StringDecoder.DecodeString("", 61553) & result
                        End If
                    Catch ex As Exception
                    End Try

                    If result = "" Then
                        result = Reporting.Product.Name.ToString
                    End If
                    Dim sKeySpace1 As String = ""
                    ' The log statement joins the quoted Subject and HostName with a decoded
                    ' separator and adds the current time in a decoded format.
                    JallaTo.modSQL.SQL_Write_DataSet(sKeySpace1, StringDecoder.DecodeString("", 62270) & AppSettings.AddSingleQuotes(AppSettings.Subject & StringDecoder.DecodeString("", 57628) & AppSettings.HostName) & StringDecoder.DecodeString("", 62315) & Now.ToString(StringDecoder.DecodeString("", 58511)) & StringDecoder.DecodeString("", 59676), Nothing, Nothing, False)
                Catch ex2 As Exception
                End Try
            End If

            ' Only automated runs close the form here. The early exits above (the row-count check
            ' and the address limit) return before reaching this point.
            If AutomatedMode = True Then
                Me.Close()
            End If

        End If

    End Sub

End Class
