' Partial code of frosh_form that resets the sales screen for a new invoice, loads an existing
' invoice by number and date, and passes the screen to receipt, payment, voucher and per-item
' price views. The receipt, payment and voucher handlers first save an unsaved invoice by checking
' sabt and calling sabt_Click. They then keep the current Content in _Content and set Me.Content
' to the child form, whose exit image is wired to exit_form to bring it back. namayesh_factor
' compares the invoice's summed value with its summed receipts to color path_titl. Most values
' come from tak_Data scalar queries filtered by sal_mali, and typed text is escaped with sql_matn.
Imports DevExpress.Xpf.Charts
Imports Intek.PcPosLibrary.utility
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Automation
Imports System.Windows.Media
Imports System.Windows.Input
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Grid
Imports System.Management
Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Clears balances and labels, picks a default buyer, works out the date and next invoice
    ''' number, then moves focus according to the checkboxes.
    ''' </summary>
    Private Sub factorjadid()
        box_arz.nerkh_arz = Module_dadeha.arz_frosh
        mandeh_jam.EditValue = 0
        mandeh_pardakht_nashodeh.Text = ""
        is_sharh_faktor = False

        label_sharh_frosh.Content = ("شرح فروش")
        combo_daryaft.IsEnabled = True
        stac_daryaft1.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
        button_daryaft.Content = "دریافت شد"
        Dim main_color As Brush = New SolidColorBrush
        CType(main_color, SolidColorBrush).Color = Colors.LightPink
        path_titl.Fill = main_color

        Dim name_motefareghe As String = ""
        ' The first buyer whose name contains the pattern becomes the default buyer.
        name_motefareghe = tak_Data("select top(1) name from ashkhas where name like  N'%متفرقه%' ")
        ' VB string comparison treats Nothing as an empty string, so both a missing row and an
        ' empty name fall through to SelectedIndex 0.
        If name_motefareghe <> Nothing Then
            comboashkhas.SelectedItem = name_motefareghe
        Else
            comboashkhas.SelectedIndex = 0
        End If
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Descending
        ' When active_program is False the reset ends here, after the fields above are cleared but
        ' before the date, number and focus are set.
        If active_program = False Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If
        stac_daryaft.IsEnabled = True
        labelmobile.Content = ""
        labeladdress.Content = ""
        old_name = ""
        tedad.text = 0
        tedad_farei.EditValue = 0
        ' jadid_aval makes ghimat_update run only while the flag is still False, so later resets
        ' skip the procedure.
        If jadid_aval = False Then
            Call sqlExecute("exec dbo.ghimat_update " & sal_mali)
            jadid_aval = True
        End If
        checbox_eslah.IsChecked = False
        ' Clearing the last-loaded key means the next namayesh_factor call cannot treat its
        ' invoice as already shown.
        tarikh_shomareh_old = ""
        combo_not_chage = True
        combo_not_chage = False
        Try
            grid.ItemsSource = Nothing
            ' When today's date fails kontrol_tarikh_salmali, the date becomes the latest sale
            ' date in the fiscal year, or tarikh_roz_sal() if that year has no sales.
            If Not kontrol_tarikh_salmali(tarikh_roz) Then
                tarikh = tak_Data("select isnull(max(tarikh_frosh),'" & tarikh_roz_sal() & "') from frosh where bayegani='" & sal_mali & "' ")
            Else
                tarikh = tarikh_roz_sal()
            End If

            tarikh_persianDatePicker.text = tarikh
            ' The next number is the highest frosh_shomareh_factor in the year, ignoring noe_frosh
            ' 7, 8 and 333, plus one. For example, a maximum of 154 gives 155, and a year with no
            ' invoices gives 0 + 1 = 1. If this query throws, the catch leaves the previous number
            ' in place.
            shomareh.Text = Convert.ToInt32(tak_Data(" select isnull(( select top(1) frosh_shomareh_factor  from frosh " & _
                       " where bayegani ='" & sal_mali & "'  and  not noe_frosh in (7,8,333)   order by frosh_shomareh_factor desc ),0) ")) + 1
            sabt.ischecked = False
            If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0

        Catch ex As Exception
        End Try

        combo_noe_anbar.SelectedValue = control_anbar

        ' In the last case a synthetic Tab press and release (flag 2 is key-up) moves focus one
        ' control past combo_noe_anbar.
        If chek_nam_kharidar_focus.IsChecked = True Then
            comboashkhas.Focus()
            comboashkhas.Text = ""
        ElseIf chekbox_tak_vahed.IsChecked = True Then
            text_barcode.Text = ""
            text_barcode.Focus()
        Else
            combo_noe_anbar.Focus()
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
        tab_control_1.SelectedIndex = 0
        combokala.Text = ""

    End Sub
    ''' <summary>
    ''' Enter looks up the typed invoice number and loads it. PageUp, PageDown, End and Home step
    ''' through invoices.
    ''' </summary>
    Private Sub shomareh_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        Dim temp_tarikh As String

        If e.Key = Key.Enter And new_record = False Then
            tarikh_persianDatePicker.Focus()

        End If


        If e.Key = Key.Enter Then
            If new_record = False Then
                tarikh_persianDatePicker.Focus()
            End If
            ' The date is needed because namayesh_factor and its queries key an invoice on date
            ' plus number.
            temp_tarikh = tak_Data(" select top(1)  tarikh_frosh  from frosh  where  bayegani='" & sal_mali & "' and  frosh_shomareh_factor ='" & sql_matn(shomareh.Text) & "' ")
            ' The comparison is True only for a non-empty date. A number with no row returns
            ' nothing, so nothing is loaded.
            If temp_tarikh > "" Then
                shomareh_factor_frosh = shomareh.Text
                tarikh_persianDatePicker.text = temp_tarikh
                namayesh_factor()
                Exit Sub
            End If
        End If

        If e.Key = Key.PageUp Then faktor_ghabli()
        If e.Key = Key.PageDown Then faktor_badi()
        If e.Key = Key.End Then akharin_faktor()
        If e.Key = Key.Home Then avalin_faktor()

    End Sub

    ''' <summary>
    ''' Refreshes the grid for the current date and number through grid_update, then colors the
    ''' title by how much of the invoice is still unpaid.
    ''' </summary>
    Private Sub namayesh_factor()

        ' This is set before the early exits, so it holds even when nothing is reloaded.
        taghir_sanad = True
        Try
            If shomareh.Text = "" Then Exit Sub
            ' Exit Sub inside this Try leaves the whole method, so the coloring block below is
            ' skipped as well. This happens when the number is empty or the date and number match
            ' the last load.
            If tarikh_persianDatePicker.text & shomareh.Text = tarikh_shomareh_old Then Exit Sub
            Call grid_update()
        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh, "پیام سیستم", 1)
        End Try

        Try
            ' The key is stored even after a failed grid_update, because the catch above only
            ' shows a message and lets the method go on.
            tarikh_shomareh_old = tarikh_persianDatePicker.text & shomareh.Text

            ' Per row this takes arzesh_kol when frosh_ba_tala is true, otherwise ojrat_ril when
            ' it is positive, else arzesh_kol. Only noe_frosh 3 and 9 are counted. Rows (false,
            ' ojrat 500, kol 800) and (true, kol 1000) sum to 1500.
            Dim arzesh_kol As Double = tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where bayegani='" & sal_mali & "' and  tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor ='" & sql_matn(shomareh.Text) & "'  and   noe_frosh in (3,9)  ")
            Dim arzesh_Daryaft As Double = tak_Data("select isnull(sum(ril),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_matn(shomareh.Text) & "'")
            Dim noe_ashkhas As Integer
            noe_ashkhas = tak_Data("SELECT noe  from ashkhas  where id ='" & comboashkhas.value_combo & "'")

            Dim main_color As Brush = New SolidColorBrush
            CType(main_color, SolidColorBrush).Color = Colors.LightPink

            Dim green As Brush = New SolidColorBrush
            CType(green, SolidColorBrush).Color = Colors.Green

            Dim daryaft As Brush = New SolidColorBrush
            CType(daryaft, SolidColorBrush).Color = Colors.Blue
            ' A gap below 1 turns the title green. A gap above 1 turns it pink for buyers of noe 0
            ' and blue for others. A gap of exactly 1 leaves the fill unchanged. For example, 1500
            ' billed and 1499.5 received is green.
            If arzesh_kol - arzesh_Daryaft < 1 Then
                path_titl.Fill = green
                mandeh_pardakht_nashodeh.Text = "0"
            End If
            If arzesh_kol - arzesh_Daryaft > 1 Then
                If noe_ashkhas = 0 Then
                    path_titl.Fill = main_color
                Else
                    path_titl.Fill = daryaft

                End If
            End If


            update_poz_ril()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Doubles single quotes so the text can sit inside a quoted SQL literal, so ab'c becomes
    ''' ab''c. Nothing becomes an empty string.
    ''' </summary>
    Private Function sql_matn(ByVal matn As String) As String
        Return If(matn, "").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Handles the child forms' exit image. It puts back the content saved in _Content and clears
    ''' name_hesab_daftar.
    ''' </summary>
    Private Sub exit_form(ByVal sender As Object, ByVal e As RoutedEventArgs)
        name_hesab_daftar = ""
        Me.Content = _Content
        update_poz_ril()
    End Sub


    Private Sub namayesh_daftar_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        ' The current buyer's name is placed in the shared name_hesab_daftar field.
        name_hesab_daftar = comboashkhas.Text
        wind_nemoneh_box.Text = "صورت حساب"

    End Sub

    ''' <summary>
    ''' Saves the invoice if needed, then opens daryaft_form preset with the amount due, the buyer,
    ''' the invoice number and date, and any existing receipt reference.
    ''' </summary>
    Private Sub namayesh_daryaft_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        If sabt.ischecked = False Then
            sabt.ischecked = True
            ' sabt_Click is called directly with Nothing for both arguments.
            sabt_Click(Nothing, Nothing)
        End If
        ' _Content is captured before the access check. When dasrasi_user_form_loaded returns
        ' False, the method exits and the screen stays as it is.
        _Content = Me.Content
        Dim form1 As New daryaft_form
        If dasrasi_user_form_loaded(form1.Uid) = False Then
            Exit Sub
        End If


        Try
            If grid.VisibleRowCount > 0 Then
                ' This is the same per-row sum as in namayesh_factor. It is passed as the amount
                ' to receive only when the grid shows rows.
                form1.ril_daryaft = tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where bayegani='" & sal_mali & "' and  tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor ='" & sql_matn(shomareh.Text) & "'  and   noe_frosh in (3,9)  ")

            End If
        Catch ex As Exception
        End Try
        Dim noe_ashkhas As String
        ' isnull makes a buyer id with no row count as noe 1, so only noe "0" checks radio_factor.
        noe_ashkhas = tak_Data("select isnull((SELECT noe  FROM ashkhas where id='" & comboashkhas.value_combo & "'),1)")
        If noe_ashkhas = "0" Then
            form1.radio_factor.IsChecked = True
            form1.radio_talab.IsChecked = False
        Else
            form1.radio_factor.IsChecked = False
            form1.radio_talab.IsChecked = True
        End If

        Dim shomareh_daryaft, tarikh_daryaft As String
        ' The receipt's number and its date, which falls back to the invoice date when null, reach
        ' the receipt form through the shared fields below.
        shomareh_daryaft = tak_Data("select isnull(shomareh_ghabz_daryaft,0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_matn(shomareh.Text) & "'")
        tarikh_daryaft = tak_Data("select isnull(tarikh_ghabz_daryaft,'" & sql_matn(tarikh_persianDatePicker.text) & "') from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_matn(shomareh.Text) & "'")
        shomareh_factor_daryaft = shomareh_daryaft
        tarikh_factor_daryaft = tarikh_daryaft
        form1.ashkhas = comboashkhas.Text
        form1.sh_frosh = shomareh.Text
        form1.t_frosh = tarikh_persianDatePicker.text
        form1.ril_naghdi.Focus()
        AddHandler form1.image_exit.MouseDown, AddressOf exit_form
        Me.Content = form1
    End Sub
    ''' <summary>
    ''' Follows the same save, access check and content swap as the receipt handler. The shared
    ''' payment reference is emptied, so the payment form gets no invoice number or date.
    ''' </summary>
    Private Sub namayesh_pardakht_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        _Content = Me.Content
        Dim form1 As New pardakht_form
        If dasrasi_user_form_loaded(form1.Uid) = False Then
            Exit Sub
        End If
        tarikh_factor_pardakht = ""
        shomareh_factor_pardakht = ""
        AddHandler form1.image_exit.MouseDown, AddressOf exit_form
        Me.Content = form1

    End Sub
    Private Sub namayesh_sanad_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs)

        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        ' Looks up the voucher number from hesab_asnad_auto rows of noe 2 for this date and
        ' invoice. The invoice number goes in unquoted through StoredProcedures.num, and
        ' num_Integer converts the result.
        shomareh_sanad_namayesh = StoredProcedures.num_Integer(tak_Data("select top(1) isnull(shomareh_update ,0) from hesab_asnad_auto " & _
                    "    where noe in (2) and tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_factor=" & StoredProcedures.num(shomareh.Text)))
        tarikh_sanad_hesabdari = tarikh_persianDatePicker.text
        _Content = Me.Content
        Dim form_sanad_new As New form_sanad
        If dasrasi_user_form_loaded(form_sanad_new.Uid) = False Then
            Exit Sub
        End If
        AddHandler form_sanad_new.image_exit.MouseDown, AddressOf exit_form
        Me.Content = form_sanad_new

    End Sub


    ''' <summary>
    ''' Alt opens ashkhas_new for the typed name and then puts name_hesab_daftar back in the combo.
    ''' Enter reassigns the loaded invoice to the selected buyer.
    ''' </summary>
    Private Sub comboashkhas_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then
            Dim new_ashkhas As New ashkhas_new(" این نام { " & comboashkhas.Text & " } قبلا تعریف نشده است ", comboashkhas.Text)
            comboashkhas.Text = name_hesab_daftar
        End If
        If e.Key = Key.Enter Then
            ' Nothing happens when no buyer id is selected ("0") or the grid shows no rows.
            If comboashkhas.value_combo = "0" Or grid.VisibleRowCount = 0 Then
                Exit Sub
            End If
            Dim id_frosh As Integer
            Dim sql_1 As String
            Try
                If grid.VisibleRowCount > 0 Then
                    ' The change is offered only when the selected id differs from the current
                    ' row's kod_kharidar and sabt is unchecked.
                    If comboashkhas.value_combo <> CType(grid.CurrentItem, DataRowView)("kod_kharidar") And sabt.ischecked = False Then
                        If msgbox_eslah(" آیا مایلید نام خریدار  از   " & CType(grid.CurrentItem, DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", 4, "تغییر نام خریدار") = Windows.MessageBoxResult.Yes Then

                            ' isnull(sum(1),0) counts this invoice's receipt rows, giving 0 when
                            ' there are none. Any receipt blocks the rename and restores the old
                            ' name.
                            id_frosh = tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_matn(shomareh.Text) & "'")

                            If id_frosh > 0 Then
                                payam_msgbox("از این مشتری  وجه دریافت شده است , برای تغییر نام بایستی  ابتدا  وجوه  دریافتی  برگشت شود")
                                comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("kharidar_name")
                                Exit Sub
                            End If
                            ' Every row with this date and number is updated, except noe_frosh 7,
                            ' 8 and 333 and rows whose noe_ashkhas is 71. grid_update then reloads
                            ' the grid.
                            sql_1 = "update frosh set kod_kharidar ='" & comboashkhas.value_combo & "' where tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  frosh_shomareh_factor  = " _
                            & Convert.ToInt32(shomareh.Text) & "  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    "
                            Call sqlExecute(sql_1)

                            payam_msgbox("  نام خریدار  از   " & CType(grid.CurrentItem, DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
                            grid_update()
                        Else
                            ' When the user declines, the combo shows the invoice's current buyer
                            ' again.
                            comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("kharidar_name")
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try


        End If


    End Sub

    Private Sub combokala_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' This flag lets combokala_SelectedIndexChanged react only while the combo has focus, so
        ' changes made in code, such as the reset in factorjadid, do nothing.
        combokala__GotFocus = True
    End Sub

    Private Sub combokala_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        combokala__GotFocus = False
    End Sub
    ''' <summary>
    ''' Fills the stock indicator from darsad_frosh_rozaneh. It points both quantity editors at the
    ''' item, sets quantity 1 and sub-quantity 0, and may set the price.
    ''' </summary>
    Private Sub combokala_SelectedIndexChanged(ByVal sender As Object, ByVal e As RoutedEventArgs)

        If combokala__GotFocus = False Then Exit Sub
        mandeh_mojodi.value_dravirix = tak_Data(" select dbo.darsad_frosh_rozaneh('" & combokala.value_combo & "','" & combo_noe_anbar.SelectedValue & "','" & sal_mali & "','" & sql_matn(tarikh_persianDatePicker.text) & "',   0, 0)")
        Dim fi_ghimat As Double
        Try

            tedad.kod_kala = combokala.value_combo
            tedad_farei.kod_kala = tedad.kod_kala
            tedad.text = 1
            tedad_farei.EditValue = 0

            ' The price is looked up unless single-unit mode is on and taein_nerkh is already
            ' True. taein_nerkh is reset each time combokala gets keyboard focus, so in that mode
            ' only the first selection after focusing sets the price.
            If chekbox_tak_vahed.IsChecked = False Or taein_nerkh = False Then
                taein_nerkh = True
                fi_ghimat = fi_frosh_hankar_va_sayer(combokala.value_combo, comboashkhas.value_combo)
                fi.EditValue = round_adad_arz(fi_ghimat)
            End If



        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' When noe_faaliat is 9 the value is written into box_arz.text_arz and read back from
    ''' textbox_asli, so box_arz must update that box as soon as the value is set. Otherwise
    ''' round_adad is used. There is no declared return type, so the result is an Object.
    ''' </summary>
    Private Function round_adad_arz(ril As Double)
        If noe_faaliat = 9 Then
            box_arz.text_arz.EditValue = ril
            Return (box_arz.textbox_asli.EditValue)
        Else
            Return (round_adad(ril))
        End If
    End Function


    ''' <summary>
    ''' After the kala_new constructor returns, the combo takes whatever public_name_kala then
    ''' holds.
    ''' </summary>
    Private Sub combokala_ProcessNewValue()
        Dim name_kala_new As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
        combokala.Text = public_name_kala
    End Sub
    Private Sub combokala_PreviewGotKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs)

        ' Re-enables the price lookup for the next selection in combokala_SelectedIndexChanged.
        taein_nerkh = False
    End Sub
    Private Sub combokala_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then
            Dim name_kala_new As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
            combokala.Text = public_name_kala
        End If

    End Sub
    ''' <summary>
    ''' Reads sabt_hesabdari from the frosh row with the highest id, across all years. If it is
    ''' true, the handler jumps to the last invoice and saves it when sabt is unchecked. Any error
    ''' is ignored.
    ''' </summary>
    Private Sub image_exit_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Try
            Dim barname_baz_ast As Boolean
            barname_baz_ast = tak_Data("select sabt_hesabdari  from frosh where id in(select max(id) from frosh)")
            If barname_baz_ast = "true" Then
                Call akharin_faktor()
                If sabt.ischecked = False Then
                    sabt.ischecked = True
                    sabt_Click(Nothing, Nothing)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills a tab's content just before it is shown. Index 0 refreshes through update_poz_ril,
    ''' index 1 builds the per-item price view, and index 2 builds the buyer's account statement.
    ''' </summary>
    Private Sub tab_control_1_SelectionChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs)
        Try
            ' Without a number and date no handling happens, so the target tab keeps its old
            ' content.
            If shomareh.Text = "" Or tarikh_persianDatePicker.text = "" Then Exit Sub
            If e.NewSelectedIndex = 0 Then
                update_poz_ril()
            End If
            If e.NewSelectedIndex = 1 Then
                ' The nerkh_kala_closure object holds both this form and the new frosh_kala, so
                ' its mikhaad_nerkh handler can reach both when stack_nerkh_ha is clicked.
                Dim khod_nerkh As New nerkh_kala_closure
                khod_nerkh.form = Me
                Dim frosh_kala_new As New frosh_kala
                khod_nerkh.frosh_kala_form = frosh_kala_new
                ' Users with noe_user above 2 do not see the group_akharin_nerkh group.
                If noe_user > 2 Then
                    khod_nerkh.frosh_kala_form.group_akharin_nerkh.Visibility = Windows.Visibility.Hidden
                End If
                khod_nerkh.frosh_kala_form.kod_ashkhas = comboashkhas.value_combo
                khod_nerkh.frosh_kala_form.kod_kala = combokala.value_combo
                khod_nerkh.frosh_kala_form.tarikh = tarikh_persianDatePicker.text
                ' Double-clicking the item grid runs namayesh_faktor_entekhabi on this form.
                AddHandler khod_nerkh.frosh_kala_form.grid.MouseDoubleClick, AddressOf namayesh_faktor_entekhabi
                AddHandler khod_nerkh.frosh_kala_form.stack_nerkh_ha.MouseDown, AddressOf khod_nerkh.mikhaad_nerkh
                tab_2.Content = khod_nerkh.frosh_kala_form
            End If
            If e.NewSelectedIndex = 2 Then

                ' For noe_user above 2 only a message is shown and e is not cancelled. The pattern
                ' check below also sends the selection back to tab 0.
                If noe_user > 2 Then
                    payam_msgbox("دسترسی برای شما تعریف نشده است ")
                    Exit Sub
                End If
                If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                    msgbox1("صورت حساب مربوط به مشتریان متفرقه نمی باشد", "", 0)
                    tab_control_1.SelectedIndex = 0
                    Exit Sub
                End If
                Dim frosh_sorat_hesab_new As New frosh_sorat_hesab
                frosh_sorat_hesab_new.kod_ashkhas = comboashkhas.value_combo

                Dim sorat_hsb As frosh_sorat_hesab = frosh_sorat_hesab_new
                tab_3.Content = sorat_hsb

            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
