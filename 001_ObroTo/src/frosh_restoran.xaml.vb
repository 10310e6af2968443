Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid

Partial Public Class frosh_restoran
    Inherits System.Windows.Controls.UserControl

#Region " El "
    Private afzodani As Boolean
    Private old_name As String

    Private Grid_SelectedI_temChanged As Boolean
    Private taghir_sanad As Boolean

    Dim insert_rec As Boolean, factor_insert As Boolean, fi_change As Boolean
    Private combokalatext As String


    ''' <summary>
    ''' Routes a double-click by the name of the clicked column. Read-only columns only show a
    ''' message. fild_mojodi opens a stock dialog, and fild_name_kala offers the product card. Any
    ''' other column except "name" opens the field editor. Exceptions are swallowed, and every exit
    ''' leaves focus on text_barcode.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Try

            fi_change = False
            If grid.CurrentColumn.Name = "ezafeh_kasr" Then
                text_barcode.Focus()
                Exit Sub
            ElseIf grid.CurrentColumn.Name = "fild_ghimat_ghabl_takhfif" _
            Or grid.CurrentColumn.Name = "fild_sharh_kala_dar_in_kharid" _
            Or grid.CurrentColumn.Name = "ezafeh_kasr" _
            Or grid.CurrentColumn.Name = "" Then

                payam_msgbox("این ستون قابل تغییر نمی باشد")
                text_barcode.Focus()
                Exit Sub
            ElseIf grid.CurrentColumn.Name = "fild_mojodi" Then
                ' The dialog gets the row's product and warehouse codes. Its okEvent is routed to
                ' avaldoreh_ezafat_kosorat_onOKEvent, which receives the result.
                Dim avald As New avaldoreh_ezafat_kosorat
                AddHandler avald.okEvent, AddressOf avaldoreh_ezafat_kosorat_onOKEvent
                avald.kodkala = grid.CurrentItem("kod_kala")
                avald.kodanbar = grid.CurrentItem("kod_anbar").ToString
                Exit Sub
            Else
                ' daryaft_shod is cleared before both the product-card path and the edit path run.
                daryaft_shod.IsChecked = False
                Try
                    If grid.CurrentColumn.Name = "fild_name_kala" Then
                        ' The card is shown only when msgbox_eslah returns 6. The shared
                        ' kod_kala_kod_kart_anbar and kod_anbar_kart_anbar are filled from the row
                        ' before form_kart_anbar_riz is created.
                        If msgbox_eslah(" آیا مایلید کارت کالا نمایش داده شود ؟  ", 4, "نمایش کارت کالا") = 6 Then


                            Dim wait_form As New WaitWind
                            kod_kala_kod_kart_anbar = grid.CurrentItem("kod_kala")
                            kod_anbar_kart_anbar = grid.CurrentItem("kod_anbar").ToString
                            Dim form11 As New form_kart_anbar_riz
                            ' If the access check refuses the form, the method returns without
                            ' replacing the content, but the shared codes have already been
                            ' overwritten.
                            If dasrasi_user.dasrasi_user_form_loaded(form11.Uid) = False Then Exit Sub
                            ' This control's content is swapped for the card, and the card's exit
                            ' image is wired to imageexitcart.
                            AddHandler form11.image_exit.MouseDown, AddressOf imageexitcart
                            Me.Content = form11
                        End If
                        Exit Sub
                    Else
                        If grid.CurrentColumn.FieldName <> "name" Then
                            ' A posted invoice cannot be edited; the user must first unpost it
                            ' through the sabt checkbox.
                            If sabt.ischecked Then
                                payam_msgbox("برای اصلاح بایستی فاکتور را از ثبت خارج نماپید ")
                                Exit Sub
                            End If
                            ' Permission depends on the row's sale date and kod_hesabdar. A
                            ' refusal also unchecks checbox_eslah.
                            If dasrasi_user.dasrasi_sabt_eslah(Uid, grid.CurrentItem("tarikh_frosh"), grid.CurrentItem("kod_hesabdar")) = False Then
                                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                                checbox_eslah.IsChecked = False
                                text_barcode.Focus()
                                Exit Sub
                            End If
                            ' The field name, current cell value, id and product name go to the
                            ' editor. The barcode, product code and focused row handle are kept in
                            ' fields outside this method before the editor opens.
                            Dim az_name As String, be_name As Object, id As Object, prom2 As Object

                            az_name = grid.CurrentColumn.FieldName
                            be_name = grid.CurrentCellValue
                            id = grid.CurrentItem("id")
                            prom2 = grid.CurrentItem("kala_name")
                            old_value2 = grid.CurrentItem("barcode")
                            kod_kala_kart = grid.CurrentItem("kod_kala")
                            satr2 = view.FocusedRowHandle
                            ' Results come back through eslah_kharid_frosh_onOKEvent.
                            Dim eslah_form As New eslah_kharid_frosh(prom2, az_name, grid.CurrentColumn.Header, be_name, 4, id, 0)
                            AddHandler eslah_form.okEvent, AddressOf eslah_kharid_frosh_onOKEvent
                            Exit Sub
                        End If
                    End If


                Catch ex As Exception
                    text_barcode.Focus()
                End Try
            End If
        Catch ex As Exception

        End Try
        text_barcode.Focus()
    End Sub
    ''' <summary>
    ''' Copies the newly selected row into the header editors and into shared variables used by the
    ''' card and invoice code.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs)
        Dim ty As Integer
        ' An empty grid leaves the editors untouched.
        If grid.VisibleRowCount = 0 Then Exit Sub

        ' factor_insert and insert_rec are one-shot flags: each swallows exactly one selection
        ' change and then clears itself. factor_insert is tested first, so when both are set, one
        ' event clears only factor_insert.
        If factor_insert Then
            factor_insert = False
            Exit Sub
        End If
        If insert_rec Then
            insert_rec = False
            Exit Sub

        Else

            taghir_sanad = False
            ' This flag stays True only while the editors are being filled. It is reset on both
            ' the normal path and the error path.
            Grid_SelectedI_temChanged = True
            Dim noe_ As Object
            Try
                ty = 0
                combo_noe_anbar.SelectedValue = grid.CurrentItem("kod_anbar")


                ' The value is compared as text against "True", so a null or any other value
                ' leaves the invoice shown as unposted.
                sabt.ischecked = grid.CurrentItem("sabt_hesabdari").ToString = "True"


                fi.EditValue = grid.CurrentItem("fi_frosh")
                name_froshandeh.Content = "فروشنده : " & grid.CurrentItem("hesaber_name")
                ' The buyer combo is reassigned only when the name differs from the previous row.
                ' This keeps name_hesab_daftar and kode_hesab_daftar in step with the combo
                ' without reloading it for every row of the same buyer.
                If old_name <> grid.CurrentItem("kharidar_name").ToString Then
                    comboashkhas.Text = grid.CurrentItem("kharidar_name").ToString
                    name_hesab_daftar = comboashkhas.Text
                    kode_hesab_daftar = comboashkhas.value_combo
                End If
                old_name = comboashkhas.Text
                Try
                    ' If the warehouse name cannot be applied, the combo falls back to its first
                    ' entry.
                    combo_noe_anbar.Text = grid.CurrentItem("anbar_name")
                Catch ex As Exception
                    combo_noe_anbar.SelectedIndex = 0
                End Try

                combo_pik.SelectedItem = grid.CurrentItem("sharh_kala_dar_in_kharid").ToString
                ty = 2
                combokalatext = grid.CurrentItem("kala_name").ToString

                shomareh.Text = grid.CurrentItem("frosh_shomareh_factor").ToString
                tarikh_persianDatePicker.text = grid.CurrentItem("tarikh_frosh").ToString

                tedad.Text = grid.CurrentItem("tedad").ToString
                arzesh.EditValue = grid.CurrentItem("jam_ghabl_az_takhfif")
                ' These shared card and invoice values are refreshed from the same row on every
                ' selection change.
                kod_anbar_kart_anbar = grid.CurrentItem("kod_anbar").ToString
                kod_kala_kod_kart_anbar = grid.CurrentItem("kod_kala").ToString
                tarikh_kart_anbar = grid.CurrentItem("tarikh_frosh").ToString
                shomareh_factor_frosh = shomareh.Text
                tarikh_factor_frosh = tarikh_persianDatePicker.text

                ' Sale type 9 is mapped to 3. When noe_hesabdari is 1, the result becomes 4
                ' whatever the row holds. For example, noe_frosh 9 with noe_hesabdari 0 gives 3.
                noe_ = grid.CurrentItem("noe_frosh")
                If noe_ = 9 Then
                    noe_ = 3
                End If
                If noe_hesabdari = 1 Then noe_ = 4

            Catch ex As Exception
                Grid_SelectedI_temChanged = False
            End Try
            Grid_SelectedI_temChanged = False




        End If
    End Sub
    ''' <summary>
    ''' While the invoice is posted, editing and darsad_amani are disabled and daryaft_shod is
    ''' forced on. Unposting re-enables the editors but leaves daryaft_shod as it is.
    ''' </summary>
    Private Sub sabt_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        checbox_eslah.IsEnabled = Not sabt.ischecked
        darsad_amani.IsEnabled = Not sabt.ischecked
        If sabt.ischecked Then daryaft_shod.IsChecked = True

    End Sub
    ''' <summary>
    ''' The checkbox has already toggled when this runs. Every refusal flips it back so it matches
    ''' the stored state. The checks run in this order: permission, past-day rule, header validity,
    ''' confirmation. Only then does posting or unposting happen.
    ''' </summary>
    Private Sub sabt_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Try
            ' If the current row cannot be read, the toggle is reverted silently.
            If dasrasi_user.dasrasi_sabt_eslah(Uid, grid.CurrentItem("tarikh_frosh").ToString(), grid.CurrentItem("kod_anbardar").ToString) = False Then
                payam("امکان برگشت ثبت برای شما تعریف نشده", "", 1)
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If
        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub

        End Try
        If chek_eslah_delete(tarikh_persianDatePicker.text) = False Then
            payam_msgbox("امکان برگشت ثبت برای روزهای قبل برای شما تعریف نشده")
            sabt.ischecked = Not sabt.ischecked

            Exit Sub
        End If
        ' Dates are compared as strings, which orders correctly for zero-padded year/month/day
        ' text; for example, "1402/05/01" is greater than "1300/01/01". A missing invoice number
        ' or an empty grid also reverts the toggle.
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then
            sabt.ischecked = Not sabt.ischecked

            Exit Sub
        End If
        Dim mes As String
        If sabt.ischecked = False Then
            mes = "آيا مايليد این فاکتور از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
        Else
            mes = "آيا مايليد این فاکتور ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If
        If Not msgbox_hazf(mes, 4, "پیام سیستم") = 6 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If
        ' When posting, the optional afzodani step runs first. sabt_faktor then stores the flag,
        ' and the grid is reloaded.
        If sabt.ischecked = True Then
            If afzodani Then save_insert_afzayesh_kahesh_auto()
            sabt_faktor()

            grid_update()
            text_barcode.Focus()
        Else
            If sabt.ischecked = False Then
                Try
                    Dim s As String
                    ' When unposting, the automatic documents for this fiscal year, date and
                    ' invoice number are deleted first, and then the update clears sabt_hesabdari.
                    ' A non-numeric invoice number throws inside Convert.ToInt32, and the catch
                    ' reverts the checkbox.
                    s = "update  frosh  set sabt_hesabdari ='" & sabt.ischecked & "' where tarikh_frosh ='" & tarikh_persianDatePicker.text.Replace("'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    "
                    sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "' and   tarikh_factor ='" & tarikh_persianDatePicker.text.Replace("'", "''") & "'  and shomareh_factor=" & Convert.ToInt32(shomareh.Text) & "  and (noe IN (2, 88)) ")
                    sqlExecute(s)
                Catch ex As Exception
                    sabt.ischecked = Not sabt.ischecked
                    payam(ex.Message, "پیام 17 سیستم", 0)
                    Exit Sub
                End Try
            End If
            grid_update()
            text_barcode.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Writes the checkbox state as the text "True" or "False" into sabt_hesabdari for every
    ''' matching row of the invoice with this date and number. Rows with the excluded sale types and
    ''' person type are left alone. Errors are shown rather than rethrown, so sabt_Click still
    ''' reloads the grid afterward.
    ''' </summary>
    Public Sub sabt_faktor()
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then Exit Sub
        Try
            Dim s As String
            s = "update  frosh  set sabt_hesabdari ='" & sabt.ischecked & "' where tarikh_frosh ='" & tarikh_persianDatePicker.text.Replace("'", "''") & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    "
            sqlExecute(s)
            ' The confirmation appears only when msgbox_sabt is set.
            If msgbox_sabt Then payam_msgbox("فاکتور ثبت شد")
        Catch ex As Exception
            payam(ex.Message, "پیام 17 سیستم", 0)
        End Try
    End Sub
#End Region

End Class
