Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.TransactSql.ScriptDom

' The customer orders list (dbo.sefareshat, bazsazi_bank11), which sefareshat's screen updates and
' deletes by id, and the transfer vouchers of enteghal_bank_va_sandogh (bazsazi_bank12), which
' daryaft_sayer lists and deletes by their modir_id.
Public Class SefareshEnteghalTests

    Private Class hameh(Of T As TSqlFragment)
        Inherits TSqlFragmentVisitor
        Public ReadOnly list As New List(Of T)
        Public Overrides Sub Visit(node As TSqlFragment)
            If TypeOf node Is T Then list.Add(DirectCast(node, T))
        End Sub
    End Class

    ' The parts of type T of the function or procedure nam in the script.
    Friend Shared Function ajza(Of T As TSqlFragment)(script As String, nam As String) As List(Of T)
        Dim v As New hameh(Of T)
        For Each batch In Regex.Split(New sharik_sql.sql_file().resors_file_to_string(script).Replace(vbCr, ""), "^GO$", RegexOptions.Multiline)
            Dim errors As IList(Of ParseError) = Nothing
            Dim tree = CType(New TSql160Parser(False).Parse(New StringReader(batch), errors), TSqlScript)
            For Each st In tree.Batches.SelectMany(Function(b) b.Statements)
                Dim f = TryCast(st, CreateFunctionStatement), p = TryCast(st, CreateProcedureStatement)
                If If(f?.Name, p?.ProcedureReference.Name)?.BaseIdentifier.Value = nam Then st.Accept(v)
            Next
        Next
        Return v.list
    End Function

    <Fact>
    Public Sub orders_list_every_sefaresh_row_by_its_own_id()
        Assert.All(ajza(Of QualifiedJoin)("bazsazi_bank11", "sefareshat"), Sub(j) Assert.Equal(QualifiedJoinType.LeftOuter, j.QualifiedJoinType))
        Dim s = ajza(Of NamedTableReference)("bazsazi_bank11", "sefareshat").Single(Function(t) t.SchemaObject.BaseIdentifier.Value = "sefaresh")
        ' the column "id" of the list is the order's own id
        Dim id = ajza(Of SelectScalarExpression)("bazsazi_bank11", "sefareshat").
            First(Function(e) If(e.ColumnName?.Value, TryCast(e.Expression, ColumnReferenceExpression)?.MultiPartIdentifier.Identifiers.Last().Value) = "id")
        Assert.Equal(s.Alias.Value & ".id", String.Join(".", CType(id.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Select(Function(x) x.Value)))
    End Sub

    <Fact>
    Public Sub transfer_voucher_lines_keep_the_user_as_modir_id()
        Dim ins = ajza(Of InsertSpecification)("bazsazi_bank12", "enteghal_bank_va_sandogh").Single()
        Dim i = ins.Columns.Select(Function(c) c.MultiPartIdentifier.Identifiers.Last().Value).ToList().IndexOf("modir_id")
        Assert.All(CType(ins.InsertSource, ValuesInsertSource).RowValues, Sub(r) Assert.Equal("@id_user", CType(r.ColumnValues(i), VariableReference).Name))
    End Sub

End Class
