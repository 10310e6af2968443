' Adds items to an invoice on a WPF sales screen and returns the panels and keyboard focus to the
' scan box. Several handlers show stackkol, hide stack_joze and focus text_barcode. Each small
' nested class holds a reference to the owning form and one clicked item, and its entekhab_kala
' adds that item as a line. Every add path runs in the same order: optionally start a new invoice,
' look up the name and price, choose a quantity, open ghimat_form when a price must be entered,
' compute arzesh, then call save_insert and update_poz_ril unless sabt is checked.
Imports DevExpress.Xpf.Printing
Imports DevExpress.Printing.Preview
Imports DevExpress.Xpf.Core.Native
Imports DevExpress.XtraPrinting
Imports DevExpress.Xpf.Editors

Partial Public Class frosh_restoran
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Works with groh_asli_item to decide whether the panel handlers switch to tab 12. They switch
    ''' only when this flag is True and groh_asli_item is False.
    ''' </summary>
    Dim groh_entekhbi_kol_item As Boolean
    Dim groh_asli_item As Boolean

    ''' <summary>
    ''' Shows the main panel, hides stack_joze and focuses text_barcode so the next scan or typed
    ''' quantity lands there. The next three handlers repeat exactly these steps.
    ''' </summary>
    Private Sub namayesh_stackkol()

        stackkol.Visibility = Windows.Visibility.Visible
        stack_joze.Visibility = Windows.Visibility.Collapsed


        ' VB's And evaluates both sides. Any flag combination other than False/True leaves the
        ' current tab as it is.
        If groh_asli_item = False And groh_entekhbi_kol_item = True Then
            entekhab_tab(12)
        End If

        text_barcode.Focus()

    End Sub

    Private Sub tozihat_SelectedIndexChanged()

        stackkol.Visibility = Windows.Visibility.Visible
        stack_joze.Visibility = Windows.Visibility.Collapsed

        If groh_asli_item = False And groh_entekhbi_kol_item = True Then
            entekhab_tab(12)
        End If

        text_barcode.Focus()

    End Sub

    Private Sub tahvildar_Enter()

        stackkol.Visibility = Windows.Visibility.Visible
        stack_joze.Visibility = Windows.Visibility.Collapsed


        If groh_asli_item = False And groh_entekhbi_kol_item = True Then
            entekhab_tab(12)
        End If

        text_barcode.Focus()

    End Sub

    Private Sub kharid_kon_Enter()

        stackkol.Visibility = Windows.Visibility.Visible
        stack_joze.Visibility = Windows.Visibility.Collapsed


        If groh_asli_item = False And groh_entekhbi_kol_item = True Then
            entekhab_tab(12)
        End If

        text_barcode.Focus()

    End Sub

    Private Sub torik_Click()

        fehrest_kala()

    End Sub

    ''' <summary>
    ''' The selection-change handler and the edit-value-change handler below both call
    ''' faktor_moshakhas.
    ''' </summary>
    Private Sub moshakhasat_ax_SelectedIndexChanged()

        faktor_moshakhas()

    End Sub

    Private Sub moshakhasat_ax_EditValueChanged()

        faktor_moshakhas()

    End Sub


    ''' <summary>
    ''' Holds one item button and its owning form. The button's Tag carries the item code used in
    ''' every query below.
    ''' </summary>
    Friend Class kala_btn_click
        Public dokmeh_kala As System.Windows.Controls.Button
        Public form As frosh_restoran

        Public Sub entekhab_kala()
            Try


                ' In delete mode a click removes the item from the current list (tab =
                ' list_shomareh) instead of adding it to the invoice, then exits.
                If form.chek_hazf_kala.IsChecked = True Then
                    Try
                        ' Doubling single quotes keeps the Tag text inside the quoted SQL literal.
                        tak_Data("delete  kala_fehrest where  tab='" & form.list_shomareh & "'  and kod_kala ='" & Replace(CStr(dokmeh_kala.Tag), "'", "''") & "' ")
                        form.payam("کالای " + tak_Data(" select top(1) name from kala where full_kod=N'" & Replace(CStr(dokmeh_kala.Tag), "'", "''") & "'") + " از این بخش حذف شد . در صورت اتمام حذف در بخش آیتم ها , تیک حذف کالا را بردارید   ", "", 1)
                        ' Clearing list_box_data_ok before calling fehrest_kala makes the list
                        ' rebuild without the deleted item.
                        form.list_box_data_ok = False
                        form.fehrest_kala()
                    Catch ex As Exception
                        payam_msgbox(ex.Message)
                    End Try
                    Exit Sub
                End If

                ' With no visible rows, daryaft_shod is cleared, so a click on an empty grid does
                ' not start another invoice.
                If form.grid.VisibleRowCount = 0 Then
                    form.daryaft_shod.IsChecked = False
                End If

                If form.daryaft_shod.IsChecked = True Then
                    form.factorjadid()
                End If

                Dim kod_kala = dokmeh_kala.Tag
                Dim kod_anbar = form.combo_noe_anbar.SelectedValue
                form.combokalatext = tak_Data(" select top(1) name from kala where full_kod=N'" & Replace(CStr(kod_kala), "'", "''") & "'")
                ' The price comes from the item code together with the customer selected in
                ' comboashkhas.
                Dim fi = fi_frosh_hankar_va_sayer(kod_kala, form.comboashkhas.value_combo)

                ' The quantity starts from tedad_entekhab. A positive number typed in text_barcode
                ' overrides it; for example "3" gives 3. Non-numeric text such as "abc" throws,
                ' and the catch restores tedad_entekhab.
                form.tedad.EditValue = form.tedad_entekhab
                Try
                    If form.text_barcode.Text > "" Then
                        If Convert.ToDouble(form.text_barcode.Text) > 0 Then
                            form.tedad.EditValue = Convert.ToDouble(form.text_barcode.Text)
                        End If
                    End If
                Catch ex As Exception
                    form.tedad.EditValue = form.tedad_entekhab
                End Try


                ' An empty quantity, a quantity of "1", or a value comparing at or below "0" is
                ' normalised to EditValue 1 with empty Text.
                If form.tedad.EditValue <= "0" Or form.tedad.Text = "" Or form.tedad.Text = "1" Then
                    form.tedad.Text = ""
                    form.tedad.EditValue = 1
                End If

                form.fi.EditValue = round_adad(fi)

                ' The price dialog opens when no price was found or when tedad_fi_active is set.
                If form.fi.EditValue = 0 Or form.tedad_fi_active Then
                    ' The fourth constructor argument is 1 only when a price exists and
                    ' tedad_fi_active is False; otherwise it is 0.
                    Dim haman_fi_dar_ghimat As Integer = 0

                    If form.fi.EditValue <> 0 Then
                        haman_fi_dar_ghimat = 1
                    End If

                    If form.tedad_fi_active = True Then
                        haman_fi_dar_ghimat = 0
                    End If

                    Dim frm = New ghimat_form(form.combokala_EditValue, form.tedad.EditValue, form.fi.EditValue, haman_fi_dar_ghimat)
                    ' A zero meghdar from the dialog abandons the add with nothing saved.
                    ' Otherwise the dialog's quantity and price replace the form values, and the
                    ' quantity is remembered in tedad_entekhab.
                    If frm.meghdar = 0 Then
                        Exit Sub
                    Else
                        form.tedad.EditValue = frm.meghdar
                        form.tedad_entekhab = form.tedad.EditValue
                        form.fi.EditValue = frm.fi
                    End If

                End If

                ' Line value is quantity times price; for example 3 × 2500 gives 7500.
                form.arzesh.Text = form.tedad.EditValue * form.fi.EditValue

                ' This check runs after the price dialog, so on a checked sabt the user may enter
                ' a price and still get only the message.
                If form.sabt.ischecked = True Then
                    payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                    Exit Sub
                End If

                ' The line is saved first, and update_poz_ril follows it.
                form.save_insert()
                form.update_poz_ril()
                form.text_barcode.Focus()


            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End Sub

    End Class


    ''' <summary>
    ''' Holds a label item and its form. The nested entekhab reaches the form through valed.
    ''' </summary>
    Friend Class label_kala_click
        Public label_kala As label_text
        Public form As frosh_restoran

        Friend Class entekhab
            Public label_kala As label_text
            Public valed As label_kala_click

            ''' <summary>
            ''' Differs from the button path in three ways: the price is set before the quantity, an
            ''' empty text_barcode resets tedad_entekhab to 1, and a failed number parse is ignored,
            ''' leaving tedad at tedad_entekhab.
            ''' </summary>
            Public Sub entekhab_kala()
                Try
                    If valed.form.daryaft_shod.IsChecked = True Then
                        valed.form.factorjadid()
                    End If

                    Dim kod_kala = label_kala.Tag
                    Dim kod_anbar = valed.form.combo_noe_anbar.SelectedValue
                    valed.form.combokalatext = tak_Data(" select top(1) name from kala where full_kod='" & Replace(CStr(kod_kala), "'", "''") & "'")
                    Dim fi = fi_frosh_hankar_va_sayer(kod_kala, valed.form.comboashkhas.value_combo)

                    valed.form.fi.EditValue = round_adad(fi)

                    valed.form.tedad.EditValue = valed.form.tedad_entekhab


                    Try
                        If valed.form.text_barcode.Text > "" Then
                            If Convert.ToDouble(valed.form.text_barcode.Text) > 0 Then
                                valed.form.tedad.EditValue = Convert.ToDouble(valed.form.text_barcode.Text)
                                valed.form.tedad_entekhab = valed.form.tedad.EditValue
                            End If
                        Else
                            valed.form.tedad_entekhab = 1
                            valed.form.tedad.EditValue = valed.form.tedad_entekhab
                        End If
                    Catch ex As Exception
                    End Try

                    ' When the looked-up name equals this fixed text, price and tedad_entekhab
                    ' become 0, which always sends the user to the price dialog below.
                    If valed.form.combokalatext = "سایر اقلام" Then
                        valed.form.fi.EditValue = 0
                        valed.form.tedad_entekhab = 0
                    End If


                    If valed.form.tedad.EditValue <= "0" Or valed.form.tedad.Text = "" Or valed.form.tedad.Text = "1" Then
                        valed.form.tedad.Text = ""
                        valed.form.tedad.EditValue = 1
                    End If

                    ' Besides a zero price or tedad_fi_active, the dialog also opens when the
                    ' remembered quantity is 0 or when the label's meghdar_ok is set.
                    If valed.form.tedad_entekhab = 0 Or valed.form.fi.EditValue = 0 Or label_kala.meghdar_ok Or valed.form.tedad_fi_active Then

                        Dim haman_fi_dar_ghimat As Integer = 0

                        If valed.form.fi.EditValue <> 0 Then
                            haman_fi_dar_ghimat = 1
                        End If

                        If valed.form.tedad_fi_active = True Then
                            haman_fi_dar_ghimat = 0
                        End If

                        Dim frm = New ghimat_form(valed.form.combokala_EditValue, valed.form.tedad.EditValue, valed.form.fi.EditValue, haman_fi_dar_ghimat)

                        If frm.meghdar = 0 Then
                            Exit Sub
                        Else
                            valed.form.tedad.EditValue = frm.meghdar
                            valed.form.tedad_entekhab = valed.form.tedad.EditValue
                            valed.form.fi.EditValue = frm.fi
                        End If
                    End If

                    valed.form.arzesh.Text = valed.form.tedad.EditValue * valed.form.fi.EditValue

                    If valed.form.sabt.ischecked = True Then
                        payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                        Exit Sub
                    End If

                    valed.form.save_insert()
                    valed.form.update_poz_ril()
                Catch ex As Exception
                    payam_msgbox(ex.Message)
                End Try
            End Sub

        End Class

    End Class

    ''' <summary>
    ''' Holds a restaurant item control whose kodkala and kodanbar give the item and warehouse
    ''' codes.
    ''' </summary>
    Friend Class kala_restoran_click
        Public kala As frosh_restoran_kala
        Public form As frosh_restoran

        Public Sub entekhab_kala()
            Try
                If form.daryaft_shod.IsChecked = True Then
                    form.factorjadid()
                End If

                Dim kod_kala = kala.kodkala
                Dim kod_anbar = kala.kodanbar
                ' Unlike the other two paths, this line builds the string with + and applies
                ' Replace directly to kodkala.
                form.combokalatext = tak_Data(" select top(1) name from kala where full_kod='" + Replace(kod_kala, "'", "''") + "'")
                Dim fi = fi_frosh_hankar_va_sayer(kod_kala, form.comboashkhas.value_combo)

                form.tedad.EditValue = form.tedad_entekhab
                Try
                    If form.text_barcode.Text > "" Then
                        If Convert.ToDouble(form.text_barcode.Text) > 0 Then
                            form.tedad.EditValue = Convert.ToDouble(form.text_barcode.Text)
                        End If
                    End If
                Catch ex As Exception
                    form.tedad.EditValue = form.tedad_entekhab
                End Try

                If form.tedad.EditValue <= "0" Or form.tedad.Text = "" Or form.tedad.Text = "1" Then
                    form.tedad.Text = ""
                    form.tedad.EditValue = 1
                End If

                form.fi.EditValue = round_adad(fi)

                If form.fi.EditValue = 0 Or form.tedad_fi_active Then
                    Dim haman_fi_dar_ghimat As Integer = 0

                    If form.fi.EditValue <> 0 Then
                        haman_fi_dar_ghimat = 1
                    End If

                    If form.tedad_fi_active = True Then
                        haman_fi_dar_ghimat = 0
                    End If


                    Dim frm = New ghimat_form(form.combokala_EditValue, form.tedad.EditValue, form.fi.EditValue, haman_fi_dar_ghimat)
                    If frm.meghdar = 0 Then
                        Exit Sub
                    Else
                        form.tedad.EditValue = frm.meghdar
                        form.tedad_entekhab = form.tedad.EditValue
                        form.fi.EditValue = frm.fi
                    End If

                End If


                form.arzesh.Text = form.tedad.EditValue * form.fi.EditValue

                If form.sabt.ischecked = True Then
                    payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                    Exit Sub
                End If

                form.save_insert()
                form.update_poz_ril()
                ' After saving, the item's mandeh_mojodi display is refreshed from
                ' darsad_frosh_rozaneh. It is called with the item code, warehouse code, sal_mali,
                ' the picker's date text and two zeros, each quoted string with single quotes
                ' doubled.
                kala.mandeh_mojodi.value_dravirix = tak_Data(" select dbo.darsad_frosh_rozaneh('" & Replace(kod_kala, "'", "''") & "','" & Replace(kod_anbar, "'", "''") & "','" & sal_mali & "','" & Replace(form.tarikh_persianDatePicker.text, "'", "''") & "',  0, 0)")
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Stores a row index so focus can return to that row later.
    ''' </summary>
    Friend Class grid_focus
        Public radif As Integer
        Public form As frosh_restoran

        ''' <summary>
        ''' grid_update runs before MoveFocusedRow, so the index radif is applied to the refreshed
        ''' rows. Keyboard focus then goes back to text_barcode.
        ''' </summary>
        Public Sub focus_radif()
            form.grid_update()
            form.view.MoveFocusedRow(radif)
            form.text_barcode.Focus()
        End Sub
    End Class

    ''' <summary>
    ''' Keeps a content object so the form can swap back to it.
    ''' </summary>
    Friend Class bazgasht_mohtava
        Public mohtava As Object
        Public form As frosh_restoran

        Public Sub bazgasht()

            ' Replacing Content puts the stored object back in place of whatever the form
            ' currently shows, and focus then returns to text_barcode.
            form.Content = mohtava
            form.text_barcode.Focus()
        End Sub

    End Class

    Partial Friend Class taghir_ril_data
        ''' <summary>
        ''' This part of the class has fields only. They bundle a row index, field name, ril_ghabli,
        ''' item code and name, a barcode, and references to an eslah_kharid_frosh form and this
        ''' sales form.
        ''' </summary>
        Public barcode As Object
        Public eslah_form As eslah_kharid_frosh
        Public field_name As String
        Public ril_ghabli As Object
        Public kod_kala As Object
        Public name_kala As Object
        Public radif As Integer
        Public form_frosh As frosh_restoran

    End Class


End Class
