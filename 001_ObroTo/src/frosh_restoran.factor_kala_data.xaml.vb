' Handles follow-up actions of the restaurant sales form. Each action lives in a small data class
' that holds a reference back to the frosh_restoran instance and writes to its grid, its editors
' and the database. The actions are: a price edit on a grid row that can update the stored default
' price, a chosen invoice that gets loaded, a picked item that is priced and inserted as a line,
' and an invoice moved to a new date and number along with its receipts. SQL is built by
' concatenation, with text passed through sql_matn and numeric codes through sql_adad.
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Printing
Imports System.Management
Imports DevExpress.Xpf.Editors.Settings, DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Core
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Globalization

Partial Public Class frosh_restoran
    Inherits UserControl

    Public Delegate Sub exit_karbar_EventEventHandler()
    Public Delegate Sub payameventEventHandler()

    ''' <summary>
    ''' Doubles every single quote so the value stays one SQL string literal, e.g. O'Neil becomes
    ''' O''Neil; Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function sql_matn(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Formats with the invariant culture so the SQL always gets a dot decimal separator whatever
    ''' the locale; a non-numeric value makes Convert.ToDecimal throw.
    ''' </summary>
    Private Shared Function sql_adad(ByVal value As Object) As String
        Return Convert.ToDecimal(value, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    Partial Friend Class taghir_ril_data

        ''' <summary>
        ''' Applies a price typed in eslah_form to the field named by field_name: a discount goes
        ''' straight into the focused grid cell, while a sale price may also become the item's
        ''' stored default.
        ''' </summary>
        Public Sub taghir_ril()
            If field_name = "takhfif_ril" Then
                form_frosh.grid.SetCellValue(form_frosh.view.FocusedRowHandle, "takhfif_ril", eslah_form.ril.Text)
                form_frosh.text_barcode.Focus()
            Else
                If field_name = "fi_frosh" Then
                    ' Asks only when the typed price differs from the price before editing, and
                    ' writes only when msgbox_eslah returns 6.
                    If ril_ghabli.ToString() <> eslah_form.ril.Text Then
                        If module_payamha.msgbox_eslah(" آیا مایلید قیمت پیش فرض    " & name_kala & " به مبلغ " & eslah_form.ril.Text & "  تغییر داده شود ؟  ", 4, "تغییر قیمت پیش فرض") = 6 Then
                            Dim kod_adad As String = sql_adad(kod_kala)
                            ' sum(1) equals 1 only when exactly one kala_new_barcode row has this
                            ' code and barcode; then that barcode's own price changes, otherwise
                            ' the base price in kala and the default sale price in kharid do.
                            If takdata_execute_table.tak_Data("select sum(1) from kala_new_barcode  where full_kod = " & kod_adad & " and barcode ='" & sql_matn(barcode) & "'").ToString() = "1" Then
                                takdata_execute_table.sqlExecute("update kala_new_barcode set ril=N'" & sql_matn(eslah_form.ril.Text) & "' where full_kod = " & kod_adad & " and barcode ='" & sql_matn(barcode) & "'")
                            Else
                                takdata_execute_table.sqlExecute("update kala set ril=N'" & sql_matn(eslah_form.ril.Text) & "' where full_kod = " & kod_adad)
                                takdata_execute_table.sqlExecute("update kharid set pish_farz_1_frosh=N'" & sql_matn(eslah_form.ril.Text) & "' where kod_kala = " & kod_adad)
                            End If
                        End If
                    End If
                End If
                ' Runs whether or not the default price changed; radif puts focus back on the row
                ' that was being edited.
                form_frosh.grid_update()
                form_frosh.update_poz_ril()
                form_frosh.view.MoveFocusedRow(radif)
                form_frosh.text_barcode.Focus()
            End If
        End Sub
    End Class

    Friend Class entekhab_factor_data
        Public panjereh As Window
        Public form_frosh As frosh_restoran

        Public Sub New()

        End Sub

        Public Sub New(ByVal other As entekhab_factor_data)
            If (other IsNot Nothing) Then
                form_frosh = other.form_frosh
                panjereh = other.panjereh
            End If
        End Sub

        Friend Class factor_item_data
            Public shomareh As String
            Public tarikh As String
            Public parent_data As entekhab_factor_data

            ''' <summary>
            ''' parent_data is not copied here, so it must be set before factor_item_MouseDown runs.
            ''' </summary>
            Public Sub New(ByVal other As factor_item_data)
                If (other IsNot Nothing) Then
                    tarikh = other.tarikh
                    shomareh = other.shomareh
                End If
            End Sub

            Public Sub New()

            End Sub

            ''' <summary>
            ''' Stores the chosen number and date in Module_dadeha before closing the list and
            ''' calling faktor_moshakhas, so those shared values are in place when it runs.
            ''' </summary>
            Public Sub factor_item_MouseDown(ByVal s As Object, ByVal args As MouseButtonEventArgs)
                Module_dadeha.shomareh_factor_frosh = shomareh
                Module_dadeha.tarikh_factor_frosh = tarikh
                parent_data.panjereh.Close()
                parent_data.form_frosh.faktor_moshakhas()
                parent_data.form_frosh.text_barcode.Focus()
            End Sub
        End Class
    End Class

    Friend Class kala_jadid_data
        Public name_kala As String
        Public barcode As String
        Public tedad As Double
        Public form_frosh As frosh_restoran

        Public Sub New(ByVal other As kala_jadid_data)
            If (other IsNot Nothing) Then
                name_kala = other.name_kala
                barcode = other.barcode
                tedad = other.tedad
                form_frosh = other.form_frosh
            End If
        End Sub

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Opens kala_new for an undefined item with the current barcode text, then clears the
        ''' barcode box and old_string; a non-empty public_name_kala is copied into the item combo
        ''' text.
        ''' </summary>
        Public Sub tarif_kala()
            Dim form_kala As kala_new
            form_kala = New kala_new(" این کالا { " & name_kala & " } قبلا تعریف نشده است ", form_frosh.text_barcode.Text, "")
            form_frosh.text_barcode.Text = ""
            form_frosh.old_string = ""
            If Module_dadeha.public_name_kala > "" Then form_frosh.combokalatext = Module_dadeha.public_name_kala
            form_frosh.text_barcode.Focus()
        End Sub

        Friend Class kala_item_data
            Public label_kala As label_text
            Public parent_data As kala_jadid_data

            Public Sub New(ByVal other As kala_item_data)
                If (other IsNot Nothing) Then label_kala = other.label_kala
            End Sub

            Public Sub New()

            End Sub

            ''' <summary>
            ''' Adds the item whose code is in label_kala.Tag as a new line: looks up its name,
            ''' prices it for the customer in comboashkhas, works out the quantity, optionally asks
            ''' for quantity and price, then calls save_insert.
            ''' </summary>
            Public Sub entekhab_kala()
                Dim kod_kala As Object
                Dim fi_frosh As Double
                Dim halat As Integer
                Dim form_ghimat As ghimat_form
                Try
                    If parent_data.form_frosh.daryaft_shod.IsChecked Then parent_data.form_frosh.factorjadid()
                    kod_kala = label_kala.Tag
                    parent_data.form_frosh.combokalatext = takdata_execute_table.tak_Data(" select top(1) name from kala where full_kod='" & sql_matn(kod_kala) & "'")
                    fi_frosh = Module1.fi_frosh_barcode_jadid(CStr(kod_kala), parent_data.barcode, parent_data.form_frosh.comboashkhas.value_combo)
                    parent_data.tedad = 1
                    ' Quantity defaults to 1; a number left in the barcode box becomes the
                    ' quantity, so typing 3 and then picking the item adds 3.
                    If IsNumeric(parent_data.form_frosh.text_barcode.Text) And parent_data.form_frosh.text_barcode.Text > "" Then parent_data.tedad = CDbl(parent_data.form_frosh.text_barcode.Text)
                    parent_data.form_frosh.tedad.EditValue = parent_data.tedad
                    parent_data.form_frosh.fi.EditValue = Module1.round_adad(fi_frosh)
                    ' For the item named سایر اقلام, price and quantity are zeroed, which forces
                    ' the price dialog below.
                    If parent_data.form_frosh.combokalatext = "سایر اقلام" Then
                        parent_data.form_frosh.fi.EditValue = 0
                        parent_data.tedad = 0
                    End If
                    ' ghimat_form opens when there is no price, when the label asks for an amount,
                    ' or when tedad_fi_active is set.
                    If parent_data.form_frosh.fi.EditValue = 0 Or label_kala.meghdar_ok Or parent_data.form_frosh.tedad_fi_active Then
                        halat = 0
                        ' halat is 1 only when a price exists and tedad_fi_active is off; e.g.
                        ' price 12000 on a meghdar_ok label gives 1, and price 0 gives 0.
                        If parent_data.form_frosh.fi.EditValue <> 0 Then halat = 1
                        If parent_data.form_frosh.tedad_fi_active Then halat = 0
                        form_ghimat = New ghimat_form(parent_data.form_frosh.combokala_EditValue(), CDbl(parent_data.form_frosh.tedad.EditValue), CDbl(parent_data.form_frosh.fi.EditValue), halat)
                        ' A quantity of 0 from the dialog ends the method without adding a line.
                        If form_ghimat.meghdar = 0 Then
                            Return
                        End If
                        parent_data.form_frosh.tedad.EditValue = form_ghimat.meghdar
                        parent_data.tedad = CDbl(parent_data.form_frosh.tedad.EditValue)
                        parent_data.form_frosh.fi.EditValue = form_ghimat.fi
                    End If
                    ' Line value is quantity times price, e.g. 3 × 12000 = 36000.
                    parent_data.form_frosh.arzesh.Text = parent_data.form_frosh.tedad.EditValue * parent_data.form_frosh.fi.EditValue
                    ' This check runs after the editors are filled, so a registered invoice still
                    ' shows the values but gets no new line.
                    If parent_data.form_frosh.sabt.ischecked Then
                        module_payamha.payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                        Return
                    End If
                    parent_data.form_frosh.save_insert()
                    parent_data.form_frosh.update_poz_ril()
                Catch ex As Exception
                    module_payamha.payam_msgbox(ex.Message)
                End Try
            End Sub
        End Class
    End Class

    Friend Class tarikh_shomareh_data
        Public shomareh_old As Object
        Public tarikh_old As Object
        Public form_tagheer As shomareh_tarikh_chang
        Public form_frosh As frosh_restoran

        Public Sub New()

        End Sub

        Public Sub New(ByVal other As tarikh_shomareh_data)
            If (other IsNot Nothing) Then
                form_frosh = other.form_frosh
                tarikh_old = other.tarikh_old
                form_tagheer = other.form_tagheer
                shomareh_old = other.shomareh_old
            End If
        End Sub

        ''' <summary>
        ''' Moves the current invoice, within the fiscal year in sal_mali, to the date and number
        ''' entered in form_tagheer, and carries its receipt rows along.
        ''' </summary>
        Public Sub taghir_tarikh_shomareh()
            Dim shomareh_jadid As Integer
            Dim sql, tarikh_jadid As String
            If tarikh_old = form_tagheer.tarikh And shomareh_old = form_tagheer.shomareh Then Exit Sub

            shomareh_jadid = form_tagheer.shomareh
            tarikh_jadid = form_tagheer.tarikh
            ' Sales of kinds 7, 8 and 333 and persons of kind 71 are excluded here and in the
            ' update below, so only the remaining rows count as a clash and only they move.
            If takdata_execute_table.tak_Data("select count(id) from frosh  where bayegani ='" & Module_dadeha.sal_mali & "'  and  tarikh_frosh='" & sql_matn(tarikh_jadid) & "' and frosh_shomareh_factor= '" & shomareh_jadid & "'  and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    ") > "0" Then
                ' A clash asks whether to merge with the existing invoice; any answer other than 6
                ' stops before anything is written.
                If module_payamha.msgbox_hazf("با این شماره و تاریخ قبلا فاکتور صادر شده و ثبت شده است . آیا مایلید این فاکتور هم به فاکتور قبلی اضافه شود؟", 4, "کنترل فاکتورها") <> 6 Then
                    Exit Sub
                End If
            End If
            form_frosh.shomareh.Text = shomareh_jadid
            form_frosh.tarikh_persianDatePicker.text = tarikh_jadid
            ' Deletes the invoice's noe 2 and 88 auto entries under its old and its new date and
            ' number, since rows under both change.
            takdata_execute_table.sqlExecute("delete hesab_asnad_auto where  bayegani='" & Module_dadeha.sal_mali & "' and   ((tarikh_factor='" & sql_matn(tarikh_old) & "' and shomareh_factor=" & Convert.ToInt32(shomareh_old) & ") or (tarikh_factor='" & sql_matn(form_frosh.tarikh_persianDatePicker.text) & "' and shomareh_factor=" & shomareh_jadid & "))  and (noe IN (2, 88)) ")
            sql = "update frosh set tarikh_frosh='" & sql_matn(tarikh_jadid) & "',frosh_shomareh_factor= '" & shomareh_jadid & "'  where  bayegani ='" & Module_dadeha.sal_mali & "' and tarikh_frosh='" & sql_matn(tarikh_old) & "' and frosh_shomareh_factor= '" & sql_matn(shomareh_old) & "'    and  not noe_frosh in(7,8,333) and not isnull(noe_ashkhas,0) =71    "
            Try
                ' tak_Data, unlike sqlExecute, throws when the update fails.
                takdata_execute_table.tak_Data(sql)
            Catch ex As Exception
                ' On failure the number and date boxes go back to the old values, and the receipt
                ' rows are left untouched.
                module_payamha.payam_msgbox(ex.Message)
                form_frosh.shomareh.Text = shomareh_old
                form_frosh.tarikh_persianDatePicker.text = tarikh_old
                Exit Sub
            End Try
            ' Receipts under the old number and date move to the new ones with sabt=0, and their
            ' description has the old date and old sale number replaced.
            takdata_execute_table.sqlExecute(" update  daryaft set sabt=0,shomareh_frosh ='" & shomareh_jadid & "',tarikh='" & sql_matn(tarikh_jadid) & "',sharh =REPLACE(REPLACE(sharh,'" & sql_matn(tarikh_old) & "','" & sql_matn(tarikh_jadid) & "'),N'فروش " & sql_matn(shomareh_old) & "'," & "N'فروش " & shomareh_jadid & "')  where bayegani ='" & Module_dadeha.sal_mali & "' and shomareh_frosh='" & sql_matn(shomareh_old) & "' and tarikh='" & sql_matn(tarikh_old) & "'")
            ' Kind 3 auto entries pointing at the moved receipts are found by the new number and
            ' date, so this must run after the receipt update.
            takdata_execute_table.sqlExecute("delete hesab_asnad_auto  where  bayegani ='" & Module_dadeha.sal_mali & "'  and noe=3 and id_other in (select id from daryaft where bayegani ='" & Module_dadeha.sal_mali & "' and shomareh_frosh ='" & shomareh_jadid & "' and tarikh='" & sql_matn(tarikh_jadid) & "')")
            form_frosh.tarikh_shomareh_old = ""
            module_payamha.msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
            form_frosh.namayesh_factor()
            form_frosh.text_barcode.Focus()
        End Sub
    End Class
End Class
