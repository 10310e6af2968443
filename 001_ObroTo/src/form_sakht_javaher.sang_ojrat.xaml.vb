Imports DevExpress.Xpf.Grid
Imports DevExpress.Printing
Imports DevExpress.Xpf.Printing
Imports Welrarel_sql.Module1
Imports System.Windows
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.Controls
Imports System.Windows.Controls
Imports System.Data.SqlClient


Partial Public Class form_sakht_javaher
    Inherits System.Windows.Controls.UserControl

    Private Sub view_sang_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view_sang.CellValueChanged
        Dim value = e.Value
        If chang_tekrar = True Then Exit Sub
        Dim row = e.RowHandle
        If row < 0 Then Exit Sub
        Try
            If e.Column.FieldName = "ril" Then
                Dim jam_ril = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")
                jam_sang_ojrat.Content = String.Format("{0:N0}", jam_ril)
                mandeh_sang_ojrat.Content = format_number_ril(grid_kol.CurrentItem("ojrat_ril") - jam_ril)
                ght_shodeh_vahed.Content = String.Format("{0:N0}", jam_ril / grid_kol.CurrentItem("vazn_payeh"))
            End If

        Catch ex As Exception

        End Try

        If grid_sang.CurrentItem("id").ToString < "1" Then
            If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) = False Then
                payam_msgbox("این امکان برای شما تعریف نشده") : Exit Sub
            End If
            Dim max_id As String = "0"
            Try
                max_id = takdata_execute_table.tak_Data("INSERT INTO javaher_sang    (id_javaher,noe,vazn,tedad,ril,id_kharid)  VALUES   ('" & _codjavaher & "',1,0,0,0," & grid_kol.CurrentItem("id_kharid") & ") ; select SCOPE_IDENTITY()").ToString
            Catch ex As Exception
                payam_msgbox(ex.Message) : Exit Sub
            End Try
            chang_tekrar = True : grid_sang.SetCellValue(row, "id", max_id) : chang_tekrar = False
        End If


        Dim sql As String = "update javaher_sang set " & e.Column.FieldName & " = N'" & Replace(e.Value & "", "'", "''") & "' where id = " & grid_sang.CurrentItem("id").ToString

        Try
            ' sqlExecute hides every error, so tak_Data runs the update and a failure is shown.
            takdata_execute_table.tak_Data(sql)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

        If e.Column.FieldName = "name_sang" Then

            combo_sang.ItemsSource = takdata_execute_table.databasetable("SELECT  name_sang  as نام FROM javaher_sang where noe=1   and  id_kharid='" & grid_kol.CurrentItem("id_kharid") & "'   union select name  from kala   where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )")

        End If

    End Sub
    Private Sub view_ojrat_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view_ojrat.CellValueChanged
        If chang_tekrar = True Then Exit Sub
        Dim row = e.RowHandle
        If row < 0 Then Exit Sub
        Try
            If e.Column.FieldName = "ril" Then
                Dim jam_ril = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")
                jam_sang_ojrat.Content = String.Format("{0:N0}", jam_ril)
                mandeh_sang_ojrat.Content = format_number_ril(grid_kol.CurrentItem("ojrat_ril") - jam_ril)
                ght_shodeh_vahed.Content = String.Format("{0:N0}", jam_ril / grid_kol.CurrentItem("vazn_payeh"))
            End If
        Catch ex As Exception
        End Try
        If grid_ojrat.CurrentItem("id").ToString < "1" Then
            If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) = False Then
                payam_msgbox("این امکان برای شما تعریف نشده") : Exit Sub
            End If
            Dim max_id As String = "0"
            Try
                max_id = takdata_execute_table.tak_Data("INSERT INTO javaher_sang    (id_javaher,noe,vazn,tedad,ril,id_kharid)  VALUES   ('" & _codjavaher & "',2,0,0,0," & grid_joz.CurrentItem("id") & ") ; select SCOPE_IDENTITY()").ToString
            Catch ex As Exception
                payam_msgbox(ex.Message) : Exit Sub
            End Try
            chang_tekrar = True : grid_ojrat.SetCellValue(row, "id", max_id) : chang_tekrar = False
        End If
        Dim sql As String = "update javaher_sang set " & e.Column.FieldName & " = N'" & Replace(e.Value & "", "'", "''") & "' where id = " & grid_ojrat.CurrentItem("id").ToString
        Try
            takdata_execute_table.tak_Data(sql)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub
    Private Sub textbox_sharh_javaher_LostFocus(sender As Object, e As RoutedEventArgs) Handles textbox_sharh_javaher.LostFocus
        takdata_execute_table.sqlExecute("update kharid set sharh_kala_dar_in_kharid = N'" & Replace(Left(textbox_sharh_javaher.Text, 30), "'", "''") & "' where  id= '" & grid_kol.CurrentItem("id_kharid") & "'  ")
    End Sub
    Private Sub namaysh_javaher_form()
        If grid_javaher.Visibility = Windows.Visibility.Visible Then
            grid_javaher.Visibility = Windows.Visibility.Hidden
        Else
            grid_javaher.Visibility = Windows.Visibility.Visible
        End If
        If grid_javaher.Visibility = Windows.Visibility.Visible Then namaysh_javaher()
    End Sub
    Private Sub group_javaher_IsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles group_javaher.IsVisibleChanged
        If group_javaher.Visibility = Windows.Visibility.Visible Then
            group_kaghaz_bad.Visibility = Windows.Visibility.Collapsed
        Else
            group_kaghaz_bad.Visibility = Windows.Visibility.Visible
        End If
    End Sub
    Private Sub TextBox_nerkh_frosh_LostFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_nerkh_frosh.LostFocus
        nerkh_frosh_javaher(1)
    End Sub
    Private Sub TextBox_nerkh_frosh_kol_LostFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_nerkh_frosh_kol.LostFocus
        nerkh_frosh_javaher(2)
    End Sub
    Private Sub TextBox_nerkh_frosh_ba_tala_LostFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_nerkh_frosh_ba_tala.LostFocus
        nerkh_frosh_javaher(3)
    End Sub
    Private Sub nerkh_frosh_javaher(ByVal noe)
        Try
            Dim pish_tala = vazn_tala * ghimat_roz_tala.EditValue
            Dim vazn_tala_d = vazn_tala
            Dim ghk, kol, ba_tala As Double
            If noe = 1 Or noe = 4 Then
                ghk = TextBox_nerkh_frosh.Text : kol = ghk * vazn_tala_d : ba_tala = kol + pish_tala
            End If
            If noe = 2 Then
                kol = TextBox_nerkh_frosh_kol.Text : ghk = kol / vazn_tala_d : ba_tala = kol + pish_tala
            End If
            If noe = 3 Then
                ba_tala = TextBox_nerkh_frosh_ba_tala.Text
                kol = ba_tala - pish_tala
                ghk = kol / vazn_tala_d
            End If
            TextBox_nerkh_frosh.Text = ghk
            TextBox_nerkh_frosh_kol.Text = kol
            TextBox_nerkh_frosh_ba_tala.Text = ba_tala
            If noe = 4 Then Exit Sub
            Dim sql As String = "update kharid set pish_farz_1_frosh='" & Replace(TextBox_nerkh_frosh.Text & "", "'", "''") & "' where id = " & grid_kol.CurrentItem("id_kharid")
            Try
                takdata_execute_table.sqlExecute(sql)
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub
    Private Sub grid_1_ItemsSource()
        grid_kol.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.javaher_sakht_kol('" & StoredProcedures.num_Integer(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text & "", "'", "''") & "')   ")
    End Sub
    Private Sub grid_joz_ItemsSource()
        view.Focus()
        view.ScrollIntoView(view.FocusedRowHandle)
        view.ShowEditor()
        Dim codjavaher As Object
        Try
            codjavaher = grid_kol.CurrentItem("id")
        Catch ex As Exception
            grid_joz.ItemsSource = "" : Exit Sub
        End Try
        If tab_index = 0 Then
            grid_joz.ItemsSource = takdata_execute_table.databasetable("select * from dbo.javaher_sakht('" & StoredProcedures.num(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text & "", "'", "''") & "','" & Replace(grid_kol.CurrentItem("kod_javaher") & "", "'", "''") & "')  where kod_noe_kharid =31 ")
            vazn_tahvili.IsEnabled = True
        End If
        If tab_index = 1 Then
            grid_joz.ItemsSource = takdata_execute_table.databasetable("select * from dbo.javaher_sakht('" & StoredProcedures.num(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text & "", "'", "''") & "','" & Replace(grid_kol.CurrentItem("kod_javaher") & "", "'", "''") & "')  where kod_noe_kharid  in (32,35) ")
            vazn_tahvili.IsEnabled = False
            If grid_joz.VisibleRowCount = 0 Then combo_ashkhas2.Text = combo_ashkhas.Text
        End If
        If tab_index = 2 Then
            grid_joz.ItemsSource = takdata_execute_table.databasetable("select * from dbo.javaher_sakht('" & StoredProcedures.num(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text & "", "'", "''") & "','" & Replace(grid_kol.CurrentItem("kod_javaher") & "", "'", "''") & "')  where kod_noe_kharid =33 ")
            vazn_tahvili.IsEnabled = False
            If grid_joz.VisibleRowCount = 0 Then combo_ashkhas3.Text = combo_ashkhas.Text
        End If
        If tab_index = 3 Then
            grid_joz.ItemsSource = takdata_execute_table.databasetable("select * from dbo.javaher_sakht('" & StoredProcedures.num(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text & "", "'", "''") & "','" & Replace(grid_kol.CurrentItem("kod_javaher") & "", "'", "''") & "')  ")
            jam_kol()
            vazn_tahvili.IsEnabled = False
        End If

    End Sub


End Class
