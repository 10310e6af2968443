' Loads every row of the _daraei_frosh_not_kod table into the grid on load, and shows a message
' instead if the query fails. Selecting a row copies its tafzil_1_name into the shared
' name_hesab_daftar, and the Excel image exports the grid through printgrid. One Win_Nemoneh
' window is created in the constructor and reused: a double-click gives it a new dafdar_tafzil
' control and maximizes it, and the exit image closes it.
Imports sharik_sql
Imports System.Data
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.NavBar
Imports System.Windows.Input

Public Class daraei_frosh_not_kod

    ''' <summary>
    ''' This field is assigned before InitializeComponent runs, so the event handlers that use it do
    ''' not see Nothing.
    ''' </summary>
    Private ReadOnly ww As Win_Nemoneh

    Sub New()
        Me.ww = New Win_Nemoneh()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "سند حسابداری"
    End Sub
    Private Sub daraei_frosh_not_kod_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Dim dv As DataView
        Dim dt As DataTable

        Dim sql_query As String = "SELECT  *  FROM _daraei_frosh_not_kod "

        Try
            dt = takdata_execute_table.databasetable(sql_query)
            dv = dt.DefaultView
            grid.ItemsSource = dv
        Catch ex As Exception
            payam_msgbox("بایستی قبلا  انتقال اطلاعات به دارائی اجرا شود")
        End Try

    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Dim user_control2 As New dafdar_tafzil

        ww.WindowState = Windows.WindowState.Maximized
        ww.user_control = user_control2

    End Sub
    Private Sub grid_SelectedItemChanged(sender As System.Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)

        Dim row1 As System.Data.DataRowView
        Dim row_name1 As String
        row1 = CType(grid.CurrentItem, System.Data.DataRowView)
        row_name1 = row1("tafzil_1_name").ToString


        name_hesab_daftar = row_name1

    End Sub

    Private Sub Image_MouseDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        ' Checks the name of the routed event's source before closing the shared window.
        If CType(e.Source, System.Windows.Controls.Image).Name.ToString = "image_exit" Then
            ww.Close()
        End If
    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, " گزارش فروش های بالاتر از مبلغ حد نصاب معاملات : بدون دریافت کد ملی یا اقتصادی (امتناع)   ", "")


    End Sub
    
End Class
