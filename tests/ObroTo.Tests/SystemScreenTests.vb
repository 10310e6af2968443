Imports System.Text.RegularExpressions

' The system jobs of the services screen and the access rights behind every screen.
Public Class SystemScreenTests

    ' view_form_select asks dasrasi_user about each screen it opens, and dasrasi_user refuses a name
    ' without a dastrasi_new row (which the access screen cannot add): insert_First_record seeds one
    ' for every screen name, except those that view_form_select checks under another right or skips
    ' before the check, and the main menu, which always opens.
    <Fact>
    Public Sub every_screen_that_view_form_select_checks_has_a_seeded_access_row()
        Dim code = File.ReadAllText(Path.Combine(XamlResourceTests.RepoRoot(), "001_ObroTo", "src", "Sharik_MainWindows.view_form_select.xaml.vb"))
        Dim start = code.IndexOf("Private Sub view_form_select(")
        Dim check = code.IndexOf("dasrasi_user.dasrasi_user_form_loaded(name_dasrasi)", start)
        Dim body = code.Substring(start, code.IndexOf("End Sub", check) - start)
        Dim not_own As New HashSet(Of String)(Regex.Matches(code.Substring(start, check - start), "name_form = ""([^""]+)""").
                                              Cast(Of Match).Select(Function(m) m.Groups(1).Value)) From {"منوی اصلی"}

        Dim script = New sharik_sql.sql_file().resors_file_to_string("bazsazi_bank_jadid_1")
        Dim f = script.IndexOf("INSERT INTO @f")
        Dim seeded As New HashSet(Of String)(Regex.Matches(script.Substring(f, script.IndexOf("INSERT INTO dbo.dastrasi_new", f) - f), "\(N'([^']+)', [01]\)").
                                             Cast(Of Match).Select(Function(m) m.Groups(1).Value))

        Dim missing = Regex.Matches(body, "Case Is = \(""([^""]+)""\)").Cast(Of Match).Select(Function(m) m.Groups(1).Value).
            Where(Function(n) Not not_own.Contains(n) AndAlso Not seeded.Contains(n)).ToList()
        Assert.True(missing.Count = 0, "No access row: " & String.Join(", ", missing))
    End Sub

End Class
