Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf

Partial Public Class amval_ghabz
    Inherits System.Windows.Controls.UserControl

    Function save_insert() As Boolean
        Dim eslah As Boolean
        Dim taghir_noe_frosh As Boolean = False
        _text = ""
        If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_persianDatePicker.text) = False Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If
        If sabt.ischecked = True Then
            payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
            Return False
        End If


        label_payam.Content = ""
        If combokala.value_combo = "0" Or comboashkhas.value_combo = "0" Then
            msgbox1("اطلاعات کامل نیست", "", 1)
            combokala.Focus()
            Return False
        End If

        If controlanbar(CInt(combo_noe_anbar.SelectedValue)) = False Then
            payam_msgbox("انتخاب انبار/فروشگاه درست نیست")
            Return False
        End If

        If control_shomareh_factor = True Then
            Try
                If tak_Data("select isnull((SELECT sum(1) from frosh where bayegani= '" & sal_mali & "' and frosh_shomareh_factor ='" & Replace(shomareh.Text, "'", "''") & "' and tarikh_frosh <>'" & tarikh_persianDatePicker.text & "'  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    ),0)").ToString > "0" Then
                    payam_msgbox("شماره فاکتور تکراری است")
                    Return False
                End If
            Catch ex As Exception
                payam_msgbox(ex.Message)
                Return False
            End Try

        End If

        Try
            Dim noe_faktor As Integer
            Dim noe_frosh As String
            noe_faktor = tab_index
            If tab_index = 4 Then
                noe_faktor = 3
            End If
            noe_frosh = tab_index
            If tab_index = 4 Then
                noe_frosh = 3
            End If
            If num(arzesh.Text) > 999000000000 Then
                msgbox1("عدد وارد شده را کنترل کنید", "پیام سیستم", 0)
                Return False
            End If

            If Not (grid.GetCellValue(0, "id") = Nothing) Then
                If checbox_eslah.IsChecked = True Then
                    If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", 4, "اصلاح رکورد") = 6 Then
                        eslah = True
                    Else
                        Return False
                    End If
                End If
                Dim noe_frosh_old = CType(grid.CurrentItem, DataRowView).Item("noe_frosh")

                If checbox_eslah.IsChecked = True And noe_frosh_old = 9 Then
                    noe_frosh_old = 3
                    noe_faktor = 9
                    noe_frosh = 9
                End If

                If checbox_eslah.IsChecked = True And noe_frosh_old <> tab_index And noe_hesabdari = 0 Then
                    If msgbox_hazf("نوع  فروش تغییر کرده 0 آيا مايليد نوع فروش را هم تغییر دهید", 4, "اصلاح نوع فروش") = 6 Then
                        taghir_noe_frosh = True
                    Else
                        msgbox1("هیچ تغییری در این رکورد انجام نشد", "پیام سیستم", 0)
                        Return False
                    End If
                End If
            End If


            new_record = False
            Dim id_user_mod As String = Convert.ToString(id_user)
            Dim id_user_sabt As String = Convert.ToString(id_user)
            Dim sand_date As String = Convert.ToString(id_user)
            Dim sand_date_mod As String = Convert.ToString(id_user)
            Dim nof_p_p = ""
            If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
            Dim naf_ashkhas As Integer = num_Integer(comboashkhas.value_combo)
            Dim code_anbar As Integer = num_Integer(combo_noe_anbar.SelectedValue.ToString)
            Dim code_kala As String = combokala.value_combo
            Dim nof_label As String = ""
            Dim sharh_factor As String = sharh_kala_dar_in_kharid.Text

            If sharh_kala_dar_in_kharid.Text = "طلای قطعی نشده" And checbox_eslah.IsChecked = False Then sharh_factor = ""
            Dim shomareh_factor As String = shomareh.Text
            If tarikh_persianDatePicker.text < "1300/01/01" Then tarikh_persianDatePicker.text = tarikh_roz_sal()
            Dim tarikh_factor As String = str_num(tarikh_persianDatePicker.text)
            Dim fres As Boolean = False
            If noe_faktor > 1 Then fres = True
            Dim type_shomareshgar As String = ""
            If LTrim(tedad.Text) = "" Or LTrim(tedad.Text) = "0" Then tedad.Text = "1"
            If LTrim(arzesh.Text) = "" Or LTrim(arzesh.Text) = "0" Then arzesh.Text = "0"
            Dim nerkhe_tasim_kar_az As Double = 0
            Dim tedad_label As Double
            tedad_label = CDbl(tedad.EditValue)

            Dim vazn_kol As Double = 0
            Dim vazn_har_adad As Double = 0
            Dim tedad_dar_koliyeh As Double = 0
            Dim tedad_koliyeh As Double = 0
            Dim kol_adad_sh As Double = 0
            Dim vazn_mashreh As String = "0"

            'koliyeh
            If noe_faktor >= 3 Then
                If tab_index = 3 Then
                    vazn_kol = 0
                    vazn_har_adad = vazn_kol
                    kol_adad_sh = 0
                    tedad_dar_koliyeh = 0
                    nerkhe_tasim_kar_az = 0
                End If

                If tab_index = 4 Then
                    vazn_kol = 0
                    vazn_har_adad = 0
                    kol_adad_sh = 0
                    tedad_dar_koliyeh = 0
                    nerkhe_tasim_kar_az = 0
                End If
            End If


            Dim arzesh_kol As Double = Int(tedad_dar_koliyeh + (vazn_har_adad + tedad_koliyeh * vazn_har_adad) * kol_adad_sh)

            arzesh_kol = round_adad(arzesh_kol)

            If arzesh_kol = 0 And noe_faktor < 3 Then
                ghimat_roz_tala.Focus()
                Return False
            End If

            If noe_faktor >= 3 Then
                arzesh_kol = num(CStr(arzesh.EditValue))
            End If

            If arzesh_kol = 0 Then
                msgbox1("ارزش  برابر صفر است", "", 1)
                ghimat_roz_tala.Focus()
                Return False
            End If
            Dim nof_soood As String = "0"
            Dim gheymat_kharid As Integer = 0
            Dim mojodi As Double = num(tak_Data(" select dbo.mojodi_kala('" & code_kala & "','" & combo_noe_anbar.SelectedValue & "','" & sal_mali & "')").ToString)

            If vazn_kol > 0 Then
                If mojodi < vazn_kol Then
                    System.Console.Beep(2000, 500)
                    label_payam.Content = " موجودی (  " & vazn_kol - mojodi & " ) کمتر است ."
                    If frosh_bishtar_az_mojodi = "False" Then
                        payam_msgbox("در تنظمات سیستم : فروش بیشتر از موجودی غیر فعال است ")
                        Return False
                    End If
                End If
            Else
                If mojodi < tedad_label Then
                    System.Console.Beep(2000, 500)
                    label_payam.Content = " موجودی (  " & tedad_label - mojodi & " ) کمتر است ."
                    If frosh_bishtar_az_mojodi.ToString = "False" Then
                        payam_msgbox("در تنظمات سیستم : فروش بیشتر از موجودی غیر فعال است ")
                        Return False
                    End If
                End If
            End If

            'حذف کالا از لیست در فاکتور اصلاح فاکتور
            Dim ids_hazf As New List(Of Integer)
            If noe_faktor = 3 And eslah = False And _noe_daraei = 0 And Left(code_kala, 3) <> "999" Then
                For i = 0 To grid.VisibleRowCount - 1
                    If grid.GetCellValue(i, "kod_kala") = code_kala And grid.GetCellValue(i, "kod_anbar") = code_anbar Then
                        tedad_label = tedad_label + grid.GetCellValue(i, "tedad")
                        arzesh_kol = arzesh_kol + grid.GetCellValue(i, "arzesh_kol")
                        Dim id_frosh As Integer = grid.GetCellValue(i, "id")

                        ids_hazf.Add(id_frosh)
                    End If
                Next i
                If tedad_label <= 0 Then
                    For Each id_hazf As Integer In ids_hazf
                        sqlExecute("delete  frosh  where id = " & id_hazf.ToString)
                    Next
                    grid_update()
                    save_insert = False
                    Exit Function
                End If
            End If
            'حذف کالا از لیست در فاکتور اصلاح فاکتور

            Dim nerkh_ashkhas As Integer = 0
            Dim natijeh_insert As Boolean
            Try
                If naf_ashkhas > 0 And naf_ashkhas < 101 Then
                    nerkh_ashkhas = tak_Data("SELECT tepe  FROM tafzil_oprator where id ='" & naf_ashkhas & "'")
                End If

                If naf_ashkhas > 100 And naf_ashkhas < 1001 Then
                    nerkh_ashkhas = tak_Data("SELECT tepe  FROM tafzil where id ='" & naf_ashkhas & "'")
                End If

                If eslah = True Then
                    Dim str As String =
                    "update frosh set  kod_anbar='" & code_anbar.ToString() & "',kod_kala='" & code_kala.ToString() & "',sharh_kala_dar_in_kharid='" & Replace(sharh_factor, "'", "''") & "',tedad='" & tedad_label.ToString() &
                      "',arzesh_kol='" & arzesh_kol.ToString() & "'" & If(taghir_noe_frosh, ",noe_frosh='" & noe_frosh & "'", "") & " where id=" & CType(grid.CurrentItem, System.Data.DataRowView).Item("id").ToString()


                    sqlExecute(str)
                    sqlExecute("exec ghimat_tamam_shodeh_update " & CType(grid.CurrentItem, System.Data.DataRowView).Item("id").ToString())

                    grid.SetCellValue(view.FocusedRowHandle, "tedad", tedad_label.ToString)
                    grid.SetCellValue(view.FocusedRowHandle, "fi_frosh", fi.Text)
                    grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_kol.ToString)
                    grid.SetCellValue(view.FocusedRowHandle, "kala_name", combokala.Text)
                    grid.RefreshRow(view.FocusedRowHandle)
                    grid.RefreshData()

                    Return True
                End If

                natijeh_insert = StoredProcedures.frosh_insert(noe_frosh, tarikh_factor, naf_ashkhas.ToString, shomareh_factor, noe_tasvieh.ToString, "0", "0",
                                                 id_user_sabt, sand_date_mod, sand_date, "",
                                                 nof_p_p, code_anbar.ToString, code_kala, sharh_factor, vazn_kol.ToString, tedad_label.ToString, nerkhe_tasim_kar_az.ToString, vazn_har_adad.ToString, tedad_dar_koliyeh.ToString, tedad_koliyeh.ToString, kol_adad_sh.ToString, arzesh_kol.ToString, "0", fres.ToString, nerkh_ashkhas.ToString)
            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                Return False
            End Try

            If natijeh_insert = True Then
                For Each id_hazf As Integer In ids_hazf
                    sqlExecute("delete  frosh  where id = " & id_hazf.ToString)
                Next
                If factor_new = False Then
                    sqlExecute("delete hesab_asnad_auto where bayegani='" & sal_mali & "' and  tarikh_factor ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and shomareh_factor=" & StoredProcedures.num(shomareh_factor) & "  and (noe IN (2, 88)) ")
                    factor_new = True
                End If
                Try
                    factor_insert = True
                    grid_update()

                Catch ex As Exception
                    msgbox1("مشکل 2001 - فروش", "", 1)
                End Try
                Return True
            End If

            Return False

        Catch ex As Exception
            payam_msgbox(ex.Message)
            Return False
        End Try
        Return True
    End Function

    Function save_insert_afzayesh_kahesh() As Boolean
        If sabt.ischecked = True Then Return False
        new_record = False

        Dim shomareh_factor As String = shomareh.Text
        Dim tarikh_factor As String = str_num(tarikh_persianDatePicker.text)
        Dim sqlstr As String = " afzodanihaye_kharid_frosh 2,'" & Replace(shomareh_factor, "'", "''") & "' ,'" & Replace(tarikh_factor, "'", "''") & "' "
        Try
            ' sqlExecute hides every error, so tak_Data runs the procedure and a failure is shown.
            tak_Data(sqlstr)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Return False
        End Try
        grid_update()
        Return True
    End Function
    Function save_insert_afzayesh_kahesh_auto() As Boolean
        new_record = False
        Dim shomareh_factor As String = shomareh.Text
        Dim tarikh_factor As String = str_num(tarikh_persianDatePicker.text)
        Dim sqlstr As String = " afzodanihaye_kharid_frosh 2,'" & Replace(shomareh_factor, "'", "''") & "' ,'" & Replace(tarikh_factor, "'", "''") & "' "
        Try
            sqlExecute(sqlstr)
        Catch ex As Exception
        End Try
        Return True
    End Function

    Private Sub datagrid_save()

    End Sub
    Private Sub _delete(ByVal noe As Integer)
        Try
            If dasrasi_user.dasrasi_sabt_delete(Me.Uid, CType(grid.CurrentItem, System.Data.DataRowView).Item("tarikh_frosh"), num(CType(grid.CurrentItem, System.Data.DataRowView).Item("kod_hesabdar").ToString)) = False Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        If active_program = False Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If
        If sabt.ischecked = True Then
            Exit Sub
        End If

        Dim sumdaryaft As Integer = tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & tarikh_persianDatePicker.text & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")
        If sumdaryaft > 0 Then
            If grid.VisibleRowCount = 1 Then
                Dim s1 As String = tak_Data("select 'طی قبض شماره '+convert(char(10),shomareh_ghabz_daryaft ) +' تاریخ '+ tarikh_ghabz_daryaft +' دریافتی ثبت شده است . ابتدا دریافتی حذف شود . سپس اقدام به حذف یا اصلاح گردد.' " & " from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & tarikh_persianDatePicker.text & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")
                payam_msgbox(s1)
                shomareh_factor_daryaft = tak_Data("select shomareh_ghabz_daryaft  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & tarikh_persianDatePicker.text & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")
                tarikh_factor_daryaft = tak_Data("select tarikh_ghabz_daryaft  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & tarikh_persianDatePicker.text & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")
                Exit Sub
            Else
                label_payam.Content = "برای این فروش دریافت انجام شده است"
            End If
        End If

        If noe = 0 Then
            If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = 6 Then
            Else
                Exit Sub
            End If
        End If

        Dim sqlstr As String
        Try
            sqlstr = "delete  frosh  where id = " & CType(grid.CurrentItem, System.Data.DataRowView).Item("id").ToString
            sqlExecute(sqlstr)

            If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)

            If noe = 0 Then view.Focus()
            view.ScrollIntoView(view.FocusedRowHandle)
            view.ShowEditor()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        Try
            If grid.VisibleRowCount = 0 Then refresh_shomareh()
        Catch ex As Exception
        End Try
    End Sub


End Class
