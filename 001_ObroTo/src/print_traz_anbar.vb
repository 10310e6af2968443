Imports System.Data.SqlClient

''' <summary>
''' Warehouse balance of a period (form_mojodi_anabarha): per item the stock before the period,
''' what came in and went out in it and the stock at its end, from dbo.gardesh_kala of the fiscal year.
''' kod_anbar "" or "0" = every warehouse; gorouh "" or "*" = every item group, else part of the group name.
''' </summary>
Public Class print_traz_anbar

    Public Sub New(tarikh_az As String, tarikh_ta As String, kod_anbar As String, gorouh As String)
        InitializeComponent()
        Dim sel As String = "SELECT g.kod_kala, MAX(k.name) AS name, ISNULL(MAX(t.name), '') AS groh_kala_name, " &
            "SUM(CASE WHEN g.tarikh < @tarikh_az THEN g.tedad ELSE 0 END) AS aval_doreh, " &
            "SUM(CASE WHEN g.tarikh >= @tarikh_az AND g.jahat = 1 THEN g.tedad ELSE 0 END) AS vared, " &
            "SUM(CASE WHEN g.tarikh >= @tarikh_az AND g.jahat = -1 THEN -g.tedad ELSE 0 END) AS sader, " &
            "SUM(g.tedad) AS mandeh, " &
            "SUM(CASE WHEN g.tarikh >= @tarikh_az AND g.jahat = 1 THEN g.ril ELSE 0 END) AS ril_vared, " &
            "SUM(CASE WHEN g.tarikh >= @tarikh_az AND g.jahat = -1 THEN g.ril ELSE 0 END) AS ril_sader " &
            "FROM dbo.gardesh_kala(@sal) g LEFT OUTER JOIN dbo.kala k ON k.full_kod = g.kod_kala LEFT OUTER JOIN dbo.tafzil t ON t.id = k.groh_kala_id " &
            "WHERE g.tarikh <= @tarikh_ta AND " & sharth_anbar_gorouh() &
            "GROUP BY g.kod_kala ORDER BY MAX(t.name), MAX(k.name)"
        name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
        tarikh.Text = "از تاریخ " & tarikh_az & " تا تاریخ " & tarikh_ta
        anbar.Text = "انبار : " & kod_anbar
        Me.gorouh.Text = "گروه : " & gorouh
        por_kardan(databasetable(sel, parameterha_anbar_gorouh(kod_anbar, gorouh,
            New SqlParameter("@sal", CStr(sal_mali)), New SqlParameter("@tarikh_az", tarikh_az), New SqlParameter("@tarikh_ta", tarikh_ta))))
        Using tool As New DevExpress.XtraReports.UI.ReportPrintTool(Me)
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            tool.ShowRibbonPreviewDialog()
        End Using
    End Sub

    ' Takes the rows as the data source and writes the totals of the period under them.
    Public Sub por_kardan(dt As DataTable)
        DataSource = dt
        jam_vared.Text = String.Format("{0:N0}", jam_sotoon(dt, "vared"))
        jam_sader.Text = String.Format("{0:N0}", jam_sotoon(dt, "sader"))
        jam_ril_vared.Text = String.Format("{0:N0}", jam_sotoon(dt, "ril_vared"))
        jam_ril_sader.Text = String.Format("{0:N0}", jam_sotoon(dt, "ril_sader"))
    End Sub

End Class
