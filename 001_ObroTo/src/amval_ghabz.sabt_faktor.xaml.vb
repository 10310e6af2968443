Imports System.Data.SqlClient
Imports Welrarel_SQL.TakdataDataContext
Imports System.Linq
Imports System.Windows
Imports System.Windows.Controls
Imports System.Xml.Linq
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.LayoutControl

Imports System.Media
Imports DevExpress.Xpf.PivotGrid
Imports DevExpress.Xpf.NavBar
Imports DevExpress.Xpf.Core.Serialization
Imports System.Windows.Input
Imports System.Runtime.InteropServices

Partial Public Class amval_ghabz
    Inherits System.Windows.Controls.UserControl


    Private Sub _delete_kol_factor()

        If grid.CurrentItem Is Nothing Then
            Exit Sub
        End If
        If dasrasi_user.dasrasi_sabt_delete(Me.Uid, grid.CurrentItem("tarikh_frosh"), num(grid.CurrentItem("kod_hesabdar").ToString)) = False Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If


        If sabt.ischecked = True Then
            payam_msgbox("فاکتور ثبت شده است . برای حذف بایستی ابتدا فاکتور را ثبت خارج نمائید و سپس حذف کنید.")
            Exit Sub
        End If

        Dim tedad As Integer


        tedad = tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" + tarikh_persianDatePicker.text + "' and shomareh_frosh ='" + shomareh.Text.Replace("'", "''") + "'")
        Dim tedad_da As Integer
        Dim msg_da, msg2_da As String
        If tedad > 0 Then
            msg_da = tak_Data("select 'طی قبض شماره '+convert(char(10),shomareh_ghabz_daryaft ) +' تاریخ '+ tarikh_ghabz_daryaft +' دریافتی ثبت شده است . ابتدا دریافتی حذف شود . سپس اقدام به حذف یا اصلاح گردد.'  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" + tarikh_persianDatePicker.text + "' and shomareh_frosh ='" + shomareh.Text.Replace("'", "''") + "'")
            payam_msgbox(msg_da)
            shomareh_factor_daryaft = tak_Data("select shomareh_ghabz_daryaft  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" + tarikh_persianDatePicker.text + "' and shomareh_frosh ='" + shomareh.Text.Replace("'", "''") + "'")
            tarikh_factor_daryaft = tak_Data("select tarikh_ghabz_daryaft  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" + tarikh_persianDatePicker.text + "' and shomareh_frosh ='" + shomareh.Text.Replace("'", "''") + "'")

            Exit Sub
        End If

        If msgbox_hazf("آيا مايليد این  فاکتور حذف شود", 4, "حذف کل فاکتور") = 6 Then

            Try
                Dim sql_update As String

                sql_update = "delete  frosh  where tarikh_frosh ='" + tarikh_persianDatePicker.text + "' and  frosh_shomareh_factor  = " + Convert.ToInt32(shomareh.Text).ToString +
                "   and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    "
                sqlExecute(sql_update)

                grid_update()


            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
            faktor_badi()
        End If
    End Sub

    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        play_badi()
        CType(e.Source, Image).Effect = Nothing

        If (CType(e.Source, Image).Name.ToString = "factor_jadid" Or CType(e.Source, Image).Name.ToString = "namayesh_sanad" Or CType(e.Source, Image).Name.ToString = "namayesh_daftar" Or CType(e.Source, Image).Name.ToString = "namayesh_motalebat" Or CType(e.Source, Image).Name.ToString = "namayesh_motalebat_tala" Or CType(e.Source, Image).Name.ToString = "image_exit") And sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)

        End If

        If CType(e.Source, Image).Name.ToString = "ghbli" Then
            faktor_ghabli()
        End If

        If CType(e.Source, Image).Name.ToString = "badi" Then
            faktor_badi()
        End If

        If CType(e.Source, Image).Name.ToString = "factor_jadid" Then
            factorjadid()
        End If

        If CType(e.Source, Image).Name.ToString = "avalin_factor" Then
            avalin_faktor()
        End If
        If CType(e.Source, Image).Name.ToString = "akharin_factor" Then
            akharin_faktor()
        End If
        If CType(e.Source, Image).Name.ToString = "delete_factor" Then
            _delete_kol_factor()
        End If
        If CType(e.Source, Image).Name.ToString = "bargasht_frosh" Then
            bargashtfrosh()
        End If
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown


        Call printgrid(grid, Me.Uid, " فاکتور فروش شماره  " + shomareh.Text + " تاریخ " + tarikh_persianDatePicker.text + "   :خریدار " + comboashkhas.Text)

    End Sub
    Private Sub bargashtfrosh()


    End Sub

    Private Sub combo_noe_anbar_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles combo_noe_anbar.PreviewKeyDown
        If e.Key = Key.Enter And Not new_record Then
            sharh_kala_dar_in_kharid.Focus()
        End If
    End Sub


    Private Sub afzodan_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.Click
        If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
            Call msgbox1("تاریخ فوق در محدوده سال مالی  " + shoroe_sal + " تا " + payan_sal + "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If

        save_insert()
        If chekbox_tak_vahed.IsChecked Then
            grid.Focus()
        Else
            sharh_kala_dar_in_kharid.Focus()
        End If

    End Sub

    Private Sub col_error_value(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)

        If Convert.ToDouble(e.Value, e.Culture) <= 0 OrElse Convert.ToDouble(e.Value, e.Culture) > 999000000000 Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If

    End Sub
    Private Sub col_error_darsad_sood(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)

        If Convert.ToDouble(e.Value, e.Culture) > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If

    End Sub

    Private Sub Image_MouseDown_2(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
    End Sub

    Private Sub GroupFrame_PreviewKeyDown_1(sender As Object, e As System.Windows.Input.KeyEventArgs)

        If chekbox_tak_vahed.IsChecked = True And e.Key = Key.Enter Then

            keybd_event(System.Windows.Forms.Keys.Tab, 0, 0, 0)
            keybd_event(System.Windows.Forms.Keys.Tab, 0, 2, 0)

        ElseIf chekbox_tak_vahed.IsChecked = False And (e.Key = Key.Enter And new_record = False) Then
            keybd_event(System.Windows.Forms.Keys.Tab, 0, 0, 0)
            keybd_event(System.Windows.Forms.Keys.Tab, 0, 2, 0)
        End If
    End Sub

    Private Sub darsad_amani_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles darsad_amani.GotFocus
        old_text_darsad = darsad_amani.Text

    End Sub

    Private Sub darsad_amani_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles darsad_amani.LostFocus
        Dim row_handel As Integer
        row_handel = view.FocusedRowHandle


        other_chang = True
        Dim y As Integer
        y = payam3_box("آيا مايليد کالای انتخاب شده یا تمامی کالاهای فروش رفته دراین فاکتور  به کالای امانی ثبت شود", 4, "ثبت فروش امانی", "کالای انتخاب شده", "کل کالای فروش رفته", "انصراف")

        If y = 1 Then
            col_chang_name = "darsad_arzesh_amani"
            new_value = darsad_amani.Text

            _id = grid.CurrentItem("id").ToString
            __id = _id
            Dim sql As String
            sql = "update frosh set " + col_chang_name + "='" + darsad_amani.Text.Replace("'", "''") + "' ,frosh_ba_tala='False' where  noe_frosh>1 and  id = " + _id

            Try
                sqlExecute(sql)
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
            grid_update()
        End If


        If y = 2 Then

            Try
                sqlExecute("update  frosh  set darsad_arzesh_amani='" + darsad_amani.Text.Replace("'", "''") + "'   where     noe_frosh<>8   and  noe_frosh>1  and  tarikh_frosh ='" + tarikh_persianDatePicker.text + "' and  frosh_shomareh_factor  = " + Convert.ToInt32(shomareh.Text).ToString)
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
            grid_update()
        End If
        view.MoveFocusedRow(row_handel)
    End Sub
    Private Sub sabt_Checked(sender As Object, e As System.Windows.RoutedEventArgs)

        vrod_etelaat.IsHitTestVisible = Not sabt.ischecked
        checbox_eslah.IsEnabled = Not sabt.ischecked
        del_record.IsEnabled = Not sabt.ischecked
        darsad_amani.IsEnabled = Not sabt.ischecked
        If sabt.ischecked = True Then
            ghofl.Visibility = Windows.Visibility.Visible
        Else
            ghofl.Visibility = Windows.Visibility.Collapsed
        End If

    End Sub

    Public Sub sabt_faktor()

        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then
        Else

            Try

                sqlExecute("update  frosh  set sabt_hesabdari ='" + sabt.ischecked.ToString + "' where tarikh_frosh ='" + tarikh_persianDatePicker.text + "' and  frosh_shomareh_factor  = " + Convert.ToInt32(shomareh.Text).ToString +
                            "  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    ")
                If msgbox_sabt = True Then
                    payam_msgbox("فاکتور ثبت شد")
                End If

            Catch ex As Exception

                msgbox1(ex.Message, "پیام 17 سیستم", 0)
            End Try
        End If


    End Sub

    Private Sub sabt_Click(sender As Object, e As System.Windows.RoutedEventArgs)


        Try
            If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, grid.CurrentItem("tarikh_frosh").ToString, grid.CurrentItem("kod_anbardar").ToString) = False Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If

        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End Try
        If chek_eslah_delete(tarikh_persianDatePicker.text) = False Then
            payam_msgbox("امکان برگشت ثبت برای روزهای قبل برای شما تعریف نشده")
            sabt.ischecked = Not sabt.ischecked
            Exit Sub

        End If

        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If

        Dim sql, y As String
        If sabt.ischecked = False Then
            y = "آيا مايليد این فاکتور از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
        Else
            y = "آيا مايليد این فاکتور ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If
        ' Only the user's click asks; posting or unposting started by code
        ' (sabt_Click(Nothing, Nothing)) goes on unasked.
        If sender IsNot Nothing AndAlso Not msgbox_hazf(y, 4, "پیام سیستم") = 6 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If
        If sabt.ischecked = True Then
            If afzodani = True Then
                save_insert_afzayesh_kahesh_auto()
            End If

            sabt_faktor()

            grid_update()
        Else

            If sabt.ischecked = False Then

                sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "' and   tarikh_factor ='" + tarikh_persianDatePicker.text + "'  and shomareh_factor=" + Convert.ToInt32(shomareh.Text).ToString + "  and (noe IN (2, 88)) ")
                sql = "update  frosh  set sabt_hesabdari ='" + sabt.ischecked.ToString + "' where tarikh_frosh ='" + tarikh_persianDatePicker.text + "' and  frosh_shomareh_factor  = " + Convert.ToInt32(shomareh.Text).ToString +
                                "  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    "

                sqlExecute(sql)

            End If
            grid_update()
        End If
    End Sub

    Private Sub tab_control_SelectionChanging(sender As Object, e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs)
        Try
            tab_index = 4
            If noe_hesabdari = 1 Then
                tab_index = 4
            End If


            If tab_index = 4 Then
            End If

            Dim x As Integer
            x = tab_index
            If tab_index = 4 Then
                x = 3
            End If
            If grid.CurrentItem("noe_frosh") <> x Then
                If checbox_eslah.IsChecked = True Then
                    checbox_eslah.IsChecked = False
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub arzesh_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles arzesh.EditValueChanged
        Dim tedadd As Double
        If Grid_SelectedI_temChanged = True Then
            Exit Sub
        End If
        Try


            If not_chage = True Then
                Exit Sub
            End If
            If tab_index = 4 Then

                tedadd = CDbl(tedad.EditValue)
                fi.Text = (arzesh.EditValue / tedadd).ToString
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub fi_EditValueChanging(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles fi.EditValueChanging

        If Grid_SelectedI_temChanged = True Then
            Exit Sub
        End If
        Try
            If noe_hesabdari = 0 Then
                If tab_index = 3 Then
                    Dim tedadd, meghdar_jadid As Double
                    tedadd = CDbl(tedad.EditValue)
                    meghdar_jadid = Convert.ToDouble(e.NewValue)
                    not_chage = False
                    arzesh.Text = (meghdar_jadid * tedadd).ToString
                End If
                If tab_index = 4 Then
                    Dim tedadd, meghdar_jadid As Double
                    tedadd = CDbl(tedad.EditValue)
                    meghdar_jadid = Convert.ToDouble(e.NewValue)
                    not_chage = False
                    arzesh.Text = (meghdar_jadid * tedadd).ToString
                End If
            End If
            If noe_hesabdari = 1 Then
                Dim tedadd, meghdar_jadid As Double
                tedadd = CDbl(tedad.EditValue)
                meghdar_jadid = Convert.ToDouble(e.NewValue)
                not_chage = False
                arzesh.Text = (meghdar_jadid * tedadd).ToString
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tedad_EditValueChanging(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles tedad.EditValueChanging
        If Grid_SelectedI_temChanged = True Then
            Exit Sub
        End If
        If start = True Or e.NewValue = "0" Then : Exit Sub : End If
        Try

            If tab_index = 4 Then
                mandeh_mojodi.value_dravirix = CDbl(tak_Data(" select dbo.darsad_frosh_rozaneh('" + combokala.value_combo + "','" & combo_noe_anbar.SelectedValue & "','" & sal_mali & "','" & tarikh_persianDatePicker.text & "','" & Convert.ToDouble(e.NewValue) & "',   0)"))

                Dim meghdar_jadid As Double
                meghdar_jadid = Convert.ToDouble(e.NewValue)
                not_chage = False



                If meghdar_jadid > 0 Then
                    arzesh.EditValue = fi.EditValue * meghdar_jadid
                End If
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub lookup_kala_PreviewMouseDown()
        _lookup_kala_PreviewMouseDown = True
    End Sub
End Class
