Imports System.Data.SqlClient

''' <summary>
''' Purchase summary of a period (form_mojodi_anabarha): per item its first four purchases and its last one
''' in the period (seller, date, quantity, rials and unit price of each), from the purchase rows of
''' dbo.gardesh_kala of the fiscal year; opening-stock rows are not purchases and stay out.
''' kod_anbar "" or "0" = every warehouse; gorouh "" or "*" = every item group, else part of the group name.
''' </summary>
Public Class print_gozaresh_jameh_kharid

    Public Sub New(tarikh_az As String, tarikh_ta As String, kod_anbar As String, gorouh As String)
        InitializeComponent()
        Dim sotoonha As String = ""
        For i As Integer = 1 To 4
            sotoonha &= sotoon_kharid("kh.radif = " & i, i.ToString)
        Next
        sotoonha &= sotoon_kharid("kh.radif = kh.tedad_radif", "5")
        Dim sel As String = "SELECT kh.kod_kala, MAX(k.name) AS name_kala, ISNULL(MAX(v.name), '') AS vahed, " & sotoonha &
            "MAX(t.name) AS groh_kala_name " &
            "FROM (SELECT g.kod_kala, g.tarikh, g.tedad, g.ril, ISNULL(h.name, '') AS froshandeh, " &
            "ROW_NUMBER() OVER (PARTITION BY g.kod_kala ORDER BY g.tarikh, g.shomareh_factor, g.id) AS radif, " &
            "COUNT(*) OVER (PARTITION BY g.kod_kala) AS tedad_radif " &
            "FROM dbo.gardesh_kala(@sal) g LEFT OUTER JOIN dbo.kala k ON k.full_kod = g.kod_kala LEFT OUTER JOIN dbo.tafzil t ON t.id = k.groh_kala_id " &
            "LEFT OUTER JOIN dbo.tafzil_hesab h ON h.id = g.kod_hesab " &
            "WHERE g.jahat = 1 AND g.aval_doreh = 0 AND g.tarikh >= @tarikh_az AND g.tarikh <= @tarikh_ta " &
            "AND " & sharth_anbar_gorouh() & ") kh " &
            "LEFT OUTER JOIN dbo.kala k ON k.full_kod = kh.kod_kala LEFT OUTER JOIN dbo.tafzil t ON t.id = k.groh_kala_id " &
            "LEFT OUTER JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari " &
            "GROUP BY kh.kod_kala ORDER BY MAX(t.name), MAX(k.name)"
        name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
        por_kardan(databasetable(sel, parameterha_anbar_gorouh(kod_anbar, gorouh,
            New SqlParameter("@sal", CStr(sal_mali)), New SqlParameter("@tarikh_az", tarikh_az), New SqlParameter("@tarikh_ta", tarikh_ta))))
        Using tool As New DevExpress.XtraReports.UI.ReportPrintTool(Me)
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            tool.ShowRibbonPreviewDialog()
        End Using
    End Sub

    ' The five columns of one purchase of an item (the row of the purchase picked by sharth):
    ' date t_, seller f_, quantity m_, rials r_ and unit price fi_.
    Private Shared Function sotoon_kharid(sharth As String, n As String) As String
        Return "MAX(CASE WHEN " & sharth & " THEN kh.tarikh END) AS t_" & n & ", " &
            "MAX(CASE WHEN " & sharth & " THEN kh.froshandeh END) AS f_" & n & ", " &
            "SUM(CASE WHEN " & sharth & " THEN kh.tedad END) AS m_" & n & ", " &
            "SUM(CASE WHEN " & sharth & " THEN kh.ril END) AS r_" & n & ", " &
            "ROUND(SUM(CASE WHEN " & sharth & " THEN kh.ril END) / NULLIF(SUM(CASE WHEN " & sharth & " THEN kh.tedad END), 0), 0) AS fi_" & n & ", "
    End Function

    ' Takes the rows as the data source, as the table "_temphoghogh" that the detail band binds.
    Public Sub por_kardan(dt As DataTable)
        dt.TableName = "_temphoghogh"
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        DataSource = ds
        DataMember = "_temphoghogh"
    End Sub

End Class
