Imports System.Text.RegularExpressions

' Every picture and pack URI that a view names must have its file in the source tree, or the view
' fails when it opens. Names are matched without regard to case, as Windows (and WPF's resource
' names) do.
Public Class XamlResourceTests

    Private Shared ReadOnly ImagePath As New Regex("=""([^""{}]*\.(?:png|jpe?g|ico|gif|bmp))""", RegexOptions.IgnoreCase)
    Private Shared ReadOnly PackUri As New Regex("=""((?:pack://application:,,,)?/[^""{};/]+;component/[^""{}]*)""", RegexOptions.IgnoreCase)
    Private Shared ReadOnly Component As New Regex("^(?:pack://application:,,,)?/([^/;]+);component/(.*)$", RegexOptions.IgnoreCase)

    Friend Shared Function RepoRoot() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        While d IsNot Nothing AndAlso Not File.Exists(Path.Combine(d, "ObroTo.sln"))
            d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return d
    End Function

    ' Follows the path one name at a time; a name matches every entry equal to it without regard to case.
    Private Shared Function FileExists(baseDir As String, relative As String, top As String) As Boolean
        Dim parts = relative.Replace("\"c, "/"c).Split("/"c).Where(Function(p) p <> "" AndAlso p <> ".").ToList()
        Return Walk(baseDir, parts, 0, top)
    End Function

    Private Shared Function Walk(dir As String, parts As List(Of String), i As Integer, top As String) As Boolean
        If i = parts.Count Then Return False
        If parts(i) = ".." Then
            Dim up = If(String.Equals(dir, top, StringComparison.OrdinalIgnoreCase), dir, Path.GetDirectoryName(dir))
            Return Walk(up, parts, i + 1, top)
        End If
        If Not Directory.Exists(dir) Then Return False
        For Each entry In Directory.GetFileSystemEntries(dir)
            If Not String.Equals(Path.GetFileName(entry), parts(i), StringComparison.OrdinalIgnoreCase) Then Continue For
            If i = parts.Count - 1 Then
                If File.Exists(entry) Then Return True
            ElseIf Walk(entry, parts, i + 1, top) Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Shared Function ProjectDirs(root As String) As Dictionary(Of String, List(Of String))
        Dim map As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        For Each proj In Directory.GetFiles(root, "*.vbproj", SearchOption.AllDirectories)
            Dim m = Regex.Match(File.ReadAllText(proj), "<AssemblyName>([^<]+)</AssemblyName>")
            Dim name = If(m.Success, m.Groups(1).Value, Path.GetFileNameWithoutExtension(proj))
            If Not map.ContainsKey(name) Then map(name) = New List(Of String)
            ' The project folder and its case twins (Windows sees them as one folder).
            Dim parent = Path.GetDirectoryName(Path.GetDirectoryName(proj))
            For Each d In Directory.GetDirectories(parent)
                If String.Equals(Path.GetFileName(d), Path.GetFileName(Path.GetDirectoryName(proj)), StringComparison.OrdinalIgnoreCase) Then map(name).Add(d)
            Next
        Next
        Return map
    End Function

    <Fact>
    Public Sub every_picture_and_pack_uri_in_the_views_has_its_file()
        Dim root = RepoRoot()
        Assert.NotNull(root)
        Dim src = Path.Combine(root, "001_ObroTo", "src")
        Dim projects = ProjectDirs(root)
        Dim missing As New List(Of String)
        For Each view_file In Directory.GetFiles(src, "*.xaml", SearchOption.AllDirectories)
            Dim rel = view_file.Substring(src.Length + 1)
            If rel.StartsWith("obj" & Path.DirectorySeparatorChar) OrElse rel.StartsWith("bin" & Path.DirectorySeparatorChar) Then Continue For
            Dim text = File.ReadAllText(view_file)
            Dim names As New HashSet(Of String)
            For Each m As Match In ImagePath.Matches(text) : names.Add(m.Groups(1).Value.Trim()) : Next
            For Each m As Match In PackUri.Matches(text) : names.Add(m.Groups(1).Value.Trim()) : Next
            For Each name In names
                If Regex.IsMatch(name, "^(https?:|file:|[a-zA-Z]:\\)") Then Continue For
                Dim uri = Regex.Replace(name, "^pack://application:,,,", "", RegexOptions.IgnoreCase)
                Dim found As Boolean
                Dim c = Component.Match(uri)
                If c.Success Then
                    found = projects.ContainsKey(c.Groups(1).Value) AndAlso
                        projects(c.Groups(1).Value).Any(Function(d) FileExists(d, c.Groups(2).Value, d))
                ElseIf uri.StartsWith("/") Then
                    found = FileExists(src, uri, src)
                Else
                    found = FileExists(Path.GetDirectoryName(view_file), uri, src)
                End If
                If Not found Then missing.Add(rel & ": " & name)
            Next
        Next
        Assert.True(missing.Count = 0, "Missing files:" & Environment.NewLine & String.Join(Environment.NewLine, missing))
    End Sub

End Class
