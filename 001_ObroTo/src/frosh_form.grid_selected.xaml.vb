' Loads the currently selected sales grid row into the form's editors when the selection changes,
' and sets the fields that later stock-card and invoice code reads. Two one-shot flags and a
' checkbox rule decide whether a selection change is ignored. Grid_SelectedI_temChanged stays True
' while the row is being copied.
Imports Intek.PcPosLibrary
Imports DevExpress.Xpf.Customization
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors
Imports System.Management
Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl

    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs)
        ' Selection events can fire while the control is still being built, before the editors are
        ' ready.
        If Not Me.IsInitialized Then Return
        If grid.VisibleRowCount = 0 Then
            Return
        End If
        ' factor_insert and insert_rec each swallow exactly one selection change and then clear
        ' themselves, so the next change loads normally.
        If factor_insert Then
            factor_insert = False
            Exit Sub
        End If
        If insert_rec Then
            insert_rec = False
            Exit Sub
        End If
        ' When the unit checkbox is on, edit mode is off and no document change is pending, the
        ' row is not loaded and only the product text is cleared.
        If chekbox_tak_vahed.IsChecked = True And checbox_eslah.IsChecked = False And taghir_sanad = False Then
            combokala.Text = ""

            Exit Sub
        Else
            taghir_sanad = False
            Grid_SelectedI_temChanged = True
            Try
                Dim value_noe = 0
                combo_noe_anbar.SelectedValue = (CType(grid.CurrentItem, DataRowView))("kod_anbar")
                sabt.ischecked = (CType(grid.CurrentItem, DataRowView))("sabt_hesabdari").ToString = "True"
                fi.EditValue = (CType(grid.CurrentItem, DataRowView))("fi_frosh")
                ' The buyer combo and its account name and code are reassigned only when the buyer
                ' differs from the last loaded row, which avoids resetting the combo for
                ' consecutive rows of the same buyer.
                If old_name <> (CType(grid.CurrentItem, DataRowView))("kharidar_name").ToString Then
                    comboashkhas.Text = (CType(grid.CurrentItem, DataRowView))("kharidar_name").ToString
                    name_hesab_daftar = comboashkhas.Text
                    kode_hesab_daftar = comboashkhas.value_combo
                End If
                old_name = comboashkhas.Text
                Try
                    combo_noe_anbar.Text = (CType(grid.CurrentItem, DataRowView))("anbar_name")
                Catch ex As Exception
                    combo_noe_anbar.SelectedIndex = 0

                End Try
                value_noe = 2
                combokala.Text = (CType(grid.CurrentItem, DataRowView))("kala_name").ToString
                ' Single quotes are doubled so the values stay inside the SQL literals. The date
                ' sent here is this row's tarikh_frosh, not the picker's earlier text.
                mandeh_mojodi.value_dravirix = takdata_execute_table.tak_Data(" select dbo.darsad_frosh_rozaneh('" &
                                        (combokala.value_combo & "").Replace("'", "''") & "','" & (combo_noe_anbar.SelectedValue & "").Replace("'", "''") & "','" & sal_mali & "','" & ((CType(grid.CurrentItem, DataRowView))("tarikh_frosh") & "").Replace("'", "''") & "',  0, 0)")
                shomareh.Text = (CType(grid.CurrentItem, DataRowView))("frosh_shomareh_factor").ToString
                tarikh_persianDatePicker.text = (CType(grid.CurrentItem, DataRowView))("tarikh_frosh").ToString
                tedad.kod_kala = (CType(grid.CurrentItem, DataRowView))("kod_kala").ToString
                tedad.EditValue = num((CType(grid.CurrentItem, DataRowView))("tedad").ToString)
                ' The secondary quantity is filled only when a second unit of measure is enabled,
                ' and it reads the ojrat_ril column.
                If vahed_andazeh_giri_dovom Then
                    tedad_farei.kod_kala = tedad.kod_kala
                    tedad_farei.EditValue = num((CType(grid.CurrentItem, DataRowView))("ojrat_ril").ToString)
                End If
                arzesh.EditValue = (CType(grid.CurrentItem, DataRowView))("jam_ghabl_az_takhfif")
                ' These copies of the warehouse, product, date and invoice number stay in fields
                ' after the selection moves on.
                kod_anbar_kart_anbar = (CType(grid.CurrentItem, DataRowView))("kod_anbar").ToString
                kod_kala_kod_kart_anbar = (CType(grid.CurrentItem, DataRowView))("kod_kala").ToString
                tarikh_kart_anbar = (CType(grid.CurrentItem, DataRowView))("tarikh_frosh").ToString
                shomareh_factor_frosh = shomareh.Text
                tarikh_factor_frosh = tarikh_persianDatePicker.text
                Dim noe_factor = (CType(grid.CurrentItem, DataRowView))("noe_frosh")

                ' A sale type of 9 is mapped to 3, and noe_hesabdari = 1 then overrides any value
                ' with 4.
                If noe_factor = 9 Then
                    noe_factor = 3
                End If
                If noe_hesabdari = 1 Then
                    noe_factor = 4
                End If

            Catch ex As Exception
                ' The flag is cleared on failure as well, so an unreadable row does not leave the
                ' form in loading mode.
                Grid_SelectedI_temChanged = False
            End Try
            Grid_SelectedI_temChanged = False
        End If

    End Sub

    Private Sub view_InvalidRowException(sender As Object, e As DevExpress.Xpf.Grid.InvalidRowExceptionEventArgs) Handles view.InvalidRowException
        ' NoAction stops the grid from showing its own error for an invalid row.
        e.ExceptionMode = DevExpress.Xpf.Grid.ExceptionMode.NoAction

    End Sub

End Class
