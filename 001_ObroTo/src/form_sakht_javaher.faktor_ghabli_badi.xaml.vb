' Drives an invoice screen: it moves between saved invoices, keeps a stone's unit price, weight or
' count, and total value in step, locks editing once the invoice is recorded, and hands off to the
' receipt and payment forms. Each invoice is a date plus a number. combo_shomareh lists these
' pairs from the javaher table for the current fiscal year and for kod_noe_kharid 31, 32, 33 and
' 35. Selecting a pair fills shomareh and the date picker, and grid_1_ItemsSource then reloads
' grid_kol. tarikh_shomareh_old caches the last date+number that was loaded, and code that
' rebuilds the list clears it. The not_chage and combo_not_chage flags stop handlers from reacting
' while other code writes to the same controls.
Imports System.Windows.Forms
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports System.Drawing
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Editors
Imports ObroTo.StoredProcedures

Partial Public Class form_sakht_javaher
    Inherits System.Windows.Controls.UserControl

#Region "sub_hayeh_moshtarak"

    ''' <summary>
    ''' Reloads grid_kol after a delete and tries to put focus back on a row with the same
    ''' kod_javaher. If no visible row has that code, focus stays where the reload left it.
    ''' </summary>
    Private Sub delete_row()
        updat_row = True
        ' The code is read before the reload because the reload replaces CurrentItem.
        Dim kod_kala = CType(CType(Me.grid_kol.CurrentItem, System.Data.DataRowView), System.Data.DataRowView)("kod_javaher")
        Try
            grid_1_ItemsSource()
        Catch ex As Exception
            ms_payam(ex.Message & "    شماره 21 " & Name)
        End Try
        Dim iRowCounter As Integer
        ' This is a linear scan over the visible rows, and it stops at the first row whose
        ' kod_javaher matches.
        For iRowCounter = 0 To grid_kol.DataController.VisibleListSourceRowCount - 1 Step 1
            If grid_kol.GetCellValue(iRowCounter, "kod_javaher") = kod_kala Then
                view1.MoveFocusedRow(iRowCounter)
                Return
            End If
        Next

    End Sub

    ''' <summary>
    ''' Refreshes both grids after an insert and keeps the focused position in grid_kol.
    ''' </summary>
    Private Sub insert_row()
        Try
            Dim id_row As Integer = view1.FocusedRowHandle
            ' A negative handle, meaning no row had focus, falls back to the first row.
            If id_row < 0 Then id_row = 0
            grid_1_ItemsSource()
            view1.MoveFocusedRow(id_row)
            grid_joz_ItemsSource()
        Catch ex As Exception
            ms_payam(ex.Message & "    " & Name)
        End Try

    End Sub

    ''' <summary>
    ''' Same as insert_row, but without clamping the position and without reloading grid_joz.
    ''' </summary>
    Private Sub update_row()
        updat_row = True
        Dim id_row As Integer = view1.FocusedRowHandle

        grid_1_ItemsSource()
        view1.MoveFocusedRow(id_row)

    End Sub

    ''' <summary>
    ''' Derives the unit price from the total value. For example, a value of 1200 at weight 4 gives
    ''' fi_sang 300. When the weight is empty or "0", the count in tedad1 is used as the divisor.
    ''' </summary>
    Private Sub arzesh_sang_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles arzesh_sang.EditValueChanged

        Dim vazn As Double
        ' vazn_EditValueChanging sets this flag, so a total written by that handler does not also
        ' rewrite fi_sang.
        If not_chage = True Then Exit Sub

        If LTrim(vazn1.Text) = "" Or LTrim(vazn1.Text) = "0" Then
            vazn1.Text = "0"
        End If
        vazn = Convert.ToDouble(vazn1.Text)
        ' LTrim(tedad1.Text) > "" is a string comparison, and it is true whenever the count text
        ' is not empty.
        If vazn1.Text = "0" And LTrim(tedad1.Text) > "" Then
            vazn = Convert.ToDouble(tedad1.Text)
        End If
        ' Leaving here avoids dividing by zero when neither a weight nor a count is set.
        If vazn = 0 Then Exit Sub
        fi_sang.Text = (Convert.ToDouble(arzesh_sang.Text) / vazn).ToString
    End Sub

    ''' <summary>
    ''' Derives the total value from the unit price, using the same weight-or-count rule as
    ''' arzesh_sang_EditValueChanged.
    ''' </summary>
    Private Sub fi_sang_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles fi_sang.EditValueChanging

        Try


            Dim vazn As Double
            If LTrim(vazn1.Text) = "" Or LTrim(vazn1.Text) = "0" Then
                vazn1.Text = "0"
            End If
            vazn = Convert.ToDouble(vazn1.Text)
            If vazn1.Text = "0" And LTrim(tedad1.Text) > "" Then
                vazn = Convert.ToDouble(tedad1.Text)
            End If
            ' e.NewValue is used because the Changing event fires before fi_sang.Text holds the
            ' new price.
            Dim fi As Double = Convert.ToDouble(e.NewValue)
            ' With the flag False, the arzesh_sang handler runs on this change.
            not_chage = False
            arzesh_sang.Text = (fi * vazn).ToString
        Catch ex As Exception
            ms_payam(ex.Message & "    شماره 23 " & Name)
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the total as the unit price times the new weight or count. For example, a price
    ''' of 300 with the weight changing to 5 gives 1500.
    ''' </summary>
    Private Sub vazn_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles vazn1.EditValueChanging, tedad1.EditValueChanging

        Try

            If LTrim(fi_sang.Text) = "" Or LTrim(fi_sang.Text) = "0" Then
                fi_sang.Text = "0"
            End If
            Dim fi As Double = Convert.ToDouble(fi_sang.Text)
            ' One handler serves both vazn1 and tedad1. A nonzero weight prices the value, and the
            ' count is used only when the weight is empty or "0".
            Dim meghdar As Double = num(e.NewValue)
            If sender Is tedad1 AndAlso LTrim(vazn1.Text) <> "" AndAlso LTrim(vazn1.Text) <> "0" Then
                meghdar = Convert.ToDouble(vazn1.Text)
            End If
            ' The flag stays True only while the total is written, so the arzesh_sang handler
            ' returns early and fi_sang is not rewritten.
            not_chage = True
            arzesh_sang.Text = (fi * meghdar).ToString
            not_chage = False
        Catch ex As Exception
            ms_payam(ex.Message & "    شماره 24 " & Name)
        End Try

    End Sub
    ''' <summary>
    ''' A checked sabt means the invoice is recorded. In that state grid editing, deletion, edit
    ''' mode, the three save buttons and invoice deletion are all disabled, and unchecking turns
    ''' them back on.
    ''' </summary>
    Private Sub sabt_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        If sabt.ischecked = True Then
            view.AllowEditing = False
            del_record.IsEnabled = False
            checbox_eslah.IsEnabled = False
            afzodan.IsEnabled = False
            afzodan1.IsEnabled = False
            afzodan2.IsEnabled = False
            delete_factor.IsEnabled = False

        Else
            view.AllowEditing = True
            del_record.IsEnabled = True
            checbox_eslah.IsEnabled = True
            afzodan.IsEnabled = True
            afzodan1.IsEnabled = True
            afzodan2.IsEnabled = True
            delete_factor.IsEnabled = True

        End If

    End Sub
    Private Sub checbox_eslah_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Checked, checbox_eslah.Unchecked
        ' During XAML loading the Checked events can fire before the other controls exist, so
        ' nothing runs until the control is initialised.
        If Not Me.IsInitialized Then
        Else
            ' In edit mode the three buttons show the edit label. Otherwise they show the save
            ' label.
            If (checbox_eslah.IsChecked = True) Then
                afzodan.Content = "اصلاح اطلاعات"
            Else
                afzodan.Content = "ذخیره اطلاعات"
            End If
            If (checbox_eslah.IsChecked = True) Then
                afzodan1.Content = "اصلاح اطلاعات"
            Else
                afzodan1.Content = "ذخیره اطلاعات"
            End If
            If (checbox_eslah.IsChecked = True) Then
                afzodan2.Content = "اصلاح اطلاعات"
            Else
                afzodan2.Content = "ذخیره اطلاعات"
            End If
            grid_joz.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Shows errors and notices in the payambox label instead of in a dialog.
    ''' </summary>
    Private Sub ms_payam(ByVal payam As String)

        payambox.Content = payam

    End Sub
    ''' <summary>
    ''' Shows the unit-price, total and stone groups only when stone purchase is checked. Hidden
    ''' keeps their layout space, whereas Collapsed would not.
    ''' </summary>
    Private Sub chek_kharid_sang_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles chek_kharid_sang.Checked, chek_kharid_sang.Unchecked
        If Not Me.IsInitialized Then
        Else
            If (chek_kharid_sang.IsChecked = True) Then
                group_fi.Visibility = Windows.Visibility.Visible
            Else
                group_fi.Visibility = Windows.Visibility.Hidden
            End If

            If (chek_kharid_sang.IsChecked = True) Then
                group_jam_kol.Visibility = Windows.Visibility.Visible
                group_sang.Visibility = Windows.Visibility.Visible
            Else
                group_jam_kol.Visibility = Windows.Visibility.Hidden
                group_sang.Visibility = Windows.Visibility.Hidden
            End If
        End If

    End Sub
    Private Sub group_grid_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_grid.PreviewKeyDown
        ' PreviewKeyDown sees Delete before the grid does. del_record is disabled while sabt is
        ' checked, so a recorded invoice cannot be deleted this way.
        If e.Key = Input.Key.Delete And del_record.IsEnabled = True Then

            _delete()

        End If
    End Sub

