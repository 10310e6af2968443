Imports System.Windows.Input
Imports DevExpress.XtraReports.UI
Partial Public Class daryaft_form
    Inherits System.Windows.Controls.UserControl

    '*****************************************************متغیرها ****************************************

    '*********************************************پر کردن لیست ها و شماره فاکتور اتوماتیک ******************************

#Region "پر کردن لیست ها و شماره فاکتور اتوماتیک"

    Private Sub combo_shomareh2_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles combo_shomareh2.SelectionChanged
        ril_naghdi.EditValue = combo_shomareh2.SelectedValue
        ril_varizi.EditValue = combo_shomareh2.SelectedValue
        ril_chek.EditValue = combo_shomareh2.SelectedValue
        ril_arz.EditValue = combo_shomareh2.SelectedValue

        Try
            If combo_shomareh2.SelectedValue < 0 Then
                label_ril.ToolTip = "دبل کلیک با موس جهت برگشت اضافه پرداختی  " & combo_shomareh2.SelectedValue & " ریال  "
            Else
                label_ril.ToolTip = ""
            End If
        Catch ex As Exception

        End Try



    End Sub

    Private Sub combo_shomareh_SelectionChanged()
        namayesh_factor()
    End Sub

    Private Function sql_matn(ByVal matn As String) As String
        Return Replace(matn, "'", "''")
    End Function

    Private Sub faktor_moshakhas()
        shomareh.Text = shomareh_factor_daryaft
        tarikh_persianDatePicker.text = tarikh_factor_daryaft
        namayesh_factor()
    End Sub

    Private Sub faktor_ghabli()
        Dim shomareh_e As String
        shomareh_e = shomareh.Text
        shomareh.Text = tak_Data("select top(1) shomareh_ghabz_daryaft  from daryaft  where bayegani ='" & sal_mali & "'  and  ((tarikh_ghabz_daryaft ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and shomareh_ghabz_daryaft <'" & num_Integer(shomareh.Text) & "' ) or (tarikh_ghabz_daryaft <'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh_ghabz_daryaft desc ,shomareh_ghabz_daryaft desc ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            avalin_faktor()
        Else
            tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_ghabz_daryaft  from daryaft  where bayegani ='" & sal_mali & "' and ((tarikh_ghabz_daryaft ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and shomareh_ghabz_daryaft <'" & num_Integer(shomareh_e) & "' ) or (tarikh_ghabz_daryaft <'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh_ghabz_daryaft desc ,shomareh_ghabz_daryaft desc ")
            combo_shomareh_SelectionChanged()
        End If

    End Sub

    Private Sub faktor_badi()
        Dim shomareh_e As String
        shomareh_e = shomareh.Text
        shomareh.Text = tak_Data("select top(1) shomareh_ghabz_daryaft  from daryaft  where bayegani ='" & sal_mali & "'  and ((tarikh_ghabz_daryaft ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and shomareh_ghabz_daryaft >'" & num_Integer(shomareh.Text) & "' ) or (tarikh_ghabz_daryaft >'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh_ghabz_daryaft,shomareh_ghabz_daryaft  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            akharin_faktor()
        Else
            tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_ghabz_daryaft  from daryaft  where bayegani ='" & sal_mali & "'   and ((tarikh_ghabz_daryaft ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and shomareh_ghabz_daryaft >'" & num_Integer(shomareh_e) & "' ) or (tarikh_ghabz_daryaft >'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh_ghabz_daryaft,shomareh_ghabz_daryaft  ")
            combo_shomareh_SelectionChanged()
        End If
    End Sub

    Private Sub avalin_faktor()
        shomareh.Text = tak_Data("select top(1) shomareh_ghabz_daryaft  from daryaft  where bayegani ='" & sal_mali & "'    order by tarikh_ghabz_daryaft ,shomareh_ghabz_daryaft ")
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_ghabz_daryaft  from daryaft  where bayegani ='" & sal_mali & "'    order by tarikh_ghabz_daryaft ,shomareh_ghabz_daryaft  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
    End Sub

    Private Sub akharin_faktor()
        shomareh.Text = tak_Data("select top(1) shomareh_ghabz_daryaft  from daryaft  where bayegani ='" & sal_mali & "'   order by tarikh_ghabz_daryaft desc ,shomareh_ghabz_daryaft desc  ")
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_ghabz_daryaft  from daryaft  where bayegani ='" & sal_mali & "'   order by tarikh_ghabz_daryaft desc ,shomareh_ghabz_daryaft desc  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
    End Sub

    Private Sub factorjadid()
        Dim noepoup11 As noe_popup = New noe_popup
        noepoup11.kod_select = 0

        If active_program = False Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If

        checbox_eslah.IsChecked = False

        tarikh_shomareh_old = ""
        factor_new = True
        combo_not_chage = True
        combo_not_chage = False
        Try
            grid.ItemsSource = Nothing
            If kontrol_tarikh_salmali(tarikh_roz) = False Then
                tarikh = tak_Data("select isnull(max(tarikh_ghabz_daryaft),'" & tarikh_roz_sal() & "') from daryaft where bayegani='" & sal_mali & "'")
            Else
                tarikh = tarikh_roz_sal()
            End If
            tarikh_persianDatePicker.text = tarikh

            shomareh.Text = Convert.ToInt32(tak_Data(" select isnull(( select top(1) shomareh_ghabz_daryaft  from daryaft  where bayegani ='" & sal_mali & "'   order by shomareh_ghabz_daryaft desc ),0) ")) + 1

            '****************************************************تنظیم کنترلهای زیر فرم *************************

            sabt.ischecked = False

            '*********************************************************************************
        Catch ex As Exception

        End Try
        tarikh_persianDatePicker.t_mah.Focus()
        keybd_event(VK_TAB, 0, 0, 0)
        keybd_event(VK_TAB, 0, 2, 0)
    End Sub

    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter Then
            Try
                If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
                    msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                    tarikh_persianDatePicker.Focus()
                    Exit Sub
                End If
                namayesh_factor()

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub shomareh_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown
        If e.Key = Key.Enter And new_record = False Then
            tarikh_persianDatePicker.Focus()
        End If
        If e.Key = Key.Enter Then
            namayesh_factor()
        End If

    End Sub

    Private Sub namayesh_factor()
        Try
            If shomareh.Text = "" Then Exit Sub
            If tarikh_persianDatePicker.text & shomareh.Text = tarikh_shomareh_old Then Exit Sub

            grid.ItemsSource = databasetable(" select * from dbo.daryaft_shomareh('" & Convert.ToInt32(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "')")
            If Not grid.GetCellValue(0, "id") > 0 Then factor_new = True
        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور" & " " & shomareh.Text & " " & "تاریخ" & " " & tarikh_persianDatePicker.text, "پیام سیستم", 1)

        End Try
        tarikh_shomareh_old = tarikh_persianDatePicker.text & shomareh.Text
    End Sub

    Private Sub exit_form(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Content = _Content
    End Sub

    Private Sub namayesh_daftar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_daftar.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        If _index_noe_daryaft = 2 Then
            name_hesab_daftar = combo_ashkhas1.Text
        Else
            name_hesab_daftar = combo_ashkhas1.Text
        End If
        _Content = Content
        Dim daftar_tafzil1 As New dafdar_tafzil
        If dasrasi_user_form_loaded(daftar_tafzil1.Uid) = False Then Exit Sub
        AddHandler daftar_tafzil1.image_exit.MouseDown, AddressOf exit_form
        Content = daftar_tafzil1

    End Sub

    Private Sub namayesh_pardakht_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_pardakht.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        _Content = Content
        Dim pardakht_form1 As New pardakht_form
        If dasrasi_user_form_loaded(pardakht_form1.Uid) = False Then Exit Sub

        AddHandler pardakht_form1.image_exit.MouseDown, AddressOf exit_form
        tarikh_factor_pardakht = ""
        shomareh_factor_pardakht = ""

        Content = pardakht_form1


    End Sub


    Private Sub namayesh_sanad_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sanad.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        shomareh_sanad_namayesh = Convert.ToInt32(str_num(tak_Data("select isnull(shomareh_update ,0) from hesab_asnad_auto  where noe=3 and tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_factor=" & num(shomareh.Text))))
        tarikh_sanad_hesabdari = tarikh_persianDatePicker.text
        _Content = Content
        Dim form_sanad1 As New form_sanad
        If dasrasi_user_form_loaded(form_sanad1.Uid) = False Then Exit Sub

        AddHandler form_sanad1.image_exit.MouseDown, AddressOf exit_form
        Content = form_sanad1

    End Sub
#End Region


    '***************************************************************************************

    Private Sub combo_ashkhas1_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles combo_ashkhas1.LostFocus

        Try
            If tak_Data("select top(1) id  FROM ashkhas  where id='" & combo_ashkhas1.value_combo & "' and noe in (3,4)") > "0" Then
                noe_poup1.Visibility = Windows.Visibility.Visible
                Label_daryaft3.Visibility = Windows.Visibility.Visible
            Else
                noe_poup1.Visibility = Windows.Visibility.Hidden
                Label_daryaft3.Visibility = Windows.Visibility.Hidden
            End If

            If tak_Data("select isnull((select top(1) id from yaddasht where kod='" & combo_ashkhas1.value_combo & "'),0)") > "0" Then
                image_yaddasht.Visibility = Windows.Visibility.Visible
            Else
                image_yaddasht.Visibility = Windows.Visibility.Hidden
            End If

        Catch ex As Exception

        End Try

        meneh_hesab()
    End Sub

    Private Sub image_daryaft_sayer_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_daryaft_sayer.MouseDown
        _Content = Content
        Dim daryaft_sayer1 As New daryaft_sayer
        If dasrasi_user_form_loaded(daryaft_sayer1.Uid) = False Then Exit Sub
        daryaft_sayer1.tarikh = tarikh_persianDatePicker.text
        daryaft_sayer1.noe = 1
        AddHandler daryaft_sayer1.image_exit.MouseDown, AddressOf exit_form

        Content = daryaft_sayer1

    End Sub

    Private Sub daryaft_form_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
        If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then

            If e.Key = Key.Left Then
                faktor_badi()
                Exit Sub
            End If
            If e.Key = Key.Right Then
                faktor_ghabli()
                Exit Sub
            End If
            If e.Key = Key.Home Then
                avalin_faktor()
                Exit Sub
            End If
            If e.Key = Key.End Then
                akharin_faktor()
                Exit Sub
            End If
        End If

        old_key = e.Key
    End Sub

    Private Sub sharh_save_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles sharh_save.MouseDown
        Dim sharh_pishfarz As String
        sharh_pishfarz = "insert sharh_pishfarz (name) VALUES(N'" & Left(sharh_babat.Text, 25).Replace("'", "''") & "')"
        sqlExecute(sharh_pishfarz)
        payam_msgbox("شرح پیش فرض ذخیره شد")
    End Sub

    Private Sub sharh_del_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles sharh_del.MouseDown
        Dim sharh_pishfarz As String
        sharh_pishfarz = "delete sharh_pishfarz  where name=N'" & Replace(Left(sharh_babat.Text, 25), "'", "''") & "'"
        sqlExecute(sharh_pishfarz)
        payam_msgbox("شرح پیش فرض حذف شد")
    End Sub

    Private Sub label_ril_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles label_ril.MouseDoubleClick
        Try
            If label_ril.Text < 0 Then

                Dim pardakht_form1 As New pardakht_form
                Dim win_nemoneh1 As New Win_Nemoneh
                pardakht_form1.sharh = "برگشت اضافه پرداختی قبل"
                pardakht_form1.tarikh_ezafeh_bargashti = combo_shomareh.SelectedValue.ToString
                pardakht_form1.shomareh_ezafeh_bargashti = combo_shomareh4.SelectedValue.ToString
                pardakht_form1.kod_daryaft_konandeh = combo_shomareh3.SelectedValue
                pardakht_form1.ril1.Text = -Convert.ToDouble(label_ril.Text).ToString
                pardakht_form1.ril2.Text = -Convert.ToDouble(label_ril.Text).ToString
                pardakht_form1.ril3.Text = -Convert.ToDouble(label_ril.Text).ToString
                AddHandler pardakht_form1.Unloaded, AddressOf exit_pardakht
                win_nemoneh1.user_control = pardakht_form1

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Unloaded_pardakht()
        mandeh_frosh()
    End Sub

    Private Sub afzodan3_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan3.DragEnter, afzodan3.Click
        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If

        save_insert()
        meneh_hesab()
        combo_arzi.Focus()
    End Sub

    Private Sub nerkh_arz_EditValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles nerkh_arz.EditValueChanging
        ril_arz.Text = tedad.EditValue * e.NewValue
    End Sub

    Private Sub button_mojodi_arz_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_mojodi_arz.Click
        Dim arz_kol1 As New mojodi_arz_kol
    End Sub

    Private Sub image_print_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_print.MouseDown
        If grid.VisibleRowCount = 0 Then Exit Sub
        update_frosh_ok = False
        update_kharid_ok = False
        update_daryaft_ok = False
        update_pardakht_ok = False
        sabt_asnad_kharid_frosh_daryaft_pardakht()

        Dim query1 As String

        query1 = "SELECT ROW_NUMBER() OVER (ORDER BY dbo.daryaft.id) AS row,dbo.daryaft.tarikh_ghabz_daryaft AS tarikh, dbo.daryaft.shomareh_ghabz_daryaft AS shomareh, CASE WHEN noe_daryaft IN (1, 4) THEN 'وجه نقد'  WHEN noe_daryaft IN (2, 5)  THEN 'واریز به بانک' WHEN noe_daryaft IN (3, 6) THEN 'چک بانکی' WHEN noe_daryaft > 100 THEN 'ارز / ' + shomareh_chek ELSE 'نامشخص' END   AS sharh, CASE WHEN noe_daryaft IN (3, 6, 2, 5)  THEN bank_name ELSE '' END AS bank, CASE WHEN noe_daryaft IN (3, 6) THEN shomareh_jari ELSE '' END AS jari, CASE WHEN noe_daryaft   IN (3, 6, 2, 5)  THEN shomareh_chek ELSE '' END AS shomareh_chek, dbo.daryaft.ril + dbo.daryaft.ril_taffikh_ezafeh_kasri AS ril, tafzil_hesab_1.name, dbo.tafzil_hesab.name AS sandoghdar  FROM dbo.daryaft LEFT OUTER JOIN  dbo.tafzil_hesab ON dbo.daryaft.kod_daryaf_konandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN  dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.daryaft.kod_pardakht_konandeh = tafzil_hesab_1.id  WHERE  (dbo.daryaft.tarikh_ghabz_daryaft = '" & sql_matn(tarikh_persianDatePicker.text) & "') AND (dbo.daryaft.shomareh_ghabz_daryaft = '" & sql_matn(shomareh.Text) & "')"

        Dim objEr As print_resid_daryaft = New print_resid_daryaft
        objEr.DataSource = databasetable(query1)

        Dim pereport = objEr
        Dim mande As Double
        mande = tak_Data("select dbo.motalebat_ril_ashkhas_ta_emroz ('" & combo_ashkhas1.value_combo & "', '" & sql_matn(tarikh_persianDatePicker.text) & "')")
        pereport.mandeh.Text = format_number_ril(mande)

        pereport.name_sherkat.Text = tak_Data("select top(1) name_sherkat  from options")
        pereport.adres.Text = tak_Data("select top(1) adres  from options")
        pereport.sharh_faaliat.Text = tak_Data("select top(1) sharh_faaliat  from options")


        Dim jam_ril_faktor As Double
        jam_ril_faktor = num(tak_Data(" select sum(dbo.daryaft.ril + dbo.daryaft.ril_taffikh_ezafeh_kasri) from daryaft  WHERE  (dbo.daryaft.tarikh_ghabz_daryaft = '" & sql_matn(tarikh_persianDatePicker.text) & "') AND (dbo.daryaft.shomareh_ghabz_daryaft = '" & num_Integer(shomareh.Text) & "')"))
        pereport.jam_horof.Text = " جمع کل به حروف : " & module_payamha.GetNumber(jam_ril_faktor.ToString) & " ریال "
        Dim objPT = New ReportPrintTool(pereport)
        Try
            objPT.PrintingSystem.Document.AutoFitToPagesWidth = 1
            If chap_auto = False Then
                objPT.ShowRibbonPreviewDialog()
            Else
                objPT.Print()
            End If
        Finally
            If Not objPT Is Nothing Then objPT.Dispose()
        End Try


    End Sub

End Class
