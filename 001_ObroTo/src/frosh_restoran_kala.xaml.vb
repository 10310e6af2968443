Imports System.Data.SqlClient

''' <summary>
''' کاشی کالای منوی رستوران: kodkala is the item (its name is shown), kodanbar the warehouse it
''' is sold from, mandeh_mojodi the stock gauge.
''' </summary>
Partial Public Class frosh_restoran_kala

    Private _kodkala As String = ""

    Public Property kodanbar As String

    Public Property kodkala As String
        Get
            Return _kodkala
        End Get
        Set(value As String)
            _kodkala = If(value, "")
            Dim t As DataTable = takdata_execute_table.databasetable("SELECT top(1) name FROM kala WHERE full_kod = @kod", New SqlParameter("@kod", _kodkala))
            text_kala.Text = If(t.Rows.Count > 0, Convert.ToString(t.Rows(0)(0)), "")
        End Set
    End Property
End Class
