' Shows payment records of type 2 in a grid with a passed or unpassed status, stores the
' double-clicked row's number and date in shared variables, and exports the grid from an image
' click.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Public Class form_asnad_pardakhtani_kol

    Sub New()
        InitializeComponent()
        Me.Uid = "چکهای پرداختنی"
        Me.ww.user_control = Me
    End Sub
    Private ReadOnly ww As New Win_Nemoneh
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        grid.Focus()
        ' A row counts as passed when it has a pass date or was paid on the cheque date, and
        ' tarikh_pass then takes that payment date. Rows are kept if bayegani matches sal_mali,
        ' the pass date is empty, or it falls between the fiscal-year bounds.
        Me.grid.ItemsSource = takdata_execute_table.databasetable(" SELECT case when tarikh_pass_chek>''  or pardakht_date=tarikh_chek  then 'پاس شده' else 'پاس نشده' end as noe,left(shomareh_chek,3) as serial,case when pardakht_date=tarikh_chek then pardakht_date else tarikh_pass_chek end as tarikh_pass,  * from pardakht where noe_pardakht =2 and (bayegani='" & sal_mali & "'  or isnull(tarikh_pass_chek,'')=''   or  tarikh_pass_chek  Between '" & shoroesal_mali() & "' and '" & payansal_mali() & "'       )")
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' With no row selected, CurrentItem is Nothing, so the lookup throws and the empty
            ' Catch leaves everything unchanged.
            shomareh_factor_pardakht = DirectCast(grid.CurrentItem, DataRowView).Item("shomareh").ToString
            tarikh_factor_pardakht = DirectCast(grid.CurrentItem, DataRowView).Item("tarikh").ToString
            wind_nemoneh_box.Text = "پرداخت ها"
        Catch ex As Exception

        End Try

    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Me.Uid, "کل چکهای پرداختی / پاس شده و پاس نشده")
    End Sub
End Class
