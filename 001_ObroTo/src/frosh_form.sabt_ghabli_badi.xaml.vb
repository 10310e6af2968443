Imports DevExpress.Xpf.Grid
Imports System.Windows.Controls
Imports DevExpress.Data
Imports DevExpress.Xpf.Core
Imports System.Windows
Imports DevExpress.Xpf.Editors
Imports System.Windows.Input
Imports System.Data

Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl

    Private Sub darsad_amani_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles darsad_amani.LostFocus
        If old_text_darsad = darsad_amani.Text Then Exit Sub

        Dim rowhandle As Integer

        rowhandle = view.FocusedRowHandle

        Dim moraf As Integer
        moraf = module_payamha.payam3_box("آيا مايليد کالای انتخاب شده یا تمامی کالاهای فروش رفته دراین فاکتور  به کالای امانی ثبت شود", 4, "ثبت فروش امانی", "کالای انتخاب شده", "کل کالای فروش رفته", "انصراف")

        If moraf = 1 Then
            Dim filde_update As String = "darsad_arzesh_amani"
            Dim value_update As String = Replace(darsad_amani.Text, "'", "''")
            _id = grid.CurrentItem("id").ToString
            Dim queri As String = "update frosh set " & filde_update & "='" & value_update & "' ,frosh_ba_tala='False' where  noe_frosh>1 and " & " id = " & _id

            Try
                takdata_execute_table.tak_Data(queri)
            Catch ex As Exception
                module_payamha.msgbox1(ex.Message, "پیام 17 سیستم", 0)
            End Try

            grid_update()
        End If

        If moraf = 2 Then

            Dim queri As String = "update  frosh  set darsad_arzesh_amani='" & Replace(darsad_amani.Text, "'", "''") & "'  " & " where   not  noe_frosh=8   and  noe_frosh>1 and not noe_frosh =333 and  tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text)

            Try
                takdata_execute_table.tak_Data(queri)
            Catch ex As Exception
                module_payamha.msgbox1(ex.Message, "پیام 17 سیستم", 0)
            End Try

            grid_update()
        End If

        view.MoveFocusedRow(rowhandle)


    End Sub

    Private Sub sabt_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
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
            Exit Sub
        End If
        Try
            Dim Update_query As String = "update  frosh  set sabt_hesabdari ='" & sabt.ischecked & "'" & " where tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    "
            takdata_execute_table.sqlExecute(Update_query)

            If msgbox_sabt = True Then
                module_payamha.payam_msgbox("فاکتور ثبت شد")
            End If
        Catch ex As Exception
            module_payamha.msgbox1(ex.Message, "پیام 17 سیستم", 0)
        End Try


    End Sub

    Private Sub sabt_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Try

            If grid.VisibleRowCount = 0 Then
                Exit Sub
            End If

            If sabt.ischecked = False And mandeh_pardakht_nashodeh.EditValue = 0 Then

                Dim dasrasi_bargasht As Boolean = dasrasi_user.dasrasi_sabt_eslah(Me.Uid, grid.CurrentItem("tarikh_frosh").ToString, grid.CurrentItem("kod_anbardar").ToString)

                If dasrasi_bargasht = False Then

                    module_payamha.payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                    sabt.ischecked = Not sabt.ischecked
                    Exit Sub

                End If


            End If
        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End Try

        Dim dasrasi_bargasht_roz As Boolean = module_ramz.chek_eslah_delete(tarikh_persianDatePicker.text)

        If dasrasi_bargasht_roz = False Then
            module_payamha.payam_msgbox("امکان برگشت ثبت برای روزهای قبل برای شما تعریف نشده")
            sabt.ischecked = Not sabt.ischecked
            Exit Sub

        ElseIf tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If

        Dim Update_query As String
        Dim pyam As String

        If sabt.ischecked = False Then
            pyam = "آيا مايليد این فاکتور از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
        Else
            pyam = "آيا مايليد این فاکتور ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If

        ' Only the user's click asks; the posting done by sabt_Click(Nothing, Nothing) goes on unasked.
        If sender IsNot Nothing AndAlso Not msgbox_hazf(pyam, 4, "پیام سیستم") = 6 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If

        If sabt.ischecked = True Then

            If afzodani = True Then
                save_insert_afzayesh_kahesh_auto()
            End If
            sabt_faktor()
            grid_update()

        ElseIf sabt.ischecked = False Then
            Dim sanad_hesabdari As String

            sanad_hesabdari = "delete hesab_asnad_auto where  bayegani='" & sal_mali & "' and " & _
                                     "  tarikh_factor ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' " & _
                                     " and shomareh_factor = @shomareh and (noe IN (2, 88)) "

            takdata_execute_table.sqlExecute(sanad_hesabdari, New SqlClient.SqlParameter("@shomareh", Convert.ToInt32(shomareh.Text)))
            Update_query = "update  frosh  set sabt_hesabdari ='" & sabt.ischecked & "'" & " where tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    "
            takdata_execute_table.sqlExecute(Update_query)

            grid_update()

        End If


    End Sub
    Private Sub tab_control_SelectionChanging(sender As System.Object, e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs)

        Try

            tab_index = 4

            If noe_hesabdari = 1 Then
                tab_index = 4
            End If

            Dim sub_grid_tab As Integer = tab_index

            If tab_index = 4 Then
                sub_grid_tab = 3
            End If

            If grid.CurrentItem("noe_frosh") <> sub_grid_tab Then
                If checbox_eslah.IsChecked = True Then

                    checbox_eslah.IsChecked = False
                End If

            End If


        Catch ex As Exception
        End Try

    End Sub
    Private Sub arzesh_EditValueChanged(sender As Object, e As EditValueChangedEventArgs)

        If Grid_SelectedI_temChanged = True Then
            Exit Sub
        End If


        Try

            If not_chage = True Then
                Exit Sub
            End If

            Dim tedad_kala As Double
            tedad_kala = tedad.EditValue
            fi.Text = (arzesh.EditValue / tedad_kala).ToString
        Catch ex As Exception

        End Try

    End Sub

    Private Sub fi_EditValueChanging(sender As Object, e As EditValueChangingEventArgs)

        If Grid_SelectedI_temChanged = True Then
            Exit Sub
        End If

        Try
            If noe_hesabdari = 0 Then
                If tab_index = 3 Then
                    Dim tedad_kala As Double
                    Dim gheymat As Double
                    tedad_kala = tedad.EditValue
                    gheymat = Convert.ToDouble(e.NewValue)
                    not_chage = False
                    arzesh.Text = (gheymat * tedad_kala).ToString
                ElseIf tab_index = 4 Then
                    Dim tedad_kala As Double
                    Dim gheymat As Double
                    tedad_kala = tedad.EditValue
                    gheymat = Convert.ToDouble(e.NewValue)
                    not_chage = False
                    arzesh.Text = (gheymat * tedad_kala).ToString
                End If

            End If

            If noe_hesabdari = 1 Then
                Dim tedad_kala As Double
                Dim gheymat As Double
                tedad_kala = tedad.EditValue
                gheymat = Convert.ToDouble(e.NewValue)
                not_chage = False
                arzesh.Text = (gheymat * tedad_kala).ToString
            End If

        Catch ex As Exception

        End Try


    End Sub

    Private Sub tedad_EditValueChanging(sender As Object, e As EditValueChangingEventArgs)

        If Grid_SelectedI_temChanged = True Then
            Exit Sub
        End If

        If start = True Or e.NewValue = "0" Then
            Exit Sub
        End If

        Try
            If tab_index = 4 Then
                mandeh_mojodi.value_dravirix = takdata_execute_table.tak_Data(" select dbo.darsad_frosh_rozaneh('" & Replace(Convert.ToString(combokala.value_combo), "'", "''") & "','" & Replace(Convert.ToString(combo_noe_anbar.SelectedValue), "'", "''") & "','" & sal_mali & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "','" & Convert.ToDouble(e.NewValue) & "',   0)")

                Dim tedad_kala As Double = Convert.ToDouble(e.NewValue)
                not_chage = False
                If tedad_kala > 0 Then
                    arzesh.EditValue = fi.EditValue * tedad_kala

                End If


            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub lookup_kala_PreviewMouseDown()

        _lookup_kala_PreviewMouseDown = True

    End Sub

    Private Sub namayesh_sanad_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        shomareh_factor_frosh = shomareh.Text
        tarikh_factor_frosh = tarikh_persianDatePicker.text
    End Sub
    Private Sub group_grid_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If sabt.ischecked = True Then
            Exit Sub
        End If

        If e.Key = Key.Delete And del_record.IsEnabled = True And grid.CurrentColumn.Name <> "fild_sharh_kala_dar_in_kharid" Then _delete(0)

    End Sub
    Private Sub javaher_namayesh()
        If noe_user > 2 Then
            Exit Sub
        End If
        Try

            Dim kod As String = Replace(Convert.ToString(grid.CurrentItem("full_kod")), "'", "''")

            If noe_hesabdari = 1 Then
                Dim arzesh As Double = takdata_execute_table.tak_Data(" select dbo.fi_vahed_kharid('" & kod & "')")
                module_payamha.msgbox1("ارزش خرید برای هر واحد کالای فوق  " & String.Format("{0:N0}", arzesh) & " ریال است", "پیام سیستم", 0)

                Exit Sub
            End If


            Dim sh As String = takdata_execute_table.tak_Data("select top(1) tarikh+convert(char(1),left(kod_noe_kharid,1)) + convert(char(10),shomareh_factor),kod_noe_kharid   from javaher " & _
                                                                " where bayegani<='" & sal_mali & "'" & _
                                                                " and   kod_javaher ='" & kod & "' order by kod_javaher ,tarikh desc ")


            If sh = "" Then

                Dim arzesh As Double = takdata_execute_table.tak_Data(" select dbo.fi_vahed_kharid('" & kod & "')")
                module_payamha.msgbox1("ارزش خرید برای هر واحد کالای فوق  " & String.Format("{0:N0}", arzesh) & " ریال است", "پیام سیستم", 0)
                Exit Sub

            End If

            Dim sh_factor As String = RTrim(LTrim(Right(sh, Len(sh) - 11)))

            Dim sh_date As String = Left(sh, 10)

            Dim sh_noe_kharid = Right(Left(sh, 11), 1)


            If sh_noe_kharid = "1" Then

                Exit Sub

            ElseIf sh_noe_kharid = "3" Then

                Dim form_eslah As New form_sakht_javaher
                shomareh_factor_sakht_javaher = sh_factor
                tarikh_factor_sakht_javaher = sh_date
                wind_nemoneh_box.Text = "ساخت جواهر"

            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub image__kala_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs)
        javaher_namayesh()
    End Sub
    Private Sub refresh_shomareh()

        tarikh_shomareh_old = ""
        akharin_faktor()

    End Sub
    Private Sub sabt_kol_factor()

        my_Content = Me.Content

        Dim frm As New frosh_sabt_mojadad

        Dim moraf = dasrasi_user.dasrasi_user_form_loaded(frm.Uid)

        If moraf = False Then
            Exit Sub
        End If


        AddHandler frm.image_exit.MouseDown, AddressOf Me.exit_frosh_sabt_mojadad
        Me.Content = frm

    End Sub

    Private Sub grid_KeyDown(sender As Object, e As KeyEventArgs)

        If e.Key = Key.F8 Then

            If noe_user <> 1 Then
                Exit Sub
            End If

            my_Content = Me.Content

            Dim frm As New frosh_del_form
            Dim dasrasi = dasrasi_user.dasrasi_user_form_loaded(frm.Uid)

            If dasrasi = False Then
                Exit Sub
            End If

            AddHandler frm.image_exit.MouseDown, AddressOf Me.exit_frosh_del
            Me.Content = frm

        End If
    End Sub

    Private Sub frosh_hazf_eslah_shodehha()
        Me.Content = my_Content

        Dim count As Double = takdata_execute_table.tak_Data(" select count(*) from dbo.view_frosh_del")

        Dim moraf As Integer

        If count > 0 Then
            moraf = module_payamha.msgbox_hazf("آيا مايليد اطلاعات مربوط به فروش های پاک و اصلاح شده حذف شود ", 4, "حذف رکوردهای پاک و اصلاح شده فروش")
            If moraf = 6 Then
                takdata_execute_table.sqlExecute("delete frosh_del")
            End If

        End If

    End Sub

    Private Sub frosh_sabt_mojadad_exit()
        Me.Content = my_Content
        grid_update()
    End Sub

    Private Sub faktor_moshakhas()

        fild_id.SortOrder = ColumnSortOrder.Ascending
        tab_control_1.SelectedIndex = 0

        tarikh_persianDatePicker.text = tarikh_factor_frosh
        shomareh.Text = shomareh_factor_frosh
        namayesh_factor()

    End Sub
    Private Sub faktor_ghabli()

        fild_id.SortOrder = ColumnSortOrder.Ascending

        Dim dt_max As DataTable = takdata_execute_table.databasetable("select top(1) frosh_shomareh_factor,tarikh_frosh  from frosh " & _
                                                                          " where bayegani ='" & sal_mali & "' " & _
                                                                          " and  not noe_frosh in(7,8,333)   and not isnull(noe_ashkhas,0) =71 " & _
                                                                          " and tarikh_frosh+format(frosh_shomareh_factor,'000000000') < ( '" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'+format(convert(int,'" & Replace(shomareh.Text, "'", "''") & "'),'000000000') )  order by tarikh_frosh desc ,frosh_shomareh_factor desc ")

        If dt_max.Rows.Count = 0 Then
            avalin_faktor()
        Else
            tarikh_persianDatePicker.text = dt_max.Rows(0).Item(1)
            shomareh.Text = dt_max.Rows(0).Item(0)
            namayesh_factor()
        End If

    End Sub
    Private Sub faktor_badi()

        fild_id.SortOrder = ColumnSortOrder.Ascending
        Dim sh As String = shomareh.Text

        Dim dt_max As DataTable = takdata_execute_table.databasetable("select top(1) frosh_shomareh_factor,tarikh_frosh  from frosh " & _
                                                                          " where bayegani ='" & sal_mali & "' " & _
                                                                          " and  not noe_frosh in(7,8,333)  and not isnull(noe_ashkhas,0) =71 " & _
                                                                          " and tarikh_frosh+format(frosh_shomareh_factor,'000000000') > ( '" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'+format(convert(int,'" & Replace(shomareh.Text, "'", "''") & "'),'000000000') )  order by tarikh_frosh  ,frosh_shomareh_factor ")

        If dt_max.Rows.Count = 0 Then
            akharin_faktor()
        Else
            tarikh_persianDatePicker.text = dt_max.Rows(0).Item(1)
            shomareh.Text = dt_max.Rows(0).Item(0)
            namayesh_factor()
        End If

    End Sub
    Private Sub avalin_faktor()

        Dim dt_max As DataTable = takdata_execute_table.databasetable("select top(1) frosh_shomareh_factor,tarikh_frosh  from frosh " & _
                                                                          " where bayegani ='" & sal_mali & "' " & _
                                                                          " and  not noe_frosh in(7,8,333)   and not isnull(noe_ashkhas,0) =71  " & _
                                                                          "  order by tarikh_frosh  ,frosh_shomareh_factor ")

        If dt_max.Rows.Count = 0 Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
            namayesh_factor()
        Else
            tarikh_persianDatePicker.text = dt_max.Rows(0).Item(1)
            shomareh.Text = dt_max.Rows(0).Item(0)
            namayesh_factor()
        End If

    End Sub

    Private Sub akharin_faktor()

        Dim dt_max As DataTable = takdata_execute_table.databasetable("select top(1) frosh_shomareh_factor,tarikh_frosh  from frosh " & _
                                                                          " where bayegani ='" & sal_mali & "' " & _
                                                                          " and  not noe_frosh in(7,8,333) " & _
                                                                          " and not isnull(noe_ashkhas,0) =71  " & _
                                                                          "  order by tarikh_frosh desc ,frosh_shomareh_factor desc ")

        If dt_max.Rows.Count = 0 Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
            namayesh_factor()
        Else
            tarikh_persianDatePicker.text = dt_max.Rows(0).Item(1)
            shomareh.Text = dt_max.Rows(0).Item(0)
            namayesh_factor()
        End If

    End Sub

End Class
