' Code-behind for a payment voucher screen, where a voucher is the set of pardakht rows sharing
' one date and number and is shown in grid. Rows are added through the afzodan buttons, deleted
' one at a time or as a whole voucher, and posted to or taken out of accounting through
' dbo.update_asnad_pardakht. Leaving a voucher with the image buttons first posts it through
' sabt_Click, then moves. The caption of the selected panel, held in noe_pardakht_item, decides
' which follow-up steps run after adding or deleting. The sabt checkbox both shows and drives the
' posted state.
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.Docking.Base
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors.Helpers
Imports DevExpress.Xpf.Editors.Settings
Imports sharik_sql

Partial Public Class pardakht_form
    Inherits System.Windows.Controls.UserControl

    Private Sub _delete()
        Try
            ' The permission check uses the current row's date and cashier code; if it throws, for
            ' example with no current row, the delete ends without a message.
            If dasrasi_user.dasrasi_sabt_delete(Me.Uid, grid.CurrentItem("tarikh"), grid.CurrentItem("kod_sandoghdar")) = False Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        ' A row of payment type 2 with any pass date is blocked here, before the confirmation is
        ' shown.
        Dim noe As Boolean = str_num(grid.CurrentItem("noe_pardakht").ToString) = "2" And str_num(grid.CurrentItem("tarikh_pass_chek").ToString) > "0"
        If noe Then payam_msgbox("این چک جزء چکهای پاس شده است , برای حذف ابتدا بایستی در قسمت چکهای پرداختی , چک فوق به چکهای پرداختی منتقل شود .بعدا در این قسمت حذف شود") : Exit Sub
        ' The answer is compared with DialogResult.Yes, which has the same value (6) that
        ' sabt_Click tests for.
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = Windows.Forms.DialogResult.Yes Then

            Try
                ' Only the focused row is deleted, by its id; the rest of the voucher stays.
                Dim sql As String = "delete  pardakht  where id = " & grid.CurrentItem("id").ToString

                sqlExecute(sql)
                If grid.CurrentItem("noe_pardakht") = 4 Then ' یعنی چکی که دادیم به شخص دیگر برای پرداخت گشته
                    ' The received cheque is found by cheque date, bank name, account number,
                    ' cheque number and amount, and its hand-over fields are cleared, so it counts
                    ' as held again.
                    sqlExecute("update daryaft set tarikh_vagozari='',kod_bank_vagozari ='',tarikh_vosul_vagozari=''  where tarikh_chek='" & sql_matn(grid.CurrentItem("tarikh_chek")) & "'" & " and  bank_name=N'" & sql_matn(grid.CurrentItem("namebank")) & "' and  shomareh_jari='" & sql_matn(grid.CurrentItem("shomareh_jari")) & "'" & " and  shomareh_chek='" & sql_matn(grid.CurrentItem("shomareh_chek")) & "' and  ril=" & grid.CurrentItem("mablagh"))
                End If
                ' The row is taken out of the grid locally instead of reloading the voucher, and
                ' focus is put back on the grid.
                Dim ch As Boolean = grid.IsValidRowHandle(view.FocusedRowHandle)
                If ch Then
                    view.DeleteRow(view.FocusedRowHandle)
                End If
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
                If noe_pardakht_item = "پرداخت -  تحویل چک سایر اشخاص" Then

                    ' When the panel for handing over other people's cheques is selected, its list
                    ' is reloaded so the cheque freed above shows up again.
                    grid2.ItemsSource = databasetable(" select * from dbo.asnad_daryafti_sandogh()")

                End If
            Catch ex1 As Exception
                payam_msgbox(ex1.Message)
            End Try
        End If
        Try
            ' Once the last row is gone, the voucher number is refreshed; errors here are ignored.
            If grid.VisibleRowCount = 0 Then refresh_shomareh()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Deletes every row of the voucher, with the same permission check as a single delete plus two
    ''' database checks that can block it.
    ''' </summary>
    Private Sub _delete_kol_factor()
        Try
            If dasrasi_user.dasrasi_sabt_delete(Me.Uid, grid.CurrentItem("tarikh"), grid.CurrentItem("kod_sandoghdar")) = False Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        ' Counts rows of type 2 with a non-empty pass date on this voucher; any such row stops the
        ' whole delete.
        Dim s_chek_pass As String = tak_Data("select sum(1) from   pardakht  where tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh  = " & Convert.ToInt32(shomareh.Text) & " and noe_pardakht =2 and isnull(tarikh_pass_chek,'')>''  ")
        Dim noe As Boolean = str_num(s_chek_pass) > "0"
        If noe Then payam_msgbox("در این برگه پرداخت ,  چک  چکهای پاس شده وجود دارد , برای حذف کلی ابتدا بایستی در قسمت چکهای پرداختی , چک فوق به چکهای پرداختی منتقل شود .بعدا در این قسمت حذف شود") : Exit Sub
        ' Rows of type 4 also block it, because only the single-row delete resets the matching
        ' received cheque.
        Dim s_chek_kharj_shode_be_soyer As String = tak_Data("select sum(1) from   pardakht  where tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh  = " & Convert.ToInt32(shomareh.Text) & " and noe_pardakht =4  ")
        noe = str_num(s_chek_kharj_shode_be_soyer) > "0"
        If noe Then payam_msgbox("در این برگه پرداخت ,  چک  خرج شده به سایرین  وجود دارد , برای حذف آن بایستی از کلید حذف در پایین صفحه اقدام کنید") : Exit Sub
        If MsgBox("آيا مايليد این  قبض حذف شود", MsgBoxStyle.YesNo, "حذف کل قبض") = MsgBoxResult.Yes Then

            Try
                ' Date and number select the voucher; the number must parse as an integer or the
                ' call throws before the delete.
                Dim sql As String = "delete  pardakht  where tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  shomareh  = " & Convert.ToInt32(shomareh.Text)
                sqlExecute(sql)
                ' Reloads the grid from the same date and number, which leaves it empty after a
                ' successful delete.
                grid.ItemsSource = databasetable(" select * from dbo.pardakht_shomareh('" & Convert.ToInt32(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "')")
            Catch ex1 As Exception
                payam_msgbox(ex1.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all navigation images and tells them apart by control name.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        CType(e.Source, Image).Effect = Nothing
        If CType(e.Source, Image).Name <> "delete_factor" Then
            ' For every image except delete_factor, an unposted voucher is posted without a
            ' question before moving. For example, clicking badi on an unposted voucher first
            ' checks the box and calls sabt_Click, then calls faktor_badi.
            If sabt.ischecked = False Then sabt.ischecked = True : sabt_Click(Nothing, Nothing)
        End If

        If CType(e.Source, Image).Name.ToString = "ghbli" Then faktor_ghabli()
        If CType(e.Source, Image).Name.ToString = "badi" Then faktor_badi()
        If CType(e.Source, Image).Name.ToString = "factor_jadid" Then factorjadid()
        If CType(e.Source, Image).Name.ToString = "avalin_factor" Then avalin_faktor()
        If CType(e.Source, Image).Name.ToString = "akharin_factor" Then akharin_faktor()
        ' After the whole-voucher delete, or after it is refused, the form moves to the next
        ' voucher.
        If CType(e.Source, Image).Name.ToString = "delete_factor" Then _delete_kol_factor() : faktor_badi()

    End Sub
    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Me.Uid, " پرداخت شماره  " & shomareh.Text & " تاریخ " & tarikh_persianDatePicker.text)
    End Sub
    Private Sub DocumentGroup_SelectedItemChanged_1(sender As Object, e As DevExpress.Xpf.Docking.Base.SelectedItemChangedEventArgs)
        ' The caption is stored so that afzodan_Click and _delete can tell which payment panel is
        ' active.
        noe_pardakht_item = CType(e.Item, DocumentPanel).ActualCaption
    End Sub
    Private Sub group_vorod_data_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles stack1.PreviewKeyDown, stack2.PreviewKeyDown, stack3.PreviewKeyDown, stack4.PreviewKeyDown, stack5.PreviewKeyDown, stack_sharh.PreviewKeyDown
        ' With new_record False, Enter is turned into a simulated Tab press and release (the last
        ' keybd_event flag, 2, is key-up), which moves focus to the next field.
        If e.Key = Key.Enter And new_record = False Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub
    Private Sub afzodan_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan1.Click, afzodan2.Click, afzodan3.Click, afzodan4.Click, afzodan5.Click, afzodan1.DragEnter, afzodan2.DragEnter, afzodan3.DragEnter, afzodan4.DragEnter
        ' DragEnter is routed here too, but only a click goes on to insert a row.
        If TypeOf e Is System.Windows.DragEventArgs Then Exit Sub

        ' The voucher date must lie inside the fiscal year; otherwise nothing is saved and focus
        ' goes back to the date.
        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 0)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        save_insert()


        If noe_pardakht_item = "پرداخت -  صدور چک" Then
            Try
                Dim ettelaat As Object = combo_pardakhtkonandeh2.SelectedValue
                ' Suggests the next cheque number for the selected payer in this fiscal year. The
                ' number is padded to 20 digits so it sorts numerically within a date: with
                ' cheques 98 and 102 on the same date, 102 sorts first and 103 is suggested.
                ' Errors leave the field as it was.
                sh_chek.Text = tak_Data("SELECT  top(1) shomareh_chek+1 FROM dbo.pardakht WHERE   (bayegani = '" & sql_matn(sal_mali) & "') AND (kod_pardakht_konandeh = '" & sql_matn(ettelaat) & "') AND (noe_pardakht = 2) " & " ORDER BY tarikh + format(CONVERT(money, shomareh_chek), '00000000000000000000') DESC")
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Enter in the description moves focus to the add panel and is marked handled, so the generic
    ''' Enter-to-Tab handling does not run as well.
    ''' </summary>
    Private Sub sharh1_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles sharh1.KeyDown
        If e.Key = Key.Enter Then
            e.Handled = True
            stack_afzodan.Focus()
        End If
    End Sub
    Private Sub TextEditSettings_ProcessActivatingKey(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub
    Private Sub TextEditSettings_GetIsActivatingKey(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.OemPlus, Key.Subtract, Key.OemMinus
                ' Plus and minus keys activate the editor only with no modifier or with Control
                ' alone.
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub
    Private Sub TextEditSettings_ProcessActivatingKey2(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub
    Private Sub TextEditSettings_GetIsActivatingKey2(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.OemPlus, Key.Subtract, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub
    Private Function GetCommand(ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs) As RoutedCommand
        Select Case e.Key
            Case Key.Add, Key.OemPlus
                ' No modifier gives the small step, and Control gives the large one.
                Return If(e.Modifiers = ModifierKeys.None, Slider.IncreaseSmall, Slider.IncreaseLarge)
            Case Key.Subtract, Key.OemMinus
                Return If(e.Modifiers = ModifierKeys.None, Slider.DecreaseSmall, Slider.DecreaseLarge)
            Case Else
                Return Nothing
        End Select
    End Function

    Private Sub col_error_value(ByVal sender As Object, ByVal e As GridCellValidationEventArgs)
        Dim val As Double
        val = Convert.ToDouble(e.Value, e.Culture)
        ' Zero and negative amounts are rejected along with amounts above 999000000000, though the
        ' message names only the upper bound.
        If (0 >= val OrElse val > 999000000000) Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub
    Private Sub col_error_darsad_sood(ByVal sender As Object, ByVal e As GridCellValidationEventArgs)

        Dim val As Double
        val = Convert.ToDouble(e.Value, e.Culture)
        ' Values up to and including 10 pass; for example 10 is accepted and 10.5 is rejected.
        If val > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

    Private Sub Image_MouseDown_2(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs)

    End Sub

    Private Sub sabt_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ' A posted voucher cannot be edited: the delete, edit and add controls are enabled only
        ' while the box is unchecked.
        del_record.IsEnabled = Not sabt.ischecked
        checbox_eslah.IsEnabled = Not sabt.ischecked
        afzodan1.IsEnabled = Not sabt.ischecked
        afzodan2.IsEnabled = Not sabt.ischecked
        afzodan3.IsEnabled = Not sabt.ischecked
        afzodan4.IsEnabled = Not sabt.ischecked
        afzodan5.IsEnabled = Not sabt.ischecked
        delete_factor.IsEnabled = Not sabt.ischecked
    End Sub

    Public Sub sabt_faktor()
        ' The date is compared as text, and an empty number or empty grid makes this return
        ' without posting.
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then Exit Sub

        Dim sor_akhar As Integer = 0
        Try
            ' Each visible row is posted by id. Only the last one passes 1 as the final argument,
            ' so for three rows the calls get 0, 0, 1.
            For radif As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1
                If radif = grid.DataController.VisibleListSourceRowCount - 1 Then
                    sor_akhar = 1

                Else
                    sor_akhar = 0
                End If
                Dim sql As String = "exec dbo.update_asnad_pardakht 2," & Convert.ToDouble(grid.GetCellValue(radif, "id")) & "," & sor_akhar
                tak_Data(sql)
            Next
            ' The success message depends on msgbox_sabt and appears only after every row has been
            ' posted.
            If msgbox_sabt = True Then payam_msgbox("قبض پرداخت ثبت شد")
        Catch ex As Exception
            payam_msgbox(ex.Message)
            ' A failed posting leaves the voucher unposted: the stored flag is put back, and sabt_Click,
            ' seeing the box unchecked, removes the accounting lines already made.
            sabt.ischecked = False
            sqlExecute("update pardakht set sabt = 0 where tarikh = @tarikh and shomareh = @shomareh", New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", num_Integer(shomareh.Text)))
        End Try

    End Sub
    Private Sub sabt_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ' Every refusal path flips the checkbox back, undoing the state change that the click has
        ' already made.
        If grid.VisibleRowCount = 0 Then sabt.ischecked = Not sabt.ischecked : Exit Sub
        Try

            ' A permission error, like a refusal, restores the box and ends without a message.
            If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, grid.CurrentItem("tarikh"), grid.CurrentItem("kod_sandoghdar").ToString) = False Then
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
        ' A voucher numbered 1 whose current row has payee code 999999 is refused here, as the
        ' message directs it to the opening-period screen.
        If grid.CurrentItem("shomareh") = 1 Then
            If grid.CurrentItem("kod_daryaft_konandeh") = "999999" Then
                payam_msgbox("این چک مربوط به اول دوره است بایستی در اول دوره  برگشت یا سند صادر شود")
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If

        End If
        ' Same guard as in sabt_faktor, but here the checkbox is also restored.
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then sabt.ischecked = Not sabt.ischecked : Exit Sub
        Dim x As String
        If sabt.ischecked = False Then
            x = "آيا مايليد پرداخت ها از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
        Else
            x = "آيا مايليد پرداختها ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If
        ' Only the user's click asks; the posting that runs when the voucher is left
        ' (sabt_Click(Nothing, Nothing)) goes on unasked.
        If sender IsNot Nothing AndAlso Not msgbox_hazf(x, 4, "پیام سیستم") = 6 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If
        ' The sabt flag is set on every row of the voucher before any row is posted or unposted. A
        ' Boolean concatenated here becomes 'True' or 'False', which SQL Server converts to bit. A
        ' failed posting unchecks the box and stores the flag back, so the removal below runs too.
        Dim sql As String = "update  pardakht  set sabt ='" & sabt.ischecked & "' where  tarikh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and   shomareh = " & Convert.ToInt32(shomareh.Text)

        sqlExecute(sql)
        If sabt.ischecked = True Then sabt_faktor()

        If sabt.ischecked = False Then
            Try
                For radif As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1
                    ' Unposting calls the same procedure with mode 3 for each visible row; an
                    ' error stops the loop and leaves any later rows as they were.
                    sql = "exec dbo.update_asnad_pardakht 3," & Convert.ToDouble(grid.GetCellValue(radif, "id")) & ",0"
                    sqlExecute(sql)
                Next

            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try

        End If

        ' The reload shows the stored sabt flags and the rows as saved.
        grid.ItemsSource = databasetable(" select * from dbo.pardakht_shomareh('" & Convert.ToInt32(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "')")
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, for example O'Brien
    ''' becomes O''Brien; Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Shared Function sql_matn(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
End Class
