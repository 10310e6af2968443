' Handles one sales invoice, identified by the number in shomareh and the date in
' tarikh_persianDatePicker, whose lines sit in grid as DataRowView rows. It texts the selected
' customer the day's total, stores the chosen print layout, and opens a print view for the focused
' line. It also posts and unposts the invoice, records or cancels a line's return, and sets
' consignment percentages. Each routine that changes data reloads grid from dbo.frosh_faktor with
' the same number, date and noe_ashkhas<>71 filter, so the grid shows rows that were written back.
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.Xpf.Editors
Imports DevExpress.XtraEditors
Imports DevExpress.Xpf.Grid
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DevExpress.Xpo.DB
Imports DevExpress.Data.Filtering
Imports DevExpress.Xpf.PivotGrid
Imports DevExpress.Spreadsheet
Imports DevExpress.Export
Imports DevExpress.XtraPrinting
Imports DevExpress.Xpf.Core

Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl


    Private Sub payam_ersal()
        ' The mobile number is trimmed and cut to 11 characters, and the query only matches when
        ' mobile_1 is not empty for the person picked in comboashkhas.
        Dim mobile As String = tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & Replace(comboashkhas.value_combo, "'", "''") & "' and  (isnull(mobile_1 ,'')>'' )")
        ' The message template comes from the sms/titl entry of the ini settings, and a built-in
        ' template is passed along in the same call.
        Dim matn_sms As String = read_Write_IniFile("sms", "titl", "سلام فامیل محترم جمع خرید امروز (تاریخ) مبلغ توتال ریال است . از اینکه از ما خرید کرده اید .سپاسگذارم ", False)
        matn_sms = Replace(matn_sms, "فامیل", comboashkhas.Text)
        matn_sms = Replace(matn_sms, "تاریخ", tarikh_persianDatePicker.text)
        ' The placeholders are replaced a second time in their Arabic-letter spellings, so a
        ' template typed with either letter form still gets the name and date.
        matn_sms = Replace(matn_sms, "فاميل", comboashkhas.Text)
        matn_sms = Replace(matn_sms, "تاريخ", tarikh_persianDatePicker.text)
        ' The total is the sum of arzesh_kol from View_frosh for this date and invoice number,
        ' formatted by GetNumber before it goes into the text.
        matn_sms = Replace(matn_sms, "توتال", GetNumber(Convert.ToDouble(tak_Data(" select sum(arzesh_kol) from  View_frosh('" & Replace(tarikh_persianDatePicker.text, "'", "''") & "','" & Replace(shomareh.Text, "'", "''") & "')")).ToString))
        ' Both <<< and >>> become carriage returns, which lets the template hold line breaks.
        matn_sms = Replace(matn_sms, "<<<", vbCr)
        matn_sms = Replace(matn_sms, ">>>", vbCr)
        payamak_frosh(mobile, matn_sms)


    End Sub


    ''' <summary>
    ''' Maps paper and orientation to a code: A4 landscape 1, A4 portrait 2, any other size
    ''' landscape 3, portrait 4. For example, a Letter page in portrait stores 4. The update has no
    ''' where clause, so every options row gets the code. Any exception, such as a sender that is
    ''' not a PrintingSystemBase, skips the save without a message.
    ''' </summary>
    Private Sub printTool_PrintingSystem_PageSettingsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim noe_print As Integer = 1
        Try
            If CType(sender, DevExpress.XtraPrinting.PrintingSystemBase).PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4 Then
                If CType(sender, DevExpress.XtraPrinting.PrintingSystemBase).PageSettings.Landscape = True Then noe_print = 1
                If CType(sender, DevExpress.XtraPrinting.PrintingSystemBase).PageSettings.Landscape = False Then noe_print = 2
            Else
                If CType(sender, DevExpress.XtraPrinting.PrintingSystemBase).PageSettings.Landscape = True Then noe_print = 3
                If CType(sender, DevExpress.XtraPrinting.PrintingSystemBase).PageSettings.Landscape = False Then noe_print = 4
            End If
            sqlExecute("update options set noe_print='" & noe_print & "'")
        Catch ex As Exception


        End Try

    End Sub
    Private Sub print_faktor_taki()

        ' Any error jumps to 100, which goes to nextt and leaves quietly. A missing current row
        ' therefore just means no print window appears.
        On Error GoTo 100
        Dim modelprint As print_model_faktor
        Dim tarikh_frosh1 = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_frosh")
        Dim arzesh_kol1 As String = CType(grid.CurrentItem, System.Data.DataRowView)("arzesh_kol").ToString
        Dim kharidar_name1 = CType(grid.CurrentItem, System.Data.DataRowView)("kharidar_name")
        Dim kodefaktor1 = CType(grid.CurrentItem, System.Data.DataRowView)("frosh_shomareh_factor").ToString
        Dim vazne_kol_bedone_meskol1 = CType(grid.CurrentItem, System.Data.DataRowView)("standard_vazn").ToString
        Dim ayar_tala1 As String = CType(grid.CurrentItem, System.Data.DataRowView)("ayar_tala").ToString
        Dim code_monahaser_be_fard1 = CType(grid.CurrentItem, System.Data.DataRowView)("full_kod")
        Dim image_kod1 As String = CType(grid.CurrentItem, System.Data.DataRowView)("image_kod").ToString
        ' The printed item name is the kala_name and moshakhasat columns joined by a space.
        Dim kala_name1 = CType(grid.CurrentItem, System.Data.DataRowView)("kala_name") & " " & CType(grid.CurrentItem, System.Data.DataRowView)("moshakhasat")
        Dim arzesh_kol_vahed1 As String = CType(grid.CurrentItem, System.Data.DataRowView)("arzesh_roz_tala").ToString
        ' The mobile number is looked up for the person chosen in comboashkhas, not for the row's
        ' kharidar_name.
        Dim mobile As String = tak_Data("select  rtrim(isnull(left((mobile_1),11),'')) from ashkhas where  id='" & Replace(comboashkhas.value_combo, "'", "''") & "' and  (isnull(mobile_1 ,'')>'' )")
        ' Arguments are positional, so their order must match the print_model_faktor constructor,
        ' with arzesh_roz_tala passed second as the unit value.
        modelprint = New print_model_faktor(tarikh_frosh1, arzesh_kol_vahed1, arzesh_kol1, kodefaktor1, kharidar_name1, vazne_kol_bedone_meskol1, ayar_tala1, code_monahaser_be_fard1, image_kod1, kala_name1, mobile)

        ' The print model is hosted in a Form_win and shown modally, so this routine waits until
        ' that window closes.
        Dim win As New Form_win
        win.Controls.Add(modelprint)
        win.ShowDialog()

