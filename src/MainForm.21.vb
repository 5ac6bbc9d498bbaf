Imports System.Web
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Net.Mail
Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class MainForm
    Inherits Form


#Region "Appointments"

    ''' <summary>
    ''' Bound to WindowMenuItem.Click; the handler passes all its work to ShowOptionsDialog2.
    ''' </summary>
    Private Sub HandleRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WindowMenuItem.Click
        ShowOptionsDialog2()
    End Sub

    ''' <summary>
    ''' Bound to FormatMenuItem.Click; the two calls run in sequence on the UI thread.
    ''' </summary>
    Private Sub ShowNewDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatMenuItem.Click
        RefreshCurrentView()

        ' ShowDialog blocks until the dialog closes, so the view refreshes only after the entry is
        ' finished.
        RefreshView()
    End Sub

    ''' <summary>
    ''' Bound to StyleMenuItem.Click; like the FormatMenuItem handler, RefreshView runs only after
    ''' ReloadView returns.
    ''' </summary>
    Private Sub ShowEditDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StyleMenuItem.Click
        ReloadView()

        RefreshView()
    End Sub

#End Region

End Class
