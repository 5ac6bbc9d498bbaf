' The text and number rules of AppSettings that the schedule, search and filter code build on.
<TestFixture>
Public Class AppSettingsTests

    <Test>
    Public Sub DayNumbersAndMinutesConvertBothWays()
        Dim evening As Date = #12/14/2026 11:50:00 PM#
        Assert.AreEqual(46370, AppSettings.ToDayNumber(evening), "the day, not rounded up")
        Assert.AreEqual(#12/14/2026#, AppSettings.DateFromNumber(46370.99))
        Assert.AreEqual(1430, AppSettings.MinutesFromMidnight(evening))
        Assert.AreEqual("23:50", AppSettings.MinutesToTime(1430))
        Assert.AreEqual("08:05", AppSettings.MinutesToTime(485))
    End Sub

    <Test>
    Public Sub SingleQuotesAreDoubledAndBackslashesOnlyForMySql()
        Dim wasMySql As Boolean = JallaTo.modSQL.Using_MySQL_Server
        Try
            JallaTo.modSQL.Using_MySQL_Server = False
            Assert.AreEqual("O''Brien \ x", AppSettings.AddSingleQuotes("O'Brien \ x"))
            Assert.AreEqual("", AppSettings.AddSingleQuotes(Nothing))
            JallaTo.modSQL.Using_MySQL_Server = True
            Assert.AreEqual("O''Brien \\ x", AppSettings.AddSingleQuotes("O'Brien \ x"))
        Finally
            JallaTo.modSQL.Using_MySQL_Server = wasMySql
        End Try
    End Sub

    <Test>
    Public Sub JoinColumnValuesQuotesTheNumericIdsOfRows()
        Dim table As New DataTable
        table.Columns.Add("ID", GetType(Object))
        table.Rows.Add(3)
        table.Rows.Add("x")
        table.Rows.Add(DBNull.Value)
        table.Rows.Add("12")
        Assert.AreEqual("'3','12',''", AppSettings.JoinColumnValues(table.Select(), "ID"))
        Assert.AreEqual("'3','12'", AppSettings.JoinColumnValues(table.Select(), "ID", "", True))
        Assert.AreEqual("''", AppSettings.JoinColumnValues(Nothing, Nothing))
    End Sub

    <Test>
    Public Sub JoinColumnValuesTakesIdsFromAFilterListCuttingAtTheUnderscore()
        Assert.AreEqual("'5','7',''", AppSettings.JoinColumnValues(Nothing, Nothing, "5,abc,7_2"))
        Assert.AreEqual("'5','7'", AppSettings.JoinColumnValues(Nothing, Nothing, "5,abc,7_2", True))
    End Sub

    ' Its SQL, field names and separators are hidden (empty) texts, so it stops at its first Replace(""):
    ' what runs is its error path, which hands the error back as text (no data source is read).
    <Test>
    Public Sub BuildGroupListHandsAnErrorBackAsTextAndClearsTheIdList()
        Dim ids As String = "3,4"
        JallaTo.modSQL.bForceError = True
        Try
            Dim result As String = AppSettings.BuildGroupList(ids, "", "")
            StringAssert.Contains("zero length", result)
            Assert.AreEqual("", ids, "no group was used")
        Finally
            JallaTo.modSQL.bForceError = False
        End Try
    End Sub
End Class
