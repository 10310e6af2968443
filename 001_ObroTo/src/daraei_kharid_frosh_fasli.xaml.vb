' Shows a per-person tax summary of the fiscal year's purchases and sales in a DevExpress grid,
' grouped either by quarter or by invoice number. The noe field picks the mode. Loaded and the
' toggle button both pass it to namayesh, which rebuilds the SQL, rebinds the grid and renames the
' grouping column. In invoice mode, releasing the mouse on a row copies that invoice's number and
' first date into shared variables for the sale or purchase side. The Excel image prints the grid
' with a fixed title.
Imports System.Windows
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Printing
Imports System.Windows.Controls
Imports DevExpress.Xpf.NavBar


Public Class daraei_kharid_frosh_fasli

    Dim sql As String
    ''' <summary>
    ''' Grouping mode shared by load, toggle and mouse-up: 0 groups by quarter and 1 by invoice
    ''' number. The button flips it between these two values.
    ''' </summary>
    Dim noe As Integer = 0

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a single-quoted SQL literal.
    ''' Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Shared Function sql_matn(value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Uid = ""
    End Sub


    Private Sub daraei_kharid_frosh_fasli_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        namayesh(noe)

    End Sub

    ''' <summary>
    ''' Only the kasr_not column gets its text from format_number_ril; every other column keeps the
    ''' grid's default text.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "kasr_not" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        Dim s As String = " گزارش مالیات معاملات فصلی  "
        model_print_grid.printgrid(grid, s, "")
    End Sub

    Private Sub butt_faktor_Click(sender As Object, e As RoutedEventArgs) Handles butt_faktor.Click

        If noe = 0 Then
            noe = 1
        Else
            noe = 0
        End If
        namayesh(noe)
    End Sub

    ''' <summary>
    ''' The parameter shadows the field of the same name, so callers pass the field. Both branches
    ''' build the same UNION ALL of sales (frosh, grouped by buyer) and purchases (kharid, grouped
    ''' by seller) for the fiscal year sal_mali. Each side is joined to ashkhas for the name and
    ''' mobile, and a missing mobile shows a fixed text. The branches differ only in what becomes
    ''' fasl.
    ''' </summary>
    Private Sub namayesh(noe As Integer)

        If noe = 0 Then
            ' For each line item, maliat takes arzesh_kol when the item code matches a kala row
            ' that fits both tax-name patterns. For other items, arzesh rebuilds the value before
            ' discount: arzesh_kol 900 at 10% gives 900/90*100 = 1000, and takhfif is then
            ' 1000*10/100 = 100. A discount-named item gives takhfif -arzesh_kol, and a negative
            ' arzesh_kol gives arzesh 0. fasl is the quarter taken from the two month digits in
            ' front of the last three characters: '05' gives 2, and any month above '09' gives 4.
            ' For each group, maliat = (1000-100)*0.09 = 81, so a charged tax of 90 gives kasr_not
            ' 9.
            sql = "select * from (SELECT 'فروش' AS noe, dbo.ashkhas.name AS nam, ISNULL(dbo.ashkhas.mobile_1, N'ندارد') AS hamrah, a.fasl AS fasl, SUM(a.arzesh) AS ril,SUM(a.takhfif) AS takhfif, (SUM(a.arzesh)-SUM(a.takhfif)) * .09 AS maliat, " & _
                    " SUM(a.maliat) AS kasr_shodeh,  " & _
                    " SUM(a.maliat) - (SUM(a.arzesh)-SUM(a.takhfif)) * .09 AS kasr_not  " & _
                    " FROM " & _
                    " (SELECT kod_kharidar, CASE WHEN kod_kala in (SELECT full_kod  FROM kala  where name LIKE N'%ارزش%'  and name LIKE N'%افزوده%') THEN arzesh_kol ELSE 0 END AS maliat, " & _
                    " CASE when arzesh_kol<0 then 0 WHEN  not kod_kala  in (SELECT full_kod  FROM kala  where name LIKE N'%ارزش%'  and name LIKE N'%افزوده%') THEN arzesh_kol/(100-isnull(darsad_takhfif,0))*100 ELSE 0 END AS arzesh, " & _
                    " CASE WHEN LEFT(RIGHT(tarikh_frosh, 5), 2) BETWEEN '01' AND '03' THEN 1 WHEN LEFT(RIGHT(tarikh_frosh, 5), 2) BETWEEN '04' AND '06' THEN 2  " & _
                " WHEN LEFT(RIGHT(tarikh_frosh, 5), 2) BETWEEN '07' AND  '09' THEN 3 ELSE 4 END AS fasl, " & _
                " case  when  isnull(darsad_takhfif,0)>0 then ( arzesh_kol/(100-isnull(darsad_takhfif,0))*100)*isnull(darsad_takhfif,0)/100 when kod_kala in (SELECT full_kod  FROM kala  where name LIKE N'%تخفیف%' ) then -arzesh_kol else 0 end as takhfif " & _
                " FROM dbo.frosh  WHERE  (bayegani = '" & sql_matn(sal_mali) & "')) AS a INNER JOIN " & _
                " dbo.ashkhas ON a.kod_kharidar = dbo.ashkhas.id GROUP BY a.kod_kharidar, a.fasl, dbo.ashkhas.name, ISNULL(dbo.ashkhas.mobile_1, N'ندارد') union all " & _
                " SELECT  'خرید' AS noe, dbo.ashkhas.name AS nam, ISNULL(dbo.ashkhas.mobile_1, N'ندارد') AS hamrah, a.fasl AS fasl, SUM(a.arzesh) AS ril, " & _
        "SUM(a.takhfif) AS takhfif,(SUM(a.arzesh)-SUM(a.takhfif)) * .09  AS maliat,  SUM(a.maliat) AS kasr_shodeh, " & _
                " SUM(a.maliat) - " & _
                " (SUM(a.arzesh)-SUM(a.takhfif)) * .09 AS kasr_not  " & _
        " FROM " & _
                " (SELECT  kod_froshandeh, CASE WHEN kod_kala in (SELECT full_kod  FROM kala  where name LIKE N'%ارزش%'  and name LIKE N'%افزوده%') THEN arzesh_kol ELSE 0 END AS maliat, " & _
                " CASE  when arzesh_kol<0 then 0 " & _
                " WHEN not kod_kala  in (SELECT full_kod  FROM kala  where name LIKE N'%ارزش%'  and name LIKE N'%افزوده%') THEN arzesh_kol/(100-isnull(darsad_takhfif,0))*100 ELSE 0 END AS arzesh, " & _
                " CASE WHEN LEFT(RIGHT(tarikh, 5), 2) BETWEEN '01' AND '03' THEN 1" & _
                " WHEN LEFT(RIGHT(tarikh, 5), 2) BETWEEN '04' AND '06' THEN 2  " & _
                " WHEN LEFT(RIGHT(tarikh, 5), 2) BETWEEN '07' AND  '09' THEN 3 ELSE 4 END AS fasl ," & _
                " case  when  isnull(darsad_takhfif,0)>0 then ( arzesh_kol/(100-isnull(darsad_takhfif,0))*100)*isnull(darsad_takhfif,0)/100 when kod_kala in (SELECT full_kod  FROM kala  where name LIKE N'%تخفیف%' ) then -arzesh_kol else 0 end as takhfif " & _
                " FROM dbo.kharid  WHERE (bayegani =  '" & sql_matn(sal_mali) & "'))  " & _
                " AS a INNER JOIN " & _
                " dbo.ashkhas ON a.kod_froshandeh = dbo.ashkhas.id GROUP BY a.kod_froshandeh, a.fasl, dbo.ashkhas.name, ISNULL(dbo.ashkhas.mobile_1, N'ندارد') ) b order by noe,fasl"

        End If
        If noe = 1 Then
            ' Same query as quarter mode, except fasl holds the invoice number
            ' (frosh_shomareh_factor or shomareh_factor), so each row sums one person's invoice.
            ' The mouse-up handler relies on fasl carrying this number.
            sql = "select * from (SELECT 'فروش' AS noe, dbo.ashkhas.name AS nam, ISNULL(dbo.ashkhas.mobile_1, N'ندارد') AS hamrah, a.fasl AS fasl, SUM(a.arzesh) AS ril,SUM(a.takhfif) AS takhfif, (SUM(a.arzesh)-SUM(a.takhfif)) * .09 AS maliat, " & _
                    " SUM(a.maliat) AS kasr_shodeh,  " & _
                    " SUM(a.maliat) - (SUM(a.arzesh)-SUM(a.takhfif)) * .09 AS kasr_not  " & _
                    " FROM " & _
                    " (SELECT kod_kharidar, CASE WHEN kod_kala in (SELECT full_kod  FROM kala  where name LIKE N'%ارزش%'  and name LIKE N'%افزوده%') THEN arzesh_kol ELSE 0 END AS maliat, " & _
                    " CASE when arzesh_kol<0 then 0 WHEN  not kod_kala  in (SELECT full_kod  FROM kala  where name LIKE N'%ارزش%'  and name LIKE N'%افزوده%') THEN arzesh_kol/(100-isnull(darsad_takhfif,0))*100 ELSE 0 END AS arzesh, " & _
                    " frosh_shomareh_factor AS fasl, " & _
                " case  when  isnull(darsad_takhfif,0)>0 then ( arzesh_kol/(100-isnull(darsad_takhfif,0))*100)*isnull(darsad_takhfif,0)/100 when kod_kala in (SELECT full_kod  FROM kala  where name LIKE N'%تخفیف%' ) then -arzesh_kol else 0 end as takhfif " & _
                " FROM dbo.frosh  WHERE  (bayegani = '" & sql_matn(sal_mali) & "')) AS a INNER JOIN " & _
                " dbo.ashkhas ON a.kod_kharidar = dbo.ashkhas.id GROUP BY a.kod_kharidar, a.fasl, dbo.ashkhas.name, ISNULL(dbo.ashkhas.mobile_1, N'ندارد') union all " & _
                " SELECT  'خرید' AS noe, dbo.ashkhas.name AS nam, ISNULL(dbo.ashkhas.mobile_1, N'ندارد') AS hamrah, a.fasl AS fasl, SUM(a.arzesh) AS ril, " & _
        "SUM(a.takhfif) AS takhfif,(SUM(a.arzesh)-SUM(a.takhfif)) * .09  AS maliat,  SUM(a.maliat) AS kasr_shodeh, " & _
                " SUM(a.maliat) - " & _
                " (SUM(a.arzesh)-SUM(a.takhfif)) * .09 AS kasr_not  " & _
        " FROM " & _
                " (SELECT  kod_froshandeh, CASE WHEN kod_kala in (SELECT full_kod  FROM kala  where name LIKE N'%ارزش%'  and name LIKE N'%افزوده%') THEN arzesh_kol ELSE 0 END AS maliat, " & _
                " CASE  when arzesh_kol<0 then 0 " & _
                " WHEN not kod_kala  in (SELECT full_kod  FROM kala  where name LIKE N'%ارزش%'  and name LIKE N'%افزوده%') THEN arzesh_kol/(100-isnull(darsad_takhfif,0))*100 ELSE 0 END AS arzesh, " & _
                " shomareh_factor AS fasl ," & _
                " case  when  isnull(darsad_takhfif,0)>0 then ( arzesh_kol/(100-isnull(darsad_takhfif,0))*100)*isnull(darsad_takhfif,0)/100 when kod_kala in (SELECT full_kod  FROM kala  where name LIKE N'%تخفیف%' ) then -arzesh_kol else 0 end as takhfif " & _
                " FROM dbo.kharid  WHERE (bayegani =  '" & sql_matn(sal_mali) & "'))  " & _
                " AS a INNER JOIN " & _
                " dbo.ashkhas ON a.kod_froshandeh = dbo.ashkhas.id GROUP BY a.kod_froshandeh, a.fasl, dbo.ashkhas.name, ISNULL(dbo.ashkhas.mobile_1, N'ندارد') ) b order by noe,fasl"

        End If

        ' A failed query is swallowed, so the grid keeps its previous ItemsSource while the header
        ' below still switches.
        Try
            grid.ItemsSource = databasetable(sql).DefaultView
        Catch ex As Exception
        End Try

        If noe = 0 Then
            fild_fasl.Header = "فصل"
        Else
            fild_fasl.Header = "فاکتور"
        End If


    End Sub

    ''' <summary>
    ''' Acts only in invoice mode, because in quarter mode fasl holds a quarter number, not an
    ''' invoice.
    ''' </summary>
    Private Sub grid_PreviewMouseUp(sender As Object, e As Input.MouseButtonEventArgs) Handles grid.PreviewMouseUp
        If noe = 0 Then
        Else


            ' On mouse-up the grid has already moved to the clicked row, so CurrentItem is that row.
            Dim satr As DataRowView = TryCast(grid.CurrentItem, DataRowView)
            If satr Is Nothing Then Exit Sub
            ' The noe column text decides the side. A sales row fills the sale invoice variables
            ' from frosh, and any other row fills the purchase ones from kharid. Each date is the
            ' date of the first row found for that number in the fiscal year.
            If satr("noe").ToString = "فروش" Then
                shomareh_factor_frosh = satr("fasl")
                tarikh_factor_frosh = tak_Data("select top(1) tarikh_frosh from frosh where  bayegani='" & sql_matn(sal_mali) & "' and frosh_shomareh_factor='" & sql_matn(shomareh_factor_frosh) & "'")
                wind_nemoneh_box.Text = "فروش"
            Else
                shomareh_factor_kharid = satr("fasl")
                tarikh_factor_kharid = tak_Data("select top(1) tarikh from kharid where  bayegani='" & sql_matn(sal_mali) & "' and shomareh_factor='" & sql_matn(shomareh_factor_kharid) & "'")
                wind_nemoneh_box.Text = "خرید"
            End If

        End If

    End Sub
End Class
