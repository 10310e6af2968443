Imports System.Data.SqlClient
Imports ObroTo.takdata_execute_table
Imports sharik_sql.back_up_DataBase
Imports System.IO
Imports System.IO.Compression
Imports System.Data
Imports ObroTo.Module_dadeha
Imports ObroTo.DatabaseConnection
Imports ObroTo.StoredProcedures
Imports System.Windows.Input
Imports System.Windows.Media

Imports Intek.PcPosLibrary
Imports TFMCheck


Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl

    Private Sub frosh_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key.ToString >= "D0" And e.Key.ToString <= "D9" Then '0 تا 9
            If (tarikh_persianDatePicker.IsFocused Or shomareh.IsFocused) And Module_dadeha.noe_faaliat >= 5 Then
                combokala.Focus()
            End If
            If input_zod = False Then
                If PreviousKeyPressTime = Nothing Then
                    PreviousKeyPressTime = Now()
                    zaman_ghabl = 0
                End If
                Dim CurrentKeyPressTime As TimeSpan = Now.Subtract(PreviousKeyPressTime)
                Dim millis_current As Integer = CurrentKeyPressTime.Milliseconds
                Dim second_current As Integer = CurrentKeyPressTime.Seconds
                Dim millis_tafazol As Integer = CInt(Math.Min(CurrentKeyPressTime.TotalMilliseconds, Integer.MaxValue))
                If millis_tafazol <= Module_dadeha.modat_sanieh And zaman_ghabl = 1 Then
                    If chekbox_tak_vahed.IsChecked = True Then
                        If text_barcode.IsFocused = False Then
                            text_barcode.Text = Replace(key_old.ToString, "D", "")
                            text_barcode.SelectionStart = 1
                            text_barcode.Focus()
                        End If
                    ElseIf combokala__GotFocus = False Then
                        combokala.Text = Replace(key_old.ToString, "D", "")
                        combokala.SelectionStart = 1
                        combokala.Focus()
                    End If
                    input_zod = True
                End If
                If millis_tafazol <= Module_dadeha.modat_sanieh Then
                    zaman_ghabl = 1
                End If
                PreviousKeyPressTime = Now()
                key_old = e.Key
                Exit Sub
            End If
        End If

        If e.Key = Key.Return Then
            PreviousKeyPressTime = Nothing
            input_zod = False
        End If

        If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
            If e.Key = Key.Left Then faktor_badi() : Exit Sub
            If e.Key = Key.Right Then faktor_ghabli() : Exit Sub
            If e.Key = Key.Home Then avalin_faktor() : Exit Sub
            If e.Key = Key.End Then akharin_faktor() : Exit Sub
            If e.Key = Key.P Then
                old_chap_auto = Module_dadeha.chap_auto
                Module_dadeha.chap_auto = True
                chap_faktor()
                Module_dadeha.chap_auto = old_chap_auto
            End If
        End If
        old_key = e.Key

        If e.Key = Key.LeftCtrl Then
            mLeftCtrlDown = True
        Else
            mLeftCtrlDown = False
        End If

        If e.Key = Key.Insert Then
            factorjadid()
        End If
    End Sub

    Private Sub chekbox_tak_vahed_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then combo_noe_anbar.Focus()
    End Sub

    Private Sub chekbox_tak_vahed_Checked(sender As Object, e As RoutedEventArgs)
        If Me.IsInitialized = False Then Exit Sub
        Module_dadeha.tic_scaner = read_Write_IniFile("frosh", "barcode_active", chekbox_tak_vahed.IsChecked.ToString, True)

        If chekbox_tak_vahed.IsChecked Then
            text_barcode.Visibility = Windows.Visibility.Visible
        Else
            text_barcode.Visibility = Windows.Visibility.Hidden
        End If
        combokala.barkod = chekbox_tak_vahed.IsChecked
        tic_scaner = chekbox_tak_vahed.IsChecked
        tedad_entekhab = 0
        If chekbox_tak_vahed.IsChecked Then
            text_barcode.Focus()
        Else
            combokala.Focus()
        End If
        fild_sharh_kala_dar_in_kharid.Visible = Not chekbox_tak_vahed.IsChecked
    End Sub

    Private Sub chekbox_tak_vahed_Click(sender As Object, e As RoutedEventArgs)
        combokala.Text = ""
    End Sub

    Private Sub frosh_form_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        box_arz.popup1.IsOpen = False
        ClearControls(Me)
        _Content = Nothing
    End Sub

    Private Sub group_tedad_MouseDown(sender As Object, e As MouseButtonEventArgs)
        If tedad.tedad_kol > 0 Then
            tedad.mask = "n0"
        Else
            If tedad.mask = "n3" Then
                tedad.mask = "n0"
            Else
                tedad.mask = "n3"
            End If
            tedad.text = 0
        End If
    End Sub
    Private Sub tedad_GotFocus(sender As Object, e As RoutedEventArgs)
    End Sub
    Private Sub tedad_KeyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Decimal Or e.Key = Key.OemPeriod Then
            tedad.mask = "n3"
            tedad.text = tedad.text & ".0"
        End If
    End Sub


    Private Sub image_imail_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Try
            Dim shomareh_factor As String
            Try
                shomareh_factor = DirectCast(grid.CurrentItem, System.Data.DataRowView)("id").ToString
            Catch ex As Exception
                payam_msgbox("فاکتور مورد نظر را انتخاب کنید")
                Return
            End Try

            If Module_dadeha.user_noe_chap_frosh = 6 Then
                payam_msgbox("نوع چاپ مدل تک کالا سفارشی است ..برای ارسال ایمیل ، نوع چاپ را تغییر دهید")
                Return
            End If

            If Not Directory.Exists(CurDir() & "\" & "بایگانی فاکتور") Then
                Directory.CreateDirectory(CurDir() & "\" & "بایگانی فاکتور")
            End If
            If Not Directory.Exists(CurDir() & "\" & "بایگانی فاکتور" & "\" & comboashkhas.Text) Then
                Directory.CreateDirectory(CurDir() & "\" & "بایگانی فاکتور" & "\" & comboashkhas.Text)
            End If


            Dim name_faile As String = tarikh_persianDatePicker.text & "_" & shomareh.Text & ".jpg"
            name_faile = Replace(name_faile, "/", "_")
            strJPGFile = get_strJPGFile()

            ersal_imail = True
            chap_faktor()
            Send_Email(comboashkhas.value_combo, " فاکتور خرید جناب : " & comboashkhas.Text, "با عرض سلام - فاکتور خرید شما  به پیوست تقدیم میگردد   با تشکر  : " & Module_dadeha.name_sherkat, strJPGFile)
            ersal_imail = False
        Catch ex As Exception
            ersal_imail = False
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub labelmobile_MouseDown(sender As Object, e As MouseButtonEventArgs)
        noe_tel = noe_tel + 1
        If noe_tel > 3 Then noe_tel = 0
        If noe_tel = 0 Then labelmobile.Content = takdata_execute_table.tak_Data("select mobile_1 from ashkhas where id='" & matn_amn_sql(comboashkhas.value_combo) & "'")
        If noe_tel = 1 Then labelmobile.Content = takdata_execute_table.tak_Data("select isnull(mobile_2,'') from ashkhas where id='" & matn_amn_sql(comboashkhas.value_combo) & "'")
        If noe_tel = 2 Then labelmobile.Content = takdata_execute_table.tak_Data("select isnull(tel,'') from ashkhas where id='" & matn_amn_sql(comboashkhas.value_combo) & "'")
        If noe_tel = 3 Then labelmobile.Content = takdata_execute_table.tak_Data("select isnull(fax,'') from ashkhas where id='" & matn_amn_sql(comboashkhas.value_combo) & "'")
    End Sub
    Private Sub button_daryaft_Click(sender As Object, e As RoutedEventArgs) Handles button_daryaft.Click
        If button_daryaft.Content = "برگشت دریافتی" Then 'برگشت دریافت ها
            Try
                If Module_dadeha.noe_user > 2 Then
                    payam_msgbox("دسترسی برای شما تعریف نشده است ")
                    Exit Sub
                End If

                If dasrasi_user.dasrasi_sabt_delete("دریافت", tarikh_persianDatePicker.text, DirectCast(grid.CurrentItem, System.Data.DataRowView)("kod_sandoghdar")) = False Then
                    payam_msgbox("امکان دریافت در این تاریخ برای شما تعریف نشده")
                    Exit Sub
                End If
            Catch ex As Exception
                payam_msgbox("فاکتور مورد نظر را انتخاب کنید")
                Exit Sub
            End Try

            Dim shomareh_ghabz As Integer = tak_data("select isnull(shomareh_ghabz_daryaft,0) from daryaft where  bayegani='" & Module_dadeha.sal_mali & "' and tarikh='" & matn_amn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_amn_sql(shomareh.Text) & "'")
            Dim tarikh_ghabz As String = tak_data("select isnull(tarikh_ghabz_daryaft,'" & matn_amn_sql(tarikh_persianDatePicker.text) & "') from daryaft where  bayegani='" & Module_dadeha.sal_mali & "' and tarikh='" & matn_amn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_amn_sql(shomareh.Text) & "'")
            Module_dadeha.shomareh_factor_daryaft = shomareh_ghabz
            Module_dadeha.tarikh_factor_daryaft = tarikh_ghabz
            Dim ril_daryaft As Double = tak_data("select isnull(sum(ril),0) from daryaft where  bayegani='" & Module_dadeha.sal_mali & "' and tarikh='" & matn_amn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_amn_sql(shomareh.Text) & "'")
            If module_payamha.msgbox_hazf(" آیا مایلید دریافتهای مربوط به این فاکتور به شماره قبض دریافت     " & shomareh_ghabz & " به مبلغ " & Module1.format_number(ril_daryaft) & "  ریال برگشت شود ؟", 4, "برگشت دریافتها") = 6 Then


                For Each dr In databasetable("select id  from daryaft where  bayegani='" & Module_dadeha.sal_mali & "' and tarikh='" & matn_amn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_amn_sql(shomareh.Text) & "'").Select
                    Dim sql As String = "exec dbo.update_asnad_daryaft 3," & dr(0).ToString & ",0"
                    sqlExecute(sql)

                Next

                sqlExecute("delete from daryaft where  bayegani='" & Module_dadeha.sal_mali & "' and tarikh='" & matn_amn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_amn_sql(shomareh.Text) & "'")

                combo_daryaft.IsEnabled = True
                stac_daryaft.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"

                button_daryaft.Content = "دریافت شد"
                payam_msgbox("دریافت ها ی این فاکتور برگشت داده شد")
                update_poz_ril()
                Exit Sub
            Else
                If module_payamha.msgbox_eslah(" آیا مایلید به بخش دریافتها جهت بازدید قبض دریافتی شماره      " & shomareh_ghabz & " مراجعه شود ؟ ", 4, "بخش دریافتها") = 6 Then
                    _Content = Me.Content
                    Dim daryaft As New daryaft_form
                    If dasrasi_user.dasrasi_user_form_loaded(daryaft.Uid) = False Then Exit Sub
                    AddHandler daryaft.image_exit.MouseDown, AddressOf exit_form
                    Me.Content = daryaft
                End If
            End If
        End If

        If button_daryaft.Content = "دریافت شد" Then

            Try

                If mandeh_pardakht_nashodeh.EditValue = 0 Then Exit Sub

                If dasrasi_user.dasrasi_sabt_save("دریافت ها", tarikh_persianDatePicker.text) = False Then
                    payam_msgbox("امکان دریافت در این تاریخ برای شما تعریف نشده")
                    Exit Sub
                End If
            Catch ex As Exception
            End Try

            Dim tarikh, shomareh_factor As String
            Dim cod_sandoghdar As String

            Try
                tarikh = tarikh_persianDatePicker.text
                shomareh_factor = shomareh.Text
                cod_sandoghdar = comboashkhas.value_combo
                Dim mandeh_barayeh_daryaft As Double
                mandeh_barayeh_daryaft = mandeh_pardakht_nashodeh.EditValue
                tedad_ghabz_daryaft = tedad_ghabz_daryaft + 1
                If tedad_ghabz_daryaft = 7 Then
                    shomareh_ghabz_daryaft = ""
                    tedad_ghabz_daryaft = 0
                End If
                Try

                    If shomareh_ghabz_daryaft.ToString = "" Then shomareh_ghabz_daryaft = tak_Data("select isnull(max(shomareh_ghabz_daryaft),0)+1 from daryaft where bayegani='" & Module_dadeha.sal_mali & "'")
                Catch ex As Exception
                    shomareh_ghabz_daryaft = tak_Data("select isnull(max(shomareh_ghabz_daryaft),0)+1 from daryaft where bayegani='" & Module_dadeha.sal_mali & "'")
                End Try
                Dim tarikh_daryaft_kol As String
                tarikh_daryaft_kol = tarikh
                If Not tarikh_daryaft_kol = Module_dadeha.tarikh_roz Then tarikh_daryaft_kol = module_payamha.inputbox_payam("تاریخ دریافت را مشخص کنید", "تاریخ دریافت", tarikh)
                If ok_tarikh(tarikh_daryaft_kol) = False Then
                    module_payamha.payam_msgbox("تاریخ صحیح نمی باشد")
                    Exit Sub
                End If

                Module_dadeha.shomareh_factor_daryaft = shomareh_ghabz_daryaft


                Dim noe As Integer = 0
                Dim tarikh_daryaft As String = ""
                Dim shomareh_factor_hazineh As Integer = 0
                Dim shakhs_daryaft As String = ""
                Dim Bank As String = ""
                Dim sharh As String = ""
                Dim shabaeh_vahed As String = ""
                Dim shomareh_cheke As String = ""
                Dim tarikh_cheke As String = ""
                Dim user As String = ""
                Dim melgh As Double = 0
                Dim sharh_user As String = ""
                Dim check_actions As Boolean

                'کسر بدهی از مشتری
                If combo_daryaft.value_combo = 0 Then
                    noe = 1
                    tarikh_daryaft = tarikh
                    shomareh_factor_hazineh = shomareh_factor
                    shabaeh_vahed = cod_sandoghdar
                    shakhs_daryaft = "* دریافت وجه نقد بابت فاکتور فروش " & shomareh_factor & " تاریخ " & tarikh & " توسط " & Module_dadeha.name_user
                    sharh = ""
                    shomareh_cheke = ""
                    tarikh_cheke = tarikh
                    user = System.Convert.ToString(Module_dadeha.id_user)
                    Try
                        Bank = Microsoft.VisualBasic.Left(Bank, 30)
                        check_actions = StoredProcedures.daryaft_insert(shomareh_ghabz_daryaft, tarikh_daryaft_kol, shabaeh_vahed, noe, tarikh_daryaft, shomareh_factor_hazineh, shakhs_daryaft, 0, mandeh_barayeh_daryaft, melgh, sharh, shomareh_cheke, tarikh_cheke, Bank, user, "", "0")
                    Catch ex As Exception
                        check_actions = False
                    End Try
                    If check_actions = False Then payam_msgbox("ثبت دریافت انجام نشد") : Exit Sub
                    melgh = Nothing
                End If

                'واریز به بانک
                If combo_daryaft.value_combo > 0 Then
                    noe = 2
                    tarikh_daryaft = tarikh
                    shomareh_factor_hazineh = shomareh_factor
                    shabaeh_vahed = cod_sandoghdar
                    shakhs_daryaft = "* واریز وجه فاکتور فروش " & shomareh_factor & " به بانک " & combo_daryaft.Text
                    Bank = combo_daryaft.Text
                    sharh = ""
                    shomareh_cheke = ""
                    tarikh_cheke = tarikh
                    user = combo_daryaft.value_combo


                    Try
                        Bank = Microsoft.VisualBasic.Left(Bank, 30)
                        check_actions = StoredProcedures.daryaft_insert(shomareh_ghabz_daryaft, tarikh_daryaft_kol, shabaeh_vahed, noe, tarikh_daryaft, shomareh_factor_hazineh, shakhs_daryaft, 0, mandeh_barayeh_daryaft, melgh, sharh, shomareh_cheke, tarikh_cheke, Bank, user, "", "0")
                    Catch ex As Exception
                        check_actions = False
                    End Try
                    If check_actions = False Then payam_msgbox("ثبت دریافت انجام نشد") : Exit Sub

                    melgh = Nothing
                End If

                sabt_daryaft(tarikh_daryaft_kol)
                update_poz_ril()
                If chekbox_tak_vahed.IsChecked = True Then
                    text_barcode.Text = ""
                    text_barcode.Focus()
                    combokala.SelectedIndex = -1
                Else
                    If mandeh_pardakht_nashodeh.EditValue > 0 Then
                        text_temp.Focus()
                    ElseIf mandeh_pardakht_nashodeh.EditValue = 0 Then
                        combo_noe_anbar.Focus()
                        Dim tes As Integer = module_payamha.msgbox_3_item("", "چاپ / فاکتور جدید", "فاکتور جدید")
                        If tes = 1 Then
                            chap_faktor()
                            factorjadid()
                        End If
                        If tes = 2 Then factorjadid()
                    End If
                End If
                Dim joz_havaleh_ha_ As Double = tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where bayegani='" & Module_dadeha.sal_mali & "' and  tarikh_frosh ='" & matn_amn_sql(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor ='" & matn_amn_sql(shomareh.Text) & "'  and   noe_frosh in (3,9)  ")
                Dim kol_faktor_az_daryaft_ha_ As Double = tak_Data("select isnull(sum(ril),0) from daryaft where  bayegani='" & Module_dadeha.sal_mali & "' and tarikh='" & matn_amn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_amn_sql(shomareh.Text) & "'")
                Dim noe_ashkhas_ As Integer = tak_Data("SELECT noe  from ashkhas  where id ='" & matn_amn_sql(comboashkhas.value_combo) & "'")
                Dim brush_Notpiad_ As New SolidColorBrush
                brush_Notpiad_.Color = Colors.LightPink
                Dim brush_Ok_ As New SolidColorBrush
                brush_Ok_.Color = Colors.Green
                Dim brush_hazineh_ As New SolidColorBrush
                brush_hazineh_.Color = Colors.Blue
                If (joz_havaleh_ha_ - kol_faktor_az_daryaft_ha_) < 1 Then path_titl.Fill = brush_Ok_ : Exit Sub
                If (joz_havaleh_ha_ - kol_faktor_az_daryaft_ha_) > 1 Then
                    If noe_ashkhas_ = 0 Then path_titl.Fill = brush_Notpiad_ Else path_titl.Fill = brush_hazineh_
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub
    Private Sub sabt_daryaft(_tarikh As String)
        Dim shomareh_factor As String = shomareh.Text
        Try
            Dim sql As String = "update  daryaft  set sabt ='False' where  tarikh_ghabz_daryaft ='" & matn_amn_sql(_tarikh) & "' and   shomareh_ghabz_daryaft = " & shomareh_ghabz_daryaft & ""
            sqlExecute(sql)
            Module_dadeha.update_daryaft_ok = False
            sabt_faktor()
            If Module_dadeha.chap_auto = True Then Exit Sub
            payam("دریافت طی قبض شماره " & shomareh_ghabz_daryaft & "در تاریخ  " & _tarikh & "  ثبت شد", "", 1)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub sabt_ashkhas_MouseDown(sender As Object, e As MouseButtonEventArgs)
        wind_nemoneh_box.Text = "اطلاعات اولیه اشخاص و شرکتها"
    End Sub

    Private Sub ashkhas_grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)
        Try
            comboashkhas.Text = DirectCast(DirectCast(e.Source, DevExpress.Xpf.Grid.GridControl).SelectedItem, System.Data.DataRowView)("name")
            Me.TextBox_daraei.Text = takdata_execute_table.tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & matn_amn_sql(comboashkhas.value_combo) & "'")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lab_hesab_MouseDown(sender As Object, e As MouseButtonEventArgs)
        Dim s As New ashkhas_sayer(comboashkhas.value_combo, comboashkhas.Text)
    End Sub

    Private Sub factor_jadid1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles factor_jadid1.MouseDown
        factorjadid()
    End Sub

    Private Shared Function matn_amn_sql(matn As String) As String
        Return Replace(matn, "'", "''")
    End Function
End Class
