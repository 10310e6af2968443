' Loads every row of the _daraei_frosh_moaf_daraei table into a DevExpress grid when the control
' loads. Selecting a row stores its tafzil_1_name in the shared name_hesab_daftar, and the Excel
' image exports the grid through printgrid. If the query throws, the grid stays unbound and a
' message is shown instead, so the table must be filled before this control loads.
Imports sharik_sql
Imports System.Data
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.NavBar
Imports System.Windows.Input

Public Class daraei_frosh_moaf_daraei

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Uid = "سند حسابداری"
    End Sub
    
    Private Sub daraei_frosh_moaf_daraei_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Dim dv As DataView
        Dim dt As DataTable

        Dim sql_query As String = "SELECT  *  FROM _daraei_frosh_moaf_daraei "

        Try
            dt = takdata_execute_table.databasetable(sql_query)

            dv = dt.DefaultView
            grid.ItemsSource = dv
        Catch ex As Exception
            payam_msgbox("بایستی قبلا  انتقال اطلاعات به دارائی اجرا شود")
        End Try

    End Sub

    
    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        wind_nemoneh_box.Text = "دفتر حساب"

    End Sub

    Private Sub grid_SelectedItemChanged(sender As System.Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)

        Dim row1 As System.Data.DataRowView
        Dim row_name1 As String
        row1 = CType(grid.CurrentItem, System.Data.DataRowView)
        ' CurrentItem can be Nothing when the selection is cleared, so the handler exits before
        ' reading a column, and name_hesab_daftar keeps its previous value.
        If row1 Is Nothing Then Exit Sub
        row_name1 = row1("tafzil_1_name").ToString


        name_hesab_daftar = row_name1

    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, " گزارش فروش های معاف از کسورات دارائی  ", "")


    End Sub
End Class
