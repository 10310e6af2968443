' Loads the selected detail-grid row into the editors of one tab, and saves the editors as a new
' javaher row. The grid handler picks a tab from the row's kod_noe_kharid and fills the editors
' that match tab_index. save_insert checks access and input, then calls
' StoredProcedures.javaher_insert. When that succeeds it may delete the row being edited, so an
' edit becomes insert-then-delete, and then clears barcode_froshandeh on older matching rows. It
' ends by running update_arzesh_kalay_cikl_tolid with the newest id.
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Windows.Controls
Imports System.Data.SqlClient

Partial Public Class form_sakht_javaher
    Inherits System.Windows.Controls.UserControl

#Region "for_grid"
    ''' <summary>
    ''' Editors are filled from grid_joz.CurrentItem, while sabt and combo_ashkhas come from
    ''' grid_kol. A missing column or failed conversion falls into the empty Catch, which can leave
    ''' the editors partly filled.
    ''' </summary>
    Private Sub grid_joz_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid_joz.SelectedItemChanged

        ' Nothing is copied while sabt_chang is True, so the editors keep their current values in
        ' that state.
        If sabt_chang = True Then Exit Sub
        Try
            sabt.ischecked = grid_kol.CurrentItem("sabt")
            combo_ashkhas.Text = grid_kol.CurrentItem("name_froshandeh")
            ' The tab changes only while it is below 3. Codes 32 and 35 both select tab 1, and a
            ' code other than 31, 32, 33 or 35 leaves the tab unchanged.
            If tab_control.SelectedIndex < 3 Then
                If grid_joz.CurrentItem("kod_noe_kharid") = 31 Then
                    tab_control.SelectedIndex = 0
                End If
                If grid_joz.CurrentItem("kod_noe_kharid") = 32 Or grid_joz.CurrentItem("kod_noe_kharid") = 35 Then
                    tab_control.SelectedIndex = 1
                End If
                If grid_joz.CurrentItem("kod_noe_kharid") = 33 Then
                    tab_control.SelectedIndex = 2
                End If
            End If

            ' tab_index decides which editors get filled, not tab_control.SelectedIndex. tab_index
            ' is not assigned here, so the tab chosen above has no effect on these blocks unless
            ' tab_index already matches it.
            If tab_index = 0 Then
                ghimat_roz_tala.Text = grid_joz.CurrentItem("arzesh_roz_tala").ToString
                ' vazn_tahvili holds the barcode_froshandeh column, and save_insert reads it back
                ' under that name.
                vazn_tahvili.Text = grid_joz.CurrentItem("barcode_froshandeh").ToString
                shomareh.Text = grid_joz.CurrentItem("shomareh_factor").ToString
                tarikh_persianDatePicker.text = grid_joz.CurrentItem("tarikh").ToString
                tedad.EditValue = grid_joz.CurrentItem("tedad")
                vazn.EditValue = grid_joz.CurrentItem("vazn")
                combobox_kala.Text = grid_joz.CurrentItem("name_javaher").ToString
                combobox_kala1.Text = grid_joz.CurrentItem("name_payeh_sang_ojrat").ToString
            End If

            If tab_index = 1 Then
                combo_ashkhas2.Text = (CType(grid_joz.CurrentItem("name_froshandeh"), String))
                shomareh.Text = grid_joz.CurrentItem("shomareh_factor").ToString
                tarikh_persianDatePicker.text = grid_joz.CurrentItem("tarikh").ToString
                tedad1.EditValue = grid_joz.CurrentItem("tedad")
                vazn1.EditValue = grid_joz.CurrentItem("vazn")
                arzesh_sang.EditValue = grid_joz.CurrentItem("ril")
                combobox_kala.Text = grid_joz.CurrentItem("name_javaher").ToString
                combobox_kala2.Text = grid_joz.CurrentItem("name_payeh_sang_ojrat").ToString
                ' Only code 35 ticks chek_kharid_sang; every other code on this tab clears it.
                If grid_joz.CurrentItem("kod_noe_kharid") = 35 Then
                    chek_kharid_sang.IsChecked = True
                Else
                    chek_kharid_sang.IsChecked = False
                End If
            End If
            If tab_index = 2 Then
                combo_ashkhas3.Text = (CType(grid_joz.CurrentItem("name_froshandeh"), String))
                shomareh.Text = grid_joz.CurrentItem("shomareh_factor").ToString
                tarikh_persianDatePicker.text = grid_joz.CurrentItem("tarikh").ToString
                arzesh2.EditValue = grid_joz.CurrentItem("ril")
                combobox_kala.Text = grid_joz.CurrentItem("name_javaher").ToString
                combobox_kala3.Text = grid_joz.CurrentItem("name_payeh_sang_ojrat").ToString
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Records the handle of the row being added in row_chang for use by other members of the
    ''' class.
    ''' </summary>
    Private Sub view_InitNewRow(ByVal sender As Object, ByVal e As InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle
    End Sub

    ''' <summary>
    ''' Returns True after a successful javaher_insert and its follow-up statements. A validation
    ''' stop, refusal, declined confirmation or insert exception returns False.
    ''' </summary>
    Public Function save_insert() As Boolean

        ' Access is checked against the control's Uid and the entered date before any input is
        ' examined.
        If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_persianDatePicker.text) = False Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If

        Try
            ' A zero value and a value that throws when compared both lead to the same message and
            ' focus.
            If vazn_tahvili.EditValue = 0 Then
                payam_msgbox("وزن  جواهر  تحویلی صفر است ")
                vazn_tahvili.Focus()
                Return False
            End If
        Catch ex As Exception
            payam_msgbox("وزن  جواهر  تحویلی صفر است ")
            vazn_tahvili.Focus()
            Return False
        End Try

        Dim ch_isert As Boolean
        Dim ch_noe_kharid As Boolean
        ' The edit path applies only when the first grid row has an id and checbox_eslah is
        ' ticked. Once confirmed, ch_isert makes the selected row be deleted after the new one is
        ' inserted.
        If Not grid_joz.GetCellValue(0, "id") = Nothing Then
            If checbox_eslah.IsChecked = True Then
                If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", System.Windows.Forms.MessageBoxButtons.YesNo, "اصلاح رکورد") = System.Windows.Forms.DialogResult.Yes Then
                    ch_isert = True
                Else
                    Return False
                End If
                Try
                    ' If reading the code throws, the empty Catch leaves ch_noe_kharid False, and
                    ' the second confirmation below is asked.
                    If grid_joz.CurrentItem("kod_noe_kharid") = 31 Then
                        ch_noe_kharid = True
                    End If
                Catch ex As Exception

                End Try

                ' The save always writes code 31, so a selected row with a different code needs
                ' extra consent. Declining cancels the whole save.
                If checbox_eslah.IsChecked = True AndAlso ch_noe_kharid = False Then
                    If msgbox_hazf("نوع  خرید تغییر کرده 0 آيا مايليد نوع خرید را هم تغییر دهید", System.Windows.Forms.MessageBoxButtons.YesNo, "اصلاح نوع خرید") = System.Windows.Forms.DialogResult.Yes Then
                    Else
                        ms_payam("هیچ تغییری در این رکورد انجام نشد")
                        Return False
                    End If
                End If
            End If
        End If
        new_record = False
        If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
        Dim str_shismeh_suk As String
        Dim str_tarikh_suk As String
        str_shismeh_suk = ""
        str_tarikh_suk = ""

        Dim shomare_factor As String = shomareh.Text


        ' This is a string comparison, not a date comparison. An empty date sorts before
        ' 1300/01/01 and is replaced with tarikh_roz_sal().
        If tarikh_persianDatePicker.text < "1300/01/01" Then tarikh_persianDatePicker.text = tarikh_roz_sal()
        Dim tarikh_persian As String = StoredProcedures.str_num(tarikh_persianDatePicker.text)
        Dim atf As String = StoredProcedures.str_num(atf_textBox.Text)

        ' An empty count or weight, or one exactly "0", becomes 1. A value such as "0.0" is not
        ' caught.
        If LTrim(tedad.Text) = "" Or LTrim(tedad.Text) = "0" Then tedad.Text = "1"
        If LTrim(vazn.Text) = "" Or LTrim(vazn.Text) = "0" Then vazn.Text = "1"

        Dim ayar_sharh As String

        Dim jam_ojrat_sharh As Double

        Dim adad1 As String
        Dim adad2 As String

        Dim name_khanom As String
        Dim num_arzesh As Double
        Dim kod_noe_kharid As Integer
        Dim anbar_id As String
        Dim code_anbar As Integer

        Dim ghimat_ojrat_amaliat_tolid As Double
        Dim mablagh_hazineh_amaliat_tolid As Double
        Dim jam_kol_mablagh_factor As String
        Dim id_user As String = Module_dadeha.id_user

        ' The save always writes kod_noe_kharid 31 and always takes item, person and store from
        ' the tab-0 editors, whichever tab is shown.
        kod_noe_kharid = 31
        name_khanom = combobox_kala.value_combo
        anbar_id = combo_ashkhas.value_combo
        code_anbar = combo_noe_anbar.SelectedValue

        Dim barcode_froshandeh As String = vazn_tahvili.Text

        Dim ch_factor_bazargard As Boolean = True
        Dim vazn_sang_eslami As String = combobox_kala1.value_combo
        adad1 = tedad.EditValue
        adad2 = vazn.EditValue
        ayar_sharh = ayar.EditValue
        ' With ayar_sharh defaulted to 750 the ratio is 1, so a vazn of 12.5 gives a num_arzesh of
        ' 12.5. A vazn of 10 with an ayar of 900 gives 10 * 900 / 750 = 12.
        If ayar_sharh = "" Or ayar_sharh = "0" Then ayar_sharh = 750
        num_arzesh = StoredProcedures.num(adad2) * StoredProcedures.num(ayar_sharh.ToString) / 750


        ghimat_ojrat_amaliat_tolid = 0
        mablagh_hazineh_amaliat_tolid = 0
        jam_ojrat_sharh = 0
        ' Converting EditValue to Integer rounds away any fraction. A negative result stops the
        ' save before anything is written.
        Dim int_ghimat_roz_tala As Integer = ghimat_roz_tala.EditValue
        If int_ghimat_roz_tala < 0 Then
            ms_payam("ارزش روز هر گرم طلا منفی شد")
            Return False
        End If
        Dim kalaha_bedoon_ojrat_ghati_hesab_javaher_khamoosh = "0"

        Dim cheke_kharid_sang As Integer = 0
        Dim chek_kharid_sangin As Boolean = False

        Dim ch_javaher_insert As Boolean
        ' Every line already saved has an id no higher than this; the line inserted below gets a higher one.
        Dim id_ghabl_az_insert As Integer = Tak_Data_int(" select isnull((select max(id) from javaher),0) ")
        Try
            ch_javaher_insert = StoredProcedures.javaher_insert(tarikh_persian, shomare_factor, atf, barcode_froshandeh, kod_noe_kharid, name_khanom, code_anbar, vazn_sang_eslami, adad2, ayar_sharh, num_arzesh, ghimat_ojrat_amaliat_tolid, mablagh_hazineh_amaliat_tolid, jam_ojrat_sharh, adad1, anbar_id, ch_factor_bazargard, int_ghimat_roz_tala, id_user, kalaha_bedoon_ojrat_ghati_hesab_javaher_khamoosh, cheke_kharid_sang, chek_kharid_sangin)
        Catch ex As Exception
            ms_payam(ex.Message & "    شماره 5 " & Me.Name)
            Return False
        End Try
        ' The focused handle is saved before rows are deleted and reloaded, so an edit can move
        ' focus back to it at the end.
        Dim v_row As Integer = view.FocusedRowHandle
        If ch_javaher_insert = True Then
            ' After the first save of a new invoice, combo_shomareh is reloaded for sal_mali and
            ' its last entry is selected, which is the latest by date and number. Clearing
            ' factor_new makes this happen once.
            If factor_new = True Then
                combo_shomareh.ItemsSource = takdata_execute_table.databasetable("SELECT DISTINCT  tarikh as tarikh,shomareh_factor as shomareh  FROM javaher   where bayegani ='" & Module_dadeha.sal_mali & "'  and  kod_noe_kharid  in(31,32,35,33) order by tarikh,shomareh_factor ").DefaultView
                combo_shomareh.SelectedIndex = combo_shomareh.Items.Count - 1
                factor_new = False

            End If
            If ch_isert = True Then
                Try

                    ' The replaced row is deleted by the id of grid_joz.SelectedItem, then removed
                    ' from the view, and grid_1_ItemsSource reloads the grid. If this fails, only
                    ' a message is shown and the new row remains.
                    takdata_execute_table.sqlExecute("delete  javaher  where id = " & grid_joz.SelectedItem("id").ToString())
                    If grid_joz.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                    grid_1_ItemsSource()

                Catch ex As Exception
                    ms_payam(ex.Message & "    شماره 6 " & Me.Name)
                End Try
            End If
            ' The largest id after the insert is passed to update_arzesh_kalay_cikl_tolid as its
            ' last argument.
            Dim mkh As Integer = Tak_Data_int(" select isnull((select max(id) from javaher),0) ")
            ' The older type-31 lines with the same date, invoice number and item have their
            ' barcode_froshandeh cleared once the insert has succeeded. The delivered weight
            ' then stays only on the line just inserted.
            takdata_execute_table.sqlExecute("update javaher set barcode_froshandeh=''  where tarikh ='" & Replace(tarikh_persian, "'", "''") & "' and shomareh_factor ='" & Replace(shomare_factor, "'", "''") & "' and kod_javaher ='" & Replace(name_khanom, "'", "''") & "' and kod_noe_kharid =31 and id <= " & id_ghabl_az_insert)
            ' The amount sent is num_arzesh when it is positive and the count otherwise. For
            ' example, a vazn of 10 with an ayar of 750 sends 10.
            If num_arzesh > 0 Then jam_kol_mablagh_factor = num_arzesh.ToString Else jam_kol_mablagh_factor = adad1
            takdata_execute_table.sqlExecute("exec  update_arzesh_kalay_cikl_tolid '" & Replace(vazn_sang_eslami, "'", "''") & "','" & code_anbar & "','" & Replace(tarikh_persian, "'", "''") & "','" & Replace(jam_kol_mablagh_factor, "'", "''") & "'," & mkh)
            ' insert_row runs only after all database work is done. On an edit, focus then returns
            ' to the handle kept in v_row.
            insert_row()
            If ch_isert = True Then view.MoveFocusedRow(v_row)
            Return True
        Else
            Return False
        End If
    End Function
End Class