#End Region

#Region "sub_hayeh_marbot_be_daryaft_pardakht_faktor"
    Private Sub image_refresh_MouseDown(ByVal sender As Object, ByVal e As Input.MouseButtonEventArgs) Handles image_refresh.MouseDown

        ' Rebuilds the invoice list. Each row holds tarikh in column 0 and shomareh in column 1,
        ' ordered by date and then number.
        combo_shomareh.ItemsSource = databasetable("SELECT DISTINCT  tarikh as tarikh,shomareh_factor as shomareh  FROM javaher   where bayegani ='" & Module_dadeha.sal_mali & "'  and  kod_noe_kharid  in(31,32,35,33) order by tarikh,shomareh_factor ").DefaultView
        ' Clearing the cache makes the next namayesh_factor call reload even if the same invoice
        ' is shown again.
        tarikh_shomareh_old = ""
        data_combo()
        Try
            grid_joz_ItemsSource()
            ' Syncs the lock with the current grid_kol row. Errors such as having no current row
            ' are ignored.
            sabt.ischecked = CType(CType(Me.grid_kol.CurrentItem, System.Data.DataRowView), System.Data.DataRowView)("sabt")
        Catch ex As Exception

        End Try
        ' First resets the flag to 0 on every type-30 kharid row of the year. It then sets the
        ' flag to 1 on rows whose kod_kala and sharh_kala_dar_in_kharid match a frosh row of the
        ' same year. The CROSS JOIN together with those WHERE conditions behaves as an inner join.
        sqlExecute("update kharid set shomareh_factor_froshandeh=0 where  bayegani='" & Module_dadeha.sal_mali & "' and kod_noe_kharid =30  update kharid set shomareh_factor_froshandeh=1  from kharid  CROSS JOIN   (select kod_kala,sharh_kala_dar_in_kharid from frosh  where bayegani='" & Module_dadeha.sal_mali & "' ) as a  where kharid.kod_noe_kharid =30 and isnull(kharid.shomareh_factor_froshandeh,0) =0 and kharid.kod_kala=a.kod_kala and kharid.sharh_kala_dar_in_kharid=a.sharh_kala_dar_in_kharid")
    End Sub

