' Drives a purchase-invoice screen over the kharid table. It routes toolbar image clicks, records
' and cancels returns on the grid's current row, and posts or unposts the whole invoice to
' accounting through stored procedures. It also applies the consignment percentage and keeps
' quantity, unit price and total value in step. Navigation images first force the invoice into the
' posted state by calling sabt_Click with a Nothing sender, which skips its confirmation prompt.
' The price handlers share the not_chage flag so their writes to each other do not feed back, and
' they all stand down while Grid_SelectedI_temChanged is set.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DevExpress.Xpf.Printing
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.XtraReports.UI
Imports DevExpress.Xpf.Grid

Imports System.Data


Partial Public Class form_kharid
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Routes a click by the source image's Name. Except for delete_factor, image_frosh and
    ''' bargasht_kharid, any click on an unposted invoice first checks sabt and runs sabt_Click with
    ''' a Nothing sender, so posting happens without a prompt. Only then does the matching action
    ''' run.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        DirectCast(e.Source, Image).Effect = Nothing
        If Not ((DirectCast(e.Source, Image).Name.ToString = "delete_factor") Or (DirectCast(e.Source, Image).Name.ToString = "image_frosh") Or (DirectCast(e.Source, Image).Name.ToString = "bargasht_kharid")) And Not sabt.ischecked Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        If DirectCast(e.Source, Image).Name.ToString = "ghbli" Then faktor_ghabli()

        If DirectCast(e.Source, Image).Name.ToString = "badi" Then faktor_badi()
        If DirectCast(e.Source, Image).Name.ToString = "factor_jadid" Then factorjadid()
        If DirectCast(e.Source, Image).Name.ToString = "avalin_factor" Then avalin_faktor()
        If DirectCast(e.Source, Image).Name.ToString = "akharin_factor" Then akharin_faktor()
        If DirectCast(e.Source, Image).Name.ToString = "delete_factor" Then _delete_kol_factor()
        If DirectCast(e.Source, Image).Name.ToString = "image_refresh" Then data_refresh()
        If DirectCast(e.Source, Image).Name.ToString = "bargasht_kharid" Then bargashtkharid()
        If DirectCast(e.Source, Image).Name.ToString = "image_print_barcode" Then chap_barcode()
        If DirectCast(e.Source, Image).Name.ToString = "image_frosh" Then frosh_mostaghim()
    End Sub

    Private Sub namayesh_motalebat_tala_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_motalebat_tala.MouseDown
        Dim rt As String = payam_kod_bedehkaran_tala()
    End Sub

    Private Sub namayesh_motalebat_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown
        Dim rt As String = payam_kod_bedehkaran_ril(1)
    End Sub

    ''' <summary>
    ''' Records or cancels a return for the grid's current row. A partial return splits the row in
    ''' two: the original keeps the rest and a new row holds the returned part. A full return only
    ''' stamps the row with the return date.
    ''' </summary>
    Private Sub bargashtkharid()
        Dim ent As Double
        Dim sql As Object
        Dim tedad_jadid As Double
        Dim arzesh_bargashti_jadid As Double


        ' Returns are refused while sabt is unchecked, and the user is pointed to deleting the row
        ' instead.
        If sabt.ischecked = False Then
            msgbox1(" این کالا ثبت نشده است , در صورت تمایل  به برگشت خرید , شما میتواند رکورد را حذف کنید", "پیام سیستم", 0)
        Else
            If Grid.CurrentItem Is Nothing Then Exit Sub


            ' A non-empty tarikh_bargasht marks the row as already returned, so the only option
            ' offered is to undo the return. A result of 6 is the Yes button.
            If (DirectCast(Grid.CurrentItem, DataRowView)!tarikh_bargasht.ToString > "") Then
                Dim rt = msgbox_hazf("این کالا در تاریخ " & (DirectCast(Grid.CurrentItem, DataRowView)!tarikh_bargasht) & " برگشت شده است . آیا مایلید برگشتی آن لغو شود ؟", 4, "حذف کالای برگشتی")

                If rt = 6 Then

                    ' Undoing deletes the automatic noe=8 accounting entries for this row id and
                    ' return date. It then blanks the return date and zeroes arzesh_bargashti on
                    ' the row.
                    sql = "delete  hesab_asnad_auto where id_other='" & Replace((DirectCast(Grid.CurrentItem, DataRowView)!id).ToString, "'", "''") & "' and noe=8  and tarikh='" & Replace((DirectCast(Grid.CurrentItem, DataRowView)!tarikh_bargasht).ToString, "'", "''") & "'"
                    sqlexecute(sql)
                    sql = "update kharid set  tarikh_bargasht ='',arzesh_bargashti=0  where   id = " & (DirectCast(Grid.CurrentItem, DataRowView)!id)
                    sqlexecute(sql)
                    grid_update()
                End If
                Exit Sub
            End If


            ' Unparseable input falls back to 0, and the next check then treats any quantity below
            ' 1 as a cancel.
            Try
                ent = inputbox_payam("لطفا مقدار برگشتی را وارد کنید", "مقدار برگشتی", tedad.EditValue)
            Catch ex As Exception
                ent = 0
            End Try


            If ent < 1 Then Exit Sub
            ' timavali is the return date chosen in the dialog; an empty string means nothing
            ' further is done apart from the grid refresh.
            Dim timavali As String = payam_kharid_bargashti_box((DirectCast(Grid.CurrentItem, DataRowView)!name))


            ' Dates are compared as strings, which orders correctly only for zero-padded
            ' year/month/day text. The return date must be strictly later than the purchase date.
            If (DirectCast(Grid.CurrentItem, DataRowView)!tarikh) >= timavali And timavali > "" Then
                msgbox1("تاریخ برگشت بایستی بزرگتر از تاریخ خرید باشد", "پیام سیستم", 0)
                Exit Sub
            End If

            If timavali > "" Then
                tedad_jadid = tedad.EditValue
                ' Example: tedad 10, fi_kharid 5000, ent 3. The returned value is
                ' round_adad(15000), and a new row is inserted with tedad 3, arzesh_kol 15000 and
                ' the return date. The original row drops to tedad 7 and its arzesh_kol falls by
                ' 15000. When ent is at least tedad, the else branch marks the whole row as
                ' returned instead.
                If ((ent) > 0) And (ent < tedad.EditValue) Then
                    arzesh_bargashti_jadid = round_adad((DirectCast(Grid.CurrentItem, DataRowView)!fi_kharid) * ent)
                    Dim arzesh_jadid As Double = (DirectCast(Grid.CurrentItem, DataRowView)!arzesh_kol) - arzesh_bargashti_jadid
                    ' Copies every listed column of the original row into a new row, except tedad,
                    ' arzesh_kol and tarikh_bargasht, which take the returned quantity, value and
                    ' date.
                    sqlexecute("insert kharid SELECT  kod_noe_kharid, tarikh, shomareh_factor, kod_froshandeh, shomareh_factor_froshandeh, nahveh_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, barcode_froshandeh, barcode_kala, mojodi_aval_doreh, maliat,   kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah, kod_eslah_konandeh, kod_anbar, kod_kala, sharh_kala_dar_in_kharid, vazn, '" & ent & "' as tedad, ayar_tala, standard_vazn, ojrat_ril, ojrat_darsad_tala, arzesh_roz_tala, " & "'" & arzesh_bargashti_jadid & "' as arzesh_kol, kod_javaher, darsad_sood, pish_farz_1_frosh, kharid_ba_tala,'" & Replace(timavali, "'", "''") & "' as tarikh_bargasht, darsad_arzesh_amani, arzesh_bargashti, sahm_digaran, tolidi, kodjavaher, darsad_takhfif, kod_bed_bes_va_raygan, noe_ashkhas, fild_baz FROM  kharid where id='" & (DirectCast(Grid.CurrentItem, DataRowView)!id) & "'")

                    sqlexecute("update kharid set  arzesh_kol ='" & arzesh_jadid & "',tedad='" & (DirectCast(Grid.CurrentItem, DataRowView)!tedad) - ent & "'   where   id = " & (DirectCast(Grid.CurrentItem, DataRowView)!id))
                    tedad_jadid = (DirectCast(Grid.CurrentItem, DataRowView)!tedad) - ent

                Else
                    Dim sql1 As String
                    sql1 = "update kharid set  tarikh_bargasht ='" & Replace(timavali, "'", "''") & "' where   id = " & (DirectCast(Grid.CurrentItem, DataRowView)!id)
                    sqlexecute(sql1)
                End If
                Dim sql2 As String
                ' The stored procedure receives the item, warehouse, return date, remaining
                ' quantity and row id. For a full return the remaining quantity is still
                ' tedad.EditValue, since tedad_jadid is not reduced on that path.
                sql2 = "exec dbo.update_sanad_kharid_bargashti '" & Replace((DirectCast(Grid.CurrentItem, DataRowView)!kod_kala).ToString, "'", "''") & "','" & Replace((DirectCast(Grid.CurrentItem, DataRowView)!kod_anbar).ToString, "'", "''") & "','" & Replace(timavali, "'", "''") & "','" & tedad_jadid & "','" & Replace((DirectCast(Grid.CurrentItem, DataRowView)!id).ToString, "'", "''") & "'"
                sqlexecute(sql2)

            End If
            grid_update()
        End If
    End Sub

    Private Sub tarikh_persianDatePicker_PreviewKeyDown(sender As Object, e As KeyEventArgs)
        ' Enter moves focus to the warehouse combo only while no new record is being entered.
        If e.Key = Key.Enter And Not new_record Then combo_noe_anbar.Focus()
    End Sub

    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.DragEnter, afzodan.Click
        ' The invoice date must lie within the fiscal year shoroe_sal to payan_sal before
        ' save_insert runs. Afterwards the quantity resets to 0 and focus returns to item
        ' selection for the next line.
        If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 0)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If

        save_insert()
        tedad.text = "0"
        combokala.Focus()
    End Sub


