' The print/export dialog (J15) as MainForm.OpenDocument opens it: its first page's Continue moves on
' from the choice there; with "Both" (DailyRadio) it goes on to the date range's page (MainTabs).
<TestFixture>
Public Class ExportFormTests
    Inherits ProgramTextFiles

    <Test, Timeout(60000)>
    Public Sub ContinueLeavesTheFirstPage()
        Dim settings As String = AppSettings.AppDataDirectory & "settings.txt"
        Dim oldSettings As Byte() = If(File.Exists(settings), File.ReadAllBytes(settings), Nothing)
        ' on a first run the dialog's Load stops at a check box whose default is hidden (see PrintTests)
        Directory.CreateDirectory(AppSettings.AppDataDirectory)
        If oldSettings Is Nothing Then Call New IniFile(settings).WriteString("Replace", "HoversEnabled", "0")
        Using guard As New ModalGuard, main As New MainForm, export As New ExportForm
            Reporting.MainForm.AppContext = main
            export.ConfigureExport(main.DatePicker.Value, 6, Nothing)
            export.Show()
            Assert.IsTrue(export.DetailTabs.Visible, "the first page")
            ' grayscale and high quality exclude each other, as the other picture options do
            export.HighQualityCheckBox.Checked = True
            export.GrayscaleCheckBox.Checked = True
            Assert.IsFalse(export.HighQualityCheckBox.Checked, "high quality beside grayscale")
            export.DailyRadio.Checked = True
            export.OpenButton.PerformClick()
            Assert.IsFalse(export.DetailTabs.Visible, "still on the first page")
            Assert.IsTrue(export.MainTabs.Visible, "the date range's page")
            export.Close()
        End Using
        Reporting.MainForm.AppContext = Nothing
        If oldSettings Is Nothing Then File.Delete(settings) Else File.WriteAllBytes(settings, oldSettings)
    End Sub
End Class