#End Region

#Region "sub_haye_marbot_b_factor"

    ''' <summary>
    ''' Loads the invoice that is selected in combo_shomareh. The navigation methods call it
    ''' directly after they change SelectedIndex.
    ''' </summary>
    Private Sub combo_shomareh_SelectionChanged()
        Try
            If combo_shomareh.SelectedIndex < 0 Then Exit Sub
            ' combo_not_chage is raised by factorjadid so that picking the last list item only to
            ' derive the next number does not load that invoice.
            If combo_shomareh.Items.Count > 0 And (combo_shomareh.SelectedValue.ToString = "" Or combo_shomareh.Text = "" Or combo_not_chage = True) Then Exit Sub
            view.MoveFocusedRow(0)
            view1.MoveFocusedRow(0)
            shomareh.Text = combo_shomareh.SelectedValue.ToString
            ' Column 0 of the list row is the date, following the SELECT order.
            tarikh_persianDatePicker.text = CType(combo_shomareh.SelectedItem, System.Data.DataRowView).Row.ItemArray(0).ToString
            grid_1_ItemsSource()
            view1.MoveFocusedRow(0)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Opens the invoice named by the shared tarikh_factor_sakht_javaher and
    ''' shomareh_factor_sakht_javaher values.
    ''' </summary>
    Private Sub faktor_moshakhas()

        tarikh_persianDatePicker.text = tarikh_factor_sakht_javaher
        shomareh.Text = shomareh_factor_sakht_javaher
        namayesh_factor()
    End Sub
    Private Sub faktor_ghabli()
        Try
            ' An empty grid_kol, as after factorjadid, keeps the current index, so "previous"
            ' reopens the last listed invoice instead of skipping one.
            If grid_kol.VisibleRowCount = 0 Then
                combo_shomareh.SelectedIndex = combo_shomareh.SelectedIndex
            Else
                combo_shomareh.SelectedIndex = combo_shomareh.SelectedIndex - 1
            End If

        Catch ex As Exception

        End Try
        ' Stepping back from the first item gives -1, and this clamps it to 0, so the first
        ' invoice stays selected.
        If combo_shomareh.SelectedIndex < 0 Then combo_shomareh.SelectedIndex = 0
        combo_shomareh_SelectionChanged()

    End Sub
    Private Sub faktor_badi()
        combo_shomareh.SelectedIndex = combo_shomareh.SelectedIndex + 1
        combo_shomareh_SelectionChanged()

    End Sub
    Private Sub avalin_faktor()
        combo_shomareh.SelectedIndex = 0
        combo_shomareh_SelectionChanged()
    End Sub
    Private Sub akharin_faktor()
        ' On an empty list this is -1, and combo_shomareh_SelectionChanged then exits.
        combo_shomareh.SelectedIndex = combo_shomareh.Items.Count - 1
        combo_shomareh_SelectionChanged()
    End Sub
    ''' <summary>
    ''' Resets the screen for a new, unrecorded invoice. The new number is the last listed number
    ''' plus one, so a last number of 57 gives 58.
    ''' </summary>
    Private Sub factorjadid()
        vazn_tahvili.IsEnabled = True
        vazn_tahvili.Text = "0"
        checbox_eslah.IsChecked = False
        tarikh_shomareh_old = ""
        atf_textBox.Text = ""
        factor_new = True
        combo_not_chage = True
        ' Ordering is by date and then number, so the last item is the latest invoice.
        combo_shomareh.SelectedIndex = combo_shomareh.Items.Count - 1
        combo_not_chage = False
        Try
            grid_joz.ItemsSource = ""
            grid_kol.ItemsSource = ""
        Catch ex As Exception

        End Try
        If kontrol_tarikh_salmali(Module_dadeha.tarikh_roz) = False Then
            ' When today falls outside the fiscal year, the latest kharid date of the year is
            ' used, or tarikh_roz_sal() if the year has no rows.
            tarikh = tak_Data("select   isnull(max(tarikh),'" & tarikh_roz_sal() & "')   from kharid  where bayegani='" & Module_dadeha.sal_mali & "'")
        Else
            tarikh = Module_dadeha.tarikh_roz
        End If
        tarikh_persianDatePicker.text = tarikh
        shomareh.Text = (Convert.ToInt32(combo_shomareh.SelectedValue) + 1).ToString
        ghimat_roz_tala.Text = Module_dadeha.arzesh_roz_tala.ToString
        sabt.ischecked = False
        If combo_noe_anbar.SelectedIndex < 0 Then
            combo_noe_anbar.SelectedIndex = 0
        End If
        ' The starting tab depends on noe_hesabdari: 0 opens tab 0, and any other value opens tab
        ' 3.
        If noe_hesabdari = 0 Then
            tab_control.SelectedIndex = 0
        Else
            tab_control.SelectedIndex = 3
        End If
    End Sub
    ''' <summary>
    ''' Runs on every key, not only on Enter. It validates the date, applies a pending rename in
    ''' edit mode, and then loads the invoice.
    ''' </summary>
    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs)
        Try

            ' Text longer than 10 characters is ignored.
            If Len(tarikh_persianDatePicker.text) > 10 Then Exit Sub
            If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
                msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                tarikh_persianDatePicker.Focus()
                Exit Sub
            End If
            If checbox_eslah.IsChecked = True Then
                checbox_eslah.IsChecked = False
                tagit_tarikh_shomareh()
            End If
            namayesh_factor()
            combo_noe_anbar.Focus()
        Catch ex As Exception
        End Try
    End Sub


    Private Sub shomareh_KeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown
        ' Enter moves on to the date only when the record is not new.
        If e.Key = Input.Key.Enter And new_record = False Then
            tarikh_persianDatePicker.Focus()
        End If
        If e.Key = Input.Key.Enter Then
            If checbox_eslah.IsChecked = True Then
                checbox_eslah.IsChecked = False
                tagit_tarikh_shomareh()
            End If
            ' Matches on the number alone (column 1), so the first list item with that number is
            ' selected whatever its date.
            For i = 0 To combo_shomareh.Items.Count - 1
                If CType(combo_shomareh.Items.Item(i), System.Data.DataRowView).Row.ItemArray(1).ToString = shomareh.Text Then
                    combo_shomareh.SelectedIndex = i
                    Exit For
                End If
            Next
            namayesh_factor()
        End If
    End Sub
    ''' <summary>
    ''' Loads the invoice for the date and number currently shown, unless that same pair was the
    ''' last one loaded.
    ''' </summary>
    Private Sub namayesh_factor()
        If shomareh.Text = "" Then Exit Sub
        Try
            If tarikh_persianDatePicker.text & shomareh.Text = tarikh_shomareh_old Then Exit Sub
            grid_1_ItemsSource()
            If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh_persianDatePicker.text, "پیام سیستم", 1)
        End Try
        ' The pair is cached even after a failed load, so retrying the same pair is skipped until
        ' the date or number changes.
        tarikh_shomareh_old = tarikh_persianDatePicker.text & shomareh.Text
    End Sub
    ''' <summary>
    ''' Renames an invoice by rewriting date and number on every javaher row of types 31, 32, 33 and
    ''' 35 that carries the old pair. The old pair is read from the current grid_joz row.
    ''' </summary>
    Private Sub tagit_tarikh_shomareh()
        ' A recorded invoice must be unlocked before it can be renamed.
        If sabt.ischecked = True Then
            msgbox1("در صورت تمایل  به  تغییر تاریخ و شماره  بایستی  فاکتور را از ثبت خارج کنید", "", 1)
            Return
        End If

        If msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", MsgBoxStyle.YesNo, "تغییر شماره و تاریخ فاکتور") = MsgBoxResult.Yes Then
        Else
            Return
        End If
        Dim tarikh_noni = CType(CType(grid_joz.CurrentItem, System.Data.DataRowView), System.Data.DataRowView)("tarikh")
        Dim shomareh_noni = CType(CType(grid_joz.CurrentItem, System.Data.DataRowView), System.Data.DataRowView)("shomareh_factor")

        Dim update_string = "update javaher set tarikh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "',shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'   where  kod_noe_kharid in(31,32,35,33)  and   tarikh='" & Replace(tarikh_noni.ToString, "'", "''") & "' and shomareh_factor= '" & Replace(shomareh_noni.ToString, "'", "''") & "'"
        Try
            ' sqlExecute hides every error, so tak_Data runs the update and a failure reaches the Catch.
            tak_Data(update_string)
        Catch ex As Exception
            ms_payam(ex.Message & "    " & Name)
            Return
        End Try
        ' The same list position is restored after the rebuild, and because the list is ordered by
        ' date, it may now hold a different invoice.
        Dim selected_index = combo_shomareh.SelectedIndex
        tarikh_shomareh_old = ""
        combo_shomareh.ItemsSource = databasetable("SELECT DISTINCT  tarikh as tarikh,shomareh_factor as shomareh  FROM javaher   where bayegani ='" & Module_dadeha.sal_mali & "'  and  kod_noe_kharid  in(31,32,35,33) order by tarikh,shomareh_factor ").DefaultView
        combo_shomareh.SelectedIndex = selected_index
        msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)

    End Sub
    Private Sub arzesh_gozari_frosh_MouseDown(ByVal sender As Object, ByVal e As Input.MouseButtonEventArgs) Handles arzesh_gozari_frosh.MouseDown


        ' Pricing opens only once the invoice is recorded.
        If sabt.ischecked = False Then
            msgbox1("ابتدا فاکتور را ثبت کنید . سپس قیمت گذاری نمائید", "", 0)
        Else
            namaysh_javaher_form()
        End If

    End Sub

