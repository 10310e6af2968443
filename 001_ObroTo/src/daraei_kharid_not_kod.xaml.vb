' Window that fills a grid with every row of the _daraei_kharid_not_kod table when it loads, keeps
' the selected row's tafzil_1_name in name_hesab_daftar, and exports the grid through printgrid
' with a fixed title.
Imports System.Windows.Input

Public Class daraei_kharid_not_kod

    Private Sub daraei_kharid_not_kod_Loaded(sender As Object, e As Windows.RoutedEventArgs) Handles Me.Loaded
        Dim st1 As String = ""

        st1 = "SELECT  *  FROM _daraei_kharid_not_kod "

        Try
            grid.ItemsSource = databasetable(st1).DefaultView
        Catch
            payam_msgbox("بایستی قبلا  انتقال اطلاعات به دارائی اجرا شود")
        End Try

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Me.Uid = "سند حسابداری"
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub grid_MouseDoubleClick(sender As Object, e As Windows.Input.MouseButtonEventArgs)
        wind_nemoneh_box.Text = "دفتر حساب"
    End Sub
    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)

        ' Rows are DataRowView because the grid was bound to the table's DefaultView on load.
        name_hesab_daftar = CType(grid.CurrentItem, System.Data.DataRowView)("tafzil_1_name").ToString

    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown

        printgrid(grid, " گزارش خرید های بالاتر از مبلغ حد نصاب معاملات : بدون دریافت کد ملی یا اقتصادی  ", "")

    End Sub
End Class
