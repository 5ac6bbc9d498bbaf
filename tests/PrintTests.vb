' Printing the current view (J15) as MainForm.OpenDocument joins it: an ExportForm is configured with
' the view of the current mode, the "picture" option (DoubleSidedRadio) is chosen and Next is clicked;
' for the event list and the month calendar that prints the view through the print preview, which the
' test reads and closes. Under Mono printing needs an installed printer (CI adds the CUPS PDF printer).
' The schedule view's print is not covered: it tiles a JPG of the schedule whose file name is hidden,
' so the picture is saved under the folder's own name, can't be loaded back and the page stays empty.
<TestFixture>
Public Class PrintTests
    Inherits ProgramTextFiles

    Private _main As MainForm
    Private _mode As Integer
    Private ReadOnly _settings As String = AppSettings.AppDataDirectory & "settings.txt"
    Private _oldSettings As Byte()

    <SetUp>
    Public Sub CreateMainWindow()
        TestDatabase.Create()
        Using guard As New ModalGuard
            _main = New MainForm()
            Assert.AreEqual("", guard.Report, "a message box opened")
        End Using
        Reporting.MainForm.AppContext = _main
        _mode = AppSettings.CommandTimeout
        ' ExportForm keeps its choices in settings.txt when it closes; on a first run its Load stops at a
        ' check box whose default is hidden (""), so that one is put there as the dialog writes it
        _oldSettings = If(File.Exists(_settings), File.ReadAllBytes(_settings), Nothing)
        Directory.CreateDirectory(AppSettings.AppDataDirectory)
        If _oldSettings Is Nothing Then Call New IniFile(_settings).WriteString("Replace", "HoversEnabled", "0")
    End Sub

    <TearDown>
    Public Sub CloseMainWindow()
        If _oldSettings Is Nothing Then File.Delete(_settings) Else File.WriteAllBytes(_settings, _oldSettings)
        AppSettings.CommandTimeout = _mode
        Reporting.MainForm.AppContext = Nothing
        _main.Dispose()
        TestDatabase.Drop()
    End Sub

    ' The print dialog as MainForm opens it for the view, with the picture option chosen and Next clicked.
    ' (Its Load reports that settings it reads have no value: their defaults are hidden; that message is
    ' answered and dropped.)
    Private Sub Print(ByVal view As Form, ByVal reader As PreviewReader)
        Using export As New ExportForm
            export.ConfigureExport(_main.DatePicker.Value, 6, view)
            export.Show()
            reader.Shown.Clear()
            export.DoubleSidedRadio.Checked = True
            export.ResetButton.PerformClick()
            Assert.IsTrue(export.IsDisposed, "the dialog closes after printing")
        End Using
    End Sub

    ' Rows of text on a page: bands of pixel rows holding dark pixels.
    Private Shared Function TextLines(ByVal page As Drawing.Bitmap) As Integer
        Dim lines As Integer = 0, inLine As Boolean = False
        For y As Integer = 0 To page.Height - 1
            Dim ink As Boolean = False
            For x As Integer = 0 To page.Width - 1 Step 2
                If page.GetPixel(x, y).GetBrightness() < 0.5 Then ink = True : Exit For
            Next
            If ink And Not inLine Then lines += 1
            inLine = ink
        Next
        Return lines
    End Function

    ' Views 1/2 (EventListView.g, as MainForm.RefreshView fills it) list the month's appointments; the
    ' printout has one line an appointment and goes on to a second page when the first is full.
    <Test, Timeout(60000)>
    Public Sub EventListIsPrintedOneLineAnAppointmentOverPages()
        For i As Integer = 1 To 70
            TestDatabase.Execute("INSERT INTO appointments (AppointmentID, Subject, Text, BeginDate, EndDate) VALUES (" & i &
                                 ", 'Meeting " & i & "', '', '2026-03-" & (1 + i Mod 28).ToString("00") & " 09:00', '2026-03-01 10:00')")
        Next
        TestDatabase.Execute("INSERT INTO appointments (AppointmentID, Subject, BeginDate, EndDate) VALUES (71, 'Next month', '2026-04-02 09:00', '2026-04-02 10:00')")
        AppSettings.CommandTimeout = 1
        _main.DatePicker.Value = New Date(2026, 3, 1)
        Using list As New EventListView, reader As New PreviewReader
            list.g()
            Print(list, reader)
            Assert.AreEqual("PrintPreviewDialog: ", reader.Report)
            Assert.AreEqual(2, reader.Pages.Count)
            Dim lines = reader.Pages.Select(AddressOf TextLines).ToList()
            Assert.AreEqual(70, lines.Sum(), "lines on the pages: " & String.Join(", ", lines))
            Assert.That(lines(0), Iz.GreaterThan(lines(1)))
        End Using
    End Sub

    ' The search grid's print (J11, SearchForm's PasteMenuItem) previews the grid that the menu hands it, its
    ' current row under a header that wraps: the header and row cells take the height measured for that
    ' header, so its LightGray band is over two lines of 14/100". (Mono's column styles don't inherit the
    ' grid's font, so the columns are given it; a message that Load leaves queued would close the page setup.)
    <Test, Timeout(60000)>
    Public Sub SearchGridPrintKeepsAWrappedHeaderWhole()
        Using search As New SearchForm, reader As New PreviewReader
            search.Show()
            Application.DoEvents()
            reader.Shown.Clear()
            Dim grid = search.ResultsGrid4
            grid.Columns.Clear()
            For Each header In {"Id", "The planned start of the appointment"}
                grid.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = header, .Width = 60, .DefaultCellStyle = New DataGridViewCellStyle With {.Font = grid.Font}})
            Next
            grid.Rows.Add(1, "first")
            grid.Rows.Add(2, "second")
            grid.CurrentCell = grid(0, 1)
            search.PasteMenuItem.PerformClick()
            Assert.AreEqual("DialogForm: Page Setup" & vbLf & "PrintPreviewDialog: ", reader.Report)
            Assert.AreEqual(1, reader.Pages.Count)
            ' the band: the most LightGray pixels in one column of pixels, in 1/100" of the paper
            Dim page = reader.Pages(0)
            Dim band = Enumerable.Range(0, page.Width).Max(Function(x) Enumerable.Range(0, page.Height \ 4).Count(Function(y) page.GetPixel(x, y).ToArgb() = Drawing.Color.LightGray.ToArgb()))
            Assert.That(band * search.PrintJob.DefaultPageSettings.PaperSize.Height / page.Height, Iz.GreaterThan(2 * 14))
        End Using
    End Sub

    ' View 4 (CalendarForm) prints the month of the picked date, to its last day (PrintRange, through the
    ' calendar's PrintCalendar) under the title asked for in an input box, whose proposal is kept. (The days'
    ' appointments come through AppSettings.QueryEvents, whose SQL is hidden, so the grid stays empty.)
    <Test, Timeout(60000)>
    Public Sub CalendarPrintsThePickedMonthUnderTheTitleAsked()
        AppSettings.CommandTimeout = 4
        _main.DatePicker.Value = New Date(2026, 4, 17)
        Using calendar As New CalendarForm, reader As New PreviewReader
            Print(calendar, reader)
            Assert.AreEqual(2, reader.Shown.Count, reader.Report)
            StringAssert.StartsWith("Form: ", reader.Shown(0), "the input box for the title")
            Assert.AreEqual("Kalender " & Now.ToString("dd.MM.yyyy"), calendar.Calendar.PrintTitle)
            Assert.AreEqual(AppSettings.ToDayNumber(New Date(2026, 4, 1)), calendar.Calendar.PrintDateStart)
            Assert.AreEqual(AppSettings.ToDayNumber(New Date(2026, 4, 30)), calendar.Calendar.PrintDateEnd)
            Assert.AreEqual(1, reader.Pages.Count)
            Assert.That(TextLines(reader.Pages(0)), Iz.GreaterThan(0), "the page is blank")
        End Using
    End Sub
End Class

' Reads the print previews that the program shows modally (the pages their preview control rendered)
' and closes them; any other modal window is named and answered with its accept button (an input box
' keeps its proposal) or "No", the last opened first (a message box that a preview's paint opens, before
' the preview). (ModalGuard would close a preview before its pages are read.)
Public NotInheritable Class PreviewReader
    Implements IDisposable

    Private ReadOnly _timer As New Timer With {.Interval = 100}
    Private _waited As Integer
    Public ReadOnly Pages As New List(Of Drawing.Bitmap)
    Public ReadOnly Shown As New List(Of String)

    Public Sub New()
        AddHandler _timer.Tick, AddressOf Answer
        _timer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToArray()
            If Not f.Modal Then Continue For
            Dim preview = TryCast(f, PrintPreviewDialog)
            If preview IsNot Nothing Then
                ' Mono's PrintPreviewControl keeps the rendered pages in page_infos
                Dim infos = CType(GetType(PrintPreviewControl).GetField("page_infos", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(preview.PrintPreviewControl), Drawing.Printing.PreviewPageInfo())
                _waited += 1
                If infos Is Nothing And _waited < 50 Then Continue For
                If infos IsNot Nothing Then Pages.AddRange(infos.Select(Function(p) New Drawing.Bitmap(p.Image)))
            End If
            Dim message = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Shown.Add(f.GetType().Name & ": " & f.Text & If(message Is Nothing, "", " | " & CStr(message.GetValue(f))))
            If preview IsNot Nothing Then
                f.DialogResult = DialogResult.Cancel
            ElseIf f.AcceptButton IsNot Nothing Then
                f.AcceptButton.PerformClick()
            Else
                f.DialogResult = DialogResult.No
            End If
        Next
    End Sub

    Public ReadOnly Property Report As String
        Get
            Return String.Join(vbLf, Shown)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
    End Sub
End Class
