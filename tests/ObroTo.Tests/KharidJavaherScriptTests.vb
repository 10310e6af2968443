Imports System.Text.RegularExpressions
Imports Microsoft.SqlServer.TransactSql.ScriptDom

' The purchase settlement list (dbo.tasvieh_kharid), whose remainder the payment screens sum per
' invoice, and the parts of a made piece of jewellery (dbo.javaher_sakht), both in bazsazi_bank11.
Public Class KharidJavaherScriptTests

    ' The expression of the column nam of the function tabe, as the script generator writes it, on one line.
    Private Shared Function sotoon(tabe As String, nam As String) As String
        Dim e = SefareshEnteghalTests.ajza(Of SelectScalarExpression)("bazsazi_bank11", tabe).Single(Function(x) x.ColumnName?.Value = nam)
        Dim matn As String = Nothing
        Call New Sql160ScriptGenerator().GenerateScript(e.Expression, matn)
        Return Regex.Replace(matn, "\s+", " ")
    End Function

    <Fact>
    Public Sub an_invoice_paid_in_parts_carries_its_remainder_on_one_row()
        Dim s = sotoon("tasvieh_kharid", "mandeh_factor")
        Assert.StartsWith("CASE WHEN ROW_NUMBER() OVER (PARTITION BY fa.shomareh_factor ORDER BY ts.id) = 1 THEN fa.ril_factor - ", s)
        Assert.EndsWith("ELSE 0 END", s)
    End Sub

    <Fact>
    Public Sub gold_parts_keep_their_grams_and_other_parts_take_their_units_factor()
        Assert.EndsWith("* CASE WHEN j.kod_noe_kharid = 31 THEN 1 ELSE ISNULL(v.zarib_tabdil_vazn_to_garam, 1) END", sotoon("javaher_sakht", "vazn_garam"))
    End Sub

End Class
