Imports DevExpress.XtraReports.UI
Imports DevExpress.LookAndFeel
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.LayoutControl
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading

Partial Public Class form_kharid
    Inherits UserControl

    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If grid.CurrentColumn.Name = "fild_sharh_kala_dar_in_kharid" Or grid.CurrentColumn.Name = "fild_pish_farz_1_frosh" _
                Or grid.CurrentColumn.Name = "ezafeh_kasr" Then
            ElseIf grid.CurrentColumn.Name = "fild_mojodi" Then
                AddHandler (New avaldoreh_ezafat_kosorat With {.kodkala = CType(grid.CurrentItem, DataRowView)("kod_kala"), .kodanbar = CType(grid.CurrentItem, DataRowView)("kod_anbar").ToString}).okEvent, AddressOf set_tedad_ezafat_kosorat_New_line

            ElseIf grid.CurrentColumn.Name = "fild_name_kala" Then
                Dim wind_wait = New ObroTo.WaitWind()
                my_Content = Content
                Dim aaa = New form_kart_anbar_riz()
                If dasrasi_user.dasrasi_user_form_loaded(aaa.Uid) = False Then Exit Sub
                AddHandler aaa.image_exit.MouseDown, AddressOf exit_kart_anbar
                Content = aaa
            ElseIf Not grid.CurrentColumn.FieldName = "name" Then
                If sabt.ischecked = True Then payam_msgbox("برای اصلاح بایستی فاکتور را از ثبت خارج نماپید ") : Exit Sub
                If dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_sandoghdar")) = False Then
                    msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده")
                    checbox_eslah.IsChecked = False
                    Exit Sub
                End If

                Dim name_field = grid.CurrentColumn.FieldName
                Dim name_part = CType(grid.CurrentColumn, BaseColumn).Header
                Dim value_roo_ce = grid.CurrentCellValue
                Dim id = CType(grid.CurrentItem, DataRowView)("id")
                Dim name = CType(grid.CurrentItem, DataRowView)("name")
                AddHandler (New eslah_kharid_frosh(name, name_field, name_part, value_roo_ce, 3, id, 0)).okEvent, AddressOf eslah_born_roo_ce
                grid.IsEnabled = False
            Else

                grid.IsEnabled = False
                popup_eslah.IsOpen = True
                popup_chang = True
                Me.tedad_eslah.Text = Me.tedad.Text
                popup_chang = True
                Me.fi_eslah.Text = Me.fi.Text
                popup_chang = True
                Me.arzesh_eslah.Text = Me.arzesh.Text
                tedad_eslah.Focus()
                tedad_eslah.SelectAll()
            End If

        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم")
        End Try
    End Sub
    Private Sub namayesh_menu_asli()
        Content = Nothing
        Content = my_Content
    End Sub
    Private Sub group_grid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Group_grid.PreviewKeyDown
        If sabt.ischecked Then Exit Sub
        If e.Key = Key.Delete AndAlso del_record.IsEnabled AndAlso grid.CurrentColumn IsNot Nothing AndAlso (CType(grid.CurrentColumn, GridColumn).Name <> "fild_sharh_kala_dar_in_kharid") Then _delete()
    End Sub
    Private Sub chap_barcode()
        Dim map_report_barcode As New print_barcode
        Dim dtbl_barcode As New DataTable()
        Dim sqltext As String = file_dll_read("barkod")
        sqltext = Replace(sqltext, "1111/11/11", sql_matn(tarikh_persianDatePicker.text))
        sqltext = Replace(sqltext, "999999", sql_matn(shomareh.Text))
        sqltext = Replace(sqltext, "table_barcode", "_table_barcode" & id_user.ToString())
        sqltext = Replace(sqltext, "LEFT(dbo.kharid.tarikh, 4)", "'" & sal_mali & "'")
        sqlExecute(sqltext)
        dtbl_barcode = databasetable("select * from _table_barcode" & id_user.ToString())

        map_report_barcode.DataSource = dtbl_barcode
        map_report_barcode.ReportPrintOptions.DetailCountOnEmptyDataSource = dtbl_barcode.Rows.Count

        Using tool As New ReportPrintTool(map_report_barcode)
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            ' Invoke the Print Preview form.
            tool.ShowRibbonPreviewDialog(UserLookAndFeel.Default)

        End Using


    End Sub

    Private Shared Function sql_matn(ByVal matn As String) As String
        Return Replace(matn, "'", "''")
    End Function

    Private Sub combo_shomareh_SelectionChanged()

        namayesh_factor()

    End Sub
    Private Sub faktor_moshakhas()
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Me.tab_control_1.SelectedIndex = 0
        Me.shomareh.Text = shomareh_factor_kharid
        Me.tarikh_persianDatePicker.text = tarikh_factor_kharid
        namayesh_factor()

    End Sub
    Private Sub faktor_ghabli()
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Dim shomareh_old = Me.shomareh.Text
        Me.shomareh.Text = tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "'  and  nahveh_tasvieh=0 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3) and isnull(nahveh_tasvieh,0)<>13  and ((tarikh ='" & sql_matn(Me.tarikh_persianDatePicker.text) & "'  and shomareh_factor <'" & sql_matn(Me.shomareh.Text) & "' ) or (tarikh <'" & sql_matn(Me.tarikh_persianDatePicker.text) & "' )) order by tarikh desc ,shomareh_factor desc ")
        If Me.shomareh.Text = Nothing Or Me.shomareh.Text = "" Then
            avalin_faktor()
        Else
            Me.tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=0 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3) and isnull(nahveh_tasvieh,0)<>13  and ((tarikh ='" & sql_matn(Me.tarikh_persianDatePicker.text) & "'  and shomareh_factor <'" & sql_matn(shomareh_old) & "' ) or (tarikh <'" & sql_matn(Me.tarikh_persianDatePicker.text) & "' )) order by tarikh desc ,shomareh_factor desc ")
            combo_shomareh_SelectionChanged()

        End If

    End Sub
    Private Sub faktor_badi()
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Dim shomareh_old = Me.shomareh.Text
        Me.shomareh.Text = tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=0 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False' and isnull(nahveh_tasvieh,0)<>13  and  kod_noe_kharid  in(0,1,2,3) and isnull(nahveh_tasvieh,0)<>13   and ((tarikh ='" & sql_matn(Me.tarikh_persianDatePicker.text) & "'  and shomareh_factor >'" & sql_matn(Me.shomareh.Text) & "' ) or (tarikh >'" & sql_matn(Me.tarikh_persianDatePicker.text) & "' )) order by tarikh,shomareh_factor  ")
        If Me.shomareh.Text = Nothing Or Me.shomareh.Text = "" Then
            akharin_faktor()
        Else
            Me.tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "'  and  nahveh_tasvieh=0 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False' and isnull(nahveh_tasvieh,0)<>13  and  kod_noe_kharid  in(0,1,2,3) and isnull(nahveh_tasvieh,0)<>13   and ((tarikh ='" & sql_matn(Me.tarikh_persianDatePicker.text) & "'  and shomareh_factor >'" & sql_matn(shomareh_old) & "' ) or (tarikh >'" & sql_matn(Me.tarikh_persianDatePicker.text) & "' )) order by tarikh,shomareh_factor  ")
            combo_shomareh_SelectionChanged()
        End If

    End Sub
    Private Sub avalin_faktor()
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Me.shomareh.Text = tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=0 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3) and isnull(nahveh_tasvieh,0)<>13   order by tarikh ,shomareh_factor ")
        Me.tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "'  and  nahveh_tasvieh=0 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3) and isnull(nahveh_tasvieh,0)<>13   order by tarikh ,shomareh_factor  ")
        If Me.shomareh.Text = Nothing Or Me.shomareh.Text = "" Then Me.shomareh.Text = "1" : Me.tarikh_persianDatePicker.text = tarikh_roz
        combo_shomareh_SelectionChanged()

    End Sub
    Private Sub akharin_faktor()
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Me.shomareh.Text = tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=0 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)  and isnull(nahveh_tasvieh,0)<>13   order by tarikh desc ,shomareh_factor desc  ")
        Me.tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "' and  nahveh_tasvieh=0 and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3) and isnull(nahveh_tasvieh,0)<>13   order by tarikh desc ,shomareh_factor desc  ")
        If Me.shomareh.Text = Nothing Or Me.shomareh.Text = "" Then Me.shomareh.Text = "1" : Me.tarikh_persianDatePicker.text = tarikh_roz

        combo_shomareh_SelectionChanged()

    End Sub
    Private Sub factorjadid()
        Me.box_arz.nerkh_arz = arz_kharid
        Me.fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        If name_hesab_daftar > "" Then Me.comboashkhas.Text = name_hesab_daftar
        If active_program = False Then

            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ") : Exit Sub
        End If
        tedad.mask = "n0"
        Me.tedad_format.Mask = Me.tedad.mask
        Me.tedad.text = 0
        Me.checbox_eslah.IsChecked = False
        tarikh_shomareh_old = ""
        Me.factor_new = True
        Me.combo_not_chage = True

        combo_not_chage = False
        Try
            grid.ItemsSource = Nothing
            If kontrol_tarikh_salmali(tarikh_roz) = False Then
                Me.tarikh = tak_Data("select isnull(max(tarikh),'" & tarikh_roz_sal() & "') from kharid where bayegani='" & sal_mali & "'  and isnull(tolidi,'false') ='false' and isnull(nahveh_tasvieh,0)<>13  ")
            Else
                Me.tarikh = tarikh_roz_sal()
            End If
            Me.tarikh_persianDatePicker.text = Me.tarikh
            shomareh.Text = Convert.ToInt32(tak_Data(" select isnull(( select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "'   and not kod_noe_kharid in (103,333)  and isnull(tolidi,'false') ='false' and isnull(nahveh_tasvieh,0)<>13  and not kod_froshandeh=36 order by shomareh_factor desc ),0) ")) + 1
            sabt.ischecked = False
            If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم")
            Exit Sub
        End Try
        combo_noe_anbar.SelectedValue = control_anbar
        Me.tarikh_persianDatePicker.t_mah.Focus()
        keybd_event(CUInt(System.Windows.Forms.Keys.Tab), Nothing, Nothing, Nothing)
        keybd_event(CUInt(System.Windows.Forms.Keys.Tab), Nothing, 2, Nothing)
        Me.tab_control_1.SelectedIndex = 0
        combokala.Text = ""
        If Not (name_hesab_daftar > "") Then Me.comboashkhas.Text = ""
    End Sub

    Private Sub shomareh_KeyDown(sender As Object, e As KeyEventArgs) Handles shomareh.KeyDown

        If e.Key = Key.Enter And new_record = False Then Me.tarikh_persianDatePicker.Focus()

        If e.Key = Key.Enter Then
            If new_record = False Then Me.tarikh_persianDatePicker.Focus()
            Dim tarikh_sh As String = tak_Data(" select top(1)  tarikh  from kharid  where  bayegani='" & sal_mali & "' and  shomareh_factor ='" & sql_matn(Me.shomareh.Text) & "'  and isnull(tolidi,'false') ='false'  and isnull(nahveh_tasvieh,0)<>13  ")
            If tarikh_sh > "" Then
                shomareh_factor_kharid = Me.shomareh.Text
                Me.tarikh_persianDatePicker.text = tarikh_sh
                namayesh_factor()
                Exit Sub
            End If
        End If

        If e.Key = Key.PageUp Then faktor_ghabli()
        If e.Key = Key.PageDown Then faktor_badi()
        If e.Key = Key.End Then akharin_faktor()
        If e.Key = Key.Home Then avalin_faktor()

    End Sub

    Private Sub namayesh_factor()
        Try
            If Me.shomareh.Text = "" Then Exit Sub

            If Me.tarikh_persianDatePicker.text + Me.shomareh.Text = tarikh_shomareh_old Then Exit Sub
            grid_update()

            If Not grid.GetCellValue(0, "id") > 0 Then factor_new = True

            grid.Focus()

        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh, "پیام سیستم")
        End Try
        tarikh_shomareh_old = Me.tarikh_persianDatePicker.text + Me.shomareh.Text


    End Sub

    Private Sub label_shomareh_MouseDown1(sender As Object, e As MouseButtonEventArgs) Handles label_shomareh.MouseDoubleClick, label_tarikh.MouseDoubleClick

        Try

            If grid.VisibleRowCount = 0 Then Exit Sub
            shomareh.Focus()
            If dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_sandoghdar")) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده")
                Exit Sub
            End If
            If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم") : tarikh_persianDatePicker.Focus() : Exit Sub


            Dim result = msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", 4, "تغییر شماره و تاریخ فاکتور")
            If result <> MessageBoxResult.Yes Then Exit Sub
            Dim tarikh_factor = CType(grid.CurrentItem, DataRowView)("tarikh")
            Dim shomareh_factor = CType(grid.CurrentItem, DataRowView)("shomareh_factor")
            Dim pnl = New shomareh_tarikh_chang(CInt(shomareh_factor), CStr(tarikh_factor), 2)
            pnl_tarikh_chang = pnl
            AddHandler pnl.okEvent, AddressOf tarikh_chang_kharid


        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم")
        End Try

    End Sub

    Private Sub refresh_shomareh()
        tarikh_shomareh_old = ""
        akharin_faktor()
    End Sub

    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        tarikh_shomareh_old = ""
        akharin_faktor()
    End Sub

    Private Sub arzesh_gozari_frosh_Click(sender As Object, e As RoutedEventArgs) Handles arzesh_gozari_frosh.Click
        Dim fform As New form_kharid_fi_faktori(tarikh_persianDatePicker.text, Convert.ToInt32(shomareh.Text))
        grid_update()
    End Sub
    Private Sub exit_form(sender As Object, e As RoutedEventArgs)
        Me.Content = _Content
    End Sub

    Private Sub namayesh_daftar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown

        name_hesab_daftar = Me.comboashkhas.Text
        wind_nemoneh_box.Text = "صورت حساب"

    End Sub

    Private Sub namayesh_daryaft_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_daryaft.MouseDown
        If Not sabt.ischecked Then sabt.ischecked = True : sabt_Click(Nothing, Nothing)

        _Content = Me.Content
        Dim daryaft_map As New daryaft_form()
        If dasrasi_user.dasrasi_user_form_loaded(daryaft_map.Uid) = False Then Exit Sub
        AddHandler daryaft_map.image_exit.MouseDown, AddressOf exit_form

        tarikh_factor_daryaft = ""
        shomareh_factor_daryaft = ""
        Me.Content = daryaft_map

    End Sub

    Private Sub namayesh_pardakht_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_pardakht.MouseDown
        If Not sabt.ischecked Then sabt.ischecked = True : sabt_Click(Nothing, Nothing)
        _Content = Me.Content
        Dim pardakht_map As New pardakht_form()
        If dasrasi_user.dasrasi_user_form_loaded(pardakht_map.Uid) = False Then Exit Sub
        pardakht_map.name_ashkhas = Me.comboashkhas.Text

        pardakht_map.ril_factor = CDbl(str_num(tak_Data("select top(1) sum(arzesh_kol) from kharid   where bayegani='" & sal_mali & "'  and isnull(nahveh_tasvieh,0)<>13  and   tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and shomareh_factor=" & num(Me.shomareh.Text))))
        tarikh_factor_pardakht = ""
        shomareh_factor_pardakht = ""
        AddHandler pardakht_map.image_exit.MouseDown, AddressOf exit_form

        Me.Content = pardakht_map
    End Sub

End Class
