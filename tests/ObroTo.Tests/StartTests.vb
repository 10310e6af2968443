Imports System.Text.RegularExpressions

' After the login the session runs under the user's own SQL login (made by sql_user_add), so that
' dbo.sal_jari_user() finds the user's working year: conent_user_to_data swaps the user into the
' connection that test_database builds from DataModel\server.txt with the shared login's tokens.
' On a new database the user is the manager 1002 that insert_First_record seeds and login_to_data
' gives an SQL login: an empty password box passes Login's check of the seeded acc_user_pass as
' the password of that SQL login, which then goes into the connection.
Public Class StartTests

    <Fact>
    Public Sub seeded_manager_logs_in_with_the_password_of_its_sql_login()
        Dim old As String = ObroTo.Module_conection.ConnectionString
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(dir, "DataModel"))
        File.WriteAllText(Path.Combine(dir, "DataModel", "server.txt"), "Data Source=.\SQLEXPRESS;Initial Catalog=ObroTo;User Id=username;Password=userpass")
        Try
            ' The text test_database.testdatabase reads from server.txt and publishes.
            ObroTo.Module_conection.ConnectionString = Replace(Replace(File.ReadAllText(Path.Combine(dir, "DataModel", "server.txt")), "userpass", "DB_PASSWORD_PLACEHOLDER"), "username", "lanvatro")
            Dim seed = Regex.Match(New sharik_sql.sql_file().resors_file_to_string("bazsazi_bank_jadid_1"), "VALUES \(1002, N'[^']*', N'([^']*)'").Groups(1).Value
            Dim ramz As String = ""
            Assert.True(ObroTo.module_ramz.ramz_dorost(seed, ramz))
            ObroTo.module_ramz.conent_user_to_data("1002", ramz)
            Dim csb As New System.Data.SqlClient.SqlConnectionStringBuilder(ObroTo.Module_conection.ConnectionString)
            Dim code = File.ReadAllText(Path.Combine(XamlResourceTests.RepoRoot(), "001_ObroTo", "src", "login_to_data.xaml.vb"))
            Assert.Equal("1002", csb.UserID)
            Assert.Equal(Regex.Match(code, "ALTER LOGIN \[1002\] WITH PASSWORD='([^']*)'").Groups(1).Value, csb.Password)
            Assert.Equal("ObroTo", csb.InitialCatalog)
            Assert.Equal(".\SQLEXPRESS", csb.DataSource)
        Finally
            ObroTo.Module_conection.ConnectionString = old
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
