Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl

#Region "delete"

    ''' <summary>
    ''' Deletes the grid's current line of this sale. noe 0 asks first and gives the focus back to
    ''' the grid; other values delete without asking.
    ''' </summary>
    Private Sub _delete(ByVal noe As Integer)
        Try
            If Not dasrasi_user.dasrasi_sabt_delete(Uid, CStr(CType(grid.CurrentItem, DataRowView)("tarikh_frosh")), CStr(num(CType(grid.CurrentItem, DataRowView)("kod_hesabdar").ToString))) Then
                payam("امکان حذف برای شما تعریف نشده", "", 1)
                Exit Sub
            End If
        Catch
            Exit Sub
        End Try

        If Not active_program Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If

        If sabt.ischecked Then
            payam_msgbox("این فاکتور بسته شده است . برای حذف رکورد بایستی فاکتور را از ثبت خارج بفرمائید  ")
            Exit Sub
        End If

        Dim sharh_daryaft As String = "from daryaft where  bayegani=@bayegani and tarikh=@tarikh and shomareh_frosh =@shomareh"
        ' A parameter belongs to one command only, so each call gets its own.
        Dim p_daryaft = Function() New SqlParameter() {New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text)}
        If tak_Data("select isnull(sum(1),0) " & sharh_daryaft, p_daryaft()) > 0 Then
            ' A receipt blocks deleting the last line of the invoice.
            If grid.VisibleRowCount = 1 Then
                payam_msgbox(tak_Data("select 'طی قبض شماره '+convert(char(10),shomareh_ghabz_daryaft ) +' تاریخ '+ tarikh_ghabz_daryaft +' دریافتی ثبت شده است . ابتدا دریافتی حذف شود . سپس اقدام به حذف یا اصلاح گردد.' " & sharh_daryaft, p_daryaft()))
                shomareh_factor_daryaft = tak_Data("select shomareh_ghabz_daryaft " & sharh_daryaft, p_daryaft())
                tarikh_factor_daryaft = tak_Data("select tarikh_ghabz_daryaft " & sharh_daryaft, p_daryaft())
                Exit Sub
            End If
            payam("برای این فروش دریافت انجام شده است", "", 1)
        End If

        If noe = 0 Then
            If Not msgbox_hazf("آيا مايليد این  رکورد ( " & CType(grid.CurrentItem, DataRowView)("kala_name").ToString & " ) حذف شود ؟", 4, "حذف رکورد") = 6 Then
                Exit Sub
            End If
        End If
        Try
            sqlExecute("delete  frosh  where id = @id", New SqlParameter("@id", CLng(CType(grid.CurrentItem, DataRowView)("id"))))
            If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
            If noe = 0 Then view.Focus()
            update_poz_ril()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        If grid.VisibleRowCount = 0 Then refresh_shomareh()
    End Sub

#End Region

    ''' <summary>
    ''' Prints the invoice of the grid's current line in the user's layout (Class_chap), or writes
    ''' it to strJPGFile when ersal_imail is set.
    ''' </summary>
    Private Sub chap_faktor()
        Try
            If grid.VisibleRowCount = 0 Then Exit Sub
            If grid.CurrentItem Is Nothing Then view.FocusedRowHandle = 0
            Dim chap_obj As New Class_chap
            chap_obj.chapfaktorha(grid, strJPGFile, ersal_imail, "")
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Home (0) takes the unpaid rest of the invoice in cash, End (1) into the first bank: the
    ''' same choice the scanner codes 6666661 and 6666662 make.
    ''' </summary>
    Private Sub naghdi_bank(ByVal noe As Integer)
        If combo_daryaft.Items.Count <= noe Then Exit Sub
        combo_daryaft.SelectedIndex = noe
        button_daryaft_Click(Nothing, Nothing)
    End Sub

    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click
        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        If Not active_program Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If
        If sabt.ischecked Then
            payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
            Exit Sub
        End If
        save_insert()
        update_poz_ril()
    End Sub

    ''' <summary>
    ''' Writes the invoice's additions and deductions (afzodanihaye_kharid_frosh, mode 2 = sale)
    ''' before the invoice is closed; unlike a manual run it does not reload the grid.
    ''' </summary>
    Private Sub save_insert_afzayesh_kahesh_auto()
        new_record = False
        Dim shomareh_adad As Long
        If Not Long.TryParse(shomareh.Text, shomareh_adad) Then Exit Sub
        Try
            sqlExecute("exec afzodanihaye_kharid_frosh 2,@shomareh,@tarikh", New SqlParameter("@shomareh", shomareh_adad), New SqlParameter("@tarikh", str_num(tarikh_persianDatePicker.text)))
        Catch ex As Exception
        End Try
    End Sub

