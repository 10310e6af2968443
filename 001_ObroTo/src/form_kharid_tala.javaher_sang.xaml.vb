Imports System.Windows.Controls
Imports sharik_sql
Imports System.Linq
Imports System.Windows.Input
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Transactions
Imports System.ServiceProcess
Imports System.Management
Imports DevExpress.XtraReports.UI
Imports DevExpress.Xpf.PivotGrid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.PDF
Imports DevExpress.XtraPivotGrid.XlsExport
Imports DevExpress.XtraPivotGrid.XlsxExport
Imports DevExpress.Xpf.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports module_grid_baraye_chap
Imports Intek.PcPosLibrary
Imports System
Imports System.Data
Imports DevExpress.Xpf.LayoutControl


Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl

    Private Sub view_sang_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view_sang.CellValueChanged
        Dim new_val = e.Value
        Dim id_sang As String
        Dim s As String
        Dim id_row As Integer

        If chang_tekrar = True Then Exit Sub
        '----------------
        id_row = e.RowHandle
        If id_row < 0 Then Exit Sub
        '----------------------
        Try
            If e.Column.FieldName = "ril" Then
                Dim jam As Double = model_grid_control.jam_grid_control(grid_sang, "ril") + model_grid_control.jam_grid_control(grid_ojrat, "ril")
                jam_sang_ojrat.Content = String.Format("{0:N0}", jam)
                mandeh_sang_ojrat.Content = format_number_ril(CType(CType(grid.CurrentItem, System.Data.DataRowView)("ojrat_ril") - jam, Double))
                ght_shodeh_vahed.Content = String.Format("{0:N0}", jam / CType(grid.CurrentItem, System.Data.DataRowView)("vazn"))

            End If
        Catch ex As Exception

        End Try

        '-----------sabt araei ------------------

        If CType(grid_sang.CurrentItem, System.Data.DataRowView)("id").ToString < "1" Then
            If dasrasi_user.dasrasi_sabt_save(Uid, tarikh_roz) Then
            Else
                module_payamha.payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If

            id_sang = "0"
            Try
                id_sang = javaher_sang_jadid(1)
            Catch ex As Exception
                module_payamha.payam_msgbox(ex.Message)
                Exit Sub
            End Try
            If id_sang = "" Then Exit Sub
            chang_tekrar = True
            grid_sang.SetCellValue(id_row, "id", id_sang)
            chang_tekrar = False
        End If

        '-----------------------
        s = "update javaher_sang set " + e.Column.FieldName + " = N'" & Replace(e.Value & "", "'", "''") & "' where id = " + CType(grid_sang.CurrentItem, System.Data.DataRowView)("id").ToString()

        Try
            ' sqlExecute hides every error, so tak_Data runs it and the failure reaches the catch.
            takdata_execute_table.tak_Data(s)
        Catch ex As Exception
            chang_tekrar = True
            grid_sang.SetCellValue(id_row, e.Column.FieldName, e.OldValue)
            chang_tekrar = False
            module_payamha.payam_msgbox(ex.Message)
            Exit Sub
        End Try

        If e.Column.FieldName = "name_sang" Then
            combo_sang.ItemsSource = takdata_execute_table.databasetable("SELECT  name_sang  as نام FROM javaher_sang where noe=1   and  id_kharid='" & CType(grid.CurrentItem, System.Data.DataRowView)("id") & "'   union select name  from kala   where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )")
        End If

    End Sub

    Private Sub view_ojrat_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view_ojrat.CellValueChanged
        If chang_tekrar = True Then Exit Sub
        '-------------------
        Dim s As String

        Dim id_row = e.RowHandle
        If id_row < 0 Then Exit Sub
        '------------------------
        Try

            If e.Column.FieldName = "ril" Then
                Dim jam As Double = model_grid_control.jam_grid_control(grid_sang, "ril") + model_grid_control.jam_grid_control(grid_ojrat, "ril")
                jam_sang_ojrat.Content = String.Format("{0:N0}", jam)
                mandeh_sang_ojrat.Content = format_number_ril(CType(CType(grid.CurrentItem, System.Data.DataRowView)("ojrat_ril") - jam, Double))
                ght_shodeh_vahed.Content = String.Format("{0:N0}", jam / CType(grid.CurrentItem, System.Data.DataRowView)("vazn"))

            End If
        Catch
        End Try
        Dim id_ojrat As String

        '-----------sabt araei ------------------

        If CType(grid_ojrat.CurrentItem, System.Data.DataRowView)("id").ToString < "1" Then
            If dasrasi_user.dasrasi_sabt_save(Uid, tarikh_roz) Then
            Else
                module_payamha.payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If

            id_ojrat = "0"
            Try
                id_ojrat = javaher_sang_jadid(2)
            Catch ex As Exception
                module_payamha.payam_msgbox(ex.Message)
                Exit Sub
            End Try
            If id_ojrat = "" Then Exit Sub
            chang_tekrar = True
            grid_ojrat.SetCellValue(id_row, "id", id_ojrat)
            chang_tekrar = False
        End If

        '-----------------------
        s = "update javaher_sang set " + e.Column.FieldName + " = N'" & Replace(e.Value & "", "'", "''") & "' where id = " + CType(grid_ojrat.CurrentItem, System.Data.DataRowView)("id").ToString()

        Try
            ' sqlExecute hides every error, so tak_Data runs it and the failure reaches the catch.
            takdata_execute_table.tak_Data(s)
        Catch ex As Exception
            chang_tekrar = True
            grid_ojrat.SetCellValue(id_row, e.Column.FieldName, e.OldValue)
            chang_tekrar = False
            module_payamha.payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>Inserts an empty stone (noe 1) or labour (noe 2) row of the jewel under the current purchase line and returns its id.</summary>
    Private Function javaher_sang_jadid(ByVal noe As Integer) As String
        Return takdata_execute_table.tak_Data("INSERT INTO javaher_sang    (id_javaher,noe,vazn,tedad,ril,id_kharid)  VALUES   ('" + Replace(_codjavaher & "", "'", "''") + "'," & noe & ",0,0,0," & CType(grid.CurrentItem, System.Data.DataRowView)("id") & ") ; SELECT CAST(SCOPE_IDENTITY() AS int)") & ""
    End Function

    Private Sub textbox_sharh_javaher_LostFocus(sender As Object, e As RoutedEventArgs) Handles textbox_sharh_javaher.LostFocus
        takdata_execute_table.sqlExecute("update kala set sharh = N'" + Replace(Microsoft.VisualBasic.Left(textbox_sharh_javaher.Text, 30), "'", "''") + "' where  full_kod= '" + Replace(_codjavaher & "", "'", "''") + "'  ")
    End Sub
    Private Sub namayesh_javaher_form()
        '------------------------
        If grid_javaher.Visibility = System.Windows.Visibility.Visible Then
            grid_javaher.Visibility = Visibility.Hidden
        Else
            grid_javaher.Visibility = Visibility.Visible
        End If
        '------------------------
        If grid_javaher.Visibility = System.Windows.Visibility.Visible Then
            namayesh_javaher()
        End If
    End Sub
    Private Sub group_javaher_IsVisibleChanged(ByVal sender As System.Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs) Handles group_javaher.IsVisibleChanged
        If group_javaher.Visibility = System.Windows.Visibility.Visible Then
            group_kaghaz_bad.Visibility = System.Windows.Visibility.Collapsed
        Else
            group_kaghaz_bad.Visibility = System.Windows.Visibility.Visible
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
    Private Sub nerkh_frosh_javaher(noe)
        Try
            Dim ghimat_roz_tala, vazn As Object
            Dim nerkh_frosh_tak, nerkh_frosh_kol, nerkh_ba_tala As Double
            ghimat_roz_tala = CType(grid.CurrentItem, System.Data.DataRowView)("standard_vazn") * arzesh_roz_tala
            '---------------
            vazn = CType(grid.CurrentItem, System.Data.DataRowView)("vazn")
            '--------------
            If noe = 1 Or noe = 4 Then
                nerkh_frosh_tak = TextBox_nerkh_frosh.Text
                nerkh_frosh_kol = nerkh_frosh_tak * vazn
                nerkh_ba_tala = nerkh_frosh_kol + ghimat_roz_tala
            End If
            If noe = 2 Then
                nerkh_frosh_kol = TextBox_nerkh_frosh_kol.Text
                nerkh_frosh_tak = nerkh_frosh_kol / vazn

                nerkh_ba_tala = nerkh_frosh_kol + ghimat_roz_tala
            End If
            If noe = 3 Then
                nerkh_ba_tala = TextBox_nerkh_frosh_ba_tala.Text
                nerkh_frosh_kol = nerkh_ba_tala - ghimat_roz_tala
                nerkh_frosh_tak = nerkh_frosh_kol / vazn
            End If
            '----------------

            '----------------------------------------
            TextBox_nerkh_frosh.Text = nerkh_frosh_tak
            TextBox_nerkh_frosh_kol.Text = nerkh_frosh_kol
            TextBox_nerkh_frosh_ba_tala.Text = nerkh_ba_tala
            If noe = 4 Then
                Exit Sub
            End If
            Dim s As String = "update kharid set pish_farz_1_frosh='" + TextBox_nerkh_frosh.Text + "' where id = " & CType(grid.CurrentItem, System.Data.DataRowView)("id")

            Try
                takdata_execute_table.sqlExecute(s)
                other_chang = True
                grid.SetCellValue(view.FocusedRowHandle, "pish_farz_1_frosh", (TextBox_nerkh_frosh.Text))
                grid.RefreshRow(view.FocusedRowHandle)
            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try
    End Sub
    Private Sub TextBox_new_kala_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles TextBox_new_kala.LostKeyboardFocus
        If TextBox_new_kala.Text > "" Then
            Dim code_kala As String = combokala.value_combo
            Dim name_kala = label_new_kala.Content & " " & TextBox_new_kala.Text
            Dim vahed_kala As String = takdata_execute_table.tak_Data("select vahed_meghdari from kala where full_kod='" + Replace(code_kala & "", "'", "''") + "'")

            If dasrasi_user.dasrasi_sabt_save("تعریف کالا", tarikh_roz) Then
            Else
                module_payamha.payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If
            Dim s As Object = "insert into kala ( kala_active,groh_kala_id,dasteh_kala_id,kala_id,vahed_meghdari,name)  " +
                "VALUES ('1','" + Replace(Microsoft.VisualBasic.Left(code_kala, 3), "'", "''") + "','" + Replace(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(code_kala, 6), 3), "'", "''") +
                "',(select isnull((select max(convert(int,kala_id))+1 from kala where kala_id<999999000  and  groh_kala_id ='" + Replace(Microsoft.VisualBasic.Left(code_kala, 3), "'", "''") +
                "' and  dasteh_kala_id ='" + Replace(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(code_kala, 6), 3), "'", "''") +
                "' ),1)) ,'" + Replace(vahed_kala & "", "'", "''") + "',N'" & Replace(name_kala, "'", "''") & "')"

            Try
                takdata_execute_table.tak_Data(CStr(s))
                takdata_execute_table.sqlExecute("update kala  set full_kod= (CONVERT([nvarchar](16),(format(CONVERT([int],[groh_kala_id]),'000')+format(CONVERT([int],[dasteh_kala_id]),'000'))+format(CONVERT([int],[kala_id]),'0000000000'))) where  isnull(full_kod,'')=''")
            Catch ex As Exception
                module_payamha.payam_msgbox(ex.Message)
                Exit Sub
            End Try
            TextBox_new_kala.Text = ""
            combokala.Text = name_kala
            combokala.combo_refresh = True
            StackPanel_new_kala.Visibility = Visibility.Collapsed
        End If
    End Sub

    Private Sub TextBox_new_kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles TextBox_new_kala.PreviewKeyDown
        If e.Key = Key.Escape Or e.Key = Key.Enter Then
            If e.Key = Key.Escape Then
                TextBox_new_kala.Text = ""
            End If
            StackPanel_new_kala.Visibility = Visibility.Collapsed
            e.Handled = True
            combokala.Focus()
        End If
    End Sub

    Private Sub label_sharh_kharid_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles label_sharh_kharid.MouseDown

        is_sharh_faktor = Not is_sharh_faktor

        If is_sharh_faktor = False Then
            label_sharh_kharid.Content = "شرح خرید"

        Else
            label_sharh_kharid.Content = "شرح فاکتور"
        End If
    End Sub

    Private Sub sharh_kala_dar_in_kharid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles sharh_kala_dar_in_kharid.KeyDown
        Dim shomareh_fac, tarikh_fac As String
        Try

            If e.Key = Key.Enter And grid.VisibleRowCount > 0 Then
                tarikh_fac = tarikh_persianDatePicker.text
                shomareh_fac = shomareh.Text

                '-------------------------------
                If is_sharh_faktor And sharh_kala_dar_in_kharid.Text <> CType(grid.CurrentItem, System.Data.DataRowView)("sharh_kala_dar_in_kharid") Then

                    If module_payamha.msgbox_eslah("آيا مايليد این شرح در کل فاکتور ثبت شود ؟ ", 4, "تغییرات شرح فاکتور خرید") = 6 Then


                        Dim str As Object = "update kharid set sharh_kala_dar_in_kharid ='" +
                            Replace(Microsoft.VisualBasic.Mid(sharh_kala_dar_in_kharid.Text, 1, 70), "'", "''") + "' where ( tarikh ='" + Replace(tarikh_fac, "'", "''") + "' and shomareh_factor ='" + Replace(shomareh_fac, "'", "''") + "' and isnull(sharh_kala_dar_in_kharid,'') ='' ) or id='" & CType(grid.CurrentItem, System.Data.DataRowView)("id") & "'"
                        takdata_execute_table.sqlExecute(str)

                        is_sharh_faktor = False
                        label_sharh_kharid.Content = "شرح خرید"
                        grid.ItemsSource = takdata_execute_table.databasetable(" select * from  dbo.kharid_faktor('" & StoredProcedures.num_Integer(shomareh.Text) & "','" + Replace(tarikh_persianDatePicker.text & "", "'", "''") + "', 1)")
                    End If
                Else
                    If is_sharh_faktor = False And sabt.ischecked = True And sharh_kala_dar_in_kharid.Text <> CType(grid.CurrentItem, System.Data.DataRowView)("sharh_kala_dar_in_kharid") Then


                        If module_payamha.msgbox_eslah("آيا مايليد شرح این کالا تغییر داده شود ؟ ", 4, "تغییرات شرح  خرید") = 6 Then
                            Dim str As Object = "update kharid set sharh_kala_dar_in_kharid ='" +
                                Replace(Microsoft.VisualBasic.Mid(sharh_kala_dar_in_kharid.Text, 1, 70), "'", "''") + "' where  id='" & CType(grid.CurrentItem, System.Data.DataRowView)("id") & "'"
                            takdata_execute_table.sqlExecute(str)
                        End If


                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub image_yaddasht_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_yaddasht.MouseDown

        name_hesab_daftar = comboashkhas.Text
        Dim m As New yaddasht
    End Sub

    Private Sub list_box_noe_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles list_box_noe.SelectionChanged
        If list_box_noe.SelectedIndex = 0 Then
            text_list12.Visibility = Visibility.Collapsed
            text_list11.Visibility = Visibility.Visible

        Else
            text_list11.Visibility = Visibility.Collapsed
            text_list12.Visibility = Visibility.Visible

        End If
    End Sub

    Private Sub ayar_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ayar.GotFocus
        Try
            box_name = "ayar"
            If ayar.EditValue = 0 Or LTrim(ayar.Text) = "" Then
                ayar.Text = "750"
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub vazn_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles vazn.GotFocus
        Try
            box_name = "vazn"
            If tab_index = 1 Then
                arzesh.EditValue = 0
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub arzesh_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles arzesh.GotFocus
        box_name = "arzesh"
    End Sub

    Private Sub ojrat_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles ojrat.GotFocus
        box_name = "ojrat"
    End Sub


End Class
