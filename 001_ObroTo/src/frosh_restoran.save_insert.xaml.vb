Imports DevExpress.Xpf.Grid, Sharik
Imports System.Data

Partial Public Class frosh_restoran
    Inherits System.Windows.Controls.UserControl

#Region "params"
    Dim dasrasi_sabt_save_ok, control_max_kharid As Boolean
    Dim new_record As Boolean
    ReadOnly tab_index As Object
    ReadOnly _noe_daraei As Object
    Dim factor_new As Boolean
    Dim tedad_entekhab As Double

    Dim noe_barcode As Integer
    Dim noe_trazo As Integer
    Dim combokalaEditValue As String
#End Region



#Region "save"
    Function save_insert() As Boolean
        barcodekhan = False
        text_barcode.Focus()

        If chek_hazf_kala.IsChecked = True Then
            Return False
        End If

        If combokala_EditValue() < "1" Then
            payam_msgbox("کد کالا نامشخص است")
            Return False
        End If

        If comboashkhas.value_combo < "1" Then
            payam_msgbox("کد خریدار نامشخص است")
            Return False
        End If

        If (dasrasi_sabt_save_ok = False) Then
            payam("این امکان  برای شما تعریف نشده", "", 1)
            Return False
        End If


        If (sabt.ischecked) Then
            payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
            Return False
        End If

        If combokalaEditValue = "0" Or comboashkhas.value_combo = "0" Then
            payam("اطلاعات کامل نیست", "", 1)
            Return False
        End If

        If Not controlanbar(combo_noe_anbar.SelectedValue) Then
            payam_msgbox("انتخاب انبار/فروشگاه درست نیست")
            Return False
        End If

        If control_shomareh_factor = True Then
            Try
                If (takdata_execute_table.tak_Data("select isnull((SELECT sum(1) from frosh where bayegani= '" & sal_mali & "'   and  not noe_frosh in (7,8,333)  and frosh_shomareh_factor ='" & Replace(shomareh.Text, "'", "''") & "' and tarikh_frosh <>'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'),0)").ToString > "0") Then
                    Dim shomareh_jadid As String = takdata_execute_table.tak_Data("select isnull((SELECT max(frosh_shomareh_factor) from frosh where bayegani= '" & sal_mali & "'  and  not noe_frosh in (7,8,333) ),0)+1")
                    payam_msgbox("شماره فاکتور تکراری است . شماره فاکتور را به شماره   " + shomareh_jadid.ToString + "  ، تغییر داده و سپس ادامه دهید ")
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End If

        Try
            If grid.VisibleRowCount > 0 Then

                If ((comboashkhas.value_combo <> DirectCast(grid.CurrentItem, System.Data.DataRowView)("kod_kharidar").ToString) And sabt.ischecked = False) And _noe_daraei = 0 Then
                    If msgbox_eslah(" آیا مایلید نام خریدار  از   " & DirectCast(grid.CurrentItem, System.Data.DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", MessageBoxButton.YesNo, "تغییر نام خریدار") = MessageBoxResult.Yes Then
                        Dim tedad_daryaft As Integer = takdata_execute_table.tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")
                        If tedad_daryaft > 0 Then
                            payam_msgbox("از این مشتری  وجه دریافت شده است , برای تغییر نام بایستی  ابتدا  وجوه  دریافتی  برگشت شود")

                            comboashkhas.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("kharidar_name")
                            Return False
                        End If
                        Dim sql_update As String = "update frosh set kod_kharidar ='" & Replace(comboashkhas.value_combo, "'", "''") & "' where tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    "
                        takdata_execute_table.sqlExecute(sql_update)
                        payam_msgbox("  نام خریدار  از   " & DirectCast(grid.CurrentItem, System.Data.DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
                        grid_update()
                        Return False
                    Else
                        comboashkhas.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("kharidar_name")

                    End If
                End If
            End If
        Catch ex As FormatException
            payam_msgbox("شماره فاکتور درست نیست")
            Return False
        Catch ex As OverflowException
            payam_msgbox("شماره فاکتور درست نیست")
            Return False
        Catch ex As Exception
        End Try


        '*********************  ghimat matbooei kala *****************************

        Dim ghimat_khodkar As Boolean = False


        Try

            If tedad.EditValue = 0 Or fi.EditValue = 0 Then

                Dim f As New ghimat_form(combokalaEditValue, tedad.EditValue, fi.EditValue, 0)
                If f.meghdar = 0 Then
                    Return False
                End If
                tedad.EditValue = f.meghdar
                tedad_entekhab = tedad.EditValue
                fi.EditValue = f.fi
                ghimat_khodkar = True

            End If

        Catch ex As Exception
        End Try

        '******************************************************

        Try
            Dim tab_index_true As Integer = tab_index
            Dim payam_box As String
            Dim sqlTxt As String
            Dim arzesh As Double
            Dim check_kharid_tekrari As Double
            Dim save As Boolean


            If tab_index = 4 Then
                tab_index_true = 3
            End If
            payam_box = Convert.ToString(tab_index)

            If tab_index = 4 Then
                payam_box = 3
            End If


            If num(Me.arzesh.Text) > 999000000000 Then
                payam("عدد وارد شده را کنترل کنید", "پیام سیستم", 0)
                Return False
            End If


            If Not grid.GetCellValue(0, "id") = Nothing Then  ' update
                Dim noe_frosh As Object = DirectCast(grid.CurrentItem, System.Data.DataRowView)("noe_frosh")

                If checbox_eslah.IsChecked = True And noe_frosh = 9 Then
                    noe_frosh = 3
                    tab_index_true = 9
                    payam_box = 9
                End If

            End If

            new_record = False
            Dim _User As String = Convert.ToString(id_user)
            Dim _Userm As String = Convert.ToString(id_user)
            Dim _user_darkhast As String = Convert.ToString(id_user)
            Dim _User_anbar As String = Convert.ToString(id_user)
            Dim _username_tasvie As String = ""

            If combo_noe_anbar.SelectedIndex < 0 Then
                combo_noe_anbar.SelectedIndex = 0
            End If

            Dim kod_ashkhas As Int32 = num_Integer(comboashkhas.value_combo)
            Dim kod_anbar As Int32 = num_Integer(combo_noe_anbar.SelectedValue.ToString)
            Dim kod_kala As String = combokalaEditValue
            Dim vahed_kala As String = ""

            Dim sharh_kala_dar_in_kharid_ As String = sharh_kala_dar_in_kharid.Text

            If sharh_kala_dar_in_kharid.Text = "طلای قطعی نشده" And checbox_eslah.IsChecked = False Then
                sharh_kala_dar_in_kharid_ = ""
            End If

            Dim shomareh_factor As String = shomareh.Text

            If tarikh_persianDatePicker.text < "1300/01/01" Then : tarikh_persianDatePicker.text = tarikh_roz_sal() : End If

            Dim tarikh_code As String = str_num(tarikh_persianDatePicker.text)
            Dim tak_rah As Boolean = False
            If tab_index_true > 1 Then : tak_rah = True : End If

            Dim code_trazo As String = ""

            If LTrim(tedad.Text) = "" Or LTrim(tedad.Text) = "0" Then
                tedad.Text = "1"
            End If

            If LTrim(Me.arzesh.Text) = "" Or LTrim(Me.arzesh.Text) = "0" Then
                Me.arzesh.Text = "0"
            End If

            Dim tak_daryaft As Double = 0
            Dim tedad_ As Double = tedad.EditValue
            Dim kol_takhfif As Double = 0
            Dim mablagh_takhfif_naghdi As Double = 0
            Dim mablagh_takhfif_chek As Double = 0
            Dim sayer_mafrozat As Double = 0

            Dim arzesh_afzoudeh As Double = 0

            If noe_faaliat = 9 Then : arzesh_afzoudeh = 100000 : End If

            Dim price_random As String = "0"

            arzesh = tedad_ * fi.EditValue
            arzesh = round_adad(arzesh)
            If arzesh = 0 Then
                payam("ارزش فروش برابر صفر است", "", 1)
                Return False
            End If

            Dim price_karmozd As String = "0"
            Dim name_karmozd As Integer = 0

            Dim karmozd As Integer = 0

            If kod_ashkhas > 0 And kod_ashkhas < 101 Then
                karmozd = takdata_execute_table.tak_Data("SELECT tepe  FROM tafzil_oprator where id ='" & kod_ashkhas & "'")
            End If
            If kod_ashkhas > 100 And kod_ashkhas < 1001 Then
                karmozd = takdata_execute_table.tak_Data("SELECT tepe  FROM tafzil where id ='" & kod_ashkhas & "'")
            End If


            If Not combokalatext = "سایر اقلام" And ghimat_khodkar = False And tab_index_true = 3 And Not save And _noe_daraei = 0 And Not noe_faaliat = 2 And noe_group_frosh And Not Microsoft.VisualBasic.Left(kod_kala, 3) = "999" Then


                For i = 0 To grid.DataController.VisibleListSourceRowCount - 1

                    If grid.GetCellValue(i, "kod_kala") = kod_kala And grid.GetCellValue(i, "kod_anbar") = kod_anbar Then

                        tedad_ = tedad_ + grid.GetCellValue(i, "tedad")
                        arzesh = arzesh + grid.GetCellValue(i, "arzesh_kol")
                        Dim id_row As Integer = grid.GetCellValue(i, "id")
                        Dim tedad_tat As String = tedad_
                        sqlTxt = "update frosh set tedad='" & tedad_ & "' ,arzesh_kol='" & arzesh & "'  where id=" & id_row
                        takdata_execute_table.sqlExecute(sqlTxt)
                        takdata_execute_table.sqlExecute("exec ghimat_tamam_shodeh_update " & id_row)
                        grid.SetCellValue(i, "tedad", tedad_)
                        If tedad_ > 0 And arzesh > 0 Then
                            grid.SetCellValue(i, "fi_frosh", arzesh / tedad_)
                        End If

                        grid.SetCellValue(i, "arzesh_kol", arzesh)
                        grid.RefreshRow(i)
                        tedad.Text = tedad_
                        fi.Text = arzesh / tedad_
                        Me.arzesh.Text = arzesh
                        tedad_entekhab = 0
                        Me.text_barcode.Text = ""
                        If grid.VisibleRowCount = 1 Then
                            grid_update()
                        End If
                        play_afzodan_frosh()
                        Return True
                    End If

                Next
                If tedad_ <= 0 Then
                    grid_update()
                    Return False
                End If
            End If


            If tab_index_true = 3 Then


                If control_max_kharid = True Then
                    check_kharid_tekrari = takdata_execute_table.tak_Data("select convert(money,isnull(max(arzesh_kol /nullif(tedad,0) ),0)) from kharid where bayegani ='" & sal_mali & "' and  kod_kala= '" & Replace(kod_kala, "'", "''") & "'  and isnull(nahveh_tasvieh,0) =0  ")
                Else
                    check_kharid_tekrari = takdata_execute_table.tak_Data("select isnull((SELECT TOP (1) convert(bigint,( arzesh_kol / nullif(tedad, 0)))  AS fi_kala  FROM dbo.kharid WHERE (kod_kala = '" & Replace(kod_kala, "'", "''") & "') and kod_froshandeh>1000 and isnull(nahveh_tasvieh,0) =0  ORDER BY id DESC),0)")
                End If


                If check_kharid_tekrari = 0 Then
                    check_kharid_tekrari = takdata_execute_table.tak_Data("select isnull((SELECT TOP (1) convert(bigint,( arzesh_kol / nullif(tedad, 0)))  AS fi_kala  FROM dbo.kharid WHERE (kod_kala = '" & Replace(kod_kala, "'", "''") & "')  and isnull(nahveh_tasvieh,0) =0  ORDER BY id DESC),0)")
                End If

                If check_kharid_tekrari > 0 And arzesh < (check_kharid_tekrari * tedad_) And Not noe_faaliat = 2 Then
                    If Not msgbox_hazf("آیا مایلید  " & combokalatext & " به قیمت " & format_number(arzesh) & " ریال فروخته شود ؟", MessageBoxButton.YesNo, "قیمت فروش از قیمت خرید کمتر است") = MessageBoxResult.Yes Then
                        Return False
                    End If

                    payam(" نرخ فروش از کمترین قیمت خرید هم کمتر است  . نرخ فروش را بررسی فرمائید", "", 1)
                End If

            End If

            If Not noe_faaliat = 555 Then
                If combo_pik.Text > "" Then : sharh_kala_dar_in_kharid_ = combo_pik.Text : End If
            End If

            If noe_trazo > 0 Then
                sharh_kala_dar_in_kharid_ = "ترازو " & noe_trazo.ToString
            End If

            If noe_barcode = 1 Then
                sharh_kala_dar_in_kharid_ = ""
            End If

            Me.text_barcode.Text = ""

            Dim insert_ok As Boolean
            Try
                insert_ok = frosh_insert(payam_box, tarikh_code, kod_ashkhas.ToString, shomareh_factor, "0", "0", "0", _Userm, _User_anbar, _user_darkhast, "", _username_tasvie, kod_anbar.ToString, kod_kala, sharh_kala_dar_in_kharid_, kol_takhfif.ToString, tedad_.ToString, tak_daryaft.ToString, mablagh_takhfif_naghdi.ToString, mablagh_takhfif_chek.ToString, sayer_mafrozat.ToString, arzesh_afzoudeh.ToString, arzesh.ToString, "0", tak_rah.ToString, karmozd.ToString)
            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                Return False
            End Try
            tedad_entekhab = 0

            If insert_ok Then
                play_afzodan_frosh()
                shomareh.Text = takdata_execute_table.tak_Data("select top(1) factor_use_user from  acc_user where id=" & id_user).ToString


                Try
                    factor_insert = True
                    grid_update()

                    If factor_new = False Then
                        sqlTxt = "delete hesab_asnad_auto where bayegani='" & sal_mali & "' and  tarikh_factor ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and shomareh_factor=" & StoredProcedures.num(shomareh_factor) & "  and (noe IN (2, 88)) "
                        takdata_execute_table.sqlExecute(sqlTxt)
                        factor_new = True
                    End If


                Catch ex As Exception
                    payam("مشکل 2001 - فروش", "", 1)
                End Try


                tedad_entekhab = 0
                Return True
            End If

            tedad_entekhab = 0
            Return False

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

        tedad_entekhab = 0
        Return False


    End Function


#End Region


End Class
