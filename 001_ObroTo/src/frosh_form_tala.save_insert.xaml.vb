Imports sharik_sql.modules
Imports sharik_sql.StoredProcedures
Imports sharik_sql.takdata_execute_table
Imports DevExpress.Xpf.Grid.GridControl
Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl


    Function save_insert() As Boolean

        tab_index = tab_control.SelectedIndex

        If popupWindow.IsOpen Then popupWindow.IsOpen = False


        If combokala.value_combo < "1" Then
            payam_msgbox("کد کالا نامشخص است")
            Return False
        End If

        If comboashkhas.value_combo < "1" Then
            payam_msgbox("کد خریدار نامشخص است")
            Return False
        End If
        _text = ""


        If Not dasrasi_sabt_save(Uid, tarikh_persianDatePicker.text) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If
        If sabt.ischecked Then
            payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
            Exit Function
        End If

        label_payam.Content = ""

        If combokala.value_combo = "0" Or comboashkhas.value_combo = "0" Then
            msgbox1("اطلاعات کامل نیست", "", vbOKCancel)
            combokala.Focus()
            Return False
        End If
        If Not controlanbar(combo_noe_anbar.SelectedValue) Then
            payam_msgbox("انتخاب انبار/فروشگاه درست نیست")
            Return False
        End If

        Try
            ''''''' تغییر نام خریدار
            If grid.VisibleRowCount > 0 Then
                If comboashkhas.value_combo <> CType(grid.CurrentItem, System.Data.DataRowView)("kod_kharidar") And Not sabt.ischecked Then
                    Dim kond As Boolean = msgbox_eslah(" آیا مایلید نام خریدار  از   " & CType(grid.CurrentItem, System.Data.DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", vbYesNo, "تغییر نام خریدار") = vbYes
                    If kond = True Then
                        Dim shomareh_daryaft As Integer = tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")
                        If shomareh_daryaft > 0 Then
                            payam_msgbox("از این مشتری  وجه دریافت شده است , برای تغییر نام بایستی  ابتدا  وجوه  دریافتی  برگشت شود")
                            comboashkhas.Text = CType(grid.CurrentItem, System.Data.DataRowView)("kharidar_name")
                            Exit Function
                        End If
                        Dim sql As String = "update frosh set kod_kharidar ='" & Replace(Convert.ToString(comboashkhas.value_combo), "'", "''") & "' where tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and noe_frosh<>8  "
                        ' sqlExecute hides every error, so tak_Data runs it and a failure reaches the Catch below.
                        tak_Data(sql)
                        payam_msgbox("  نام خریدار  از   " & CType(grid.CurrentItem, System.Data.DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
                        grid.ItemsSource = databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')  where not isnull(noe_ashkhas,0) =71 ")
                        Exit Function
                    Else
                        comboashkhas.Text = CType(grid.CurrentItem, System.Data.DataRowView)("kharidar_name")
                    End If
                End If
            End If
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", vbOKOnly)
            Return False
        End Try

        Try
            Dim tab_index_sql As String = Convert.ToString(tab_index)
            Dim id_delete As Boolean
            Dim merge_del As String = ""
            Dim noe_frosh As Object

            If tab_index = 2 Then tab_index_sql = 3
            If num(arzesh.Text) > 999000000000 Then
                msgbox1("عدد وارد شده را کنترل کنید", "پیام سیستم", vbOKOnly)
                Return False
            End If

            If Not grid.GetCellValue(0, "id") = Nothing Then
                If checbox_eslah.IsChecked = True Then
                    If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", vbYesNo, "اصلاح رکورد") = vbYes Then

                        Dim shon As Integer = tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")
                        If shon > 0 Then
                            If grid.VisibleRowCount = 1 Then
                                Dim fff As String = tak_Data("select 'طی قبض شماره '+convert(char(10),shomareh_ghabz_daryaft ) +' تاریخ '+ tarikh_ghabz_daryaft +' دریافتی ثبت شده است . ابتدا دریافتی حذف شود . سپس اقدام به حذف یا اصلاح گردد.'  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")
                                payam_msgbox(fff)
                                shomareh_factor_daryaft = tak_Data("select shomareh_ghabz_daryaft  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")
                                tarikh_factor_daryaft = tak_Data("select tarikh_ghabz_daryaft  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")
                                Return False
                            Else
                                label_payam.Content = "برای این فروش دریافت انجام شده است"
                            End If
                        End If
                        id_delete = True
                    Else
                        Return False
                    End If
                End If
                noe_frosh = CType(grid.CurrentItem, System.Data.DataRowView)("noe_frosh")
                If tab_index = 2 Then
                    noe_frosh += 1
                End If
                If checbox_eslah.IsChecked = True And noe_frosh = 9 Then
                    noe_frosh = 3
                    tab_index_sql = 9
                End If
                If checbox_eslah.IsChecked = True And noe_frosh <> tab_index And noe_hesabdari = 0 Then

                    If msgbox_hazf("نوع  فروش تغییر کرده 0 آيا مايليد نوع فروش را هم تغییر دهید", vbYesNo, "اصلاح نوع فروش") = vbYes Then
                    Else
                        msgbox1("هیچ تغییری در این رکورد انجام نشد", "پیام سیستم", vbOKOnly)
                        Return False
                    End If

                End If

            End If

            Dim user_id, user_id_update, user_id_ghest, user_id_factor As String

            new_record = False
            user_id = Convert.ToString(id_user)
            user_id_update = Convert.ToString(id_user)
            user_id_ghest = Convert.ToString(id_user)
            user_id_factor = Convert.ToString(id_user)

            Dim shenaseh_ghabz As String = ""
            If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0

            Dim kharidar_code As Integer = num_Integer(comboashkhas.value_combo)
            Dim noe_anbar As Integer = num_Integer(combo_noe_anbar.SelectedValue.ToString)
            Dim kala_code As String = combokala.value_combo
            Dim shenaseh_ghest As String = ""
            Dim sharh_kala As String = sharh_kala_dar_in_kharid.Text
            If sharh_kala_dar_in_kharid.Text = "طلای قطعی نشده" And checbox_eslah.IsChecked = False Then sharh_kala = ""
            Dim shomareh_factor_frosh As String = shomareh.Text
            If tarikh_persianDatePicker.text < "1300/01/01" Then tarikh_persianDatePicker.text = tarikh_roz_sal()
            Dim tarikh As String = str_num(tarikh_persianDatePicker.text)

            Dim maliyat As Boolean = False
            If tab_index > 1 Then
                maliyat = True
            End If


            If tab_index < 2 Then
                If text_list12.Visibility = Visibility.Visible Then
                    maliyat = True
                    tab_index_sql = 2
                Else
                    maliyat = False
                    tab_index_sql = "0"
                End If
            End If

            Dim sharh_labeh As String = ""


            If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then
                ayar.Text = "750"
            End If

            If LTrim(tedad.Text) = "" Or LTrim(tedad.Text) = "0" Then
                tedad.Text = "1"
            End If

            If LTrim(vazn.Text) = "" Or LTrim(vazn.Text) = "0" Then
                vazn.Text = "1"
            End If

            If tab_index = 3 Then
                vazn.Text = "0"
            End If

            If LTrim(ojrat.Text) = "" Or LTrim(ojrat.Text) = "0" Then
                ojrat.Text = "0"
            End If

            If LTrim(arzesh_ezafeh.Text) = "" Or LTrim(arzesh_ezafeh.Text) = "0" Then
                arzesh_ezafeh.Text = "0"
            End If

            If LTrim(ojrat_tala.Text) = "" Or LTrim(ojrat_tala.Text) = "0" Then
                ojrat_tala.Text = "0"
            End If

            If LTrim(arzesh.Text) = "" Or LTrim(arzesh.Text) = "0" Then
                arzesh.Text = "0"
            End If


            Dim ayar_val As Double = num(ayar.EditValue)
            Dim tedad_val As Double = tedad.EditValue
            Dim vazn_val As Double = vazn.EditValue

            Dim vazn_kol = num(vazn_val) * num(ayar_val.ToString) / 750
            If ayar_val = 0 Then
                vazn_kol = Convert.ToDouble(vazn_val)
            End If

            Dim ojrat_bar As Double = num(ojrat.EditValue)
            If noe_ojrat = False Then ojrat_bar = Int(ojrat.EditValue * Convert.ToDouble(vazn_val))
            Dim ojrat_tala_val As Double = doub(ojrat_tala.EditValue) / 100

            Dim ghimat_roz_tala_val As Double = mazaneh.ril_tala_roz

            If tab_index < 2 And ghimat_roz_tala_val < 1000 Then
                ghimat_roz_tala.Focus()
                payam_msgbox("ارزش روز طلا صحیح نیست")
                Return False
            End If
            Dim angh As Double = num(Me.ang.Text)
            Dim angh_str As String = angh.ToString


            If tab_index = 0 Then ghimat_roz_tala_val = mazaneh.ril_tala_roz
            If tab_index = 1 Then ojrat_tala_val = 0
            If tab_index = 1 Then
                ghimat_roz_tala_val = mazaneh.ril_tala_roz
                ojrat_tala_val = 0
                ojrat_bar = 0
            End If
            If tab_index = 2 Then
                tedad_val = vazn_val
                vazn_kol = vazn_val
                ghimat_roz_tala_val = 0
                ojrat_bar = 0
                ayar_val = 0
                ojrat_tala_val = 0
            End If

            If tab_index = 3 Then
                vazn_val = 0
                vazn_kol = 0
                ghimat_roz_tala_val = 0
                ojrat_bar = 0
                ayar_val = 0
                ojrat_tala_val = 0
            End If

            Dim arzesh_pish As Double = Int(ojrat_bar + (vazn_kol + (ojrat_tala_val * vazn_kol)) * ghimat_roz_tala_val)

            arzesh_pish = round_adad(arzesh_pish)

            If arzesh_pish = 0 And tab_index < 2 Then
                ghimat_roz_tala.Focus()
                Return False
            End If

            If tab_index >= 2 Then arzesh_pish = num(arzesh.EditValue)
            If arzesh_pish = 0 Then
                msgbox1("ارزش فروش برابر صفر است", "", vbOKCancel)
                ghimat_roz_tala.Focus()
                Return False
            End If
            Dim mas As String = "0"
            Dim cod_an As Integer = 0
            Dim mojod_tah As Double = tak_Data(" select dbo.mojodi_kala_tala_ayar('" & Replace(Convert.ToString(kala_code), "'", "''") & "','" & ayar_val & "','" & Replace(Convert.ToString(combo_noe_anbar.SelectedValue), "'", "''") & "','" & sal_mali & "')")

            If vazn_val > 0 Then
                If mojod_tah < vazn_val Then
                    Console.Beep(2000, 500)
                    Dim mojodi_ans As Double = num(tak_Data(" select dbo.mojodi_kala('" & Replace(Convert.ToString(kala_code), "'", "''") & "','" & Replace(Convert.ToString(combo_noe_anbar.SelectedValue), "'", "''") & "','" & sal_mali & "')").ToString)
                    If mojodi_ans >= vazn_val Then
                        label_payam.Content = "این کالا در انبار وجود دارد.  ولی باعیار " & ayar_val & " موجودی (  " & (vazn_val - mojod_tah) & " ) کمتر است ."
                    Else
                        label_payam.Content = " موجودی (  " & (vazn_val - mojod_tah) & " ) کمتر است ."
                    End If
                    If frosh_bishtar_az_mojodi = "False" Then
                        payam_msgbox("در تنظمات سیستم : فروش بیشتر از موجودی غیر فعال است ")
                        Return False
                    End If
                End If
            Else
                If mojod_tah < tedad_val Then
                    Console.Beep(2000, 500)
                    label_payam.Content = " موجودی (  " & (tedad_val - mojod_tah) & " ) کمتر است ."
                    If frosh_bishtar_az_mojodi.ToString = "False" Then
                        payam_msgbox("در تنظمات سیستم : فروش بیشتر از موجودی غیر فعال است ")
                        Return False
                    End If
                End If
            End If
            If tab_index = 3 And id_delete = False And Not Left(kala_code, 3) = "999" Then
                Dim i As Integer = 0
                For i = 0 To grid.VisibleRowCount - 1
                    If grid.GetCellValue(i, "kod_kala") = kala_code And grid.GetCellValue(i, "kod_anbar") = noe_anbar Then
                        tedad_val += grid.GetCellValue(i, "tedad")
                        arzesh_pish += grid.GetCellValue(i, "arzesh_kol")
                        Dim id As Integer = grid.GetCellValue(i, "id")
                        Dim sql As String = "delete  frosh  where id = " + id.ToString
                        merge_del = merge_del & sql & " "
                    End If
                Next
                If tedad_val <= 0 Then
                    If merge_del <> "" Then sqlExecute(merge_del)
                    grid.ItemsSource = databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')   where not isnull(noe_ashkhas,0) =71 ")
                    Return False
                End If
            End If

            If tab_index = 3 Then
                Dim nerkh_kharid As Double = tak_Data("select convert(money,isnull(min(arzesh_kol /nullif(tedad,0) ),0)) from kharid where bayegani ='" & sal_mali & "' and  kod_kala= '" & Replace(Convert.ToString(kala_code), "'", "''") & "'")
                If nerkh_kharid > 0 And arzesh_pish < (nerkh_kharid * tedad_val) Then
                    msgbox1(" نرخ فروش از کمترین قیمت خرید هم کمتر است  . نرخ فروش را بررسی فرمائید", "", vbOKCancel)
                End If
            End If
            'vazn(grami) , tedad,sharh ,vazn_kol,ayar,ojrat,ojrat_tala,ghimat_roz_tala,arzesh_pish
            Dim forsh_estesna As Boolean
            Try

                forsh_estesna = frosh_insert(tab_index_sql, tarikh, kharidar_code.ToString, shomareh_factor_frosh, noe_tasvieh.ToString, "0", "0", user_id_update, user_id_factor, user_id_ghest, "", shenaseh_ghabz, noe_anbar.ToString, kala_code, sharh_kala, vazn_val.ToString, tedad_val.ToString, ayar_val.ToString, vazn_kol.ToString, ojrat_bar.ToString, ojrat_tala_val.ToString, ghimat_roz_tala_val.ToString, arzesh_pish.ToString, "0", maliyat.ToString, "0")
            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                Return False

            End Try

            If forsh_estesna Then
                If merge_del <> "" Then sqlExecute(merge_del)
                ' The built jewel is marked sold only once its sale line is saved.
                If model > 0 Then
                    Dim tak As String
                    model = 0
                    tak = tak_Data("select top(1) id  FROM  dbo.kharid  WHERE  kod_kala='" + Replace(Convert.ToString(combokala.value_combo), "'", "''") + "' and  kod_noe_kharid =30 and sharh_kala_dar_in_kharid='" + Replace(sharh_kala_dar_in_kharid.Text, "'", "''") + "' ")
                    If tak > "" Then sqlExecute("update kharid set shomareh_factor_froshandeh=1 where  id='" + tak + "'")
                End If
                shomareh.Text = tak_Data("select top(1) factor_use_user from  acc_user where id=" & id_user).ToString
                If factor_new = False Then
                    sqlExecute("delete hesab_asnad_auto where bayegani='" & sal_mali & "' and  tarikh_factor ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and shomareh_factor=" & num(shomareh_factor_frosh) & "  and (noe IN (2, 88)) ")
                    factor_new = True
                End If
                If id_delete Then
                    Try
                        Dim sql As String = "delete  frosh  where id = " + CType(grid.CurrentItem, System.Data.DataRowView)("id").ToString
                        sqlExecute(sql)
                        If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                    Catch ex As Exception
                        msgbox1(ex.Message, "پیام 16 سیستم", vbOKOnly)
                    End Try
                End If
                Try
                    grid.ItemsSource = databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')  where not isnull(noe_ashkhas,0) =71 ")
                Catch ex As Exception
                    msgbox1("مشکل 2001 - فروش", "", vbOKCancel)
                End Try
                Return True
            End If
            Return False

        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", vbOKOnly)
            Return False
        End Try

        Return True

    End Function


End Class
