' Maintains the lines of invoices kept in the kharid table under nahveh_tasvieh 13, edited through
' a DevExpress grid and a set of editors. Selecting a grid row copies its columns into the editors
' and into shared module-level variables, so save_insert and other code read the selected invoice
' from the editors rather than from the grid. save_insert checks the editors and then either
' updates the selected row by id or inserts a new line through buoght_insert. _delete removes one
' line, and _delete_kol_factor removes every line of the current invoice. The tab_index and
' Type_tasvieh values shared with the rest of the program decide the purchase type that gets
' stored.
Imports System.Windows
Imports System.Windows.Controls
Imports DevExpress.Xpf
Imports DevExpress.XtraPrinting
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Partial Public Class marjoei_moshtari
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Fills the editors from the newly selected row. A failure partway through leaves the editors
    ''' that were already set in place and skips the rest.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        ' This flag is True only while the editors are being filled from the grid. It is cleared
        ' again on both the normal path and the error path.
        Grid_SelectedI_temChanged = True
        Try
            Dim ojrat_hari = 0
            Dim test As Boolean
            Dim ojrat As Object
            Dim vazn As Object
            sabt.ischecked = grid.CurrentItem("sabt_hesabdari")
            combo_noe_anbar.SelectedValue = grid.CurrentItem("kod_anbar")
            fi.EditValue = grid.CurrentItem("fi_kharid")
            comboashkhas.Text = (grid.CurrentItem("frosher_name"))
            name_hesab_daftar = comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo
            If grid.CurrentItem("arzesh_roz_tala") > 0 Then
                ojrat_hari = 1
            End If
            test = (grid.CurrentItem("arzesh_roz_tala") = 0 And grid.CurrentItem("tedad") > 0)
            If test Then ojrat_hari = 2
            combokala.Text = (grid.CurrentItem("name")).ToString
            shomareh.Text = (grid.CurrentItem("shomareh_factor")).ToString
            tarikh_persianDatePicker.text = (grid.CurrentItem("tarikh")).ToString
            tedad.kod_kala = (grid.CurrentItem("kod_kala")).ToString
            tedad.EditValue = CDbl(grid.CurrentItem("tedad"))
            ' The secondary quantity is loaded only when the second unit of measure is enabled,
            ' and it comes from the ojrat_ril column.
            If vahed_andazeh_giri_dovom Then
                tedad_farei.kod_kala = tedad.kod_kala
                tedad_farei.EditValue = CDbl(grid.CurrentItem("ojrat_ril"))
            End If
            arzesh.EditValue = grid.CurrentItem("arzesh_kol")
            ' These module-level values expose the selected invoice number, date, warehouse and
            ' product to the rest of the program.
            shomareh_factor_kharid = shomareh.Text
            tarikh_factor_kharid = tarikh_persianDatePicker.text
            ' The gold-price editor is refreshed only for purchase types 0 to 2. For any other
            ' type it keeps whatever value it already had.
            If grid.CurrentItem("kod_noe_kharid") < 3 Then ghimat_roz_tala.EditValue = grid.CurrentItem("arzesh_roz_tala")
            sabt.ischecked = grid.CurrentItem("sabt_hesabdari")
            kod_anbar_kart_anbar = (grid.CurrentItem("kod_anbar")).ToString
            kod_kala_kod_kart_anbar = (grid.CurrentItem("kod_kala")).ToString
            tarikh_kart_anbar = (grid.CurrentItem("tarikh")).ToString
            check_aval_doreh.IsChecked = grid.CurrentItem("mojodi_aval_doreh")
            ojrat = grid.CurrentItem("kod_noe_kharid")
            vazn = grid.CurrentItem("vazn")
            ' Purchase type 4 switches tab_index to 4 and derives the unit price from the total.
            ' For example, arzesh_kol 1,200,000 with tedad 4 gives fi 300,000. Errors here are
            ' swallowed so that the fields already loaded are kept.
            If ojrat = 4 Then
                Try
                    tab_index = 4
                    fi.Text = (grid.CurrentItem("arzesh_kol") / grid.CurrentItem("tedad"))
                    arzesh.Text = (grid.CurrentItem("arzesh_kol"))
                Catch ex1 As Exception
                End Try
            End If

        Catch ex As Exception
            Grid_SelectedI_temChanged = False
        End Try
        Grid_SelectedI_temChanged = False
    End Sub

    ''' <summary>
    ''' Stores the handle of the row the grid view has just created.
    ''' </summary>
    Private Sub view_InitNewRow(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle
    End Sub
    ''' <summary>
    ''' Returns False when the save is refused or when it ends in the rename path. It returns True
    ''' after an update, and also after any insert that does not throw.
    ''' </summary>
    Public Function save_insert() As Boolean
        ' Settlement type 13 is passed to buoght_insert, which matches the nahveh_tasvieh=13
        ' filter used by the rename and whole-invoice delete.
        Type_tasvieh = 13
        Dim noe_kharid As Object
        Dim eslahh As Boolean
        If sabt.ischecked Then
            payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
            Return False
        End If
        ' A combo value of "0" means nothing is selected, so a missing product or party stops the
        ' save.
        If combokala.value_combo = "0" Or comboashkhas.value_combo = "0" Then
            msgbox1("اطلاعات کامل نیست", "", 1)
            combokala.Focus()
            Return False
        End If

        If (controlha.controlanbar(combo_noe_anbar.SelectedValue) = False) Then
            payam_msgbox("انتخاب انبار/فروشگاه درست نیست")
            Return False
        End If
        
        Try
            If grid.VisibleRowCount > 0 Then

                ' When the chosen party differs from the party on the selected row, the user may
                ' re-assign the whole invoice instead of saving a line.
                If comboashkhas.value_combo <> grid.CurrentItem("kod_froshandeh") And sabt.ischecked = False Then
                    Dim eslah As Boolean = msgbox_eslah(" آیا مایلید نام خریدار  از   " & grid.CurrentItem("frosher_name") & " به نام " & comboashkhas.Text & "  تغییر داده شود ؟  ", 4, "تغییر نام خریدار") = System.Windows.Forms.DialogResult.Yes
                    If eslah Then
                        ' Changes every return line (nahveh_tasvieh 13) with this date and invoice
                        ' number whose kod_noe_kharid is 0 to 3, not just the selected line. A non-numeric
                        ' invoice number makes Convert.ToInt32 throw here.
                        Dim str As String = "update kharid set kod_froshandeh ='" & Replace(comboashkhas.value_combo, "'", "''") & "' where tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and   kod_noe_kharid in(0,1,2,3) and nahveh_tasvieh=13  "
                        Call takdata_execute_table.sqlExecute(str)
                        payam_msgbox("  نام فروشنده  از   " & grid.CurrentItem("frosher_name") & " به نام " & comboashkhas.Text & "  تغییر داده شد  ")
                        grid_update()
                        ' Returns after the rename, so no line is inserted or updated in the same
                        ' call.
                        Return False
                    Else
                        ' Declining the rename puts the row's kharidar_name back into the party
                        ' combo.
                        comboashkhas.Text = grid.CurrentItem("kharidar_name")

                    End If
                End If
            End If
        Catch ex As Exception
        End Try

        ' The stored purchase type follows the active tab, with tab 4 stored as 3. For example,
        ' tab_index 4 gives noe_kharid1 = 3.
        Dim doreh = tab_index
        If tab_index = 4 Then doreh = 3
        ' Edit mode applies only when the grid has a first row with an id and the edit checkbox is
        ' ticked. Otherwise the save falls through to inserting a new line.
        If Not grid.GetCellValue(0, "id") = Nothing Then
            If checbox_eslah.IsChecked = True Then
                eslahh = msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", 4, "اصلاح رکورد") = System.Windows.Forms.DialogResult.Yes
                If eslahh Then
                    eslahh = True
                Else
                    Return False
                End If
            End If
            noe_kharid = grid.CurrentItem("kod_noe_kharid")
            ' A row of type 9 is compared as 3 against doreh 9. These always differ, so with
            ' noe_hesabdari 0 the type-change prompt always appears for such rows.
            If checbox_eslah.IsChecked = True And noe_kharid = 9 Then
                noe_kharid = 3
                doreh = 9
            End If
            If checbox_eslah.IsChecked = True And noe_kharid <> doreh And Module_dadeha.noe_hesabdari = 0 Then
                Dim eslah_noe_kharid As Boolean = msgbox_hazf("نوع  خرید تغییر کرده 0 آيا مايليد نوع خرید را هم تغییر دهید", 4, "اصلاح نوع خرید") = System.Windows.Forms.DialogResult.Yes
                If eslah_noe_kharid Then
                Else
                    msgbox1("هیچ تغییری در این رکورد انجام نشد", "پیام سیستم", 0)
                    ' Exit Function returns the default False.
                    Exit Function
                End If
            End If
        End If
        new_record = False
        Dim karbar1 As String = Convert.ToString(id_user)
        Dim karbar2 As String = Convert.ToString(id_user)
        Dim karbar3 As String = Convert.ToString(id_user)
        Dim karbar4 As String = Convert.ToString(id_user)
        Dim kod_mahmolh_hamloneghl As String = ""
        Dim noe_kharid1 As Integer = doreh
        If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
        Dim kod As Integer = comboashkhas.value_combo
        Dim anbar As Integer = combo_noe_anbar.SelectedValue
        Dim kod_kala As String = combokala.value_combo
        Dim sharh1 As String = ""
        Dim sharh_kala As String = Mid(sharh_kala_dar_in_kharid.Text, 1, 30)
        ' This particular placeholder description is dropped for new lines but kept when editing.
        If sharh_kala_dar_in_kharid.Text = "طلای قطعی نشده" And Not checbox_eslah.IsChecked Then sharh_kala = ""
        Dim shomar As String = shomareh.Text
        ' Dates are compared as yyyy/mm/dd strings, so an empty date or any date before year 1300
        ' is replaced with the current date.
        If tarikh_persianDatePicker.text < "1300/01/01" Then
            tarikh_persianDatePicker.text = tarikh_roz_sal()
        End If
        Dim tarikhh As String = str_num(tarikh_persianDatePicker.text)
        Dim hazine_hamlo_negl = False
        ' Purchase types above 1 are flagged for transport cost.
        If doreh > 1 Then hazine_hamlo_negl = True
        Dim fi1 = str_num(atf_textBox.Text)
        ' A blank or zero quantity is treated as 1, while a blank or zero value is rejected a few
        ' lines below.
        If LTrim(tedad.text) = "" Or LTrim(tedad.text) = "0" Then tedad.text = "1"
        If LTrim(arzesh.Text) = "" Or LTrim(arzesh.Text) = "0" Then
            arzesh.Text = "0"
        End If
        Dim masraf As Double = 0
        Dim tedad1 As Double = tedad.EditValue
        Dim ojratormozd As Double = 0
        Dim karat22 As Double = 0
        Dim tedad_farei1 As Double = tedad_farei.EditValue
        Dim tedad_mazaneh1 As Double = 0
        Dim ajrat11 As Double = 0
        Dim check As String = 0
        Dim arzesh1 As Double = arzesh.EditValue
        If arzesh1 = 0 Then
            ghimat_roz_tala.Focus()
            payam_msgbox("ارزش برابر صفر است")
            Return False
        End If
        Dim jensiat As String = "0"
        Dim check_moshtarak As Integer = 0
        Dim check_moodian As Boolean
        Try
            check_moodian = check_aval_doreh.IsChecked
        Catch ex As Exception
        End Try
        ' The opening-balance flag becomes False when the checkbox is unticked, or when reading it
        ' failed.
        If check_aval_doreh.IsChecked = False Then check_moodian = False
        If doreh >= 3 Then
            Dim arzesh_moj As Double = 0
            Try
                arzesh_moj = takdata_execute_table.tak_Data("select isnull(max(arzesh_kol /nullif(tedad,0) ),0) from kharid where bayegani ='" & Replace(sal_mali, "'", "''") & "' and  kod_kala= '" & Replace(kod_kala, "'", "''") & "'")
            Catch ex As Exception
                arzesh_moj = 0
            End Try
            If arzesh_moj > 0 And (arzesh1 > arzesh_moj * 1.2 * tedad1 Or arzesh1 < arzesh_moj * 0.8 * tedad1) Then
            End If
        End If
        If eslahh Then
            'update data
            Dim str3 As String
            ' Only the warehouse, product, description, quantity and total are rewritten. The
            ' type, date, invoice number and party of the row keep their stored values.
            str3 = ("update kharid set  kod_anbar='" + anbar.ToString + "',kod_kala='" + Replace(kod_kala.ToString, "'", "''") + "',sharh_kala_dar_in_kharid='" + Replace(sharh_kala, "'", "''") + "',tedad='" + tedad1.ToString + "',arzesh_kol='" + arzesh1.ToString + "' where id=" + grid.CurrentItem("id").ToString)
            takdata_execute_table.sqlExecute(str3)
            ' The focused grid row is patched in place instead of reloading the grid.
            grid.SetCellValue(view.FocusedRowHandle, "tedad", tedad1.ToString)
            grid.SetCellValue(view.FocusedRowHandle, "fi_kharid", fi.Text)
            grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh1.ToString)
            grid.SetCellValue(view.FocusedRowHandle, "name", combokala.Text)
            grid.RefreshRow(view.FocusedRowHandle)
            grid.RefreshData()
            save_insert = True
        Else
            'insert new data
            Dim insert_ok As Boolean
            Try
                ' buoght_insert takes its arguments by position, so their order must match its
                ' parameter list exactly. An exception is reported as an incomplete field.
                insert_ok = buoght_insert(noe_kharid1, tarikhh, shomar, kod, fi1, Type_tasvieh, id_user, 0, "01", sharh1, check_moodian, 0, karbar1, karbar4, karbar2, "", kod_mahmolh_hamloneghl, anbar, kod_kala, sharh_kala, ojratormozd, tedad1, masraf, karat22, tedad_farei1, tedad_mazaneh1, ajrat11, arzesh1, check, jensiat, check_moshtarak, hazine_hamlo_negl, "0")
            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                Return False
            End Try
            ' The grid is reloaded only when the insert reports success, but the function returns
            ' True in both cases.
            If insert_ok = True Then
                grid_update()
                Return True
            Else
                Return True
            End If
        End If
    End Function
    Private Sub save_insert_afzayesh_kahesh()
    End Sub
    ''' <summary>
    ''' Asks for confirmation, deletes the selected line by id, then removes the focused row from
    ''' the view and returns focus to the grid.
    ''' </summary>
    Private Sub _delete()
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = Windows.Forms.DialogResult.Yes Then
            Try
                Dim str As String = "delete  kharid  where id = " + grid.SelectedItem("id").ToString
                Call takdata_execute_table.sqlExecute(str)
                If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                    view.DeleteRow(view.FocusedRowHandle)
                End If
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
            Try
                ' Once the last line is gone, the invoice number is refreshed.
                If grid.VisibleRowCount = 0 Then refresh_shomareh()
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Refuses to run on a posted invoice, then deletes every line of the current invoice in one
    ''' statement.
    ''' </summary>
    Private Sub _delete_kol_factor()
        If sabt.ischecked Then
            payam_msgbox("برای حذف یا تغییر بایستی فاکتور را از ثبت خارج نماپید ")
            Exit Sub
        End If
        If module_payamha.msgbox_hazf("آيا مايليد این  فاکتور حذف شود", 4, "حذف کل فاکتور") = Windows.Forms.DialogResult.Yes Then
            Try
                ' The delete covers the current fiscal year, settlement type 13, purchase types 0
                ' to 3, and the same date and invoice number. A non-numeric invoice number throws,
                ' and the error message is shown.
                Dim str As String = "delete  kharid  where bayegani='" & Replace(Module_dadeha.sal_mali, "'", "''") & "' and nahveh_tasvieh=13 and  kod_noe_kharid in(0,1,2,3) and  tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
                Call takdata_execute_table.sqlExecute(str)
                grid_update()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try

            ' faktor_badi runs after the delete attempt whether or not it succeeded.
            faktor_badi()
        End If
    End Sub
End Class
