Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.Data
Imports DevExpress.XtraPrinting
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Grid
Imports System.Data.SqlTypes

Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl

    Private Sub chap_barcode()
        Dim print_rep As New print_barcode
        Dim dt As New DataTable
        Dim text_command As String = file_dll_read("barkod")
        text_command = Replace(text_command, "1111/11/11", tarikh_persianDatePicker.text)
        text_command = Replace(text_command, "999999", Convert.ToInt32(shomareh.Text).ToString())
        text_command = Replace(text_command, "table_barcode", "_table_barcode" & id_user.ToString)
        text_command = Replace(text_command, "LEFT(dbo.kharid.tarikh, 4)", "'" & sal_mali & "'")
        sqlExecute(text_command)
        dt = databasetable("select * from _table_barcode" & id_user.ToString)
        print_rep.DataSource = dt
        print_rep.ReportPrintOptions.DetailCountOnEmptyDataSource = dt.Rows.Count
        Using printTool As New DevExpress.XtraReports.UI.ReportPrintTool(print_rep)
            printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            printTool.ShowRibbonPreviewDialog()
        End Using


    End Sub

    Private Sub combo_shomareh_SelectionChanged()

        namayesh_factor()
    End Sub

    Private Sub faktor_moshakhas()


        fild_id.SortOrder = ColumnSortOrder.Ascending
        tab_control_1.SelectedIndex = 0
        shomareh.Text = shomareh_factor_kharid
        tarikh_persianDatePicker.text = tarikh_factor_kharid

        namayesh_factor()
    End Sub

    Private Sub faktor_ghabli()


        fild_id.SortOrder = ColumnSortOrder.Ascending
        Dim tarikh As String = shomareh.Text
        shomareh.Text = tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)  and ((tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and shomareh_factor <'" & sql_matn(shomareh.Text) & "' ) or (tarikh <'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh desc ,shomareh_factor desc ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            avalin_faktor()
            Exit Sub
        End If
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "' and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)  and ((tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and shomareh_factor <'" & sql_matn(tarikh) & "' ) or (tarikh <'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh desc ,shomareh_factor desc ")

        combo_shomareh_SelectionChanged()


    End Sub

    Private Sub faktor_badi()
        fild_id.SortOrder = ColumnSortOrder.Ascending
        Dim tarikh As String = shomareh.Text
        shomareh.Text = tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "' and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)   and ((tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and shomareh_factor >'" & sql_matn(shomareh.Text) & "' ) or (tarikh >'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh,shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            akharin_faktor()
            Exit Sub
        End If
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)   and ((tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and shomareh_factor >'" & sql_matn(tarikh) & "' ) or (tarikh >'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh,shomareh_factor  ")

        combo_shomareh_SelectionChanged()


    End Sub

    Private Sub avalin_faktor()
        fild_id.SortOrder = ColumnSortOrder.Ascending
        shomareh.Text = tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "' and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)   order by tarikh ,shomareh_factor ")
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)   order by tarikh ,shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()


    End Sub

    Private Sub akharin_faktor()
        fild_id.SortOrder = ColumnSortOrder.Ascending
        shomareh.Text = tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & sal_mali & "' and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)    order by tarikh desc ,shomareh_factor desc  ")
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & sal_mali & "' and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='False'  and  kod_noe_kharid  in(0,1,2,3)   order by tarikh desc ,shomareh_factor desc  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()

    End Sub

    Private Sub factorjadid()

        tab_control.SelectedIndex = 0
        combokala.SelectedIndex = -1
        fild_id.SortOrder = ColumnSortOrder.Descending
        If active_program = False Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If
        tedad.Mask = "n0"
        tedad_format.Mask = tedad.Mask
        tedad.Text = 0

        checbox_eslah.IsChecked = False
        tarikh_shomareh_old = ""
        factor_new = True

        Try
            grid.ItemsSource = Nothing

            If kontrol_tarikh_salmali(tarikh_roz) = False Then
                tarikh = tak_Data("select isnull(max(tarikh),'" & tarikh_roz_sal() & "') from kharid where bayegani='" & sal_mali & "'")
            Else
                tarikh = tarikh_roz_sal()
            End If

            tarikh_persianDatePicker.text = tarikh
            shomareh.Text = Convert.ToInt32(tak_Data(" select isnull(( select top(1) shomareh_factor  from kharid  where   bayegani ='" & sal_mali & "' and kod_noe_kharid<>30  order by shomareh_factor desc ),0) ")) + 1

            ghimat_roz_tala.Text = arzesh_roz_tala_kharid.ToString

            sabt.ischecked = False
            If combo_noe_anbar.SelectedIndex < 0 Then
                combo_noe_anbar.SelectedIndex = 0
            End If






        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
            Exit Sub
        End Try
        combo_noe_anbar.SelectedValue = control_anbar
        tarikh_persianDatePicker.t_mah.Focus()
        keybd_event(System.Windows.Forms.Keys.Tab, 0, 0, 0)
        keybd_event(System.Windows.Forms.Keys.Tab, 0, 2, 0)
        tab_control_1.SelectedIndex = 0

    End Sub

    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            Try
                If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
                    msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                    tarikh_persianDatePicker.Focus()
                    Exit Sub
                End If

                If checbox_eslah.IsChecked = True Then
                    checbox_eslah.IsChecked = False
                    tagit_tarikh_shomareh()
                End If
                namayesh_factor()
                combo_noe_anbar.Focus()
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub shomareh_KeyDown(sender As Object, e As KeyEventArgs) Handles shomareh.KeyDown
        If e.Key = Key.Enter And new_record = False Then
            tarikh_persianDatePicker.Focus()
        End If


        If e.Key = Key.Enter Then
            If new_record = False Then
                tarikh_persianDatePicker.Focus()
            End If
            Dim tarikh As String = tak_Data(" select top(1)  tarikh  from kharid  where  bayegani='" & sal_mali & "' and  shomareh_factor ='" & sql_matn(shomareh.Text) & "' ")
            If tarikh > "" Then
                shomareh_factor_kharid = shomareh.Text
                tarikh_persianDatePicker.text = tarikh

                namayesh_factor()
                Exit Sub
            End If
        End If

        If e.Key = Key.Enter Then
            If checbox_eslah.IsChecked = True Then
                checbox_eslah.IsChecked = False
                tagit_tarikh_shomareh()
            End If
            namayesh_factor()

        End If


        If e.Key = Key.PageUp Then
            faktor_ghabli()
        End If

        If e.Key = Key.PageDown Then
            faktor_badi()

        End If


        If e.Key = Key.End Then
            akharin_faktor()

        End If

        If e.Key = Key.Home Then
            avalin_faktor()
        End If

    End Sub

    Private Sub namayesh_factor()

        Try
            If shomareh.Text = "" Then
                Exit Sub
            End If
            If tarikh_persianDatePicker.text & shomareh.Text = tarikh_shomareh_old Then
                Exit Sub
            End If


            grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "', 1)")

            If Not grid.GetCellValue(0, "id") > 0 Then
                factor_new = True
            End If
            ghimat_roz_tala.Text = arzesh_roz_tala_kharid.ToString

            grid.Focus()

        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh, "پیام سیستم", 1)
        End Try
        tarikh_shomareh_old = tarikh_persianDatePicker.text & shomareh.Text
    End Sub

    Private Sub tagit_tarikh_shomareh()


        If sabt.ischecked = True Then
            msgbox1("در صورت تمایل  به  تغییر تاریخ و شماره  بایستی  فاکتور را از ثبت خارج کنید", "", 1)
            Exit Sub
        End If
        If msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", vbYesNo, "تغییر شماره و تاریخ فاکتور") <> vbYes Then
            Exit Sub
        End If
        If grid.CurrentItem Is Nothing Then
            Exit Sub
        End If
        Dim tarikh_old = CType(grid.CurrentItem, DataRowView)("tarikh")
        Dim shomareh_old = CType(grid.CurrentItem, DataRowView)("shomareh_factor")

        sqlExecute("exec dbo.update_asnad_kharid_kol 3,'" & tarikh_old & "','" & shomareh_old & "'")
        Dim text_command As String = "update kharid set tarikh='" & sql_matn(tarikh_persianDatePicker.text) & "',shomareh_factor= '" & sql_matn(shomareh.Text) & "'" _
            & "   where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & tarikh_old & "' and shomareh_factor= '" & shomareh_old & "'"
        Try
            ' sqlExecute hides every error, so tak_Data runs it and the failure reaches the message.
            tak_Data(text_command)
        Catch ex As Exception
            msgbox1(ex.Message, "", 1)
            Exit Sub
        End Try

        tarikh_shomareh_old = ""
        msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
    End Sub

    Private Sub refresh_shomareh()
        tarikh_shomareh_old = ""


        akharin_faktor()

    End Sub

    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        ghimat_roz_tala.Text = arzesh_roz_tala_kharid.ToString
        tarikh_shomareh_old = ""

        akharin_faktor()

    End Sub

    Private Sub arzesh_gozari_frosh_Click(sender As Object, e As RoutedEventArgs) Handles arzesh_gozari_frosh.Click
        Dim sh As New form_kharid_fi_faktori(tarikh_persianDatePicker.text, Convert.ToInt32(shomareh.Text))
    End Sub

    Private Sub exit_form(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.Content = _Content
    End Sub

    Private Sub namayesh_daftar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub

    Private Sub namayesh_daryaft_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_daryaft.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        _Content = Content
        Dim wind = New daryaft_form
        If dasrasi_user_form_loaded(wind.Uid) = False Then
            Exit Sub
        Else

            AddHandler wind.image_exit.MouseDown, AddressOf exit_form
            tarikh_factor_daryaft = ""
            shomareh_factor_daryaft = ""

            Content = wind

        End If
    End Sub

    Private Sub namayesh_pardakht_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_pardakht.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        _Content = Content
        Dim wind = New pardakht_form
        If dasrasi_user_form_loaded(wind.Uid) = False Then
            Exit Sub
        Else

            wind.name_ashkhas = comboashkhas.Text
            wind.ril_factor = StoredProcedures.str_num(tak_Data("select top(1) sum(arzesh_kol) from kharid   where  tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_factor=" & StoredProcedures.num(shomareh.Text)))


            tarikh_factor_pardakht = ""
            shomareh_factor_pardakht = ""
            AddHandler wind.image_exit.MouseDown, AddressOf exit_form
            Content = wind

        End If
    End Sub

    Private Sub namayesh_sanad_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_sanad.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If

        shomareh_sanad_namayesh = StoredProcedures.str_num(tak_Data("select top(1) isnull(shomareh_update,0) from hesab_asnad_auto   where noe in (1) and tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_factor=" & StoredProcedures.num(shomareh.Text)))

        tarikh_sanad_hesabdari = tarikh_persianDatePicker.text
        _Content = Content
        Dim wind = New form_sanad
        If dasrasi_user_form_loaded(wind.Uid) = False Then
            Exit Sub
        Else

            AddHandler wind.image_exit.MouseDown, AddressOf exit_form

            Content = wind

        End If
    End Sub

    Private Sub comboashkhas_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles comboashkhas.PreviewKeyDown
        If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then
            Dim ashk = New ashkhas_new(" این نام { " & comboashkhas.Text & " } قبلا تعریف نشده است ", comboashkhas.Text)

            comboashkhas.Text = name_hesab_daftar

        End If
        If e.Key = Key.Enter Then
            If comboashkhas.value_combo = "0" Or grid.VisibleRowCount = 0 Then
                Exit Sub
            End If

            Try
                If comboashkhas.value_combo <> CType(grid.CurrentItem, DataRowView)("kod_froshandeh") And sabt.ischecked = False Then
                    If msgbox_eslah(" آیا مایلید نام فروشنده  از   " & CType(grid.CurrentItem, DataRowView)("frosher_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", vbYesNo, "تغییر نام فروشنده") = vbYes Then
                        Dim tex As String = "update kharid set kod_froshandeh ='" & sql_matn(comboashkhas.value_combo) & "' where tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & " and  kod_noe_kharid in(0,1,2,3)   "
                        sqlExecute(tex)
                        payam_msgbox(" نام فروشنده  از   " & CType(grid.CurrentItem, DataRowView)("frosher_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
                        grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "', 1)")


                    Else
                        comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("frosher_name")


                    End If
                End If
            Catch ex As Exception
                msgbox1(ex.Message, "پیام سیستم", 1)

            End Try

        End If
    End Sub

    Private Sub combokala_ProcessNewValue()

        Dim kala1 = New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")

        combokala.Text = public_name_kala

    End Sub

    Private Shared Function sql_matn(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function


End Class
