Partial Public Class daryaft_form
    Inherits System.Windows.Controls.UserControl

    '-------------save insert--------
    Public Function save_insert() As Boolean
        If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_persianDatePicker.text) = False Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If

        Dim eslah As Boolean
        Dim takhfif As Boolean
        If Not grid.GetCellValue(0, "id") = Nothing Then
            Dim check_shodeh As Boolean = True
            If checbox_eslah.IsChecked = check_shodeh Then
                If StoredProcedures.str_num(CType(grid.CurrentItem, DataRowView)("tarikh_vagozari").ToString) > "0" Or StoredProcedures.str_num(CType(grid.CurrentItem, DataRowView)("tarikh_vosul_vagozari").ToString) > "0" Then
                    payam_msgbox("این چک جزء چکهای واگذار شده یا وصول شده است , برای حذف ابتدا بایستی در قسمت چکهای دریافتی , چک فوق به چکهای نزد صندوق منتقل شود .بعدا در این قسمت حذف شود")
                    Return False
                End If
                Dim eslah_db As Object = CType(grid.CurrentItem, DataRowView)("noe_daryaft")
                Dim medt As Boolean = msgbox_eslah("آيا مايليد این  رکورد اصلاح شود ؟", 4, "اصلاح رکورد") = 6
                If medt = True Then
                    eslah = True
                Else
                    Return False
                End If
            End If
        End If

        new_record = False

        Dim shomareh_new As Double = StoredProcedures.num(shomareh.Text)

        Dim shenase_var As String = StoredProcedures.str_num(tarikh_persianDatePicker.text)
        '------------------------------------------
        Dim noe_daryaft As Integer = Nothing  'نوع آیتم انتخابی
        Dim shomareh_sanad_faktor As String = ""
        Dim shomareh_faktor As Integer = 0
        Dim sharheh As String = ""
        Dim mablagh As Double = Nothing
        Dim bank_select As String = ""
        Dim shomareh_chek As String = ""
        Dim shomareh_saiat As String = ""
        Dim tarikh_daryaft As String = ""
        Dim kod_bank As String = ""
        Dim kod_pardakht_konandeh As String = ""
        Dim serial_chek As String = ""
        Dim mablagh_takhfif_ezafeh As Double
        Dim soal_takhfif As String

        If StoredProcedures.num(ril_takhfif.Text) > StoredProcedures.num(ril_ezafeh.Text) Then takhfif = True
        If Trim(ril_ezafeh.Text) = "" Then ril_ezafeh.Text = "0"
        If takhfif = True Then
            mablagh_takhfif_ezafeh = -CDbl(ril_takhfif.Text)
        Else
            mablagh_takhfif_ezafeh = Convert.ToDouble(ril_ezafeh.Text)
        End If
        If takhfif = False Then
            soal_takhfif = "آيا مايليد مبلغ فوق به عنوان اضافه دریافتی منظور شود ؟"
        Else
            soal_takhfif = "آيا مايليد مبلغ فوق  به عنوان تخفیف / یا کسر دریافتی منظور شود ؟"
        End If
        If mablagh_takhfif_ezafeh <> 0 And _index_tabcontrol1 = 0 Then
            If msgbox_hazf(soal_takhfif, 4, "ثبت مبالغ تخفیف / کسر دریافتی / اضافه دریافتی") <> 6 Then
                ril_takhfif.Text = "0"
                ril_ezafeh.Text = "0"
                mablagh_takhfif_ezafeh = 0
            End If
        End If
        If _index_tabcontrol1 <> 0 Then mablagh_takhfif_ezafeh = 0

        Dim torih_keshidane_cheque = ""
        Dim torih_daryaft_cheque = ""
        Dim torih_sarresid_varizi = ""

        '-----------------بررسي اختلاف تاريخ ثبت و پرداخت ------------------
        If tarikh_naghdi.text <> tarikh_persianDatePicker.text Then
            torih_keshidane_cheque = " در تاریخ " + tarikh_naghdi.text
        End If

        If tarikh_varizi.text <> tarikh_persianDatePicker.text Then
            torih_daryaft_cheque = " در تاریخ " + tarikh_varizi.text
        End If

        If tarikhchek.text <> tarikh_persianDatePicker.text Then
            torih_sarresid_varizi = " در تاریخ " + tarikhchek.text
        End If
        '---------------------------------------------------------------

        If _index_noe_daryaft = 1 Then

            If eslah = True Then
                payam_msgbox("برای اصلاح این رکورد باید آن را حذف کنید و دوباره اطلاعات صحیح را وارد کنید ")
                Return False
            End If


            If combo_shomareh.SelectedValue Is Nothing And eslah = False Then
                payam_msgbox("فاکتور فروش انتخاب نشده است . این قسمت فقط دریافت وجه از مشتریان عادی و متفرقه است . برای دریافت طلب در قسمت دوم مراجعه کنید")
                Return False
            End If


            If _index_tabcontrol1 = 0 Then
                noe_daryaft = 1
                If eslah = False Then
                    shomareh_sanad_faktor = combo_shomareh.SelectedValue.ToString
                    shomareh_faktor = combo_shomareh4.SelectedValue.ToString
                    kod_pardakht_konandeh = combo_shomareh3.SelectedValue.ToString
                Else
                    shomareh_sanad_faktor = CType(grid.CurrentItem, DataRowView)("tarikh")
                    shomareh_faktor = CType(grid.CurrentItem, DataRowView)("shomareh_frosh")
                    combo_shomareh.Text = shomareh_faktor & "     تاریخ   " & shomareh_sanad_faktor
                    kod_pardakht_konandeh = CType(grid.CurrentItem, DataRowView)("kod_pardakht_konandeh")
                End If
                sharheh = " دریافت وجه نقد بابت فاکتور فروش { " & combo_shomareh4.SelectedValue.ToString & "}{" & combo_shomareh.SelectedValue.ToString & " } توسط " & name_user & torih_keshidane_cheque
                mablagh = StoredProcedures.num(ril_naghdi.Text) - mablagh_takhfif_ezafeh
                bank_select = ""
                shomareh_chek = ""
                shomareh_saiat = ""
                tarikh_daryaft = tarikh_naghdi.text
                kod_bank = id_user
            End If

            If _index_tabcontrol1 = 1 Then
                noe_daryaft = 2
                If eslah = False Then
                    shomareh_sanad_faktor = combo_shomareh.SelectedValue.ToString()
                    shomareh_faktor = combo_shomareh4.SelectedValue.ToString
                    kod_pardakht_konandeh = combo_shomareh3.SelectedValue.ToString
                Else
                    shomareh_sanad_faktor = CType(grid.CurrentItem, DataRowView)("tarikh")
                    shomareh_faktor = CType(grid.CurrentItem, DataRowView)("shomareh_frosh")
                    combo_shomareh.Text = shomareh_faktor & "     تاریخ   " & shomareh_sanad_faktor
                    kod_pardakht_konandeh = CType(grid.CurrentItem, DataRowView)("kod_pardakht_konandeh")
                End If
                sharheh = " واریز وجه فاکتور فروش { " & combo_shomareh4.SelectedValue.ToString & "}{" & combo_shomareh.SelectedValue.ToString & " } توسط " & combo_bankha.Text & torih_daryaft_cheque
                mablagh = StoredProcedures.num(ril_varizi.Text)
                bank_select = combo_bankha.Text
                shomareh_chek = sh_fish_varizi.Text
                shomareh_saiat = ""
                tarikh_daryaft = tarikh_varizi.text
                kod_bank = combo_bankha.SelectedValue.ToString()
            End If

            If _index_tabcontrol1 = 2 Then
                noe_daryaft = 3
                If eslah = False Then
                    shomareh_sanad_faktor = combo_shomareh.SelectedValue.ToString()
                    shomareh_faktor = combo_shomareh4.SelectedValue.ToString
                    kod_pardakht_konandeh = combo_shomareh3.SelectedValue.ToString
                Else
                    shomareh_sanad_faktor = CType(grid.CurrentItem, DataRowView)("tarikh")
                    shomareh_faktor = CType(grid.CurrentItem, DataRowView)("shomareh_frosh")
                    combo_shomareh.Text = shomareh_faktor & "     تاریخ   " & shomareh_sanad_faktor
                    kod_pardakht_konandeh = CType(grid.CurrentItem, DataRowView)("kod_pardakht_konandeh")
                End If
                If combo_shomareh.SelectedIndex < 0 Then combo_shomareh.SelectedIndex = 0
                sharheh = " دریافت چک  " + name_bank_chek.Text + " بابت فاکتور فروش { " & combo_shomareh.SelectedValue.ToString & " { توسط " & name_user & torih_sarresid_varizi
                mablagh = StoredProcedures.num(ril_chek.Text)
                bank_select = name_bank_chek.Text
                shomareh_chek = sh_chek.Text
                If shomareh_chek.ToString > "" And numer_or_string(shomareh_chek) = False Then
                    payam_msgbox("شماره چک را اصلاح کنید")
                    Return False
                End If
                shomareh_saiat = sh_jari_chek.Text
                tarikh_daryaft = tarikhchek.text
                kod_bank = id_user

            End If

            If _index_tabcontrol1 = 3 Then
                noe_daryaft = combo_arzi.value_combo
                If eslah = False Then
                    shomareh_sanad_faktor = combo_shomareh.SelectedValue.ToString
                    shomareh_faktor = combo_shomareh4.SelectedValue.ToString
                    kod_pardakht_konandeh = combo_shomareh3.SelectedValue.ToString
                Else
                    shomareh_sanad_faktor = CType(grid.CurrentItem, DataRowView)("tarikh")
                    shomareh_faktor = CType(grid.CurrentItem, DataRowView)("shomareh_frosh")
                    combo_shomareh.Text = shomareh_faktor & "     تاریخ   " & shomareh_sanad_faktor
                    kod_pardakht_konandeh = CType(grid.CurrentItem, DataRowView)("kod_pardakht_konandeh")
                End If
                If combo_shomareh.SelectedIndex < 0 Then combo_shomareh.SelectedIndex = 0
                sharheh = " دریافت ارز به میزان    " & tedad.Text & " " & combo_arzi.Text & " بابت فاکتور فروش { " & combo_shomareh.SelectedValue.ToString & " { توسط " & name_user
                mablagh = StoredProcedures.num(ril_arz.Text)
                bank_select = ""
                shomareh_chek = tedad.Text
                If numer_or_string(shomareh_chek) = False Then
                    payam_msgbox("مبلغ ارز را اصلاح کنید")
                    Return False
                End If
                shomareh_saiat = ""
                tarikh_daryaft = ""
                kod_bank = id_user
            End If

        End If


        If _index_noe_daryaft = 2 Then
            If _index_tabcontrol1 = 0 Then
                noe_daryaft = 4
                shomareh_sanad_faktor = ""
                shomareh_faktor = 0
                sharheh = " دریافت وجه نقد از  " & combo_ashkhas1.Text & " توسط " & name_user & torih_keshidane_cheque
                mablagh = StoredProcedures.num(ril_naghdi.Text) - mablagh_takhfif_ezafeh
                bank_select = ""
                shomareh_chek = ""
                shomareh_saiat = ""
                tarikh_daryaft = tarikh_naghdi.text
                kod_pardakht_konandeh = combo_ashkhas1.value_combo
                kod_bank = id_user
            End If
            If _index_tabcontrol1 = 1 Then
                noe_daryaft = 5
                shomareh_sanad_faktor = ""
                shomareh_faktor = 0
                sharheh = " واریزی توسط " & combo_ashkhas1.Text & " به بانک " & combo_bankha.Text & torih_daryaft_cheque
                mablagh = StoredProcedures.num(ril_varizi.Text)
                bank_select = combo_bankha.Text
                shomareh_chek = sh_fish_varizi.Text
                If shomareh_chek.ToString > "" And numer_or_string(shomareh_chek) = False Then
                    payam_msgbox("شماره چک را اصلاح کنید")
                    Return False
                End If
                shomareh_saiat = ""
                tarikh_daryaft = tarikh_varizi.text
                kod_pardakht_konandeh = combo_ashkhas1.value_combo
                kod_bank = combo_bankha.SelectedValue.ToString()
                If kod_pardakht_konandeh = id_user Then noe_daryaft = 13 ' ckeck baraye daryafte vajh az kasbokar
            End If
            If _index_tabcontrol1 = 2 Then
                noe_daryaft = 6
                shomareh_sanad_faktor = ""
                shomareh_faktor = 0
                sharheh = " دریافت چک  " + name_bank_chek.Text + " از " + combo_ashkhas1.Text + " توسط " & name_user & torih_sarresid_varizi
                mablagh = StoredProcedures.num(ril_chek.Text)
                bank_select = name_bank_chek.Text
                shomareh_chek = sh_chek.Text
                If shomareh_chek.ToString > "" And numer_or_string(shomareh_chek) = False Then
                    payam_msgbox("شماره چک را اصلاح کنید")
                    Return False
                End If
                shomareh_saiat = sh_jari_chek.Text
                tarikh_daryaft = tarikhchek.text
                kod_pardakht_konandeh = combo_ashkhas1.value_combo
                kod_bank = id_user
            End If
            If _index_tabcontrol1 = 3 Then
                noe_daryaft = combo_arzi.value_combo
                If combo_shomareh.SelectedIndex < 0 Then combo_shomareh.SelectedIndex = 0
                sharheh = " دریافت ارز به میزان    " & tedad.Text & " " & combo_arzi.Text & " { از " & combo_ashkhas1.Text
                mablagh = StoredProcedures.num(ril_arz.Text)
                bank_select = ""
                shomareh_chek = tedad.Text
                If numer_or_string(shomareh_chek) = False Then
                    payam_msgbox("مبلغ ارز را اصلاح کنید")
                    Return False
                End If
                shomareh_saiat = ""
                tarikh_daryaft = ""
                kod_bank = id_user
                kod_pardakht_konandeh = combo_ashkhas1.value_combo
            End If
        End If

        If noe_daryaft = 3 Or noe_daryaft = 6 Then
            If eslah = True Then
                serial_chek = CType(grid.CurrentItem, DataRowView)("serial_chek")
            Else
                serial_chek = takdata_execute_table.tak_Data("select isnull(max(convert(int,serial_chek)),0)+1 from daryaft where bayegani=" & sal_mali)
            End If
        End If

        sharheh = Replace(sharheh, "{", "(")
        sharheh = Replace(sharheh, "}", ")")
        If sharh_babat.text > "" Then sharheh += "{ " + sharh_babat.text + " }"
        sharheh = Left(sharheh, 160)
        If shenase_var < shomareh_sanad_faktor Then
            payam_msgbox("تاریخ سند دریافت کوچکتر از تاریخ فروش است . لطفا تاریخ را اصلاح کنید")
            Return False
        End If
        If mablagh = 0 Then
            payam_msgbox("مبلغ صفر ریال است")
            Return False
        End If

        Dim sabt_shod As Boolean
        Try
            bank_select = Left(bank_select, 30)
            sabt_shod = StoredProcedures.daryaft_insert(shomareh_new, shenase_var, kod_pardakht_konandeh, noe_daryaft,
                       shomareh_sanad_faktor, shomareh_faktor,
                       sharheh, 0, mablagh, mablagh_takhfif_ezafeh,
                        shomareh_chek, shomareh_saiat,
                        tarikh_daryaft, bank_select, kod_bank, serial_chek, noe_poup1.kod_select)
        Catch ex As Exception
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False
        End Try


        If sabt_shod = True Then
            Dim index As Integer = view.FocusedRowHandle
            If eslah = True Then
                Try
                    Dim sql_txt = "delete  daryaft  where id = @id"
                    takdata_execute_table.tak_Data(sql_txt, New SqlClient.SqlParameter("@id", CType(grid.CurrentItem, DataRowView)("id")))
                    If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                Catch ex As Exception
                    msgbox1(ex.Message, "پیام14 سیستم", 0)
                    Try
                        Dim sql_txt = "delete  daryaft  where id = (select max(id) from daryaft where shomareh_ghabz_daryaft = @shomareh and tarikh_ghabz_daryaft = @tarikh and kod_sandoghdar = @kod_sandoghdar)"
                        takdata_execute_table.sqlExecute(sql_txt, New SqlClient.SqlParameter("@shomareh", shomareh_new), New SqlClient.SqlParameter("@tarikh", shenase_var), New SqlClient.SqlParameter("@kod_sandoghdar", id_user))
                    Catch ex1 As Exception
                        msgbox1(ex1.Message, "پیام15 سیستم", 0)
                    End Try
                End Try

            End If

            grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.daryaft_shomareh('" & shomareh_new & "','" & shenase_var & "')")

            If _index_noe_daryaft = 1 Then
                mandeh_frosh()
            End If
            If eslah = True Then
                view.MoveFocusedRow(index)
            End If

            Return True
        End If

        Return False

    End Function


    '------------delete------------------

    Private Sub _delete()
        Try
            If dasrasi_user.dasrasi_sabt_delete(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh_ghabz_daryaft").ToString, CType(grid.CurrentItem, DataRowView)("kod_sandoghdar").ToString) = False Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try


        If StoredProcedures.str_num(CType(grid.CurrentItem, DataRowView)("tarikh_vagozari").ToString) > "0" Or StoredProcedures.str_num(CType(grid.CurrentItem, DataRowView)("tarikh_vosul_vagozari").ToString) > "0" Then
            payam_msgbox("این چک جزء چکهای واگذار شده یا وصول شده است , برای حذف ابتدا بایستی در قسمت چکهای دریافتی , چک فوق به چکهای نزد صندوق منتقل شود .بعدا در این قسمت حذف شود")
            Exit Sub
        End If

        Dim soal_hazf As Boolean = msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = 6
        If soal_hazf = True Then

            Try
                Dim sql_txt = "delete  daryaft  where id = " & CType(grid.CurrentItem, DataRowView)("id").ToString
                takdata_execute_table.sqlExecute(sql_txt)
                If _index_noe_daryaft = 1 Then
                    mandeh_frosh()
                End If
                If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try


        End If
        Try
            If grid.VisibleRowCount = 0 Then refresh_shomareh()

        Catch ex As Exception
        End Try
    End Sub

    '-------------------------------------------

    Private Sub _delete_kol_factor()

        Try
            If dasrasi_user.dasrasi_sabt_delete(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh_ghabz_daryaft").ToString, CType(grid.CurrentItem, DataRowView)("kod_sandoghdar").ToString) = False Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        msgbox1("امکان حذف کلی وجود ندارد . برای حذف رکورد ها  به صورت حذف  تک به تک  رکوردها اقدام  شود ", "", 1)


    End Sub


End Class
