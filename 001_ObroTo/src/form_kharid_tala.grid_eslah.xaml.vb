Imports System.Windows
Imports System.Windows.Input

Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl

    Dim old_key As System.Windows.Input.Key


    Private Sub form_kharid_tala_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Insert Then
            factorjadid()
        Else
            If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
                If e.Key = Key.Left Then
                    faktor_badi()
                    Exit Sub

                ElseIf e.Key = Key.Right Then
                    faktor_ghabli()
                    Exit Sub

                ElseIf e.Key = Key.Home Then
                    avalin_faktor()
                    Exit Sub

                ElseIf e.Key = Key.End Then
                    akharin_faktor()
                    Exit Sub

                End If
            End If
            old_key = e.Key
        End If

    End Sub

    Private Sub del_record_Click(sender As Object, e As RoutedEventArgs) Handles del_record.MouseDown
        If sabt.ischecked Then
            module_payamha.payam_msgbox("برای حذف یا تغییر بایستی فاکتور را از ثبت خارج نماپید ")
        Else
            _delete()
        End If
    End Sub

    Private _eslah As Boolean
    Private Sub checbox_eslah_Checked(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Checked, checbox_eslah.Unchecked
        If IsInitialized = False Then
            Exit Sub
        End If
        If checbox_eslah.IsChecked = True Then

            afzodan.Content = "اصلاح اطلاعات"

        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If
    End Sub

    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = checbox_eslah.IsChecked

            If grid.VisibleRowCount = 0 Then
                Exit Sub
            End If

            If dasrasi_user.dasrasi_sabt_eslah(Uid, grid.CurrentItem("tarikh"), grid.CurrentItem("kod_sandoghdar")) = False Then
                module_payamha.msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Exit Sub

            End If
        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try

    End Sub

    Private _Changing As Boolean
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        On Error Resume Next

        If other_chang Then
            other_chang = False
            Exit Sub
        End If

        If e.RowHandle < 0 Then
            Exit Sub
        End If

        If e.Column.FieldName = "name" Then

        End If

        _id = e.Row("id").ToString

        On Error GoTo ad
        If e.OldValue Is System.DBNull.Value = False And e.Value Is System.DBNull.Value = False Then

            If e.OldValue.ToString <> e.Value.ToString Then
                _Changing = True
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                row_chang = view.FocusedRowHandle


                col_chang_name = e.Column.FieldName

            End If
            Exit Sub
        End If
ad:

        If e.Value Is System.DBNull.Value = False Then

            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            row_chang = view.FocusedRowHandle
            col_chang_name = e.Column.FieldName
        Else


        End If


    End Sub

    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Dim row_chang As Integer

    Private Sub grid_CurrentItemChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        If old_value <> new_value Then

            If row_chang >= 0 And Not checbox_eslah.IsChecked.Value Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
                Exit Sub
            Else
                save_chang()
                old_value = new_value
            End If


        End If
    End Sub

    Private Sub grid_CurrentColumnChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged


        If old_value <> new_value Then

            If row_chang >= 0 And Not checbox_eslah.IsChecked.Value Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
                Exit Sub
            Else
                save_chang()
                old_value = new_value
            End If
        End If
    End Sub


    Private other_chang As Boolean
    Private _id As String
    Private Sub save_chang()

        Dim tarikh As String
        If Len(new_value) = 10 Then
            tarikh = new_value
        Else
            tarikh = Replace(new_value, "/", ".")
        End If

        Dim str = "update kharid set " & col_chang_name & "='" & Replace(tarikh, "'", "''") & "' where id = " & _id
        Try
            ' sqlExecute hides every error, so tak_Data runs it and a failure reaches the Catch.
            takdata_execute_table.tak_Data(str)
        Catch ex As Exception
            module_payamha.payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try

        grid.RefreshRow(row_chang)

    End Sub

    Private Grid_SelectedI_temChanged As Boolean
    Private grid_noe_tab As Integer
    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        If grid_javaher.Visibility = Windows.Visibility.Visible Then
            namayesh_javaher()
            Exit Sub
        End If

        Grid_SelectedI_temChanged = True
        Try


            Dim noe As Integer = 0
            Dim noe_kharid As Object
            Me.combo_noe_anbar.SelectedValue = grid.CurrentItem("kod_anbar")
            fi.EditValue = grid.CurrentItem("fi_kharid")


            Me.comboashkhas.Text = grid.CurrentItem("frosher_name")
            name_hesab_daftar = Me.comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo


            If grid.CurrentItem("arzesh_roz_tala") > 0 Then
                noe = 1
            End If

            If grid.CurrentItem("arzesh_roz_tala") = 0 And grid.CurrentItem("tedad") > 0 Then
                noe = 2
            End If

            combokala.Text = grid.CurrentItem("name").ToString
            shomareh.Text = grid.CurrentItem("shomareh_factor").ToString
            tarikh_persianDatePicker.text = grid.CurrentItem("tarikh").ToString
            tedad.EditValue = grid.CurrentItem("tedad")
            vazn.EditValue = grid.CurrentItem("vazn").ToString
            ayar.EditValue = grid.CurrentItem("ayar_tala").ToString

            If noe_ojrat = False And noe = 1 Then
                ojrat.EditValue = grid.CurrentItem("ojrat_ril") / grid.CurrentItem("vazn")
            Else
                ojrat.EditValue = grid.CurrentItem("ojrat_ril")
            End If

            ojrat_tala.EditValue = grid.CurrentItem("ojrat_darsad_tala") * 100


            arzesh.EditValue = grid.CurrentItem("arzesh_kol")
            ang.EditValue = grid.CurrentItem("kod_javaher")


            shomareh_factor_kharid = shomareh.Text
            tarikh_factor_kharid = tarikh_persianDatePicker.text

            If grid.CurrentItem("kod_noe_kharid") < 3 Then
                ghimat_roz_tala.EditValue = grid.CurrentItem("arzesh_roz_tala")
                mazaneh.ril_tala_roz = grid.CurrentItem("arzesh_roz_tala")
            End If

            sabt.ischecked = grid.CurrentItem("sabt_hesabdari")

            kod_anbar_kart_anbar = grid.CurrentItem("kod_anbar").ToString
            kod_kala_kod_kart_anbar = grid.CurrentItem("kod_kala").ToString
            tarikh_kart_anbar = grid.CurrentItem("tarikh").ToString

            check_aval_doreh.IsChecked = grid.CurrentItem("mojodi_aval_doreh")

            noe_kharid = grid.CurrentItem("kod_noe_kharid")

            If noe_kharid = 0 Then
                list_box_noe.SelectedIndex = 0
            End If

            If noe_kharid = 2 Then
                list_box_noe.SelectedIndex = 1
            End If

            If noe_kharid = 1 Then
                noe_kharid = 0
            End If

            If noe_kharid = 2 Then
                noe_kharid = 0
            End If

            If noe_kharid = 9 Then
                noe_kharid = 3
            End If

            If noe_hesabdari = 0 And noe_kharid = 3 And vazn.EditValue > 0 Then
                noe_kharid = 2

            End If

            If InStr(grid.CurrentItem("name").ToString, "آبشده") > 0 Then
                If grid.CurrentItem("kharid_ba_tala").ToString = "True" Then
                    list_box_noe.SelectedIndex = 1
                Else
                    list_box_noe.SelectedIndex = 0
                End If
                noe_kharid = 1
            End If

            If noe_kharid = 3 Then
                Try
                    fi.Text = grid.CurrentItem("arzesh_kol") / grid.CurrentItem("tedad")
                    arzesh.Text = grid.CurrentItem("arzesh_kol")
                Catch ex As Exception

                End Try
            End If

            grid_noe_tab = noe_kharid
            If noe_kharid < 4 Then
                tab_control.SelectedIndex = noe_kharid
            End If

        Catch ex As Exception
            Grid_SelectedI_temChanged = False
        End Try
        Grid_SelectedI_temChanged = False
    End Sub

    Private Sub view_InitNewRow(sender As Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow

        row_chang = e.RowHandle

    End Sub

    Public tarikh As String


End Class
