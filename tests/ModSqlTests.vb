' modSQL against MariaDB through the program's own calls, on a MySQL data source as the program sets it up.
<TestFixture>
Public Class ModSqlTests

    <SetUp>
    Public Sub CreateDatabase()
        TestDatabase.Create()
    End Sub

    <TearDown>
    Public Sub DropDatabase()
        TestDatabase.Drop()
    End Sub

    <Test, Timeout(60000)>
    Public Sub RowsWrittenFromADataSetAreReadBackThroughBracketedNames()
        Dim ds As DataSet = JallaTo.modSQL.SQL_Read_DataSet("SELECT * FROM [Variables]", Nothing, False, False, False, False)
        ds.Tables(0).Rows.Add(7, "first")
        Assert.IsTrue(JallaTo.modSQL.SQL_Write_DataSet("Variables", "", Nothing, ds), "insert")

        ds = JallaTo.modSQL.SQL_Read_DataSet("SELECT [VariableID], [Value] FROM [Variables] WHERE [VariableID] = 7", Nothing, False, False, False, False)
        Assert.AreEqual("first", ds.Tables(0).Rows(0)("Value"))
        ds.Tables(0).Rows(0)("Value") = "second"
        Assert.IsTrue(JallaTo.modSQL.SQL_Write_DataSet("Variables", "", Nothing, ds), "update")

        Assert.AreEqual("second", TestDatabase.Execute("SELECT Value FROM Variables WHERE VariableID = 7"))
    End Sub

    <Test, Timeout(60000)>
    Public Sub QuotesAndBackslashesEscapedForMySqlReachTheTableUnchanged()
        Dim value As String = "O'Brien's desk \ C:\temp\"
        Assert.IsTrue(JallaTo.modSQL.SQL_Write_DataSet("", "INSERT INTO [Groups] ([ServerID], [Name]) VALUES ('desk', '" & AppSettings.AddSingleQuotes(value) & "')"))

        Dim ds As DataSet = JallaTo.modSQL.SQL_Read_DataSet("SELECT [Name] FROM [Groups] WHERE [ServerID] = 'desk'", Nothing, False, False, False, False)
        Assert.AreEqual(value, ds.Tables(0).Rows(0)(0))
    End Sub

    <Test, Timeout(60000)>
    Public Sub NextIdCountsOnFromCallToCall()
        Dim first As Integer = JallaTo.modSQL.SQL_Get_NextID(1, 0, 0)
        Assert.AreEqual(first + 1, JallaTo.modSQL.SQL_Get_NextID(3, 0, 0))
        Assert.AreEqual(first + 4, JallaTo.modSQL.SQL_Get_NextID(-1, 0, 0), "-1 only reads")
        JallaTo.modSQL.SQL_Get_NextID(0, 100, 0)
        Assert.AreEqual(100, JallaTo.modSQL.SQL_Get_NextID(1, 0, 0), "forced write")
        Assert.AreEqual(101, CInt(TestDatabase.Execute("SELECT networkactiveversion FROM networkadmin WHERE numberrow = 1")))
    End Sub

    <Test, Timeout(60000)>
    Public Sub BadStatementReadQuietlyReturnsNoTableAndTheNextReadWorks()
        Dim ds As DataSet
        Using guard As New ModalGuard
            ds = JallaTo.modSQL.SQL_Read_DataSet("SELECT * FROM no_such_table", Nothing, True, False, False, False)
            Assert.AreEqual("", guard.Report, "no dialog")
        End Using
        Assert.AreEqual(0, ds.Tables.Count)

        ds = JallaTo.modSQL.SQL_Read_DataSet("SELECT * FROM [networkadmin]", Nothing, True, False, False, False)
        Assert.AreEqual(2, ds.Tables(0).Rows.Count)
    End Sub
End Class
