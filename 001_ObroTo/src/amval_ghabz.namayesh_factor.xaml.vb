Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media

Partial Public Class amval_ghabz
    Inherits System.Windows.Controls.UserControl

    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If _lookup_kala_PreviewMouseDown Then
                _lookup_kala_PreviewMouseDown = False
                Exit Sub
            End If
            If ((Left(CType(grid.CurrentItem, DataRowView).Item("full_kod"), 3) = "999") And CType(grid.CurrentItem, DataRowView).Item("arzesh_kol") > 0) Then
                Dim rownumber As Integer = view.FocusedRowHandle
                Dim amval As New frosh_to_ashkhas(CType(grid.CurrentItem, DataRowView).Item("id"), CType(grid.CurrentItem, DataRowView).Item("arzesh_kol"), CType(grid.CurrentItem, DataRowView).Item("javaher_ril"), CType(grid.CurrentItem, DataRowView).Item("kod_bes"), sabt.ischecked, grid, rownumber)
                Exit Sub
            End If
            my_Content = Me.Content
            Dim kart_anbar As New form_kart_anbar
            If dasrasi_user.dasrasi_user_form_loaded(kart_anbar.Uid) = False Then
                Exit Sub
            End If
            AddHandler kart_anbar.image_exit.MouseDown, AddressOf exit_kart_anbar
            Me.Content = kart_anbar
        Catch ex As Exception
        End Try
    End Sub

    Private Sub namayesh_menu_asli()
        Me.Content = my_Content
    End Sub



    Private Sub group_grid_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_grid.PreviewKeyDown
        If sabt.ischecked = True Then
            Exit Sub
        End If
        If e.Key = Key.Delete And del_record.IsEnabled = True Then
            _delete(del_mod.None)
        End If
    End Sub

    Private Sub fi_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles fi.GotFocus
        If taein_nerkh Then
            Exit Sub
        End If
        taein_nerkh = True
        Dim _codekala As String = combokala.value_combo
        Dim fi As Double = CDbl(takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" & _codekala & "')"))
        Me.fi.Text = fi.ToString
    End Sub

    Private Sub refresh_shomareh()
        tarikh_shomareh_old = ""
        akharin_faktor()
    End Sub

    Private Sub sabt_kol_factor()
        sabt_mojadad_gh_t_sh_frosh_ba_kharid_jadid_va_update_sanad()
        grid_update()
    End Sub

    Private Sub grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.F8 And noe_user = 1 Then
            my_Content = Me.Content
            Dim frosh_pak_konam As New frosh_del_form
            If dasrasi_user.dasrasi_user_form_loaded(frosh_pak_konam.Uid) = False Then
                Exit Sub

            End If
            AddHandler frosh_pak_konam.image_exit.MouseDown, AddressOf exit_frosh_del
            Me.Content = frosh_pak_konam
        End If
    End Sub

    Private Sub frosh_hazf_eslah_shodehha()
        Dim count As Double = takdata_execute_table.tak_Data(" select count(*) from dbo.view_frosh_del")
        If count > 0 Then
            If (module_payamha.msgbox_hazf("آيا مايليد اطلاعات مربوط به فروش های پاک و اصلاح شده حذف شود ", 4, "حذف رکوردهای پاک و اصلاح شده فروش") = MessageBoxResult.Yes) Then
                takdata_execute_table.sqlExecute("delete frosh_del")
            End If
        End If
    End Sub

    Private Sub combo_shomareh_SelectionChanged()
        namayesh_factor()
    End Sub

    Private Sub faktor_moshakhas()
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        tab_control_1.SelectedIndex = 0
        shomareh.Text = shomareh_factor_frosh
        tarikh_persianDatePicker.text = tarikh_factor_frosh
        namayesh_factor()
        dayaft_shodeh()
    End Sub
    Private Sub faktor_ghabli()
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Dim tarikh_frosh As String = shomareh.Text
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71   and ((tarikh_frosh ='" & tarikh_persianDatePicker.text.Replace("'", "''") & "'  and frosh_shomareh_factor <'" & shomareh.Text.Replace("'", "''") & "' ) or (tarikh_frosh <'" & tarikh_persianDatePicker.text.Replace("'", "''") & "' )) order by tarikh_frosh desc ,frosh_shomareh_factor desc ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            avalin_faktor()
            Exit Sub
        End If
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71   and ((tarikh_frosh ='" & tarikh_persianDatePicker.text.Replace("'", "''") & "'  and frosh_shomareh_factor <'" & tarikh_frosh.Replace("'", "''") & "' ) or (tarikh_frosh <'" & tarikh_persianDatePicker.text.Replace("'", "''") & "' )) order by tarikh_frosh desc ,frosh_shomareh_factor desc ")

        combo_shomareh_SelectionChanged()
        dayaft_shodeh()
    End Sub
    Private Sub faktor_badi()
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Dim tarikh_frosh As String = shomareh.Text
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "' and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    and ((tarikh_frosh ='" & tarikh_persianDatePicker.text.Replace("'", "''") & "'  and frosh_shomareh_factor >'" & shomareh.Text.Replace("'", "''") & "' ) or (tarikh_frosh >'" & tarikh_persianDatePicker.text.Replace("'", "''") & "' )) order by tarikh_frosh,frosh_shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            akharin_faktor()
            Exit Sub
        End If
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    and ((tarikh_frosh ='" & tarikh_persianDatePicker.text.Replace("'", "''") & "'  and frosh_shomareh_factor >'" & tarikh_frosh.Replace("'", "''") & "' ) or (tarikh_frosh >'" & tarikh_persianDatePicker.text.Replace("'", "''") & "' )) order by tarikh_frosh,frosh_shomareh_factor  ")

        combo_shomareh_SelectionChanged()
        dayaft_shodeh()
    End Sub
    Private Sub avalin_faktor()
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    order by tarikh_frosh ,frosh_shomareh_factor ")
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    order by tarikh_frosh ,frosh_shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
        dayaft_shodeh()
    End Sub

    Private Sub akharin_faktor()
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71     order by tarikh_frosh desc ,frosh_shomareh_factor desc  ")
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    order by tarikh_frosh desc ,frosh_shomareh_factor desc  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
        dayaft_shodeh()
    End Sub

    Private Sub factorjadid()
        is_sharh_faktor = False
        label_sharh_frosh.Content = "شرح فروش"
        combo_daryaft.IsEnabled = True
        stac_daryaft1.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
        button_daryaft.Content = "دریافت شد"

        Dim mycolor As New SolidColorBrush
        Dim verangMshki As SolidColorBrush
        mycolor.Color = Colors.LightPink
        verangMshki = mycolor
        Me.path_titl.Fill = verangMshki

        If name_hesab_daftar > "" Then
            Me.comboashkhas.Text = name_hesab_daftar
        Else
            Dim name_ashkhas_mottafarregheh As String = takdata_execute_table.tak_Data("select top(1) name from ashkhas where name like  N'%متفرقه%' ")
            If name_ashkhas_mottafarregheh <> Nothing Then
                Me.comboashkhas.Text = name_ashkhas_mottafarregheh
            Else
                Me.comboashkhas.Selectedindex = 0
            End If
        End If
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        If Not active_program Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If
        Me.stac_daryaft.IsEnabled = True
        Me.labelmobile.Content = ""
        Me.labeladdress.Content = ""
        old_name = ""
        Me.tedad.Text = 0
        If Not (jadid_aval) Then
            takdata_execute_table.sqlExecute("exec dbo.ghimat_update " & sal_mali)

            jadid_aval = True
        End If
        checbox_eslah.IsChecked = False
        tarikh_shomareh_old = ""
        combo_not_chage = True
        combo_not_chage = False
        Try
            grid.ItemsSource = Nothing
            If kontrol_tarikh_salmali(tarikh_roz) = False Then
                tarikh = takdata_execute_table.tak_Data("select isnull(max(tarikh_frosh),'" & tarikh_roz_sal() & "') from frosh where bayegani='" & sal_mali & "'")
            Else tarikh = tarikh_roz_sal()
            End If
            tarikh_persianDatePicker.text = tarikh
            shomareh.Text = Convert.ToInt32(takdata_execute_table.tak_Data(" select isnull(( select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in (7,8) and   isnull(noe_ashkhas,0) =71   order by frosh_shomareh_factor desc ),0) ") + 1)
            ghimat_roz_tala.Text = arzesh_roz_tala.ToString
            Me.sabt.ischecked = False
            If combo_noe_anbar.SelectedIndex < 0 Then
                combo_noe_anbar.SelectedIndex = 0
            End If
        Catch exc As Exception
        End Try
        combo_noe_anbar.SelectedValue = control_anbar
        If chekbox_tak_vahed.IsChecked = True Then
            Me.grid.Focus()
        Else
            Me.tarikh_persianDatePicker.t_mah.Focus()
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
        Me.tab_control_1.SelectedIndex = 0

    End Sub

    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter = True Then
            Try
                If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
                    msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد")
                    tarikh_persianDatePicker.Focus()
                    Exit Sub
                End If
                If Me.checbox_eslah.IsChecked = True Then
                    checbox_eslah.IsChecked = False
                    tagit_tarikh_shomareh()
                End If
                namayesh_factor()

                combo_noe_anbar.Focus()
            Catch ex As Exception
            End Try
        End If
    End Sub


    Private Sub shomareh_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown
        If e.Key = Key.Enter And new_record = False Then
            Me.tarikh_persianDatePicker.Focus()
        End If
        If e.Key = Key.Enter = True Then

            If new_record = False Then Me.tarikh_persianDatePicker.Focus()
            Dim tarikh_factor As String = takdata_execute_table.tak_Data(" select top(1)  tarikh_frosh  from frosh  where  bayegani='" & sal_mali & "' and  frosh_shomareh_factor ='" & shomareh.Text.Replace("'", "''") & "' ")
            If tarikh_factor > "" Then
                shomareh_factor_frosh = Me.shomareh.Text
                Me.tarikh_persianDatePicker.text = tarikh_factor
                namayesh_factor()
                dayaft_shodeh()
                Exit Sub
            End If
        End If

        If e.Key = Key.Enter = True Then
            If checbox_eslah.IsChecked = True Then
                checbox_eslah.IsChecked = False
                tagit_tarikh_shomareh()
            End If
            namayesh_factor()
            Exit Sub
        End If
        If e.Key = Key.PageUp Then
            faktor_ghabli()
        End If

        If e.Key = Key.PageDown Then
            faktor_badi()
        End If
        If e.Key = Key.End = True Then
            akharin_faktor()
            Exit Sub
        End If
        If e.Key = Key.Home = True Then
            avalin_faktor()
            Exit Sub
        End If


    End Sub



    Private Sub namayesh_factor()

        Me.taghir_sanad = True
        Try
            If Me.shomareh.Text = "" Then
                Exit Sub
            Else
                If Me.tarikh_persianDatePicker.text + Me.shomareh.Text = tarikh_shomareh_old Then
                    Exit Sub
                End If
                grid_update()
                ghimat_roz_tala.Text = arzesh_roz_tala.ToString
                Me.grid.Focus()
            End If
        Catch exp As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh, "پیام سیستم", 1)
        End Try
        Try
            Dim vorod As Double
            Dim khorooj As Double
            tarikh_shomareh_old = tarikh_persianDatePicker.text & shomareh.Text
            vorod = takdata_execute_table.tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where bayegani='" & sal_mali & "' and  tarikh_frosh ='" & Me.tarikh_persianDatePicker.text & "'  and frosh_shomareh_factor ='" & Me.shomareh.Text.Replace("'", "''") & "'  and   noe_frosh in (3,9)  ")
            khorooj = takdata_execute_table.tak_Data("select isnull(sum(ril),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & Me.tarikh_persianDatePicker.text & "' and shomareh_frosh ='" & shomareh.Text.Replace("'", "''") & "'")
            Dim nagdi_code As Integer = takdata_execute_table.tak_Data("SELECT noe  from ashkhas  where id ='" & comboashkhas.value_combo & "'")
            Dim mycolor As New SolidColorBrush
            mycolor.Color = Colors.LightPink
            Dim verangMshki As SolidColorBrush = mycolor
            mycolor = New SolidColorBrush
            mycolor.Color = Colors.Green
            Dim verangSabz As SolidColorBrush = mycolor
            mycolor = New SolidColorBrush
            mycolor.Color = Colors.Blue
            Dim verangAbi As SolidColorBrush = mycolor
            If vorod - khorooj < 1 Then
                Me.path_titl.Fill = verangSabz
            ElseIf vorod - khorooj > 1 Then
                If nagdi_code = 0 Then
                    Me.path_titl.Fill = verangMshki
                    Exit Sub
                End If
                Me.path_titl.Fill = verangAbi
            End If
        Catch exp As Exception

        End Try

    End Sub
    Private Sub tagit_tarikh_shomareh()
        Dim tarikh_frosh As Object
        Dim shomarehh As Object

        If sabt.ischecked = True Then
            msgbox1("در صورت تمایل  به  تغییر تاریخ و شماره  بایستی  فاکتور را از ثبت خارج کنید", "", 1)
            Exit Sub
        End If
        If module_payamha.msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", 4, "تغییر شماره و تاریخ فاکتور") <> MessageBoxResult.Yes Then
            Exit Sub
        End If


        tarikh_frosh = CType(grid.CurrentItem, DataRowView).Item("tarikh_frosh")
        shomarehh = CType(grid.CurrentItem, DataRowView).Item("frosh_shomareh_factor")
        Dim qwery As String
        qwery = "update frosh set tarikh_frosh='" & tarikh_persianDatePicker.text.Replace("'", "''") & "',frosh_shomareh_factor= '" & shomareh.Text.Replace("'", "''") & "'  where tarikh_frosh='" & tarikh_frosh & "' and frosh_shomareh_factor= '" & shomarehh & "'    and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    "
        Try
            takdata_execute_table.tak_Data(qwery)
        Catch exp As Exception
            msgbox1(exp.Message, "پیام سیستم", 1)
            Exit Sub
        End Try
        tarikh_shomareh_old = ""
        msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
    End Sub
    Private Sub exit_form(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        name_hesab_daftar = ""
        Me.Content = _Content

        dayaft_shodeh()
    End Sub


    Private Sub combokala_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter Or e.Key = Key.OemQuestion Then
            taein_nerkh = True
            Dim fi As Double = CDbl(takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" & combokala.value_combo & "')"))
            Me.fi.EditValue = fi
            If chekbox_tak_vahed.IsChecked = True Then
                tedad.Text = tedad_barkod_khan.Text
                save_insert()
                combokala.Focus()

            End If
        End If
    End Sub


End Class
