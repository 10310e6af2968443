' Saves, edits and deletes rows of the kharid table for the invoice shown in form_kharid. Each
' method builds SQL text with its string values passed through sql_matn, then runs it through
' takdata_execute_table or sqlExecute. save_insert checks permission, the sabt state, the invoice
' number, the selections and the value. In edit mode it then updates the focused grid row in
' place; otherwise it calls buoght_insert and reloads the grid. save_insert_afzayesh_kahesh runs a
' stored procedure for the current number and date, _delete removes one row and _delete_kol_factor
' removes the invoice's rows; all four refuse to act while sabt is checked.
Imports System.Windows
Imports System.Data.SqlClient, System.Data
Imports DevExpress.Xpf.Printing

Partial Public Class form_kharid
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal; Nothing becomes
    ''' an empty string through Convert.ToString.
    ''' </summary>
    Private Shared Function sql_matn(ByVal matn As Object) As String
        Return Convert.ToString(matn).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns True only after an in-place edit of the current row or a successful buoght_insert;
    ''' every refusal shows a message and returns False. cc becomes True only when edit mode is
    ''' confirmed, and it picks the update path at the end.
    ''' </summary>
    Function save_insert() As Boolean
        Dim cc As Boolean ' vaziati ke  record eslah mishav
        If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_persianDatePicker.text) = False Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If
        If sabt.ischecked = True Then
            payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
            Return False
        End If

        ' Counts rows with the same year and number but another date, skipping types 103 and 333,
        ' tolidi rows and nahveh_tasvieh 13; if any exist, suggests max+1 (a max of 57 gives 58).
        ' Any query error returns False with no message.
        If Module_dadeha.control_shomareh_factor = True Then
            Try
                If takdata_execute_table.tak_Data("select isnull((SELECT sum(1) from kharid where bayegani= '" & sql_matn(sal_mali) & "' and shomareh_factor ='" & sql_matn(shomareh.Text) & "' and tarikh <>'" & sql_matn(tarikh_persianDatePicker.text) & "'  and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid in (103,333)  and isnull(nahveh_tasvieh,0)<>13  ),0)").ToString > "0" Then
                    Dim max_shomareh As String = takdata_execute_table.tak_Data("select isnull((SELECT max(shomareh_factor) from kharid where bayegani= '" & sql_matn(sal_mali) & "'   and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid in (103,333) and isnull(nahveh_tasvieh,0)<>13  ),0)+1")
                    payam_msgbox("شماره فاکتور تکراری است . شماره جدید " & max_shomareh.ToString & " می باشد ")
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End If

        ' A value_combo of "0" in either combo stops the save and puts focus on combokala.
        If combokala.value_combo = "0" Or comboashkhas.value_combo = "0" Then
            msgbox1("اطلاعات کامل نیست", "", 1)
            combokala.Focus()
            Return False
        End If

        If controlha.controlanbar(combo_noe_anbar.SelectedValue) = False Then
            payam_msgbox("انتخاب انبار/فروشگاه درست نیست")
            Return False
        End If
        Try
            ' When the chosen person differs from the current row's kod_froshandeh, this offers to
            ' change the person for the whole invoice instead of saving a line. Exceptions here
            ' are swallowed and the save continues.
            If grid.VisibleRowCount > 0 Then
                If comboashkhas.value_combo <> grid.CurrentItem("kod_froshandeh") And sabt.ischecked = False Then
                    If msgbox_eslah(" آیا مایلید نام خریدار  از   " & grid.CurrentItem("frosher_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", 4, "تغییر نام خریدار") = MessageBoxResult.Yes Then
                        Dim sqltext_eslah As String
                        Dim tedad_dari As Integer
                        sqltext_eslah = "select isnull(sum(1),0) from daryaft where  bayegani='" & sql_matn(sal_mali) & "' and tarikh='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_matn(shomareh.Text) & "'"

                        tedad_dari = takdata_execute_table.tak_Data(sqltext_eslah)
                        ' Rows in daryaft with this year, date and number block the change, and
                        ' the combo text is restored from the grid.
                        If tedad_dari > 0 Then
                            payam_msgbox("از این مشتری  وجه دریافت شده است , برای تغییر نام بایستی  ابتدا  وجوه  دریافتی  برگشت شود")
                            comboashkhas.Text = grid.CurrentItem("frosher_name")
                            Return False
                        End If
                        sqltext_eslah = "update kharid set kod_froshandeh ='" & sql_matn(comboashkhas.value_combo) & "' where tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and   kod_noe_kharid in(0,1,2,3) and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103 and isnull(nahveh_tasvieh,0)<>13  "
                        takdata_execute_table.sqlExecute(sqltext_eslah)
                        payam_msgbox("  نام فروشنده  از   " & grid.CurrentItem("frosher_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
                        grid_update()
                        ' Returns False even after a successful change, so no line is added or
                        ' edited in this call.
                        Return False
                    Else
                        comboashkhas.Text = grid.CurrentItem("frosher_name")
                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        ' Starts from tab_index, with tab 4 mapped to 3; the result feeds nahveh_tasvieh,
        ' faktor_energy (above 1) and the price checks (3 or more).
        Dim Type_tasvieh_local As Integer
        Type_tasvieh_local = tab_index
        If tab_index = 4 Then
            Type_tasvieh_local = 3
        End If
        ' The edit confirmation applies only when the grid's first row has an id.
        If Not grid.GetCellValue(0, "id") = Nothing Then
            If checbox_eslah.IsChecked = True Then
                If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", 4, "اصلاح رکورد") = MessageBoxResult.Yes Then
                    cc = True
                Else
                    Return False
                End If
            End If
            If IsNothing(grid.CurrentItem) Then
                payam_msgbox("ردیف مورد نظر را انتخاب نمائید")
                Return False
            Else
                Dim noe_factor = grid.CurrentItem("kod_noe_kharid")
                ' In edit mode a row of type 9 counts as type 3 and forces Type_tasvieh_local to
                ' 3, so the mismatch test below passes for it.
                If checbox_eslah.IsChecked = True And noe_factor = 9 Then
                    noe_factor = 3
                    Type_tasvieh_local = 3
                End If
                ' With noe_hesabdari 0 and a type mismatch, the user must confirm or nothing is
                ' changed.
                If checbox_eslah.IsChecked = True And noe_factor <> Type_tasvieh_local And Module_dadeha.noe_hesabdari = 0 Then
                    If msgbox_hazf("نوع  خرید تغییر کرده 0 آيا مايليد نوع خرید را هم تغییر دهید", 4, "اصلاح نوع خرید") = MessageBoxResult.Yes Then
                    Else
                        msgbox1("هیچ تغییری در این رکورد انجام نشد", "پیام سیستم", 0)
                        Return False
                    End If
                End If
            End If
        End If
        new_record = False
        Dim txt_shomare_user As String = id_user
        Dim txt_shomare_user_sodur As String = id_user
        Dim txt_shomare_user_sanad As String = id_user
        Dim txt_shomare_user_darkhast_tasvieh As String = id_user
        Dim txt_sandogh_daryaft As String = ""
        Dim txt_nahveh_tasvieh As Integer = Type_tasvieh_local
        ' Guarantees a selection before SelectedValue is read for txt_kod_anbar.
        If combo_noe_anbar.SelectedIndex < 0 Then
            combo_noe_anbar.SelectedIndex = 0
        End If
        Dim txt_kod_froshnadeh As Integer = comboashkhas.value_combo
        Dim txt_kod_anbar As Integer
        Dim txt_kod_kala As String


        txt_kod_anbar = combo_noe_anbar.SelectedValue
        txt_kod_kala = combokala.value_combo
        Dim bb As String = ""
        Dim sg = ""
        Dim sh = shomareh.Text

        ' Date text that sorts below "1300/01/01" as a string is replaced with Tarikh_roz_sal().
        If tarikh_persianDatePicker.text < "1300/01/01" Then tarikh_persianDatePicker.text = Tarikh_roz_sal()
        Dim txt_tarikh As String = str_num(tarikh_persianDatePicker.text)


        Dim faktor_energy As Boolean = False
        If Type_tasvieh_local > 1 Then
            faktor_energy = True
        End If
        Dim txt_shomare_faktor As String
        txt_shomare_faktor = str_num(atf_textBox.Text)


        ' Blank or "0" quantity text becomes "1"; blank or zero value text becomes "0", which the
        ' zero-value check below then rejects.
        If Microsoft.VisualBasic.LTrim(tedad.text) = "" Or Microsoft.VisualBasic.LTrim(tedad.text) = "0" Then
            tedad.text = "1"
        End If

        If Microsoft.VisualBasic.LTrim(arzesh.Text) = "" Or Microsoft.VisualBasic.LTrim(arzesh.Text) = "0" Then
            arzesh.Text = "0"
        End If

        Dim tedad_gerdione_kol_pas1_forosh As Double = 0
        Dim txt_tedad As Double = tedad.EditValue      '' tedad kol
        Dim txt_tedad_panjere_1 As Double = 0
        Dim txt_tedad_panjere_2 As Double = 0
        Dim txt_tedad_farei As Double = tedad_farei.EditValue
        Dim txt_vazn As Double = 0
        Dim txt_nerkh_arz As Double = 0
        ' The currency rate is read from box_arz only when noe_faaliat is 9; otherwise it stays 0.
        If noe_faaliat = 9 Then
            txt_nerkh_arz = box_arz.nerkh_arz
        End If
        Dim arzesh_bedune_afzode As String = 0

        Dim txt_arzesh_ba_ja_be_ja_kol As Double = arzesh.EditValue

        If txt_arzesh_ba_ja_be_ja_kol = 0 Then
            combo_noe_anbar.Focus()
            payam_msgbox("ارزش برابر صفر است")
            Return False
        End If
        Dim mablagh_akharin_forosh As String = "0"
        Dim ghabele_tahfif_jam_kol As Integer = 0

        ' In edit mode the value comes from the current row's pish_farz_1_frosh, falling back to 0
        ' if it is missing or not an integer.
        If cc = True Then
            Try
                ghabele_tahfif_jam_kol = CInt(grid.CurrentItem("pish_farz_1_frosh").ToString())
            Catch ex As Exception
                ghabele_tahfif_jam_kol = 0
            End Try
        End If

        Dim noe_controle_ghimat = False
        ' Both price checks only warn; neither stops the save.
        If Type_tasvieh_local >= 3 Then
            Dim akharin_fi_kharid As Double = 0
            Dim fi_standard As Double = 0
            Try
                akharin_fi_kharid = takdata_execute_table.tak_Data("select isnull((SELECT TOP (1) arzesh_kol / NULLIF(tedad, 0) AS fi FROM dbo.kharid  WHERE  (bayegani = '" & sql_matn(sal_mali) & "') AND (kod_kala = '" & sql_matn(txt_kod_kala) & "') and kod_noe_kharid=3 and isnull(nahveh_tasvieh,0)<>13  ORDER BY id DESC),0)")
            Catch ex As Exception
                akharin_fi_kharid = 0
            End Try
            ' Warns when the total falls outside 80%–120% of the last type-3 unit price times
            ' quantity. A last price of 1000 with quantity 5 allows 4000 to 6000, so 7000 warns.
            If akharin_fi_kharid > 0 And (txt_arzesh_ba_ja_be_ja_kol > akharin_fi_kharid * 1.2 * txt_tedad Or txt_arzesh_ba_ja_be_ja_kol < akharin_fi_kharid * 0.8 * txt_tedad) Then
                msgbox1(" نرخ خرید با قیمت خرید قبل اختلاف  زیادی دارد . بررسی فرمائید", "", 1)
            End If

            ' The standard price is fi_standard raised by darsad_standard percent. For example,
            ' 1000 with 10% gives 1100; with quantity 3, a total of 3600 exceeds 3300 and reports
            ' 3600/3 − 1100 = 100.
            fi_standard = takdata_execute_table.tak_Data("select isnull((select isnull(fi_standard*(((darsad_standard)+100)/100),0)  from kala where full_kod='" & sql_matn(txt_kod_kala) & "'),0)")
            If fi_standard > 0 And fi_standard * txt_tedad < txt_arzesh_ba_ja_be_ja_kol Then
                Dim ekhtelaf_fi = txt_arzesh_ba_ja_be_ja_kol / txt_tedad - fi_standard
                payam_msgbox("فی خرید با قیمت استاندارد تعیین شده مبلغ  " & format_number(ekhtelaf_fi) & "  ریال اختلاف دارد ")

            End If
        End If

        Dim txt_ashkhas_tanKhah As String = "0"
        ' Marks the person with "1" when comboashkhas text starts with the same seven characters
        ' tested in save_insert_afzayesh_kahesh.
        If Microsoft.VisualBasic.Left(comboashkhas.Text, 7) = " تنخواه" Then
            txt_ashkhas_tanKhah = "1"
        End If
        Dim sqltext As String
        If cc = True Then
            ' Updates only kod_anbar, kod_kala, sharh_kala_dar_in_kharid (sg is always empty
            ' here), tedad and arzesh_kol of the current row by id, then copies the values into
            ' the focused grid row instead of reloading.
            sqltext = "update kharid set  kod_anbar='" & txt_kod_anbar.ToString & "',kod_kala='" & sql_matn(txt_kod_kala) & "',sharh_kala_dar_in_kharid='" & sql_matn(sg) & "',tedad='" & txt_tedad.ToString & "',arzesh_kol='" & txt_arzesh_ba_ja_be_ja_kol.ToString & "' where id=" & Convert.ToInt64(grid.CurrentItem("id")).ToString
            takdata_execute_table.sqlExecute(sqltext)
            grid.SetCellValue(view.FocusedRowHandle, "tedad", txt_tedad.ToString())
            grid.SetCellValue(view.FocusedRowHandle, "fi_kharid", fi.Text)
            grid.SetCellValue(view.FocusedRowHandle, "jam_ghabl_az_takhfif", txt_arzesh_ba_ja_be_ja_kol.ToString())
            grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", txt_arzesh_ba_ja_be_ja_kol.ToString())
            grid.SetCellValue(view.FocusedRowHandle, "name", combokala.Text)
            grid.RefreshRow(view.FocusedRowHandle)
            grid.RefreshData()
            Return True
        Else
            Dim dorost_Kharid As Boolean
            ' Any exception from buoght_insert is reported as an incomplete field.
            Try
                dorost_Kharid = buoght_insert(txt_nahveh_tasvieh, txt_tarikh, sh, txt_kod_froshnadeh, txt_shomare_faktor, Type_tasvieh, id_user, 0, "01", bb, noe_controle_ghimat, 0, txt_shomare_user_sodur, txt_shomare_user_darkhast_tasvieh, txt_shomare_user_sanad, "", txt_sandogh_daryaft, txt_kod_anbar, txt_kod_kala, sg, txt_tedad_panjere_1, txt_tedad, tedad_gerdione_kol_pas1_forosh, txt_tedad_panjere_2, txt_tedad_farei, txt_vazn, txt_nerkh_arz, txt_arzesh_ba_ja_be_ja_kol, arzesh_bedune_afzode, mablagh_akharin_forosh, ghabele_tahfif_jam_kol, faktor_energy, txt_ashkhas_tanKhah)
            Catch
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                Return False
            End Try

            If dorost_Kharid = True Then
                ' Copies kala.ril into pish_farz_1_frosh for every row of this year with the same
                ' kod_kala, not only the new row. It then sets factor_insert and reloads the grid.
                sqltext = "update kharid set pish_farz_1_frosh =kala.ril FROM  kharid LEFT OUTER JOIN  kala ON kharid.kod_kala = kala.full_kod WHERE (kharid.bayegani = N'" & sql_matn(sal_mali) & "') AND (kharid.kod_kala = N'" & sql_matn(txt_kod_kala) & "')"
                sqlExecute(sqltext)
                factor_insert = True
                grid_update()
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Does nothing while sabt is checked or afzodani is False.
    ''' </summary>
    Private Sub save_insert_afzayesh_kahesh()
        If sabt.ischecked = True Or afzodani = False Then
            Exit Sub
        End If
        new_record = False
        Dim txt_shomare_factor = shomareh.Text
        Dim txt_tarikh As String = str_num(tarikh_persianDatePicker.text)
        ' Calls afzodanihaye_kharid_frosh with 1, the invoice number and the normalised date. For
        ' the same seven-character person prefix, it then sets noe_ashkhas on that invoice's
        ' type-9 rows. Failures are ignored, and grid_update runs either way.
        Dim sqltext As String = " afzodanihaye_kharid_frosh 1,'" & sql_matn(txt_shomare_factor) & "' ,'" & sql_matn(txt_tarikh) & "' "
        Try
            sqlExecute(sqltext)
            If Microsoft.VisualBasic.Left(comboashkhas.Text, 7) = " تنخواه" Then
                sqltext = "update kharid  set noe_ashkhas = '1' where  shomareh_factor='" & sql_matn(txt_shomare_factor) & "' and tarikh='" & sql_matn(txt_tarikh) & "'  and kod_noe_kharid='9'  and isnull(tolidi,'false') ='false'  and isnull(nahveh_tasvieh,0)<>13  "
                sqlExecute(sqltext)
            End If
        Catch ex As Exception
        End Try
        grid_update()
    End Sub

    Private Sub _delete()

        If sabt.ischecked = True Then
            payam_msgbox("برای حذف یا تغییر بایستی فاکتور را از ثبت خارج نماپید ")
            Exit Sub
        End If
        Dim dastrasi As Boolean
        ' Permission is checked against the current row's tarikh and kod_sandoghdar; any exception
        ' exits with no message.
        Try
            dastrasi = dasrasi_user.dasrasi_sabt_delete(Me.Uid, grid.CurrentItem("tarikh"), grid.CurrentItem("kod_sandoghdar"))

            If dastrasi = False Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = MessageBoxResult.Yes Then
            Dim sqltext As String
            Try
                ' Deletes by the selected item's id, then removes the focused row from the view
                ' locally rather than reloading.
                sqltext = "delete  kharid  where id = " & grid.SelectedItem("id").ToString
                sqlExecute(sqltext)

                If grid.IsValidRowHandle(view.FocusedRowHandle) = True Then
                    view.DeleteRow(view.FocusedRowHandle)
                End If
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
            Try
                ' Once no rows remain, refresh_shomareh runs; its errors are ignored.
                If grid.VisibleRowCount = 0 Then
                    refresh_shomareh()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub


    Private Sub _delete_kol_factor()

        If sabt.ischecked = True Then
            payam_msgbox("برای حذف یا تغییر بایستی فاکتور را از ثبت خارج نماپید ")
            Exit Sub
        End If
        Dim dastrasi As Boolean
        Try
            ' Uses the same permission check as _delete, based on the current grid row.
            dastrasi = dasrasi_user.dasrasi_sabt_delete(Me.Uid, grid.CurrentItem("tarikh"), grid.CurrentItem("kod_sandoghdar"))

            If dastrasi = False Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try


        If msgbox_hazf("آيا مايليد این  فاکتور حذف شود", 4, "حذف کل فاکتور") = MessageBoxResult.Yes Then
            Dim sqltext As String
            Try
                ' Removes every row with this date and number among types 0–3, with the same
                ' exclusions as the person change in save_insert. A non-numeric shomareh text
                ' throws in Convert.ToInt32 and is shown as a message.
                sqltext = "delete  kharid  where   kod_noe_kharid in(0,1,2,3) and  tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103 and isnull(nahveh_tasvieh,0)<>13 "
                sqlExecute(sqltext)
                grid_update()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
            ' faktor_badi runs after the delete attempt, whether it succeeded or failed.
            faktor_badi()

        End If
    End Sub


End Class
