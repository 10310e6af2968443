' Shows a pivot grid of sales and profit, or of purchases, for the year in sal_mali, with dates
' reduced to month names by dbo.name_mah. The value in noe picks the mode. Clicking the title
' flips noe, relabels the title and pivot fields, and reloads through namayesh, which also runs on
' load and on refresh.
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

Public Class gozaresh_jameh_frosh
    ''' <summary>
    ''' Mode flag: 0 is sales, 1 is purchases. It only ever holds these two values.
    ''' </summary>
    Dim noe As Integer = 0

    Private Sub gozaresh_jameh_frosh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        namayesh()

    End Sub




    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        namayesh()

    End Sub

    Private Sub lab_titl_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles lab_titl.MouseDown
        noe += 1
        ' Wraps the counter, so clicks go 0 → 1 → 0.
        If noe = 2 Then noe = 0
        If noe = 0 Then lab_titl.Content = "گزارش و نمودار  فروش و سود در ماه های  عملکرد"
        If noe = 1 Then lab_titl.Content = "گزارش و نمودار     خرید    در ماه های  عملکرد"
        If noe = 0 Then
            ' FieldName must match the Persian column alias in the query namayesh builds, or the
            ' field shows no data.
            ril.FieldName = "فروش"
            sod.Visible = True
            ril.Caption = "مبلغ فروش"
        End If
        If noe = 1 Then
            ril.FieldName = "خرید"
            sod.Visible = False
            ril.Caption = "مبلغ خرید"
        End If
        namayesh()

    End Sub
    Private Sub namayesh()
        Dim cmd As String = ""
        ' Rows whose arzesh_roz_tala is above 0 use ojrat_ril, other rows use arzesh_kol. Profit
        ' subtracts the cost, with NULL taken as 0. Goods with codes starting with '999' are left
        ' out.
        If noe = 0 Then cmd = "SELECT dbo.name_mah(dbo.frosh.tarikh_frosh)  AS تاریخ, CASE WHEN arzesh_roz_tala > 0 THEN ojrat_ril ELSE dbo.frosh.arzesh_kol END AS فروش, (dbo.frosh.arzesh_kol -isnull(ghimat_tamam_shodeh_frosh,0)) as سود , dbo.kala.name AS کالا, tafzil_1.name AS گروه, dbo.tafzil.name AS دسته,  dbo.tafzil_hesab.name AS خریدار FROM dbo.frosh LEFT OUTER JOIN  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN dbo.tafzil AS tafzil_1 ON dbo.kala.groh_kala_id = tafzil_1.id LEFT OUTER JOIN  dbo.tafzil ON dbo.kala.dasteh_kala_id = dbo.tafzil.id LEFT OUTER JOIN dbo.tafzil_hesab ON dbo.frosh.kod_kharidar = dbo.tafzil_hesab.id WHERE  (dbo.frosh.bayegani = N'" & Replace(CStr(sal_mali), "'", "''") & "')  and left(dbo.frosh.kod_kala,3)<>'999'"
        If noe = 1 Then cmd = "SELECT dbo.name_mah(dbo.kharid.tarikh )  AS تاریخ, CASE WHEN arzesh_roz_tala > 0 THEN ojrat_ril ELSE dbo.kharid.arzesh_kol END AS خرید, dbo.kala.name AS کالا, tafzil_1.name AS گروه, dbo.tafzil.name AS دسته,  dbo.tafzil_hesab.name AS فروشنده FROM dbo.kharid LEFT OUTER JOIN  dbo.kala ON dbo.kharid.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN dbo.tafzil AS tafzil_1  ON dbo.kala.groh_kala_id = tafzil_1.id LEFT OUTER JOIN  dbo.tafzil ON dbo.kala.dasteh_kala_id = dbo.tafzil.id LEFT OUTER JOIN dbo.tafzil_hesab ON  dbo.kharid.kod_froshandeh  = dbo.tafzil_hesab.id WHERE  (dbo.kharid.bayegani = N'" & Replace(CStr(sal_mali), "'", "''") & "')  and left(dbo.kharid.kod_kala,3)<>'999'"

        ' Replaces the whole data source on every call, then collapses all groups.
        pivotGridControl1.DataSource = takdata_execute_table.databasetable(cmd)
        pivotGridControl1.CollapseAll()


    End Sub
End Class
