Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Core

Partial Public Class form_kharid
    Inherits System.Windows.Controls.UserControl

#Region "grid cell changed"
    ''' <summary>
    ''' Handles every cell edit in the purchase grid. The description, sale-price, discount and
    ''' raygan columns are written to the database at once. Edits to any other column are only
    ''' recorded in shared fields here and saved later by save_chang, when the current row or column
    ''' changes. Calls to grid.SetCellValue inside this handler raise this event again, so the
    ''' _Changing and other_chang flags make that next call exit early.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged

        ' _Changing is set just before a programmatic SetCellValue or a pending edit. It lets
        ' exactly one following CellValueChanged pass through with no effect, and that call clears
        ' the flag.
        If _Changing = True Then
            _Changing = False
            Exit Sub
        End If
        ' Once the invoice's sabt box is checked, only sharh_kala_dar_in_kharid may be edited,
        ' unless _exit_form is set. Every other column shows the message and goes no further.
        If sabt.ischecked = True And e.Column.FieldName <> "sharh_kala_dar_in_kharid" And Not _exit_form Then
            Call module_payamha.payam_msgbox("این فاکتور ثبت شده است . در صورت تغییر بایستی فاکتور از ثبت خارج نمائید")
            Exit Sub
        End If
        ' From here until the On Error GoTo below, a failing conversion or cast does not stop the
        ' handler. Execution simply continues with the next statement.
        On Error Resume Next
        ' other_chang is set before the arzesh_kol and description cells are written by the
        ' discount and raygan branches, so their echoed events stop here.
        If other_chang = True Then
            other_chang = False
            Exit Sub
        End If

        ' Negative row handles are not data rows, so there is no id to update.
        If e.RowHandle < 0 Then Exit Sub
        row_chang = e.RowHandle
        ' _id is the key used in the WHERE clause of every update here and in save_chang.
        _id = CType(CType(e.Row, System.Data.DataRowView), System.Data.DataRowView)("id").ToString
        Dim str As String
        If e.Column.FieldName = "sharh_kala_dar_in_kharid" Then
            ' Single quotes are doubled so the text fits inside the N'...' literal.
            str = "update kharid set sharh_kala_dar_in_kharid = N'" & Replace(Convert.ToString(e.Value), "'", "''") & "' where id = " & _id
            takdata_execute_table.sqlExecute(str)
            Exit Sub
        End If
        If e.Column.FieldName = "pish_farz_1_frosh" Then
            ' The first three characters of kod_kala are compared as text with "999", so this
            ' branch runs for codes that sort below "999". It also runs only while the invoice is
            ' not checked as sabt.
            If Not sabt.ischecked And Left(CType(grid.CurrentItem, System.Data.DataRowView)("kod_kala"), 3) < "999" Then
                Dim anqimat As Double
                anqimat = CDbl(e.Value)
                ' Example: with fi_kharid 1200 and a new price of 1000, the user is asked to
                ' confirm. No question is asked when fi_kharid is 0 or noe_faaliat is 9.
                If grid.GetCellValue(e.RowHandle, "fi_kharid") > anqimat And grid.GetCellValue(e.RowHandle, "fi_kharid") > 0 And Module_dadeha.noe_faaliat <> 9 Then
                    Dim jav As Integer
                    jav = module_payamha.msgbox_hazf(" قیمت فروش کمتر از قیمت خرید است  . آیا مایلید کالا را به قیمت کمتر از خرید قیمت گذاری کنید  ؟ ", 4, "خطا در قیمت گذاری")
                    If jav <> MsgBoxResult.Yes Then
                        ' _Changing makes the event raised by restoring the old value exit at
                        ' once. An empty old value is restored as 0.
                        _Changing = True
                        Dim pish_farz_1_fi_kharid_str As String
                        pish_farz_1_fi_kharid_str = e.OldValue
                        If pish_farz_1_fi_kharid_str = "" Then pish_farz_1_fi_kharid_str = "0"
                        grid.SetCellValue(row_chang, e.Column.FieldName, System.Convert.ToDouble(pish_farz_1_fi_kharid_str.ToString))
                        grid.RefreshRow(row_chang)
                        Exit Sub
                    End If
                End If
                Dim str_kharid_detail, str_kala As String
                ' The new price is written to every kharid row of this kod_kala with bayegani
                ' equal to sal_mali, not only to this row. It is also written to kala.ril.
                str_kharid_detail = "update kharid set pish_farz_1_frosh = N'" & anqimat & "' where bayegani='" & sal_mali & "'  and  kod_kala='" & CType(grid.CurrentItem, System.Data.DataRowView)("kod_kala") & "'"
                takdata_execute_table.sqlExecute(str_kharid_detail)
                str_kala = "update kala set ril=N'" & anqimat & "' where full_kod = " & CType(grid.CurrentItem, System.Data.DataRowView)("kod_kala")
                takdata_execute_table.sqlExecute(str_kala)
                ' fikontrol becomes False only when the price is above 0 and below fi_kharid.
                ' Example: 1000 against 1200 gives False, and 0 gives True.
                If anqimat > 0 And anqimat < CType(grid.CurrentItem, System.Data.DataRowView)("fi_kharid") Then
                    _Changing = True
                    grid.SetCellValue(row_chang, "fikontrol", "False")
                Else
                    _Changing = True
                    grid.SetCellValue(row_chang, "fikontrol", "True")
                End If
            End If
            Exit Sub
        End If
        Dim str_total As String
        If e.Column.FieldName = "darsad_takhfif" Then
            If Not sabt.ischecked And Left(CType(grid.CurrentItem, System.Data.DataRowView)("kod_kala"), 3) < "999" Then
                Dim jam_ghabl_az_takhfif_double, jam_total As Double
                Dim takhfif_sharh As String
                jam_ghabl_az_takhfif_double = CType(grid.CurrentItem, System.Data.DataRowView)("jam_ghabl_az_takhfif")
                Dim takhfif_price As Double = CDbl(e.Value)

                ' Exactly 100 is refused. Values below 100 are a percentage, and values above 100
                ' are an amount.
                If takhfif_price = 100 Then
                    Call module_payamha.payam_msgbox("مبلغ بایستی زیر 100 (به عنوان درصد تخفیف) یا بالاتر از 100 ( به عنوان مبلغ تخفیف ) باشد")
                    Exit Sub
                End If
                If takhfif_price > 100 Then
                    ' An amount is turned into a percentage of jam_ghabl_az_takhfif. Example:
                    ' 25000 on 500000 becomes 5.
                    takhfif_price = takhfif_price / jam_ghabl_az_takhfif_double * 100
                End If
                Dim raygan_double As Double = CDbl(CType(grid.CurrentItem, System.Data.DataRowView)("raygan"))
                Dim tedad_double As Double = CDbl(CType(grid.CurrentItem, System.Data.DataRowView)("tedad"))
                ' First the raygan units are removed at the unit price jam/tedad, then the
                ' percentage is taken off the rest. Example: jam 1000, tedad 10, raygan 2, 5%
                ' gives 1000 - 200 = 800, then 800 - 40 = 760.
                jam_total = jam_ghabl_az_takhfif_double - ((jam_ghabl_az_takhfif_double / tedad_double) * raygan_double) - (((jam_ghabl_az_takhfif_double - ((jam_ghabl_az_takhfif_double / tedad_double) * raygan_double)) * (takhfif_price / 100)))
                other_chang = True
                grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", jam_total)
                takhfif_sharh = ""
                Dim takhfif_price_str As String
                takhfif_price_str = format_number_ril2(takhfif_price)
                If raygan_double <> 0 Then
                    takhfif_sharh = "(تلور " & raygan_double & " و تخفیف " & takhfif_price_str & "%)"
                Else
                    takhfif_sharh = " ( تخفیف " & takhfif_price_str & "%)"
                End If
                other_chang = True
                grid.SetCellValue(view.FocusedRowHandle, "sharh_kala_dar_in_kharid", takhfif_sharh)
                ' The stored darsad_takhfif is always the percentage, even when an amount was
                ' typed.
                str_total = "update kharid set darsad_takhfif = N'" & takhfif_price & "',arzesh_kol='" & jam_total & "',sharh_kala_dar_in_kharid='" & Replace(takhfif_sharh, "'", "''") & "' where id = " & _id
                takdata_execute_table.sqlExecute(str_total)
            End If
            Exit Sub
        End If

        If e.Column.FieldName = "raygan" Then
            ' The new raygan must be below tedad. It uses the same formula as the discount branch,
            ' with the stored darsad_takhfif.
            If CType(grid.CurrentItem, System.Data.DataRowView)("tedad") > e.Value And Left(CType(grid.CurrentItem, System.Data.DataRowView)("kod_kala"), 3) < "999" And Not sabt.ischecked Then
                Dim jam_ghabl_az_takhfif_double, darsad_takhfif_double, arzesh_kol_double As Double

                jam_ghabl_az_takhfif_double = CType(grid.CurrentItem, System.Data.DataRowView)("jam_ghabl_az_takhfif")
                darsad_takhfif_double = CType(grid.CurrentItem, System.Data.DataRowView)("darsad_takhfif")
                Dim tedad_double As Double = CDbl(CType(grid.CurrentItem, System.Data.DataRowView)("tedad"))
                arzesh_kol_double = jam_ghabl_az_takhfif_double - ((jam_ghabl_az_takhfif_double / tedad_double) * e.Value) - (((jam_ghabl_az_takhfif_double - ((jam_ghabl_az_takhfif_double / tedad_double) * e.Value)) * (darsad_takhfif_double / 100)))
                other_chang = True
                grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_kol_double)
                Dim takhfif_sharh As String
                takhfif_sharh = ""
                If darsad_takhfif_double <> 0 Then
                    takhfif_sharh = "(تلور " & e.Value & " و تخفیف " & Module1.format_number_ril2(darsad_takhfif_double) & "%)"
                Else
                    takhfif_sharh = " ( تلور " & e.Value & ")"
                End If
                other_chang = True
                grid.SetCellValue(view.FocusedRowHandle, "sharh_kala_dar_in_kharid", takhfif_sharh)
                Dim raygan_str As String
                ' The raygan value is stored in the kod_bed_bes_va_raygan column.
                raygan_str = "update kharid set kod_bed_bes_va_raygan = N'" & CDbl(e.Value) & "',arzesh_kol='" & arzesh_kol_double & "',sharh_kala_dar_in_kharid='" & Replace(takhfif_sharh, "'", "''") & "' where id = " & _id
                takdata_execute_table.sqlExecute(raygan_str)
            End If
            Exit Sub
        End If

        ' Any error from here jumps to inerror, which records the edit with an empty old value.
        On Error GoTo inerror
        Dim focused_ind As Integer
        focused_ind = view.FocusedRowHandle
        ' A pending edit is recorded only when the text really changed. It stays pending until
        ' focus moves, and is then saved or undone there.
        If Not DBNull.Value.Equals(e.OldValue) And Not DBNull.Value.Equals(e.Value) Then
            If e.OldValue.ToString <> e.Value.ToString Then
                _Changing = True
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
            End If
            Exit Sub
        End If
