' When a grid row whose first cell is numeric is double-clicked, it fetches a backup and opens it
' as ct_temp\backup.xml under the app data directory with the shell's default handler. The
' _pendingAction field picks the source: "backup" reads it through a ScheduleForm keyed by the
' second cell as text; anything else connects with the "remote" INI settings and reads it by the
' second cell as an integer. Any exception is reported in a message box.
Partial Public Class MainForm3
    Inherits System.Windows.Forms.Form

    Dim _isBusy As Boolean
    Dim _pendingAction As String
    Dim _isExporting As Boolean
    Friend WithEvents DetailsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnOne As System.Windows.Forms.DataGridViewTextBoxColumn

    Private Sub OnResultsCellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DetailsGrid.CellDoubleClick
        Try
            ' Header cells report RowIndex -1, so they are ignored.
            If e.RowIndex >= 0 Then
                If IsNumeric(DetailsGrid.Rows(e.RowIndex).Cells(0).Value) Then

                    If Me._pendingAction = "backup" Then
                        Dim viewer As New ScheduleForm()
                        Dim backup As String = viewer.GetItemDetails(CStr(DetailsGrid.Rows(e.RowIndex).Cells(1).Value))
                        viewer.Dispose()
                        ' Replaces any earlier backup.xml; if ct_temp does not exist, WriteAllText
                        ' throws and the catch reports it.
                        IO.File.WriteAllText(AppSettings.AppDataDirectory & "\ct_temp\backup.xml", backup)
                        Process.Start(AppSettings.AppDataDirectory & "\ct_temp\backup.xml")
                    Else
                        Dim FTPhost As String = AppSettings.IniValue("remote", "hostname")
                        Dim FTPuser As String = AppSettings.IniValue("remote", "username")
                        Dim FTPpass As String = AppSettings.IniValue("remote", "password")
                        Dim FTPport As String = AppSettings.IniValue("remote", "port")
                        Dim FTPdir As String = AppSettings.IniValue("remote", "folder")

                        Me.Cursor = Cursors.WaitCursor

                        Dim ftp As New FtpUploader
                        Dim code As Integer = ftp.waitRecever(FTPhost, CInt(FTPport), FTPuser, FTPpass, FTPdir)
                        ' A code of -1 means the connection failed, and the uploader's last
                        ' exception text is shown; a code of 0 only closes the connection.
                        If code = -1 Then
                            Dim pop As New TipDialog
                            pop.LoadEntry(0, "Connexion Impossible:" & ftp.lastException, "")
                            pop.ShowDialog()
                            pop.Dispose()
                        ElseIf code > 0 Then
                            Dim backup As String = ftp.getFileContent(CInt(DetailsGrid.Rows(e.RowIndex).Cells(1).Value))
                            ' An opening <backup> tag is prepended to the fetched text before it
                            ' is saved.
                            backup = "<backup>" & backup
                            IO.File.WriteAllText(AppSettings.AppDataDirectory & "\ct_temp\backup.xml", backup)
                            Process.Start(AppSettings.AppDataDirectory & "\ct_temp\backup.xml")
                        End If
                        ftp.CloseConnection()
                        ftp = Nothing
                    End If

                    ' Restores the cursor set to wait before the connection; the "backup" branch
                    ' reaches this line too.
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            MsgBox("Error loading Backup List: " & Err.Description)
        End Try
    End Sub
End Class
