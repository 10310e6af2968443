' Saves, totals and deletes purchase records in the javaher table for this jewellery-making form,
' working with two grids: grid_kol lists invoices and grid_joz lists the lines of the focused
' invoice. save_insert1 stores a stone line as purchase type 32, or 35 when chek_kharid_sang is
' checked, deriving a missing unit price from the total value. save_insert2 stores a value-only
' line as type 33. Both save paths pass their values to javaher_insert and then call insert_row to
' refresh the grid. In edit mode they add the new row first and delete the old one only after that
' succeeds. jam_kol sums the grid_kol rows into the total boxes, and the two delete methods remove
' either one line or a whole invoice, across purchase types 31, 32, 33 and 35.
Imports System.Windows
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors
Imports DevExpress
Imports DevExpress.Printing
Imports DevExpress.XtraPrinting
Imports Microsoft.Win32
Imports System.Windows.Controls
Imports DevExpress.Xpf.Docking

Imports System.Globalization
Imports System.Data.SqlClient
Imports System.Data.Common
Imports Intek
Imports sharik_sql.TAkdata
Imports sharik_sql
Imports System.Management
Imports POS_PC.DASTGAH_POS
Imports DevExpress.XtraReports.UI
Imports Sharik_cashdesk
Imports Intek.Drivers
Imports System.Threading.Thread
Partial Public Class form_sakht_javaher
    Inherits System.Windows.Controls.UserControl


    ''' <summary>
    ''' Returns True only when javaher_insert succeeds. Returning False leaves the database
    ''' untouched, except when an edit's old row fails to delete after the new one was added.
    ''' </summary>
    Public Function save_insert1() As Boolean 'تابع اضافه کردن رکورد های خرید
        Dim eslah As Boolean = False

        ' Edit mode applies only when the detail grid already has a first row with an id and
        ' checbox_eslah is checked. Otherwise every save adds a new record.
        If Not grid_joz.GetCellValue(0, "id") = Nothing Then
            If checbox_eslah.IsChecked = True Then 'کد زیر برای تشخیص آیا در حالت اصلاح هستیم
                If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", 4, "اصلاح رکورد") = MessageBoxResult.Yes Then
                    eslah = True
                Else
                    Return False
                End If
                Dim eslah_noe_kharid As Boolean = False
                Try
                    ' This line counts as being of the same kind only if it is already type 32 or
                    ' 35. Any other type, or a read that throws, leads to a second confirmation
                    ' asking whether to change the type, and declining ends the save with no
                    ' change.
                    If grid_joz.CurrentItem("kod_noe_kharid") = 32 Or grid_joz.CurrentItem("kod_noe_kharid") = 35 Then
                        eslah_noe_kharid = True

                    End If

                Catch ex As Exception
                End Try
                If checbox_eslah.IsChecked = True And eslah_noe_kharid = False Then '

                    If msgbox_hazf("نوع  خرید تغییر کرده 0 آيا مايليد نوع خرید را هم تغییر دهید", 4, "اصلاح نوع خرید ") = MessageBoxResult.Yes Then
                    Else
                        ms_payam("هیچ تغییری در این رکورد انجام نشد")
                        Return False

                    End If

                End If


            End If
        End If

        new_record = False
        If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0

        ' Empty or zero fields get defaults before parsing: the count becomes 1 and the weight,
        ' unit price and value become 0, so the later numeric conversions have text to work on.
        If LTrim(tedad1.Text) = "" Or LTrim(tedad1.Text) = "0" Then
            tedad1.Text = "1"

        End If

        If LTrim(vazn1.Text) = "" Or LTrim(vazn1.Text) = "0" Then
            vazn1.Text = "0"

        End If
        If LTrim(fi_sang.Text) = "" Or LTrim(fi_sang.Text) = "0" Then
            fi_sang.Text = "0"

        End If
        If LTrim(arzesh_sang.Text) = "" Or LTrim(arzesh_sang.Text) = "0" Then
            arzesh_sang.Text = "0"

        End If

        Dim id_anbardar As String = Convert.ToString(id_user)

        Dim kod_noe_kharid As Integer = 32

        If chek_kharid_sang.IsChecked = True Then
            kod_noe_kharid = 35
        End If


        Dim shomare_factor As String = shomareh.Text
        Dim tarikh As String
        ' This is a string comparison, so any date text sorting below "1300/01/01", including an
        ' empty one, is replaced by the current date from tarikh_roz_sal.
        If tarikh_persianDatePicker.text < "1300/01/01" Then
            tarikh_persianDatePicker.text = tarikh_roz_sal()
        End If
        tarikh = str_num(tarikh_persianDatePicker.text)

        Dim kod_kala As String = combobox_kala.value_combo
        Dim kod_sandoghdar As String
        kod_sandoghdar = combo_ashkhas2.value_combo

        Dim kod_noe_anbar As Integer = combo_noe_anbar.SelectedItem("id")

        Dim tozihat As String = atf_textBox.Text
        Dim child_id As String = ""
        Dim pelak_dasti As Boolean = False
        Dim kod_payeh_kala As String = combobox_kala2.value_combo
        Dim tedad As String = tedad1.Text
        Dim vazn As String = vazn1.Text
        Dim ojrat_abkari_mazad As String = "0"
        Dim vazn_mazad As Double = 0
        ' ojrat_abkari_mazad is always "0" here, so vazn_mazad always takes the numeric weight.
        ' That weight later sets the quantity sent to the stored procedure.
        If ojrat_abkari_mazad = "0" Then
            vazn_mazad = Convert.ToDouble(vazn)
        End If

        If fi_sang.Text = "" Then
            fi_sang.Text = "0"
        End If
        Dim fi_sang_kharid As Double = fi_sang.EditValue
        Dim vazn_sang As Double = 0
        If arzesh_sang.Text = "" Then
            arzesh_sang.Text = "0"
        End If

        Try
            ' The text marker in the value box is turned into a numeric zero, so num gets a number
            ' rather than a word.
            If DirectCast(arzesh_sang.EditValue, String) = "مبهم" Then
                arzesh_sang.EditValue = 0
            End If
        Catch ex As Exception
            arzesh_sang.EditValue = 0

        End Try


        Dim arzesh_sang_kharid As Double = num(arzesh_sang.EditValue)
        Dim ril_kol_ghabel_pardakht As Integer = 0
        ' Missing value is filled from the unit price times the weight. For example, a unit price
        ' of 2000 and a weight of 3 give a value of 6000.
        If arzesh_sang_kharid = 0 And fi_sang_kharid > 0 Then
            arzesh_sang.Text = (fi_sang_kharid * Convert.ToDecimal(vazn)).ToString
            arzesh_sang_kharid = num(arzesh_sang.Text)
        End If
        ' Missing unit price is filled from the value divided by the weight. For example, a value
        ' of 6000 and weight "3" give 2000. The test vazn > "0" compares text, not numbers.
        If arzesh_sang_kharid > 0 And fi_sang_kharid = 0 And vazn > "0" Then
            fi_sang.Text = (arzesh_sang_kharid / doub(vazn)).ToString
            fi_sang_kharid = num(fi_sang.Text)

        End If

        ' If the weight step left the unit price at zero, the count is tried next. For example, a
        ' value of 6000 and a count of 2 give a unit price of 3000.
        If arzesh_sang_kharid > 0 And fi_sang_kharid = 0 And tedad > "0" Then
            fi_sang.Text = (arzesh_sang_kharid / doub(tedad)).ToString
            fi_sang_kharid = num(fi_sang.Text)

        End If
        If arzesh_sang.Text = "مبهم" Then
            arzesh_sang_kharid = 0
        End If

        Dim code_sanadhazine_ojrat As String = "0"
        Dim sanad_id_ojrat_tolid As Integer = 0
        ' The unit price is reset to zero before the insert. The price worked out above therefore
        ' only updates the on-screen field and is not passed to javaher_insert.
        fi_sang_kharid = 0
        Dim mabna_diyat As Boolean = False


        Dim x As Boolean

        Try
            ' The two trailing "0" arguments and mabna_diyat = False are fixed for this kind of
            ' line. Any exception from the insert is reported as an incomplete field, and the
            ' method returns False.
            x = javaher_insert(tarikh, shomare_factor, tozihat, child_id, kod_noe_kharid, kod_kala, kod_noe_anbar,
                           kod_payeh_kala, vazn, ojrat_abkari_mazad, vazn_mazad,
                           fi_sang_kharid, vazn_sang, arzesh_sang_kharid, tedad,
                           kod_sandoghdar, pelak_dasti, ril_kol_ghabel_pardakht, id_anbardar, "0", "0", mabna_diyat)

        Catch ex As Exception
            ms_payam("یکی از فیلد ها  تکمیل  نشده است")
            Return False

        End Try


        ' The focused row handle is kept so that, after an edit, focus can return to the same
        ' position once insert_row has refreshed the grid.
        Dim se As Integer = view.FocusedRowHandle

        If x = True Then


            If eslah Then 'کد زیر برای تشخیص آیا در حالت اصلاح هستیم
                Try
                    Dim cmd As String

                    ' The old row is deleted only after the new one was inserted. If the insert
                    ' fails, the original record stays in place.
                    cmd = "delete  javaher  where id = " & grid_joz.SelectedItem("id").ToString

                    sqlExecute(cmd)

                    If grid_joz.IsValidRowHandle(view.FocusedRowHandle) Then
                        view.DeleteRow(view.FocusedRowHandle)
                    End If
                Catch ex As Exception
                    ms_payam(ex.Message & "    شماره 6 " & Me.Name)
                End Try

            End If
            ' Only type 32 lines update the production-cycle value. Type 35 purchases skip the
            ' stored procedure.
            If kod_noe_kharid = 32 Then

                ' The highest id in javaher is taken as the row just inserted and passed to the
                ' procedure as its reference.
                Dim last_id_javaher As Integer = tak_Data_int(" select isnull((select max(id) from javaher),0) ")


                Dim ril_f As String

                If vazn_mazad > 0 Then
                    ' The quantity is the weight if there is one, otherwise the count. It is
                    ' formatted with the invariant culture so the SQL text always uses a dot as
                    ' the decimal separator.
                    ril_f = vazn_mazad.ToString(CultureInfo.InvariantCulture)
                Else
                    ril_f = Val(tedad).ToString(CultureInfo.InvariantCulture)
                End If
                Dim cmdsql As String = "exec  update_arzesh_kalay_cikl_tolid '" & Replace(kod_payeh_kala, "'", "''") & "','" & kod_noe_anbar & "','" & Replace(tarikh, "'", "''") & "'," & ril_f & "," & last_id_javaher

                sqlExecute(cmdsql)
            End If
            insert_row()
            If eslah = True Then
                view.MoveFocusedRow(se)
            End If
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Value-only variant of save_insert1 for type 33 lines. The count and weight are fixed at "0",
    ''' the value comes from arzesh2, and the person and base item come from combo_ashkhas3 and
    ''' combobox_kala3. Returns javaher_insert's result.
    ''' </summary>
    Public Function save_insert2() As Boolean
        Dim eslah As Boolean = False

        If Not grid_joz.GetCellValue(0, "id") = Nothing Then
            If checbox_eslah.IsChecked = True Then 'کد زیر برای تشخیص آیا در حالت اصلاح هستیم
                If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", 4, "اصلاح رکورد") = MessageBoxResult.Yes Then
                    eslah = True
                Else

                    Return False
                End If
                Dim eslah_noe_kharid As Boolean = False

                Try
                    ' Here a line counts as being of the same kind only if it is type 33. Any
                    ' other current type triggers the extra confirmation.
                    If grid_joz.CurrentItem("kod_noe_kharid") = 33 Then
                        eslah_noe_kharid = True
                    End If

                Catch ex As Exception

                End Try
                If checbox_eslah.IsChecked = True And eslah_noe_kharid = False Then '

                    If msgbox_hazf("نوع  خرید تغییر کرده 0 آيا مايليد نوع خرید را هم تغییر دهید", 4, "اصلاح نوع خرید") = MessageBoxResult.Yes Then
                    Else
                        ms_payam("هیچ تغییری در این رکورد انجام نشد")
                        Return False

                    End If

                End If


            End If
        End If

        new_record = False
        If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0

        Dim id_anbardar As String = Convert.ToString(id_user)

        Dim kod_noe_kharid As Integer = 33

        Dim shomare_factor As String = shomareh.Text
        Dim tarikh As String
        If tarikh_persianDatePicker.text < "1300/01/01" Then
            tarikh_persianDatePicker.text = tarikh_roz_sal()
        End If
        tarikh = str_num(tarikh_persianDatePicker.text)

        Dim kod_kala As String = combobox_kala.value_combo
        Dim kod_sandoghdar As String
        kod_sandoghdar = combo_ashkhas3.value_combo
        If combo_noe_anbar.SelectedIndex = -1 Then combo_noe_anbar.SelectedIndex = 0

        Dim kod_noe_anbar As Integer = combo_noe_anbar.SelectedItem("id")

        Dim tozihat As String = atf_textBox.Text
        Dim child_id As String = ""
        Dim pelak_dasti As Boolean = False
        Dim kod_payeh_kala As String = combobox_kala3.value_combo
        Dim tedad As String = "0"
        Dim vazn As String = "0"
        Dim ojrat_abkari_mazad As String = "0"
        Dim vazn_mazad As Double = 0
        If ojrat_abkari_mazad = "0" Then
            vazn_mazad = Convert.ToDouble(vazn)
        End If

        Dim fi_sang_kharid As Double = 0
        Dim vazn_sang As Double = 0
        ' An empty or zero value field is set to "0" so num receives a parseable number.
        If LTrim(arzesh2.Text) = "" Or LTrim(arzesh2.Text) = "0" Then
            arzesh2.Text = "0"

        End If
        Dim arzesh_sanad_kharid As Double = num(arzesh2.Text)


        Dim ril_kol_ghabel_pardakht As Integer = 0
        Dim code_sanadhazine_ojrat As String = "0"
        Dim sanad_id_ojrat_tolid As Integer = 0
        Dim mabna_diyat As Boolean = False

        Dim x As Boolean

        Try
            x = javaher_insert(tarikh, shomare_factor, tozihat, child_id, kod_noe_kharid, kod_kala, kod_noe_anbar,
                       kod_payeh_kala, vazn, ojrat_abkari_mazad, vazn_mazad,
                        fi_sang_kharid, vazn_sang, arzesh_sanad_kharid, tedad,
                           kod_sandoghdar, pelak_dasti, ril_kol_ghabel_pardakht, id_anbardar, "0", "0", mabna_diyat)

        Catch ex As Exception
            ms_payam("یکی از فیلد ها  تکمیل  نشده است")
            Return False

        End Try

        ' The focused handle is saved before the edit's delete so that MoveFocusedRow can restore
        ' the position after insert_row.
        Dim se As Integer = view.FocusedRowHandle

        If x = True Then
            If eslah Then 'کد زیر برای تشخیص آیا در حالت اصلاح هستیم
                Try
                    Dim cmd As String

                    cmd = "delete  javaher  where id = " & grid_joz.SelectedItem("id").ToString

                    sqlExecute(cmd)

                    If grid_joz.IsValidRowHandle(view.FocusedRowHandle) Then
                        view.DeleteRow(view.FocusedRowHandle)
                    End If
                Catch ex As Exception
                    ms_payam(ex.Message & "    شماره 6 " & Me.Name)
                End Try

            End If
            Dim last_id_javaher As Integer = tak_Data_int(" select isnull((select max(id) from javaher),0) ")

            insert_row()

            If eslah = True Then
                view.MoveFocusedRow(se)
            End If
        End If

        Return x

    End Function

    ''' <summary>
    ''' Rebuilds the invoice-wide totals from every visible grid_kol row. The total boxes are
    ''' written only after the loop ends. Any exception, such as a cell that cannot convert to
    ''' Double, is swallowed and leaves the previous totals displayed.
    ''' </summary>
    Private Sub jam_kol()

        payambox.Content = ""

        Try

            Dim de As Integer

            Dim jam_tala_kami As Double = 0
            Dim jam_ojrat_ril_kami As Double = 0
            Dim jam_ril_kami As Double = 0
            Dim jam_arzesh_sang_kol As Double = 0
            Dim jam_sang_sayer_kami As Double = 0
            Dim jam_ojrat_sayer As Double = 0

            de = 0
            For de = 0 To grid_kol.DataController.VisibleListSourceRowCount - 1
                ' The loop stops at the first row with no name_javaher, so rows after such a row
                ' are never summed.
                If grid_kol.GetCellValue(de, "name_javaher") = Nothing Then Exit For

                Dim talai As Object = grid_kol.GetCellValue(de, "arzesh_payeh")
                Dim arzesh_sang_kol As Object = grid_kol.GetCellValue(de, "arzesh_sang")

                ' Sums the ril of the invoice's type 35 lines, matched by date and invoice number.
                ' Lines whose kod_payeh_ojrat starts with 999 are left out.
                Dim str_arzesh_sang_anbar As String = tak_Data("select sum(ril) from javaher where  tarikh ='" & Replace(CStr(grid_kol.GetCellValue(de, "tarikh")), "'", "''") & "' and shomareh_factor='" & Replace(CStr(grid_kol.GetCellValue(de, "shomareh_factor")), "'", "''") & "'  and  kod_noe_kharid =35 and left(kod_payeh_ojrat ,3)<>'999' ")
                Dim ojrat_ril_kami As Double = grid_kol.GetCellValue(de, "ojrat_abkari_mekhraj_sayer")
                Dim ril_kami As Double = grid_kol.GetCellValue(de, "ril_ghabel_pardakht")
                Dim arzesh_kol As Object = grid_kol.GetCellValue(de, "arzesh_kol")

                jam_tala_kami += num(talai)
                jam_arzesh_sang_kol += num(arzesh_sang_kol)
                ' This is assigned, not added: every row belongs to the same invoice and the query
                ' already sums the whole invoice, so adding would count it once per row.
                jam_sang_sayer_kami = num(str_arzesh_sang_anbar)
                jam_ojrat_sayer += num(ojrat_ril_kami)
                jam_ojrat_ril_kami += num(ril_kami)
                jam_ril_kami += num(arzesh_kol)

            Next
            jam_tala.Text = jam_tala_kami.ToString
            ' The stock stone value is the total stone value minus the type 35 sum. For example, a
            ' total of 10000 and type 35 lines worth 4000 show 6000 here, with 4000 in the box
            ' below.
            jam_arzesh_sang_anbar.Text = jam_arzesh_sang_kol - jam_sang_sayer_kami
            jam_arzesh_sang_sayer.Text = jam_sang_sayer_kami.ToString
            jam_ojrat_ril.Text = jam_ojrat_sayer.ToString
            jam_talab.Text = jam_ojrat_ril_kami.ToString
            jam_kol_faktor.Text = jam_ril_kami.ToString

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected detail line after a rights check on the focused invoice's date and
    ''' kod_sandoghdar. A failed check, or an exception during it, exits without asking.
    ''' </summary>
    Private Sub _delete()


        Try
            If Not dasrasi_sabt_delete(Uid, grid_kol.CurrentItem("tarikh"), grid_kol.CurrentItem("kod_sandoghdar")) Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If

        Catch ex As Exception
            Exit Sub
        End Try

        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = MessageBoxResult.Yes Then

            Try
                Dim cmd As String

                ' The id comes from the selected detail item. The on-screen row is then removed
                ' separately, and delete_row runs only if the focused handle is valid.
                cmd = "delete  javaher  where id = " & grid_joz.SelectedItem("id").ToString

                sqlExecute(cmd)

                If grid_joz.IsValidRowHandle(view.FocusedRowHandle) Then
                    view.DeleteRow(view.FocusedRowHandle)
                    delete_row()

                End If
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)

                view.ShowEditor()
                ' When the last line of an invoice is gone but other invoices remain, focus moves
                ' to the first invoice. Its lines are then reloaded and its sabt flag copied into
                ' the checkbox.
                If grid_joz.VisibleRowCount = 0 And grid_kol.VisibleRowCount > 0 Then
                    view1.MoveFocusedRow(0)
                    grid_joz_ItemsSource()
                    sabt.ischecked = grid_kol.CurrentItem("sabt")

                End If


                ' When both grids are empty, the invoice-number list is reloaded for the current
                ' fiscal year (sal_mali) and the four purchase types, and faktor_ghabli is called.
                If grid_joz.VisibleRowCount = 0 And grid_kol.VisibleRowCount = 0 Then
                    combo_shomareh.ItemsSource = databasetable("SELECT DISTINCT  tarikh as tarikh,shomareh_factor as shomareh  FROM javaher   where bayegani ='" & sal_mali & "'  and  kod_noe_kharid  in(31,32,35,33) order by tarikh,shomareh_factor ").DefaultView

                    faktor_ghabli()
                End If


            Catch ex As Exception
                ms_payam(ex.Message & "    شماره 9 " & Me.Name)
            End Try

        End If


    End Sub

    ''' <summary>
    ''' Deletes every line of the focused invoice across purchase types 31, 32, 35 and 33, then
    ''' reloads the invoice grid and clears the detail grid. Errors outside the inner block are
    ''' swallowed.
    ''' </summary>
    Private Sub _delete_kol_factor()
        Try
            ' Rights are checked against the focused invoice row. The delete below uses the date
            ' and number of that same row.
            If Not dasrasi_sabt_delete(Uid, grid_kol.CurrentItem("tarikh"), grid_kol.CurrentItem("kod_sandoghdar").ToString) Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
            If msgbox_hazf("آيا مايليد این  فاکتور حذف شود", 4, "حذف کل فاکتور") = MessageBoxResult.Yes Then

                Try

                    Dim cmd As String


                    ' The invoice number is converted with Convert.ToInt32. A non-numeric number
                    ' throws before any SQL runs, and the inner handler shows the message.
                    cmd = "delete  javaher  where " &
                          " kod_noe_kharid in(31,32,35,33) " &
                          " and  tarikh ='" & Replace(CStr(grid_kol.CurrentItem("tarikh")), "'", "''") & "' and  shomareh_factor  = " & Convert.ToInt32(grid_kol.CurrentItem("shomareh_factor"))

                    sqlExecute(cmd)
                    grid_1_ItemsSource()

                    grid_joz.ItemsSource = Nothing
                Catch ex As Exception
                    ms_payam(ex.Message & "    شماره 10 " & Me.Name)
                End Try


            End If


        Catch ex As Exception

        End Try


    End Sub
End Class
