Partial Public Class DateFormatter

    '===========================================================
    ' Reads a template file: the first line is the title, the rest is the template text
    '===========================================================
    Public Sub LoadTemplate(ByVal fileName As String, ByRef title As String, ByRef template As String)
        title = ""
        template = ""
        Try
            If Not IO.File.Exists(fileName) Then Exit Sub
            Dim text As String = IO.File.ReadAllText(fileName, System.Text.Encoding.UTF8)
            Dim lineEnd As Integer = text.IndexOf(vbLf)
            If lineEnd < 0 Then
                title = text.Trim()
            Else
                title = text.Substring(0, lineEnd).Trim()
                template = text.Substring(lineEnd + 1)
            End If
        Catch ex As Exception
            MsgBox("LoadTemplate: " & Err.Description)
        End Try
    End Sub

    '===========================================================
    ' Mails the note of an appointment to another user
    '===========================================================
    Public Sub NotifyOtherUser(ByVal eventRow As DataRow, ByVal subject As String, ByVal note As String, ByVal recipient As String, ByVal templateId As String, ByVal attachment As String)
        SendMail(recipient, subject, note, attachment)
    End Sub

    '===========================================================
    ' Mails a note to each resource of a comma separated id list
    '===========================================================
    Public Sub NewNoteText(ByVal eventRow As DataRow, ByVal resourceIds As String, ByVal subject As String, ByVal note As String)
        For Each resourceId As String In resourceIds.Split(","c)
            If IsNumeric(resourceId) Then
                Dim resourceRows As DataRow() = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 57778) & resourceId & StringDecoder.DecodeString("", 60611), Nothing, False, False, False, False).Tables(0).Select
                If resourceRows.GetUpperBound(0) >= 0 Then NotifyOtherUser(eventRow, subject, note, Convert.ToString(resourceRows(0).Item(StringDecoder.DecodeString("", 63501))), "", "")
            End If
        Next
    End Sub

    '===========================================================
    ' Returns the ids of the first list that the second list lacks (removed resources)
    '===========================================================
    Public Function PropagateNotesAppointment(ByVal oldIds As String, ByVal newIds As String) As String
        Return ListDifference(oldIds, newIds)
    End Function

    '===========================================================
    ' Returns the ids of the second list that the first list lacks (added resources)
    '===========================================================
    Public Function PropagateNotesAppointmentSeries(ByVal oldIds As String, ByVal newIds As String) As String
        Return ListDifference(newIds, oldIds)
    End Function

    Private Function ListDifference(ByVal ids As String, ByVal otherIds As String) As String
        Dim result As String = ""
        For Each id As String In ids.Split(","c)
            If Len(id) > 0 And Not ("," & otherIds & ",").Contains("," & id & ",") And Not ("," & result).Contains("," & id & ",") Then result = result & "," & id
        Next
        If Len(result) > 0 Then result = result & ","
        Return result
    End Function

    '===========================================================
    ' Stores a value in the field of the appointment row
    '===========================================================
    Public Sub SetFilterValue(ByVal eventRow As DataRow, ByVal recordTag As String, ByVal fieldName As String, ByVal value As String)
        If eventRow.Table.Columns.Contains(fieldName) Then eventRow(fieldName) = value
    End Sub

    '===========================================================
    ' Stores the value picked from a lookup list in the field of the appointment row
    '===========================================================
    Public Sub SetLookupFilter(ByVal eventRow As DataRow, ByVal recordTag As String, ByVal fieldName As String, ByVal value As String, ByVal tableName As String, ByVal options As String)
        SetFilterValue(eventRow, recordTag, fieldName, value)
    End Sub

    '===========================================================
    ' Mails a reminder of an appointment; an empty recipient mails the sender
    '===========================================================
    Public Sub SendReminder(ByVal eventRow As DataRow, ByVal recipient As String, ByVal subject As String, ByVal text As String, ByVal templateName As String, ByVal attachment As String)
        If Len(recipient) = 0 Then recipient = AppSettings.ExportFolder
        If Len(subject) = 0 Then subject = text
        Dim template As String = "" & AppSettings.SettingValue(templateName)
        If Len(template) > 0 Then text = RenderTemplate("", 0, template, eventRow)
        SendMail(recipient, subject, text, attachment)
    End Sub

    '===========================================================
    ' Sends one mail through the SMTP server of the settings
    '===========================================================
    Private Sub SendMail(ByVal recipient As String, ByVal subject As String, ByVal body As String, ByVal attachment As String)
        Try
            Dim message As New System.Net.Mail.MailMessage()
            Dim client As New System.Net.Mail.SmtpClient(AppSettings.LastAction)
            client.Credentials = New System.Net.NetworkCredential(AppSettings.DatabaseName, AppSettings.UserId)
            client.Port = System.Convert.ToInt32(AppSettings.TimeZoneCode)
            client.EnableSsl = AppSettings.IsAutoStart
            message.To.Add(New System.Net.Mail.MailAddress(recipient.Trim()))
            message.From = New System.Net.Mail.MailAddress(AppSettings.ExportFolder.Trim())
            message.Subject = subject
            message.Body = body
            If Len(attachment) > 0 Then message.Attachments.Add(New System.Net.Mail.Attachment(attachment))
            client.Send(message)
            message.Dispose()
        Catch ex As Exception
            MsgBox("SendMail: " & Err.Description)
        End Try
    End Sub

    '===========================================================
    ' Formats a comma separated list of entries one entry a line
    '===========================================================
    Private Function FormatEntryList(ByVal entries As String) As String
        Dim result As String = ""
        For Each entry As String In entries.Split(","c)
            If Len(entry.Trim()) > 0 Then result = result & entry.Trim() & vbCrLf
        Next
        Return result
    End Function

End Class
