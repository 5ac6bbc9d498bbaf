''' <summary>
''' Writes the texts of an appointment for its groups. Shown on its own by MainForm; used without
''' showing it by the appointment editor (WriteGroups).
''' </summary>
Public Class GroupWriter
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.ClientSize = New System.Drawing.Size(324, 94)
        Me.Name = "GroupWriter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub

    ''' <summary>Writes groupText and writeText for each group of the list (separated by ;).</summary>
    Public Sub WriteGroups(ByVal row As DataRow, ByVal groups As String, ByVal groupText As String, ByVal writeText As String)
        For Each group As String In groups.Split(";"c)
            If Len(group.Trim) > 0 Then
                IO.File.AppendAllText(AppSettings.AppDataDirectory & group.Trim & ".txt", groupText & writeText & vbCrLf)
            End If
        Next
    End Sub

End Class
