' When the grid's current row changes, this handler copies that row into the form's editors. The
' row's noe_daryaft code selects both the tab and the shared _index_noe_daryaft field, which
' drives the radio pair. The text between braces in sharh fills sharh_babat. Only the editors of
' the tab recorded in _index_tabcontrol1 are then filled, a field this handler reads but never
' sets.
Partial Public Class daryaft_form
    Inherits System.Windows.Controls.UserControl

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        ' Selection events can arrive before the control finishes initializing, so they are
        ' ignored until then.
        If Not IsInitialized Then Exit Sub
        Try
            noe_poup1.kod_select = CType(CType(grid.CurrentItem, DataRowView)("noe_ashkhas").ToString, Integer)
            sabt.ischecked = CType(grid.CurrentItem, DataRowView)("sabt")
            tarikh_persianDatePicker.text = CType(grid.CurrentItem, DataRowView)("tarikh_ghabz_daryaft").ToString
            Dim g = CType(grid.CurrentItem, DataRowView)("noe_daryaft")
            ' Codes 1/4, 2/5 and 3/6 share tabs 0, 1 and 2; anything above 100 goes to tab 3.
            ' Other codes leave the tab as it was.
            If g = 1 Or g = 4 Then tabcontrol1.SelectedIndex = 0
            If g = 2 Or g = 5 Then tabcontrol1.SelectedIndex = 1
            If g = 3 Or g = 6 Then tabcontrol1.SelectedIndex = 2
            If g > 100 Then tabcontrol1.SelectedIndex = 3


            ' Codes 1–3 and 101–199 mean 1 (factor); codes 4–6 and 201 upward mean 2 (talab). For
            ' example, 205 gives tab 3 with talab checked. Exactly 200, or any other code, keeps
            ' the previous value.
            If g = 1 Or g = 2 Or g = 3 Then _index_noe_daryaft = 1
            If g > 100 And g < 200 Then _index_noe_daryaft = 1
            If g = 4 Or g = 5 Or g = 6 Then _index_noe_daryaft = 2
            If g > 200 Then _index_noe_daryaft = 2

            Select Case _index_noe_daryaft
                Case 1
                    radio_factor.IsChecked = True
                    radio_talab.IsChecked = False
                Case 2
                    radio_factor.IsChecked = False
                    radio_talab.IsChecked = True
            End Select

            Dim sharh_f As String

            sharh_f = CType(grid.CurrentItem, DataRowView)("sharh")
            Dim a As Integer
            Dim b As Integer

            Try
                ' InStr is 1-based and returns 0 when nothing is found. For "x {rent} y", a=3 and
                ' b=8, so Mid(s,4,4) gives "rent". With no braces the length is -1, Mid throws,
                ' and the field is cleared.
                a = InStr(sharh_f, "{", vbBinaryCompare)
                b = InStr(sharh_f, "}", vbBinaryCompare)

                sharh_babat.Text = Mid(sharh_f, a + 1, b - (a + 1))
            Catch ex As Exception
                sharh_babat.Text = ""
            End Try

            If _index_tabcontrol1 = 0 Then
                tarikh_naghdi.text = CType(grid.CurrentItem, DataRowView)("tarikh_ghabz_daryaft")
                ' A positive adjustment is shown as ril_ezafeh. A negative one is shown as a
                ' positive ril_takhfif, so -500 gives ril_takhfif 500 and ril_ezafeh 0.
                Dim m As Double = Convert.ToDouble(CType(grid.CurrentItem, DataRowView)("ril_taffikh_ezafeh_kasri"))
                If m = 0 Then
                    ril_ezafeh.Text = 0
                    ril_takhfif.Text = 0
                End If
                If m > 0 Then
                    ril_ezafeh.Text = m.ToString
                    ril_takhfif.Text = 0
                End If
                If m < 0 Then
                    ril_takhfif.Text = -CDbl(m.ToString)
                    ril_ezafeh.Text = 0
                End If
                ril_naghdi.EditValue = Convert.ToDouble(CType(grid.CurrentItem, DataRowView)("ril_daryafti")).ToString
                ril_khales.Text = Convert.ToDouble(CType(grid.CurrentItem, DataRowView)("ril")).ToString
                ' This replaces the date set at the start of the block, so the editor ends up
                ' showing tarikh_chek.
                tarikh_naghdi.text = CType(grid.CurrentItem, DataRowView)("tarikh_chek")
            End If

            If _index_tabcontrol1 = 1 Then
                tarikh_varizi.text = CType(grid.CurrentItem, DataRowView)("tarikh_ghabz_daryaft")
                combo_bankha.SelectedValue = CType(grid.CurrentItem, DataRowView)("kod_daryaf_konandeh")
                ' Takes the display text of the bank that kod_daryaf_konandeh selected, so the
                ' selection must come first.
                name_hesab_daftar = combo_bankha.Text
                ril_varizi.EditValue = (Convert.ToDouble(CType(grid.CurrentItem, DataRowView)("ril_daryafti")))
                tarikh_varizi.text = CType(grid.CurrentItem, DataRowView)("tarikh_chek")
            End If

            If _index_tabcontrol1 = 2 Then
                tarikhchek.text = CType(grid.CurrentItem, DataRowView)("tarikh_ghabz_daryaft")
                sh_chek.Text = CType(grid.CurrentItem, DataRowView)("shomareh_chek")
                sh_jari_chek.Text = CType(grid.CurrentItem, DataRowView)("shomareh_jari")
                name_bank_chek.Text = CType(grid.CurrentItem, DataRowView)("bank_name")
                ril_chek.EditValue = Convert.ToDouble(CType(grid.CurrentItem, DataRowView)("ril_daryafti"))
                tarikhchek.text = CType(grid.CurrentItem, DataRowView)("tarikh_chek")
            End If

            If _index_tabcontrol1 = 3 Then
                tarikhchek.text = CType(grid.CurrentItem, DataRowView)("tarikh_ghabz_daryaft")
                tedad.Text = CType(grid.CurrentItem, DataRowView)("shomareh_chek")
                ril_arz.EditValue = Convert.ToDouble(CType(grid.CurrentItem, DataRowView)("ril_daryafti"))
                Try
                    ' The rate is amount divided by count. Any exception here is ignored and
                    ' leaves nerkh_arz unchanged.
                    nerkh_arz.Text = StoredProcedures.num(ril_arz.Text) / StoredProcedures.num(tedad.Text)
                Catch ex As Exception

                End Try
            End If

            ' For talab rows, the payer name overrides any name_hesab_daftar taken from the bank
            ' combo above.
            If _index_noe_daryaft = 2 Then
                combo_ashkhas1.Text = CType(grid.CurrentItem, DataRowView)("pardakht_konandeh_name")
                name_hesab_daftar = combo_ashkhas1.Text
            End If


            ' This runs last on purpose. A selected factor's positive value replaces the row's
            ' ril_daryafti in all four amount editors.
            If radio_factor.IsChecked = True And combo_shomareh2.SelectedValue > 0 Then
                ril_naghdi.EditValue = combo_shomareh2.SelectedValue
                ril_varizi.EditValue = combo_shomareh2.SelectedValue
                ril_chek.EditValue = combo_shomareh2.SelectedValue
                ril_arz.EditValue = combo_shomareh2.SelectedValue
            End If


        Catch ex As Exception
            ' Any failure stops the update, so fields not yet reached still show the previous row;
            ' the user is told. With no current row (empty or cleared grid) there is nothing to show.
            If grid.CurrentItem IsNot Nothing Then payam_msgbox("اطلاعات ردیف انتخاب شده کامل نمایش داده نشد : " & ex.Message)
            Exit Sub
        End Try
    End Sub
End Class
