' Lists the rows of _daraei_kharid_moaf_daraei in a grid on load and shows a message instead if
' the query fails. One Win_Nemoneh window, ww, is reused: double-clicking a row maximizes it with
' a new dafdar_tafzil control, and the exit image closes it.
Imports System.Windows
Imports DevExpress.Xpf.Grid


Public Class daraei_kharid_moaf_daraei
    ReadOnly ww As New Win_Nemoneh()

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Uid = "سند حسابداری"


    End Sub

    Private Sub daraei_kharid_moaf_daraei_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded


        Dim s As String

        s = "SELECT  *  FROM _daraei_kharid_moaf_daraei "


        Try
            grid.ItemsSource = databasetable(s).DefaultView
        Catch ex As Exception
            payam_msgbox("بایستی قبلا  انتقال اطلاعات به دارائی اجرا شود")
        End Try


    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs)
        Dim uc As New dafdar_tafzil
        ww.WindowState = WindowState.Maximized
        ww.user_control = uc

    End Sub

    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs)

        ' Stores the current row's tafzil_1_name in name_hesab_daftar each time the selection
        ' changes.
        name_hesab_daftar = CType(grid.CurrentItem, DataRowView)("tafzil_1_name").ToString

    End Sub

    Private Sub Image_MouseDown_1(sender As Object, e As Input.MouseButtonEventArgs) Handles image_exit.MouseDown

        ' Closes ww only when the clicked element is the image named image_exit.
        If CType(e.Source, Controls.Image).Name.ToString = "image_exit" Then
            ww.Close()

        End If
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        Dim s As String = " گزارش خرید های معاف از کسورات دارائی   "
        model_print_grid.printgrid(grid, s, "")
    End Sub
End Class
