' Shows floating gold receivables, the rows returned by dbo.sorat_motalebat_shenavar_aghsat(1), in
' a grid, and lets the user delete entries from hesab_aghsati. On load, rows with ril = 0 are
' deleted before the grid is bound, and refresh re-runs the same query. Deleting by button or by
' the Delete key removes the database row first and then the focused grid row. The ww window is
' linked to this control at construction and closed on Escape.
Imports System.Windows.Markup
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class sorat_motalebat_shenavar_tala

    Private ReadOnly ww As New Win_Nemoneh

    Public Sub New()

        ' این فراخوانی مورد نیاز طراح است.
        InitializeComponent()



        ' پس از فراخوانی InitializeComponent موارد اضافی خود را در اینجا اضافه کنید.
        Me.Uid = "صورتحساب اشخاص"
        ' Links the window to this control so that Escape can later close it through ww.
        ww.user_control = Me


    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        model_print_grid.printgrid(grid, " مطالبات شناور - طلا", "")
    End Sub

    Private Sub image_ashkhas_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_ashkhas.MouseDown, grid.MouseDoubleClick
        Try
            ' If there is no current row, the exception is swallowed and name_hesab_daftar keeps
            ' its old value, but the box text below is still set.
            name_hesab_daftar = DirectCast(grid.CurrentItem, System.Data.DataRowView).Item("name")
        Catch ex As Exception
        End Try
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub

    Private Sub image_refresh_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        grid.ItemsSource = databasetable(" select * from dbo.sorat_motalebat_shenavar_aghsat(1)")

    End Sub

    Private Sub button_hazf_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_hazf.Click
        If grid.CurrentItem Is Nothing Then Exit Sub

        ' Single quotes in the id are doubled so the value stays inside the SQL literal; for
        ' example, a'b becomes a''b.
        sqlExecute("delete hesab_aghsati where id='" & Replace(Convert.ToString(DirectCast(grid.CurrentItem, System.Data.DataRowView).Item("id")), "'", "''") & "' ")
        If (grid.IsValidRowHandle(view.FocusedRowHandle)) Then
            view.DeleteRow(view.FocusedRowHandle)
        End If


    End Sub

    Private Sub sorat_motalebat_shenavar_tala_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' This cleanup runs before binding, so the grid never shows rows that still have ril = 0.
        sqlExecute("delete hesab_aghsati where ril=0")
        grid.ItemsSource = databasetable(" select * from dbo.sorat_motalebat_shenavar_aghsat(1)")

    End Sub

    Private Sub sorat_motalebat_shenavar_tala_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown


        ' PreviewKeyDown on the control sees Delete before the grid does and runs the same delete
        ' as the button.
        If (e.Key = Key.Delete AndAlso grid.CurrentItem IsNot Nothing) Then


            sqlExecute("delete hesab_aghsati where id='" & Replace(Convert.ToString(DirectCast(grid.CurrentItem, System.Data.DataRowView).Item("id")), "'", "''") & "'")
            If (grid.IsValidRowHandle(view.FocusedRowHandle)) Then
                view.DeleteRow(view.FocusedRowHandle)
            End If

        End If

        If e.Key = Key.Escape Then

            ww.Close()

        End If

    End Sub

    Private Sub namayesh_motalebat_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat_tala.MouseDown

        Dim str As String = payam_kod_bedehkaran_tala()
    End Sub

    Private Sub titl_bala_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles titl_bala.MouseDown

        ' Each click toggles between "n3" and "n0"; any other value becomes "n3".
        If label_mack.Content = "n3" Then
            label_mack.Content = "n0"
        Else
            label_mack.Content = "n3"
        End If

    End Sub

End Class
