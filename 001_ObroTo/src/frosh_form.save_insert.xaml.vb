' Validates the sale line entered on the form and writes it to the frosh table, either by editing
' the focused grid row or by inserting a new line through frosh_insert. The checks run in a fixed
' order: codes, user permission, registered state, store, invoice number, and a possible buyer
' change for the whole invoice. Then come the edit checks, quantity and value defaults, the stock
' and purchase-price warnings, and merging of same-item rows. After a successful insert, the old
' merged rows are deleted, the invoice number is reloaded and the automatic ledger rows are
' cleared once. Every SQL text value passes through sql_literal.
Imports System
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Controls
Imports DevExpress.Xpf.Grid
Imports DevExpress.Utils
Imports System.Globalization

Partial Public Class frosh_form
    Inherits UserControl

    ''' <summary>
    ''' Returns True only when a row was updated or inserted. Every rejection shows a message or
    ''' moves focus and returns False, and so does the buyer-change path, which saves nothing
    ''' itself.
    ''' </summary>
    Public Function save_insert() As Boolean

        ' A product or buyer code that compares below "1" stops the save before any database
        ' access.
        If (combokala.value_combo < "1") Then
            payam_msgbox("کد کالا نامشخص است")
            Return False
        End If

        If (comboashkhas.value_combo < "1") Then
            payam_msgbox("کد خریدار نامشخص است")
            Return False
        End If
        _text = ""
        ' Permission is checked for the current user and the invoice date before the
        ' registered-state check, so a user without access never sees the registered message.
        If (dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_persianDatePicker.text) = False) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False

        End If
        ' A registered invoice accepts no additions or edits.
        If (sabt.ischecked = True) Then
            payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
            Return False
        End If


        Label_payam.Content = ""

        ' The combos may report "0" as their code, which counts as incomplete input; focus returns
        ' to the product combo.
        If combokala.value_combo = "0" Or comboashkhas.value_combo = "0" Then
            msgbox1("اطلاعات کامل نیست", "", 1)
            combokala.Focus()
            Return False
        End If

        ' The selected store or shop value must pass controlanbar before anything is written.
        If (controlanbar(combo_noe_anbar.SelectedValue) = False) Then
            payam_msgbox("انتخاب انبار/فروشگاه درست نیست")
            Return False
        End If

        If control_shomareh_factor = True Then
            Try
                ' Counts rows in this fiscal year with the same invoice number on a different
                ' date, ignoring noe_frosh 7, 8 and 333. A nonzero count rejects the number and
                ' suggests max+1 (for example, max 41 suggests 42). Any exception during this
                ' check also ends the save with False and no message.
                If takdata_execute_table.tak_Data("select isnull((SELECT sum(1) from frosh where bayegani= '" & sql_literal(sal_mali) & "'  and  frosh_shomareh_factor ='" & sql_literal(Me.shomareh.Text) & "' and tarikh_frosh <>'" & sql_literal(tarikh_persianDatePicker.text) & "' and  not noe_frosh in (7,8,333)  ),0)").ToString > "0" Then
                    Dim m As String = takdata_execute_table.tak_Data("select isnull((SELECT max(frosh_shomareh_factor) from frosh where bayegani= '" & sql_literal(sal_mali) & "' and  not noe_frosh in (7,8,333) ),0)+1")
                    payam_msgbox("شماره فاکتور تکراری است . شماره جدید " & m.ToString & " می باشد ")
                    save_insert = False
                    Exit Function
                End If
            Catch ex As Exception
                save_insert = False
                Exit Function

            End Try
        End If

        Try

            If grid.VisibleRowCount > 0 Then
                ' A buyer that differs from the focused row's kod_kharidar can be applied to the
                ' whole invoice, but only when the invoice is not registered and _noe_daraei is 0.
                ' Exceptions in this block are swallowed and the save continues.
                If comboashkhas.value_combo <> CType(grid.CurrentItem, DataRowView)("kod_kharidar").ToString And sabt.ischecked = False And _noe_daraei = 0 Then
                    If msgbox_eslah(" آیا مایلید نام خریدار  از   " & CType(grid.CurrentItem, DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", MessageBoxButton.YesNo, "تغییر نام خریدار") = MessageBoxResult.Yes Then
                        Dim t As Integer

                        ' Any receipt row in daryaft for this year, date and invoice number blocks
                        ' the rename, and the combo is restored to the current buyer name.
                        t = takdata_execute_table.tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sql_literal(sal_mali) & "' and tarikh='" & sql_literal(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_literal(shomareh.Text) & "'")
                        If t > 0 Then
                            payam_msgbox("از این مشتری  وجه دریافت شده است , برای تغییر نام بایستی  ابتدا  وجوه  دریافتی  برگشت شود")
                            comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("kharidar_name")
                            Return False
                        End If


                        ' Renames every frosh row of this date and invoice number except noe_frosh
                        ' 7, 8 and 333 and rows with noe_ashkhas 71. A non-numeric invoice number
                        ' throws in Convert.ToInt32 and lands in the empty Catch.
                        Dim str As String = "update frosh set kod_kharidar ='" & sql_literal(comboashkhas.value_combo) & "' where tarikh_frosh ='" & sql_literal(tarikh_persianDatePicker.text) & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text.ToString) & "  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    "
                        takdata_execute_table.sqlExecute(str)
                        payam_msgbox("  نام خریدار  از   " & CType(grid.CurrentItem, DataRowView)("kharidar_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
                        grid_update()

                        ' The rename reloads the grid and returns False, so the line being typed
                        ' is not saved.
                        Return False
                    Else
                        ' Declining restores the displayed buyer and continues with the original
                        ' buyer code.
                        comboashkhas.Text = CType(grid.CurrentItem, DataRowView)("kharidar_name")
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
        Try

            Dim eslah_shodeh As Boolean = False
            Dim merge_del As String = ""

            ' Tab index 4 is handled as 3 for every later decision. tab_index_faghat_shenasayi
            ' drives the checks, and tab_index1 is the value passed to frosh_insert.
            Dim tab_index_faghat_shenasayi As Integer = tab_index
            If (tab_index = 4) Then tab_index_faghat_shenasayi = 3
            Dim tab_index1 As String = Convert.ToString(tab_index)

            If (tab_index = 4) Then tab_index1 = 3
            ' Values above 999,000,000,000 are rejected as likely typing errors.
            If (num(Me.arzesh.Text) > 999000000000) Then
                msgbox1("عدد وارد شده را کنترل کنید", "پیام سیستم", 0)
                Return False
            End If

            ' A non-empty first grid row means the invoice already has lines. Only then do the
            ' edit checks run.
            If Not grid.GetCellValue(0, "id") = Nothing Then
                If checbox_eslah.IsChecked = True Then
                    If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", MessageBoxButton.YesNo, "اصلاح رکورد") = MessageBoxResult.Yes Then
                        Dim re_daryaft As Integer
                        re_daryaft = (takdata_execute_table.tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sql_literal(sal_mali) & "' and tarikh='" & sql_literal(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_literal(shomareh.Text) & "'"))
                        ' With existing receipts, a single-line invoice cannot be edited. Its
                        ' receipt number and date are stored in shomareh_factor_daryaft and
                        ' tarikh_factor_daryaft, and the save stops. With more lines there is only
                        ' a warning.
                        If re_daryaft > 0 Then

                            If grid.VisibleRowCount = 1 Then
                                Dim ms As String = takdata_execute_table.tak_Data("select 'طی قبض شماره '+convert(char(10),shomareh_ghabz_daryaft ) +' تاریخ '+ tarikh_ghabz_daryaft +' دریافتی ثبت شده است . ابتدا دریافتی حذف شود . سپس اقدام به حذف یا اصلاح گردد.'  from daryaft where  bayegani='" & sql_literal(sal_mali) & "' and tarikh='" & sql_literal(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_literal(shomareh.Text) & "'")
                                payam_msgbox(ms)
                                shomareh_factor_daryaft = takdata_execute_table.tak_Data("select  shomareh_ghabz_daryaft  from daryaft where  bayegani='" & sql_literal(sal_mali) & "' and tarikh='" & sql_literal(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_literal(shomareh.Text) & "'")
                                tarikh_factor_daryaft = takdata_execute_table.tak_Data("select tarikh_ghabz_daryaft  from daryaft where  bayegani='" & sql_literal(sal_mali) & "' and tarikh='" & sql_literal(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & sql_literal(shomareh.Text) & "'")
                                Return False

                            Else
                                Me.payam("برای این فروش دریافت انجام شده است", "", 0)
                            End If

                        End If
                        ' eslah_shodeh switches the later code to the update branch instead of an
                        ' insert.
                        eslah_shodeh = True
                    Else
                        Return False
                    End If
                End If

                Dim noe_khost_anbar_faal As Object = CType(grid.CurrentItem, DataRowView)("noe_frosh")
                ' An edited row of noe_frosh 9 is compared as type 3, and 9 is passed on as both
                ' tab indexes.
                If checbox_eslah.IsChecked = True And noe_khost_anbar_faal = 9 Then
                    noe_khost_anbar_faal = 3
                    tab_index_faghat_shenasayi = 9
                    tab_index1 = 9
                End If
                ' When noe_hesabdari is 0, changing the sale type of an edited row needs
                ' confirmation, and a refusal stops with no change.
                If checbox_eslah.IsChecked = True And noe_khost_anbar_faal <> tab_index And noe_hesabdari = 0 Then
                    If msgbox_hazf("نوع  فروش تغییر کرده 0 آيا مايليد نوع فروش را هم تغییر دهید", MessageBoxButton.YesNo, "اصلاح نوع فروش") = MessageBoxResult.Yes Then
                    Else
                        msgbox1("هیچ تغییری در این رکورد انجام نشد", "پیام سیستم", 0)
                        Return False
                    End If
                End If

            End If
            new_record = False

            Dim id_user_sabt_kon As String = Convert.ToString(id_user)
            Dim id_user_sabt_kon_daryaft As String = Convert.ToString(id_user)
            Dim id_user_paziresh As String = Convert.ToString(id_user)
            Dim id_user_hazf As String = Convert.ToString(id_user)

            Dim anbar_type As String = ""
            Dim combo_noe_anbar_code As String

            ' Forces a store selection so that SelectedValue is not read with no item selected.
            If combo_noe_anbar.SelectedIndex < 0 Then
                combo_noe_anbar.SelectedIndex = 0
            End If

            Dim kharidar_code As Integer = num_Integer(Me.comboashkhas.value_combo)
            Dim anbar_code As Integer = num_Integer(Me.combo_noe_anbar.SelectedValue.ToString)
            Dim kala As String
            kala = combokala.value_combo

            Dim moaref_kala As String = ""
            Dim koza_kala As String
            koza_kala = sharh_kala_dar_in_kharid.Text


            ' For a new line, the fixed description text shown here is not stored as the line
            ' description.
            If checbox_eslah.IsChecked = False And sharh_kala_dar_in_kharid.Text = "طلای قطعی نشده" Then
                koza_kala = ""
            End If


            Dim shomareh_factor_eslah As String = Me.shomareh.Text
            ' Dates are compared as "yyyy/mm/dd" strings. Anything ordered before 1300/01/01 is
            ' replaced with tarikh_roz_sal().
            If (tarikh_persianDatePicker.text < "1300/01/01") Then tarikh_persianDatePicker.text = tarikh_roz_sal()
            Dim tarikh_factor As String = str_num(tarikh_persianDatePicker.text)
            Dim faghat_dar_hesab_dasti As Boolean = False
            If tab_index_faghat_shenasayi > 1 Then
                faghat_dar_hesab_dasti = True

            End If

            Dim moin_kala_in_kharid As String = ""

            ' An empty or zero quantity defaults to 1, and an empty value defaults to "0", which
            ' the zero-value check below then rejects.
            If (LTrim(tedad.text) = "") Or LTrim(tedad.text) = "0" Then
                tedad.text = "1"
            End If
            If (LTrim(arzesh.Text) = "") Or LTrim(arzesh.Text) = "0" Then
                arzesh.Text = "0"
            End If

            Dim moeen As Double

            Dim fi As Double = 0
            Dim tedad_kol As Double = tedad.EditValue
            Dim tedad_khaam As Double
            Dim mojodi As Double = 0
            Dim vazn_kol As Double = 0
            Dim tedad_farei As Double = Me.tedad_farei.EditValue

            Dim arz As Double = 0
            Dim nerkh_arz As Double = 0

            If (noe_faaliat = 9) Then nerkh_arz = box_arz.nerkh_arz

            Dim makharej_ezafi_erfa_shode As String = "0"


            Dim arzesh_kol As Double = 0
            ' Because arzesh_kol is still 0 here, any tab index below 3 ends the save at this
            ' point with focus on ghimat_roz_tala.
            If arzesh_kol = 0 And tab_index_faghat_shenasayi < 3 Then
                ghimat_roz_tala.Focus()
                Return False
            End If
            If tab_index_faghat_shenasayi >= 3 Then  ' hommeh mony ha
                arzesh_kol = num(arzesh.EditValue)
            End If

            If (arzesh_kol = 0) Then

                msgbox1("ارزش فروش برابر صفر است", "", 1)
                ghimat_roz_tala.Focus()
                Return False

            End If
            Dim dar_behay_factor As String = "0"
            Dim jam_bedehi = 0
            ' Stock comes from dbo.mojodi_kala for the product, store and fiscal year. Example:
            ' stock 3 and quantity 5 report a shortfall of 2. If frosh_bishtar_az_mojodi is
            ' "False", the save stops. When noe_faaliat is 2, the stock check is skipped.
            Dim tedad_mojodi As Double = num(takdata_execute_table.tak_Data(" select dbo.mojodi_kala('" & sql_literal(kala) & "','" & sql_literal(combo_noe_anbar.SelectedValue) & "','" & sql_literal(sal_mali) & "')").ToString)

            If (mojodi > 0 And noe_faaliat <> 2) Then
                If tedad_mojodi < mojodi Then

                    payam(" موجودی (  " & mojodi - tedad_mojodi & " ) کمتر است .", "", 0)
                    If frosh_bishtar_az_mojodi = "False" Then
                        payam_msgbox("در تنظمات سیستم : فروش بیشتر از موجودی غیر فعال است ")
                        Return False
                    End If
                End If


            ElseIf tedad_mojodi < tedad_kol And noe_faaliat <> 2 Then
                payam(" موجودی (  " & tedad_kol - tedad_mojodi & " ) کمتر است .", "", 0)
                If frosh_bishtar_az_mojodi.ToString = "False" Then
                    payam_msgbox("در تنظمات سیستم : فروش بیشتر از موجودی غیر فعال است ")
                    Return False
                End If
            End If
            ' For type 3 new lines outside noe_faaliat 2 with noe_group_frosh on, grid rows with
            ' the same product and store are folded into this line, unless the code starts with
            ' "999". Example: existing quantities 2 and 3 plus a new 1 insert a single line of 6,
            ' and both old ids are queued in merge_del.
            If tab_index_faghat_shenasayi = 3 And eslah_shodeh = False And _noe_daraei = 0 And noe_faaliat <> 2 And noe_group_frosh = True And Left(kala, 3) <> "999" Then

                For i As Integer = 0 To grid.VisibleRowCount - 1

                    If grid.GetCellValue(i, "kod_kala") = kala And grid.GetCellValue(i, "kod_anbar") = anbar_code Then
                        tedad_kol = tedad_kol + grid.GetCellValue(i, "tedad")
                        arzesh_kol = arzesh_kol + grid.GetCellValue(i, "arzesh_kol")
                        Dim frosh_id As Integer = grid.GetCellValue(i, "id")
                        Dim str_del As String = "delete  frosh  where id = " & frosh_id.ToString
                        merge_del = merge_del & str_del & " "
                    End If
                Next
                ' A merged total of zero or less inserts nothing; the merged rows are deleted
                ' and the grid is reloaded. Otherwise they are deleted once the insert is done.
                If tedad_kol <= 0 Then
                    If merge_del <> "" Then takdata_execute_table.sqlExecute(merge_del)

                    grid_update()
                    Return False
                End If

            End If

            If tab_index_faghat_shenasayi = 3 Then
                ' The lowest unit purchase price for this product in the fiscal year comes from
                ' kharid, where nullif skips zero quantities. Example: minimum 100, quantity 3 and
                ' total 250 trigger the below-purchase-price warning, which never blocks the save.
                Dim kam_tarin_gheymat_kharid As Double = num(takdata_execute_table.tak_Data("select convert(money,isnull(min(arzesh_kol /nullif(tedad,0) ),0)) from kharid where bayegani ='" & sql_literal(sal_mali) & "' and  kod_kala= '" & sql_literal(kala) & "'").ToString)
                If kam_tarin_gheymat_kharid > 0 And arzesh_kol < kam_tarin_gheymat_kharid * tedad_kol And noe_faaliat <> 2 Then
                    payam(" نرخ فروش از کمترین قیمت خرید هم کمتر است  . نرخ فروش را بررسی فرمائید", "", 0)
                End If
            End If

            ' The value is rounded to whole units with no grouping separators, so 1234.6 becomes
            ' "1235".
            Dim arzesh_kol_farei As String = arzesh_kol.ToString("F0", CultureInfo.InvariantCulture)
            Dim user As Integer = 0
            Dim ready As Boolean



            Try

                ' Buyer codes 1–100 read tepe from tafzil_oprator and codes 101–1000 read it from
                ' tafzil. Other codes leave user at 0.
                If (kharidar_code > 0 And kharidar_code < 101) Then
                    user = takdata_execute_table.tak_Data("SELECT tepe  FROM tafzil_oprator where id ='" & kharidar_code & "'")

                End If

                If (kharidar_code > 100 And kharidar_code < 1001) Then
                    user = takdata_execute_table.tak_Data("SELECT tepe  FROM tafzil where id ='" & kharidar_code & "'")
                End If

                ' The edit path updates the focused row by id, reruns ghimat_tamam_shodeh_update
                ' for it, and patches the grid cells in place without reloading. merge_del is
                ' always empty here, because merging needs eslah_shodeh to be False.
                If eslah_shodeh = True Then
                    takdata_execute_table.sqlExecute("update frosh set  kod_anbar='" & anbar_code.ToString & "',kod_kala='" & sql_literal(kala.ToString) & "',sharh_kala_dar_in_kharid='" & sql_literal(koza_kala) & "',tedad='" & tedad_kol.ToString & "',arzesh_kol='" & arzesh_kol_farei & "' where id=" & CType(grid.CurrentItem, DataRowView)("id").ToString)
                    takdata_execute_table.sqlExecute("exec ghimat_tamam_shodeh_update " & CType(grid.CurrentItem, DataRowView)("id").ToString)
                    grid.SetCellValue(view.FocusedRowHandle, "tedad", tedad_kol.ToString)
                    grid.SetCellValue(view.FocusedRowHandle, "fi_frosh", Me.fi.Text)
                    grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_kol_farei)
                    grid.SetCellValue(view.FocusedRowHandle, "kala_name", combokala.Text)
                    grid.RefreshRow(view.FocusedRowHandle)
                    grid.RefreshData()

                    tedad_entekhab = 0

                    text_barcode.Text = ""
                    Return True

                End If

                ' Every id argument is the current id_user. Any exception while resolving user or
                ' inserting is reported as an incomplete field and returns False.
                ready = frosh_insert(tab_index1, tarikh_factor, kharidar_code.ToString, shomareh_factor_eslah, noe_tasvieh.ToString, "0", "0", id_user_sabt_kon, id_user_hazf, id_user_paziresh, "", anbar_type, _
                                   anbar_code.ToString, kala, koza_kala, mojodi.ToString, tedad_kol.ToString, fi.ToString, vazn_kol.ToString, tedad_farei.ToString, arz.ToString, nerkh_arz.ToString, arzesh_kol_farei, "0", faghat_dar_hesab_dasti.ToString, user.ToString)

            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                tedad_entekhab = 0
                text_barcode.Text = ""
                Return False
            End Try

            If ready = True Then
                ' Merged rows are deleted only after the insert succeeds, so a failed insert
                ' leaves the old lines intact.
                If merge_del <> "" Then takdata_execute_table.sqlExecute(merge_del)
                ' The invoice number box is reloaded from acc_user.factor_use_user for the current
                ' user.
                shomareh.Text = takdata_execute_table.tak_Data("select top(1) factor_use_user from  acc_user where id=" & id_user).ToString

                'عتبار مشتارین

                If factor_new = False Then
                    ' Runs once per invoice: factor_new is set right after, so later lines do not
                    ' clear hesab_asnad_auto again. Only this invoice's noe 2 and 88 rows for this
                    ' year and date are removed.
                    takdata_execute_table.sqlExecute("delete hesab_asnad_auto where bayegani='" & sql_literal(sal_mali) & "' and  tarikh_factor ='" & sql_literal(tarikh_persianDatePicker.text) & "'  and shomareh_factor=" & StoredProcedures.num(shomareh_factor_eslah) & "  and (noe IN (2, 88)) ")
                    factor_new = True
                End If
                ' The credit check runs only for buyers with a positive ril_etebar. Example:
                ' credit 1,000,000 against a balance of 1,200,000 from dbo.mandeh_sorat_hesab_new
                ' gives a warning, and the save still succeeds.
                If takdata_execute_table.tak_Data("select isnull(ril_etebar,0) from ashkhas where id=" & kharidar_code) > 0 Then
                    Dim etebar As Double = takdata_execute_table.tak_Data(" select (select isnull(ril_etebar,0) from ashkhas where id='" & kharidar_code & "')")

                    Dim bedeh As Double = takdata_execute_table.tak_Data("select dbo.mandeh_sorat_hesab_new('" & kharidar_code & "')")

                    If etebar - bedeh < 0 Then
                        payam("بدهی این مشتری " & format_number_ril(bedeh) & "   ریال است و بیشتر از  اعتبار ایشان (  " & format_number_ril(etebar) & "   ریال ) است ", "", 0)

                    End If

                End If

                Try
                    ' factor_insert is set before the grid reload. A reload failure shows error
                    ' 2001, but the function still returns True because the row is already stored.
                    factor_insert = True

                    grid_update()
                Catch ex As Exception
                    msgbox1("مشکل 2001 - فروش", "", 1)
                End Try
                tedad_entekhab = 0

                text_barcode.Text = ""
                Return True
            End If
            ' An insert that returns False from frosh_insert ends here with no message of its own.
            Return False
        Catch ex As Exception
            ' Any other exception is shown as its message, and the barcode and selection count are
            ' reset as on success.
            payam_msgbox(ex.Message)
            tedad_entekhab = 0
            text_barcode.Text = ""
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Turns any value into a SQL string body by doubling single quotes. Nothing converts to an
    ''' empty string, and callers add the surrounding quotes themselves.
    ''' </summary>
    Private Shared Function sql_literal(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
End Class