nextt:
        Exit Sub
100:    GoTo nextt


    End Sub

    Private Sub print_faktor_tak_sefareshi()
        ' Only shows a message; nothing is printed.
        payam_msgbox("در دست تهیه است . لطفا سفارش دهید ")
    End Sub


    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' The grid output is titled with the invoice number, date and buyer name taken from the
        ' form fields.
        printgrid(grid, Me.Uid, " فاکتور فروش شماره  " & Me.shomareh.Text & " تاریخ " & Me.tarikh_persianDatePicker.text & "   :خریدار " & Me.comboashkhas.Text)

    End Sub

    Private Sub bargashtfrosh()
        ' A return can only be recorded on a posted invoice; lines of an unposted invoice are
        ' meant to be deleted instead.
        If sabt.ischecked = False Then
            msgbox1(" این کالا ثبت نشده است , در صورت تمایل  به برگشت فروش , شما میتواند رکورد را حذف کنید", "پیام سیستم", 0)
            Exit Sub

        End If
        If grid.CurrentItem Is Nothing Then Exit Sub

        ' If the line already has a return date, the routine only offers to cancel that return and
        ' never asks for a new date.
        If CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_bargasht").ToString > "" Then
            If msgbox_hazf("این کالا در تاریخ " & CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_bargasht") & " برگشت شده است . آیا مایلید برگشتی آن لغو شود ؟", 4, "لغو برگشت از فروش") = vbYes Then
                ' This removes this item's return document (noe 88, id_other = the sale line) on the
                ' return date.
                sqlExecute("delete hesab_asnad_auto where   tarikh ='" & Replace(CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_bargasht").ToString, "'", "''") & "'   and id_other=" & CType(grid.CurrentItem, System.Data.DataRowView)("id") & "  and (noe IN (2, 88)) ")

                ' Clearing tarikh_bargasht to an empty string makes the > "" test above treat the
                ' line as not returned again.
                Dim sqlstring = "update frosh set  tarikh_bargasht =''  where   id = " & CType(grid.CurrentItem, System.Data.DataRowView)("id")
                sqlExecute(sqlstring)
                grid.ItemsSource = databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')  where not isnull(noe_ashkhas,0) =71 ")
            End If

            Exit Sub
        End If
        ' An empty result means the user gave no date; both blocks below are then skipped and the
        ' grid is only reloaded.
        Dim tarikh_bargasht As String = payam_frosh_bargashti_box(CType(grid.CurrentItem, System.Data.DataRowView)("kala_name"))


        ' Dates are compared as text, which orders correctly only for same-width yyyy/mm/dd
        ' strings. For example, a return on 1402/05/09 against a sale on 1402/05/10 is rejected,
        ' and so is a return on the same day.
        If CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_frosh") >= tarikh_bargasht And tarikh_bargasht > "" Then
            msgbox1("تاریخ برگشت بایستی بزرگتر از تاریخ فروش باشد", "پیام سیستم", 0)
            Exit Sub

        End If

        If tarikh_bargasht > "" Then


            Dim sqlstring As String = "update frosh set  tarikh_bargasht ='" & Replace(tarikh_bargasht, "'", "''") & "' where   id = " & CType(grid.CurrentItem, System.Data.DataRowView)("id")
            sqlExecute(sqlstring)
            Dim vazne_bargashti As Double = num(vazn.Text)
            If Me.vazn.Text = "0" And LTrim(Me.tedad.Text) > "" Then vazne_bargashti = num(Me.tedad.Text)
            ' This invoice's automatic documents of types 2 and 88 are removed on both the return
            ' date and the invoice date.
            sqlExecute("delete hesab_asnad_auto where  ( tarikh ='" & Replace(tarikh_bargasht, "'", "''") & "'  or  tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' ) and shomareh_factor=" & Convert.ToInt32(shomareh.Text) & " and (noe IN (2, 88)) ")


        End If

        grid.ItemsSource = databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')  where not isnull(noe_ashkhas,0) =71 ")

    End Sub

    Private Sub tarikh_persianDatePicker_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tarikh_persianDatePicker.PreviewKeyDown

    End Sub

    Private Sub combo_noe_anbar_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combo_noe_anbar.PreviewKeyDown
        ' Enter jumps straight to the item description only while no new record is being entered.
        If e.Key = System.Windows.Input.Key.Enter And new_record = False Then sharh_kala_dar_in_kharid.Focus()

    End Sub

    Private Sub stack_vorod_data_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles stack_vorod_data.PreviewKeyDown

    End Sub

    Private Sub afzodan_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click
        ' The date must fall inside the fiscal year from shoroe_sal to payan_sal, otherwise focus
        ' returns to the date and nothing is saved.
        If kontrol_tarikh_salmali(Me.tarikh_persianDatePicker.text) = False Then msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1) : tarikh_persianDatePicker.Focus() : Exit Sub

        save_insert()
        ' In single-unit mode focus goes to the grid after saving; otherwise it returns to the
        ' description for the next item.
        If chekbox_tak_vahed.IsChecked = True Then grid.Focus() : Exit Sub
        sharh_kala_dar_in_kharid.Focus()


    End Sub
    Private Sub col_error_value(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        ' Values of zero or below are flagged too, with the same message as values over
        ' 999000000000.
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        If value <= 0 Or value > 999000000000.0 Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub
    Private Sub col_error_darsad_sood(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        ' Only values above 10 are rejected, so 10 itself passes and there is no lower bound.
        If Convert.ToDouble(e.Value, e.Culture) > 10.0 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub


    Private Sub Image_MouseDown_2(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        ' Reloads the warehouse list from dbo.anbar and selects the first entry.
        combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
    End Sub


    Private Sub GroupFrame_PreviewKeyDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)

        ' Enter is turned into a Tab by sending a key press and then a key release (flag 2), which
        ' moves focus to the next field. This only happens outside new-record and single-unit
        ' modes.
        If e.Key = System.Windows.Input.Key.Enter And new_record = False And chekbox_tak_vahed.IsChecked = False Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub

    Private Sub darsad_amani_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles darsad_amani.GotFocus
        ' The percentage as it was before editing is kept in old_text_darsad.
        old_text_darsad = darsad_amani.Text

    End Sub
    Private Sub darsad_amani_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles darsad_amani.LostFocus

        ' The focused row handle is saved because reloading ItemsSource moves focus; it is
        ' restored at the end whichever choice was made.
        Dim focus_handle As Integer = view.FocusedRowHandle
        other_chang = True
        Dim eslah_moadian As Integer
        ' The answer is 1 for the selected line, 2 for every line of the invoice, and anything
        ' else leaves the data unchanged.
        eslah_moadian = payam3_box("آيا مايليد کالای انتخاب شده یا تمامی کالاهای فروش رفته دراین فاکتور  به کالای امانی ثبت شود", 4, "ثبت فروش امانی", "کالای انتخاب شده", "کل کالای فروش رفته", "انصراف")
        If eslah_moadian = 1 Then
            col_chang_name = "darsad_arzesh_amani"
            new_value = darsad_amani.Text
            _id = CType(grid.CurrentItem, System.Data.DataRowView)("id").ToString
            __id = _id
            ' The single-line update also sets frosh_ba_tala to False, and it only applies when
            ' noe_frosh is above 1.
            Dim sqlstring As String = "update frosh set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' ,frosh_ba_tala='False' where  noe_frosh>1 and  id = " & _id
            Try
                ' sqlExecute hides every error, so tak_Data runs it and a failure is shown.
                tak_Data(sqlstring)
            Catch ex As Exception
                msgbox1(ex.Message, "پیام سیستم", 0)
            End Try

            grid.ItemsSource = databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')  where not isnull(noe_ashkhas,0) =71 ")

        End If
        If eslah_moadian = 2 Then
            ' The whole-invoice update skips lines with noe_frosh 8 or 1 and below, and leaves
            ' frosh_ba_tala as it is.
            Dim sqlstring As String = "update  frosh  set darsad_arzesh_amani='" & Replace(darsad_amani.Text, "'", "''") & "'   where     noe_frosh<>8   and  noe_frosh>1  and  tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
            Try
                ' sqlExecute hides every error, so tak_Data runs it and a failure is shown.
                tak_Data(sqlstring)
            Catch ex As Exception
                msgbox1(ex.Message, "پیام سیستم", 0)
            End Try
            grid.ItemsSource = databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')  where not isnull(noe_ashkhas,0) =71 ")

        End If

        view.MoveFocusedRow(focus_handle)
    End Sub

    Private Sub sabt_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' While the invoice is posted, adding, editing, deleting and the consignment percentage
        ' are all locked.
        afzodan.IsEnabled = Not sabt.ischecked
        checbox_eslah.IsEnabled = Not sabt.ischecked
        del_record.IsEnabled = Not sabt.ischecked
        darsad_amani.IsEnabled = Not sabt.ischecked
    End Sub
    Sub sabt_faktor()
        ' The guard uses a text comparison against 1300/01/01 and also requires an invoice number
        ' and at least one visible row.
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then Exit Sub
        Try
            ' The checkbox state is written as text into sabt_hesabdari for every line of this
            ' invoice and date except those with noe_frosh 8.
            Dim sqlstring As String = "update  frosh  set sabt_hesabdari ='" & sabt.ischecked & "' where tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and noe_frosh<>8  "

            sqlExecute(sqlstring)
            ' The confirmation message only appears when msgbox_sabt is set.
            If msgbox_sabt = True Then payam_msgbox("فاکتور ثبت شد")

        Catch ex As Exception
            msgbox1(ex.Message, "پیام 17 سیستم", 0)
        End Try

    End Sub
    Private Sub sabt_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Try
            ' This runs after the checkbox has already toggled, so every refusal below flips it
            ' back to undo the click. The permission check uses the focused row's date and
            ' kod_anbardar, and any exception, such as no focused row, also undoes the click.
            If dasrasi_cancel_sabt(Me.Uid, CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_frosh").ToString, CType(grid.CurrentItem, System.Data.DataRowView)("kod_anbardar").ToString) = False Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده") : sabt.ischecked = Not sabt.ischecked : Exit Sub
            End If
        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked : Exit Sub
        End Try

        ' A second check decides whether the user may change records for this date.
        If chek_eslah_delete(tarikh_persianDatePicker.text) = False Then
            payam_msgbox("امکان برگشت ثبت برای روزهای قبل برای شما تعریف نشده") : sabt.ischecked = Not sabt.ischecked : Exit Sub
        End If
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then sabt.ischecked = Not sabt.ischecked : Exit Sub


        ' Posting goes through sabt_faktor, which repeats the guard and may show the confirmation.
        If sabt.ischecked = True Then sabt_faktor()


        If sabt.ischecked = False Then

            ' Unposting removes this invoice's automatic documents of types 2 and 88 for this
            ' fiscal year and date; the other invoices of that date keep theirs.
            sqlExecute("delete hesab_asnad_auto where  bayegani='" & Replace(sal_mali, "'", "''") & "' and   tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and shomareh_factor=" & Convert.ToInt32(shomareh.Text) & "  and (noe IN (2, 88)) ")
            ' Unposting writes the flag directly, so no confirmation is shown.
            Dim sqlstring As String = "update  frosh  set sabt_hesabdari ='" & sabt.ischecked & "' where tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and noe_frosh<>8  "

            sqlExecute(sqlstring)

        End If

        grid.ItemsSource = databasetable(" select * from dbo.frosh_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')  where not isnull(noe_ashkhas,0) =71 ")


    End Sub

    Private Sub Label_noe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Label_noe.MouseDown

        ' Switches list_box_noe between its first two entries and redraws the current tab with the
        ' new choice.
        If list_box_noe.SelectedIndex = 1 Then list_box_noe.SelectedIndex = 0 Else list_box_noe.SelectedIndex = 1
        tabcontrolha(tab_control.SelectedIndex)
    End Sub

    Private Sub list_box_noe_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles list_box_noe.PreviewMouseDown

        ' Does the same switch as the label click, run on mouse down before the list box handles
        ' the click itself.
        If list_box_noe.SelectedIndex = 1 Then list_box_noe.SelectedIndex = 0 Else list_box_noe.SelectedIndex = 1
        tabcontrolha(tab_control.SelectedIndex)
    End Sub

End Class
