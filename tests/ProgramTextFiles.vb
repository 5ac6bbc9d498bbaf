' Base of the fixtures whose forms set captions: the captions come from the program's text files
' (AppSettings.LoadTexts, read once per run from AppSettings.SourceFolder); on a fresh machine they are
' missing and the first caption shows a message box, so empty ones are put where it reads them and
' removed afterwards.
Public MustInherit Class ProgramTextFiles

    Private ReadOnly _created As New List(Of String)

    <OneTimeSetUp>
    Public Sub CreateTextFiles()
        For Each name As String In {"Hole.CFG", "Holebatch.CFG", "HOLEWORK.DAT", "Apptips.DAT", "word.CFG"}
            Dim target As String = AppSettings.SourceFolder & name
            If Not File.Exists(target) Then
                File.WriteAllText(target, "")
                _created.Add(target)
            End If
        Next
    End Sub

    <OneTimeTearDown>
    Public Sub DeleteTextFiles()
        _created.ForEach(AddressOf File.Delete)
    End Sub

    ' Shows the form, runs the action and closes the form, failing on any message box it opens.
    Protected Shared Sub Use(ByVal form As Form, ByVal action As Action)
        Using guard As New ModalGuard
            form.Show()
            action()
            form.Close()
            form.Dispose()
            Assert.AreEqual("", guard.Report, "a message box opened")
        End Using
    End Sub
End Class
