' The licence status (J26): with the Infralution stand-in no key is ever accepted, so the status that
' MainForm's start asks LicenseForm for stays on the unregistered path, also when a key is put where
' the check reads it. (Typing a key into LicenseForm2 always ends in its "License Error" message box.)
<TestFixture>
Public Class LicenceTests
    Inherits ProgramTextFiles

    Private _main As MainForm
    Private _company As String
    Private _folder As String

    <SetUp>
    Public Sub CreateMainWindow()
        Using guard As New ModalGuard
            _main = New MainForm()
            Assert.AreEqual("", guard.Report, "a message box opened")
        End Using
        Reporting.MainForm.AppContext = _main
        _company = AppSettings.Company
        _folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(_folder, "system_files"))
        AppSettings.Company = _folder
    End Sub

    <TearDown>
    Public Sub CloseMainWindow()
        AppSettings.Company = _company
        Reporting.MainForm.AppContext = Nothing
        _main.Dispose()
        Directory.Delete(_folder, True)
    End Sub

    ' As MainForm.HandleLoad asks for it at start.
    Private Function RefreshStatus() As LicenseForm
        Dim licence As New LicenseForm()
        Using guard As New ModalGuard
            Dim version As Long
            licence.RefreshLicenseStatus(version, "jallato")
            Assert.AreEqual("", guard.Report, "a message box opened")
        End Using
        Return licence
    End Function

    <Test, Timeout(60000)>
    Public Sub StatusAtStartIsUnregistered()
        AppSettings.AllowEmptyValues = False
        Using licence As LicenseForm = RefreshStatus()
            Assert.AreEqual("UNREGISTERED", _main.ProgressLabel.Text)
            Assert.AreEqual("JALLATO NOT ACTIVATED", licence.StatusLabel.Text)
            Assert.IsTrue(AppSettings.AllowEmptyValues, "the unregistered state")
        End Using
    End Sub

    <Test, Timeout(60000)>
    Public Sub AKeyInTheLicenceFileIsRefused()
        File.WriteAllText(Path.Combine(_folder, "system_files", "depricated.dll"), "PO0129-4F2A-77C1-E0D3-9B51-ABCD")
        AppSettings.AllowEmptyValues = False
        Using licence As LicenseForm = RefreshStatus()
            Assert.AreEqual("UNREGISTERED", _main.ProgressLabel.Text)
            Assert.AreEqual("JALLATO NOT ACTIVATED", licence.StatusLabel.Text)
            Assert.IsTrue(AppSettings.AllowEmptyValues, "the unregistered state")
        End Using
    End Sub
End Class
