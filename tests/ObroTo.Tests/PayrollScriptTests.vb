Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.TransactSql.ScriptDom

' Payroll (hoghogh): the tables of bazsazi_bank hold the columns that the payroll screens bind and
' that mohasebeh_hoghogh (bazsazi_hoghogh) reads.
Public Class PayrollScriptTests

    Private Class jadval_ha
        Inherits TSqlFragmentVisitor
        Public ReadOnly sotoon_ha As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        Public Overrides Sub Visit(node As CreateTableStatement)
            sotoon_ha(node.SchemaObjectName.BaseIdentifier.Value) =
                node.Definition.ColumnDefinitions.Select(Function(c) c.ColumnIdentifier.Value).ToList()
        End Sub
    End Class

    ' The script's batches (cut at lines reading GO), parsed.
    Private Shared Function batch_ha(name As String) As List(Of TSqlFragment)
        Dim text = New sharik_sql.sql_file().resors_file_to_string(name).Replace(vbCr, "")
        Dim list As New List(Of TSqlFragment)
        For Each batch In Regex.Split(text, "^GO$", RegexOptions.Multiline)
            Dim errors As IList(Of ParseError) = Nothing
            list.Add(New TSql160Parser(False).Parse(New IO.StringReader(batch), errors))
        Next
        Return list
    End Function

    Private Shared Function sotoon_ha() As Dictionary(Of String, List(Of String))
        Dim v As New jadval_ha
        For Each f In batch_ha("bazsazi_bank") : f.Accept(v) : Next
        Return v.sotoon_ha
    End Function

    <Fact>
    Public Sub setting_grids_bind_columns_of_their_tables_and_item_names_run_to_fifteen()
        Dim jadval = sotoon_ha()
        ' the screens take their column headers from ItemArray(1) .. ItemArray(15)
        Assert.Equal(Enumerable.Range(1, 15).Select(Function(i) "name_item" & i), jadval("hoghogh_item_hoghogh").Skip(1).Take(15))
        Dim src = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "001_ObroTo", "src"))
        Dim missing As New List(Of String)
        For Each pair In {({"itemhaye_ezafehkar", "hoghogh_itemhayeh_mashmol_ezafehkar"}),
                          ({"itemhayeh_kamel", "hoghogh_itemhaye_kamel"}), ({"tarif_noe_bimeh", "hoghogh_zarib_bimeh"})}
            For Each m As Match In Regex.Matches(File.ReadAllText(Path.Combine(src, pair(0) & ".xaml")), "FieldName=""(\w+)""")
                If Not jadval(pair(1)).Contains(m.Groups(1).Value) Then missing.Add(pair(0) & ": " & m.Groups(1).Value)
            Next
        Next
        Assert.True(missing.Count = 0, String.Join(", ", missing))
    End Sub

    ' The columns of every query over hoghogh_karkard in the payroll procedures.
    Private Class karkard_khandeh
        Inherits TSqlFragmentVisitor
        Public ReadOnly sotoon_ha As New List(Of String)
        Public Overrides Sub Visit(node As QuerySpecification)
            If node.FromClause Is Nothing OrElse Not node.FromClause.TableReferences.OfType(Of NamedTableReference)().
                Any(Function(t) t.SchemaObject.BaseIdentifier.Value = "hoghogh_karkard") Then Return
            Dim c As New sotoon_khandeh
            node.Accept(c)
            sotoon_ha.AddRange(c.sotoon_ha)
        End Sub
    End Class

    Private Class sotoon_khandeh
        Inherits TSqlFragmentVisitor
        Public ReadOnly sotoon_ha As New List(Of String)
        Public Overrides Sub Visit(node As ColumnReferenceExpression)
            If node.MultiPartIdentifier IsNot Nothing Then sotoon_ha.Add(node.MultiPartIdentifier.Identifiers.Last().Value)
        End Sub
    End Class

    <Fact>
    Public Sub attendance_columns_read_by_the_monthly_payroll_are_in_hoghogh_karkard()
        Dim karkard = sotoon_ha()("hoghogh_karkard")
        Dim v As New karkard_khandeh
        For Each f In batch_ha("bazsazi_hoghogh") : f.Accept(v) : Next
        Assert.Contains("saat_ezafehkari", v.sotoon_ha)
        Assert.Empty(v.sotoon_ha.Where(Function(c) Not karkard.Contains(c)))
    End Sub

End Class
