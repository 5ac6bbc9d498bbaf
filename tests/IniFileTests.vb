' The INI file the program keeps its settings in: read back what was written,
' the default for a missing key, and the NULL/EMPTY markers.
<TestFixture>
Public Class IniFileTests

    Private _path As String

    <SetUp>
    Public Sub CreateFile()
        _path = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".ini")
    End Sub

    <TearDown>
    Public Sub DeleteFile()
        If File.Exists(_path) Then File.Delete(_path)
    End Sub

    <Test>
    Public Sub WrittenValuesReadBackAndMissingKeysGiveTheDefault()
        Dim ini As New IniFile(_path)
        ini.WriteString("General", "Name", "Front desk")
        ini.WriteInt("General", "Days", 14)
        ini.WriteBool("Other", "Hide", True)
        ini.WriteString("General", "Name", "Back office")

        Dim again As New IniFile(_path)
        Assert.AreEqual("Back office", again.ReadString("General", "Name", "x"))
        Assert.AreEqual(14, again.ReadInt("General", "Days", 0))
        Assert.IsTrue(again.ReadBool("Other", "Hide", False))
        Assert.AreEqual("fallback", again.ReadString("General", "Missing", "fallback"))
        Assert.AreEqual("fallback", again.ReadString("Nowhere", "Name", "fallback"))
        Assert.AreEqual(7, again.ReadInt("Other", "Missing", 7))
    End Sub

    <Test>
    Public Sub NullAndEmptyMarkersAreReadAsNothingAndEmpty()
        File.WriteAllText(_path, "[S]" & vbCrLf & "A=NULL" & vbCrLf & "B=empty" & vbCrLf)
        Dim ini As New IniFile(_path)
        Assert.IsNull(ini.ReadString("S", "A", "d"))
        Assert.AreEqual("", ini.ReadString("S", "B", "d"))
    End Sub
End Class
