Imports System.Windows.Input
Imports DevExpress.Data

Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        If _lookup_kala_PreviewMouseDown Then
            _lookup_kala_PreviewMouseDown = False : Exit Sub
        End If
        Try
            If Not grid.CurrentColumn.FieldName = "name" Then
                Dim eslah_ok As New eslah_ok_closure
                eslah_ok.form = Me
                If sabt.ischecked Then payam_msgbox("برای اصلاح بایستی فاکتور را از ثبت خارج نماپید ") : Exit Sub
                If Not dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh_frosh"), CType(grid.CurrentItem, DataRowView)("kod_hesabdar")) Then msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1) : checbox_eslah.IsChecked = False : Exit Sub
                Dim noe_khedmat, old_value, id, noe_kala As Object
                Dim label_value As String
                label_value = grid.CurrentColumn.FieldName
                old_value = grid.CurrentColumn.Header
                noe_kala = grid.CurrentCellValue
                id = CType(grid.CurrentItem, DataRowView)("id")
                noe_khedmat = CType(grid.CurrentItem, DataRowView)("kala_name")
                eslah_ok.afected_row = view.FocusedRowHandle
                Dim Eslah = New eslah_kharid_frosh(noe_khedmat, label_value, old_value, noe_kala, 2, id, 0)
                AddHandler Eslah.okEvent, AddressOf eslah_ok.okE
                Exit Sub
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message) : Exit Sub
        End Try
        If grid.CurrentColumn.Name = "fild_name_kala" Then
            my_Content = Content
            Dim frm As New form_kart_anbar_riz
            If Not dasrasi_user_form_loaded(frm.Uid) Then Exit Sub
            AddHandler frm.image_exit.MouseDown, AddressOf exit_kart_anbar
            Content = frm
        End If

    End Sub

    Private Sub namayesh_menu_asli()
        Content = my_Content
    End Sub

    Private Sub namayesh_sanad_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles namayesh_sanad.LostFocus
        shomareh_factor_frosh = shomareh.Text
        tarikh_factor_frosh = tarikh_persianDatePicker.text
    End Sub
    Private Sub group_grid_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_grid.PreviewKeyDown
        If sabt.ischecked Then Exit Sub
        If e.Key = Key.Delete And del_record.IsEnabled Then _delete(0)
    End Sub

    Private Sub fi_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles fi.GotFocus
        box_name = "fi"
        If chang_fi Then chang_fi = False : Exit Sub
        Dim old_kala = combokala.value_combo
        Dim fi_vahed As Double = tak_Data(" select dbo.fi_vahed_frosh_new('" & old_kala & "')")
        fi.Text = fi_vahed.ToString
    End Sub

    Private Sub ojrat_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles ojrat.GotFocus
        box_name = "ojrat"
        If model > 0 Then Exit Sub
        Dim old_kala As String
        old_kala = combokala.value_combo
        Dim fi As Double
        fi = num(tak_Data(" select dbo.fi_vahed_frosh_new('" & old_kala & "')"))
        Dim ojrat1 As Integer
        ojrat1 = tak_Data(" select dbo.javaher_or_tala_inkharid('" & old_kala & "','" & sal_mali & "')")
        If ojrat1 > 0 Then
            ojrat.Text = CStr(fi.ToString * vazn.EditValue) : noe_ojrat = True
            If Not noe_ojrat Then GroupFrame_ojrat.Header = "اجرت گرمی به ریال" Else GroupFrame_ojrat.Header = "اجرت کل و ارزش سنگ ها"
        Else
            If noe_ojrat = False Then
                ojrat.Text = fi.ToString
            Else
                ojrat.Text = (fi * vazn.EditValue).ToString
            End If
        End If
    End Sub
    Private Sub javaher_namayesh()
        Try
            Dim kod_kala As String
            kod_kala = CType(grid.CurrentItem, DataRowView)("full_kod")
            If noe_hesabdari = 1 Then
                Dim fi_kharid As Double
                fi_kharid = tak_Data(" select dbo.fi_vahed_kharid('" & kod_kala & "')")
                msgbox1("ارزش خرید برای هر واحد کالای فوق  " & String.Format("{0:N0}", fi_kharid) & " ریال است", "پیام سیستم", 0)
                Exit Sub
            End If
            Dim akharin_faktor As String = tak_Data("select top(1) tarikh+convert(char(1),left(kod_noe_kharid,1)) + convert(char(10),shomareh_factor),kod_noe_kharid   from javaher  where bayegani<='" & sal_mali & "' and   kod_javaher ='" & kod_kala & "' order by kod_javaher ,tarikh desc ")
            If akharin_faktor = "" Then
                Dim fi_kharid As Double
                fi_kharid = tak_Data(" select dbo.fi_vahed_kharid('" & kod_kala & "')")
                msgbox1("ارزش خرید برای هر واحد کالای فوق  " & String.Format("{0:N0}", fi_kharid) & " ریال است", "پیام سیستم", 0)
                Exit Sub
            End If
            Dim shomareh_factor, tarikh_factor, noe_factor As String
            shomareh_factor = RTrim(LTrim(Right(akharin_faktor, Len(akharin_faktor) - 11)))
            tarikh_factor = Left(akharin_faktor, 10)
            noe_factor = Right(Left(akharin_faktor, 11), 1)

            If noe_factor = "3" Then
                Dim frm As New form_sakht_javaher
                shomareh_factor_sakht_javaher = shomareh_factor
                tarikh_factor_sakht_javaher = tarikh_factor
                wind_nemoneh_box.Text = "ساخت جواهر"
                Exit Sub
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub image__kala_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image__kala.PreviewMouseDown
        javaher_namayesh()
    End Sub
    Private Sub refresh_shomareh()
        tarikh_shomareh_old = ""
        akharin_faktor()
    End Sub

    Private Sub image_refresh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        tarikh_shomareh_old = ""
        combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
        ghimat_roz_tala.Text = arzesh_roz_tala.ToString
    End Sub

    Private Sub sabt_kol_factor()
        my_Content = Content
        Dim frm As New frosh_sabt_mojadad
        If Not dasrasi_user_form_loaded(frm.Uid) Then Exit Sub
        AddHandler frm.image_exit.MouseDown, AddressOf exit_frosh_sabt_mojadad
        Content = frm
    End Sub
    Private Sub frosh_form_tala_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown
        If e.Key = Key.F6 Then
            my_Content = Content
            Dim frm As New frosh_sabt_mojadad
            If Not dasrasi_user_form_loaded(frm.Uid) Then Exit Sub
            AddHandler frm.image_exit.MouseDown, AddressOf exit_frosh_hazf_eslah_shodehha
            Content = frm

        End If
    End Sub

    Private Sub frosh_hazf_eslah_shodehha()
        Content = my_Content
        If tak_Data("select count(*) from  dbo.view_frosh_del") > 0 Then
            If msgbox_hazf("آيا مايليد اطلاعات مربوط به فروش های پاک و اصلاح شده حذف شود ", 4, "حذف رکوردهای پاک و اصلاح شده فروش") = 6 Then
                sqlExecute("delete frosh_del")
            End If
        End If
    End Sub

    Private Sub frosh_sabt_mojadad_exit()
        Content = my_Content
        grid.ItemsSource = databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "')  where not isnull(noe_ashkhas,0) =71 ")
    End Sub
    Private Sub combo_shomareh_SelectionChanged()
        namayesh_factor()
    End Sub
    Private Sub faktor_moshakhas()
        fild_id.SortOrder = ColumnSortOrder.Ascending
        tab_control_1.SelectedIndex = 0
        shomareh.Text = shomareh_factor_frosh : tarikh_persianDatePicker.text = tarikh_factor_frosh
        namayesh_factor()
        dayaft_shodeh()
    End Sub

    Private Shared Function sql_matn(ByVal value As Object) As String
        If value Is Nothing Then Return ""
        Return value.ToString.Replace("'", "''")
    End Function

    Private Sub faktor_ghabli()
        fild_id.SortOrder = ColumnSortOrder.Ascending
        Dim shomareh1 = shomareh.Text
        shomareh.Text = tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "' and ((tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor <'" & sql_matn(shomareh.Text) & "' ) or (tarikh_frosh <'" & sql_matn(tarikh_persianDatePicker.text) & "' )) and not isnull(noe_ashkhas,0) =71  order by tarikh_frosh desc ,frosh_shomareh_factor desc ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then avalin_faktor() : Exit Sub
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "' and ((tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor <'" & sql_matn(shomareh1) & "' ) or (tarikh_frosh <'" & sql_matn(tarikh_persianDatePicker.text) & "' )) and not isnull(noe_ashkhas,0) =71  order by tarikh_frosh desc ,frosh_shomareh_factor desc ")
        combo_shomareh_SelectionChanged()
        dayaft_shodeh()
    End Sub
    Private Sub faktor_badi()
        ghimat_roz_tala.Text = arzesh_roz_tala.ToString
        fild_id.SortOrder = ColumnSortOrder.Ascending
        Dim shomareh1 = shomareh.Text
        shomareh.Text = tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "' and ((tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor >'" & sql_matn(shomareh.Text) & "' ) or (tarikh_frosh >'" & sql_matn(tarikh_persianDatePicker.text) & "' )) and not isnull(noe_ashkhas,0) =71  order by tarikh_frosh,frosh_shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then akharin_faktor() : Exit Sub
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "' and ((tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor >'" & sql_matn(shomareh1) & "' ) or (tarikh_frosh >'" & sql_matn(tarikh_persianDatePicker.text) & "' )) and not isnull(noe_ashkhas,0) =71  order by tarikh_frosh,frosh_shomareh_factor  ")
        combo_shomareh_SelectionChanged()
        dayaft_shodeh()
    End Sub
    Private Sub avalin_faktor()
        fild_id.SortOrder = ColumnSortOrder.Ascending
        shomareh.Text = tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and not isnull(noe_ashkhas,0) =71  order by tarikh_frosh ,frosh_shomareh_factor ")
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and not isnull(noe_ashkhas,0) =71  order by tarikh_frosh ,frosh_shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()

        dayaft_shodeh()
    End Sub
    Private Sub akharin_faktor()
        ghimat_roz_tala.Text = arzesh_roz_tala.ToString
        fild_id.SortOrder = ColumnSortOrder.Ascending
        shomareh.Text = tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and not isnull(noe_ashkhas,0) =71   order by tarikh_frosh desc ,frosh_shomareh_factor desc  ")
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and not isnull(noe_ashkhas,0) =71  order by tarikh_frosh desc ,frosh_shomareh_factor desc  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
        dayaft_shodeh()
    End Sub
    Private Sub factorjadid()
        If tab_control.SelectedIndex = 0 Then
            list_box_noe.SelectedIndex = 1
            tabcontrolha(tab_control.SelectedIndex)
        End If
        If tab_control.SelectedIndex = 1 Then
            list_box_noe.SelectedIndex = 0
            tabcontrolha(tab_control.SelectedIndex)
        End If
        ghimat_roz_tala.Text = arzesh_roz_tala.ToString
        combo_daryaft.IsEnabled = True
        stac_daryaft1.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
        button_daryaft.Content = "دریافت شد"
        Me.combokala.SelectedIndex = -1
        combo_daryaft.IsEnabled = True
        stac_daryaft1.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
        button_daryaft.Content = "دریافت شد"
        If name_hesab_daftar > "" Then
            comboashkhas.Text = name_hesab_daftar
        End If
        fild_id.SortOrder = ColumnSortOrder.Descending
        If Not active_program Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If

        stac_daryaft.IsEnabled = True
        labelmobile.Content = ""
        labeladdress.Content = ""
        old_name = ""
        tedad.Mask = "n0"
        tedad_format.Mask = tedad.Mask
        tedad.Text = 0
        If Not jadid_aval Then
            sqlExecute("exec dbo.ghimat_update " & sal_mali) : jadid_aval = True
        End If
        checbox_eslah.IsChecked = False
        tarikh_shomareh_old = ""
        combo_not_chage = True
        combo_not_chage = False
        Try
            grid.ItemsSource = Nothing
            If Not kontrol_tarikh_salmali(tarikh_roz) Then
                tarikh = tak_Data("select isnull(max(tarikh_frosh),'" & tarikh_roz_sal() & "') from frosh where bayegani='" & sal_mali & "'")
            Else
                tarikh = tarikh_roz_sal()
            End If
            tarikh_persianDatePicker.text = tarikh
            shomareh.Text = Convert.ToInt32(tak_Data(" select isnull(( select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and not isnull(noe_ashkhas,0) =71   order by frosh_shomareh_factor desc ),0) ")) + 1

            ghimat_roz_tala.Text = arzesh_roz_tala.ToString
            sabt.ischecked = False
            If Me.combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
        Catch ex As Exception

        End Try
        combo_noe_anbar.SelectedValue = control_anbar
        If chekbox_tak_vahed.IsChecked Then
            grid.Focus()
        Else
            tarikh_persianDatePicker.t_mah.Focus()
            keybd_event(System.Windows.Forms.Keys.Tab, 0, 0, 0)
            keybd_event(System.Windows.Forms.Keys.Tab, 0, 2, 0)
        End If
        tab_control_1.SelectedIndex = 0

    End Sub


    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter Then
            Try
                If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1) : tarikh_persianDatePicker.Focus() : Exit Sub
                If checbox_eslah.IsChecked = True Then
                    checbox_eslah.IsChecked = False : tagit_tarikh_shomareh()
                End If
                namayesh_factor()
                combo_noe_anbar.Focus()
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub shomareh_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown
        If e.Key = Key.Enter And new_record = False Then tarikh_persianDatePicker.Focus()
        If e.Key = Key.Enter Then
            If Not new_record Then tarikh_persianDatePicker.Focus()
            Dim tarikh_shomareh = tak_Data(" select top(1)  tarikh_frosh  from frosh  where  bayegani='" & sal_mali & "' and  frosh_shomareh_factor ='" & sql_matn(shomareh.Text) & "' ")
            If tarikh_shomareh > "" Then
                shomareh_factor_frosh = shomareh.Text
                tarikh_persianDatePicker.text = tarikh_shomareh
                namayesh_factor()
                dayaft_shodeh()
                Exit Sub
            End If
        End If
        If e.Key = Key.Enter Then
            If checbox_eslah.IsChecked = True Then
                checbox_eslah.IsChecked = False : tagit_tarikh_shomareh()
            End If
            namayesh_factor()
        End If
        If e.Key = Key.PageUp Then faktor_ghabli()
        If e.Key = Key.PageDown Then faktor_badi()
        If e.Key = Key.End Then akharin_faktor()
        If e.Key = Key.Home Then avalin_faktor()
    End Sub
End Class
