Imports ObroTo.module_dataclass
Imports ObroTo.module_dadeha
Imports ObroTo.takdata_execute_table
Imports ObroTo.module_terazo
Imports ObroTo.module_payamha
Imports ObroTo.Module1

Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Partial Public Class amval_ghabz
    Inherits System.Windows.Controls.UserControl

    Private Sub comboashkhas_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles comboashkhas.PreviewKeyDown

        If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then
            Dim a As New ashkhas_new(" این نام { " & comboashkhas.Text & " } قبلا تعریف نشده است ", comboashkhas.Text)
            comboashkhas.Text = module_dadeha.name_hesab_daftar
        End If
        If e.Key = Key.Return Then
            If comboashkhas.value_combo = "0" Or grid.VisibleRowCount = 0 Then Exit Sub

            Try
                If comboashkhas.value_combo <> CType(grid.CurrentItem, DataRowView)("kod_kharidar") And sabt.ischecked = False Then
                    Dim r As Boolean = module_payamha.msgbox_eslah(" آیا مایلید نام خریدار  از   " & CType(grid.CurrentItem, DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", 4, "تغییر نام خریدار") = MessageBoxResult.Yes
                    If r = True Then

                        Dim sh As Integer = takdata_execute_table.tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
                        If sh > 0 Then
                            module_payamha.payam_msgbox("از این مشتری  وجه دریافت شده است , برای تغییر نام بایستی  ابتدا  وجوه  دریافتی  برگشت شود")
                            comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("kharidar_name")
                            Exit Sub
                        End If
                        Dim sql5 = "update frosh set kod_kharidar ='" & comboashkhas.value_combo & "' where tarikh_frosh ='" & tarikh_persianDatePicker.text & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and  not noe_frosh in(7,8) and isnull(noe_ashkhas,0) =71    "
                        takdata_execute_table.sqlExecute(sql5)
                        module_payamha.payam_msgbox("  نام خریدار  از   " & CType(grid.CurrentItem, DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
                        grid_update()

                    Else
                        comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("kharidar_name")
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                module_payamha.payam_msgbox(ex.Message)
            End Try

        End If

    End Sub

    Private Sub combokala_ProcessNewValue()

        If chekbox_tak_vahed.IsChecked = False Then tedad.Text = 0
        mandeh_mojodi.value_dravirix = takdata_execute_table.tak_Data(" select dbo.darsad_frosh_rozaneh('" & combokala.value_combo & "','" & combo_noe_anbar.SelectedValue & "','" & sal_mali & "','" & tarikh_persianDatePicker.text & "',   0, 0)")

    End Sub
    Private Sub combokala_PreviewGotKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles combokala.PreviewGotKeyboardFocus
        taein_nerkh = False

    End Sub
    Private Sub combokala_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combokala.PreviewKeyDown
        If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then
            Dim a As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
            combokala.Text = module_dadeha.public_name_kala
        End If

    End Sub

    Private Sub image_exit_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        Try

            Dim sabt1 As Boolean = takdata_execute_table.tak_Data("select sabt_hesabdari  from frosh where id in(select max(id) from frosh)")
            If sabt1 = "true" Then

                akharin_faktor()
                If sabt.ischecked = False Then
                    sabt.ischecked = True
                    sabt_Click(Nothing, Nothing)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub tab_control_1_SelectionChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control_1.SelectionChanging

        If Me.IsInitialized = True Then

        Else
            Exit Sub
        End If

        Try

            If shomareh.Text = "" Or tarikh_persianDatePicker.text = "" Then Exit Sub
            If e.NewSelectedIndex = 0 Then dayaft_shodeh()
            If e.NewSelectedIndex = 1 Then
                ff2 = New frosh_kala With {.kod_ashkhas = comboashkhas.value_combo, .kod_kala = combokala.value_combo, .tarikh = tarikh_persianDatePicker.text}
                AddHandler ff2.grid.MouseDoubleClick, AddressOf taein_nerkh_entekhabi
                AddHandler ff2.stack_nerkh_ha.MouseDown, AddressOf namayesh_faktor_entekhabi
                tab_2.Content = ff2
            End If
            If e.NewSelectedIndex = 2 Then
                If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                    module_payamha.msgbox1("صورت حساب مربوط به مشتریان متفرقه نمی باشد", "", 0)
                    tab_control_1.SelectedIndex = 0
                    Exit Sub
                End If
                Dim sorat1 As New frosh_sorat_hesab()


                sorat1.kod_ashkhas = comboashkhas.value_combo
                tab_3.Content = sorat1
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub taein_nerkh_kala()


        fi.Text = ff2.nerkh_kala

    End Sub
    Private Sub fakor_entekhab()

        faktor_moshakhas()

    End Sub
    Private Sub amval_ghabz_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
            If e.Key = Key.Left Then faktor_badi() : Exit Sub
            If e.Key = Key.Right Then faktor_ghabli() : Exit Sub
            If e.Key = Key.Home Then avalin_faktor() : Exit Sub
            If e.Key = Key.End Then akharin_faktor() : Exit Sub
        End If
        old_key = e.Key

        If e.Key = Key.LeftCtrl Then mLeftCtrlDown = True Else mLeftCtrlDown = False


        If e.Key = Key.Insert Then
            factorjadid()
        Else

            If grid.Focusable = True Then
                Dim t As Integer = 0
            End If

            If sabt.ischecked Or chekbox_tak_vahed.IsChecked = Not True Then Exit Sub

            Dim key_pressed As String = mScanKeyConverter.ConvertToString(e.Key)


            If e.Key.ToString = "Return" Or e.Key.ToString = "Tab" Or e.Key = Key.OemQuestion Then
                Console.WriteLine(_text)
                If text_add_ok(ToEnglishNumber(_text)) And _text > "" Then
                    combokala.Focus()
                    e.Handled = True
                    combokala.Text = takdata_execute_table.tak_Data("select name from kala where full_kod='" & matn_sql(_text) & "' or barcode ='" & matn_sql(_text) & "'")
                    Dim nerkh_jadid As Double = takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" & combokala.value_combo & "')")
                    taein_nerkh = True
                    tedad.EditValue = tedad_barkod_khan.EditValue
                    fi.EditValue = nerkh_jadid
                    save_insert()
                    combokala.Text = ""
                    combokala.Focus()
                End If
                _text = ""
            Else
                _text &= key_pressed
            End If

        End If


    End Sub

    Private Sub chekbox_tak_vahed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles chekbox_tak_vahed.KeyDown

        If e.Key = Key.Return Then
            combo_noe_anbar.Focus()
        End If

    End Sub

    Private Sub chekbox_tak_vahed_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles chekbox_tak_vahed.Unchecked, chekbox_tak_vahed.Checked
        If Me.IsInitialized = True Then
        Else
            Exit Sub
        End If
        Try

            tedad_barkod_khan.Visibility = IIf(chekbox_tak_vahed.IsChecked = Not True, Visibility.Collapsed, Visibility.Visible)
            tedad_barkod_khan.Text = 1
            grid.Focus()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub chekbox_tak_vahed_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles chekbox_tak_vahed.Click
        combokala.Text = ""

    End Sub
    Private Sub tedad_barkod_khan_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles tedad_barkod_khan.EditValueChanging
        If Len(e.OldValue) - Len(e.NewValue) > 2 Then
            tedad_barkod_khan.Text = e.OldValue
        End If
    End Sub
    Private Sub tedad_barkod_khan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tedad_barkod_khan.KeyDown
        If e.Key = Key.Return Then
            grid.Focus()


        End If


    End Sub
    Private Sub amval_ghabz_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        ClearControls(Me)
        Me._Content = Nothing
        ff2 = Nothing


    End Sub

    Private Sub group_tedad_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles group_tedad.MouseDown
        If tedad.Mask = "n3" Then tedad.Mask = "n0" Else tedad.Mask = "n3"
        tedad.Text = 0
    End Sub
    Private Sub tedad_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles tedad.GotFocus
        Try
            If taein_nerkh = False Or chekbox_tak_vahed.IsChecked = False Then
                taein_nerkh = True

                Dim nerkh_jadid As Double = takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" & combokala.value_combo & "')")
                label_vahed.Content = takdata_execute_table.tak_Data("SELECT dbo.vahed_meghdari.name FROM  dbo.kala LEFT OUTER JOIN dbo.vahed_meghdari ON dbo.kala.vahed_meghdari = dbo.vahed_meghdari.id WHERE (dbo.kala.full_kod = '" & combokala.value_combo & "')")
                fi.EditValue = nerkh_jadid
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub tedad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tedad.KeyDown
        If e.Key = Key.Decimal Or e.Key = Key.OemPeriod Then : tedad.Mask = "n3" : tedad.Text &= ".0" : End If
    End Sub
    Private Sub labelmobile_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles labelmobile.MouseDown
        noe_tel += 1
        If noe_tel > 3 Then noe_tel = 0
        If noe_tel = 0 Then Me.labelmobile.Content = takdata_execute_table.tak_Data("select mobile_1 from ashkhas where id='" & comboashkhas.value_combo & "'")
        If noe_tel = 1 Then Me.labelmobile.Content = takdata_execute_table.tak_Data("select isnull(mobile_2,'') from ashkhas where id='" & comboashkhas.value_combo & "'")
        If noe_tel = 2 Then Me.labelmobile.Content = takdata_execute_table.tak_Data("select isnull(tel,'') from ashkhas where id='" & comboashkhas.value_combo & "'")
        If noe_tel = 3 Then Me.labelmobile.Content = takdata_execute_table.tak_Data("select isnull(fax,'') from ashkhas where id='" & comboashkhas.value_combo & "'")
    End Sub

    Private Sub dayaft_shodeh()
        Dim t As Integer
        t = takdata_execute_table.tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
        If t > 0 Then
            stac_daryaft1.ToolTip = "تمام وجه یا قسمتی از وجه این فاکتور قبلا دریافت شده "
            combo_daryaft.IsEnabled = False
            button_daryaft.Content = "برگشت دریافتی"
        Else
            combo_daryaft.IsEnabled = True
            stac_daryaft1.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
            button_daryaft.Content = "دریافت شد"
        End If

    End Sub
    Private Sub sabt_ashkhas_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles sabt_ashkhas.MouseDown
        wind_nemoneh_box.Text = "اطلاعات اولیه اشخاص و شرکتها"
    End Sub
    Private Sub ashkhas_grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)

        Try

            comboashkhas.Text = CType(CType(e.Source, DevExpress.Xpf.Grid.GridControl).SelectedItem, DataRowView)("name")
            TextBox_daraei.Text = takdata_execute_table.tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & comboashkhas.value_combo & "'")

        Catch ex As Exception

        End Try

    End Sub
    Private Sub label_kharidar_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles label_kharidar.MouseDown
        Dim a As New ashkhas_sayer(comboashkhas.value_combo, comboashkhas.Text)

    End Sub

    Private Sub factor_jadid1_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles factor_jadid1.MouseDown
        factorjadid()
    End Sub
    Private Sub factor_tasvieh_nashodeh_unload()
        akharin_faktor()
    End Sub
    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "tedad" Or e.Column.FieldName = "vazn" Then e.DisplayText = format_number_ril(e.Value)
    End Sub
    Private Sub label_sharh_frosh_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles label_sharh_frosh.MouseDown
        is_sharh_faktor = Not is_sharh_faktor
        If is_sharh_faktor = False Then
            label_sharh_frosh.Content = "شرح فروش"
        Else
            label_sharh_frosh.Content = "شرح فاکتور"
        End If

    End Sub
    Private Sub sharh_kala_dar_in_kharid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles sharh_kala_dar_in_kharid.KeyDown

        Try


            If e.Key = Key.Return And grid.VisibleRowCount > 0 Then

                Dim sql5, tarikh, shomareh As String
                tarikh = tarikh_persianDatePicker.text
                shomareh = Me.shomareh.Text

                If (is_sharh_faktor = True And sharh_kala_dar_in_kharid.Text <> CType(grid.CurrentItem, DataRowView)("sharh_kala_dar_in_kharid")) Then

                    Dim r As Boolean = module_payamha.msgbox_eslah("آيا مايليد این شرح در کل فاکتور ثبت شود ؟ ", 4, "تغییرات شرح فاکتور فروش") = MessageBoxResult.Yes
                    If r = True Then
                        sql5 = "update frosh set sharh_kala_dar_in_kharid =N'" & matn_sql(Mid(sharh_kala_dar_in_kharid.Text, 1, 70)) & "' where ( tarikh_frosh ='" & matn_sql(tarikh) & "' and frosh_shomareh_factor ='" & matn_sql(shomareh) & "')"
                        takdata_execute_table.sqlExecute(sql5)
                        grid_update()

                    End If

                ElseIf ((is_sharh_faktor = False And sabt.ischecked = True) And sharh_kala_dar_in_kharid.Text <> CType(grid.CurrentItem, DataRowView)("sharh_kala_dar_in_kharid")) Then
                    Dim r As Boolean = module_payamha.msgbox_eslah("آيا مايليد شرح این کالا تغییر داده شود ؟ ", 4, "تغییرات شرح  فروش") = MessageBoxResult.Yes
                    If r = True Then
                        sql5 = "update frosh set sharh_kala_dar_in_kharid =N'" & matn_sql(Mid(sharh_kala_dar_in_kharid.Text, 1, 70)) & "' where  id='" & CType(grid.CurrentItem, DataRowView)("id") & "'"
                        takdata_execute_table.sqlExecute(sql5)
                    End If
                End If

            End If
        Catch ex As Exception
            module_payamha.payam_msgbox(ex.Message)
        End Try

    End Sub
    Private Sub image_takhfif_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles image_takhfif.MouseDown
        Me.fild_ghimat_ghabl_takhfif.Visible = Not Me.fild_ghimat_ghabl_takhfif.Visible
        Me.fild_darsad_takhfif.Visible = Not Me.fild_darsad_takhfif.Visible
        Me.fild_raygan.Visible = Not Me.fild_raygan.Visible
        view.AllowEditing = fild_darsad_takhfif.Visible
        If fild_darsad_takhfif.Visible = True Then view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
        If fild_darsad_takhfif.Visible = False Then view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Row

        grid.Focus()

    End Sub
    Private Sub image_yaddasht_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles image_yaddasht.MouseDown

        module_dadeha.name_hesab_daftar = comboashkhas.Text

        Dim a As New yaddasht
    End Sub
    Private Shared Function matn_sql(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function
End Class
