' Drives the display side of a sales invoice screen: it loads an invoice's rows into the grid by
' number and date, changes an invoice's date, number or buyer, and swaps this control's Content
' for receipt, payment, voucher and other screens. Each navigation handler first forces sabt
' checked and runs sabt_Click, saves the current Content in _Content, and puts the new control in
' Me.Content; exit_form, hooked to that control's image_exit, puts the saved content back.
' tarikh_shomareh_old caches the last loaded date plus number so namayesh_factor can skip a
' reload, and clearing it forces the next reload. In single-unit mode, PreviewKeyDown gathers
' keystrokes into _text and, on Return or Tab, looks up the item and calls save_insert.
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports DevExpress.Xpf.Core
Imports System.Data.SqlClient
Imports System.Windows.Markup
Imports DevExpress.Xpf.Grid
Imports System.Timers
Imports System.Windows.Input

Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Fills the grid from dbo.frosh_faktor for the typed number and picker date, keeping only rows
    ''' whose noe_ashkhas is not 71 (a null counts as 0, so those rows stay).
    ''' </summary>
    Private Sub namayesh_factor()
        Try
            If shomareh.Text = "" Then Exit Sub ' شماره فاکتور خالی است 

            If tarikh_persianDatePicker.text + shomareh.Text = tarikh_shomareh_old Then Exit Sub ' تاریخ و شماره  فاکتور تغییر نکرده است 

            ' Convert.ToInt32 throws on text such as "12a", which sends control to the Catch
            ' before the grid changes.
            grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" + tarikh_persianDatePicker.text.Replace("'", "''") + "')  where not isnull(noe_ashkhas,0) =71 ")
            grid.Focus()
        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " + shomareh.Text + " تاریخ " + tarikh, "پیام سیستم", MsgBox_icon.warning)
        End Try
        ' Runs even after a failure, so the same bad date and number are not retried until one of
        ' them changes; date text D with number 17 caches D17.
        tarikh_shomareh_old = tarikh_persianDatePicker.text + shomareh.Text

    End Sub

    ''' <summary>
    ''' Moves every row of the selected invoice, except rows with noe_frosh 8, to the date and
    ''' number now typed in the picker and the number box. It is refused while sabt is checked and
    ''' needs a Yes answer.
    ''' </summary>
    Private Sub tagit_tarikh_shomareh()
        If sabt.ischecked = True Then
            msgbox1("در صورت تمایل  به  تغییر تاریخ و شماره  بایستی  فاکتور را از ثبت خارج کنید", "", MsgBox_icon.warning)
            Exit Sub
        End If
        If msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", 4, "تغییر شماره و تاریخ فاکتور") <> Windows.Forms.DialogResult.Yes Then Exit Sub

        ' The old key comes from the current grid row, not from the text boxes, because the boxes
        ' already hold the new values.
        Dim tarikh As Object = CType(grid.CurrentItem, DataRowView)("tarikh_frosh")
        Dim shomareh_ As Object = CType(grid.CurrentItem, DataRowView)("frosh_shomareh_factor")
        Dim sqlupdate As String = "update frosh set tarikh_frosh='" & tarikh_persianDatePicker.text.Replace("'", "''") + "',frosh_shomareh_factor= '" + shomareh.Text.Replace("'", "''") + "'  where tarikh_frosh='" & Convert.ToString(tarikh).Replace("'", "''") & "' and frosh_shomareh_factor= '" & Convert.ToString(shomareh_).Replace("'", "''") & "'    and noe_frosh<>8   "

        Try
            ' sqlExecute hides every error, so tak_Data runs it and a failure reaches the Catch.
            takdata_execute_table.tak_Data(sqlupdate)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", MsgBox_icon.warning)
            Exit Sub
        End Try

        ' Clearing the cache makes the next namayesh_factor reload even when the date and number
        ' match the last ones loaded.
        tarikh_shomareh_old = ""
        msgbox1("تغییرات تاریخ و شماره  انجام شد")
    End Sub

    ''' <summary>
    ''' Handler attached to each child screen's image_exit: it restores the content saved in
    ''' _Content, then calls dayaft_shodeh.
    ''' </summary>
    Private Sub exit_form(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.Content = _Content
        dayaft_shodeh()
    End Sub

    Private Sub namayesh_daftar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub

    ''' <summary>
    ''' Opens the receipt screen for this invoice, first forcing sabt into the checked state and
    ''' running its click logic.
    ''' </summary>
    Private Sub namayesh_daryaft_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_daryaft.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        ' Content is saved before the permission check; if access is denied, the method returns
        ' and the screen stays as it is.
        _Content = Me.Content

        Dim form_daryaft As New daryaft_form

        ' بررسی مجوز کاربر
        If dasrasi_user.dasrasi_user_form_loaded(form_daryaft.Uid) = False Then
            Exit Sub
        End If
        Try
            ' Each row with frosh_ba_tala 'true' adds arzesh_kol; any other row adds ojrat_ril
            ' when that is above zero, else arzesh_kol. Example: a gold row worth 500 and a row
            ' with ojrat_ril 120 and arzesh_kol 900 give 620. A failure is ignored and leaves
            ' ril_daryaft as the new form set it.
            form_daryaft.ril_daryaft = takdata_execute_table.tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where tarikh_frosh ='" + tarikh_persianDatePicker.text.Replace("'", "''") + "'  and frosh_shomareh_factor ='" + shomareh.Text.Replace("'", "''") + "'")
        Catch ex As Exception

        End Try
        form_daryaft.ashkhas = comboashkhas.Text

        ' These shared values are blanked before the receipt screen is shown.
        tarikh_factor_daryaft = ""
        shomareh_factor_daryaft = ""
        AddHandler form_daryaft.image_exit.MouseDown, AddressOf exit_form

        Me.Content = form_daryaft
    End Sub

    ''' <summary>
    ''' Same pattern as the receipt screen, but no amount or buyer is passed to the payment form.
    ''' </summary>
    Private Sub namayesh_pardakht_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_pardakht.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If

        _Content = Me.Content

        Dim form_pardakht As New pardakht_form
        ' بررسی مجوز کاربر
        If dasrasi_user.dasrasi_user_form_loaded(form_pardakht.Uid) = False Then
            Exit Sub
        End If

        AddHandler form_pardakht.image_exit.MouseDown, AddressOf exit_form

        tarikh_factor_pardakht = ""
        shomareh_factor_pardakht = ""
        Me.Content = form_pardakht

    End Sub

    Private Sub namayesh_sanad_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sanad.MouseDown

        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If


        ' The voucher procedure runs with type 2 for this date and number before the permission
        ' check below, so it runs even when the form is then refused.
        takdata_execute_table.sqlExecute("exec dbo.update_asnad_frosh_kol 2,'" + tarikh_persianDatePicker.text.Replace("'", "''") + "','" + shomareh.Text.Replace("'", "''") + "'")

        ' Reads the shomareh_update of the first type-2 automatic voucher row for this invoice;
        ' isnull turns a null column into 0.
        shomareh_sanad_namayesh = StoredProcedures.num_Integer(takdata_execute_table.tak_Data("select top(1) isnull(shomareh_update ,0) from hesab_asnad_auto     where noe in (2) and tarikh ='" + tarikh_persianDatePicker.text.Replace("'", "''") + "' and shomareh_factor=" & StoredProcedures.num(shomareh.Text)))
        tarikh_sanad_hesabdari = tarikh_persianDatePicker.text

        _Content = Me.Content
        Dim fs As New form_sanad
        If dasrasi_user.dasrasi_user_form_loaded(fs.Uid) = False Then

            Exit Sub
        End If
        AddHandler fs.image_exit.MouseDown, AddressOf exit_form

        Me.Content = fs


    End Sub

    ''' <summary>
    ''' In single-unit mode, Enter prices the selected item through dbo.fi_vahed_frosh_new, takes
    ''' the quantity from tedad_barkod_khan and saves the line at once.
    ''' </summary>
    Private Sub combokala_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combokala.KeyDown
        Dim levelVazn As Double
        If (chekbox_tak_vahed.IsChecked = True AndAlso e.Key = System.Windows.Input.Key.Enter) = True Then
            levelVazn = takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" + combokala.value_combo.Replace("'", "''") + "')")


            fi.EditValue = levelVazn

            tedad.Text = tedad_barkod_khan.Text
            save_insert()

            combokala.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Left or right Alt opens ashkhas_new for the typed name, then loads name_hesab_daftar into
    ''' the combo.
    ''' </summary>
    Private Sub comboashkhas_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles comboashkhas.PreviewKeyDown
        ' با کلید ترکیبی آلت جدید وارد شود
        If e.Key = System.Windows.Input.Key.LeftAlt Or e.Key = System.Windows.Input.Key.RightAlt Then
            Dim form_ashkhas As New ashkhas_new(" این نام { " + comboashkhas.Text + " } قبلا تعریف نشده است ", comboashkhas.Text)
            comboashkhas.Text = name_hesab_daftar
        End If

        If e.Key = System.Windows.Input.Key.Enter Then


            ' No action when no buyer code is selected ("0") or the grid has no rows.
            If comboashkhas.value_combo = "0" Or grid.VisibleRowCount = 0 Then Exit Sub
            Try
                ' A rename is offered only when the chosen code differs from the row's
                ' kod_kharidar and sabt is not checked.
                If grid.VisibleRowCount > 0 AndAlso comboashkhas.value_combo <> CType(grid.CurrentItem, DataRowView)("kod_kharidar") And Not sabt.ischecked = True Then

                    If msgbox_eslah(" آیا مایلید نام خریدار  از   " & CType(grid.CurrentItem, DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", 4, "تغییر نام خریدار") = Windows.Forms.DialogResult.Yes Then
                        ' تغییر نام خریدار در این فاکتور 

                        Dim akhar0 As Integer = takdata_execute_table.tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & tarikh_persianDatePicker.text.Replace("'", "''") & "' and shomareh_frosh ='" & shomareh.Text.Replace("'", "''") & "'")
                        ' A non-zero count of daryaft rows for this fiscal year, date and number
                        ' blocks the rename and puts the row's old name back in the combo.
                        If akhar0 > 0 Then
                            payam_msgbox("از این مشتری  وجه دریافت شده است , برای تغییر نام بایستی  ابتدا  وجوه  دریافتی  برگشت شود")
                            comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("kharidar_name")
                            Exit Sub
                        End If

                        ' Like the date change, rows with noe_frosh 8 keep their buyer.
                        Dim sql As String = "update frosh set kod_kharidar ='" & comboashkhas.value_combo.Replace("'", "''") & "' where tarikh_frosh ='" & tarikh_persianDatePicker.text.Replace("'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and noe_frosh<>8  "

                        takdata_execute_table.sqlExecute(sql)
                        ' The grid has not been reloaded yet, so kharidar_name here is still the
                        ' old name.
                        payam_msgbox("  نام خریدار  از   " & CType(grid.CurrentItem, DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")

                        grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" + tarikh_persianDatePicker.text.Replace("'", "''") + "')  where not isnull(noe_ashkhas,0) =71 ")

                    Else
                        ' A No answer restores the buyer name shown on the current row.
                        comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("kharidar_name")
                    End If
                End If

            Catch ex As Exception

            End Try

        End If
    End Sub


    ''' <summary>
    ''' Same action as the Alt shortcut on combokala: open kala_new for the typed text and take
    ''' public_name_kala back.
    ''' </summary>
    Private Sub combokala_ProcessNewValue()
        Dim form_kala As New kala_new(" این کالا { " + combokala.Text + " } قبلا تعریف نشده است ", combokala.Text)
        combokala.Text = public_name_kala

    End Sub

    ''' <summary>
    ''' Outside single-unit mode, leaving the item box resets the quantity to "0".
    ''' </summary>
    Private Sub combokala_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles combokala.LostFocus
        If chekbox_tak_vahed.IsChecked = False Then
            tedad.Text = "0"

        End If

    End Sub

    Private Sub combokala_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles combokala.PreviewKeyDown
        ' با کلید ترکیبی آلت جدید وارد شود
        If e.Key = System.Windows.Input.Key.LeftAlt Or e.Key = System.Windows.Input.Key.RightAlt Then
            Dim form_kala As New kala_new(" این کالا { " + combokala.Text + " } قبلا تعریف نشده است ", combokala.Text)
            combokala.Text = public_name_kala

        End If

    End Sub

    ''' <summary>
    ''' Runs only when box_name is "vazn", no grid selection change is in progress and tab_index is
    ''' 2. It copies the weight into tedad and sets arzesh to weight times fi; weight 3.5 with fi
    ''' 2000000 gives 7000000. A conversion failure is ignored.
    ''' </summary>
    Private Sub vazn_EditValueChanged(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles vazn.EditValueChanged
        If box_name <> "vazn" Then Exit Sub
        If Grid_SelectedI_temChanged = True Then Exit Sub
        Try
            If tab_index = 2 Then
                Dim i As Double
                Dim m As Double
                i = Convert.ToDouble(fi.EditValue)
                tedad.Text = vazn.Text
                m = Convert.ToDouble(e.NewValue)
                arzesh.Text = (m * i).ToString()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sums ojrat_ril over the invoice's rows and passes it, with type 2, the buyer name and the
    ''' date, to talaei_kardan_faktor.
    ''' </summary>
    Private Sub image_talaei_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_talaei.MouseDown
        Try
            Dim sqlstr As String
            Dim tr1 As Double
            sqlstr = "select sum(ojrat_ril) from  frosh  where   tarikh_frosh='" + tarikh_persianDatePicker.text.Replace("'", "''") + "' and frosh_shomareh_factor= '" + shomareh.Text.Replace("'", "''") + "'  "
            tr1 = takdata_execute_table.tak_Data(sqlstr)
            Dim tr As New talaei_kardan_faktor(2, tr1, comboashkhas.Text, tarikh_persianDatePicker.text)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Reads sabt_hesabdari of the frosh row with the highest id; when that is true, it moves to
    ''' the last invoice and forces sabt into the checked state.
    ''' </summary>
    Private Sub image_exit_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        Try
            Dim akhrin_ As Boolean = takdata_execute_table.tak_Data("select sabt_hesabdari  from frosh where id in(select max(id) from frosh)")
            If akhrin_ = "true" Then
                akharin_faktor()
                If sabt.ischecked = False Then
                    sabt.ischecked = True
                    sabt_Click(Nothing, Nothing)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Does nothing until both number and date are filled. Tab 0 refreshes through dayaft_shodeh,
    ''' tab 1 builds a frosh_kala panel from the current buyer, item and date, and tab 2 shows the
    ''' statement unless the buyer name contains the given word, in which case selection goes back
    ''' to tab 0. Tab 3 is never kept: it returns to tab 0 and opens namayesh_javaher_form.
    ''' </summary>
    Private Sub tab_control_1_SelectionChanging(sender As Object, e As TabControlSelectionChangingEventArgs) Handles tab_control_1.SelectionChanging
        Try
            If shomareh.Text = "" Or tarikh_persianDatePicker.text = "" Then Exit Sub

            If e.NewSelectedIndex = 0 Then
                dayaft_shodeh()
            End If

            If e.NewSelectedIndex = 1 Then
                ' ff2 is kept as a field so that taein_nerkh_kala can read the price when the
                ' panel's grid is double-clicked.
                ff2 = New frosh_kala
                ff2.kod_ashkhas = comboashkhas.value_combo
                ff2.kod_kala = combokala.value_combo
                ff2.tarikh = tarikh_persianDatePicker.text
                AddHandler ff2.grid.MouseDoubleClick, AddressOf taein_nerkh_kala
                AddHandler ff2.stack_nerkh_ha.MouseDown, AddressOf fakor_entekhab
                tab_2.Content = ff2
            End If
            If e.NewSelectedIndex = 2 Then
                If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                    msgbox1("صورت حساب مربوط به مشتریان متفرقه نمی باشد")
                    tab_control_1.SelectedIndex = 0
                    Exit Sub
                End If
                Dim ff As New frosh_sorat_hesab
                ff.kod_ashkhas = comboashkhas.value_combo
                tab_3.Content = ff
            End If
            If e.NewSelectedIndex = 3 Then
                tab_control_1.SelectedIndex = 0
                namayesh_javaher_form()
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Depends on ff2 having been built when tab 1 was opened.
    ''' </summary>
    Private Sub taein_nerkh_kala()
        fi.Text = ff2.nerkh_kala
    End Sub
    Private Sub fakor_entekhab()
        faktor_moshakhas()
    End Sub

    Private Sub frosh_form_tala_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        ' Ctrl shortcuts work while Ctrl is held down with the arrow, Home, End or P.
        If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
            ' Ctrl+Left runs faktor_badi and Ctrl+Right runs faktor_ghabli.
            If e.Key = Key.Left Then
                faktor_badi()
                Exit Sub
            End If
            If e.Key = Key.Right Then
                faktor_ghabli()
                Exit Sub
            End If
            If e.Key = Key.Home Then
                avalin_faktor()
                Exit Sub
            End If
            If e.Key = Key.End Then
                akharin_faktor()
                Exit Sub
            End If
            ' Ctrl+P prints with chap_auto forced on, then restores the user's setting.
            If e.Key = Key.P Then
                old_chap_auto = chap_auto
                chap_auto = True

                chap_faktor()
                chap_auto = old_chap_auto

            End If
        End If

        old_key = e.Key

        ' mLeftCtrlDown is true only when the key just pressed is the left Ctrl; any other key
        ' clears it.
        If e.Key = Key.LeftCtrl Then


            mLeftCtrlDown = True
        Else
            mLeftCtrlDown = False
        End If
        ' Insert starts a new invoice whatever the state of sabt or single-unit mode.
        If e.Key = Key.Insert Then
            factorjadid()

            Exit Sub
        End If
        ' Keystrokes are buffered as scanner input only in single-unit mode with sabt not checked.
        If (sabt.ischecked = True OrElse Not chekbox_tak_vahed.IsChecked = True) = True Then
            Exit Sub
        End If

        Dim s As String = mScanKeyConverter.ConvertToString(e.Key)

        ' Return or Tab ends a scanned code. If text_add_ok accepts it after ToEnglishNumber, the
        ' item is found by full_kod or barcode, priced, given the tedad_barkod_khan quantity and
        ' saved. Only then is the key marked handled.
        If e.Key.ToString = "Return" Or e.Key.ToString = "Tab" Then
            Console.WriteLine(_text)
            If text_add_ok(ToEnglishNumber(_text)) = True Then
                combokala.Focus()

                e.Handled = True
                Dim levelVazn As Double
                combokala.Text = takdata_execute_table.tak_Data("select name from kala where full_kod='" + _text.Replace("'", "''") + "' or barcode ='" + _text.Replace("'", "''") + "'")

                levelVazn = takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" + combokala.value_combo.Replace("'", "''") + "')")

                tedad.EditValue = tedad_barkod_khan.EditValue
                fi.EditValue = levelVazn
                save_insert()
                combokala.Focus()
                combokala.Text = ""

            End If
            ' The buffer is emptied whether or not the code was accepted, so a rejected scan does
            ' not run into the next one.
            _text = ""
            Exit Sub
        End If
        ' Any other key adds its converted text, so keys for 1 and 2 followed by Return offer the
        ' code "12".
        _text += s
    End Sub
    ''' <summary>
    ''' Changing the mode clears the item box.
    ''' </summary>
    Private Sub chekbox_tak_vahed_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles chekbox_tak_vahed.Click
        combokala.Text = ""
    End Sub

    Private Sub chekbox_tak_vahed_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles chekbox_tak_vahed.KeyDown
        If e.Key = System.Windows.Input.Key.Enter Then
            combo_noe_anbar.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Ignored before initialization; copies the mode into tic_scaner, shows the scan quantity box
    ''' only in single-unit mode and resets it to "1".
    ''' </summary>
    Private Sub chekbox_tak_vahed_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chekbox_tak_vahed.Unchecked, chekbox_tak_vahed.Checked
        If IsInitialized = False Then Exit Sub
        tic_scaner = chekbox_tak_vahed.IsChecked
        tedad_barkod_khan.Visibility = If(chekbox_tak_vahed.IsChecked = True, System.Windows.Visibility.Visible, System.Windows.Visibility.Collapsed)
        tedad_barkod_khan.Text = "1"
        grid.Focus()
    End Sub



    ''' <summary>
    ''' An edit that shortens the text by more than two characters at once is reverted: "125" to
    ''' empty (3) is undone, "12" to empty (2) is kept.
    ''' </summary>
    Private Sub tedad_barkod_khan_EditValueChanging(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles tedad_barkod_khan.EditValueChanging
        If Len(e.OldValue) - Len(e.NewValue) > 2 Then
            tedad_barkod_khan.Text = e.OldValue
        End If

    End Sub

    Private Sub tedad_barkod_khan_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles tedad_barkod_khan.KeyDown
        If e.Key = Windows.Input.Key.Enter Then grid.Focus()
    End Sub

    ''' <summary>
    ''' Drops the saved content and the frosh_kala panel so they are not held after the control
    ''' unloads.
    ''' </summary>
    Private Sub frosh_form_tala_Unloaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        ClearControls(Me)

        _Content = Nothing
        ff2 = Nothing

    End Sub

    ''' <summary>
    ''' Toggles the quantity mask between n3 and n0, copies it to tedad_format and resets the
    ''' quantity to 0.
    ''' </summary>
    Private Sub group_tedad_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_tedad.MouseDown
        ' تغییر فرمت نمایش تعداد

        If tedad.Mask = "n3" Then
            tedad.Mask = "n0"

        Else
            tedad.Mask = "n3"
        End If

        tedad_format.Mask = tedad.Mask
        tedad.Text = 0
    End Sub
    Private Sub group_vazn_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_vazn.MouseDown

        ' Toggles 0 and 1; any value other than 0 becomes 0.
        If noe_format_vazn_tala = 0 Then
            noe_format_vazn_tala = 1

        Else
            noe_format_vazn_tala = 0
        End If

        Dim s As String
        ' The update has no where clause, so every row of options gets the new format.
        s = "update options set  noe_format_vazn_tala  ='" & noe_format_vazn_tala & "'"
        takdata_execute_table.sqlExecute(s)
        payam_msgbox("فرمت نمایش وزن تغییر کرد . از فرم خارج شده و مجددا وارد شوید")
    End Sub
    ''' <summary>
    ''' Setting box_name to "tedad" turns off the weight-based price calculation in
    ''' vazn_EditValueChanged until it is set back to "vazn".
    ''' </summary>
    Private Sub tedad_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles tedad.GotFocus
        box_name = "tedad"
    End Sub
End Class
