Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.TransactSql.ScriptDom

' The posting procedures take each voucher line's account from dbo.moein_auto(code), the hesab_moi row
' whose sanad_auto is that code; insert_First_record (bazsazi_bank_jadid_1) seeds those rows.
Public Class PostingScriptTests

    ' The codes a script asks dbo.moein_auto for (a literal, or the results of a CASE or ISNULL around it);
    ' a call that is only the first choice of an ISNULL is optional and left out.
    Private Class moein_auto_codha
        Inherits TSqlFragmentVisitor
        Public ReadOnly codha As New HashSet(Of String)
        Private ReadOnly ekhtiari As New HashSet(Of TSqlFragment)

        Public Overrides Sub Visit(node As FunctionCall)
            Dim name = node.FunctionName.Value.ToLowerInvariant()
            If name = "isnull" AndAlso node.Parameters.Count = 2 Then ekhtiari.Add(node.Parameters(0))
            If name = "moein_auto" AndAlso Not ekhtiari.Contains(node) Then natijeh(node.Parameters(0))
        End Sub

        Private Sub natijeh(e As ScalarExpression)
            If TypeOf e Is IntegerLiteral Then codha.Add(CType(e, IntegerLiteral).Value)
            If TypeOf e Is ParenthesisExpression Then natijeh(CType(e, ParenthesisExpression).Expression)
            If TypeOf e Is SearchedCaseExpression Then
                Dim c = CType(e, SearchedCaseExpression)
                For Each w In c.WhenClauses : natijeh(w.ThenExpression) : Next
                If c.ElseExpression IsNot Nothing Then natijeh(c.ElseExpression)
            End If
            If TypeOf e Is FunctionCall AndAlso CType(e, FunctionCall).FunctionName.Value.ToLowerInvariant() = "isnull" Then
                For Each p In CType(e, FunctionCall).Parameters : natijeh(p) : Next
            End If
        End Sub
    End Class

    <Fact>
    Public Sub every_account_a_posting_script_takes_is_seeded()
        Dim seed = New sharik_sql.sql_file().resors_file_to_string("bazsazi_bank_jadid_1")
        Dim kashteh As New HashSet(Of String)
        ' hesab_moi rows inserted with their sanad_auto, and the (id, sanad_auto) pairs given to seeded rows
        For Each m As Match In Regex.Matches(seed, "VALUES \(\d{7}, N'[^']*', \d, (\d+)\)|\((\d{7}), (\d+)\)")
            kashteh.Add(If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(3).Value))
        Next
        Dim codha As New moein_auto_codha
        For Each name In {"bazsazi_bank12", "sanad_frosh_froshgahi"}
            Dim errors As IList(Of ParseError) = Nothing
            Dim tree = New TSql160Parser(False).Parse(New StringReader(New sharik_sql.sql_file().resors_file_to_string(name)), errors)
            Assert.Empty(errors)
            tree.Accept(codha)
        Next
        Assert.Contains("601", codha.codha)
        Assert.Equal("", String.Join(", ", codha.codha.Where(Function(c) Not kashteh.Contains(c)).OrderBy(Function(c) c)))
    End Sub

End Class
