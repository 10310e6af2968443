Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports Microsoft.SqlServer.TransactSql.ScriptDom

' A grid or combo box that a screen fills with "select [...,] * from dbo.<function or view>(...)"
' shows and reads only columns that the function returns: the FieldName, DisplayMember(Path) and
' ValueMember/SelectedValuePath of its view (matched as WPF does, with case, in every fill of the
' control) and the code's GetCellValue / CurrentItem reads and jam_grid_control sums (a DataRowView,
' without case, in one of its fills). Controls that some fill loads otherwise (not emptied) are left out.
Public Class FunctionColumnsTests

    ' Left as they are: form_sakht_javaher's grid_joz keeps the first commit's ring-making columns,
    ' and pardakht_form's row colours test a column "zero"; neither names a value that a table holds.
    Private Shared ReadOnly bedon_sotoon As String() = (From c In {"kasri_gerad_mashin", "kasri_gerad_double", "kod_javaher_double",
        "model", "kharid_pesar", "kharid_double", "standard_kharid_double", "ashkhas_forosh_avalieh_pesar",
        "ghotr_pesar_gerad_mashin_double", "depth_kol_gerad_mashin_double", "kharid_sang", "ghotr_sang", "tadad_sang_investigation",
        "name_sang", "vazn_sang", "name_ojrat", "kharid_mordeh", "ending"} Select "form_sakht_javaher.grid_joz." & c).
        Concat({"pardakht_form.grid.zero"}).ToArray()

    ' Columns of every table, view and table-valued function of the scripts.
    Private Shared Function Sotoonha(root As String) As Dictionary(Of String, List(Of String))
        Dim natijeh As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        Dim setareh As New List(Of Tuple(Of String, List(Of String), String))
        For Each f In Directory.GetFiles(Path.Combine(root, "002_shariksql", "src", "Resources"), "*.sql")
            For Each batch In Regex.Split(File.ReadAllText(f), "^\s*GO\s*$", RegexOptions.Multiline)
                Dim m = Regex.Match(batch, "EXEC\s*\(\s*N'(\s*CREATE\s+VIEW.*)'\s*\)", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                If m.Success Then batch = m.Groups(1).Value.Replace("''", "'")
                Dim errors As IList(Of ParseError) = Nothing
                Dim tree = CType(New TSql160Parser(False).Parse(New StringReader(batch), errors), TSqlScript)
                For Each st In tree.Batches.SelectMany(Function(b) b.Statements)
                    Dim nam As String = Nothing, query As QueryExpression = Nothing
                    Dim sotoon As New List(Of String)
                    If TypeOf st Is CreateTableStatement Then
                        Dim t = CType(st, CreateTableStatement)
                        nam = t.SchemaObjectName.BaseIdentifier.Value
                        sotoon.AddRange(t.Definition.ColumnDefinitions.Select(Function(c) c.ColumnIdentifier.Value))
                    ElseIf TypeOf st Is CreateViewStatement Then
                        nam = CType(st, CreateViewStatement).SchemaObjectName.BaseIdentifier.Value
                        query = CType(st, CreateViewStatement).SelectStatement.QueryExpression
                    ElseIf TypeOf st Is CreateFunctionStatement Then
                        Dim fn = CType(st, CreateFunctionStatement)
                        nam = fn.Name.BaseIdentifier.Value
                        If TypeOf fn.ReturnType Is SelectFunctionReturnType Then
                            query = CType(fn.ReturnType, SelectFunctionReturnType).SelectStatement.QueryExpression
                        ElseIf TypeOf fn.ReturnType Is TableValuedFunctionReturnType Then
                            sotoon.AddRange(CType(fn.ReturnType, TableValuedFunctionReturnType).DeclareTableVariableBody.Definition.ColumnDefinitions.Select(Function(c) c.ColumnIdentifier.Value))
                        Else
                            Continue For
                        End If
                    Else
                        Continue For
                    End If
                    While query IsNot Nothing AndAlso Not TypeOf query Is QuerySpecification
                        query = If(TypeOf query Is BinaryQueryExpression, CType(query, BinaryQueryExpression).FirstQueryExpression,
                                   TryCast(query, QueryParenthesisExpression)?.QueryExpression)
                    End While
                    Dim az As String = Nothing
                    If query IsNot Nothing Then
                        Dim q = CType(query, QuerySpecification)
                        For Each e In q.SelectElements
                            If TypeOf e Is SelectStarExpression Then
                                Dim r As TableReference = Nothing
                                If q.FromClause IsNot Nothing AndAlso q.FromClause.TableReferences.Count = 1 Then r = q.FromClause.TableReferences(0)
                                If TypeOf r Is SchemaObjectFunctionTableReference Then az = CType(r, SchemaObjectFunctionTableReference).SchemaObject.BaseIdentifier.Value
                                If TypeOf r Is NamedTableReference Then az = CType(r, NamedTableReference).SchemaObject.BaseIdentifier.Value
                                If az Is Nothing Then az = "?"
                            Else
                                Dim s = CType(e, SelectScalarExpression)
                                If s.ColumnName IsNot Nothing Then
                                    sotoon.Add(s.ColumnName.Value)
                                ElseIf TypeOf s.Expression Is ColumnReferenceExpression Then
                                    sotoon.Add(CType(s.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value)
                                End If
                            End If
                        Next
                    End If
                    If az Is Nothing Then natijeh(nam) = sotoon Else setareh.Add(Tuple.Create(nam, sotoon, az))
                Next
            Next
        Next
        ' "select *" takes the columns of its source (a function over a function after it)
        For Each s In setareh.Concat(setareh)
            If natijeh.ContainsKey(s.Item3) Then natijeh(s.Item1) = s.Item2.Concat(natijeh(s.Item3)).ToList()
        Next
        Return natijeh
    End Function

    ' The SQL of a VB string expression: its literals, each value between them a "?".
    Private Shared Function MatnSql(ebarat As String) As String
        Dim sb As New Text.StringBuilder
        For Each m As Match In Regex.Matches(ebarat, """((?:[^""]|"""")*)""|[^""&\s_]+")
            sb.Append(If(m.Groups(1).Success, m.Groups(1).Value.Replace("""""", """"), "?"))
        Next
        Return sb.ToString()
    End Function

    <Fact>
    Public Sub grids_and_combos_read_only_the_columns_of_their_function()
        Dim root = XamlResourceTests.RepoRoot()
        Dim src = Path.Combine(root, "001_ObroTo", "src")
        Dim sotoon = Sotoonha(root)
        ' class -> control -> function and the extra columns of its select, Nothing for another fill
        Dim por As New Dictionary(Of String, Dictionary(Of String, List(Of Tuple(Of String, String))))(StringComparer.OrdinalIgnoreCase)
        Dim khandan As New List(Of Tuple(Of String, String, String, Boolean, String))  ' class, control, column, with case, where
        For Each f In Directory.GetFiles(src, "*.vb", SearchOption.AllDirectories)
            Dim matn = File.ReadAllText(f)
            Dim c = Regex.Match(matn, "^\s*(?:Partial\s+)?(?:Public\s+)?Class\s+(\w+)", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            If Not c.Success Then Continue For
            Dim kelas = c.Groups(1).Value
            If Not por.ContainsKey(kelas) Then por(kelas) = New Dictionary(Of String, List(Of Tuple(Of String, String)))(StringComparer.OrdinalIgnoreCase)
            ' one statement per logical line (continued after _, &, a comma, "(" or "=")
            For Each khat In Regex.Split(Regex.Replace(matn, "(\s_|[&,(=])[ \t]*\r?\n\s*|\r?\n\s*(?=&)", "$1 "), "\r?\n")
                Dim fill = Regex.Match(khat, "(?:Me\.)?(\w+)\.ItemsSource\s*=\s*(.*)$")
                If fill.Success AndAlso Not Regex.IsMatch(fill.Groups(2).Value, "^\s*(Nothing|"""")") Then
                    Dim sql = Regex.Match(fill.Groups(2).Value, "^(?:takdata_execute_table\.)?databasetable\((.*)\)(?:\.DefaultView)?\s*$", RegexOptions.IgnoreCase)
                    Dim az = If(sql.Success, Regex.Match(MatnSql(sql.Groups(1).Value), "^\s*select\s+((?:(?!\bfrom\b).)*?)\*\s*from\s+(?:\[?dbo\]?\.)?\[?(\w+)\]?(?![\w.])(?!.*\b(?:join|apply)\b)", RegexOptions.IgnoreCase Or RegexOptions.Singleline), Match.Empty)
                    If Not por(kelas).ContainsKey(fill.Groups(1).Value) Then por(kelas)(fill.Groups(1).Value) = New List(Of Tuple(Of String, String))
                    por(kelas)(fill.Groups(1).Value).Add(If(az.Success, Tuple.Create(az.Groups(2).Value, az.Groups(1).Value), Nothing))
                End If
                For Each r As Match In Regex.Matches(khat, "(?:Me\.)?(?<g>\w+)\.(?:[GS]etCellValue\([^,]*,\s*|CurrentItem\(\s*)""(?<c>\w+)""|" &
                                                     "jam_grid_control\((?<g>\w+),\s*""(?<c>\w+)""|(?:CType|DirectCast)\(\s*(?:Me\.)?(?<g>\w+)\.CurrentItem\s*,\s*(?:System\.Data\.)?DataRowView\)\)?\s*(?:(?:\.Item)?\(\s*""(?<c>\w+)""|!(?<c>\w+))")
                    khandan.Add(Tuple.Create(kelas, r.Groups("g").Value, r.Groups("c").Value, False, Path.GetFileName(f)))
                Next
            Next
        Next
        Dim x As XNamespace = "http://schemas.microsoft.com/winfx/2006/xaml"
        For Each f In Directory.GetFiles(src, "*.xaml", SearchOption.AllDirectories)
            Dim doc = XDocument.Load(f)
            Dim kelas = If(CStr(doc.Root.Attribute(x + "Class")), Path.GetFileName(f).Split("."c)(0)).Split("."c).Last()
            For Each e In doc.Descendants().Where(Function(d) d.Attribute(x + "Name") IsNot Nothing)
                For Each d In Zir(e)
                    For Each a In d.Attributes().Where(Function(t) {"FieldName", "DisplayMemberPath", "SelectedValuePath", "DisplayMember", "ValueMember"}.Contains(t.Name.LocalName))
                        khandan.Add(Tuple.Create(kelas, CStr(e.Attribute(x + "Name")), a.Value, True, Path.GetFileName(f)))
                    Next
                Next
            Next
        Next
        Dim khata As New List(Of String)
        For Each k In khandan
            If Not por.ContainsKey(k.Item1) OrElse Not por(k.Item1).ContainsKey(k.Item2) Then Continue For
            Dim manba = por(k.Item1)(k.Item2)
            If manba.Any(Function(m) m Is Nothing OrElse Not sotoon.ContainsKey(m.Item1)) Then Continue For
            If bedon_sotoon.Contains(k.Item1 & "." & k.Item2 & "." & k.Item3) Then Continue For
            Dim dar As Func(Of Tuple(Of String, String), Boolean) = Function(m) sotoon(m.Item1).Concat(Regex.Matches(m.Item2, "\bas\s+\[?(\w+)", RegexOptions.IgnoreCase).Cast(Of Match)().Select(Function(a) a.Groups(1).Value)).
                                     Any(Function(s) String.Equals(s, k.Item3, If(k.Item4, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)))
            ' a view's path shows its column after every fill; the code reads in the mode of one of them
            Dim hast = If(k.Item4, manba.All(dar), manba.Any(dar))
            If Not hast Then khata.Add(k.Item5 & ": " & k.Item2 & "." & k.Item3 & " <- " & String.Join(", ", manba.Select(Function(m) m.Item1).Distinct()))
        Next
        Assert.True(khata.Count = 0, String.Join(vbLf, khata.Distinct()))
    End Sub

    ' An element and what lies under it, short of the editors, templates and grids that have rows of their own.
    Private Shared Iterator Function Zir(e As XElement) As IEnumerable(Of XElement)
        Yield e
        For Each c In e.Elements()
            Dim n = c.Name.LocalName
            If n.EndsWith("EditSettings") OrElse n.EndsWith("Template") OrElse n = "GridControl" OrElse n.EndsWith("ComboBox") Then Continue For
            For Each d In Zir(c)
                Yield d
            Next
        Next
    End Function

End Class