#Region "child screens"

    ' Stock adjusted from the stock column: reload the lines.
    Private Sub ezafeh_mojodi()
        grid_update()
    End Sub

    ' A line edited in eslah_kharid_frosh: reload and keep the row.
    Private Sub okevent_vahed()
        grid_update_radif(view.FocusedRowHandle)
    End Sub

    ' A name tile picked from the search result.
    Private Sub sabd_name_kala(sender As Object, e As MouseButtonEventArgs)
        Dim el As FrameworkElement = TryCast(sender, FrameworkElement)
        While el IsNot Nothing AndAlso Not TypeOf el Is label_text
            el = TryCast(el.Parent, FrameworkElement)
        End While
        If el IsNot Nothing Then label_kala_entekhab(CType(el, label_text))
    End Sub

    ' The "+ new item" tile: define the item that the search did not find.
    Private Sub tarif_kala_jadid(sender As Object, e As MouseButtonEventArgs)
        kala_tarif_nashodeh()
    End Sub

    ' Double click on a past sale in the price tab opens that invoice.
    Private Sub namayesh_faktor_entekhabi(sender As Object, e As MouseButtonEventArgs)
        faktor_moshakhas()
    End Sub

    Private Sub namayesh_etelaat_ashkhas(sender As Object, e As RoutedEventArgs)
        ashkhas_SelectedIndexChanged()
    End Sub

    Private Sub exit_frosh_sabt_mojadad(sender As Object, e As MouseButtonEventArgs)
        frosh_sabt_mojadad_exit()
    End Sub

    Private Sub exit_frosh_del(sender As Object, e As MouseButtonEventArgs)
        frosh_hazf_eslah_shodehha()
    End Sub

    ''' <summary>
    ''' Holds the price tab's frosh_kala so that a price clicked in it goes to this screen's fi.
    ''' </summary>
    Private Class nerkh_kala_closure
        Public form As frosh_form
        Public frosh_kala_form As frosh_kala

        Public Sub mikhaad_nerkh(sender As Object, e As MouseButtonEventArgs)
            form.frosh_kala_nerkh(frosh_kala_form)
        End Sub
    End Class

#End Region

#Region "commands"

    Private Sub grid_CanExecute(sender As Object, e As CanExecuteRoutedEventArgs)
        e.CanExecute = grid.CurrentColumn IsNot Nothing
    End Sub

    ' Copy: the current cell's text.
    Private Sub grid_copy(sender As Object, e As ExecutedRoutedEventArgs)
        Clipboard.SetText(If(grid.CurrentCellValue, "").ToString)
    End Sub

    ' Paste: into the current cell when the column is editable and the invoice is open.
    Private Sub grid_paste(sender As Object, e As ExecutedRoutedEventArgs)
        If sabt.ischecked Or Not grid.CurrentColumn.AllowEditing Then Exit Sub
        If Clipboard.ContainsText Then grid.CurrentCellValue = Clipboard.GetText
    End Sub

    ' Cut: copy, then delete the line.
    Private Sub grid_cut(sender As Object, e As ExecutedRoutedEventArgs)
        grid_copy(sender, e)
        _delete(0)
    End Sub

#End Region

    Private Sub akharin_faktor_MouseDown(sender As Object, e As MouseButtonEventArgs)
        akharin_faktor()
    End Sub

#Region "toolbar and joined events"

    Private Sub factor_jadid_MouseDown(sender As Object, e As MouseButtonEventArgs)
        factorjadid()
    End Sub

    Private Sub avalin_factor_MouseDown(sender As Object, e As MouseButtonEventArgs)
        avalin_faktor()
    End Sub

    Private Sub ghbli_MouseDown(sender As Object, e As MouseButtonEventArgs)
        faktor_ghabli()
    End Sub

    Private Sub badi_MouseDown(sender As Object, e As MouseButtonEventArgs)
        faktor_badi()
    End Sub

    Private Sub sabt_kol_MouseDown(sender As Object, e As MouseButtonEventArgs)
        sabt_kol_factor()
    End Sub

    Private Sub image_print_MouseDown(sender As Object, e As MouseButtonEventArgs)
        chap_faktor()
    End Sub

    ' The print layouts of the sale invoice, chosen in the main window as frosh_restoran does.
    Private Sub image_noe_chap_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_noe_chap.MouseDown
        wind_nemoneh_box.Text = "مدل های چاپ فاکتور فروش"
    End Sub

    ' Kept for darsad_amani_LostFocus: an unchanged value asks nothing.
    Private Sub darsad_amani_GotFocus(sender As Object, e As RoutedEventArgs) Handles darsad_amani.GotFocus
        old_text_darsad = darsad_amani.Text
    End Sub

    ' Enter on the receipt choice takes the receipt, as the button does.
    Private Sub combo_daryaft_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles combo_daryaft.PreviewKeyDown
        If e.Key = Key.Enter Then button_daryaft_Click(Nothing, Nothing)
    End Sub

    ' Releasing Ctrl ends the Ctrl+arrow/Home/End/P shortcuts of frosh_form_PreviewKeyDown.
    Private Sub frosh_form_PreviewKeyUp(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyUp
        If e.Key = Key.LeftCtrl Or e.Key = Key.RightCtrl Then
            old_key = Key.None
            mLeftCtrlDown = False
        End If
    End Sub

    ' The groups tile ends the name search of text_barcode_KeyUp: its tiles leave stack_groh_riz
    ' and stack_joze is hidden, so text_barcode_KeyDown reads the next entry as a code again
    ' instead of a quantity for the first tile.
    Private Sub Tile2_MouseEnter(sender As Object, e As MouseEventArgs) Handles Tile2.MouseEnter
        If stack_joze.Visibility <> Visibility.Visible Then Exit Sub
        stack_groh_riz.Children.Clear()
        stack_joze.Visibility = Visibility.Collapsed
    End Sub

#End Region

End Class
