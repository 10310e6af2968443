' Saves one payment record from this form and returns True only when the insert succeeds. It first
' checks the user's permission, then decides whether the grid's current row is being edited. Next
' it builds the description, amount, bank, document number and payer/payee codes from the controls
' of the selected payment kind, and checks the payee and the amount. It then calls
' pardakht_insert. On success it optionally marks a received cheque as handed over, deletes the
' edited original row, records a settlement line and reloads the grids. Form fields _sharh,
' ril_bargashti and tarikh carry the refund-of-overpayment state between calls.
Imports sharik_sql
Imports Intek.PcPosLibrary
Imports System.Windows
Imports Module_dadeha
Imports payam_ha
Imports module_shenaseye_count
Imports tfm_khadamat
Imports remoteappcall
Partial Public Class pardakht_form
    Inherits System.Windows.Controls.UserControl

    Public Function save_insert() As Boolean


        ' Numeric payment kind passed to pardakht_insert: 1 to 4 in the branches below, or the
        ' value chosen in combo_arzi for the currency branch; 0 remains if no branch matches.
        Dim noe_daryaft_konandeh As Integer
        ' Set only after the user confirms an edit of the current grid row; later it makes the
        ' save delete that row once the new one is inserted.
        Dim eslahieh As Boolean
        ' A zero result from the permission check for this control and date stops the save before
        ' anything is read or written.
        If dasrasi_user.dasrasi_sabt_save(Me.Uid, Me.tarikh_persianDatePicker.text) = 0 Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False

        End If
        ' Passed to pardakht_insert as "1" when the form is in refund-of-overpayment mode (_sharh
        ' non-empty), otherwise "0".
        Dim shomareh_ezafeh_bargashti As String = "0"
        If _sharh > "" Then
            ' Right(10000000000 + n, 10) zero-pads the number to ten digits, e.g. 123 gives
            ' 10000000123, which becomes "0000000123".
            Me.sharh1.Text = "برگشت اضافه پرداختی فاکتور " & Right((10000000000.0 + CDbl(Me.shomareh_ezafeh_bargashti)).ToString, 10)
            tarikh = tarikh_ezafeh_bargashti
            shomareh_ezafeh_bargashti = "1"
        End If

        new_record = False
        ' Edit handling applies only when the grid's first row has an id and the edit checkbox is
        ' ticked; otherwise the record is saved as new.
        If Not (grid.GetCellValue(0, "id") = Nothing) Then

            If checbox_eslah.IsChecked = True Then


                Dim id As Object = (DirectCast(grid.CurrentItem, DataRowView))("noe_pardakht")
                ' The stored noe_pardakht code of the current row must match the kind selected
                ' now: 1 cash, 2 or 6 issued cheque, 3 transfer, 4 or 6 third-party cheque, 5 or 6
                ' expense. Code 6 matches three kinds.
                If (noe_pardakht_item = "پرداخت -  نقدی" And id = 1) Or (noe_pardakht_item = "پرداخت -  صدور چک" And (id = 2 Or id = 6)) Or
                      (noe_pardakht_item = "پرداخت -  حواله یا کارت به کارت" And id = 3) Or (noe_pardakht_item = "پرداخت -  تحویل چک سایر اشخاص" And (id = 4 Or id = 6)) Or
                     (noe_pardakht_item = "پرداخت هزینه ها به صورت نقدی/منظور به حساب" And (id = 5 Or id = 6)) Then
                    ' An issued cheque (code "2") that already has a pass date is refused, because
                    ' the edit ends by deleting the original row.
                    If str_num((DirectCast(grid.CurrentItem, DataRowView))("noe_pardakht").ToString) = "2" And str_num((DirectCast(grid.CurrentItem, DataRowView))("tarikh_pass_chek").ToString) > "0" Then
                        payam_msgbox("این چک جزء چکهای پاس شده است , برای حذف ابتدا بایستی در قسمت چکهای پرداختی , چک فوق به چکهای پرداختی منتقل شود .بعدا در این قسمت حذف شود")
                        Return False
                    End If

                    If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود ؟", MessageBoxButton.YesNo, "اصلاح رکورد") = MessageBoxResult.Yes Then
                        eslahieh = 1

                    Else
                        Return False

                    End If
                Else
                    ' When the kind changed, the user must confirm twice; declining either prompt
                    ' ends the save. eslahieh stays False, so the original row is not deleted.
                    If msgbox_hazf("نوع پرداختی تغییر داده شده , آیا مایلید ادامه دهید ؟", MessageBoxButton.YesNo, "تغییر در نوع پرداخت") <> MessageBoxResult.Yes Then
                        Return False

                    End If
                    If msgbox_hazf("روش پرداختی تغییر داده شده , آیا مایلید ادامه دهید ؟", MessageBoxButton.YesNo, "تغییر در روش پرداخت") <> MessageBoxResult.Yes Then
                        Return False

                    End If
                End If

            End If
        End If

        Dim shomareh_pardakht As Double
        Dim tarikh_pardakht As String
        Dim noe_daryaft_konandeh_name As String
        Dim sharh As String
        Dim ril As Double
        Dim ril_kasr As Double = 0
        Dim Shomar_haye_chek As String
        Dim Shomareh_pay As String
        Dim bank As String

        Dim shomareh_pardakht_konandeh As String
        Dim shomareh_daryaft_konandeh As String


        Dim Tarikh_pass_chek As String
        Dim user As String

        Dim Tafsilie_daryaft_konandeh As String
        ' Values below start empty or zero, and at most one payment-kind branch fills them; if
        ' none matches, the payee check below rejects the save.
        shomareh_pardakht = num(Me.shomareh.Text)
        tarikh_pardakht = str_num(Me.tarikh_persianDatePicker.text)
        noe_daryaft_konandeh = 0
        ril = 0
        sharh = ""
        Shomar_haye_chek = ""
        Shomareh_pay = ""
        bank = ""

        shomareh_daryaft_konandeh = ""
        shomareh_pardakht_konandeh = ""
        Tarikh_pass_chek = ""
        user = System.Convert.ToString(id_user)
        Tafsilie_daryaft_konandeh = ""
        If noe_pardakht_item = "پرداخت -  نقدی" Then

            If _sharh > "" Then
                ' In refund mode the amount may not exceed the remaining refundable sum; the field
                ' is reset to that limit and the save stops.
                If ril_bargashti < Me.ril1.EditValue Then
                    payam_msgbox("مبلغ پرداخت شده از وجه برگشتی بزرگتر است")
                    Me.ril1.EditValue = ril_bargashti
                    Return False
                End If
                ' Remembered so that ril_bargashti is reduced only after a successful insert.
                ril_kasr = Me.ril1.EditValue


            End If
            noe_daryaft_konandeh = 1
            ' The flag decides only the wording of the description; the same value from
            ' combo_daryaftkonandeh1 is used as payee either way.
            If noe_daryaft_konahdeh_chek_sayerin1 = True Then
                noe_daryaft_konandeh_name = " پرداختی نقدی به ایشان "
            Else
                noe_daryaft_konandeh_name = " بابت.پرداخت " & Me.combo_daryaftkonandeh1.Text
            End If
            sharh = noe_daryaft_konandeh_name & " توسط " & name_user & " {" & Me.sharh1.Text & "}"

            ril = Me.ril1.EditValue

            Shomar_haye_chek = ""
            Shomareh_pay = ""
            bank = ""
            Tarikh_pass_chek = ""
            shomareh_pardakht_konandeh = user
            shomareh_daryaft_konandeh = Me.combo_daryaftkonandeh1.value_combo

            Me.focus1.Focus()

        End If

        'صدور چك بدون پيگري 

        If noe_pardakht_item = "پرداخت -  صدور چک" Then

            ' Counts earlier payments with the same cheque number. A match only shows a warning;
            ' the save continues.
            If (System.Convert.ToInt32(num(takdata_execute_table.tak_Data("select sum(1) from pardakht where  shomareh_chek='" & Replace(sh_chek.Text, "'", "''") & "'"))) > 0) And (sh_chek.Text > "") Then
                msgbox1(" این شماره چک قبلا صادر شده است ", "مشکل تکرار", 1)
            End If

            If _sharh > "" Then

                If ril_bargashti < Me.ril2.EditValue Then
                    payam_msgbox("مبلغ پرداخت شده از وجه برگشتی بزرگتر است")
                    Me.ril2.EditValue = ril_bargashti
                    Return False
                End If
                ril_kasr = Me.ril2.EditValue

            End If

            noe_daryaft_konandeh = 2
            If noe_daryaft_konahdeh_chek_sayerin2 = True Then
                noe_daryaft_konandeh_name = " در وجه  " & Me.combo_daryaftkonandeh1.Text
            Else
                noe_daryaft_konandeh_name = " بابت.پرداخت " & Me.combo_daryaftkonandeh1.Text
            End If

            sharh = " صدور چک شماره " & Me.sh_chek.Text & " از  " & Me.combo_pardakhtkonandeh2.Text & noe_daryaft_konandeh_name & " {" & Me.sharh1.Text & "}"

            ril = Me.ril2.EditValue

            bank = Me.combo_pardakhtkonandeh2.Text
            Shomareh_pay = Me.sh_chek.Text
            Shomar_haye_chek = ""

            ' The cheque date field goes into Tarikh_pass_chek for issued cheques; the transfer
            ' branch leaves it empty.
            Tarikh_pass_chek = Me.tarikhchek.text
            ' With no bank account selected, SelectedValue is Nothing, so ToString throws and the
            ' save stops with a message.
            Try
                shomareh_pardakht_konandeh = Me.combo_pardakhtkonandeh2.SelectedValue.ToString
            Catch ex As Exception
                payam_msgbox("پرداخت کننده مشخص نیست")
                Return False
            End Try
            shomareh_daryaft_konandeh = Me.combo_daryaftkonandeh1.value_combo
            Me.focus2.Focus()

        End If

        'حواله

        If noe_pardakht_item = "پرداخت -  حواله یا کارت به کارت" Then
            If _sharh > "" Then
                If ril_bargashti < Me.ril3.EditValue Then
                    payam_msgbox("مبلغ پرداخت شده از وجه برگشتی بزرگتر است")
                    Me.ril3.EditValue = ril_bargashti
                    Return False
                End If
                ril_kasr = Me.ril3.EditValue

            End If

            noe_daryaft_konandeh = 3

            If noe_daryaft_konahdeh_chek_sayerin3 = True Then
                noe_daryaft_konandeh_name = " به حساب  " & Me.combo_daryaftkonandeh1.Text
            Else
                noe_daryaft_konandeh_name = " بابت.پرداخت " & Me.combo_daryaftkonandeh1.Text
            End If

            sharh = " حواله طی شماره  " & Me.sh_chek3.Text & " از " & Me.combo_pardakhtkonandeh3.Text & noe_daryaft_konandeh_name & " {" & Me.sharh1.Text & "}"
            ril = Me.ril3.EditValue

            bank = Me.combo_pardakhtkonandeh3.Text
            Shomareh_pay = Me.sh_chek3.Text
            Shomar_haye_chek = ""

            Tarikh_pass_chek = ""

            Try
                shomareh_pardakht_konandeh = Me.combo_pardakhtkonandeh3.SelectedValue.ToString
            Catch ex As Exception
                payam_msgbox("پرداخت کننده مشخص نیست")


                Return False

            End Try
            shomareh_daryaft_konandeh = Me.combo_daryaftkonandeh1.value_combo
            Me.focus3.Focus()
        End If

        'از صندق 

        If noe_pardakht_item = "پرداخت -  تحویل چک سایر اشخاص" Then

            ' A third-party cheque payment cannot be edited in place; the user must delete it and
            ' add a new one.
            If eslahieh Then
                payam_msgbox("این رکورد اصلاح نمیشود . برای این کار بایستی رکورد جاری را حذف کنید . بعدا صحیح آن را اضافه کنید ")

                Return False
            End If


            noe_daryaft_konandeh = 4
            Dim ghaleb As String
            If noe_daryaft_konahdeh_chek_sayerin4 = True Then
                ghaleb = " پرداختی به  " & Me.combo_daryaftkonandeh1.Text
            Else
                ghaleb = " بابت.پرداخت " & Me.combo_daryaftkonandeh1.Text
            End If

            ' Any failure reading the selected grid2 row, such as no row being selected, ends the
            ' save with a message.
            Try

                ' All data comes from the selected row of grid2, and the amount is the cheque's
                ' own amount, not a typed value.
                sharh = ghaleb & " طی چک اشخاص (" & (DirectCast(grid2.CurrentItem, DataRowView))("pardakht_konandeh_name") & ")" &
                    " از بانک " & (DirectCast(grid2.CurrentItem, DataRowView))("bank_name") & " به شماره " & (DirectCast(grid2.CurrentItem, DataRowView))("shomareh_chek") & " " & Me.sharh1.Text

                ril = System.Convert.ToDouble((DirectCast(grid2.CurrentItem, DataRowView))("ril"))
                bank = (DirectCast(grid2.CurrentItem, DataRowView))("bank_name")
                Shomareh_pay = (DirectCast(grid2.CurrentItem, DataRowView))("shomareh_chek")
                Shomar_haye_chek = (DirectCast(grid2.CurrentItem, DataRowView))("shomareh_jari")
                Tarikh_pass_chek = (DirectCast(grid2.CurrentItem, DataRowView))("tarikh_chek")
                ' The payer code comes from the cheque row's kod_daryaf_konandeh column, not from
                ' a combo.
                shomareh_pardakht_konandeh = (DirectCast(grid2.CurrentItem, DataRowView))("kod_daryaf_konandeh")
                shomareh_daryaft_konandeh = Me.combo_daryaftkonandeh1.value_combo
                Me.focus4.Focus()
            Catch ex As Exception
                payam_msgbox("چک مورد نظر را انتخاب کنید")
                Return False
            End Try

            ' The refund limit is checked after the amount is read from the cheque row; the amount
            ' field is not reset here because it does not come from a field.
            If _sharh > "" Then
                If ril_bargashti < ril Then
                    payam_msgbox("مبلغ پرداخت شده از وجه برگشتی بزرگتر است")
                    Return False
                End If
                ril_kasr = ril
            End If

        End If


        ' The currency amount (tedad) is stored as the document number and must pass
        ' numer_or_string; the rial value comes from ril_arz.
        If noe_pardakht_item = "پرداخت ارزی " Then
            noe_daryaft_konandeh = Me.combo_arzi.value_combo

            Dim ghaleb As String
            If noe_daryaft_konahdeh_chek_sayerin5 = True Then
                ghaleb = " پرداختی ارز به  " & Me.combo_daryaftkonandeh1.Text
            Else
                ghaleb = " بابت.پرداخت ارز به  " & Me.combo_daryaftkonandeh1.Text
            End If
            sharh = ghaleb & " به میزان " & Me.tedad.Text & " " & Me.combo_arzi.Text & " {" & Me.sharh1.Text & "}"
            ril = num(Me.ril_arz.Text)
            bank = ""
            Shomareh_pay = Me.tedad.Text
            If numer_or_string(Shomareh_pay) = False Then
                Call payam_msgbox("مبلغ ارز را اصلاح کنید")
                Return False
            End If

            Shomar_haye_chek = ""
            Tarikh_pass_chek = ""

            shomareh_daryaft_konandeh = Me.combo_daryaftkonandeh1.value_combo
            shomareh_pardakht_konandeh = System.Convert.ToString(id_user)


            Me.focus5.Focus()
        End If

        ' "0" is what the payee combo yields when nothing valid is selected.
        If shomareh_daryaft_konandeh.ToString = "0" Then

            payam_msgbox("دریافت کننده  را  مجددا انتخاب کنید")
            Return False

        End If

        ' Rejects a payee whose tafzil entry has tepe 5 when the cash-branch flag is set, so that
        ' such payees go through the expense payment kind.
        If (num(takdata_execute_table.tak_Data("SELECT count(id) FROM tafzil  where tepe=5 and id ='" & Replace(shomareh_daryaft_konandeh.ToString, "'", "''") & "'")) > 0) And (noe_daryaft_konahdeh_chek_sayerin1 = True) Then
            payam_msgbox("دریافت کننده : هزینه  است  , لطفا پرداخت هزینه  را انتخاب کنید")


            Return False

        End If


        ' A zero amount is refused for every kind, including a third-party cheque whose ril column
        ' is 0.
        If ril = 0 Then
            payam_msgbox("مبلغ صفر ریال است")


            Return False

        End If


        Dim kod_tafsil_pardakht_konandeh = shomareh_pardakht_konandeh



        Dim proc_ As Boolean

        Try
            ' The bank text is cut to its first 30 characters before it is stored.
            bank = Left(bank, 30)
            ' Any exception while building or running the insert, for example a conversion of an
            ' empty field, is reported as an incomplete field and returns False.
            proc_ = pardakht_insert(shomareh_pardakht, tarikh_pardakht, shomareh_daryaft_konandeh, noe_daryaft_konandeh, tarikh, sharh, "0", ril, Shomareh_pay, Shomar_haye_chek, Tarikh_pass_chek, bank, kod_tafsil_pardakht_konandeh, user, shomareh_ezafeh_bargashti, noe_poup1.kod_select.ToString)
        Catch ex As Exception
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False

        End Try

        If proc_ Then
            If _sharh > "" Then
                ' Refund mode: the remaining refundable amount shrinks by what was paid, e.g. 1000
                ' remaining and 400 paid leave 600.
                ril_bargashti = ril_bargashti - ril_kasr
            End If
            If noe_daryaft_konandeh = 4 Then
                ' The handed-over received cheque is marked in daryaft with the payee code and the
                ' payment date, so it no longer appears among cash-box cheques when grid2 reloads.
                takdata_execute_table.sqlExecute("update daryaft set kod_bank_vagozari ='" & Replace(System.Convert.ToString(Me.combo_daryaftkonandeh1.value_combo), "'", "''") & "' ,tarikh_vosul_vagozari='" & Replace(tarikh_pardakht, "'", "''") & "'  where id=" & (DirectCast(grid2.CurrentItem, DataRowView))("id"))
            End If

            ' The focused row is saved before the delete and the reload, so focus can return to
            ' the same position afterwards.
            Dim foccused As Integer = view.FocusedRowHandle
            If eslahieh Then

                Try
                    ' An edit works as insert-then-delete: the original row is removed only after
                    ' the replacement was inserted. A failure here is shown but does not undo the
                    ' insert.
                    Dim sqlstring = "delete  pardakht  where id = " & (DirectCast(grid.CurrentItem, DataRowView))("id").ToString
                    takdata_execute_table.sqlExecute(sqlstring)
                    If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                        view.DeleteRow(view.FocusedRowHandle)
                    End If

                Catch ex As Exception

                    msgbox1(ex.Message, "پیام27  سیستم", 0)

                End Try

            End If

            ' A sharh1 value above 1000000 encodes an invoice number offset by 1000000, e.g.
            ' 1000045 means invoice 45. A settlement line is then written against that invoice.
            If CDbl(sharh1.value_combo) > 1000000 Then
                Dim shomareh_ As Double = CDbl(sharh1.value_combo) - 1000000
                ' Gets the invoice's outstanding balance from tasvieh_kharid for this payee and
                ' fiscal year, or its full amount when nothing is outstanding.
                Dim sg = num(takdata_execute_table.tak_Data("SELECT  case when SUM(mandeh_factor)>0 then SUM(mandeh_factor) else MAX(ril_factor) end   FROM  dbo.tasvieh_kharid('" & Replace(shomareh_daryaft_konandeh, "'", "''") & "', '" & sal_mali & "') AS tasvieh_kharid_1 GROUP BY shomareh_factor, shomareh_factor_froshandeh HAVING  (shomareh_factor = " & shomareh_ & ")").ToString)
                Dim sm As Double = ril
                ' The settled amount is capped at that balance, e.g. paying 500 on a balance of
                ' 300 records 300.
                If sm > sg Then
                    sm = sg
                End If


                ' The highest pardakht id is used as the id of the payment just inserted.
                Dim id_pardakht As String = takdata_execute_table.tak_Data("select max(id) from pardakht")
                takdata_execute_table.sqlExecute("INSERT INTO tasvihe  (id_pardakht,bayegani,shomareh_froshandeh,ril)  VALUES('" & id_pardakht & "','" & sal_mali & "','" & shomareh_ & "','" & sm & "')")
                combo_tasvieh()
            End If
            ' Reloads the grid with all payments of this payment number and date, so the new row,
            ' and the deleted original when editing, are reflected.
            grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.pardakht_shomareh('" & System.Convert.ToInt32(shomareh_pardakht) & "','" & Replace(tarikh_pardakht, "'", "''") & "')")

            If noe_daryaft_konandeh = 4 Then
                grid2.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.asnad_daryafti_sandogh()")
            End If

            If eslahieh Then
                view.MoveFocusedRow(foccused)
            End If

            ' In refund mode every amount field is reset to the new remaining refundable sum,
            ' ready for the next payment.
            If _sharh > "" Then
                Me.ril1.EditValue = ril_bargashti
                Me.ril2.EditValue = ril_bargashti
                Me.ril3.EditValue = ril_bargashti
            End If

            Return True
        Else

            Return False
        End If

    End Function

End Class
