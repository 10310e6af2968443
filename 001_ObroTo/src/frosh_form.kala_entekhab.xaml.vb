' Event handlers for a sales invoice form: picking an item, handling an unknown barcode,
' refreshing and refocusing the grid, and changing an invoice's date and number. Item picks read
' the name from the kala table and the price from Module1, settle quantity and price (asking
' through ghimat_form when either is zero), then save the row with save_insert. A date or number
' change rewrites the frosh rows, the linked daryaft receipts and their hesab_asnad_auto entries
' for the current fiscal year (Module_dadeha.sal_mali).
Imports DevExpress.Xpf.Editors.Helpers
Imports System.Windows.Forms
Imports System.Linq
Imports POS_PC.DataService

Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl

    Public Delegate Sub exit_karbar_EventEventHandler()

    ''' <summary>
    ''' Makes a value safe to put inside a quoted SQL literal by doubling single quotes, so O'Neil
    ''' becomes O''Neil; Nothing and DBNull both give an empty string.
    ''' </summary>
    Private Shared Function sql_matn(ByVal meghdar As Object) As String
        If meghdar Is Nothing OrElse TypeOf meghdar Is DBNull Then Return ""
        Return Replace(CStr(meghdar), "'", "''")
    End Function

    ''' <summary>
    ''' Builds a kala_new with a message naming the unknown barcode, then clears the barcode box and
    ''' puts Module_dadeha.public_name_kala into the item combo, with combo_refresh set first.
    ''' </summary>
    Private Sub kala_tarif_nashodeh()
        Dim kala_form As kala_new
        Dim matn As String = ""
        kala_form = New kala_new(" این کالا { " & text_barcode.Text & " } قبلا تعریف نشده است ", text_barcode.Text, "")
        text_barcode.Text = ""
        combokala.combo_refresh = True
        combokala.Text = Module_dadeha.public_name_kala
    End Sub

    Private Sub content_bazgardan()
        Me.Content = _Content
    End Sub

    Private Sub frosh_kala_nerkh(ByVal kala As frosh_kala)
        fi.Text = kala.nerkh_kala
    End Sub

    ''' <summary>
    ''' Focus is moved only after grid_update, so the row index applies to the reloaded rows.
    ''' </summary>
    Private Sub grid_update_radif(ByVal radif As Integer)
        grid_update()
        view.MoveFocusedRow(radif)
    End Sub

    Private Sub grid_update_poz_radif(ByVal radif As Integer)
        grid_update()
        update_poz_ril()
        view.MoveFocusedRow(radif)
        grid.Focus()
    End Sub

    Private Sub label_kala_entekhab(ByVal label_kala As label_text)
        Try
            ' If the current invoice is already marked as received, a new invoice is started
            ' before this item is added to it.
            If darayaft_shod Then
                factorjadid()
                darayaft_shod = False
            End If
            Dim full_kod As Object = label_kala.Tag
            Dim noe_anbar As Object = combo_noe_anbar.SelectedValue
            combokala.Text = takdata_execute_table.tak_Data(" select top(1) name from kala where full_kod='" & sql_matn(full_kod) & "'")
            Dim fi_kala As Double = Module1.fi_frosh_hankar_va_sayer(CStr(full_kod), comboashkhas.value_combo)
            ' A numeric entry left in the barcode box is read as the quantity; a blank box gives
            ' quantity 1, and any other text keeps the previous tedad_entekhab.
            If IsNumeric(text_barcode.Text) And text_barcode.Text > "" Then tedad_entekhab = CDbl(text_barcode.Text)
            tedad.EditValue = tedad_entekhab
            fi.EditValue = round_adad_arz(fi_kala)
            If LTrim(text_barcode.Text) = "" Then
                tedad_entekhab = 1.0
                tedad.EditValue = 1.0
            End If
            ' When quantity or price is zero the user supplies the missing values; vaziat is 1
            ' only when the price is already known, e.g. price 2500 with quantity 0 gives vaziat
            ' 1.
            If tedad_entekhab = 0 Or fi.EditValue = 0 Then
                Dim vaziat As Integer = 0
                If fi.EditValue <> 0 Then vaziat = 1
                Dim form_ghimat As ghimat_form = New ghimat_form(combokala.value_combo, tedad.EditValue, CDbl(fi.EditValue), vaziat)
                tedad.EditValue = form_ghimat.meghdar
                tedad_entekhab = tedad.EditValue
                fi.EditValue = form_ghimat.fi
            End If
            ' Line value is quantity times unit price, e.g. 3 × 2500 = 7500.
            arzesh.Text = tedad.EditValue * fi.EditValue
            ' A saved invoice still shows the chosen values but is never written to.
            If sabt.ischecked Then
                module_payamha.payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                Return
            End If
            save_insert()
            update_poz_ril()
        Catch ex As Exception
            module_payamha.payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub shomareh_tarikh_taghir(ByVal chang As shomareh_tarikh_chang, ByVal tarikh_old As Object, ByVal shomareh_old As Object)
        ' Nothing happens when both the date and the number are unchanged.
        If tarikh_old = chang.tarikh And shomareh_old = chang.shomareh Then
        Else
            Dim shomareh_jadid As Integer = chang.shomareh
            Dim tarikh_jadid As String = chang.tarikh
            ' Counts other invoices in this fiscal year already using the new date and number,
            ' leaving out noe_frosh 7, 8 and 333 and noe_ashkhas 71; if any exist, the user must
            ' agree to merge, and any answer other than 6 cancels.
            If takdata_execute_table.tak_Data("select count(id) from frosh  where bayegani ='" & Module_dadeha.sal_mali & "'  and  tarikh_frosh='" & sql_matn(tarikh_jadid) & "' and frosh_shomareh_factor= '" & shomareh_jadid & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    ") > "0" Then
                If module_payamha.msgbox_hazf("با این شماره و تاریخ قبلا فاکتور صادر شده و ثبت شده است . آیا مایلید این فاکتور هم به فاکتور قبلی اضافه شود؟", 4, "کنترل فاکتورها") <> 6 Then
                    Return
                End If
            End If
            shomareh.Text = shomareh_jadid
            tarikh_persianDatePicker.text = tarikh_jadid
            ' Must run after the date picker is set, because it reads the new date from there to
            ' clear the invoice's automatic ledger rows under its old and its new date and number.
            takdata_execute_table.sqlExecute("delete hesab_asnad_auto where  bayegani='" & Module_dadeha.sal_mali & "' and   ((tarikh_factor='" & sql_matn(tarikh_old) & "' and shomareh_factor=" & Convert.ToInt32(shomareh_old) & ") or (tarikh_factor='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_factor=" & shomareh_jadid & "))  and (noe IN (2, 88)) ")
            Dim sql_update As String = "update frosh set tarikh_frosh='" & sql_matn(tarikh_jadid) & "',frosh_shomareh_factor= '" & shomareh_jadid & "'  where  bayegani ='" & Module_dadeha.sal_mali & "' and tarikh_frosh='" & sql_matn(tarikh_old) & "' and frosh_shomareh_factor= '" & sql_matn(shomareh_old) & "'    and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    "
            ' On a failed update the date and number boxes are put back to their old values.
            Try
                takdata_execute_table.tak_Data(sql_update)
            Catch ex As Exception
                module_payamha.payam_msgbox(ex.Message)
                shomareh.Text = shomareh_old
                tarikh_persianDatePicker.text = tarikh_old
                Return
            End Try
            ' Linked receipts are unmarked as saved and moved to the new number and date, and
            ' their description text has the old date and 'فروش old number' replaced, e.g. 'فروش
            ' 12' becomes 'فروش 15'.
            takdata_execute_table.sqlExecute(" update  daryaft set sabt=0,shomareh_frosh ='" & shomareh_jadid & "',tarikh='" & sql_matn(tarikh_jadid) & "',sharh =REPLACE(REPLACE(sharh,'" & sql_matn(tarikh_old) & "','" & sql_matn(tarikh_jadid) & "'),N'فروش " & sql_matn(shomareh_old) & "'," & "N'فروش " & shomareh_jadid & "')  where bayegani ='" & Module_dadeha.sal_mali & "' and shomareh_frosh='" & sql_matn(shomareh_old) & "' and tarikh='" & sql_matn(tarikh_old) & "'")
            ' Drops the type 3 automatic ledger rows of the receipts now under the new number and
            ' date.
            takdata_execute_table.sqlExecute("delete hesab_asnad_auto  where  bayegani ='" & Module_dadeha.sal_mali & "'  and noe=3 and id_other in (select id from daryaft where bayegani ='" & Module_dadeha.sal_mali & "' and shomareh_frosh ='" & shomareh_jadid & "' and tarikh='" & sql_matn(tarikh_jadid) & "')")
            tarikh_shomareh_old = ""
            module_payamha.msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
            namayesh_factor()
            grid.Focus()
        End If
    End Sub
End Class
