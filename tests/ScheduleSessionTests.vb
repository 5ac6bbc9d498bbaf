' Log-in (J2): the password hash that the users editor stores (PermissionsForm) and the log-in compares
' (ScheduleSession.AppInfo). The log-in query itself and the user's rights columns are hidden text.
<TestFixture>
Public Class ScheduleSessionTests
    Inherits ProgramTextFiles

    <Test>
    Public Sub PasswordHashIsBase64OfSha256OverUtf16AndKeepsCase()
        Dim session As New ScheduleSession
        Assert.AreEqual("gtYz6E1CGamsQq1uUMRtmbj+Zt0vSheF5PTnT64eN70=", session.Hash("Front desk 7"))
        Assert.AreEqual("9TzIMr1Vpkf1NGpYHvgBDa9GwuCKJlYeWALQO6MRqYk=", session.Hash("front desk 7"))
    End Sub

    ' In the users editor, the rights below the administrator box stay off while it is unchecked.
    <Test, Timeout(60000)>
    Public Sub RightsStayOffWhileTheAdministratorBoxIsUnchecked()
        Using guard As New ModalGuard, editor As New PermissionsForm
            editor.AdminCheckBox.Checked = True
            editor.AdminCheckBox.Checked = False
            Assert.IsFalse(editor.AllowViewCheck.Enabled)
            Assert.IsFalse(editor.CanEditCheck.Enabled)
        End Using
    End Sub

End Class
