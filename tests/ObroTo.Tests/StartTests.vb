' After the login the session runs under the user's own SQL login (made by sql_user_add), so that
' dbo.sal_jari_user() finds the user's working year: conent_user_to_data swaps the user into the
' connection that test_database builds from DataModel\server.txt with the shared login's tokens.
Public Class StartTests

    <Fact>
    Public Sub login_puts_the_user_into_the_shared_connection()
        Dim old As String = ObroTo.Module_conection.ConnectionString
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(dir, "DataModel"))
        File.WriteAllText(Path.Combine(dir, "DataModel", "server.txt"), "Data Source=.\SQLEXPRESS;Initial Catalog=ObroTo;User Id=username;Password=userpass")
        Try
            ' The text test_database.testdatabase reads from server.txt and publishes.
            ObroTo.Module_conection.ConnectionString = Replace(Replace(File.ReadAllText(Path.Combine(dir, "DataModel", "server.txt")), "userpass", "DB_PASSWORD_PLACEHOLDER"), "username", "lanvatro")
            ObroTo.module_ramz.conent_user_to_data("7", "ramz-7")
            Dim csb As New System.Data.SqlClient.SqlConnectionStringBuilder(ObroTo.Module_conection.ConnectionString)
            Assert.Equal("7", csb.UserID)
            Assert.Equal("ramz-7", csb.Password)
            Assert.Equal("ObroTo", csb.InitialCatalog)
            Assert.Equal(".\SQLEXPRESS", csb.DataSource)
        Finally
            ObroTo.Module_conection.ConnectionString = old
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
