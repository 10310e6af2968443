' Handles barcode entry, discount presets and the payment-status display for the sales invoice
' form. Text typed or scanned into text_barcode either gives a quantity and an item code, runs a
' fixed command code for a discount or a payment, or adds an item from the group panel. Each route
' prices the item and calls save_insert, and update_poz_ril then recomputes the invoice total and
' unpaid remainder from the database. update_poz_ril also sets the shared darayaft_shod flag, and
' while that flag is set the next added item first calls factorjadid. Discount percentages are
' kept in the ini section "takhfif" and are applied as one negative-priced discount item line.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors
Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl

#Region "update_poz_ril"
    ''' <summary>
    ''' Recomputes the total and the unpaid remainder of the invoice chosen by fiscal year, date and
    ''' number, then sets the receipt controls and darayaft_shod from them. Any exception is
    ''' swallowed, so the controls keep their earlier values.
    ''' </summary>
    Private Sub update_poz_ril()
        Try
            Dim noe As Integer

            Dim ril, ril_daryaft_shod As Double
            ' Only noe_frosh 3 or 9 rows count. A row with frosh_ba_tala 'true' adds arzesh_kol.
            ' Any other row adds ojrat_ril when it is positive, and arzesh_kol otherwise. For
            ' example, a non-gold row with arzesh_kol 1000 and ojrat_ril 200 adds 200.
            ril = tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where bayegani='" & sal_mali & "' and  tarikh_frosh ='" + Replace(tarikh_persianDatePicker.text, "'", "''") + "'  and frosh_shomareh_factor ='" + Replace(shomareh.Text, "'", "''") + "'  and   noe_frosh in (3,9)  ")
            ' isnull makes the received sum 0 when the invoice has no daryaft rows.
            ril_daryaft_shod = tak_Data("select isnull(sum(ril),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" + Replace(tarikh_persianDatePicker.text, "'", "''") + "' and shomareh_frosh ='" + Replace(shomareh.Text, "'", "''") + "'")
            noe = tak_Data("SELECT noe  from ashkhas  where id ='" + Replace(comboashkhas.value_combo, "'", "''") + "'")

            mandeh_jam.EditValue = ril
            ' For example, a total of 1000 with 400 received leaves 600 unpaid.
            mandeh_pardakht_nashodeh.EditValue = ril - ril_daryaft_shod
            ' A zero remainder locks the payment type choice and relabels the button for returning
            ' the receipt. Any other remainder, positive or negative, re-enables the choice.
            If mandeh_pardakht_nashodeh.EditValue = 0 Then
                stac_daryaft.ToolTip = "تمام وجه یا قسمتی از وجه این فاکتور قبلا دریافت شده "
                combo_daryaft.IsEnabled = False
                button_daryaft.Content = "برگشت دریافتی"
            Else
                combo_daryaft.IsEnabled = True
                stac_daryaft.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
                button_daryaft.Content = "دریافت شد"

            End If

            ' darayaft_shod becomes true once any amount has been received. The next line clears
            ' it again when more was received than the total.
            If ril_daryaft_shod > 0 Then
                darayaft_shod = True
            Else
                darayaft_shod = False
            End If
            If mandeh_pardakht_nashodeh.EditValue < 0 Then darayaft_shod = False
            If mandeh_pardakht_nashodeh.EditValue > 0 Then
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region


#Region "mouse move"
#End Region

    ''' <summary>
    ''' Passes the invoice total and number to the form_frosh_kharid_sayer1 popup and opens it.
    ''' Nothing happens when the grid is empty or the popup is already open.
    ''' </summary>
    Private Sub form_frosh_kharid_sayer1_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles form_frosh_kharid_sayer1.MouseDown
        If grid.VisibleRowCount < 1 Or form_frosh_kharid_sayer1.popup_open = True Then Exit Sub
        Dim mandeh As Double

        ' Uses the same total rule as update_poz_ril, but this query does not filter by fiscal
        ' year.
        mandeh = num(tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where noe_frosh in (3,9) and  tarikh_frosh ='" + Replace(tarikh_persianDatePicker.text, "'", "''") + "'  and frosh_shomareh_factor ='" + Replace(shomareh.Text, "'", "''") + "'"))
        form_frosh_kharid_sayer1.ril_sanad = mandeh
        form_frosh_kharid_sayer1.shomareh_sanad = shomareh.Text
        form_frosh_kharid_sayer1.popup_open = True
    End Sub

    Private Sub image_bargasht_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' 6 is the Yes result. Only then is frosh_bargashti opened for the current invoice number
        ' and date.
        If msgbox_hazf(" آیا مایلید که این فاکتور برگشت داده شود و وجه مربوطه به خریدار نقدا پرداخت شود ؟ ", MessageBoxButton.YesNo, "برگشت کالا") = 6 Then
            Dim b As New frosh_bargashti
            b.shomareh = shomareh.Text
            b.tarikh = tarikh_persianDatePicker.text
            b.Show()
        End If
    End Sub

#Region "کدهای تخفیف"





    ''' <summary>
    ''' The clicked Border's name picks the discount action. Nothing happens on an empty grid or a
    ''' registered invoice. A source that is not a Border fails the cast and is ignored.
    ''' </summary>
    Private Sub stac_takhfif_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles stac_takhfif.PreviewMouseDown
        If grid.VisibleRowCount < 1 Then Exit Sub
        If sabt.ischecked = True Then
            payam_msgbox("این فاکتور ثبت شده است")
            Exit Sub
        End If
        Try


            Dim noe As String
            noe = (CType(e.Source, Border)).Name
            takhfif_ejra(noe)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Applies discount preset noe to the invoice, or edits the presets when noe is "takhfif4".
    ''' </summary>
    Private Sub takhfif_ejra(ByVal noe As String)
        Try
            ' Permission is checked against the current grid row's tarikh_frosh and kod_anbardar.
            ' A denial or a failed lookup, such as no current row, stops without changing sabt.
            If Not dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, CType(grid.CurrentItem, DataRowView)("kod_anbardar").ToString) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        Try

            ' Prompts for all three percentages, showing the stored values (or 5, 10, 15) as
            ' defaults. It writes them back to the ini file and leaves the invoice untouched.
            If noe = "takhfif4" Then
                Dim takhfif1, takhfif2, takhfif3 As String
                takhfif1 = inputbox_payam("تعیین درصد تخفیف برای آیتم اول", "میزان درصد تخفیف را با عدد صحیح وارد کنید   ", read_Write_IniFile("takhfif", "takhfif1", "5", False))
                takhfif2 = inputbox_payam("تعیین درصد تخفیف برای آیتم دوم", "میزان درصد تخفیف را با عدد صحیح وارد کنید   ", read_Write_IniFile("takhfif", "takhfif2", "10", False))
                takhfif3 = inputbox_payam("تعیین درصد تخفیف برای آیتم سوم", "میزان درصد تخفیف را با عدد صحیح وارد کنید   ", read_Write_IniFile("takhfif", "takhfif3", "15", False))
                read_Write_IniFile("takhfif", "takhfif1", takhfif1, True)
                read_Write_IniFile("takhfif", "takhfif2", takhfif2, True)
                read_Write_IniFile("takhfif", "takhfif3", takhfif3, True)
                Exit Sub

            End If

            ' Deletes any earlier discount line first, so applying a discount again replaces it
            ' instead of stacking. This deletion stays in place even when the code below exits
            ' without adding a new line.
            sqlExecute("delete  frosh where bayegani='" & sal_mali & "' and  tarikh_frosh='" + Replace(tarikh_persianDatePicker.text, "'", "''") + "' and  frosh_shomareh_factor='" + Replace(shomareh.Text, "'", "''") + "' and noe_frosh =3 and kod_kala=(SELECT TOP(1) full_kod FROM kala where Name Like N'%تخفیف%')")

            Dim tedad_kol As Double
            ' The discount base is the sum of arzesh_kol over type-3 rows, excluding item codes
            ' that start with 999.
            tedad_kol = Convert.ToDouble(tak_Data("select sum(arzesh_kol) from   frosh where bayegani='" & sal_mali & "' and  tarikh_frosh='" + Replace(tarikh_persianDatePicker.text, "'", "''") + "' and  frosh_shomareh_factor='" + Replace(shomareh.Text, "'", "''") + "' and noe_frosh =3 and left (kod_kala,3)<>'999'"))
            combokala.Text = tak_Data("SELECT TOP(1) name FROM kala where Name Like N'%تخفیف%'")


            Dim takhfif As String
            takhfif = ""

            taein_nerkh = True
            tedad.EditValue = 1
            If noe = "takhfif1" Then takhfif = read_Write_IniFile("takhfif", "takhfif1", "5", False)
            If noe = "takhfif2" Then takhfif = read_Write_IniFile("takhfif", "takhfif2", "10", False)
            If noe = "takhfif3" Then takhfif = read_Write_IniFile("takhfif", "takhfif3", "15", False)
            ' With no matching preset or a zero base, the method exits with the old discount
            ' already removed and no new one added.
            If takhfif = "" Or tedad_kol = 0 Then

                Exit Sub
            End If


            sharh_kala_dar_in_kharid.Text = "تخفیف " + takhfif + "%"
            ' For example, preset "10" on a base of 250000 gives a unit price of -(10 × 2500) =
            ' -25000 at quantity 1. A non-integer preset such as "10.5" makes Convert.ToInt64
            ' throw, and the outer Catch ends the method with nothing saved.
            fi.EditValue = -(Convert.ToInt64(takhfif) * (tedad_kol / 100))

            ' save_insert stores the discount line, then update_poz_ril refreshes the totals.
            save_insert()
            update_poz_ril()
            payam("تخفیف " + takhfif + " %  برای این فاکتور در نظر گرفته شد ", "", 1)
            combokala.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows a status message, green with play_payam when noe is 1 and red with play_error
    ''' otherwise. A sound plays only for a non-empty message.
    ''' </summary>
    Private Sub payam(ByVal payam As String, ByVal p As String, ByVal noe As Integer)
        label_payam.Visibility = Windows.Visibility.Visible
        Dim color As SolidColorBrush
        If noe = 1 Then
            If payam > "" Then play_payam()
            color = New SolidColorBrush(Colors.Green)
            label_payam.Foreground = color
        Else
            If payam > "" Then play_error()
            color = New SolidColorBrush(Colors.Red)
            label_payam.Foreground = color
        End If
        label_payam.Content = payam
    End Sub

