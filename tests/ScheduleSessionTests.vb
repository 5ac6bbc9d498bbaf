' Log-in (J2): the password hash that the users editor stores (PermissionsForm) and the log-in compares
' (ScheduleSession.AppInfo). The log-in query itself and the user's rights columns are hidden text.
<TestFixture>
Public Class ScheduleSessionTests

    <Test>
    Public Sub PasswordHashIsBase64OfSha256OverUtf16AndKeepsCase()
        Dim session As New ScheduleSession
        Assert.AreEqual("gtYz6E1CGamsQq1uUMRtmbj+Zt0vSheF5PTnT64eN70=", session.Hash("Front desk 7"))
        Assert.AreEqual("9TzIMr1Vpkf1NGpYHvgBDa9GwuCKJlYeWALQO6MRqYk=", session.Hash("front desk 7"))
    End Sub

End Class
