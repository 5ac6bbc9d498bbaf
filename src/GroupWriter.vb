''' <summary>
''' Sends the texts of an appointment to its groups. Shown on its own by MainForm; used without
''' showing it by the appointment editor (WriteGroups).
''' </summary>
Public Class GroupWriter
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.ClientSize = New System.Drawing.Size(324, 94)
        Me.Name = "GroupWriter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub

    ''' <summary>Mails groupText (subject) and writeText (body) to the attendees of the groups of the list,
    ''' the attendees the Outlook way (ScheduleForm.ProcessScheduleRow) invites.</summary>
    Public Sub WriteGroups(ByVal row As DataRow, ByVal groups As String, ByVal groupText As String, ByVal writeText As String)
        Dim formatter As New DateFormatter
        For Each recipient As String In AppSettings.BuildGroupList(groups, "", ";").Split(";"c)
            If Len(recipient.Trim) > 0 Then formatter.NotifyOtherUser(row, groupText, writeText, recipient, "", "")
        Next
    End Sub

End Class
