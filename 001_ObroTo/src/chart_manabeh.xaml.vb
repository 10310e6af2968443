Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.Xpf.Charts

''' <summary>
''' The liquidity chart: month by month through the working year, the balance at the month's
''' end of the cash box (240), the banks (241), cheques received (in the cash box 23900 and at
''' the bank 23901) and cheques issued (33901), from the voucher lines; net liquidity is cash +
''' banks + cheques received - cheques issued.
''' </summary>
Public Class chart_manabeh

    Sub New()
        InitializeComponent()
        Me.Uid = "نمودار نقدینگی"
    End Sub

    Private Sub chart_manabeh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        namayesh()
    End Sub

    Private Sub namayesh()
        lab_titr.Content = "نمودار نقدینگی سال مالی " & sal_mali
        Try
            ' Opening balances (month 00) carry into month 1.
            Dim dt As DataTable = databasetable(
                "SELECT CASE WHEN ISNUMERIC(SUBSTRING(tarikh, 6, 2)) = 1 THEN CONVERT(int, SUBSTRING(tarikh, 6, 2)) ELSE 0 END AS mah," &
                " SUM(CASE WHEN moi_id = dbo.moein_auto(240) THEN ISNULL(debit, 0) - ISNULL(credit, 0) ELSE 0 END) AS sandogh," &
                " SUM(CASE WHEN moi_id = dbo.moein_auto(241) THEN ISNULL(debit, 0) - ISNULL(credit, 0) ELSE 0 END) AS bank," &
                " SUM(CASE WHEN moi_id IN (dbo.moein_auto(23900), dbo.moein_auto(23901)) THEN ISNULL(debit, 0) - ISNULL(credit, 0) ELSE 0 END) AS chek," &
                " SUM(CASE WHEN moi_id = dbo.moein_auto(33901) THEN ISNULL(credit, 0) - ISNULL(debit, 0) ELSE 0 END) AS chek_pardakhtani" &
                " FROM dbo.hesab_asnad_auto WHERE CONVERT(nvarchar(10), bayegani) = @sal" &
                " GROUP BY CASE WHEN ISNUMERIC(SUBSTRING(tarikh, 6, 2)) = 1 THEN CONVERT(int, SUBSTRING(tarikh, 6, 2)) ELSE 0 END", New SqlParameter("@sal", CStr(sal_mali)))

            Dim mah_ha As New DataTable
            mah_ha.Columns.Add("mah", GetType(String))
            mah_ha.Columns.Add("sandogh", GetType(Double))
            mah_ha.Columns.Add("bank", GetType(Double))
            mah_ha.Columns.Add("chek", GetType(Double))
            mah_ha.Columns.Add("chek_pardakhtani", GetType(Double))
            mah_ha.Columns.Add("naghdinegi", GetType(Double))
            Dim sandogh, bank, chek, chek_p As Double
            Dim s_sandogh As New BarSideBySideSeries2D With {.DisplayName = "صندوق"}
            Dim s_bank As New BarSideBySideSeries2D With {.DisplayName = "بانک"}
            Dim s_chek As New BarSideBySideSeries2D With {.DisplayName = "اسناد دریافتنی"}
            Dim s_naghdinegi As New LineSeries2D With {.DisplayName = "نقدینگی خالص", .MarkerVisible = True}
            For mah As Integer = 0 To 12
                ' Running balances: each month adds its movements to the ones before.
                For Each r As DataRow In dt.Select("mah = " & mah)
                    sandogh += num(r("sandogh").ToString)
                    bank += num(r("bank").ToString)
                    chek += num(r("chek").ToString)
                    chek_p += num(r("chek_pardakhtani").ToString)
                Next
                If mah = 0 Then Continue For
                Dim naghdinegi As Double = sandogh + bank + chek - chek_p
                Dim name_mah As String = num_mah(mah.ToString)
                mah_ha.Rows.Add(name_mah, sandogh, bank, chek, chek_p, naghdinegi)
                s_sandogh.Points.Add(New SeriesPoint(name_mah, sandogh))
                s_bank.Points.Add(New SeriesPoint(name_mah, bank))
                s_chek.Points.Add(New SeriesPoint(name_mah, chek))
                s_naghdinegi.Points.Add(New SeriesPoint(name_mah, naghdinegi))
            Next
            Dim diagram As New XYDiagram2D
            diagram.Series.Add(s_sandogh)
            diagram.Series.Add(s_bank)
            diagram.Series.Add(s_chek)
            diagram.Series.Add(s_naghdinegi)
            chart1.Diagram = diagram
            grid.ItemsSource = mah_ha
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
    End Sub

    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        namayesh()
    End Sub
End Class
