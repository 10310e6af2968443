Imports DevExpress.Utils
Imports DevExpress.Xpf.Grid
Imports System.Windows.Input
Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

    Private Sub kala1_SelectedIndexChanged()
        Try
            grid0.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.frosh_ght_kala('" & Replace(Convert.ToString(combokala.value_combo), "'", "''") & "','" & Replace(DirectCast(combo_noe_anbar.SelectedItem, DataRowView)("id").ToString, "'", "''") & "')")

            arzesh.EditValue = DirectCast(grid0.CurrentItem, DataRowView)("pish_farz_frosh_vahed")
            vazn.EditValue = DirectCast(grid0.CurrentItem, DataRowView)("vazn") / DirectCast(grid0.CurrentItem, DataRowView)("tedad")

            ojrat.EditValue = DirectCast(grid0.CurrentItem, DataRowView)("ojrat_ril") / DirectCast(grid0.CurrentItem, DataRowView)("tedad")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ashkhas_SelectedIndexChanged()
        If start Then Return
        Try

            If comboashkhas.value_combo = "0" Then Return
            Dim kod_ashkhas As String = Replace(Convert.ToString(comboashkhas.value_combo), "'", "''")
            TextBox_daraei.Text = takdata_execute_table.tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & kod_ashkhas & "'")
            TextBox_ask.Text = takdata_execute_table.tak_Data("select image_kod from ashkhas where id='" & kod_ashkhas & "'")
            labeladdress.Content = takdata_execute_table.tak_Data("select address from ashkhas where id='" & kod_ashkhas & "'")
            labelmobile.Content = takdata_execute_table.tak_Data("select mobile_1 from ashkhas where id='" & kod_ashkhas & "'")

            Select Case takdata_execute_table.tak_Data("select isnull((select top(1) id from yaddasht where kod='" & kod_ashkhas & "'),0)") > "0"
                Case True : image_yaddasht.Visibility = Windows.Visibility.Visible
                Case Else : image_yaddasht.Visibility = Windows.Visibility.Hidden
            End Select
            name_hesab_daftar = comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        view.AllowEditing = True

        view.NavigationStyle = GridViewNavigationStyle.Cell
        checbox_eslah.Visibility = Windows.Visibility.Hidden
        comboashkhas.add_item = True
        combokala.add_item = True
        If _noe_daraei = 1 Then
            comboashkhas.sql_data_String = "select  name ,id FROM tafzil_hesab  where tepe =71"
            comboashkhas.SelectedIndex = 0
            titl_bala_frosh.Text = " ورود دارائی ها از انبار"
            label_kharidar.Content = "نوع دارائی"

            stac_daryaft1.Visibility = Windows.Visibility.Hidden

        End If

        fild_ghimat_ghabl_takhfif.Visible = False
        fild_darsad_takhfif.Visible = False

        RemoveHandler mazaneh.text_mazaneh_garam.EditValueChanged, New DevExpress.Xpf.Editors.EditValueChangedEventHandler(AddressOf mazaneh_EditValueChanged)
        AddHandler mazaneh.text_mazaneh_garam.EditValueChanged, New DevExpress.Xpf.Editors.EditValueChangedEventHandler(AddressOf mazaneh_EditValueChanged)

        chekbox_tak_vahed.IsChecked = tic_scaner
        RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
        RemoveHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Click, AddressOf sabt_Click
        AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click

        RemoveHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown

        tarikh_persianDatePicker.mah_roz = True

        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Descending

        RemoveHandler comboashkhas.SelectedIndexChanged, AddressOf namayesh_etelaat_ashkhas
        AddHandler comboashkhas.SelectedIndexChanged, AddressOf namayesh_etelaat_ashkhas

        tedad.Mask = "n0"

        view.AllowEditing = True

        view.NavigationStyle = GridViewNavigationStyle.Cell

        If start Then
            start = False
            combo_daryaft.ItemsSource = takdata_execute_table.databasetable("select 'دریافت نقدی توسط صندوق' as name,0 as id  union all SELECT name,id  FROM tafzil_hesab  where tepe =1").DefaultView
            combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView

            ghimat_roz_tala.Text = arzesh_roz_tala.ToString()
            If shomareh_factor_frosh > "" Then
                faktor_moshakhas()
                ashkhas_SelectedIndexChanged()

                Try
                Catch ex As Exception

                End Try

            Else
                If noe_namayesh = 0 Then
                    factorjadid()
                Else
                    akharin_faktor()
                End If
            End If



        End If
        ashkhas_SelectedIndexChanged()


    End Sub

    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown


        If e.Key = Key.[Return] And chekbox_tak_vahed.IsChecked = False And new_record = False Then
            keybd_event(CByte(System.Windows.Forms.Keys.Tab), 0, 0, 0)
            keybd_event(CByte(System.Windows.Forms.Keys.Tab), 0, 2, 0)

        End If


    End Sub

    Private Sub del_record_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.MouseDown
        _delete(0)

    End Sub

    Private Sub checbox_eslah_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Checked, checbox_eslah.Unchecked
        If Not Me.IsInitialized Then Return

        If checbox_eslah.IsChecked = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If

    End Sub

    Private Sub checbox_eslah_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        If chekbox_tak_vahed.IsChecked = True Then
            grid_SelectedItemChanged(Nothing, Nothing)

        End If
        Try
            _eslah = checbox_eslah.IsChecked

            If grid.VisibleRowCount = 0 Then Exit Sub
            If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, DirectCast(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, DirectCast(grid.CurrentItem, DataRowView)("kod_hesabdar")) = False Then
                module_payamha.msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Exit Sub

            End If
        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try


    End Sub

    Private Sub view_CellValueChanged(sender As System.Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        Dim rown As Integer
        If sabt.ischecked = True Then
            payam_msgbox("این فاکتور ثبت شده است . در صورت تغییر بایستی فاکتور از ثبت خارج نمائید")
            Exit Sub
        End If
        If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, DirectCast(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, DirectCast(grid.CurrentItem, DataRowView)("kod_anbardar").ToString) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If

        Try
            If e.RowHandle < 0 Then Return
            __id = DirectCast(e.Row, DataRowView)("id").ToString

            If DirectCast(e.Column, ColumnBase).FieldName = "sharh_kala_dar_in_kharid" Then
                Dim t As String = "update frosh set sharh_kala_dar_in_kharid = N'" & Replace(Convert.ToString(e.Value), "'", "''") & "' where id = " & __id
                ' sqlExecute hides every error, so tak_Data runs it and a failure reaches the Catch.
                takdata_execute_table.tak_Data(t)
                sharh_kala_dar_in_kharid.Text = e.Value
                Exit Sub
            End If

            If other_chang Then
                other_chang = False
                Exit Sub
            End If
            If DirectCast(e.Column, ColumnBase).FieldName = "darsad_takhfif" And e.Value < 100 And sabt.ischecked = False Then
                other_chang = True
                Dim arzesh_kol_takhfif As Double = (DirectCast(grid.CurrentItem, DataRowView)("jam_ghabl_az_takhfif") - (DirectCast(grid.CurrentItem, DataRowView)("jam_ghabl_az_takhfif") * ((CDbl(e.Value.ToString)) / 100)))
                grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_kol_takhfif)
                Dim t As String = "update frosh set darsad_takhfif = N'" & Replace(Convert.ToString(e.Value), "'", "''") & "',arzesh_kol='" & arzesh_kol_takhfif & "' where id = " & __id
                takdata_execute_table.tak_Data(t)
                Exit Sub
            End If


            rown = view.FocusedRowHandle
            If Not DBNull.Value.Equals(e.OldValue) And Not DBNull.Value.Equals(e.Value) Then
                If e.OldValue.ToString <> e.Value.ToString Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    new_value = e.Value.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = DirectCast(e.Column, ColumnBase).FieldName

                End If
            Else
                If Not DBNull.Value.Equals(e.Value) Then
                    _Changing = True
                    old_value = ""
                    new_value = e.Value.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = DirectCast(e.Column, ColumnBase).FieldName

                End If
            End If
        Catch Eix As Exception
            payam_msgbox(Eix.Message)
        End Try

    End Sub
    Private Sub save_chang()
        Dim q As String = "update frosh set [" & Replace(col_chang_name, "]", "]]") & "]='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try
            takdata_execute_table.sqlExecute(q)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)

        End Try
        grid.RefreshRow(row_chang)
    End Sub

    Private Sub grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        If Not Me.IsInitialized Then Return
        If grid.VisibleRowCount = 0 Then Exit Sub
        If grid_javaher.Visibility = Windows.Visibility.Visible Then
            namaysh_javaher()
            Exit Sub
        End If


        If chekbox_tak_vahed.IsChecked = True And checbox_eslah.IsChecked = False Then
            combokala.Text = ""
        Else
            Grid_SelectedI_temChanged = True
            Dim noe_satr As Integer
            Try
                noe_satr = 0
                sabt.ischecked = CBool(DirectCast(grid.CurrentItem, DataRowView)("sabt_hesabdari"))

                combo_noe_anbar.SelectedValue = DirectCast(grid.CurrentItem, DataRowView)("kod_anbar")
                fi.EditValue = DirectCast(grid.CurrentItem, DataRowView)("fi_frosh")

                If old_name <> DirectCast(grid.CurrentItem, DataRowView)("kharidar_name") Then
                    comboashkhas.Text = DirectCast(grid.CurrentItem, DataRowView)("kharidar_name")
                    name_hesab_daftar = comboashkhas.Text
                    kode_hesab_daftar = comboashkhas.value_combo
                End If
                old_name = comboashkhas.Text
                combo_noe_anbar.Text = DirectCast(grid.CurrentItem, DataRowView)("anbar_name")
                If DirectCast(grid.CurrentItem, DataRowView)("arzesh_roz_tala") > 0 Then noe_satr = 1
                If DirectCast(grid.CurrentItem, DataRowView)("arzesh_roz_tala") = 0 And DirectCast(grid.CurrentItem, DataRowView)("tedad") > 0 Then noe_satr = 2
                combokala.Text = DirectCast(grid.CurrentItem, DataRowView)("kala_name").ToString
                shomareh.Text = DirectCast(grid.CurrentItem, DataRowView)("frosh_shomareh_factor").ToString
                tarikh_persianDatePicker.text = DirectCast(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString
                tedad.Text = DirectCast(grid.CurrentItem, DataRowView)("tedad")


                vazn.EditValue = DirectCast(grid.CurrentItem, DataRowView)("vazn")
                ayar.EditValue = DirectCast(grid.CurrentItem, DataRowView)("ayar_tala")
                If noe_ojrat = False And noe_satr = 1 Then
                    ojrat.EditValue = DirectCast(grid.CurrentItem, DataRowView)("ojrat_ril") / DirectCast(grid.CurrentItem, DataRowView)("vazn")
                Else
                    ojrat.EditValue = DirectCast(grid.CurrentItem, DataRowView)("ojrat_ril")

                End If
                ojrat_tala.EditValue = DirectCast(grid.CurrentItem, DataRowView)("ojrat_darsad_tala") * 100
                arzesh.EditValue = DirectCast(grid.CurrentItem, DataRowView)("arzesh_kol")
                If DirectCast(grid.CurrentItem, DataRowView)("noe_frosh") < 3 Then
                    ghimat_roz_tala.EditValue = DirectCast(grid.CurrentItem, DataRowView)("arzesh_roz_tala")
                    mazaneh.ril_tala_roz = CDbl(DirectCast(grid.CurrentItem, DataRowView)("arzesh_roz_tala"))

                End If

                kod_anbar_kart_anbar = DirectCast(grid.CurrentItem, DataRowView)("kod_anbar").ToString
                kod_kala_kod_kart_anbar = DirectCast(grid.CurrentItem, DataRowView)("kod_kala").ToString
                tarikh_kart_anbar = DirectCast(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString

                shomareh_factor_frosh = shomareh.Text
                tarikh_factor_frosh = tarikh_persianDatePicker.text


                Dim noe As Integer = DirectCast(grid.CurrentItem, DataRowView)("noe_frosh")

                If noe = 0 Then list_box_noe.SelectedIndex = 0

                If noe = 2 Then list_box_noe.SelectedIndex = 1
                If noe = 1 Then noe = 0
                If noe = 2 Then noe = 0
                If noe = 9 Then noe = 3
                If noe_hesabdari = 0 And noe = 3 And vazn.EditValue > 0 Then noe = 2
                If InStr(DirectCast(grid.CurrentItem, DataRowView)("kala_name").ToString, "آبشده") > 0 Then
                    Select Case DirectCast(grid.CurrentItem, DataRowView)("frosh_ba_tala").ToString
                        Case "True" : list_box_noe.SelectedIndex = 1
                        Case Else : list_box_noe.SelectedIndex = 0
                    End Select
                    noe = 1
                End If
                grid_noe_tab = noe
                If grid_noe_tab < 4 Then tab_control.SelectedIndex = noe
            Catch ex As Exception
                Grid_SelectedI_temChanged = False
                payam_msgbox(ex.Message)
            End Try

            Grid_SelectedI_temChanged = False
        End If

    End Sub

    Private Sub view_InvalidRowException(sender As System.Object, e As DevExpress.Xpf.Grid.InvalidRowExceptionEventArgs) Handles view.InvalidRowException
        e.ExceptionMode = ExceptionMode.NoAction
    End Sub

    Private Sub view_InitNewRow(sender As System.Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle
    End Sub
End Class