#End Region


    ''' <summary>
    ''' Clears the status message on every click inside the form.
    ''' </summary>
    Private Sub frosh_form_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles Me.PreviewMouseDown

        payam("", "", 0)
        label_payam.Visibility = Windows.Visibility.Hidden
        Try
            ' Closes the box_arz popup when the click lands on an Image with a non-empty name. Any
            ' other source fails the cast, and the Catch ignores it.
            If Left((CType(e.OriginalSource, Image)).Name.ToString, 4) > "" Then
                box_arz.popup1.IsOpen = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Acts only on Return with a non-empty box. The text goes through, in order, the
    ''' "quantity/code" form, the fixed command codes, the group-panel route and the plain code
    ''' lookup.
    ''' </summary>
    Private Sub text_barcode_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs)
        If text_barcode.Text = "" Then Exit Sub
        Dim name_kala, barcode_text As String
        Dim fi_kala, meghdar As Double
        Dim kod As String
        Dim kod_kala, noe_anbar As Object
        Dim fi_sabt As Integer
        Dim ghimat As ghimat_form
        name_kala = ""
        ok_sanad = False
        Try
            If e.Key = System.Windows.Input.Key.Return Then
                noe_barcode = 0
                If sabt.ischecked Then
                    payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                    text_barcode.Focus()
                    Exit Sub
                End If
                meghdar = 1
                ' Handles the "quantity/code" form, where the slash must not be the first
                ' character. For example, "3/1234" gives meghdar 3 and kod "1234", because Mid
                ' starts after the slash.
                If InStr(text_barcode.Text, "/") > 1 Then
                    Try
                        kod = Mid(text_barcode.Text, InStr(text_barcode.Text, "/") + 1)
                        meghdar = CDbl(Mid(text_barcode.Text, 1, InStr(text_barcode.Text, "/") - 1))
                        noe_barcode = 0
                        ' The LIKE patterns match substrings of full_kod or barcode, and the first
                        ' row returned wins. So "12" also finds an item whose code is "1234".
                        name_kala = tak_Data("SELECT top(1) name FROM  dbo.kala_search()  where  full_kod  like  N'%" + Replace(kod, "'", "''") + "%' or    barcode  like  N'%" + Replace(kod, "'", "''") + "%'   ")
                        tedad.EditValue = meghdar
                        noe_trazo = 0
                        ' When a payment was recorded on the current invoice, factorjadid runs
                        ' before the item is added.
                        If darayaft_shod Then
                            factorjadid()
                            darayaft_shod = False
                        End If
                        ' Quantities above 9999999 are refused with a message and nothing is
                        ' saved.
                        If meghdar > 9999999 Then
                            payam("تعداد را کنترل کنید", "", 1)
                            text_barcode.Focus()
                            Exit Sub
                        End If
                        If name_kala > "" Then combokala.Text = name_kala
                        ' The price depends on both the selected item and the selected customer.
                        ' When the lookup found no name, combokala keeps its previous item, but
                        ' the save is skipped.
                        fi_kala = fi_frosh_hankar_va_sayer(combokala.value_combo, comboashkhas.value_combo)
                        fi.EditValue = round_adad_arz(fi_kala)
                        If name_kala > "" Then
                            save_insert()
                        Else
                            payam("بارکد این کالا برای سیستم تعریف نشده ", "", 1)
                        End If
                        update_poz_ril()
                        e.Handled = False
                        text_barcode.Text = ""
                        text_barcode.Focus()
                        Exit Sub
                    Catch ex As Exception
                        ' This is reached when the part before the slash is not a number, for
                        ' example "a/1234".
                        payam_msgbox("فرمت بارکد باید بدون  / باشد")
                    End Try
                    Exit Sub
                End If
                barcode_text = text_barcode.Text
                ' These fixed codes trigger actions from the scanner. 555555x applies discount
                ' preset x. 666666x selects payment type index x-1 and records the payment. Each
                ' of them then clears the box and exits, so the text never reaches the item lookup below.
                If barcode_text = "5555551" Then takhfif_ejra("takhfif1")
                If barcode_text = "5555552" Then takhfif_ejra("takhfif2")
                If barcode_text = "5555553" Then takhfif_ejra("takhfif3")
                If barcode_text = "6666661" Then
                    combo_daryaft.SelectedIndex = 0
                    button_daryaft_Click(Nothing, Nothing)
                End If
                If barcode_text = "6666662" Then
                    combo_daryaft.SelectedIndex = 1
                    button_daryaft_Click(Nothing, Nothing)
                End If
                If barcode_text = "6666663" Then
                    combo_daryaft.SelectedIndex = 2
                    button_daryaft_Click(Nothing, Nothing)
                End If
                If barcode_text = "6666664" Then
                    combo_daryaft.SelectedIndex = 3
                    button_daryaft_Click(Nothing, Nothing)
                End If
                If barcode_text = "6666665" Then
                    combo_daryaft.SelectedIndex = 4
                    button_daryaft_Click(Nothing, Nothing)
                End If
                ' Each command code ends here, after clearing the box, so it is never looked up as
                ' an item.
                If barcode_text = "5555551" Or barcode_text = "5555552" Or barcode_text = "5555553" Or barcode_text = "6666661" Or barcode_text = "6666662" Or barcode_text = "6666663" Or barcode_text = "6666664" Or barcode_text = "6666665" Then
                    text_barcode.Text = ""
                    text_barcode.Focus()
                    Exit Sub
                End If
                ' The group-panel route runs only when barcodekhan is off, the text has no "/" or
                ' "-", stack_joze is visible and stack_groh_riz holds more than one child. The
                ' text is then taken as a quantity for the item whose code is the first child's
                ' Tag.
                If Not barcodekhan And InStr(text_barcode.Text, "/") = 0 And InStr(text_barcode.Text, "-") = 0 And Len(text_barcode.Text) > 0 And stack_joze.Visibility = Windows.Visibility.Visible Then
                    If stack_groh_riz.Children.Count > 1 Then
                        ' With an empty grid there is no earlier invoice to close, so the flag is
                        ' cleared and factorjadid is skipped.
                        If grid.VisibleRowCount = 0 Then darayaft_shod = False
                        If darayaft_shod Then
                            factorjadid()
                            darayaft_shod = False
                        End If
                        kod_kala = CType(stack_groh_riz.Children(0), label_text).Tag
                        noe_anbar = combo_noe_anbar.SelectedValue
                        combokala.Text = tak_Data(" select top(1) name from kala where full_kod='" & Replace(CStr(kod_kala), "'", "''") & "'")
                        fi_kala = fi_frosh_hankar_va_sayer(CStr(kod_kala), comboashkhas.value_combo)
                        ' Numeric text becomes the quantity. Otherwise the previous tedad_entekhab
                        ' is kept.
                        If IsNumeric(text_barcode.Text) And text_barcode.Text > "" Then tedad_entekhab = CDbl(text_barcode.Text)
                        tedad.EditValue = tedad_entekhab
                        fi.EditValue = round_adad_arz(fi_kala)
                        ' Text made only of spaces passes the Len check above and is treated here
                        ' as quantity 1.
                        If LTrim(text_barcode.Text) = "" Then
                            tedad_entekhab = 1
                            tedad.EditValue = 1
                        End If
                        ' A zero quantity or a zero price opens ghimat_form, and its meghdar and
                        ' fi then replace both values. fi_sabt is 1 when a non-zero price was
                        ' already known.
                        If tedad_entekhab = 0 Or fi.EditValue = 0 Then
                            fi_sabt = 0
                            If fi.EditValue <> 0 Then fi_sabt = 1
                            ghimat = New ghimat_form(combokala.value_combo, tedad_entekhab, CDbl(fi.EditValue), fi_sabt)
                            tedad.EditValue = ghimat.meghdar
                            tedad_entekhab = tedad.EditValue
                            fi.EditValue = ghimat.fi
                        End If
                        arzesh.Text = tedad.EditValue * fi.EditValue
                        If sabt.ischecked Then
                            payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                            Exit Sub
                        End If
                        save_insert()
                        update_poz_ril()
                        ' On this route the box keeps its text, unlike the other routes, which
                        ' clear it.
                        text_barcode.Focus()
                        Exit Sub
                    End If
                End If
                ' On the plain lookup route the quantity comes from tedad_entekhab, as left by an
                ' earlier selection, not from the typed text.
                noe_barcode = 1
                If text_barcode.Text > "" Then
                    name_kala = tak_Data("SELECT top(1) name FROM  dbo.kala_search()  where full_kod  like  N'%" + Replace(text_barcode.Text, "'", "''") + "%' or    barcode  like  N'%" + Replace(text_barcode.Text, "'", "''") + "%'   ")
                End If
                meghdar = tedad_entekhab
                barcode_text = text_barcode.Text
                If darayaft_shod Then
                    factorjadid()
                    darayaft_shod = False
                End If
                ' This exit also leaves the box text in place.
                If meghdar > 9999999 Then
                    payam("تعداد را کنترل کنید", "", 1)
                    Exit Sub
                End If
                tedad.EditValue = meghdar
                If name_kala > "" Then combokala.Text = name_kala
                fi_kala = fi_frosh_hankar_va_sayer(combokala.value_combo, comboashkhas.value_combo)
                fi.EditValue = round_adad_arz(fi_kala)
                If name_kala > "" Then
                    save_insert()
                Else
                    payam("بارکد این کالا برای سیستم تعریف نشده ", "", 1)
                End If
                update_poz_ril()
                e.Handled = False
                text_barcode.Text = ""
                text_barcode.Focus()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Toggles the price panel and the open and close icons. The new state is saved to the ini key
    ''' frosh/fi_arzesh and read back from it.
    ''' </summary>
    Private Sub Stac_fi_arzesh_close_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        fi_arzesh_close = Not fi_arzesh_close
        If fi_arzesh_close Then
            stak_fi_frosh.Visibility = Windows.Visibility.Visible
            image_fi_arzesh_close.Visibility = Windows.Visibility.Visible
            image_fi_arzesh_open.Visibility = Windows.Visibility.Collapsed
        Else
            stak_fi_frosh.Visibility = Windows.Visibility.Collapsed
            image_fi_arzesh_close.Visibility = Windows.Visibility.Collapsed
            image_fi_arzesh_open.Visibility = Windows.Visibility.Visible
        End If
        fi_arzesh_close = CBool(read_Write_IniFile("frosh", "fi_arzesh", fi_arzesh_close.ToString, True))
    End Sub

    ''' <summary>
    ''' tedad_ziad_kam is called with 1 here and with 2 in Button_kasr_Click.
    ''' </summary>
    Private Sub Button_ezafeh_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        tedad_ziad_kam(1)
    End Sub

    Private Sub Button_kasr_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        tedad_ziad_kam(2)
    End Sub

End Class
