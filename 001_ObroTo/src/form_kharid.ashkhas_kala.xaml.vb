' Event handlers for a purchase invoice screen: choosing the supplier and goods, entering quantity
' and unit price, switching tabs, opening side dialogs, and showing the invoice lines in the grid.
' The invoice is identified throughout by shomareh.Text together with
' tarikh_persianDatePicker.text, and both are built into every SQL statement that reads or changes
' its rows. Handlers that change stored data or close a dialog call grid_update afterwards to
' reload the grid. Several dialogs hand their result back through shared values such as
' name_hesab_daftar and public_name_kala, which are read right after the dialog is constructed.
Imports System.Windows.Input
Imports sharik_sql.StoredProcedures
Imports DevExpress.Xpf.Core


Partial Public Class form_kharid
	Inherits System.Windows.Controls.UserControl

	''' <summary>
	''' If sabt is not yet checked, it is checked and its click handler runs first, so the invoice
	''' is in the saved state before its accounting document is looked up and the view switches to
	''' form_sanad.
	''' </summary>
	Private Sub namayesh_sanad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sanad.MouseDown
		If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
		End If
        ' Takes the first hesab_asnad_auto row with noe 1 for this date and invoice number; isnull
        ' turns a null shomareh_update into 0, and doubling single quotes keeps the date text
        ' inside its SQL literal.
        shomareh_sanad_namayesh = str_num(tak_Data("select top(1) isnull(shomareh_update,0) from hesab_asnad_auto   where noe in (1) and tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor=" & num(Me.shomareh.Text)))
		tarikh_sanad_hesabdari = tarikh_persianDatePicker.text
		' The current content is kept in _Content before it is replaced; if the access check below
		' fails, _Content is still set but the view does not change.
		Me._Content = Me.Content
		Dim userControl = New form_sanad
		If Not dasrasi_user_form_loaded(userControl.Uid) Then
			Exit Sub
		End If
		AddHandler userControl.image_exit.MouseDown, AddressOf exit_form
		Me.Content = userControl
	End Sub

	Private Sub comboashkhas_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles comboashkhas.PreviewKeyDown
		' Alt opens ashkhas_new with the typed text, and the combo then takes whatever
		' name_hesab_daftar holds afterwards.
		If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then
            Dim an As New ashkhas_new(" این نام { " & comboashkhas.Text & " } قبلا تعریف نشده است ", comboashkhas.Text)
            comboashkhas.Text = name_hesab_daftar
        End If
		If e.Key = Key.Enter Then
			' Nothing happens when value_combo is "0" or the grid has no visible rows.
			If comboashkhas.value_combo = "0" Or Me.grid.VisibleRowCount = 0 Then Exit Sub
			Try
				If Me.grid.VisibleRowCount > 0 Then
					' Offers a change only while sabt is unchecked, and only when the typed name
					' differs from the current row's frosher_name, or when the row's noe_ashkhas
					' is "1" but the typed name lacks the keyword tested below.
					If (comboashkhas.Text <> CType(grid.CurrentItem, DataRowView)("frosher_name").ToString Or (InStr(comboashkhas.Text, "تنخواه") = 0 And CType(grid.CurrentItem, DataRowView)("noe_ashkhas").ToString = "1")) And sabt.ischecked = False Then
						If msgbox_eslah(" آیا مایلید نام فروشنده  از   " & CType(grid.CurrentItem, DataRowView)("frosher_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", 4, "تغییر نام فروشنده") = 6 Then
							' Only rows of this date and invoice number with kod_noe_kharid 0 to
							' 3, tolidi false or null, and nahveh_tasvieh other than 13 get the
							' new supplier code. A non-numeric invoice number makes
							' Convert.ToInt32 throw, and the empty Catch then ends the handler
							' before any update runs.
							Dim s = "update kharid set kod_froshandeh ='" & Replace(comboashkhas.value_combo, "'", "''") & "' where tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  shomareh_factor  = " & Convert.ToInt32(Me.shomareh.Text) & " and  kod_noe_kharid in(0,1,2,3) and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103  and isnull(nahveh_tasvieh,0)<>13  "
                            sqlExecute(s)
							' These two tests are complementary, so exactly one runs: noe_ashkhas
							' becomes 1 when the name contains the keyword and 0 otherwise, using
							' the same row filter as the supplier update.
							If InStr(comboashkhas.Text, "تنخواه") > 0 Then
								Dim s4 = "update kharid set noe_ashkhas=1 where tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  shomareh_factor  = " & Convert.ToInt32(Me.shomareh.Text) & " and  kod_noe_kharid in(0,1,2,3) and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103  and isnull(nahveh_tasvieh,0)<>13  "
                                sqlExecute(s4)
							End If
							If InStr(comboashkhas.Text, "تنخواه") = 0 Then
								Dim s4 = "update kharid set noe_ashkhas=0 where tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  shomareh_factor  = " & Convert.ToInt32(Me.shomareh.Text) & " and  kod_noe_kharid in(0,1,2,3) and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103  and isnull(nahveh_tasvieh,0)<>13  "
                                sqlExecute(s4)
							End If
							payam_msgbox(" نام فروشنده  از   " & CType(grid.CurrentItem, DataRowView)("frosher_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
							grid_update()
						Else
							' Declining puts the current row's supplier name back into the combo.
							comboashkhas.Text = CType(grid.CurrentItem, System.Data.DataRowView)("frosher_name")
						End If
					End If
				End If
			Catch ex As Exception
			End Try
		End If
	End Sub

	Private Sub combokala_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles combokala.GotFocus
		' Both quantity editors are reset to 0 whenever the goods combo gains focus.
		tedad.EditValue = 0
		tedad_farei.EditValue = 0
	End Sub

	Private Sub combokala_ProcessNewValue() Handles combokala.ProcessNewValue

        ' Text that matches no existing goods opens kala_new, and the combo then takes
        ' public_name_kala as it stands afterwards.
        Dim ak As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
        combokala.Text = public_name_kala
	End Sub

	Private Sub tab_control_1_SelectionChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control_1.SelectionChanging
		' Tab changes build nothing unless both the invoice number and the date are filled in.
		If shomareh.Text = "" Or tarikh_persianDatePicker.text = "" Then
			Exit Sub
		End If
		If e.NewSelectedIndex = 1 Then
			' A new kharid_kala is built on every switch to tab 1, filtered by supplier, goods and
			' date; double-clicking its grid runs faktor_moshakhas through fakor_entekhab.
			Dim sanad_control As New kharid_kala
			sanad_control.kod_ashkhas = comboashkhas.value_combo
			sanad_control.kod_kala = combokala.value_combo
			sanad_control.tarikh = tarikh_persianDatePicker.text
            AddHandler sanad_control.grid.MouseDoubleClick, AddressOf fakor_entekhab
            Me.tab_2.Content = sanad_control
		End If

		If e.NewSelectedIndex = 2 Then
			' If the supplier name contains this keyword, the tab snaps back to 0 and no statement
			' control is built.
			If InStr(comboashkhas.Text, "متفرقه") > 0 Then
				tab_control_1.SelectedIndex = 0
				msgbox1("صورت حساب مربوط به مشتریان متفرقه نمی باشد", "", 0)
				Exit Sub
			End If
			Dim sanad_control As New frosh_sorat_hesab
			sanad_control.kod_ashkhas = comboashkhas.value_combo
			Me.tab_3.Content = sanad_control
		End If
	End Sub

	Private Sub fakor_entekhab()
		faktor_moshakhas()
	End Sub

	Private Sub group_tedad_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles group_tedad.MouseDown
		' While tedad_kol is positive the mask is forced to whole numbers. Otherwise it toggles
		' between n0 and n3, copies the mask to tedad_format and clears the value: for example, n0
		' with tedad_kol 0 becomes n3 with text 0.
		If tedad.tedad_kol > 0 Then
			tedad.mask = "n0"
		Else
			If tedad.mask = "n3" Then
				tedad.mask = "n0"
			Else
				tedad.mask = "n3"
			End If
			tedad_format.Mask = tedad.mask
			tedad.text = 0
		End If

	End Sub

	Private Sub tedad_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles tedad.GotFocus
		' The goods code is copied into both quantity editors at the moment quantity gets focus.
		tedad.kod_kala = combokala.value_combo
		tedad_farei.kod_kala = tedad.kod_kala
	End Sub

	Private Sub tedad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tedad.KeyDown

		If tedad.tedad_kol > 0 Then
		Else
			' With tedad_kol not positive, a period or decimal key switches the mask to three
			' decimals and appends ".0", so "5" becomes "5.0".
			If e.Key = Key.OemPeriod Or e.Key = Key.Decimal Then
				tedad.mask = "n3"
				tedad_format.Mask = tedad.mask
				tedad.text = tedad.text & ".0"
			End If
		End If
	End Sub

	Private Sub fi_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles fi.GotFocus
		' Suggests the last purchase price: the newest row by id for this goods code with
		' kod_froshandeh above 1000 and nahveh_tasvieh 0 or null, as arzesh_kol divided by tedad
		' and converted to bigint. For example, 1000000 over 3 gives 333333. nullif turns a zero
		' tedad into null, and the outer isnull yields 0 for that case or when no row exists.
		Dim p As String = "select isnull((SELECT TOP (1) convert(bigint,( arzesh_kol / nullif(tedad, 0)))  AS fi_kala  FROM dbo.kharid WHERE (kod_kala = '" & Replace(combokala.value_combo, "'", "''") & "') and kod_froshandeh>1000 and isnull(nahveh_tasvieh,0) =0  ORDER BY id DESC),0)"
		Dim fi As Double = tak_Data(p)

		' When noe_faaliat is 9 the price goes into box_arz instead of the fi box.
		If noe_faaliat = 9 Then
			box_arz.textbox_asli.EditValue = fi
		Else
			Me.fi.Text = fi
		End If


	End Sub

	Private Sub image_porsant_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles image_porsant.Click
		' Runs only for a saved invoice and only when the dialog returns 6; the cost dialog
		' receives mode 1 plus the supplier, date and invoice number, and the grid reloads when
		' that dialog unloads.
		If sabt.ischecked = False Then Exit Sub
		If msgbox_hazf("آیا هزینه های دیگر برای این خرید داشته اید ؟ ", 4, "هزینه های خرید شامل پورسانت و حق العمل و کرایه پرداختی ") <> 6 Then Exit Sub
		Dim pr As New kharid_porsant_hagholamal(1, comboashkhas.Text, comboashkhas.value_combo, tarikh_persianDatePicker.text, shomareh.Text)
		AddHandler pr.Unloaded, AddressOf exit_porsant
	End Sub

    Private Sub exit_porsant()
		grid_update()
    End Sub

	Private Sub image_afzodani_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_afzodani.MouseDown
		save_insert_afzayesh_kahesh()
	End Sub

	Private Sub frosh_mostaghim()
		' The purchase number and date are published to shared values before kharid_to_frosh is
		' built. The sales number is the highest frosh_shomareh_factor for the current sal_mali,
		' ignoring noe_frosh 8, plus one: 41 gives 42, and no rows give 1.
		shomareh_factor_kharid = Me.shomareh.Text
		tarikh_factor_kharid = Me.tarikh_persianDatePicker.text
		shomareh_factor_frosh = tak_Data("SELECT   isnull(max(frosh_shomareh_factor),0)+1 as shomareh  FROM dbo.frosh   where bayegani ='" & sal_mali & "' and noe_frosh<>8 ")
		tarikh_factor_frosh = tarikh_factor_kharid

		Dim fro As New kharid_to_frosh(0)
	End Sub

	Private Sub combo_noe_anbar_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combo_noe_anbar.PreviewKeyDown
		If e.Key = Key.Enter Then
			combokala.Focus()
		End If
	End Sub

	Private Sub label_mob_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles label_mob.MouseDown
		' Each click moves noe_tel through 0, 1, 2, 3 and back to 0, showing mobile_1, mobile_2,
		' tel or fax in turn. Only mobile_1 is read without isnull.
		noe_tel = noe_tel + 1
		If noe_tel > 3 Then noe_tel = 0
		If noe_tel = 0 Then label_mob.Content = tak_Data("select mobile_1 from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
		If noe_tel = 1 Then label_mob.Content = tak_Data("select isnull(mobile_2,'') from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
		If noe_tel = 2 Then label_mob.Content = tak_Data("select isnull(tel,'') from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
		If noe_tel = 3 Then label_mob.Content = tak_Data("select isnull(fax,'') from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
	End Sub

	Private Sub sabt_ashkhas_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles sabt_ashkhas.MouseDown
        Dim ashkhas_control As New ashkhas_form
        Dim forms As New Win_Nemoneh
        ' Every selection change in the supplier grid writes the chosen name into the combo;
        ' eslah_name starts the grid at the current supplier text.
        AddHandler ashkhas_control.grid.SelectedItemChanged, AddressOf ashkhas_grid_SelectedItemChanged
        ashkhas_control.eslah_name = comboashkhas.Text
        forms.user_control = ashkhas_control
	End Sub

	Private Sub ashkhas_grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)
		Try
			comboashkhas.Text = CType(CType(e.Source, DevExpress.Xpf.Grid.GridControl).SelectedItem, System.Data.DataRowView)("name")
            ' The daraei code is looked up by value_combo as it stands after Text was set; any
            ' failure is swallowed and leaves the earlier values.
            Me.TextBox_daraei.Text = tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & Replace(comboashkhas.value_combo, "'", "''") & "'")
		Catch ex As Exception
		End Try
	End Sub

    Private Sub label_name_froshandeh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles label_name_froshandeh.MouseDown
        Dim sn As New ashkhas_sayer(comboashkhas.value_combo, comboashkhas.Text)
    End Sub

	Private Sub new_kala_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles new_kala.MouseDown

        Dim kl As New kala_new(" کالای جدید را اضافه کنید ", combokala.Text, "")
        combokala.Text = public_name_kala
	End Sub

	Private Sub group_lookup_kala_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_lookup_kala.MouseDown
		' The two icons are toggled independently, so if they start in different states they stay
		' opposite each other.
		If new_kala.Visibility = Windows.Visibility.Visible Then
			new_kala.Visibility = Windows.Visibility.Collapsed
		Else
			new_kala.Visibility = Windows.Visibility.Visible
		End If
		If new_kala_afzodan.Visibility = Windows.Visibility.Visible Then
			new_kala_afzodan.Visibility = Windows.Visibility.Collapsed
		Else
			new_kala_afzodan.Visibility = Windows.Visibility.Visible
		End If

	End Sub

	Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
		Try
			' The listed numeric columns are shown through format_number_ril. For noe_faaliat 9,
			' pish_farz_1_frosh is formatted again with format_number_ril2, overriding the first
			' text. A value CDbl cannot convert, such as DBNull, throws, and the empty Catch keeps
			' the grid's default text.
			If e.Column.FieldName = "tedad" Or e.Column.FieldName = "vazn" Or e.Column.FieldName = "fi_kharid" Or e.Column.FieldName = "fi_arz" Or e.Column.FieldName = "arzesh_arz" Or e.Column.FieldName = "pish_farz_1_frosh" Then
				e.DisplayText = format_number_ril(CDbl(e.Value))
			End If
			If noe_faaliat = 9 And e.Column.FieldName = "pish_farz_1_frosh" Then
				e.DisplayText = format_number_ril2(CDbl(e.Value))
			End If
		Catch ex As Exception
		End Try
	End Sub

	Private Sub new_kala_afzodan_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles new_kala_afzodan.MouseDown

		Try

			' Empty goods text opens nothing; otherwise kala_new_add is shown modally with the
			' current code and name.
			If combokala.Text = "" Then Exit Sub
			Dim kl As New kala_new_add
			AddHandler kl.Unloaded, AddressOf kala_new_add_close
			kl.kodkala = combokala.value_combo
			kl.namekala = combokala.Text
			kl.ShowDialog()

		Catch ex As Exception
		End Try

	End Sub

	Private Sub kala_new_add_close()
		' After that dialog closes, the combo takes the name yielded by this query over kala
		' ordered by highest id first.
		combokala.Text = tak_Data("SELECT   TOP (1) PERCENT name FROM  dbo.kala ORDER BY id DESC")
	End Sub

	Private Sub image_takhfif_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_takhfif.MouseDown
		' The three discount columns are toggled together and the discount percent and total
		' columns are placed right after the pre-discount price. Cell editing and cell navigation
		' stay on only while the discount column is visible; otherwise navigation falls back to
		' whole rows.
		fild_ghimat_ghabl_takhfif.Visible = Not fild_ghimat_ghabl_takhfif.Visible
		fild_darsad_takhfif.Visible = Not fild_darsad_takhfif.Visible
		fild_raygan.Visible = Not fild_raygan.Visible
		fild_darsad_takhfif.VisibleIndex = fild_ghimat_ghabl_takhfif.VisibleIndex + 1

		fild_arzesh_kol.VisibleIndex = fild_darsad_takhfif.VisibleIndex + 1

		Me.view.AllowEditing = Me.fild_darsad_takhfif.Visible

		If fild_darsad_takhfif.Visible = True Then Me.view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
		If fild_darsad_takhfif.Visible = False Then Me.view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Row
		grid.Focus()

	End Sub

	Private Sub image_yaddasht_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_yaddasht.MouseDown
		' The supplier name is stored in name_hesab_daftar before the note window is built.
		name_hesab_daftar = comboashkhas.Text
		Dim forms As New yaddasht
	End Sub

	Private Sub grid_update()
		' The two queries differ only in tedad_kol_joz, computed by dbo.tedad_kala_kol_joz when
		' vahed_andazeh_giri_dovom is set and an empty string otherwise. fikontrol is 'False' when
		' a positive pish_farz_1_frosh is below fi_kharid, for example 90 against 100. fi_arz and
		' arzesh_arz divide by arzesh_roz_tala and come out null when it is 0. Rows with
		' nahveh_tasvieh 13 or kod_noe_kharid 333 are left out.
		If vahed_andazeh_giri_dovom Then
            Me.grid.ItemsSource = databasetable("select  case when pish_farz_1_frosh<fi_kharid and isnull(pish_farz_1_frosh,0)>0  then 'False' else 'True' end as fikontrol,   dbo.mojodi_kala(kod_kala,kod_anbar,'" & sal_mali & "') as mojodi, dbo.tedad_kala_kol_joz(ojrat_ril,kod_kala) as tedad_kol_joz,  fi_kharid/nullif(arzesh_roz_tala,0) as fi_arz ,arzesh_kol/nullif(arzesh_roz_tala,0) as arzesh_arz ,* from dbo.kharid_faktor('" & num_Integer(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "', 1) where   isnull(nahveh_tasvieh,0)<>13  and kod_noe_kharid<>'333'  ")
        Else
            Me.grid.ItemsSource = databasetable("select case when pish_farz_1_frosh<fi_kharid  and isnull(pish_farz_1_frosh,0)>0  then 'False' else 'True' end as fikontrol, dbo.mojodi_kala(kod_kala,kod_anbar,'" & sal_mali & "') as mojodi,'' as tedad_kol_joz,  fi_kharid/nullif(arzesh_roz_tala,0) as fi_arz ,arzesh_kol/nullif(arzesh_roz_tala,0) as arzesh_arz ,* from dbo.kharid_faktor('" & num_Integer(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "', 1) where  isnull(nahveh_tasvieh,0)<>13  and kod_noe_kharid<>'333' ")
        End If
	End Sub
End Class
