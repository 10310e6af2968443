' Saves one purchase line of the current invoice from the form fields, runs the invoice's
' line-adjustment procedure, and deletes either one row or the whole invoice, reloading the grid
' from dbo.kharid_faktor after each change. save_insert checks permissions and invoice state and
' may rename the seller across the invoice. It then fills default values, derives weight and price
' by the selected tab and calls buoght_insert. In edit mode the replacement row is inserted first,
' and the old row is deleted only after that insert succeeds. Every SQL text is built by
' concatenation: sql_matn doubles single quotes in string values and Convert.ToInt32 turns the
' invoice number into a number.
Imports System.Data.SqlClient
Imports System.Windows.Markup

Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl


    ''' <summary>
    ''' Returns True only when buoght_insert reports success; a failed check, a seller rename, a
    ''' declined edit or any exception returns False.
    ''' </summary>
    Function save_insert() As Boolean
        Dim value_new As Boolean
        Dim netkhalesfroosh, ojrat_kol, vazn_mazad As Double
        Dim ayar_value As String
        Dim ghimat_kol As String
        Dim tedad_mazad, sandoghdar_sood_forooshandeh As Boolean
        Dim sTkh As String
        Dim kod_froshandeh As Integer
        Dim Shoamreh_daryaft, Shomareh_daryaft As String
        Dim G_sooftedadmazadgiri As Double
        Dim kod_kala, kod_gharardad As String
        Dim Pish_Farz As Integer
        Dim Fe_last_taghir As String
        Dim noe_factor As Integer
        Dim soorat_hesab As String
        Dim tedad_kol, Kol_vazn As Double
        Dim percent_ojrat, ril_tala_roz As Double
        Dim eslah As Boolean
        Dim tozihat_kala, shomareh_naghdi As String
        Dim kod_anbar As Integer
        Dim tedad_daryaft As Integer
        Dim kod_kotaj As String
        Dim daryaft As String
        eslah = False
        Try
            ' The tab is read once here and decides noe_factor, the defaults and which price parts
            ' are kept further down.
            tab_index = tab_control.SelectedIndex
            ' Guards run in order and each stops the save: save permission for the date, invoice
            ' not registered, item and person both chosen, valid warehouse.
            If dasrasi_user.dasrasi_sabt_save(Uid, tarikh_persianDatePicker.text) = False Then payam_msgbox("این امکان  برای شما تعریف نشده") : Return False
            If sabt.ischecked = True Then payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد") : Return False
            If combokala.value_combo = "0" Or comboashkhas.value_combo = "0" Then msgbox1("اطلاعات کامل نیست", "", 1) : combokala.Focus() : Return False
            If controlanbar(combo_noe_anbar.SelectedValue) = False Then payam_msgbox("انتخاب انبار/فروشگاه درست نیست") : Return False
            Try
                If grid.VisibleRowCount > 0 Then
                    ' When the chosen person differs from the current row's seller, the user
                    ' either renames the seller for the whole invoice or the combo is reverted.
                    ' Any exception in this block is swallowed, for example when there is no
                    ' current row, and saving continues.
                    If comboashkhas.value_combo <> CType(grid.CurrentItem, DataRowView)("kod_froshandeh") And Not sabt.ischecked Then
                        If msgbox_eslah(" آیا مایلید نام خریدار  از   " & CType(grid.CurrentItem, DataRowView)("frosher_name") & " به نام " & Me.comboashkhas.Text & "  تغییر داده شود ؟  ", 4, "تغییر نام خریدار") = vbYes Then
                            ' Counts receipts for this fiscal year, date and invoice number;
                            ' isnull(sum(1),0) yields 0 rather than NULL when no row matches.
                            tedad_daryaft = takdata_execute_table.tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & shomareh.Text.Replace("'", "''") & "'")
                            If tedad_daryaft > 0 Then payam_msgbox("از این مشتری  وجه دریافت شده است , برای تغییر نام بایستی  ابتدا  وجوه  دریافتی  برگشت شود") : comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("frosher_name") : Return False
                            ' Changes every line of the invoice with kod_noe_kharid 0 to 3. The
                            ' grid is then reloaded and False is returned, so nothing is inserted
                            ' in the same call.
                            Dim sQuery As String = "update kharid set kod_froshandeh ='" & sql_matn(comboashkhas.value_combo) & "' where tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and   kod_noe_kharid in(0,1,2,3)  "
                            sqlExecute(sQuery)
                            payam_msgbox("  نام فروشنده  از   " & CType(grid.CurrentItem, DataRowView)("frosher_name") & " به نام " & Me.comboashkhas.Text & "  تغییر داده شد  ")
                            grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "', 1)")
                            Return False
                        Else
                            ' Declined: the combo text goes back to the row's "name" column.
                            comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("name")
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Edit mode needs a first row id and the checked edit box. Declining the prompt ends
            ' the save.
            If Not grid.GetCellValue(0, "id") = Nothing Then
                If checbox_eslah.IsChecked = True Then
                    If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", 4, "اصلاح رکورد") = MsgBoxResult.Yes Then eslah = True Else Return False
                End If
            End If

            new_record = False
            ' These four fields all receive the current user's id as text.
            kod_kotaj = Convert.ToString(id_user)
            daryaft = Convert.ToString(id_user)
            soorat_hesab = Convert.ToString(id_user)
            Fe_last_taghir = Convert.ToString(id_user)
            Shoamreh_daryaft = ""
            noe_factor = tab_index
            If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
            kod_froshandeh = comboashkhas.value_combo
            kod_anbar = combo_noe_anbar.SelectedValue
            kod_kala = combokala.value_combo
            kod_gharardad = ""
            ' Mid keeps only the first 30 characters of the description.
            tozihat_kala = Mid(sharh_kala_dar_in_kharid.Text, 1, 30)
            If sharh_kala_dar_in_kharid.Text = "طلای قطعی نشده" And checbox_eslah.IsChecked = False Then tozihat_kala = ""
            shomareh_naghdi = shomareh.Text
            ' The date is compared as text, which orders correctly for the fixed yyyy/mm/dd form.
            ' Dates before the threshold are replaced by tarikh_roz_sal().
            If tarikh_persianDatePicker.text < "1300/01/01" Then tarikh_persianDatePicker.text = tarikh_roz_sal()
            sTkh = str_num(tarikh_persianDatePicker.text)
            tedad_mazad = False
            ' noe_factor is 3 for tabs 2 and 3. For tabs 0 and 1 it is 2 when text_list12 is
            ' visible, otherwise 0; tedad_mazad is True with 2 or 3.
            If tab_index > 1 Then tedad_mazad = True : noe_factor = 3
            If tab_index < 2 Then
                If text_list12.Visibility = Windows.Visibility.Visible Then
                    tedad_mazad = True : noe_factor = 2
                Else
                    tedad_mazad = False : noe_factor = 0
                End If

            End If
            ayar_value = str_num(atf_textBox.Text)
            ' A blank or zero field gets a default: fineness 750, count and weight 1, money fields
            ' 0.
            If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then ayar.Text = "750"
            If LTrim(tedad.Text) = "" Or LTrim(tedad.Text) = "0" Then tedad.Text = "1"
            If LTrim(vazn.Text) = "" Or LTrim(vazn.Text) = "0" Then vazn.Text = "1"
            If tab_index > 1 Then
                If tab_index = 2 And (LTrim(vazn.Text) = "" Or LTrim(vazn.Text) = "0") Then vazn.Text = "0"
                If tab_index = 3 Then vazn.Text = "0"
            End If

            If LTrim(ojrat.Text) = "" Or LTrim(ojrat.Text) = "0" Then ojrat.Text = "0"
            If LTrim(arzesh_ezafeh.Text) = "" Or LTrim(arzesh_ezafeh.Text) = "0" Then arzesh_ezafeh.Text = "0"
            If LTrim(ojrat_tala.Text) = "" Or LTrim(ojrat_tala.Text) = "0" Then ojrat_tala.Text = "0"
            If LTrim(ojrat_tala2.Text) = "" Or LTrim(ojrat_tala2.Text) = "0" Then ojrat_tala2.Text = "0"
            If LTrim(arzesh.Text) = "" Or LTrim(arzesh.Text) = "0" Then arzesh.Text = "0"
            G_sooftedadmazadgiri = num(ayar.Text)
            tedad_kol = (tedad.EditValue)
            Kol_vazn = (vazn.EditValue)
            ' Converts the weight to the 750 fineness base, e.g. 10 g at 900 gives 10*900/750 =
            ' 12. When the fineness parses to 0, the raw weight is used.
            vazn_mazad = (vazn.EditValue * G_sooftedadmazadgiri) / 750
            If G_sooftedadmazadgiri = 0 Then vazn_mazad = Kol_vazn
            percent_ojrat = (ojrat.EditValue)
            ' When noe_ojrat is False the wage field is per gram, e.g. Int(50000 * 3.5 g) =
            ' 175000. ojrat_kol turns a percentage into a fraction, e.g. 7 becomes 0.07.
            If noe_ojrat = False Then percent_ojrat = Int(ojrat.EditValue * Kol_vazn)
            ojrat_kol = (ojrat_tala.EditValue) / 100
            If LTrim(ghimat_roz_tala.Text) = "" Or LTrim(ghimat_roz_tala.Text) = "0" Then ghimat_roz_tala.Text = "1000000"
            ril_tala_roz = mazaneh.ril_tala_roz
            ' The gold rate comes from mazaneh, not from the text box. Tabs 0 and 1 need a rate of
            ' at least 1000.
            If tab_index < 2 And ril_tala_roz < 1000 Then ghimat_roz_tala.Focus() : payam_msgbox("ارزش روز طلا صحیح نیست") : Return False
            Shomareh_daryaft = num(ang.Text)
            If tab_index = 0 Then ril_tala_roz = mazaneh.ril_tala_roz
            If tab_index = 1 Then ojrat_kol = 0
            If tab_index = 1 Then ril_tala_roz = mazaneh.ril_tala_roz : ojrat_kol = 0 : percent_ojrat = 0
            ' Tab 1 drops both wages. Tab 2 sets the count equal to the weight and zeroes every
            ' price part. Tab 3 also zeroes the weight.
            If tab_index = 2 Then tedad_kol = Kol_vazn : vazn_mazad = Kol_vazn : ril_tala_roz = 0 : percent_ojrat = 0 : G_sooftedadmazadgiri = 0 : ojrat_kol = 0
            If tab_index = 3 Then Kol_vazn = 0 : vazn_mazad = 0 : ril_tala_roz = 0 : percent_ojrat = 0 : G_sooftedadmazadgiri = 0 : ojrat_kol = 0
            ' Example for tab 0: Int(175000 + (12 + 0.07*12) * 1000000) = 13015000, then rounded
            ' by round_adad. For tabs 2 and 3 this comes to 0 and is replaced by arzesh below.
            netkhalesfroosh = Int(percent_ojrat + (vazn_mazad + (ojrat_kol * vazn_mazad)) * ril_tala_roz)
            netkhalesfroosh = round_adad(netkhalesfroosh)
            ' A zero price on tabs 0 and 1 stops the save silently, with the price box focused.
            If netkhalesfroosh = 0 And tab_index < 2 Then ghimat_roz_tala.Focus() : Return False
            If tab_index > 1 Then netkhalesfroosh = arzesh.EditValue
            ghimat_kol = "0"
            Pish_Farz = 0
            ' When editing, the new row keeps pish_farz_1_frosh from the row being replaced.
            If eslah = True Then Pish_Farz = CType(grid.CurrentItem, DataRowView)("pish_farz_1_frosh").ToString
            sandoghdar_sood_forooshandeh = False
            If tab_index > 1 Then
                Dim mj As Double = 0
                Try
                    ' For tabs 2 and 3, finds the highest earlier unit price of this item in the
                    ' fiscal year; nullif skips rows with a zero count. A query failure counts as
                    ' no history.
                    mj = takdata_execute_table.tak_Data("select isnull(max(arzesh_kol /nullif(tedad,0) ),0) from kharid where bayegani ='" & sal_mali & "' and  kod_kala= '" & sql_matn(kod_kala) & "'")
                Catch ex As Exception
                    mj = 0
                End Try
                ' Outside ±20% only a warning is shown and the save goes on; e.g. a unit price of
                ' 100000 and count 3 allow 240000 to 360000.
                If mj > 0 And (netkhalesfroosh > (mj * 1.2) * tedad_kol Or netkhalesfroosh < (mj * 0.8) * tedad_kol) Then
                    msgbox1(" نرخ خرید با قیمت خرید قبل اختلاف  زیادی دارد . بررسی فرمائید", "", 1)
                End If
            End If
            Try
                ' Any exception from buoght_insert is reported as an incomplete field.
                value_new = buoght_insert(noe_factor, sTkh, shomareh_naghdi, kod_froshandeh, ayar_value, Type_tasvieh, id_user, 0, "01", kod_gharardad, sandoghdar_sood_forooshandeh, 0, daryaft, Fe_last_taghir, soorat_hesab, "", Shoamreh_daryaft, kod_anbar, kod_kala, tozihat_kala, Kol_vazn, tedad_kol, G_sooftedadmazadgiri, vazn_mazad, percent_ojrat, ojrat_kol, ril_tala_roz, netkhalesfroosh, Shomareh_daryaft, ghimat_kol, Pish_Farz, tedad_mazad, "0")
            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                Return False
            End Try

            If value_new = True Then
                If eslah = True Then
                    Try

                        ' The old row is removed only after the insert succeeded, so a failed
                        ' insert leaves it in place. A delete error is shown, but the method still
                        ' returns True.
                        Dim sqll As String = "delete  kharid  where id = " & CType(grid.CurrentItem, DataRowView)("id").ToString
                        sqlExecute(sqll)
                        If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                    Catch ex As Exception
                        msgbox1(ex.Message, "پیام22 سیستم", 0)
                    End Try
                End If
                ' Reloads with the normalized date sTkh, not the raw picker text.
                grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & shomareh_naghdi.Replace("'", "''") & "','" & sql_matn(sTkh) & "', 1)")
                Return True
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Return False
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Runs only for an unregistered invoice while afzodani is set, calling
    ''' afzodanihaye_kharid_frosh with 1, the invoice number and the date.
    ''' </summary>
    Private Sub save_insert_afzayesh_kahesh()
        If sabt.ischecked = True Or afzodani = False Then Exit Sub
        new_record = False
        Dim shomareh_naghdi = shomareh.Text
        Dim tarikh As String = str_num(tarikh_persianDatePicker.text)
        ' Convert.ToInt32 runs before the Try, so a non-numeric invoice number throws to the
        ' caller.
        Dim sqll As String = " afzodanihaye_kharid_frosh 1," & Convert.ToInt32(shomareh_naghdi) & " ,'" & sql_matn(tarikh) & "' "
        Try
            ' sqlExecute hides every error, so tak_Data runs it and the failure reaches the message.
            takdata_execute_table.tak_Data(sqll)
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

        ' The grid is reloaded even when the procedure failed.
        grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "', 1)")
    End Sub
    ''' <summary>
    ''' Deletes one grid row after a permission check against the current row's date and
    ''' kod_sandoghdar; an exception in that check ends the method without a message.
    ''' </summary>
    Private Sub _delete()

        Try
            If dasrasi_user.dasrasi_sabt_delete(Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_sandoghdar")) = False Then payam_msgbox("امکان حذف برای شما تعریف نشده") : Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = MsgBoxResult.Yes Then
            Try

                Dim sqll As String = "delete  kharid  where id = " & CType(grid.SelectedItem, DataRowView)("id").ToString
                sqlExecute(sqll)
                ' The row is removed from the view directly instead of reloading. Once the grid is
                ' empty, refresh_shomareh runs and its errors are ignored.
                If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try

            Try
                If grid.VisibleRowCount = 0 Then refresh_shomareh()
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Removes every line of the invoice with kod_noe_kharid 0 to 3. The permission check here is
    ''' outside any Try, so a missing current row throws to the caller.
    ''' </summary>
    Private Sub _delete_kol_factor()
        If dasrasi_user.dasrasi_sabt_delete(Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_sandoghdar")) = False Then payam_msgbox("امکان حذف برای شما تعریف نشده") : Exit Sub
        If sabt.ischecked = True Then payam_msgbox("برای حذف یا تغییر بایستی فاکتور را از ثبت خارج نماپید ") : Exit Sub
        If msgbox_hazf("آيا مايليد این  فاکتور حذف شود", 4, "حذف کل فاکتور") = MsgBoxResult.Yes Then
            Dim sql As String
            Try
                sql = "delete  kharid  where   kod_noe_kharid in(0,1,2,3) and  tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
                sqlExecute(sql)
                grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "', 1)")
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
            ' faktor_badi runs after confirmation even if the delete or the reload failed.
            faktor_badi()
        End If
    End Sub
    ''' <summary>
    ''' Turns any value to text and doubles single quotes so it can sit inside a quoted SQL literal.
    ''' </summary>
    Private Shared Function sql_matn(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
End Class
