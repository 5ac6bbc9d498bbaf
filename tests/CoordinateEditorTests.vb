' The coordinates editor (J27, opened from the appointment editor's location row): a local authority is
' looked up by name on the web service named by the setting Dialogs/LookupUrl (here a small HTTP server
' on 127.0.0.1) and its coordinates become the dialog's result.
<TestFixture>
Public Class CoordinateEditorTests
    Inherits ProgramTextFiles

    Private _main As MainForm
    Private _server As Net.HttpListener
    Private _oldUrl As String
    Private ReadOnly _asked As New List(Of String)

    <SetUp>
    Public Sub StartServer()
        ' the dialog's Load asks the licence status, which reports to the main window
        Using guard As New ModalGuard
            _main = New MainForm()
            Assert.AreEqual("", guard.Report, "a message box opened")
        End Using
        Reporting.MainForm.AppContext = _main
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        _server = New Net.HttpListener()
        _server.Prefixes.Add("http://127.0.0.1:" & port & "/")
        _server.Start()
        _server.BeginGetContext(AddressOf Answer, Nothing)
        _oldUrl = AppSettings.IniValue("Dialogs", "LookupUrl")
        AppSettings.IniValue("Dialogs", "LookupUrl") = "http://127.0.0.1:" & port
    End Sub

    <TearDown>
    Public Sub StopServer()
        AppSettings.IniValue("Dialogs", "LookupUrl") = _oldUrl
        _server.Close()
        Reporting.MainForm.AppContext = Nothing
        _main.Dispose()
    End Sub

    ' One header line, then one line a match: name, ..., northing and easting in millionths of a degree.
    Private Sub Answer(ByVal result As IAsyncResult)
        Dim context As Net.HttpListenerContext
        Try
            context = _server.EndGetContext(result)
        Catch ex As Exception
            Exit Sub
        End Try
        SyncLock _asked
            _asked.Add(context.Request.RawUrl)
        End SyncLock
        Dim body As String = If(context.Request.RawUrl = "/LAName/Leeds", "Local authorities" & vbCrLf & "Leeds,E08000035,West Yorkshire,2,,,,,53800000,-1550000" & vbCrLf, "")
        If context.Request.RawUrl.StartsWith("/[") Then body = "Location found" & vbCrLf & "Leeds,E08000035,West Yorkshire,42" & vbCrLf
        Dim bytes = Text.Encoding.UTF8.GetBytes(body)
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
        _server.BeginGetContext(AddressOf Answer, Nothing)
    End Sub

    <Test, Timeout(60000)>
    Public Sub LocalAuthorityFoundByNameGivesTheCoordinates()
        Using guard As New ModalGuard, editor As New CoordinateEditorForm
            ' as ScheduleForm2 opens it
            editor.CurrentUser = ""
            editor.CurrentFilter = ""
            editor.LoadRow()
            editor.Show()
            ' the look-up's tab
            Dim page As Control = editor.SaveButton.Parent
            While Not TypeOf page Is TabPage
                page = page.Parent
            End While
            editor.MainTabs.SelectedTab = CType(page, TabPage)
            editor.AddressTextBox.Text = "Leeds"
            editor.SaveButton.PerformClick()
            Assert.AreEqual("", guard.Report, "a message box opened")
            CollectionAssert.Contains(_asked, "/LAName/Leeds")
            Assert.AreEqual("-1.55,53.8", editor.ResultTextBox.Text)
            Assert.AreEqual("-1.55,53.8", editor.UserTextBox.Text)
            Assert.AreEqual("-1.55,53.8", editor.CurrentUser, "what the caller takes back")
            editor.Close()
        End Using
    End Sub

    ' Convert on the coordinates' tab: four numbers are looked up at <setting>/[..],[..],[..],[..] and the
    ' case found is shown; fewer are answered as unusable.
    <Test, Timeout(60000)>
    Public Sub CoordinateIsLookedUpAndAnUnusableOneAnswered()
        Using guard As New ModalGuard, editor As New CoordinateEditorForm
            editor.LoadRow()
            editor.Show()
            editor.MainTabs.SelectedTab = editor.SummaryTab
            editor.NotesTextBox.Text = "abc,1"
            editor.CancelButton.PerformClick()
            StringAssert.Contains("This is not a usable coordinate", guard.Report)
            editor.NotesTextBox.Text = "53.8,-1.55,53.9,-1.4"
            editor.CancelButton.PerformClick()
            CollectionAssert.Contains(_asked, "/[53800000],[-1550000],[53900000],[-1400000]")
            StringAssert.Contains("Case # 42", guard.Report)
            editor.Close()
        End Using
    End Sub
End Class