' This point is reached by an error or by falling through when either value is DBNull. A non-null
' new value is recorded against an old value of "".
inerror:
        If Not DBNull.Value.Equals(e.Value) Then
            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            row_chang = view.FocusedRowHandle
            col_chang_name = e.Column.FieldName
        Else

        End If
    End Sub
    ''' <summary>
    ''' A pending edit exists while old_value differs from new_value. Leaving the row undoes it when
    ''' checbox_eslah is unchecked and the focused handle is above 0; otherwise it is saved. Setting
    ''' old_value = new_value clears it either way.
    ''' </summary>
    Private Sub grid_CurrentItemChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        If old_value <> new_value Then
            If view.FocusedRowHandle > 0 And checbox_eslah.IsChecked.Value = False Then
                ' The event raised by this restore is skipped, because _Changing was set when the
                ' edit was recorded.
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
                Exit Sub
            End If
            Call save_chang()
            old_value = new_value
        End If
    End Sub
    ''' <summary>
    ''' This works the same as grid_CurrentItemChanged, so moving to another column also saves or
    ''' undoes the pending edit.
    ''' </summary>
    Private Sub grid_CurrentColumnChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If old_value <> new_value Then
            If view.FocusedRowHandle > 0 And checbox_eslah.IsChecked.Value = False Then
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
                Exit Sub
            End If
            Call save_chang()
            old_value = new_value
        End If
    End Sub
    ''' <summary>
    ''' Writes the pending edit to column col_chang_name of the kharid row _id. If the update
    ''' throws, the error is shown and the grid cell goes back to old_value.
    ''' </summary>
    Private Sub save_chang()
        Dim chang_str, con_str As String
        ' Values that are not exactly 10 characters long have "/" replaced by "."; for example
        ' "12/5" becomes "12.5". Values of exactly 10 characters keep their slashes.
        If Len(new_value) <> 10 Then
            chang_str = Replace(new_value, "/", ".")
        Else
            chang_str = new_value
        End If
        chang_str = Replace(chang_str, "'", "''")
        con_str = "update kharid set " & col_chang_name & "='" & chang_str & "' where id = " & _id
        Try
            takdata_execute_table.sqlExecute(con_str)
        Catch ex As Exception
            Call module_payamha.payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try
        grid.RefreshRow(row_chang)
    End Sub
#End Region
#Region " grid change row"
    ''' <summary>
    ''' Copies the fields of the selected grid row into the form's editor controls and into the
    ''' module-level values the form shares. Any exception stops the copying at the field that
    ''' failed.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        If Not Me.IsInitialized Then Exit Sub
        If (grid.VisibleRowCount = 0) Then
            Exit Sub
        End If
        ' factor_insert skips one selection change and then clears itself.
        If factor_insert Then
            factor_insert = False
            Exit Sub
        End If
        ' This flag is raised while the controls are being filled and lowered on both the success
        ' and the failure path.
        Grid_SelectedI_temChanged = True
        Try
            Dim newt As Integer = 0
            sabt.ischecked = CType(grid.CurrentItem, System.Data.DataRowView)("sabt_hesabdari")
            combo_noe_anbar.SelectedValue = CType(grid.CurrentItem, System.Data.DataRowView)("kod_anbar")
            fi.EditValue = CType(grid.CurrentItem, System.Data.DataRowView)("fi_kharid")
            comboashkhas.Text = CType(grid.CurrentItem, System.Data.DataRowView)("frosher_name")
            ' When noe_ashkhas is "1", the person's name is shown with a prefix, and that prefixed
            ' text is what goes into name_hesab_daftar.
            If CType(grid.CurrentItem, System.Data.DataRowView)("noe_ashkhas") = "1" Then
                comboashkhas.Text = " تنخواه : " & comboashkhas.Text
            End If
            name_hesab_daftar = comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo
            If CType(grid.CurrentItem, System.Data.DataRowView)("arzesh_roz_tala") > 0 Then
                newt = 1
            End If
            If CType(grid.CurrentItem, System.Data.DataRowView)("arzesh_roz_tala") = 0 And CType(grid.CurrentItem, System.Data.DataRowView)("tedad") > 0 Then
                newt = 2
            End If

            combokala.Text = CType(grid.CurrentItem, System.Data.DataRowView)("name").ToString
            shomareh.Text = CType(grid.CurrentItem, System.Data.DataRowView)("shomareh_factor").ToString
            tarikh_persianDatePicker.text = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh").ToString
            tedad.kod_kala = CType(grid.CurrentItem, System.Data.DataRowView)("kod_kala").ToString
            tedad.EditValue = CDbl(CType(grid.CurrentItem, System.Data.DataRowView)("tedad"))
            ' The second-unit quantity is read from the ojrat_ril column, and only when
            ' vahed_andazeh_giri_dovom is on.
            If vahed_andazeh_giri_dovom = True Then
                tedad_farei.kod_kala = tedad.kod_kala
                tedad_farei.EditValue = CDbl(CType(grid.CurrentItem, System.Data.DataRowView)("ojrat_ril"))
            End If
            arzesh.EditValue = CType(grid.CurrentItem, System.Data.DataRowView)("jam_ghabl_az_takhfif")
            shomareh_factor_kharid = shomareh.Text
            tarikh_factor_kharid = tarikh_persianDatePicker.text
            sabt.ischecked = CType(grid.CurrentItem, System.Data.DataRowView)("sabt_hesabdari")
            kod_anbar_kart_anbar = CType(grid.CurrentItem, System.Data.DataRowView)("kod_anbar").ToString()
            kod_kala_kod_kart_anbar = CType(grid.CurrentItem, System.Data.DataRowView)("kod_kala").ToString()
            tarikh_kart_anbar = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh").ToString()
            check_aval_doreh.IsChecked = CType(grid.CurrentItem, System.Data.DataRowView)("mojodi_aval_doreh")
            Dim noe_kharid, vazn As Object
            noe_kharid = CType(grid.CurrentItem, System.Data.DataRowView)("kod_noe_kharid")
            vazn = CType(grid.CurrentItem, System.Data.DataRowView)("vazn")
            ' kod_noe_kharid above 2 shows both images and becomes 3 when vazn > 0, otherwise 4.
            ' Values of 2 or less hide the images.
            If noe_kharid > 2 Then
                image_frosh.Visibility = Windows.Visibility.Visible
                image_porsant.Visibility = Windows.Visibility.Visible
                If vazn > 0 Then
                    noe_kharid = 3
                Else
                    noe_kharid = 4
                End If
            Else
                image_frosh.Visibility = Windows.Visibility.Collapsed
                image_porsant.Visibility = Windows.Visibility.Collapsed
            End If
            If noe_kharid = 4 Then
                Try
                    tab_index = 4
                    ' For type 4, fi shows the unit price jam_ghabl_az_takhfif / tedad. Example:
                    ' 900 / 3 gives 300. Errors here are ignored, so the rest of the row stays
                    ' loaded.
                    fi.Text = CType(grid.CurrentItem, System.Data.DataRowView)("jam_ghabl_az_takhfif") / CType(grid.CurrentItem, System.Data.DataRowView)("tedad")
                    arzesh.Text = CType(grid.CurrentItem, System.Data.DataRowView)("jam_ghabl_az_takhfif")
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception
            Grid_SelectedI_temChanged = False
        End Try
        Grid_SelectedI_temChanged = False
    End Sub
    Private Sub view_InitNewRow(sender As Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        ' The handle of a newly added row becomes row_chang, the row the edit handlers and
        ' save_chang refresh.
        row_chang = e.RowHandle
    End Sub
#End Region
End Class
