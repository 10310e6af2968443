' Runs a restaurant sales-invoice screen. It steps between invoices in the frosh table, shows the
' chosen invoice in the grid, deletes single lines or whole invoices, starts a new invoice and
' prints. The navigation methods only set the number and date controls, then go through
' combo_shomareh_SelectionChanged to namayesh_factor. That method reloads the grid unless date
' plus number still equals tarikh_shomareh_old. Deletion stops when the user lacks rights, the
' invoice is closed (sabt checked) or daryaft holds a receipt for the same year, date and number.
' Navigation and whole-invoice queries leave out noe_frosh 7, 8 and 333 and noe_ashkhas 71.
Imports DevExpress.Xpf.Printing
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Partial Public Class frosh_restoran
    Inherits UserControl

    Dim _Content As Object
    Private combo_not_chage As Boolean
    Private is_sharh_faktor As Boolean
    ''' <summary>
    ''' Set True by the first factorjadid call after it runs dbo.ghimat_update, so that procedure
    ''' runs at most once per control instance.
    ''' </summary>
    Private jadid_aval As Boolean
    ''' <summary>
    ''' Date text joined to invoice number for the invoice last shown. namayesh_factor skips the
    ''' reload while this matches. Clearing it, as refresh_shomareh and factorjadid do, forces the
    ''' next display to reload.
    ''' </summary>
    Private tarikh_shomareh_old As String
    Dim strJPGFile As String
    Dim ersal_imail As Boolean
    Private shomareh_ghabz_daryaft As String
    ''' <summary>
    ''' Cleared by factorjadid for each new invoice and set by chap_faktor.
    ''' </summary>
    Private print_fish_shodeh As Boolean


    ''' <summary>
    ''' Doubles single quotes so text can sit inside a quoted SQL literal, and turns Nothing into an
    ''' empty string; e.g. O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function matn_sql(ByVal matn As String) As String
        Return If(matn, "").Replace("'", "''")
    End Function

#Region "delete"

    ''' <summary>
    ''' Deletes the focused grid line. noe 0 is the interactive path: it asks for confirmation and
    ''' refocuses the view. Any other value deletes without asking.
    ''' </summary>
    Private Sub _delete(ByVal noe As Integer)
        Try
            ' K is True when dasrasi_sabt_delete refuses this user for the row's sale date and
            ' accountant code.
            Dim K As Boolean = Not dasrasi_user.dasrasi_sabt_delete(Uid, CStr(CType(grid.CurrentItem, DataRowView)("tarikh_frosh")), CStr(num(CType(grid.CurrentItem, DataRowView)("kod_hesabdar").ToString)))
            If K Then
                payam("امکان حذف برای شما تعریف نشده", "", 1)
                Exit Sub
            End If
        Catch
            ' Any exception while reading the current row or checking rights ends the delete
            ' without a message.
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


        ' Counts receipt rows tied to this invoice; isnull(sum(1),0) gives 0 rather than NULL when
        ' there are none.
        Dim K1 As Integer = tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
        If K1 > 0 Then
            ' Only on the last visible line is deletion blocked. The receipt number and date are
            ' then copied into shomareh_factor_daryaft and tarikh_factor_daryaft. With more lines
            ' only a notice appears and the delete goes on.
            If grid.VisibleRowCount = 1 Then
                Dim str_tedad As String = tak_Data("select 'طی قبض شماره '+convert(char(10),shomareh_ghabz_daryaft ) +' تاریخ '+ tarikh_ghabz_daryaft +' دریافتی ثبت شده است . ابتدا دریافتی حذف شود . سپس اقدام به حذف یا اصلاح گردد.'  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
                payam_msgbox(str_tedad)
                shomareh_factor_daryaft = tak_Data("select shomareh_ghabz_daryaft  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
                tarikh_factor_daryaft = tak_Data("select tarikh_ghabz_daryaft  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
                Exit Sub
            End If
            payam("برای این فروش دریافت انجام شده است", "", 1)
        End If

        If noe = 0 Then
            ' Only a return value of 6 from msgbox_hazf lets the delete proceed.
            If Not msgbox_hazf("آيا مايليد این  رکورد ( " & CType(grid.CurrentItem, DataRowView)("kala_name").ToString & " ) حذف شود ؟", 4, "حذف رکورد") = 6 Then
                Exit Sub
            End If
        End If
        Try
            ' The row is removed from the database by id first, then from the view directly,
            ' without reloading the grid.
            Dim strr As String = "delete  frosh  where id = " & CType(grid.CurrentItem, DataRowView)("id").ToString
            sqlExecute(strr)


            If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                view.DeleteRow(view.FocusedRowHandle)
            End If

            If noe = 0 Then
                view.Focus()
            End If
            view.ScrollIntoView(view.FocusedRowHandle)
            view.ShowEditor()

            update_poz_ril()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        Try
            ' An empty grid means the invoice has no lines left, so the screen moves to the latest
            ' remaining invoice; errors here are ignored.
            If grid.VisibleRowCount = 0 Then
                refresh_shomareh()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the cached key makes the following akharin_faktor always reload the grid, even when
    ''' the last invoice has the same date and number as before.
    ''' </summary>
    Private Sub refresh_shomareh()
        tarikh_shomareh_old = ""
        akharin_faktor()

    End Sub

    ''' <summary>
    ''' Removes every line of the shown invoice, matched by date and number with the same type
    ''' filters used by navigation. Outer errors are swallowed silently.
    ''' </summary>
    Private Sub _delete_kol_factor()
        Try

            If Not dasrasi_user.dasrasi_sabt_delete(Uid, CStr(CType(grid.CurrentItem, DataRowView)("tarikh_frosh")), CStr(num(CType(grid.CurrentItem, DataRowView)("kod_hesabdar").ToString))) Then
                payam("امکان حذف برای شما تعریف نشده", "", 1)
                Exit Sub
            End If

            If sabt.ischecked Then
                payam_msgbox("فاکتور ثبت شده است . برای حذف بایستی ابتدا فاکتور را ثبت خارج نمائید و سپس حذف کنید.")
                Exit Sub
            End If


            Dim K As Integer = tak_Data("select isnull(sum(1),0) from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
            If K > 0 Then
                Dim str_tedad As String = tak_Data("select 'طی قبض شماره '+convert(char(10),shomareh_ghabz_daryaft ) +' تاریخ '+ tarikh_ghabz_daryaft +' دریافتی ثبت شده است . ابتدا دریافتی حذف شود . سپس اقدام به حذف یا اصلاح گردد.'  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
                payam_msgbox(str_tedad)
                shomareh_factor_daryaft = tak_Data("select shomareh_ghabz_daryaft  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
                tarikh_factor_daryaft = tak_Data("select tarikh_ghabz_daryaft  from daryaft where  bayegani='" & sal_mali & "' and tarikh='" & matn_sql(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & matn_sql(shomareh.Text) & "'")
                Exit Sub
            End If

            If msgbox_hazf("آيا مايليد این  فاکتور حذف شود", 4, "حذف کل فاکتور") = 6 Then
                Try
                    ' Convert.ToInt32 throws on a non-numeric number. The inner Catch reports
                    ' that, and no rows are deleted.
                    Dim str As String = "delete  frosh  where tarikh_frosh ='" & matn_sql(tarikh_persianDatePicker.text) & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) _
                    & "   and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    "
                    sqlExecute(str)

                    grid_update()

                Catch ex As Exception
                    payam_msgbox(ex.Message)
                End Try
                ' Runs after a confirmed delete whether or not it succeeded. It shows the next
                ' invoice after this date and number, or the last one if there is none.
                faktor_badi()
            End If
        Catch
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Dispatches clicks on toolbar images by their Name after clearing their visual effect.
    ''' image_exit empties Content, which removes the whole view.
    ''' </summary>
    Private Sub Image_MouseDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Try

            CType(e.Source, Image).Effect = Nothing

            If CType(e.Source, Image).Name.ToString = "image_exit" Then
                Me.Content = Nothing
                _Content = Nothing
                Exit Sub
            End If

            If CType(e.Source, Image).Name.ToString = "ghbli" Then faktor_ghabli()
            If CType(e.Source, Image).Name.ToString = "badi" Then faktor_badi()
            If CType(e.Source, Image).Name.ToString = "avalin_factor" Then avalin_faktor()
            If CType(e.Source, Image).Name.ToString = "akharin_factor" Then akharin_faktor()
            If CType(e.Source, Image).Name.ToString = "delete_factor" Then _delete_kol_factor()
        Catch
        End Try
    End Sub

#Region "chap"

    ''' <summary>
    ''' Print settings value 7 goes to the single-order path. Otherwise Class_chap prints from the
    ''' grid.
    ''' </summary>
    Private Sub chap_faktor()

        ' Marked as printed before any print attempt, and cleared again if printing fails.
        print_fish_shodeh = True

        Try

            If user_noe_chap_frosh = 7 Then
                print_faktor_tak_sefareshi()
                Exit Sub
            End If
            Dim chap_obj As New Class_chap
            ' Class_chap receives the grid itself, plus the daily sequence number shown in
            ' lab_shomareh_rozaneh.
            chap_obj.chapfaktorha(grid, strJPGFile, ersal_imail, CStr(lab_shomareh_rozaneh.Content))
        Catch ex As Exception
            print_fish_shodeh = False
            payam_msgbox(ex.Message)
        End Try
    End Sub
    Private Sub print_faktor_tak_sefareshi()

        payam_msgbox("در دست تهیه است 0 سفارش دهید ")

    End Sub

#End Region

#Region "fnamayesh factor"
    ''' <summary>
    ''' Common entry point that every navigation method ends in.
    ''' </summary>
    Private Sub combo_shomareh_SelectionChanged()
        namayesh_factor()
    End Sub
    ''' <summary>
    ''' Shows the invoice whose number and date were left in shomareh_factor_frosh and
    ''' tarikh_factor_frosh.
    ''' </summary>
    Private Sub faktor_moshakhas()
        shomareh.Text = shomareh_factor_frosh
        tarikh_persianDatePicker.text = tarikh_factor_frosh
        namayesh_factor()
    End Sub
    ''' <summary>
    ''' Previous invoice means the same date with a smaller number, or any earlier date, taking the
    ''' highest by date then number. From D/5, with D/3 and an earlier E/9 present, it gives D/3;
    ''' from D/3 it gives E/9.
    ''' </summary>
    Private Sub faktor_ghabli()
        Dim shomareh_com As String = shomareh.Text
        shomareh.Text = tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71   and ((tarikh_frosh ='" _
                                 & matn_sql(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor <'" & matn_sql(shomareh.Text) & "' ) or (tarikh_frosh <'" & matn_sql(tarikh_persianDatePicker.text) & "' )) order by tarikh_frosh desc ,frosh_shomareh_factor desc ")

        ' No earlier invoice exists, so it falls back to the first one.
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            avalin_faktor()
            Exit Sub
        End If

        ' shomareh.Text already holds the new number, so the saved shomareh_com is used to fetch
        ' the matching date with the same condition and order.
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71   and ((tarikh_frosh ='" _
                                                 & matn_sql(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor <'" & matn_sql(shomareh_com) & "' ) or (tarikh_frosh <'" & matn_sql(tarikh_persianDatePicker.text) & "' )) order by tarikh_frosh desc ,frosh_shomareh_factor desc ")

        combo_shomareh_SelectionChanged()
    End Sub
    ''' <summary>
    ''' Mirror of faktor_ghabli. It takes the same date with a larger number, or a later date, in
    ''' ascending order, and falls back to the last invoice.
    ''' </summary>
    Private Sub faktor_badi()
        Dim shomareh_com As String = shomareh.Text
        shomareh.Text = tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "' and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    and ((tarikh_frosh ='" _
                                & matn_sql(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor >'" & matn_sql(shomareh.Text) & "' ) or (tarikh_frosh >'" & matn_sql(tarikh_persianDatePicker.text) & "' )) order by tarikh_frosh,frosh_shomareh_factor  ")

        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            akharin_faktor()
            Exit Sub
        End If

        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    and ((tarikh_frosh ='" _
                                                 & matn_sql(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor >'" & matn_sql(shomareh_com) & "' ) or (tarikh_frosh >'" & matn_sql(tarikh_persianDatePicker.text) & "' )) order by tarikh_frosh,frosh_shomareh_factor  ")
        combo_shomareh_SelectionChanged()
    End Sub
    Private Sub avalin_faktor()
        ' Both queries share filter and order, so the number and date describe the same row. With
        ' no sales at all, number 1 and today's date are shown.
        shomareh.Text = tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    order by tarikh_frosh ,frosh_shomareh_factor ")
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    order by tarikh_frosh ,frosh_shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
    End Sub
    Private Sub akharin_faktor()
        ' Same pattern as avalin_faktor, with both orderings descending to reach the latest
        ' invoice.
        shomareh.Text = tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71     order by tarikh_frosh desc ,frosh_shomareh_factor desc  ")
        tarikh_persianDatePicker.text = tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    order by tarikh_frosh desc ,frosh_shomareh_factor desc  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
    End Sub

    ''' <summary>
    ''' Resets the controls for a new invoice, picks its date and next number, and computes its
    ''' daily sequence number.
    ''' </summary>
    Private Sub factorjadid()
        Try

            Dim brush As New Windows.Media.SolidColorBrush
            brush.Color = Colors.LightPink

            name_froshandeh.Content = "فروشنده : " & name_user

            daryaft_shod.IsChecked = False
            combo_pik.Text = ""
            mandeh_pardakht_nashodeh.Text = ""
            mandeh_jam.Text = ""
            combokalatext = ""
            combokalaEditValue = "0"
            print_fish_shodeh = False

            is_sharh_faktor = False

            label_sharh_frosh.Content = "شرح فروش"

            combo_daryaft.IsEnabled = True
            stac_daryaft.ToolTip = "نوع دریافت و دریافت کننده را مشخص بفرمائید"
            button_daryaft.Content = "دریافت شد"
            ' The default customer is the first ashkhas name containing that Persian word;
            ' otherwise the first combo entry is used.
            Dim ahkhasdaryaft As String = tak_Data("select top(1) name from ashkhas where name like  N'%متفرقه%' ")
            If Not ahkhasdaryaft = Nothing Then
                comboashkhas.Text = ahkhasdaryaft
            Else

                comboashkhas.SelectedIndex = 0
            End If

            If Not active_program Then
                payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
                ' Exit Sub leaves the whole method, so the store selection and daily numbering
                ' below are skipped too.
                Exit Sub
            End If

            stac_daryaft.IsEnabled = True

            labelmobile.Content = ""
            labeladdress.Content = ""
            old_name = ""

            If Not jadid_aval Then
                sqlExecute("exec dbo.ghimat_update " & sal_mali)
                jadid_aval = True
            End If

            checbox_eslah.IsChecked = False
            tarikh_shomareh_old = ""

            combo_not_chage = True
            combo_not_chage = False

            grid.ItemsSource = Nothing
            image_grid.Height = 485

            Dim max_ta As String = ""
            ' When kontrol_tarikh_salmali rejects today's date, the latest sale date in the year
            ' is used, or tarikh_roz_sal() if the year has no sales.
            If Not kontrol_tarikh_salmali(tarikh_roz) Then
                max_ta = tak_Data("select isnull(max(tarikh_frosh),'" & tarikh_roz_sal() & "') from frosh where bayegani='" & sal_mali & "'")
            Else
                max_ta = tarikh_roz_sal()
            End If

            tarikh_persianDatePicker.text = max_ta

            ' Highest number in the year, ignoring noe_frosh 7, 8 and 333, plus one; an empty year
            ' gives 0 + 1 = 1. This query does not filter noe_ashkhas.
            shomareh.Text = Convert.ToInt32(tak_Data(" select isnull(( select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  not noe_frosh in (7,8,333)   order by frosh_shomareh_factor desc ),0) ")) + 1

            sabt.ischecked = False
            If combo_noe_anbar.SelectedIndex < 0 Then
                combo_noe_anbar.SelectedIndex = 0
            End If
        Catch
        End Try

        combo_noe_anbar.SelectedValue = control_anbar
        combo_noe_anbar.Focus()

        Try
            ' Daily number = invoice number − smallest number on that date + 1. With a smallest of
            ' 40 and a new number of 43, it shows 4. A date with no invoices yet shows 1.
            Dim K1 As Integer = tak_Data("select isnull(( select top(1) min(frosh_shomareh_factor) FROM  frosh  where tarikh_frosh ='" & tarikh_persianDatePicker.text & "' and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71   ),'0')")
            If K1 = 0 Then
                lab_shomareh_rozaneh.Content = "1"
            Else
                lab_shomareh_rozaneh.Content = Convert.ToInt32(shomareh.Text) - K1 + 1
            End If
        Catch
        End Try

    End Sub


#End Region

    ''' <summary>
    ''' Toggles the quantity mask between three decimals and whole numbers, and resets the quantity
    ''' to 0.
    ''' </summary>
    Private Sub group_tedad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_tedad.MouseDown
        If tedad.Mask = "n3" Then

            tedad.Mask = "n0"
        Else
            tedad.Mask = "n3"

        End If
        tedad.Text = 0

    End Sub

#Region "namayesh_factor"
    ''' <summary>
    ''' Enter finds the first sale with the typed number in the year, with no date or type filter,
    ''' and shows it on that date. PageUp, PageDown, End and Home navigate.
    ''' </summary>
    Private Sub shomareh_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown

        If e.Key = Key.Enter And Not new_record Then
            tarikh_persianDatePicker.Focus()
        End If

        If e.Key = Key.Enter Then
            If Not new_record Then
                tarikh_persianDatePicker.Focus()
            End If

            Dim tarikh As String = tak_Data(" select top(1)  tarikh_frosh  from frosh  where  bayegani='" & sal_mali & "' and  frosh_shomareh_factor ='" & matn_sql(shomareh.Text) & "' ")
            ' True only for a non-empty date, so an unknown number leaves the screen unchanged.
            If tarikh > "" Then
                shomareh_factor_frosh = shomareh.Text
                tarikh_persianDatePicker.text = tarikh
                namayesh_factor()
                Exit Sub
            End If
        End If

        If e.Key = Key.Prior Then faktor_ghabli()
        If e.Key = Key.Next Then faktor_badi()
        If e.Key = Key.End Then akharin_faktor()
        If e.Key = Key.Home Then avalin_faktor()

    End Sub

    ''' <summary>
    ''' Computes the daily sequence number, sets taghir_sanad, and reloads the grid only when the
    ''' invoice key has changed.
    ''' </summary>
    Private Sub namayesh_factor()

        Try
            Dim K1 As Integer = tak_Data("select isnull(( select top(1) min(frosh_shomareh_factor) FROM  frosh  where tarikh_frosh ='" & matn_sql(tarikh_persianDatePicker.text) & "' and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71  ),'0')")
            If K1 = 0 Then
                lab_shomareh_rozaneh.Content = "1"
            Else
                lab_shomareh_rozaneh.Content = Convert.ToInt32(shomareh.Text) - K1 + 1
            End If
        Catch ex As Exception
        End Try
        taghir_sanad = True

        Try
            ' An empty number exits before the key is stored.
            If shomareh.Text = "" Then Exit Sub
            If tarikh_persianDatePicker.text + shomareh.Text = tarikh_shomareh_old Then
                Exit Sub
            End If
            grid_update()
        Catch
            msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh_persianDatePicker.text, "پیام سیستم", 1)
        End Try

        Try
            ' The key is stored even after a failed load, so showing the same invoice again will
            ' not retry until tarikh_shomareh_old is cleared.
            tarikh_shomareh_old = tarikh_persianDatePicker.text + shomareh.Text
            update_poz_ril()
        Catch
        End Try

        text_barcode.Focus()

    End Sub

#End Region


End Class
