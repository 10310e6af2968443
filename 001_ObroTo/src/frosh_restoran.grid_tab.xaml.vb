Imports DevExpress.Xpf.Core
Imports System.Data.SqlClient
Imports System.Printing
Imports System.Windows

Imports System.Windows.Media
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing

Partial Public Class frosh_restoran
    Inherits System.Windows.Controls.UserControl














#Region "Dim"
    Dim list_box_data_ok As Boolean
    Dim index_tab As Integer
    Dim chang_cel As Boolean
    Dim combokala_barkod_Text As String

    Dim list_shomareh As String

#End Region
    Private Sub grid_update()
        Try
            grid.ItemsSource = takdata_execute_table.databasetable("SELECT  dbo.mojodi_kala(kod_kala, kod_anbar, N'" & Sal_mali & "') AS mojodi, '' AS tedad_kol_joz, case when fi_karkhaneh>fi_frosh then  ((fi_karkhaneh-fi_frosh)*tedad)+jam_ghabl_az_takhfif  else jam_ghabl_az_takhfif end - arzesh_kol AS takhfif_ril, radif, id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah, kod_eslah_konandeh, kod_kala, sharh_kala_dar_in_kharid, vazn, tedad, ayar_tala, standard_vazn,ojrat_ril, arzesh_roz_tala, arzesh_kol, javaher_ril, anbarer_name, vahed_name, hesaber_name, bill_editor_name, kod_anbar, full_kod, barcode, kala_name, moshakhasat, sharh, vahed_meghdari, weight_name, ril, darsad_sood, kala_active, maliat, groh_kala_name, dasteh_kala_name, anbar_name, frosh_ba_tala, tarikh_bargasht, darsad_arzesh_amani, ojrat_darsad_tala, kharidar_name, ghimat_tamam_shodeh_frosh, image_kod,  case when fi_karkhaneh>fi_frosh then fi_karkhaneh else fi_frosh end as fi_frosh, time_sabt, darsad_takhfif,case when fi_karkhaneh>fi_frosh then  ((fi_karkhaneh-fi_frosh)*tedad)+jam_ghabl_az_takhfif  else jam_ghabl_az_takhfif end as jam_ghabl_az_takhfif, raygan, kod_bes, noe_ashkhas  FROM  dbo.frosh_faktor('" & StoredProcedures.Num_Integer(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text & "", "'", "''") & "') AS frosh_faktor_1 WHERE not noe_frosh in(333) and  (NOT (ISNULL(noe_ashkhas, 0) = 71))")

            Dim meghdar As Integer = 485 - (grid.VisibleRowCount * 40)
            If meghdar < 0 Then
                meghdar = 0
            End If
            image_grid.Height = meghdar

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs)
        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
        Else
            save_insert()
            update_poz_ril()
            text_barcode.Focus()

        End If
    End Sub


    Private Sub image_add_kala_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Dim textname As String
        Dim num As Integer = index_tab

        If index_tab = 12 Then
            num = list_shomareh
            list_box_data_ok = False
        End If


        textname = ""
        Dim radif As Integer = 0
        If num = 1 Then
            textname = tab_1.titr
            radif = LayoutControl_1.Children.Count + 1
        End If
        If num = 2 Then
            textname = tab_2.titr
            radif = LayoutControl_1.Children.Count + 1
        End If
        If num = 3 Then
            textname = tab_3.titr
            radif = LayoutControl_1.Children.Count + 1

        End If
        If num = 4 Then
            textname = tab_4.titr
            radif = LayoutControl_1.Children.Count + 1
        End If
        If num = 5 Then
            textname = tab_5.titr
            radif = LayoutControl_1.Children.Count + 1

        End If
        If num = 6 Then
            textname = tab_6.titr
            radif = LayoutControl_1.Children.Count + 1
        End If

        Dim sql As String = ""
        sql = "INSERT INTO kala_fehrest  (radif,tab,name_tab,kod_kala)  VALUES  (" & radif & "," & num & ",'" & Replace(textname, "'", "''") & "','" & Replace(combokala_add.value_combo & "", "'", "''") & "')"
        takdata_execute_table.sqlExecute(sql)
        fehrest_kala()
    End Sub
    Private Sub stack_menu_PreviewMouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles stack_menu.PreviewMouseDown, stack_menu2.PreviewMouseDown
        Try

            index_tab = e.Source.Tag

            entekhab_tab(index_tab)


        Catch ex As Exception

        End Try
    End Sub
    Private Sub entekhab_tab(index As Integer)
        Try
            index_tab = index
            tab_1.radio_1.IsChecked = False
            tab_2.radio_1.IsChecked = False
            tab_3.radio_1.IsChecked = False
            tab_4.radio_1.IsChecked = False
            tab_5.radio_1.IsChecked = False
            tab_6.radio_1.IsChecked = False
            tab_9.radio_1.IsChecked = False
            tab_10.radio_1.IsChecked = False
            tab_12.radio_1.IsChecked = False
            tab_13.radio_1.IsChecked = False
            If index_tab = 1 Then tab_1.radio_1.IsChecked = True
            If index_tab = 2 Then tab_2.radio_1.IsChecked = True
            If index_tab = 3 Then tab_3.radio_1.IsChecked = True
            If index_tab = 4 Then tab_4.radio_1.IsChecked = True
            If index_tab = 5 Then tab_5.radio_1.IsChecked = True
            If index_tab = 6 Then tab_6.radio_1.IsChecked = True
            If index_tab = 9 Then tab_9.radio_1.IsChecked = True
            If index_tab = 10 Then tab_10.radio_1.IsChecked = True
            If index_tab = 12 Then tab_12.radio_1.IsChecked = True
            If index_tab = 13 Then tab_13.radio_1.IsChecked = True

            fehrest_kala()


        Catch ex As Exception

        End Try
    End Sub
    Private Sub hazf_kala(sender, e)
        Dim kod_kala As String
        If chek_hazf_kala.IsChecked = False Then Exit Sub
        Try

            kod_kala = sender.kodkala

            Dim sql As String = "delete  kala_fehrest where  tab='" & index_tab & "'  and kod_kala ='" & Replace(kod_kala & "", "'", "''") & "' "
            takdata_execute_table.tak_Data(sql)
            payam("کالای " & sender.text_kala.Text & " از این بخش حذف شد . در صورت اتمام حذف در بخش آیتم ها , تیک حذف کالا را بردارید   ", "", 1)


            fehrest_kala()

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub stack_menu_PreviewMouseRightButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles stack_menu.PreviewMouseRightButtonDown, stack_menu2.PreviewMouseRightButtonDown
        Try
            Dim name As Object = inputbox_payam("تغییر نام این قسمت", "نام جدید را وارد کنید", e.Source.titr)
            If Len(name) > 6 Then
                payam_msgbox("حداکثر نام بایستی 8 کارکتر باشد")
                Exit Sub
            End If
            If name > "" And name <> e.Source.titr Then
                Dim sql As String = "update  kala_fehrest set name_tab='" & Replace(name & "", "'", "''") & "'  where tab ='" & e.Source.Tag & "' "
                takdata_execute_table.sqlExecute(sql)
                e.Source.titr = name
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs)
        If chang_cel = True Then
            chang_cel = False
            Exit Sub
        End If
        If dasrasi_sabt_eslah(Me.Uid, grid.CurrentItem("tarikh_frosh").ToString, grid.CurrentItem("kod_anbardar").ToString) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If

        Try

            Dim id As String
            If e.RowHandle < 0 Then Exit Sub
            id = e.Row("id").ToString

            If e.Column.FieldName = "sharh_kala_dar_in_kharid" Then
                Dim sql As String = "update frosh set sharh_kala_dar_in_kharid = N'" & Replace(e.Value & "", "'", "''") & "' where id = " & id
                takdata_execute_table.sqlExecute(sql)
                sharh_kala_dar_in_kharid.Text = e.Value
                Exit Sub
            End If
            If e.Column.FieldName = "takhfif_ril" Then


                If sabt.ischecked = False And Left(grid.CurrentItem("kod_kala"), 3) < "999" Then
                    Dim freal_ril As Double = grid.CurrentItem("jam_ghabl_az_takhfif")
                    Dim darsad As Double = e.Value

                    If darsad = 100 Then
                        payam_msgbox("مبلغ بایستی زیر 100 (به عنوان درصد تخفیف) یا بالاتر از 100 ( به عنوان مبلغ تخفیف ) باشد")

                        Exit Sub
                    End If

                    If darsad > 100 Then
                        darsad = darsad / freal_ril * 100
                    End If

                    Dim ojrat As Double = grid.CurrentItem("raygan")
                    Dim tedad As Double = grid.CurrentItem("tedad")
                    Dim arzesh_kol As Double = freal_ril - (freal_ril / tedad * ojrat) - ((freal_ril - (freal_ril / tedad * ojrat)) * (darsad / 100))
                    chang_cel = True
                    grid.SetCellValue(view.FocusedRowHandle, "takhfif_ril", freal_ril * darsad / 100)
                    chang_cel = True
                    grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_kol)


                    Dim sharh As String = ""
                    Dim darsad_text As String = format_number_ril2(darsad)
                    If ojrat <> 0 Then
                        sharh = "(تلور " & ojrat & " و تخفیف " & darsad_text & "%)"
                    Else
                        sharh = " ( تخفیف " & darsad_text & "%)"
                    End If
                    chang_cel = True
                    grid.SetCellValue(view.FocusedRowHandle, "sharh_kala_dar_in_kharid", sharh)
                    Dim sql As String = "update frosh set darsad_takhfif = N'" & darsad & "',arzesh_kol='" & arzesh_kol & "',sharh_kala_dar_in_kharid='" & sharh & "' where id = " & id
                    takdata_execute_table.sqlExecute(sql)
                    sharh_kala_dar_in_kharid.Text = sharh
                End If

                If grid.VisibleRowCount < 2 Then

                    grid_update()
                End If
                update_poz_ril()
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub view_KeyDown(sender As Object, e As Input.KeyEventArgs)
        If e.Key = Input.Key.Delete Then
            If sabt.ischecked = True Then payam_msgbox("برای حذف  این رکورد بایستی فاکتور را از حالت ثبت خارج کنید ")
            _delete(0)
            fehrest_kala()
        End If
    End Sub

    Private Sub image_color_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Try

            Dim colorDiag As System.Windows.Forms.ColorDialog = New System.Windows.Forms.ColorDialog()
            colorDiag.AllowFullOpen = True

            If colorDiag.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            Dim temp1 As Color = New Color
            temp1.A = colorDiag.Color.A
            temp1.B = colorDiag.Color.B
            temp1.G = colorDiag.Color.G
            temp1.R = colorDiag.Color.R

            Dim colorBrush As SolidColorBrush = New SolidColorBrush
            colorBrush.Color = temp1
            Dim kk As String = read_Write_IniFile("main_frosh", "color", colorBrush.ToString, True)
            fehrest_name()

            fehrest_kala()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub image_color_groh_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        Try

            Dim colorDiag As System.Windows.Forms.ColorDialog = New System.Windows.Forms.ColorDialog()
            colorDiag.AllowFullOpen = True

            If colorDiag.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            Dim temp1 As Color = New Color
            temp1.A = colorDiag.Color.A
            temp1.B = colorDiag.Color.B
            temp1.G = colorDiag.Color.G
            temp1.R = colorDiag.Color.R

            Dim colorBrush As SolidColorBrush = New SolidColorBrush
            colorBrush.Color = temp1

            Dim kk As String = read_Write_IniFile("frosh", "color_groh_backgrand", colorBrush.ToString, True)
            color_groh.Content = colorBrush.Color.ToString

        Catch ex As Exception

        End Try
    End Sub

    Private Sub image_grid_del_MouseDown(sender As Object, e As Input.MouseButtonEventArgs)
        grid.IsEnabled = True
        _delete(0)
        text_barcode.Focus()
    End Sub

    Private Sub mandeh_pardakht_nashodeh_MouseMove(sender As Object, e As Input.MouseEventArgs)
        mandeh_pardakht_nashodeh.SelectionStart = 0
        mandeh_pardakht_nashodeh.SelectionLength = mandeh_pardakht_nashodeh.Text.Length + 3
    End Sub
    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs)
        If e.Column.FieldName = "tedad" Or e.Column.FieldName = "mojodi" Or e.Column.FieldName = "fi_frosh" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub

    Private Sub label_kharidar_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles label_kharidar.MouseDown
        If daryaft_shod.IsChecked = True Then factorjadid()

        Dim ashkhas As New ashkhas_jadid
        ashkhas.combo_noe_moshtari.Text = "مشتری عادی"

        comboashkhas.Text = name_hesab_daftar
        comboashkhas.combo_refresh = True
        If grid.VisibleRowCount = 0 Then
            text_barcode.Focus()
        Else
            comboashkhas.Focus()
        End If
    End Sub

    Private Sub trazo_goraresh_MouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs)
        Try
            If sabt.ischecked = True Then
                payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                Exit Sub
            End If

            Dim grid_trazo As DevExpress.Xpf.Grid.GridControl = e.Source.grid


            If grid_trazo.CurrentItem("id_frosh").ToString > "0" Then
                shomareh_factor_frosh = tak_Data("select frosh_shomareh_factor from frosh where id=" & grid_trazo.CurrentItem("id_frosh").ToString)
                tarikh_factor_frosh = tak_Data("select tarikh_frosh from frosh where id=" & grid_trazo.CurrentItem("id_frosh").ToString)

                faktor_moshakhas()
                Exit Sub
            Else

                Dim code As String = grid_trazo.CurrentItem("code").ToString
                Dim vazn As Double = grid_trazo.CurrentItem("vazn").ToString
                Dim ril As Double = grid_trazo.CurrentItem("ril").ToString
                Dim fi_trazo As Double = grid_trazo.CurrentItem("fi").ToString
                Dim id_trazo As Integer = grid_trazo.CurrentItem("id").ToString

                noe_trazo = grid_trazo.CurrentItem("trazo").ToString

                noe_barcode = 0
                combokala_barkod_Text = tak_Data("SELECT top(1) name FROM  dbo.kala_search() where  full_kod  like  N'%" & Replace(code & "", "'", "''") & "%' or    barcode  like  N'%" & Replace(code & "", "'", "''") & "%'   ")
                If vazn > 9999999 Then
                    payam("تعداد را کنترل کنید", "", 1)
                    Exit Sub
                End If


                tedad.EditValue = vazn
                combokalatext = combokala_barkod_Text
                Dim price_kala As Double = fi_frosh_hankar_va_sayer(combokala_EditValue(), comboashkhas.value_combo)
                If ril > 0 And ((fi_trazo - price_kala) / (fi_trazo / 100) > 35 Or (fi_trazo - price_kala) / (fi_trazo / 100) < -35) Then
                    payam("مبلغ فروش ترازو با مبلغ پیش فرض بیش از 35 درصد مغایرت دارد", "", 1)
                End If

                fi.EditValue = fi_trazo

                If daryaft_shod.IsChecked = True Then factorjadid()
                If save_insert() Then
                    Dim id_frosh As Integer = tak_Data("select max(isnull(id,0)) from frosh where bayegani='" & Sal_mali & "' and  tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text & "", "'", "''") & "' and frosh_shomareh_factor='" & Replace(shomareh.Text, "'", "''") & "'")
                    sqlExecute("update trazo set id_frosh=" & id_frosh & " where  id =" & id_trazo)
                End If
                e.Source.update_grid_2()
                update_poz_ril()
                e.Handled = False
                text_barcode.Text = ""
                text_barcode.Focus()

            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

End Class
