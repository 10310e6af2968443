Imports System.Data.SqlClient

''' <summary>
''' Checks the entry screens run before they save: the date lies in the current fiscal year and
''' the chosen warehouse exists.
''' </summary>
Module controlha
    ''' <summary>
    ''' False when tarikh is not a 'yyyy/mm/dd' date between shoroe_sal and payan_sal, the fiscal
    ''' year bounds that Module1.taein_sal sets. Persian dates in this form sort as text.
    ''' </summary>
    Public Function kontrol_tarikh_salmali(ByVal tarikh As String) As Boolean
        If Len(tarikh) <> 10 Or Len(shoroe_sal) <> 10 Or Len(payan_sal) <> 10 Then Return False
        Return String.CompareOrdinal(tarikh, shoroe_sal) >= 0 And String.CompareOrdinal(tarikh, payan_sal) <= 0
    End Function

    ''' <summary>
    ''' False when no warehouse is chosen (callers pass the combo's SelectedValue, which may be
    ''' Nothing) or the id is not one of the warehouses in dbo.anbar, the list the combos show.
    ''' </summary>
    Public Function controlanbar(ByVal kod_anbar As Object) As Boolean
        Dim kod As Integer
        If kod_anbar Is Nothing OrElse IsDBNull(kod_anbar) OrElse Not Integer.TryParse(kod_anbar.ToString, kod) Then Return False
        Try
            Using cn As New SqlConnection(ConnectionString)
                Dim cmd As New SqlCommand("select count(*) from dbo.anbar where id=@id", cn)
                cmd.Parameters.AddWithValue("@id", kod)
                cn.Open()
                Return CInt(cmd.ExecuteScalar()) > 0
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
