' test_database.testdatabase builds the connection from server_dir()\DataModel\server.txt. With the
' file present every path opens a SQL Server connection (test_data, then master), and without a
' server the string it built with the username/userpass tokens filled in is cleared again at the
' end; so only the start without server.txt runs here: it sets the defaults and no connection.
' These tests and IniFileTests change the process's current folder (ChDir): they must not run at
' the same time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class TestDatabaseTests

    Private Shared Sub in_temp_dir(ByVal work As Action(Of String))
        Dim old As String = CurDir()
        Dim old_connection As String = ObroTo.Module_conection.ConnectionString
        Dim old_forder As String = ObroTo.serverdir.forderadress
        Dim old_server As String = ObroTo.serverdir.server_sql
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(dir, "DataModel"))
        Try
            ChDir(dir)
            work(dir)
        Finally
            ChDir(old)
            ObroTo.Module_conection.ConnectionString = old_connection
            ObroTo.serverdir.forderadress = old_forder
            ObroTo.serverdir.server_sql = old_server
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub without_server_txt_no_connection_is_set()
        in_temp_dir(Sub(d)
                        ObroTo.Module_conection.ConnectionString = "Data Source=earlier"
                        ObroTo.serverdir.forderadress = "elsewhere"
                        ObroTo.serverdir.server_sql = "elsewhere"
                        ObroTo.test_database.testdatabase()
                        Assert.Equal("Data Source=earlier", ObroTo.Module_conection.ConnectionString)
                        Assert.Equal(".\SQLEXPRESS", ObroTo.serverdir.server_sql)
                        Assert.Equal(CurDir(), ObroTo.serverdir.forderadress)
                        Assert.Equal(CurDir(), ObroTo.serverdir.server_dir())
                        Assert.False(File.Exists(Path.Combine(d, "DataModel", "server.txt")))
                    End Sub)
    End Sub

End Class
