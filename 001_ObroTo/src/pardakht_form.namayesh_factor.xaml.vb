' Handles the payment-voucher screen: it moves between saved vouchers, loads a voucher's rows into
' the grid, starts a new voucher and opens linked screens. The voucher on show is set by the
' shomareh text box and the date picker. Navigation methods fill those two fields from the
' pardakht table for the fiscal year sal_mali and then call namayesh_factor, which loads the grid.
' tarikh_shomareh_old remembers the last date plus number that was loaded, so paths that must
' force a reload clear it first. Child screens replace Me.Content after saving it in _Content, and
' exit_form puts it back.
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports ObroTo.StoredProcedures

Partial Public Class pardakht_form
	Inherits UserControl

	''' <summary>
	''' The same stack_sharh, stack_ashkhas1 and stac_popup1 controls are assigned into the group
	''' boxes of whichever DocumentPanel was selected, so the description, recipient and popup
	''' inputs follow the active tab. Each group's Content is set to Nothing before the assignment.
	''' Only DocumentPanel4 also reloads grid2 from asnad_daryafti_sandogh.
	''' </summary>
	Private Sub group_vorod_1_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Docking.Base.SelectedItemChangedEventArgs) Handles group_vorod_1.SelectedItemChanged

		If e.Item.Name = "DocumentPanel1" Then
			group_sharh1.Content = Nothing
			group_sharh1.Content = stack_sharh
			group_daryaft_konandeh1.Content = Nothing
			group_daryaft_konandeh1.Content = stack_ashkhas1
			group_popup1.Content = Nothing
			group_popup1.Content = stac_popup1
		End If


		If e.Item.Name = "DocumentPanel2" Then
			group_sharh2.Content = Nothing
			group_sharh2.Content = stack_sharh
			group_daryaft_konandeh2.Content = Nothing
			group_daryaft_konandeh2.Content = stack_ashkhas1

			group_popup2.Content = Nothing
			group_popup2.Content = stac_popup1
		End If


		If e.Item.Name = "DocumentPanel3" Then
			group_sharh3.Content = Nothing
			group_sharh3.Content = stack_sharh
			group_daryaft_konandeh3.Content = Nothing
			group_daryaft_konandeh3.Content = stack_ashkhas1
			group_popup3.Content = Nothing
			group_popup3.Content = stac_popup1
		End If


		If e.Item.Name = "DocumentPanel4" Then
			group_sharh4.Content = Nothing
			group_sharh4.Content = stack_sharh
			group_daryaft_konandeh4.Content = Nothing
			group_daryaft_konandeh4.Content = stack_ashkhas1
			grid2.ItemsSource = databasetable(" select * from dbo.asnad_daryafti_sandogh()")
			group_popup4.Content = Nothing
			group_popup4.Content = stac_popup1
		End If
		If e.Item.Name = "DocumentPanel5" Then
			group_sharh5.Content = Nothing
			group_sharh5.Content = stack_sharh
			group_daryaft_konandeh5.Content = Nothing
			group_daryaft_konandeh5.Content = stack_ashkhas1
			group_popup5.Content = Nothing
			group_popup5.Content = stac_popup1
		End If

	End Sub
	Private Sub group_grid_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles group_grid.PreviewKeyDown
		' Rows cannot be deleted from the keyboard while sabt is checked.
		If sabt.ischecked = True Then Exit Sub
		If e.Key = Key.Delete And del_record.IsEnabled Then _delete()
	End Sub
	Private Sub namayesh_motalebat_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown
		Dim k = payam_kod_bedehkaran_ril(1)
		' String comparison: any non-empty result is greater than "", so only a returned code
		' replaces the combo value.
		If k > "" Then
			combo_daryaftkonandeh1.value_combo = k
		End If
	End Sub

	Private Sub namayesh_motalebat_tala_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_motalebat_tala.MouseDown
		' The returned value is not used.
		Dim k = payam_kod_bedehkaran_tala()
	End Sub
	Private Sub refresh_shomareh()
		akharin_faktor()
	End Sub
	Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
		' Clearing the cached key lets the next namayesh_factor call reload even when the date and
		' number are unchanged.
		tarikh_shomareh_old = ""
		Dim sharte_sql = "SELECT [id],[name],[tepe]  FROM tafzil  where tepe=1"
		combo_pardakhtkonandeh2.ItemsSource = databasetable(sharte_sql).DefaultView
		combo_pardakhtkonandeh3.ItemsSource = databasetable(sharte_sql).DefaultView

		grid2.ItemsSource = databasetable(" select * from dbo.asnad_daryafti_sandogh()")
		' If shomareh is not numeric, Convert.ToInt32 throws and the exception is swallowed,
		' leaving the grid as it was.
		Try
			grid.ItemsSource = databasetable(" select * from dbo.pardakht_shomareh('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')")
		Catch ex As Exception
		End Try
	End Sub

	Private Sub combo_shomareh_SelectionChanged()
		namayesh_factor()
	End Sub
	Private Sub faktor_moshakhas()

		' shomareh_factor_pardakht and tarikh_factor_pardakht are set outside this code and select
		' the voucher to open.
		shomareh.Text = shomareh_factor_pardakht
		tarikh_persianDatePicker.text = tarikh_factor_pardakht

		namayesh_factor()
	End Sub

	''' <summary>
	''' Finds the voucher just before the current one in (tarikh, shomareh) order. That is a lower
	''' number on the same date, or any earlier date, taking the top row in descending order. If
	''' there is none, it falls back to the first voucher.
	''' </summary>
	Private Sub faktor_ghabli()
		Dim shomareh1 As String
		' The original number is kept because the first query overwrites shomareh.Text, and the
		' date query below must still compare against it. Example: on date D with number 5, if the
		' previous voucher is number 3 on D, the box becomes 3 and the date query, still using 5,
		' returns D.
		shomareh1 = shomareh.Text
		shomareh.Text = tak_Data("select top(1) shomareh  from pardakht  where bayegani ='" & sal_mali & "'  and  ((tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and shomareh <'" & Replace(shomareh.Text, "'", "''") & "' ) or (tarikh <'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' )) order by tarikh desc ,shomareh desc ")

		If shomareh.Text = Nothing Or shomareh.Text = "" Then
			avalin_faktor()
			Exit Sub
		End If
		tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from pardakht  where bayegani ='" & sal_mali & "' and ((tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and shomareh <'" & Replace(shomareh1, "'", "''") & "' ) or (tarikh <'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' )) order by tarikh desc ,shomareh desc ")

		combo_shomareh_SelectionChanged()
	End Sub

	''' <summary>
	''' Mirror of faktor_ghabli: it takes the next voucher in ascending (tarikh, shomareh) order and
	''' falls back to the last voucher when there is none.
	''' </summary>
	Private Sub faktor_badi()
		Dim shomareh1 As String
		shomareh1 = shomareh.Text
		shomareh.Text = tak_Data("select top(1) shomareh  from pardakht  where bayegani ='" & sal_mali & "'  and ((tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and shomareh >'" & Replace(shomareh.Text, "'", "''") & "' ) or (tarikh >'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' )) order by tarikh,shomareh  ")

		If shomareh.Text = Nothing Or shomareh.Text = "" Then
			akharin_faktor()
			Exit Sub
		End If
		tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from pardakht  where bayegani ='" & sal_mali & "'   and ((tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and shomareh >'" & Replace(shomareh1, "'", "''") & "' ) or (tarikh >'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' )) order by tarikh,shomareh  ")

		combo_shomareh_SelectionChanged()
	End Sub
	''' <summary>
	''' Loads the earliest voucher of the fiscal year. With no vouchers, it proposes number 1 on
	''' today's date, tarikh_roz.
	''' </summary>
	Private Sub avalin_faktor()
		shomareh.Text = tak_Data("select top(1) shomareh  from pardakht  where bayegani ='" & sal_mali & "'    order by tarikh ,shomareh ")
		tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from pardakht  where bayegani ='" & sal_mali & "'    order by tarikh ,shomareh  ")
		If shomareh.Text = Nothing Or shomareh.Text = "" Then
			shomareh.Text = "1"
			tarikh_persianDatePicker.text = tarikh_roz
		End If
		combo_shomareh_SelectionChanged()
	End Sub
	''' <summary>
	''' Loads the latest voucher of the fiscal year, with the same number 1 and today fallback when
	''' the table is empty.
	''' </summary>
	Private Sub akharin_faktor()
		shomareh.Text = tak_Data("select top(1) shomareh  from pardakht  where bayegani ='" & sal_mali & "'   order by tarikh desc ,shomareh desc  ")
		tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh  from pardakht  where bayegani ='" & sal_mali & "'   order by tarikh desc ,shomareh desc  ")
		If shomareh.Text = Nothing Or shomareh.Text = "" Then
			shomareh.Text = "1"
			tarikh_persianDatePicker.text = tarikh_roz
		End If
		combo_shomareh_SelectionChanged()
	End Sub
	''' <summary>
	''' Prepares a blank voucher. It stops with a message when active_program is False.
	''' </summary>
	Private Sub factorjadid()
		If active_program = False Then
			payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
			Exit Sub
		End If
		checbox_eslah.IsChecked = False
		tarikh_shomareh_old = ""
		factor_new = True
		combo_not_chage = True
		combo_not_chage = False

		Try
			grid.ItemsSource = Nothing
			' When today falls outside the fiscal year, the date becomes the latest voucher date
			' already stored, or tarikh_roz_sal() if the year has none.
			If kontrol_tarikh_salmali(tarikh_roz) = False Then
				tarikh = tak_Data("select isnull(max(tarikh),'" & tarikh_roz_sal() & "') from pardakht where bayegani='" & sal_mali & "'")
			Else
				tarikh = tarikh_roz_sal()
			End If
			tarikh_persianDatePicker.text = tarikh
			' The number is the highest shomareh in the whole fiscal year plus one, not the
			' highest for the chosen date. Example: a highest of 41 gives 42, and an empty year
			' gives isnull 0 + 1 = 1.
			shomareh.Text = Convert.ToInt32(tak_Data(" select isnull(( select top(1) shomareh  from pardakht  where bayegani ='" & sal_mali & "'   order by shomareh desc ),0) ")) + 1
			sabt.ischecked = False
		Catch ex As Exception
		End Try
		' Focus goes to the month part of the date, then a Tab key press and release (flag 2) is
		' simulated to move focus one field on.
		tarikh_persianDatePicker.t_mah.Focus()
		Call keybd_event(VK_TAB, 0, 0, 0)
		Call keybd_event(VK_TAB, 0, 2, 0)
	End Sub

	''' <summary>
	''' Pressing Enter in the year field checks the date against the fiscal year from shoroe_sal to
	''' payan_sal. If it falls outside, a message is shown and focus returns to the picker.
	''' Otherwise the voucher is loaded.
	''' </summary>
	Private Sub tarikh_persianDatePicker_t_sal_KeyDown(sender As Object, e As KeyEventArgs)
		If e.Key = Key.Return Then
			Try
				If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
					msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
					tarikh_persianDatePicker.Focus()
					Exit Sub
				Else
					namayesh_factor()
				End If
			Catch ex As Exception
			End Try
		End If
	End Sub
	Private Sub shomareh_KeyDown(sender As Object, e As KeyEventArgs) Handles shomareh.KeyDown
		' Enter always reloads. For an existing record it also moves focus to the date picker.
		If e.Key = Key.Return And Not new_record Then tarikh_persianDatePicker.Focus()
		If e.Key = Key.Return Then namayesh_factor()
	End Sub
	''' <summary>
	''' Loads the grid for the current number and date through pardakht_shomareh. It does nothing
	''' when the number is empty or matches the last loaded key.
	''' </summary>
	Private Sub namayesh_factor()
		Try
			If shomareh.Text = "" Then Exit Sub
			If tarikh_persianDatePicker.text & shomareh.Text = tarikh_shomareh_old Then Exit Sub
			grid.ItemsSource = databasetable(" select * from dbo.pardakht_shomareh('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')")
			' A first row without a positive id means no saved voucher exists for this key, so the
			' form is treated as a new voucher.
			If Not grid.GetCellValue(0, "id") > 0 Then factor_new = True
		Catch ex As Exception
			msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh_persianDatePicker.text, "پیام سیستم", 1)
		End Try
		' The key is stored even after a failed load, so pressing Enter again on the same values
		' will not retry until the key is cleared.
		tarikh_shomareh_old = tarikh_persianDatePicker.text & shomareh.Text
	End Sub
	Private Sub exit_form(sender As Object, e As RoutedEventArgs)
		' Shared exit handler for the ledger, document and other-receipts screens: it restores the
		' voucher screen saved in _Content.
		Me.Content = _Content
	End Sub
	Private Sub namayesh_daftar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_daftar.MouseDown
		' An unsaved voucher is saved through sabt_Click before the ledger is opened.
		If sabt.ischecked = False Then
			sabt.ischecked = True
			sabt_Click(Nothing, Nothing)
		End If

		Dim F = e.Source
		' The account shown in the ledger depends on the payment type. Cash uses the current user,
		' cheque and transfer use their payer combos, another party's cheque uses the selected
		' grid2 row, and currency payment uses the recipient combo.
		If noe_pardakht_item = "پرداخت -  نقدی" Then name_hesab_daftar = name_user
		If noe_pardakht_item = "پرداخت - صدور چک" Then name_hesab_daftar = combo_pardakhtkonandeh2.Text
		If noe_pardakht_item = "پرداخت - حواله یا کارت به کارت" Then name_hesab_daftar = combo_pardakhtkonandeh3.Text
		If noe_pardakht_item = "پرداخت - تحویل چک سایر اشخاص" AndAlso grid2.CurrentItem IsNot Nothing Then name_hesab_daftar = CType(grid2.CurrentItem, DataRowView)("pardakht_konandeh_name")
		If noe_pardakht_item = "پرداخت ارزی" Then name_hesab_daftar = combo_daryaftkonandeh1.Text

		_Content = Me.Content

		Dim daftar As New dafdar_tafzil
		' If the user lacks access to the ledger form, the screen is not swapped.
		If Not dasrasi_user_form_loaded(daftar.Uid) Then Exit Sub
		AddHandler daftar.image_exit.MouseDown, AddressOf exit_form
		Me.Content = daftar
	End Sub
	Private Sub namayesh_sanad_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_sanad.MouseDown
		If sabt.ischecked = False Then
			sabt.ischecked = True
			sabt_Click(Nothing, Nothing)
		End If
		' Looks up the accounting document created for this voucher (noe=4, same date and voucher
		' number), using 0 when shomareh_update is null. The result is passed to form_sanad
		' through shared variables.
		shomareh_sanad_namayesh = str_num(tak_Data("select top(1) isnull(shomareh_update ,0) from hesab_asnad_auto  where noe=4 and tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor=" & num(shomareh.Text)))
		tarikh_sanad_hesabdari = tarikh_persianDatePicker.text

		_Content = Me.Content
		Dim sanad As New form_sanad
		If Not dasrasi_user_form_loaded(sanad.Uid) Then Exit Sub
		AddHandler sanad.image_exit.MouseDown, AddressOf exit_form
		Me.Content = sanad


	End Sub
	Private Sub combo_daryaftkonandeh1_LostFocus(sender As Object, e As RoutedEventArgs) Handles combo_daryaftkonandeh1.LostFocus
		' Shows all five popup groups only when the recipient is a person of type 3 or 4. The
		' check is a string comparison of the returned id against "0".
		If tak_Data("select top(1) id  FROM ashkhas  where id='" & Replace(combo_daryaftkonandeh1.value_combo, "'", "''") & "' and noe in (3,4)") > "0" Then
			group_popup1.Visibility = Windows.Visibility.Visible
			group_popup2.Visibility = Windows.Visibility.Visible
			group_popup3.Visibility = Windows.Visibility.Visible
			group_popup4.Visibility = Windows.Visibility.Visible
			group_popup5.Visibility = Windows.Visibility.Visible
		Else
			group_popup1.Visibility = Windows.Visibility.Hidden
			group_popup2.Visibility = Windows.Visibility.Hidden
			group_popup3.Visibility = Windows.Visibility.Hidden
			group_popup4.Visibility = Windows.Visibility.Hidden
			group_popup5.Visibility = Windows.Visibility.Hidden
		End If

		' The note icon appears when the recipient has a row in yaddasht.
		If tak_Data("select isnull((select top(1) id from yaddasht where kod='" & Replace(combo_daryaftkonandeh1.value_combo, "'", "''") & "'),0)") > "0" Then
			image_yaddasht.Visibility = Windows.Visibility.Visible
		Else
			image_yaddasht.Visibility = Windows.Visibility.Hidden
		End If
		' The three amounts are reset before the balance lookup, so they stay 0 for general or
		' miscellaneous recipients, for a failed lookup and for a positive balance.
		ril1.EditValue = 0
		ril2.EditValue = 0
		ril3.EditValue = 0
		Try

			If InStr(combo_daryaftkonandeh1.Text, "متفرقه") > 0 Or InStr(combo_daryaftkonandeh1.Text, "اشخاص") > 0 Then Exit Sub
			' Takes the recipient's latest running balance (highest radif) and negates it.
			' Example: mandeh -1500000 becomes 1500000 and fills all three amounts, while mandeh
			' 200 becomes -200 and leaves them at 0.
			Dim mablaghh As Double = tak_Data("SELECT top(1)  mandeh FROM  dbo.sorat_hesab_kol('" & Replace(combo_daryaftkonandeh1.value_combo, "'", "''") & "', '1') ORDER BY radif DESC")
			mablaghh = num(-mablaghh)
			If mablaghh >= 0 Then
				ril1.EditValue = mablaghh
				ril2.EditValue = mablaghh
				ril3.EditValue = mablaghh
			End If

		Catch ex As Exception
		End Try
	End Sub

	Private Sub image_daryaft_sayer_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_daryaft_sayer.MouseDown
		_Content = Me.Content
		' Opens the other-receipts screen with the current date and noe = 2.
		Dim sayer As New daryaft_sayer
		If Not dasrasi_user_form_loaded(sayer.Uid) Then Exit Sub
		sayer.tarikh = tarikh_persianDatePicker.text
		sayer.noe = 2
		AddHandler sayer.image_exit.MouseDown, AddressOf exit_form
		Me.Content = sayer
	End Sub
	Private Sub pardakht_form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
		' Enter is turned into a simulated Tab, so Enter moves between fields across the whole
		' form.
		If e.Key = Key.Enter Then
			Call keybd_event(VK_TAB, 0, 0, 0)
			Call keybd_event(VK_TAB, 0, 2, 0)
		End If

		' With Ctrl held, Left goes to the next voucher and Right to the previous one.
		If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
			If e.Key = Key.Left Then
				faktor_badi()
				Exit Sub
			ElseIf e.Key = Key.Right Then
				faktor_ghabli()
				Exit Sub
			ElseIf e.Key = Key.Home Then
				' Ctrl+Home jumps to the first voucher and Ctrl+End to the last.
				avalin_faktor()
				Exit Sub
			ElseIf e.Key = Key.End Then
				akharin_faktor()
				Exit Sub
			End If
		End If
		' old_key records the last key that was not handled by Ctrl navigation.
		old_key = e.Key
	End Sub

	Private Sub group_daryaft_konandeh1_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_daryaft_konandeh1.MouseDown
		' While the note icon is visible, clicking a recipient group does not switch modes.
		If image_yaddasht.Visibility = Windows.Visibility.Visible Then Exit Sub
		hazineh_or_pardakht()
	End Sub
	Private Sub group_daryaft_konandeh2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_daryaft_konandeh2.MouseDown
		If image_yaddasht.Visibility = Windows.Visibility.Visible Then Exit Sub
		hazineh_or_pardakht()
	End Sub
	Private Sub group_daryaft_konandeh3_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_daryaft_konandeh3.MouseDown
		If image_yaddasht.Visibility = Windows.Visibility.Visible Then Exit Sub
		hazineh_or_pardakht()
	End Sub
	Private Sub group_daryaft_konandeh4_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_daryaft_konandeh4.MouseDown
		If image_yaddasht.Visibility = Windows.Visibility.Visible Then Exit Sub
		hazineh_or_pardakht()
	End Sub
	Private Sub group_daryaft_konandeh5_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_daryaft_konandeh5.MouseDown
		If image_yaddasht.Visibility = Windows.Visibility.Visible Then Exit Sub
		hazineh_or_pardakht()
	End Sub
	''' <summary>
	''' Toggles one shared mode flag and copies it to all five flags, so every panel shows the same
	''' mode. In recipient mode, the combo lists people, tafzil types 2 and 4, and operator id 46.
	''' In expense mode, it lists tafzil type 5. The selection resets to the first item.
	''' </summary>
	Private Sub hazineh_or_pardakht()
		noe_daryaft_konahdeh_chek_sayerin1 = Not noe_daryaft_konahdeh_chek_sayerin1
		noe_daryaft_konahdeh_chek_sayerin2 = noe_daryaft_konahdeh_chek_sayerin1
		noe_daryaft_konahdeh_chek_sayerin3 = noe_daryaft_konahdeh_chek_sayerin1
		noe_daryaft_konahdeh_chek_sayerin4 = noe_daryaft_konahdeh_chek_sayerin1
		noe_daryaft_konahdeh_chek_sayerin5 = noe_daryaft_konahdeh_chek_sayerin1
		If noe_daryaft_konahdeh_chek_sayerin1 = True Then
			group_daryaft_konandeh1.Header = " نام دریافت کننده  "
		Else
			group_daryaft_konandeh1.Header = " بابت پرداخت هزینه "
		End If

		If noe_daryaft_konahdeh_chek_sayerin1 = True Then
			group_daryaft_konandeh2.Header = " نام دریافت کننده  "
		Else
			group_daryaft_konandeh2.Header = " بابت پرداخت هزینه "
		End If

		If noe_daryaft_konahdeh_chek_sayerin1 = True Then
			group_daryaft_konandeh3.Header = " نام دریافت کننده  "
		Else
			group_daryaft_konandeh3.Header = " بابت پرداخت هزینه "
		End If

		If noe_daryaft_konahdeh_chek_sayerin1 = True Then
			group_daryaft_konandeh4.Header = " نام دریافت کننده  "
		Else
			group_daryaft_konandeh4.Header = " بابت پرداخت هزینه "
		End If

		If noe_daryaft_konahdeh_chek_sayerin1 = True Then
			group_daryaft_konandeh5.Header = " نام دریافت کننده  "
		Else
			group_daryaft_konandeh5.Header = " بابت پرداخت هزینه "
		End If

		If noe_daryaft_konahdeh_chek_sayerin1 = True Then
			combo_daryaftkonandeh1.sql_data_String = "select name,id  from ashkhas  union all SELECT [name], [id] FROM tafzil  where tepe in(2,4)  union all SELECT [name], [id] FROM tafzil_oprator   where id in(46)"
			combo_daryaftkonandeh1.name_bank = "ashkhas"
			combo_daryaftkonandeh1.SelectedIndex = 0
		Else
			combo_daryaftkonandeh1.sql_data_String = "SELECT [name], [id] FROM tafzil  where tepe=5"
			combo_daryaftkonandeh1.name_bank = "hazineh"
			combo_daryaftkonandeh1.SelectedIndex = 0
		End If

	End Sub

	Private Sub sharh_save_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles sharh_save.MouseDown
		' Only the first 25 characters are stored. The delete below matches the same 25 characters.
		Dim sql As String = "insert sharh_pishfarz (name) VALUES(N'" & Replace(Left(sharh1.Text, 25), "'", "''") & "')"
		sqlExecute(sql)
		payam_msgbox("شرح پیش فرض ذخیره شد")
	End Sub
	Private Sub sharh_del_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles sharh_del.MouseDown
		' Deletes every saved description whose text equals the first 25 characters of sharh1.
		Dim sql As String = "delete sharh_pishfarz  where name=N'" & Replace(Left(sharh1.Text, 25), "'", "''") & "'"
		sqlExecute(sql)
		payam_msgbox("شرح پیش فرض حذف شد")
	End Sub
End Class
