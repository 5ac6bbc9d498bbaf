' Outlook (J19) through ScheduleForm against the Outlook stand-in: mail sent through Outlook is filed under
' Sent Items, and the folder check (the options' "verify" button) counts the folder's items. The calendar
' sync itself (SyncSchedule) stops at hidden text (the last-sync date and the item filter).
<TestFixture>
Public Class OutlookTests

    Private _created As New List(Of String)

    ' ScheduleForm reads this file when it is created; the program's start (AppSettings.Initialize) makes it.
    <SetUp>
    Public Sub CreateMonitorFile()
        Dim folder As String = AppSettings.AppDataDirectory & "\JallaTo Reference files"
        If Not Directory.Exists(folder) Then Directory.CreateDirectory(folder) : _created.Add(folder)
        Dim file As String = folder & "\MonitorNoMeetings.txt"
        If Not IO.File.Exists(file) Then IO.File.WriteAllText(file, "") : _created.Insert(0, file)
    End Sub

    <TearDown>
    Public Sub RemoveMonitorFile()
        For Each item As String In _created
            If IO.File.Exists(item) Then IO.File.Delete(item) Else If Directory.Exists(item) AndAlso Directory.GetFileSystemEntries(item).Length = 0 Then Directory.Delete(item)
        Next
        _created.Clear()
    End Sub

    <Test, Timeout(60000)>
    Public Sub MailSentThroughOutlookIsFiledUnderSentItemsAndTheFolderCheckCountsIt()
        Dim sent As Microsoft.Office.Interop.Outlook.MAPIFolder = New Microsoft.Office.Interop.Outlook.Application().Session.Folders("Personal Folders").Folders("Sent Items")
        Dim before As Integer = sent.Items.Count
        Using guard As New ModalGuard, form As New ScheduleForm, mail As New System.Net.Mail.MailMessage("desk@example.org", "anna@example.org", "Room 4 booked", "Tuesday 10:00")
            mail.To.Add("ben@example.org")
            form.SendMailViaOutlook(mail)

            Assert.AreEqual(before + 1, sent.Items.Count)
            Dim item As Microsoft.Office.Interop.Outlook.MailItem = sent.Items(sent.Items.Count)
            Assert.AreEqual("anna@example.org;ben@example.org;", item.To)
            Assert.AreEqual("Room 4 booked", item.Subject)
            Assert.AreEqual("Tuesday 10:00", item.Body)
            StringAssert.StartsWith("Count:" & (before + 1) & ":[:Personal Folders/Sent Items", form.GetFolderSummary("Personal Folders/Sent Items"))
            Assert.AreEqual("", guard.Report)
        End Using
    End Sub

End Class