#Region "print"
    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Exports the grid with a title made of the invoice number, date and seller name.
        printgrid(grid, Me.Uid, " فاکتور خرید شماره  " & shomareh.Text & " تاریخ " & tarikh_persianDatePicker.text & "   :فروشنده " & comboashkhas.Text)
    End Sub

#End Region

    Private Sub data_refresh()
        ' Reloads the warehouse list, selects its first entry, and then reloads the current
        ' invoice through faktor_moshakhas.
        combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
        faktor_moshakhas()
    End Sub

    Private Sub darsad_amani_GotFocus(sender As Object, e As RoutedEventArgs) Handles darsad_amani.GotFocus
        ' Saves the text on entry so that LostFocus can tell whether the user changed anything.
        old_text_darsad = darsad_amani.Text
    End Sub
    Private Sub darsad_amani_LostFocus(sender As Object, e As RoutedEventArgs) Handles darsad_amani.LostFocus
        ' other_chang is set before the dialog, so it stays True even if the user picks the third,
        ' cancelling choice.
        If old_text_darsad = darsad_amani.Text Then Exit Sub
        other_chang = True
        Select Case payam3_box("آيا مايليد کالای انتخاب شده یا تمامی کالاهای  خریداری در این فاکتور  به کالای امانی ثبت شود", 4, "ثبت کالا در کالای امانی", "کالای انتخاب شده", "کل کالای در این فاکتور", "انصراف")
            ' Choice 1 updates only the current row, matched by id. Choice 2 updates every row of
            ' this invoice, matched by date and number, leaving out tolidi rows and nahveh_tasvieh
            ' 13. Both choices touch only kod_noe_kharid 2 or 3 and clear kharid_ba_tala.
            Case 1
                col_chang_name = "darsad_arzesh_amani"

                new_value = darsad_amani.Text
                _id = (DirectCast(Grid.CurrentItem, DataRowView)!id).ToString
                Dim sql = "update kharid set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' ,kharid_ba_tala='False' where    kod_noe_kharid in(2,3) and  id = " & _id

                Try
                    sqlexecute(sql)
                Catch ex As Exception
                    msgbox1(ex.Message, "پیام 24 سیستم", 1)
                End Try
                grid_update()
            Case 2
                Dim sql = "update  kharid  set darsad_arzesh_amani='" & Replace(darsad_amani.Text, "'", "''") & "' ,kharid_ba_tala='False' " & " where  kod_noe_kharid in(2,3) and  tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & " and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103  and isnull(nahveh_tasvieh,0)<>13  "
                Try
                    sqlexecute(sql)
                Catch ex As Exception
                    msgbox1(ex.Message, "پیام 23 سیستم", 1)
                End Try
                grid_update()
        End Select

    End Sub

    Sub sabt_faktor()
        ' Does nothing when the date is earlier than 1300/01/01 by string order, the invoice
        ' number is empty, or the grid has no rows.
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or Grid.VisibleRowCount = 0 Then Exit Sub
        Dim rt As Integer
        Try
            Dim sql As String
            rt = Nothing

            ' Runs update_asnad_kharid_kol in mode 2 first, then writes the checkbox state into
            ' sabt_hesabdari. Only rows of kinds 0, 1, 2, 3 and 9 are flagged, and tolidi rows and
            ' nahveh_tasvieh 13 are left out.
            sqlexecute("exec dbo.update_asnad_kharid_kol 2,'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "','" & Replace(shomareh.Text, "'", "''") & "'")
            sql = "update  kharid  set sabt_hesabdari ='" & sabt.ischecked & "' where kod_noe_kharid in(0,1,2,3,9) and tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & " and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103  and isnull(nahveh_tasvieh,0)<>13  "
            sqlexecute(sql)
            If msgbox_sabt = True Then payam_msgbox("فاکتور ثبت شد")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 25 سیستم", 1)
        End Try

    End Sub

    Private Sub sabt_Checked(sender As Object, e As RoutedEventArgs)
        ' Editing, adding and deleting controls are enabled only while the invoice is unposted.
        del_record.IsEnabled = Not sabt.ischecked
        checbox_eslah.IsEnabled = Not sabt.ischecked
        afzodan.IsEnabled = Not sabt.ischecked
        delete_factor.IsEnabled = Not sabt.ischecked
        darsad_amani.IsEnabled = Not sabt.ischecked
    End Sub

    ''' <summary>
    ''' Runs after the checkbox has already toggled, so each refusal below flips it back. Checks run
    ''' in this order: access rights (where an exception also reverts), permission for the date, the
    ''' opening-balance row, and the invoice guards. Then comes confirmation, and finally posting or
    ''' unposting.
    ''' </summary>
    Private Sub sabt_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If Grid.VisibleRowCount = 0 Then Exit Sub
        Try
            If Not dasrasi_sabt_eslah(Me.Uid, (DirectCast(Grid.CurrentItem, DataRowView)!tarikh), (DirectCast(Grid.CurrentItem, DataRowView)!kod_anbardar).ToString) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If
        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End Try


        If Not chek_eslah_delete(tarikh_persianDatePicker.text) Then
            payam_msgbox("امکان برگشت ثبت برای روزهای قبل برای شما تعریف نشده")
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If
        Try

            ' An opening-balance row is forced to checked rather than flipped back. Errors while
            ' reading the column are ignored and the steps go on.
            If (DirectCast(Grid.CurrentItem, DataRowView)!mojodi_aval_doreh) = True Then
                payam_msgbox("این کالا مربوط به اول دوره است بایستی در اول دوره  برگشت یا سند صادر شود")
                sabt.ischecked = True
                Exit Sub
            End If
        Catch ex As Exception

        End Try


        Dim sql1 As String
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or Grid.VisibleRowCount = 0 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If


        If Not sabt.ischecked Then
            sql1 = "آيا مايليد این فاکتور از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
        Else
            sql1 = "آيا مايليد این فاکتور ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If
        ' Only the user's click asks; the posting that runs when the invoice is left
        ' (sabt_Click(Nothing, Nothing)) goes on unasked.
        If sender IsNot Nothing AndAlso Not msgbox_hazf(sql1, 4, "پیام سیستم") = 6 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If
        If sabt.ischecked = True Then sabt_faktor()

        ' Unposting clears sabt_hesabdari, then runs afzodanihaye_kharid_frosh in mode 11 and
        ' update_asnad_kharid_kol in mode 3. Errors from the two procedures are reported, and the
        ' grid is still refreshed.
        If sabt.ischecked = False Then

            Dim sql = "update  kharid  set sabt_hesabdari ='" & sabt.ischecked & "' where kod_noe_kharid in(0,1,2,3,9) and tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and isnull(tolidi,'false') ='false' and isnull(nahveh_tasvieh,0)<>13 "
            sqlexecute(sql)
            Try
                sqlexecute("exec dbo.afzodanihaye_kharid_frosh 11,'" & Replace(shomareh.Text, "'", "''") & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'")

                sqlexecute("exec dbo.update_asnad_kharid_kol 3,'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "','" & Replace(shomareh.Text, "'", "''") & "'")
            Catch ex As Exception
                msgbox1(ex.Message, "پیام 26 سیستم", 1)
            End Try

        End If
        grid_update()
    End Sub


    Private Sub arzesh_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles arzesh.EditValueChanged
        ' Recomputes the unit price from a new total: for example, arzesh 12000 with tedad 4 gives
        ' fi 3000. It is skipped when tedad is 0 and while not_chage is set, meaning another
        ' handler is writing arzesh.
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            If not_chage Then Exit Sub
            Dim t As Double = tedad.EditValue
            If t = 0 Then Exit Sub
            fi.EditValue = arzesh.EditValue / t
        Catch ex As Exception
        End Try

    End Sub

    Private Sub fi_EditValueChanging(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles fi.EditValueChanging
        If Grid_SelectedI_temChanged Then Exit Sub

        Try
            ' Only on tab 4 does a price change rewrite the total, as the new value from
            ' e.NewValue times tedad. not_chage stops arzesh_EditValueChanged from recalculating
            ' fi in return.
            If tab_index = 4 Then
                Dim t As Double = tedad.EditValue
                Dim dvalue As Double = Convert.ToDouble(e.NewValue)
                not_chage = True
                arzesh.EditValue = dvalue * t
                not_chage = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tedad_EditValueChanging(sender As Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs)
        If Grid_SelectedI_temChanged Then Exit Sub
        Try
            ' Only on tab 4 does a quantity change set arzesh to fi times the new quantity: for
            ' example, fi 3000 and tedad 5 give 15000. not_chage again blocks the reverse update.
            If tab_index = 4 Then
                Dim dvalue As Double = Convert.ToDouble(e.NewValue)
                not_chage = True
                arzesh.Text = (fi.EditValue * dvalue).ToString
                not_chage = False
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
