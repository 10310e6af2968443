' Lets the user pick a month and lists that month's entries for the current fiscal year in a grid,
' which can then be handed to the shared grid printer. On load, a fixed twelve-row month list
' fills the combo and the current month is preselected. Each month change rebuilds the query from
' a stored template and reloads the grid.
Imports System.Windows
Imports System.Windows.Input

Class daraei_daftar_a

    Private Sub daraei_daftar_a_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The unions yield twelve rows whose ids are two-digit, zero-padded strings, so they match
        ' the two-character month text taken from tarikh_roz below.
        Dim sqll As String = " select * from (  select '01' as id ,'فروردین' as name union select '02' as id ,'اردیبهشت' as name  union  select '03' as id ,'خرداد' as name union select '04' as id ,'تیر' as name  union  select '05' as id ,'مرداد' as name union select '06' as id ,'شهریور' as name  union  select '07' as id ,'مهر' as name union select '08' as id ,'آبان' as name  union  select '09' as id ,'آذر' as name union select '10' as id ,'دی' as name  union  select '11' as id ,'بهمن' as name union select '12' as id ,'اسفند' as name  ) as noe"
        Dim tabl_noe As DataTable = takdata_execute_table.databasetable(sqll)
        combo_mah.ItemsSource = tabl_noe
        ' Mid takes characters 6–7, which for a yyyy/mm/dd string is the two-digit month id.
        combo_mah.EditValue = Mid(tarikh_roz, 6, 2)
    End Sub
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "سند حسابداری"
    End Sub

    Private Sub combo_mah_SelectedIndexChanged(sender As Object, e As RoutedEventArgs) Handles combo_mah.SelectedIndexChanged
        Dim sqll As String = file_dll_read("daraei_daftar_a")
        ' Replace swaps every occurrence of each placeholder, so the template may use the year and
        ' month more than once.
        sqll = Replace(sqll, "sal_bayegani", sal_mali.ToString)
        sqll = Replace(sqll, "mah_bayegani", combo_mah.EditValue.ToString)
        Try
            ' If the query fails, the grid is cleared and the error message is shown.
            grid.ItemsSource = takdata_execute_table.databasetable(sqll).DefaultView
        Catch ex As Exception
            grid.ItemsSource = Nothing
            MessageBox.Show(ex.Message)

        End Try
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' The third argument is empty here, unlike the quarterly report, which passes its chosen
        ' quarter.
        Call model_print_grid.printgrid(grid, " دفتر روزنامه - صاحبان مشاغل بند الف ماده 95 قانون مالیات های مستقیم ", "")
    End Sub
End Class
