Imports DevExpress.Xpf.Grid
Imports System.Windows.Controls.Primitives
Imports DevExpress.Xpf.Editors
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.Windows.Input

Partial Public Class marjoei_moshtari
    Inherits System.Windows.Controls.UserControl

    Private Sub factorjadid()
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        mandeh_pardakht_nashodeh.Text = ""
        If name_hesab_daftar > "" Then comboashkhas.Text = name_hesab_daftar
        If active_program = False Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ") : Exit Sub
        End If
        tedad.mask = "n0"
        tedad_format.Mask = tedad.mask : tedad.text = 0
        checbox_eslah.IsChecked = False
        tarikh_shomareh_old = ""
        factor_new = True
        combo_not_chage = True : combo_not_chage = False
        Try
            grid.ItemsSource = Nothing
            If kontrol_tarikh_salmali(tarikh_roz) = False Then
                tarikh = tak_Data("select isnull(max(tarikh),'" & tarikh_roz_sal() & "') from kharid where bayegani='" & sal_mali & "'")
            Else
                tarikh = tarikh_roz_sal()
            End If
            tarikh_persianDatePicker.text = tarikh
            shomareh.Text = Convert.ToInt32(tak_Data(" select isnull(( select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=13  order by shomareh_factor desc ),0) ")) + 1
            ghimat_roz_tala.Text = arzesh_roz_tala.ToString
            sabt.ischecked = False
            If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
        Catch ex As Exception
        End Try
        combo_noe_anbar.SelectedValue = control_anbar
        tarikh_persianDatePicker.t_mah.Focus() : keybd_event(System.Windows.Forms.Keys.Tab, 0, 0, 0) : keybd_event(System.Windows.Forms.Keys.Tab, 0, 2, 0) : tab_control_1.SelectedIndex = 0
        sharh_kala_dar_in_kharid.Text = "مرجوعی کالا توسط مشتری"
    End Sub
    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter Then
            Try
                If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
                    msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1) : tarikh_persianDatePicker.Focus() : Exit Sub
                End If
                If checbox_eslah.IsChecked = True Then checbox_eslah.IsChecked = False : tagit_tarikh_shomareh()
                namayesh_factor() : combo_noe_anbar.Focus()
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub shomareh_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown
        Dim tarikhe As String
        If e.Key = Key.Enter And new_record = False Then tarikh_persianDatePicker.Focus()
        If e.Key = Key.Enter Then
            If new_record = False Then tarikh_persianDatePicker.Focus()
            tarikhe = tak_Data(" select top(1)  tarikh  from kharid  where  bayegani='" & sal_mali & "' and nahveh_tasvieh=13  and  shomareh_factor ='" & Replace(shomareh.Text, "'", "''") & "' ")
            If tarikhe > "" Then
                shomareh_factor_kharid = shomareh.Text : tarikh_persianDatePicker.text = tarikhe : namayesh_factor() : Exit Sub
            End If
        End If
        '====================================
        If e.Key = Key.Enter Then
            If checbox_eslah.IsChecked = True Then
                checbox_eslah.IsChecked = False
                tagit_tarikh_shomareh()
            End If
            namayesh_factor()
        End If
        If e.Key = Key.PageUp Then faktor_ghabli()
        If e.Key = Key.PageDown Then faktor_badi()
        If e.Key = Key.End Then akharin_faktor()
        If e.Key = Key.Home Then avalin_faktor()
    End Sub
    Private Sub namayesh_factor()
        Try
            If shomareh.Text = "" Then Exit Sub
            If tarikh_persianDatePicker.text & shomareh.Text = tarikh_shomareh_old Then Exit Sub
            grid_update() : If Not grid.GetCellValue(0, "id") > 0 Then factor_new = True
            ghimat_roz_tala.Text = arzesh_roz_tala.ToString
            mandeh_pardakht_nashodeh.EditValue = str_num(tak_Data("select top(1) sum(arzesh_kol) from kharid   where  tarikh ='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_factor=" & num(shomareh.Text)))
            grid.Focus()
        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh, "پیام سیستم", 1)
        End Try
        tarikh_shomareh_old = tarikh_persianDatePicker.text & shomareh.Text
    End Sub
    Private Sub tagit_tarikh_shomareh()
        Dim str As String, tarikhe, shomareh_faktori
        If sabt.ischecked = True Then msgbox1("در صورت تمایل  به  تغییر تاریخ و شماره  بایستی  فاکتور را از ثبت خارج کنید", "", 1) : Exit Sub
        If msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", 4, "تغییر شماره و تاریخ فاکتور") <> 6 Then Exit Sub
        If grid.CurrentItem Is Nothing Then Exit Sub
        tarikhe = CType(grid.CurrentItem, DataRowView)("tarikh") : shomareh_faktori = CType(grid.CurrentItem, DataRowView)("shomareh_factor")
        str = "update kharid set tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "',shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'   where   kod_noe_kharid in(0,1,2,3) and nahveh_tasvieh=13 and   tarikh='" & matn_sql(tarikhe) & "' and shomareh_factor= '" & matn_sql(shomareh_faktori) & "'"
        Try : tak_Data(str) : Catch ex As Exception : msgbox1(ex.Message, "پیام سیستم", 1) : Exit Sub : End Try
        tarikh_shomareh_old = ""
        msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
    End Sub
    Private Sub refresh_shomareh()
        tarikh_shomareh_old = ""
        akharin_faktor()
    End Sub
    Private Sub image_refresh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        ghimat_roz_tala.Text = arzesh_roz_tala.ToString : tarikh_shomareh_old = "" : akharin_faktor()
    End Sub
    Private Sub arzesh_gozari_frosh_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles arzesh_gozari_frosh.Click
        If shomareh.Text = "" Then Exit Sub
        Dim fi = New form_kharid_fi_faktori(tarikh_persianDatePicker.text, Convert.ToInt32(shomareh.Text))
    End Sub
    Private Sub exit_form(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.Content = _Content
    End Sub
    Private Sub namayesh_daftar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub
    Private Sub namayesh_daryaft_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_daryaft.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        _Content = Me.Content
        Dim da = New daryaft_form
        If dasrasi_user_form_loaded(da.Uid) = False Then Exit Sub
        AddHandler da.image_exit.MouseDown, AddressOf exit_form
        tarikh_factor_daryaft = "" : shomareh_factor_daryaft = "" : Me.Content = da
    End Sub
    Private Sub button_pardakht_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_pardakht.Click
        namayesh_pardakht_MouseDown(Nothing, Nothing)
    End Sub
    Private Sub namayesh_pardakht_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_pardakht.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True : sabt_Click(Nothing, Nothing)
        End If
        _Content = Me.Content
        Dim pa = New pardakht_form
        If dasrasi_user_form_loaded(pa.Uid) = False Then Exit Sub
        pa.name_ashkhas = comboashkhas.Text
        Dim ril_factor As Double = IIf(mandeh_pardakht_nashodeh.EditValue = "", 0, mandeh_pardakht_nashodeh.EditValue) : If ril_factor = 0 Then ril_factor = str_num(tak_Data("select top(1) sum(arzesh_kol) from kharid   where  tarikh ='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_factor=" & num(shomareh.Text)))
        pa.ril_factor = ril_factor
        tarikh_factor_pardakht = "" : shomareh_factor_pardakht = ""
        AddHandler pa.image_exit.MouseDown, AddressOf exit_form
        Me.Content = pa
    End Sub
    Private Sub namayesh_sanad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sanad.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True : sabt_Click(Nothing, Nothing)
        End If
        shomareh_sanad_namayesh = str_num(tak_Data("select top(1) isnull(shomareh_update,0) from hesab_asnad_auto   where noe in (1) and tarikh ='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_factor=" & num(shomareh.Text)))
        tarikh_sanad_hesabdari = tarikh_persianDatePicker.text
        _Content = Me.Content
        Dim sanad = New form_sanad
        If dasrasi_user_form_loaded(sanad.Uid) = False Then Exit Sub
        AddHandler sanad.image_exit.MouseDown, AddressOf exit_form
        Me.Content = sanad
    End Sub
    Private Sub comboashkhas_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles comboashkhas.PreviewKeyDown
        If e.Key = Input.Key.LeftAlt Or e.Key = Input.Key.RightAlt Then
            Dim a As New ashkhas_new(" این نام { " & comboashkhas.Text & " } قبلا تعریف نشده است ", comboashkhas.Text)
            comboashkhas.Text = name_hesab_daftar
        End If
        If e.Key = Input.Key.Enter Then
            If comboashkhas.value_combo = "0" Or grid.VisibleRowCount = 0 Then Exit Sub
            Try
                If comboashkhas.value_combo <> CType(grid.CurrentItem, DataRowView)("kod_froshandeh") And sabt.ischecked = False Then
                    If msgbox_eslah(" آیا مایلید نام فروشنده  از   " & CType(grid.CurrentItem, DataRowView)("frosher_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", 4, "تغییر نام فروشنده") = 6 Then
                        Dim str As String
                        str = "update kharid set kod_froshandeh ='" & matn_sql(comboashkhas.value_combo) & "' where tarikh ='" & matn_sql(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & " and  kod_noe_kharid in(0,1,2,3) and nahveh_tasvieh=13  "
                        sqlExecute(str)
                        payam_msgbox(" نام فروشنده  از   " & CType(grid.CurrentItem, DataRowView)("frosher_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
                        grid_update()
                    Else
                        comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("frosher_name")
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub combokala_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combokala.KeyDown
        If e.Key = Key.Enter Then
            Try
                Dim kala_fi = tak_Data(" select dbo.fi_vahed_frosh_new('" & matn_sql(combokala.value_combo) & "')")
                fi.EditValue = kala_fi
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub combokala_ProcessNewValue()
        Dim bb As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
        combokala.Text = public_name_kala
    End Sub
    Private Sub combokala_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combokala.PreviewKeyDown
        If e.Key = Input.Key.LeftAlt Or e.Key = Input.Key.RightAlt Then
            Dim aa As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
            combokala.Text = public_name_kala
        End If
    End Sub
    Private Sub combokala_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles combokala.SelectedIndexChanged
        tedad.kod_kala = combokala.value_combo
        tedad_farei.kod_kala = tedad.kod_kala
        tedad.text = 1 : tedad_farei.EditValue = 0
    End Sub
    Private Sub tab_control_1_SelectionChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control_1.SelectionChanging
        If shomareh.Text = "" Or tarikh_persianDatePicker.text = "" Then Exit Sub
        '----------------------------------------------
        If e.NewSelectedIndex = 1 Then
            Dim kala = New kharid_kala()
            kala.kod_ashkhas = comboashkhas.value_combo
            kala.kod_kala = combokala.value_combo
            kala.tarikh = tarikh_persianDatePicker.text
            AddHandler kala.grid.MouseDoubleClick, AddressOf fakor_entekhab
            tab_2.Content = kala
        End If
        '----------------------------------------------
        If e.NewSelectedIndex = 2 Then
            If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                tab_control_1.SelectedIndex = 0
                msgbox1("صورت حساب مربوط به مشتریان متفرقه نمی باشد", "", 0)
                Exit Sub
            End If
            Dim sorat_h = New frosh_sorat_hesab
            sorat_h.kod_ashkhas = comboashkhas.value_combo
            tab_3.Content = sorat_h
        End If
    End Sub
    Private Sub fakor_entekhab()
        faktor_moshakhas()
    End Sub
    Private Sub group_tedad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_tedad.MouseDown
        If tedad.mask = "n3" Then tedad.mask = "n0" Else tedad.mask = "n3"
        tedad_format.Mask = tedad.mask : tedad.text = 0.0
    End Sub
    Private Sub tedad_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles tedad.GotFocus
        Try
            Dim fis As Double = tak_Data(" select dbo.fi_vahed_frosh_new('" & matn_sql(combokala.value_combo) & "')")
            fi.EditValue = fis
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tedad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tedad.KeyDown
        If e.Key = Key.Decimal Or e.Key = Key.OemPeriod Then tedad.mask = "n3" : tedad_format.Mask = tedad.mask : tedad.text = tedad.text & ".0"
    End Sub
    Private Sub image_porsant_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles image_porsant.Click
        If sabt.ischecked = False Then Exit Sub
        If msgbox_hazf("آیا هزینه های دیگر برای این خرید داشته اید ؟ ", 4, "هزینه های خرید شامل پورسانت و حق العمل و کرایه پرداختی ") <> 6 Then Exit Sub
        Dim porsant As New kharid_porsant_hagholamal(1, comboashkhas.Text, comboashkhas.value_combo, tarikh_persianDatePicker.text, shomareh.Text)
        AddHandler porsant.image_exit.MouseDown, AddressOf exit_porsant
    End Sub
    Private Sub exit_porsant()
        grid_update()
    End Sub
    Private Sub image_afzodani_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_afzodani.MouseDown
        save_insert_afzayesh_kahesh()
    End Sub
    Private Sub frosh_mostaghim()
        shomareh_factor_kharid = shomareh.Text : tarikh_factor_kharid = tarikh_persianDatePicker.text
        shomareh_factor_frosh = tak_Data("SELECT   isnull(max(frosh_shomareh_factor),0)+1 as shomareh  FROM dbo.frosh   where bayegani ='" & sal_mali & "' and noe_frosh<>8 ")
        tarikh_factor_frosh = tarikh_factor_kharid
        Dim kharid_frosh = New kharid_to_frosh(0)
    End Sub
    Private Sub combo_noe_anbar_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combo_noe_anbar.PreviewKeyDown
        If e.Key = Key.Enter Then sharh_kala_dar_in_kharid.Focus()
    End Sub
    Private Sub label_mob_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles label_mob.MouseDown
        noe_tel = noe_tel + 1
        If noe_tel > 3 Then noe_tel = 0
        If noe_tel = 0 Then label_mob.Content = tak_Data("select mobile_1 from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")
        If noe_tel = 1 Then label_mob.Content = tak_Data("select isnull(mobile_2,'') from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")
        If noe_tel = 2 Then label_mob.Content = tak_Data("select isnull(tel,'') from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")
        If noe_tel = 3 Then label_mob.Content = tak_Data("select isnull(fax,'') from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")
    End Sub
    Private Sub sabt_ashkhas_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles sabt_ashkhas.MouseDown
        Dim userc = New ashkhas_form
        Dim wind = New Win_Nemoneh
        AddHandler userc.grid.SelectedItemChanged, AddressOf ashkhas_grid_SelectedItemChanged
        userc.eslah_name = comboashkhas.Text
        wind.user_control = userc
    End Sub
    Private Sub ashkhas_grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)
        Try
            comboashkhas.Text = CType(CType(e.Source, DevExpress.Xpf.Grid.GridControl).SelectedItem, System.Data.DataRowView)("name")
            Me.TextBox_daraei.Text = tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & matn_sql(comboashkhas.value_combo) & "'")
        Catch ex As Exception
        End Try
    End Sub
    Private Shared Function matn_sql(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return Replace(value.ToString(), "'", "''")
    End Function
End Class
