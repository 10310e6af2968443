' Shows a ledger report for project accounts: accounting rows of the fiscal year in sal_mali whose
' moi_id starts with 1 or 2, with a running balance computed in the grid after each load. Choosing
' an account in comboashkhas reloads the rows for that account, and image_kol loads every account
' of tepe 4, grouped by name, with the balance restarting for each group. A flag switches between
' the grid panel and a chart of balances per tafzil_2. Each grid reload also rebuilds the chart
' while the chart is on.
Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Controls

Public Class gozaresh_projeh
    Inherits System.Windows.Controls.UserControl
    ''' <summary>
    ''' Created with the control; the constructor gives it a reference back to this control.
    ''' </summary>
    Dim ReadOnly ww As New Win_Nemoneh
    Public Property eslah_name As String = ""
  
    ''' <summary>
    ''' True while the chart panel (group3) is shown; both grid loaders check it to refresh the
    ''' chart.
    ''' </summary>
    Dim nemodar_gozaresh As Boolean
    Sub New()

        InitializeComponent()
        ' Uid is also the title passed to printgrid for the export.
        Uid = "پروژه ها / کالای در جریان ساخت"
        ww.user_control = Me
    End Sub
    Private Sub me_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        comboashkhas.sql_data_String = "SELECT name,id FROM tafzil  where tepe=4"
        ' Fills the grid on load, before the user picks anything, using the combo's current value.
        comboashkhas_SelectedIndexChanged(Nothing, Nothing)
    End Sub

  
    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        model_print_grid.printgrid(grid, Uid, comboashkhas.Text)
    End Sub

   
    Private Sub comboashkhas_SelectedIndexChanged(sender As Object, e As RoutedEventArgs) Handles comboashkhas.SelectedIndexChanged
        ' Undoes the grouping by name that image_kol applies, so rows run in query order and the
        ' row count matches the data rows.
        grid.ClearGrouping()
        fild_name_projeh.Visible = False
        ' man_deh comes back as the constant '0' and is overwritten by the loop below. The ORDER
        ' BY (date, then tafzil_2 descending) is the order the running balance accumulates in.
        grid.ItemsSource = databasetable("SELECT  tarikh, moi_id, tafzil_1, tafzil_2, tafzil_3,sharh, debit, credit, tedad, bayegani,shomareh_update AS shomareh, " & _
                                        "'0' AS man_deh, LEFT(moi_id, 1) AS Expr1, dbo.tafzil_hesab.name AS name_3, tafzil_hesab_1.name AS name_4, tafzil_hesab_11.name " & _
                                        "FROM  dbo.hesab_asnad_auto LEFT OUTER JOIN " & _
                                              "  dbo.tafzil_hesab AS tafzil_hesab_11 ON dbo.hesab_asnad_auto.tafzil_1 = tafzil_hesab_11.id LEFT OUTER JOIN " & _
                                              " dbo.tafzil_hesab AS tafzil_hesab_1 ON tafzil_3 = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                              " dbo.tafzil_hesab ON tafzil_2 = dbo.tafzil_hesab.id LEFT OUTER JOIN " & _
                                              " dbo.hesab_moi ON moi_id = dbo.hesab_moi.id " & _
                                        "WHERE   (bayegani = '" & sal_mali & "') AND (tafzil_1 = " & comboashkhas.value_combo & ")   AND (LEFT(moi_id, 1) IN ('1', '2')) ORDER BY tarikh,tafzil_2 desc").DefaultView
        Dim man_deh As Double = 0
        ' Running balance of debit minus credit down the rows. For example, debit 500 and then
        ' credit 200 give 500 and then 300. Each value is stored as text formatted by
        ' format_number_ril.
        For item As Integer = 0 To grid.VisibleRowCount - 1
            man_deh += grid.GetCellValue(item, "debit") - grid.GetCellValue(item, "credit")
            grid.SetCellValue(item, "man_deh", format_number_ril(man_deh))
        Next
        If nemodar_gozaresh Then nemodar()
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' shomareh is the alias of shomareh_update. With no current row, the cast or lookup
            ' throws and the empty Catch ignores the double-click.
            shomareh_sanad_namayesh = CType(grid.CurrentItem, DataRowView)("shomareh").ToString
            shomareh_sanad_hesabdari = shomareh_sanad_namayesh
            wind_nemoneh_box.Text = "اسناد حسابداری"
        Catch ex As Exception

        End Try
    End Sub

    Private Sub nemodar()
        Try
            Dim sql As String
            ' Sums debit minus credit per tafzil_2 name for the selected account, divided by
            ' 1,000,000. It keeps the 100 largest sums. The fiscal year is filtered in HAVING,
            ' which works because bayegani is in the GROUP BY.
            sql = "SELECT top(100)  SUM(dbo.hesab_asnad_auto.debit - dbo.hesab_asnad_auto.credit)/1000000 AS adad,dbo.View_hesab_tafzili.name as name  " & _
                "FROM  dbo.hesab_asnad_auto LEFT OUTER JOIN  dbo.hesab_moi ON dbo.hesab_asnad_auto.moi_id = dbo.hesab_moi.id LEFT OUTER JOIN  dbo.View_hesab_tafzili ON dbo.hesab_asnad_auto.tafzil_2 = dbo.View_hesab_tafzili.id " & _
                "WHERE (dbo.hesab_asnad_auto.tafzil_1 = N'" & comboashkhas.value_combo & "')  group by  dbo.View_hesab_tafzili.name, dbo.hesab_asnad_auto.bayegani  HAVING (dbo.hesab_asnad_auto.bayegani = '" & sal_mali & "') " & _
                "order by  SUM(dbo.hesab_asnad_auto.debit - dbo.hesab_asnad_auto.credit) DESC"
            ' Any failure here or in namayesh_nemodar is swallowed, so the chart can stay empty or
            ' partly filled.
            namayesh_nemodar(sql)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub namayesh_nemodar(Sql As Object)
        Series1.Points.Clear()
        Dim table As DataTable = databasetable(Sql)
        For Each ROW In table.Select.ToList
            Dim name As String = ROW.ItemArray(1).ToString
            Dim adad As Double = round_adad(Convert.ToDouble(ROW.ItemArray(0).ToString))
            Series1.Points.Add(New DevExpress.Xpf.Charts.SeriesPoint(name, adad))
        Next
    End Sub

    Private Sub image_nemodar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_nemodar.MouseDown
        ' The chart is recomputed only when turned on. Turning it off just swaps the panels back.
        nemodar_gozaresh = Not nemodar_gozaresh
        If nemodar_gozaresh Then
            group2.Visibility = System.Windows.Visibility.Collapsed
            group3.Visibility = System.Windows.Visibility.Visible
            nemodar()
        Else
            group3.Visibility = System.Windows.Visibility.Collapsed
            group2.Visibility = System.Windows.Visibility.Visible
        End If
    End Sub

    Private Sub image_telegram_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_telegram.MouseDown
        image_telegram.ToolTip = ""
        telegram_model.telegram_safheh()
    End Sub

    Private Sub image_kol_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_kol.MouseDown
        ' Groups by name, which is the tafzil_1 account name. Rows are ordered by tafzil_1 so each
        ' account's rows stay together for the balance loop.
        fild_name_projeh.Visible = True
        grid.GroupBy("name")
        grid.ItemsSource = databasetable("SELECT  tarikh, moi_id, tafzil_1, tafzil_2, tafzil_3,sharh, debit, credit, tedad, bayegani,shomareh_update AS shomareh, " & _
                                       "'0' AS man_deh, LEFT(moi_id, 1) AS Expr1, dbo.tafzil_hesab.name AS name_3, tafzil_hesab_1.name AS name_4, tafzil_hesab_11.name " & _
                                       "FROM  dbo.hesab_asnad_auto LEFT OUTER JOIN " & _
                                             "  dbo.tafzil_hesab AS tafzil_hesab_11 ON dbo.hesab_asnad_auto.tafzil_1 = tafzil_hesab_11.id LEFT OUTER JOIN " & _
                                             " dbo.tafzil_hesab AS tafzil_hesab_1 ON tafzil_3 = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                             " dbo.tafzil_hesab ON tafzil_2 = dbo.tafzil_hesab.id LEFT OUTER JOIN " & _
                                             " dbo.hesab_moi ON moi_id = dbo.hesab_moi.id " & _
                                       "WHERE   (bayegani = '" & sal_mali & "')  AND (dbo.hesab_asnad_auto.tafzil_1 IN  " & _
                                                             " (SELECT id " & _
                                                              " FROM dbo.tafzil " & _
                                                              " WHERE  (tepe = 4)))  AND (LEFT(moi_id, 1) IN ('1', '2')) ORDER BY dbo.hesab_asnad_auto.tafzil_1, dbo.hesab_asnad_auto.tarikh, dbo.hesab_asnad_auto.tafzil_2 DESC").DefaultView
        Dim man_deh As Double = 0
        Dim name_onor As String = ""
        ' VisibleRowCount counts group rows and leaves out rows of collapsed groups, so the loop
        ' runs over the data row handles, 0 to the data row count - 1, which follow the grouped order.
        For item As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1
            ' Restarts the balance when the account name changes. For example, A +100, A −40, B
            ' +70 give 100, 60 and 70.
            If name_onor <> grid.GetCellValue(item, "name").ToString Then man_deh = 0
            man_deh += grid.GetCellValue(item, "debit") - grid.GetCellValue(item, "credit")
            grid.SetCellValue(item, "man_deh", format_number_ril(man_deh))
            name_onor = grid.GetCellValue(item, "name").ToString
        Next
        ' Refreshes the chart for the combo's account, not for the whole grouped list.
        If nemodar_gozaresh Then nemodar()
    End Sub

  
End Class
