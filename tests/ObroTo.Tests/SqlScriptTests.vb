Imports Microsoft.SqlServer.TransactSql.ScriptDom

' The database scripts embedded in sharik_sql: module_dataclass runs each one batch by batch,
' cut at lines that read exactly GO.
Public Class SqlScriptTests

    Public Shared ReadOnly Property Scripts As IEnumerable(Of Object())
        Get
            Return {"bazsazi_bank", "bazsazi_bank2", "bazsazi_bank11", "bazsazi_hoghogh", "bazsazi_amval",
                    "bazsazi_bank12", "bazsazi_bank13", "bazsazi_bank_201", "bazsazi_bank_jadid_1",
                    "barkod", "traznameh", "daraei_daftar", "daraei_daftar_a", "daraei_gozaresh_fasli",
                    "enteghal_mandeh_be_doreh_bad", "sanad_sood_zian", "sharik", "sanad_frosh_froshgahi",
                    "bank_to_bank", "delete_all_bank", "insert_kala_from_excel", "insert_ashkhas_from_excel",
                    "insert_coding_from_excel", "dastrasi_mdb_file", "bimeh", "daraei_hoghogh_new"}.
                    Select(Function(n) New Object() {n})
        End Get
    End Property

    <Theory, MemberData(NameOf(Scripts))>
    Public Sub script_parses_as_tsql_batch_by_batch(name As String)
        Dim text = New sharik_sql.sql_file().resors_file_to_string(name)
        Assert.False(String.IsNullOrWhiteSpace(text), name & " has no text")
        Dim batch As New Text.StringBuilder
        Dim errors As New List(Of String)
        For Each line In text.Replace(vbCr, "").Split(CChar(vbLf)).Concat({"GO"})
            If line <> "GO" Then
                If line > "" Then batch.AppendLine(line)
                Continue For
            End If
            If batch.Length = 0 Then Continue For
            Dim parseErrors As IList(Of ParseError) = Nothing
            Call New TSql160Parser(False).Parse(New IO.StringReader(batch.ToString()), parseErrors)
            errors.AddRange(parseErrors.Select(Function(e) e.Line & ": " & e.Message))
            batch.Clear()
        Next
        Assert.True(errors.Count = 0, name & vbLf & String.Join(vbLf, errors.Take(5)))
    End Sub

End Class
