' Fills the grid on load from the _gardesh_sarmayeh view and labels each row by whether its debit
' is positive. Selecting a row stores that row's tafzil_1_name in name_hesab_daftar, and a
' double-click then sets wind_nemoneh_box.Text.
Imports System.Data
Partial Public Class sharik_gozaresh_sarmayeh
    Inherits UserControl

    Public Sub New()

        ' This call is required by the InitializeComponent method.
        InitializeComponent()

        Me.Uid = "قرارداد های شرکاء"

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub sharik_gozaresh_sarmayeh_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Dim str As String
        ' Any debit of zero or less takes the ELSE label, so a row with debit 0 and credit 500
        ' shows the deposit text.
        str = "SELECT   tafzil_1_name, tafzil_1,tarikh, CASE WHEN debit > 0 THEN 'برداشت از سرمایه' ELSE 'واریز به سرمایه' END AS sharh, debit, credit, roz, gardesh  " _
             & "FROM dbo._gardesh_sarmayeh "
        grid.ItemsSource = takdata_execute_table.databasetable(str).DefaultView
    End Sub

    Private Sub grid_MouseDoubleClick(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        wind_nemoneh_box.Text = "دفتر حساب"
    End Sub

    Private Sub grid_SelectedItemChanged(sender As System.Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        ' Each item is a DataRowView because the source is a DataView, and the column key must
        ' match the query's column name.
        name_hesab_daftar = CType(grid.CurrentItem, DataRowView).Item("tafzil_1_name").ToString
    End Sub


End Class
