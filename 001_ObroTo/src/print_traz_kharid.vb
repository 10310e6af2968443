Imports System.Data.SqlClient

''' <summary>
''' Purchase balance up to a date (form_mojodi_anabarha): per item what was bought and sold, its amounts
''' and what is left, from dbo.gardesh_kala of the fiscal year. kod_anbar "" or "0" = every warehouse;
''' gorouh "" or "*" = every item group, else part of the group name.
''' </summary>
Public Class print_traz_kharid

    Public Sub New(tarikh As String, kod_anbar As String, gorouh As String)
        InitializeComponent()
        Dim sel As String = "SELECT g.kod_kala, MAX(k.name) AS name, ISNULL(MAX(t.name), '') AS groh_kala_name, " &
            "SUM(CASE WHEN g.jahat = 1 THEN g.tedad ELSE 0 END) AS tedad_kharid, SUM(CASE WHEN g.jahat = 1 THEN g.ril ELSE 0 END) AS ril_kharid, " &
            "SUM(CASE WHEN g.jahat = -1 THEN -g.tedad ELSE 0 END) AS tedad_frosh, SUM(CASE WHEN g.jahat = -1 THEN g.ril ELSE 0 END) AS ril_frosh, " &
            "SUM(g.tedad) AS mandeh " &
            "FROM dbo.gardesh_kala(@sal) g LEFT OUTER JOIN dbo.kala k ON k.full_kod = g.kod_kala LEFT OUTER JOIN dbo.tafzil t ON t.id = k.groh_kala_id " &
            "WHERE g.tarikh <= @tarikh AND " & sharth_anbar_gorouh() &
            "GROUP BY g.kod_kala HAVING SUM(CASE WHEN g.jahat = 1 THEN g.tedad ELSE 0 END) <> 0 ORDER BY MAX(t.name), MAX(k.name)"
        name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
        Me.tarikh.Text = "تا تاریخ " & tarikh
        anbar.Text = "انبار : " & kod_anbar
        Me.gorouh.Text = "گروه : " & gorouh
        por_kardan(databasetable(sel, parameterha_anbar_gorouh(kod_anbar, gorouh,
            New SqlParameter("@sal", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh))))
        Using tool As New DevExpress.XtraReports.UI.ReportPrintTool(Me)
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            tool.ShowRibbonPreviewDialog()
        End Using
    End Sub

    ' Takes the rows as the data source and writes the purchase and sale totals under them.
    Public Sub por_kardan(dt As DataTable)
        DataSource = dt
        jam_ril_kharid.Text = String.Format("{0:N0}", jam_sotoon(dt, "ril_kharid"))
        jam_ril_frosh.Text = String.Format("{0:N0}", jam_sotoon(dt, "ril_frosh"))
    End Sub

End Class
