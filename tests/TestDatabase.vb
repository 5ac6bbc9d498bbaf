' Test helper: a fresh MariaDB database set up as the program sets up a MySQL data source; Drop removes it.
Friend Module TestDatabase

    Private Const Server As String = "server=127.0.0.1;port=3306;user id=schedule;password=schedule;"
    Private _name As String = ""
    Private _tab As Integer
    Private _oldSetting As String

    ' Creates a uniquely named database, points the selected tab's settings at it (ConfigValues(13) = "M" &
    ' connection string, modSQL's flags as MainForm.ApplyTabSettings sets them) and builds the schema with
    ' AppSettings.SyncCloudDatabase. Returns the database name.
    Public Function Create() As String
        Dim name As String = "t_" & Guid.NewGuid().ToString("N").Substring(0, 20)
        Execute("CREATE DATABASE " & name)
        _name = name
        _tab = AppSettings.GetSelectedTab()
        AppSettings.SelectTab(0)
        _oldSetting = AppSettings.ConfigValues(13)
        AppSettings.ConfigValues(13) = "M" & ConnectionString()
        JallaTo.modSQL.Using_SQL_Server = True
        JallaTo.modSQL.Using_MySQL_Server = True
        JallaTo.modSQL.bForceError = False
        CopySchemaFiles()
        AppSettings.SyncCloudDatabase()
        Return _name
    End Function

    ' Closes the program's connection, drops the database and puts the settings back.
    Public Sub Drop()
        JallaTo.modSQL.Close_Connections()
        MySql.Data.MySqlClient.MySqlConnection.ClearAllPools()
        If _name <> "" Then Execute("DROP DATABASE IF EXISTS " & _name)
        _name = ""
        AppSettings.ConfigValues(13) = _oldSetting
        AppSettings.SelectTab(_tab)
        JallaTo.modSQL.Using_SQL_Server = False
        JallaTo.modSQL.Using_MySQL_Server = False
    End Sub

    Public Function ConnectionString() As String
        Return Server & "database=" & _name & ";"
    End Function

    ' Runs a statement straight on the server (outside the program), e.g. to check what the program wrote.
    Public Function Execute(ByVal sql As String) As Object
        Using cn As New MySql.Data.MySqlClient.MySqlConnection(If(_name = "", Server, ConnectionString()))
            cn.Open()
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, cn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ' SyncCloudDatabase reads sql_upgrade.txt/sql_create.txt from Application.StartupPath; under dotnet test
    ' that is the test host's folder, so the copies that the build puts beside Tests.dll are placed there.
    Private Sub CopySchemaFiles()
        For Each name As String In {"sql_upgrade.txt", "sql_create.txt"}
            Dim source As String = Path.Combine(TestContext.CurrentContext.TestDirectory, name)
            Dim target As String = Path.Combine(Application.StartupPath, name)
            If Not File.Exists(target) OrElse File.ReadAllText(target) <> File.ReadAllText(source) Then
                File.Copy(source, target, True)
            End If
        Next
    End Sub

End Module
