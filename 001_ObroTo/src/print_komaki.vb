Imports System.Data.SqlClient

''' <summary>
''' Helpers shared by the report classes (print_*).
''' </summary>
Module print_komaki

    ''' <summary>
    ''' The user writes a label's text on the report's preview; the document is built again to show it.
    ''' </summary>
    Sub virayesh_matn(report As DevExpress.XtraReports.UI.XtraReport, lab As DevExpress.XtraReports.UI.XRLabel)
        Dim matn As String = InputBox("متن جدید را وارد کنید", "ویرایش متن", lab.Text)
        If matn = "" Then Return
        lab.Text = matn
        report.CreateDocument()
    End Sub

    ''' <summary>
    ''' Sum of a column of the rows (0 when there are none; empty cells count 0).
    ''' </summary>
    Function jam_sotoon(dt As DataTable, sotoon As String) As Double
        Dim s As Double = 0
        For Each row As DataRow In dt.Rows
            If Not IsDBNull(row(sotoon)) Then s += Convert.ToDouble(row(sotoon))
        Next
        Return s
    End Function

    ''' <summary>
    ''' The filter of the warehouse reports over dbo.gardesh_kala (alias g, item group tafzil alias t):
    ''' kod_anbar "" or "0" = every warehouse; gorouh "" or "*" = every item group, else part of the group name.
    ''' The values travel as the parameters @kod_anbar and @gorouh, which parameterha_anbar_gorouh makes.
    ''' </summary>
    Function sharth_anbar_gorouh() As String
        Return "(@kod_anbar IN (N'', N'0') OR g.kod_anbar = @kod_anbar) " &
            "AND (@gorouh IN (N'', N'*') OR t.name LIKE N'%' + @gorouh + N'%') "
    End Function

    ''' <summary>
    ''' The statement's other parameters followed by @kod_anbar and @gorouh of sharth_anbar_gorouh.
    ''' </summary>
    Function parameterha_anbar_gorouh(kod_anbar As String, gorouh As String, ParamArray sayer As SqlParameter()) As SqlParameter()
        Dim list As New List(Of SqlParameter)(sayer)
        list.Add(New SqlParameter("@kod_anbar", kod_anbar))
        list.Add(New SqlParameter("@gorouh", gorouh))
        Return list.ToArray()
    End Function

End Module
