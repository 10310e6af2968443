Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.PivotGrid
Imports DevExpress.XtraPrinting
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Intek.PcPosLibrary
Imports DevExpress.Xpf.Core

Partial Public Class amval_ghabz
    Inherits System.Windows.Controls.UserControl

    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If sabt.ischecked Then
            payam_msgbox("این فاکتور ثبت شده است . در صورت تغییر بایستی فاکتور از ثبت خارج نمائید")
            Exit Sub
        End If
        Try
            If other_chang Then other_chang = False : Exit Sub
            If e.RowHandle < 0 Then Exit Sub
            __id = e.Row("id").ToString
            If e.Column.FieldName = "darsad_takhfif" Then
                If e.Value < 100 And sabt.ischecked = False And Left(grid.CurrentItem("kod_kala"), 3) < "999" And grid.CurrentItem("tedad") <> 0 Then
                    Dim jam_ghabl_az_takhfif, raygan, tedad, arzesh_kol As Double
                    jam_ghabl_az_takhfif = grid.CurrentItem("jam_ghabl_az_takhfif")
                    raygan = grid.CurrentItem("raygan")
                    tedad = grid.CurrentItem("tedad")
                    arzesh_kol = jam_ghabl_az_takhfif - ((jam_ghabl_az_takhfif / tedad) * raygan) - (((jam_ghabl_az_takhfif - ((jam_ghabl_az_takhfif / tedad) * raygan))) * (e.Value / 100))
                    other_chang = True
                    grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_kol)
                    Dim jozeiat_kala As String = ""
                    If Not raygan = 0 Then
                        jozeiat_kala = "(تلور " & raygan & " و تخفیف " & e.Value & "%)"
                    Else
                        jozeiat_kala = " ( تخفیف " & e.Value & "%)"
                    End If
                    other_chang = True
                    grid.SetCellValue(view.FocusedRowHandle, "sharh_kala_dar_in_kharid", jozeiat_kala)
                    Dim str As String = "update frosh set darsad_takhfif = N'" & Replace(e.Value.ToString, "'", "''") & "',arzesh_kol='" & arzesh_kol & "',sharh_kala_dar_in_kharid='" & Replace(jozeiat_kala, "'", "''") & "' where id = " & __id
                    takdata_execute_table.sqlExecute(str)
                    sharh_kala_dar_in_kharid.Text = jozeiat_kala
                End If
                Exit Sub
            End If

            If e.Column.FieldName = "raygan" Then
                If grid.CurrentItem("tedad") > e.Value And Left(grid.CurrentItem("kod_kala"), 3) < "999" And Not sabt.ischecked Then
                    Dim jam_ghabl_az_takhfif, darsad_takhfif, arzesh_kol, tedad As Double
                    jam_ghabl_az_takhfif = grid.CurrentItem("jam_ghabl_az_takhfif")
                    darsad_takhfif = grid.CurrentItem("darsad_takhfif")
                    tedad = grid.CurrentItem("tedad")
                    arzesh_kol = jam_ghabl_az_takhfif - ((jam_ghabl_az_takhfif / tedad) * e.Value) - ((jam_ghabl_az_takhfif - ((jam_ghabl_az_takhfif / tedad) * e.Value)) * (darsad_takhfif / 100))
                    other_chang = True
                    grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_kol)
                    Dim jozeiat_kala As String = ""
                    If Not darsad_takhfif = 0 Then
                        jozeiat_kala = "(تلور " & e.Value & " و تخفیف " & darsad_takhfif & "%)"
                    Else
                        jozeiat_kala = " ( تلور " & e.Value & ")"
                    End If
                    other_chang = True
                    grid.SetCellValue(view.FocusedRowHandle, "sharh_kala_dar_in_kharid", jozeiat_kala)
                    Dim str As String = "update frosh set kod_bed_bes_va_raygan = N'" & Replace(e.Value.ToString, "'", "''") & "',arzesh_kol='" & arzesh_kol & "',sharh_kala_dar_in_kharid='" & Replace(jozeiat_kala, "'", "''") & "' where id = " & __id
                    takdata_execute_table.sqlExecute(str)
                    sharh_kala_dar_in_kharid.Text = jozeiat_kala
                End If
                Exit Sub
            End If
            Dim i As Integer
            i = view.FocusedRowHandle
            If Not DBNull.Value.Equals(e.OldValue) And Not DBNull.Value.Equals(e.Value) Then
                If Not e.OldValue.ToString = e.Value.ToString Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    new_value = e.Value.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                End If
            Else
                If Not DBNull.Value.Equals(e.Value) Then
                    _Changing = True
                    old_value = ""
                    new_value = e.Value.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                End If
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private Sub save_chang()
        Dim str As String
        str = "update frosh set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try
            takdata_execute_table.sqlExecute(str)
        Catch err As Exception
            payam_msgbox(err.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
            Exit Sub
        End Try
        grid.RefreshRow(row_chang)
    End Sub


    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        If Not IsInitialized Then Exit Sub
        If factor_insert Then factor_insert = False : Exit Sub
        If insert_rec Then insert_rec = False : Exit Sub
        taghir_sanad = False
        Grid_SelectedI_temChanged = True
        Try
            Dim noe_fee As Integer = 0
            Dim type_factor As Object
            combo_noe_anbar.SelectedValue = grid.CurrentItem("kod_anbar")
            sabt.ischecked = grid.CurrentItem("sabt_hesabdari")
            fi.EditValue = grid.CurrentItem("fi_frosh")
            If old_name <> grid.CurrentItem("kharidar_name") Then
                comboashkhas.Text = grid.CurrentItem("kharidar_name")
                name_hesab_daftar = comboashkhas.Text
                kode_hesab_daftar = comboashkhas.value_combo
            End If
            old_name = comboashkhas.Text
            combo_noe_anbar.Text = grid.CurrentItem("anbar_name")
            If grid.CurrentItem("arzesh_roz_tala") > 0 Then noe_fee = 1
            If grid.CurrentItem("arzesh_roz_tala") = 0 And grid.CurrentItem("tedad") > 0 Then noe_fee = 2
            combokala.Text = grid.CurrentItem("kala_name").ToString
            mandeh_mojodi.value_dravirix = takdata_execute_table.tak_Data(" select dbo.darsad_frosh_rozaneh('" & Replace(combokala.value_combo & "", "'", "''") & "','" & Replace(combo_noe_anbar.SelectedValue & "", "'", "''") & "','" & Replace(sal_mali & "", "'", "''") & "','" & Replace(grid.CurrentItem("tarikh_frosh").ToString & "", "'", "''") & "',  0, 0)")
            shomareh.Text = grid.CurrentItem("frosh_shomareh_factor").ToString
            tarikh_persianDatePicker.text = grid.CurrentItem("tarikh_frosh").ToString
            tedad.Text = grid.CurrentItem("tedad")
            arzesh.EditValue = grid.CurrentItem("jam_ghabl_az_takhfif")
            If grid.CurrentItem("noe_frosh") < 3 Then
                ghimat_roz_tala.EditValue = grid.CurrentItem("arzesh_roz_tala")
            End If

            kod_anbar_kart_anbar = grid.CurrentItem("kod_anbar").ToString
            kod_kala_kod_kart_anbar = grid.CurrentItem("kod_kala").ToString
            tarikh_kart_anbar = grid.CurrentItem("tarikh_frosh").ToString
            shomareh_factor_frosh = shomareh.Text
            tarikh_factor_frosh = tarikh_persianDatePicker.text
            type_factor = grid.CurrentItem("noe_frosh")
            If type_factor = 9 Then type_factor = 3
            If noe_hesabdari = 1 Then type_factor = 4

        Catch ex As Exception
            Grid_SelectedI_temChanged = False
        End Try
        Grid_SelectedI_temChanged = False
    End Sub

    Private Sub view_InvalidRowException(sender As Object, e As DevExpress.Xpf.Grid.InvalidRowExceptionEventArgs) Handles view.InvalidRowException
        e.ExceptionMode = ExceptionMode.NoAction
    End Sub

    Private Sub view_InitNewRow(sender As Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle
    End Sub
End Class
