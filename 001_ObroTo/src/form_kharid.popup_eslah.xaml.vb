Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Editors

''' <summary>
''' Handlers of the purchase screen whose bodies were missing: the lambda targets of the other
''' pieces (namayesh_etelaat_ashkhas, exit_kart_anbar, eslah_born_roo_ce,
''' set_tedad_ezafat_kosorat_New_line, tarikh_chang_kharid), the edit popup of a grid row
''' (popup_eslah) and the events of the entry boxes.
''' </summary>
Partial Public Class form_kharid
    Inherits System.Windows.Controls.UserControl

    ''' <summary>The number/date dialog opened by label_shomareh_MouseDown1; read by tarikh_chang_kharid.</summary>
    Private pnl_tarikh_chang As shomareh_tarikh_chang

#Region "lambda targets"
    ''' <summary>comboashkhas.SelectedIndexChanged (wired in page_Loaded): refreshes the supplier's details.</summary>
    Private Sub namayesh_etelaat_ashkhas(sender As Object, e As RoutedEventArgs)
        ashkhas_SelectedIndexChanged()
    End Sub

    ''' <summary>image_exit of the stock card opened from the grid: puts the invoice back on screen.</summary>
    Private Sub exit_kart_anbar(sender As Object, e As MouseButtonEventArgs)
        namayesh_menu_asli()
        grid_update()
    End Sub

    ''' <summary>okEvent of eslah_kharid_frosh: the dialog has written the cell itself, so the grid is reloaded.</summary>
    Private Sub eslah_born_roo_ce()
        grid.IsEnabled = True
        tarikh_shomareh_old = ""
        grid_update()
    End Sub

    ''' <summary>okEvent of avaldoreh_ezafat_kosorat (stock column): the additions/deductions change the stock shown.</summary>
    Private Sub set_tedad_ezafat_kosorat_New_line()
        grid_update()
    End Sub

    ''' <summary>
    ''' okEvent of shomareh_tarikh_chang (double-click on the number or date label): moves the
    ''' invoice shown to the number and date chosen in the dialog, with its voucher.
    ''' </summary>
    Private Sub tarikh_chang_kharid()
        If pnl_tarikh_chang Is Nothing Then Exit Sub
        Dim shomareh_old As String = shomareh.Text
        Dim tarikh_old As String = tarikh_persianDatePicker.text
        Dim shomareh_factor As String = pnl_tarikh_chang.shomareh.ToString
        Dim tarikh_kharid As String = pnl_tarikh_chang.tarikh
        ' The dialog raises okEvent on OK and again on closing; only the first real change is applied.
        pnl_tarikh_chang = Nothing
        If shomareh_factor = shomareh_old And tarikh_kharid = tarikh_old Then Exit Sub
        If shomareh_factor = "" Or shomareh_factor = "0" Or tarikh_kharid = "" Then Exit Sub
        If kontrol_tarikh_salmali(tarikh_kharid) = False Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم")
            Exit Sub
        End If

        Dim filter_new As String = " kod_noe_kharid in(0,1,2,3) and tarikh=@tarikh_new and shomareh_factor= @shomareh_new and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103 and isnull(nahveh_tasvieh,0)<>13 "
        Dim filter_old As String = " kod_noe_kharid in(0,1,2,3) and tarikh=@tarikh_old and shomareh_factor= @shomareh_old and isnull(tolidi,'false') ='false'  and  not  kod_noe_kharid=103 and isnull(nahveh_tasvieh,0)<>13 "
        If tak_Data("select count(id) from kharid where " & filter_new, New SqlParameter("@tarikh_new", tarikh_kharid), New SqlParameter("@shomareh_new", shomareh_factor)) > "0" Then
            If Not msgbox_hazf("با این شماره و تاریخ قبلا فاکتور صادر شده و ثبت شده است . آیا مایلید این فاکتور هم به فاکتور قبلی اضافه شود؟", 4, "کنترل فاکتورها") = 6 Then Exit Sub
        End If

        ' The voucher of the old number and date is taken back before the rows move.
        sqlExecute("update kharid set sabt_hesabdari=0 where " & filter_old, New SqlParameter("@tarikh_old", tarikh_old), New SqlParameter("@shomareh_old", shomareh_old))
        sqlExecute("exec dbo.update_asnad_kharid_kol 3,@tarikh_old,@shomareh_old", New SqlParameter("@tarikh_old", tarikh_old), New SqlParameter("@shomareh_old", shomareh_old))
        Try
            sqlExecute("update kharid set tarikh=@tarikh_new,shomareh_factor= @shomareh_new where " & filter_old,
                       New SqlParameter("@tarikh_new", tarikh_kharid), New SqlParameter("@shomareh_new", shomareh_factor),
                       New SqlParameter("@tarikh_old", tarikh_old), New SqlParameter("@shomareh_old", shomareh_old))
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
            Exit Sub
        End Try
        sqlExecute("update hesab_asnad_auto set tarikh_factor=@tarikh_new,tarikh=@tarikh_new,shomareh_factor=@shomareh_new,atf=@shomareh_new where bayegani=@bayegani and kod_eslah_konandeh =333 and tarikh=@tarikh_old and shomareh_factor= @shomareh_old",
                   New SqlParameter("@tarikh_new", tarikh_kharid), New SqlParameter("@shomareh_new", shomareh_factor), New SqlParameter("@bayegani", CStr(sal_mali)),
                   New SqlParameter("@tarikh_old", tarikh_old), New SqlParameter("@shomareh_old", shomareh_old))

        shomareh.Text = shomareh_factor
        tarikh_persianDatePicker.text = tarikh_kharid
        shomareh_factor_kharid = shomareh_factor
        tarikh_factor_kharid = tarikh_kharid
        ' sabt_faktor posts the rows again under the new number and date.
        sabt.ischecked = True
        sabt_faktor()
        tarikh_shomareh_old = ""
        msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
        namayesh_factor()
    End Sub
#End Region

#Region "form"
    ''' <summary>A click outside the row-edit popup closes it.</summary>
    Private Sub form_kharid_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles Me.PreviewMouseDown
        If popup_eslah.IsOpen AndAlso Not stack_eslah_grid.IsMouseOver Then bastan_popup()
    End Sub

    ''' <summary>
    ''' Leaving the screen posts an unposted invoice, as leaving it through the navigation images
    ''' does (Image_MouseDown_1).
    ''' </summary>
    Private Sub form_kharid_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded
        _exit_form = True
        popup_eslah.IsOpen = False
        Try
            If grid.VisibleRowCount > 0 And Not sabt.ischecked Then
                sabt.ischecked = True
                sabt_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
        _exit_form = False
    End Sub

    ''' <summary>The item box lists the items (name_combo "kala" of combobox_Module1.sql_text).</summary>
    Private Sub combokala_Loaded(sender As Object, e As RoutedEventArgs)
        combokala.name_combo = "kala"
    End Sub

    ''' <summary>Choosing an item moves on to the quantity.</summary>
    Private Sub combokala_SelectedIndexChanged(sender As Object, e As RoutedEventArgs) Handles combokala.SelectedIndexChanged
        If Grid_SelectedI_temChanged Then Exit Sub
        If Not combokala.IsKeyboardFocusWithin Then Exit Sub
        If combokala.value_combo = "0" Or combokala.value_combo = "" Then Exit Sub
        tedad.kod_kala = combokala.value_combo
        tedad_farei.kod_kala = tedad.kod_kala
        tedad.Focus()
    End Sub

    ''' <summary>A warehouse picked by the user moves on to the item box.</summary>
    Private Sub combo_noe_anbar_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        If Grid_SelectedI_temChanged Then Exit Sub
        If combo_noe_anbar.IsKeyboardFocusWithin Then combokala.Focus()
    End Sub

    ''' <summary>The list under the item box: a chosen row puts its name into the item box.</summary>
    Private Sub listbox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim row As DataRowView = TryCast(listbox.SelectedItem, DataRowView)
        If row Is Nothing Then Exit Sub
        combokala.Text = row("new_name").ToString
    End Sub

    Private Sub listbox_keyDown(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            If listbox.SelectedItem IsNot Nothing Then tedad.Focus()
            e.Handled = True
        ElseIf e.Key = Key.Escape Then
            combokala.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>Purchase invoice list (shomareh_kharid_frosh kind 1); the chosen one is shown.</summary>
    Private Sub list_factor_MouseDown(sender As Object, e As MouseButtonEventArgs)
        If shomareh.Text = "" Then shomareh.Text = "0"
        Dim shomareh_ As New shomareh_kharid_frosh(1, CInt(num(shomareh.Text)), tarikh_persianDatePicker.text)
        AddHandler shomareh_.entekhab_Event, AddressOf faktor_moshakhas
        shomareh_.ShowDialog()
    End Sub

    ''' <summary>Other costs and notes of this purchase (form_frosh_kharid_sayer, kind 1 = purchase).</summary>
    Private Sub form_frosh_kharid_sayer1_MouseDown(sender As Object, e As MouseButtonEventArgs)
        If grid.VisibleRowCount < 1 Or form_frosh_kharid_sayer1.popup_open = True Then Exit Sub
        Dim mandeh As Double = num(tak_Data("select isnull(sum(case when ojrat_ril>0 then ojrat_ril else arzesh_kol end),0) from kharid where bayegani=@bayegani and isnull(nahveh_tasvieh,0)<>13 and kod_noe_kharid in(0,1,2,3) and tarikh=@tarikh and shomareh_factor= @shomareh",
                                            New SqlParameter("@bayegani", CStr(sal_mali)), New SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlParameter("@shomareh", shomareh.Text)))
        form_frosh_kharid_sayer1.noe_form = 1
        form_frosh_kharid_sayer1.ril_sanad = mandeh
        form_frosh_kharid_sayer1.shomareh_sanad = shomareh.Text
        form_frosh_kharid_sayer1.popup_open = True
    End Sub

    ''' <summary>Switches the automatic additions/deductions (save_insert_afzayesh_kahesh) on or off.</summary>
    Private Sub image_fix_MouseDown(sender As Object, e As MouseButtonEventArgs)
        afzodani = Not afzodani
        image_fix.Opacity = If(afzodani, 1.0, 0.4)
    End Sub
#End Region

#Region "entry boxes"
    ''' <summary>The last purchase price of the item, as in fi_GotFocus.</summary>
    Private Sub group_fi_MouseEnter(sender As Object, e As MouseEventArgs)
        If combokala.value_combo = "" Or combokala.value_combo = "0" Then
            group_fi.ToolTip = Nothing
            Exit Sub
        End If
        Dim akharin_fi As String = tak_Data("select isnull((SELECT TOP (1) convert(bigint,( arzesh_kol / nullif(tedad, 0))) FROM dbo.kharid WHERE (kod_kala = @kod_kala) and kod_froshandeh>1000 and isnull(nahveh_tasvieh,0) =0  ORDER BY id DESC),0)",
                                            New SqlParameter("@kod_kala", combokala.value_combo))
        group_fi.ToolTip = "آخرین فی خرید : " & format_number(num(akharin_fi))
    End Sub

    ''' <summary>Typing a price recomputes the total (tedad * fi).</summary>
    Private Sub fi_KeyUp(sender As Object, e As KeyEventArgs)
        If Grid_SelectedI_temChanged Or e.Key = Key.Enter Or e.Key = Key.Tab Then Exit Sub
        Try
            not_chage = True
            arzesh.EditValue = num(fi.Text) * CDbl(tedad.EditValue)
        Catch ex As Exception
        Finally
            not_chage = False
        End Try
    End Sub

    ''' <summary>Typing a total recomputes the price (arzesh / tedad).</summary>
    Private Sub arzesh_KeyUp(sender As Object, e As KeyEventArgs)
        If Grid_SelectedI_temChanged Or e.Key = Key.Enter Or e.Key = Key.Tab Then Exit Sub
        Try
            Dim t As Double = CDbl(tedad.EditValue)
            If t = 0 Then Exit Sub
            fi.EditValue = num(arzesh.Text) / t
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Escape on the save button goes back to the item box without saving.</summary>
    Private Sub afzodan_KeyUp(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Escape Then combokala.Focus()
    End Sub
#End Region

#Region "popup_eslah"
    Private Sub bastan_popup()
        popup_eslah.IsOpen = False
        grid.IsEnabled = True
        popup_chang = False
    End Sub

    Private Sub exit_popup_Click(sender As Object, e As RoutedEventArgs)
        bastan_popup()
    End Sub

    ''' <summary>Keeps the whole number selected in the box being edited while the mouse is over the popup.</summary>
    Private Sub popup_eslah_PreviewMouseMove(sender As Object, e As MouseEventArgs)
        For Each box As PopupCalcEdit In New PopupCalcEdit() {tedad_eslah, fi_eslah, arzesh_eslah}
            If box.IsKeyboardFocusWithin Then box.SelectAll()
        Next
    End Sub

    ' The three boxes follow one another: tedad or fi changed gives arzesh = tedad * fi; arzesh
    ' changed gives fi = arzesh / tedad. popup_chang is set before a value is written by code, so
    ' that write does not start another recalculation.
    Private Sub tedad_eslah_EditValueChanged(sender As Object, e As EditValueChangedEventArgs)
        If popup_chang Then popup_chang = False : Exit Sub
        popup_chang = True
        arzesh_eslah.EditValue = num(tedad_eslah.Text) * num(fi_eslah.Text)
    End Sub

    Private Sub fi_eslah_EditValueChanged(sender As Object, e As EditValueChangedEventArgs)
        If popup_chang Then popup_chang = False : Exit Sub
        popup_chang = True
        arzesh_eslah.EditValue = num(tedad_eslah.Text) * num(fi_eslah.Text)
    End Sub

    Private Sub arzesh_eslah_EditValueChanged(sender As Object, e As EditValueChangedEventArgs)
        If popup_chang Then popup_chang = False : Exit Sub
        Dim t As Double = num(tedad_eslah.Text)
        If t = 0 Then Exit Sub
        popup_chang = True
        fi_eslah.EditValue = num(arzesh_eslah.Text) / t
    End Sub

    ''' <summary>Writes the quantity and total of the popup to the current row.</summary>
    Private Sub eslah_grid_Click(sender As Object, e As RoutedEventArgs)
        Try
            If sabt.ischecked Then
                payam_msgbox("برای اصلاح بایستی فاکتور را از ثبت خارج نماپید ")
                Exit Sub
            End If
            Dim row As DataRowView = TryCast(grid.CurrentItem, DataRowView)
            If row Is Nothing Then Exit Sub
            If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, row("tarikh"), row("kod_sandoghdar")) Then
                payam_msgbox("امکان اصلاح در این تاریخ برای شما تعریف نشده")
                Exit Sub
            End If
            Dim tedad_jadid As Double = num(tedad_eslah.Text)
            Dim arzesh_jadid As Double = num(arzesh_eslah.Text)
            If tedad_jadid <= 0 Or arzesh_jadid = 0 Then
                payam_msgbox("اطلاعات کامل نیست")
                Exit Sub
            End If
            sqlExecute("update kharid set tedad=@tedad,arzesh_kol=@arzesh_kol where id=@id",
                       New SqlParameter("@tedad", tedad_jadid), New SqlParameter("@arzesh_kol", arzesh_jadid), New SqlParameter("@id", Convert.ToInt64(row("id"))))
            bastan_popup()
            tarikh_shomareh_old = ""
            grid_update()
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
    End Sub

    Private Sub image_grid_del_MouseDown(sender As Object, e As MouseButtonEventArgs)
        bastan_popup()
        del_record_Click(Nothing, Nothing)
    End Sub

    ''' <summary>Stock card of the row's item (form_kart_anbar_riz); its exit comes back through exit_kart_anbar.</summary>
    Private Sub image_kart_anbar_MouseDown(sender As Object, e As MouseButtonEventArgs)
        bastan_popup()
        Dim row As DataRowView = TryCast(grid.CurrentItem, DataRowView)
        If row Is Nothing Then Exit Sub
        kod_anbar_kart_anbar = row("kod_anbar").ToString()
        kod_kala_kod_kart_anbar = row("kod_kala").ToString()
        tarikh_kart_anbar = row("tarikh").ToString()
        Dim kart = New form_kart_anbar_riz()
        If dasrasi_user.dasrasi_user_form_loaded(kart.Uid) = False Then Exit Sub
        my_Content = Content
        AddHandler kart.image_exit.MouseDown, AddressOf exit_kart_anbar
        Content = kart
    End Sub
#End Region

End Class
