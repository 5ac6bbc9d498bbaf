Imports System.Web
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Net.Mail
Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class MainForm
    Inherits Form


#Region "Appointments"

    Private Sub HandleRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WindowMenuItem.Click
        ShowOptionsDialog2()
    End Sub

    Private Sub ShowNewDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatMenuItem.Click
        Dim dialog As New EntryDialog With {.a = False}
        dialog.ShowDialog()
        ' ShowDialog only hides a modal form when it closes, so it is disposed here.
        dialog.Dispose()

        ' ShowDialog blocks until the dialog closes, so the view refreshes only after the entry is
        ' finished.
        RefreshView()
    End Sub

    Private Sub ShowEditDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StyleMenuItem.Click
        Dim dialog As New EntryDialog With {.a = True}
        dialog.ShowDialog()
        dialog.Dispose()

        RefreshView()
    End Sub

#End Region

End Class