#End Region

#Region "sub_haye_marbot_be_grid"

    Private Sub sabt_kol_factor()


    End Sub

#End Region

#Region "sub_haye_marbot_be_code_kala"


    ''' <summary>
    ''' When the count is positive, fills the weight from the database function dbo.vazn_kala for
    ''' the selected item, and fills the purity from a kharid row for that item. Lookup errors are
    ''' ignored.
    ''' </summary>
    Private Sub tedad_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles tedad.LostFocus


        Try
            If tedad.EditValue > 0 Then
                vazn.Text = tak_Data(" select dbo.vazn_kala('" & Replace(CStr(combobox_kala1.value_combo), "'", "''") & "','" & Replace(CStr(tedad.EditValue), "'", "''") & "')")
                ayar.Text = tak_Data(" select top(1) ayar_tala from kharid where kod_kala ='" & Replace(CStr(combobox_kala1.value_combo), "'", "''") & "'")
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fills vazn1 in the same way for the stone section. Writing vazn1.Text raises
    ''' vazn_EditValueChanging, which recomputes the total.
    ''' </summary>
    Private Sub tedad1_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles tedad1.LostFocus
        If tedad1.EditValue > 0 Then
            vazn1.Text = tak_Data(" select dbo.vazn_kala('" & Replace(CStr(combobox_kala2.value_combo), "'", "''") & "','" & Replace(CStr(tedad1.EditValue), "'", "''") & "')")
        End If

    End Sub

#End Region

#Region "sub_hayeh_marbot_b_class"

    ''' <summary>
    ''' Restores the content that was saved before a child form replaced this screen.
    ''' </summary>
    Private Sub exit_form(sender As Object, e As System.Windows.RoutedEventArgs)
        Content = _Content
    End Sub
    Private Sub namayesh_daftar_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub
    ''' <summary>
    ''' Records the invoice through sabt_Click if needed, then swaps in daryaft_form and wires its
    ''' exit image back to exit_form.
    ''' </summary>
    Private Sub namayesh_daryaft_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_daryaft.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        _Content = Content
        Dim daryaft As New daryaft_form
        ' When the access check fails, the screen stays as it is, although the invoice may already
        ' have been recorded.
        If dasrasi_user_form_loaded(daryaft.Uid) = False Then Exit Sub
        AddHandler daryaft.image_exit.MouseDown, AddressOf exit_form
        Content = daryaft

    End Sub
    ''' <summary>
    ''' Same hand-off as namayesh_daryaft_MouseDown, but for pardakht_form.
    ''' </summary>
    Private Sub namayesh_pardakht_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_pardakht.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        _Content = Content
        Dim pardakht As New pardakht_form
        If dasrasi_user_form_loaded(pardakht.Uid) = False Then Exit Sub
        AddHandler pardakht.image_exit.MouseDown, AddressOf exit_form

        ' Blanks the shared payment date and number before the payment form is shown.
        tarikh_factor_pardakht = ""
        shomareh_factor_pardakht = ""
        Content = pardakht

    End Sub

#End Region

End Class
