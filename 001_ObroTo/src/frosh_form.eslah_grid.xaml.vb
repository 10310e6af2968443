Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports DevExpress.Xpf.LayoutControl
Imports DevExpress.Xpf.Grid
Imports DevExpress.Data
Imports welrarel_sql
Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.PivotGrid
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Markup

Partial Public Class frosh_form
    Inherits System.Windows.Controls.UserControl

    Private Sub tedad_ziad_kam(ByVal noe As Integer)
        Try
            If sabt.ischecked = True Then
                payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                Return
            End If
            If dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, CType(grid.CurrentItem, DataRowView)("kod_sandoghdar")) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Return
            End If


            Dim id As String = CType(grid.CurrentItem, DataRowView)("id").ToString
            tedad.EditValue = CType(grid.CurrentItem, DataRowView)("tedad")
            arzesh.EditValue = CType(grid.CurrentItem, DataRowView)("jam_ghabl_az_takhfif")
            Dim mojodi As Double = 0
            If noe = 1 Then
                tedad.EditValue += 1
                mojodi = CType(grid.CurrentItem, DataRowView)("mojodi") - 1
            Else
                tedad.EditValue -= 1
                mojodi = CType(grid.CurrentItem, DataRowView)("mojodi") + 1
            End If
            If tedad.EditValue = 0 Then
                If grid.VisibleRowCount = 1 Then

                    If mandeh_pardakht_nashodeh.EditValue < 0 Then
                        payam_msgbox("بابت این فاکتور مبلغ دریافت شده است . لطفا دریافتی را برگشت داده شود و سپس نسبت به حذف آن اقدام کنید")
                        Return

                    End If
                End If
                sqlExecute("delete  frosh  where id=" & id)
                If (grid.IsValidRowHandle(view.FocusedRowHandle)) Then
                    view.DeleteRow(view.FocusedRowHandle)
                End If
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Else
                Dim s As String = "update frosh set tedad='" & tedad.EditValue & "' ,arzesh_kol='" & Replace(arzesh.Text, "'", "''") & "'  where id=" & id
                sqlExecute(s)

                sqlExecute("exec ghimat_tamam_shodeh_update " & CType(grid.CurrentItem, DataRowView)("id").ToString)

                grid.SetCellValue(view.FocusedRowHandle, "tedad", tedad.EditValue)

                grid.SetCellValue(view.FocusedRowHandle, "fi_frosh", fi.Text)
                grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh.Text)
                grid.SetCellValue(view.FocusedRowHandle, "jam_ghabl_az_takhfif", arzesh.Text)
                grid.SetCellValue(view.FocusedRowHandle, "mojodi", mojodi.ToString)

                grid.RefreshRow(view.FocusedRowHandle)
                grid.RefreshData()
            End If


            update_poz_ril()
            text_barcode.Focus()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        Try
            If grid.CurrentColumn.Name = "fild_sharh_kala_dar_in_kharid" Or grid.CurrentColumn.Name = "ezafeh_kasr" Then
            ElseIf grid.CurrentColumn.Name = "fild_mojodi" Then

                Dim acccord As New avaldoreh_ezafat_kosorat
                AddHandler acccord.okEvent, AddressOf ezafeh_mojodi
                acccord.kodkala = CType(grid.CurrentItem, DataRowView)("kod_kala")
                acccord.kodanbar = CType(grid.CurrentItem, DataRowView)("kod_anbar").ToString
            ElseIf grid.CurrentColumn.Name = "fild_name_kala" Then
                Dim wait1 As New WaitWind
                my_Content = Me.Content
                kod_kala_kod_kart_anbar = CType(grid.CurrentItem, DataRowView)("kod_kala")
                kod_anbar_kart_anbar = CType(grid.CurrentItem, DataRowView)("kod_anbar").ToString
                Dim u As New form_kart_anbar_riz
                If dasrasi_user.dasrasi_user_form_loaded(u.Uid) = False Then Return
                AddHandler u.image_exit.MouseDown, AddressOf namayesh_menu_asli
                Me.Content = u
            ElseIf Not grid.CurrentColumn.FieldName = "name" Then
#Region "ajnas_form"
                If sabt.ischecked = True Then
                    payam_msgbox("برای اصلاح بایستی فاکتور را از ثبت خارج نماپید ")
                    Exit Sub
                End If
                If dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh_frosh"), CType(grid.CurrentItem, DataRowView)("kod_hesabdar")) = False Then
                    msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                    checbox_eslah.IsChecked = False
                    Exit Sub
                End If
                darayaft_shod = False
                Dim field_name As String = grid.CurrentColumn.FieldName
                Dim header1 = grid.CurrentColumn.Header
                Dim field_value = grid.CurrentCellValue
                Dim id_row = CType(grid.CurrentItem, DataRowView)("id")
                Dim kalname As Object = CType(grid.CurrentItem, DataRowView)("kala_name")
                Dim ind As Integer = view.FocusedRowHandle

                Dim seda As New eslah_kharid_frosh(kalname, field_name, header1, field_value, 4, id_row, 0)
                AddHandler seda.okEvent, AddressOf okevent_vahed
#End Region
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub namayesh_menu_asli(sender As Object, e As MouseButtonEventArgs)
        Me.Content = my_Content
    End Sub

    Private Sub exit_popup_Click(sender As Object, e As RoutedEventArgs)
        popup_eslah.IsOpen = False
        grid.IsEnabled = True
    End Sub

    Private Sub eslah_grid_Click(sender As Object, e As RoutedEventArgs)
        Try
            If sabt.ischecked = True Then
                payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد")
                Return
            End If
            If dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, CType(grid.CurrentItem, DataRowView)("kod_sandoghdar")) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Return
            End If


            If tedad_eslah.Text <> tedad.text Or fi_eslah.Text <> fi.Text Or arzesh_eslah.Text <> arzesh.Text Then
                If tedad_eslah.EditValue = 0 Or fi_eslah.EditValue = 0 Or arzesh_eslah.EditValue = 0 Then

                    payam_msgbox("یکی از اعداد برابر صفر است")
                    Return
                End If
                Dim id As String = CType(grid.CurrentItem, DataRowView)("id").ToString
                Dim mojodi As Double = CType(grid.CurrentItem, DataRowView)("mojodi") + tedad.EditValue - tedad_eslah.EditValue
                Dim s As String = "update frosh set tedad='" & Replace(tedad_eslah.Text, "'", "''") & "' ,arzesh_kol='" & Replace(arzesh_eslah.Text, "'", "''") & "'  where id=" & id

                sqlExecute(s)
                sqlExecute("exec ghimat_tamam_shodeh_update " & CType(grid.CurrentItem, DataRowView)("id").ToString)
                grid.SetCellValue(view.FocusedRowHandle, "tedad", tedad_eslah.Text)

                grid.SetCellValue(view.FocusedRowHandle, "fi_frosh", fi_eslah.Text)
                grid.SetCellValue(view.FocusedRowHandle, "jam_ghabl_az_takhfif", arzesh_eslah.Text)
                grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_eslah.Text)
                grid.SetCellValue(view.FocusedRowHandle, "mojodi", mojodi.ToString)

                grid.RefreshRow(view.FocusedRowHandle)
                grid.RefreshData()

                tedad.text = tedad_eslah.Text
                fi.Text = fi_eslah.Text
                arzesh.Text = arzesh_eslah.Text

                update_poz_ril()
            End If
            popup_eslah.IsOpen = False
            grid.IsEnabled = True

        Catch ex As Exception

        End Try

    End Sub
    Private Sub image_grid_del_MouseDown(sender As Object, e As MouseButtonEventArgs)
        popup_eslah.IsOpen = False
        grid.IsEnabled = True
        _delete(0)
    End Sub

    Private Sub image_kart_anbar_MouseDown(sender As Object, e As MouseButtonEventArgs)
        popup_eslah.IsOpen = False
        grid.IsEnabled = True
        Try

            If Left(CType(grid.CurrentItem, DataRowView)("full_kod"), 3) = "999" And CType(grid.CurrentItem, DataRowView)("arzesh_kol") > 0 Then
                Dim ind As Integer = view.FocusedRowHandle
                Dim vorodzire_id As Integer

                vorodzire_id = CType(grid.CurrentItem, DataRowView)("id")
                Dim vorodzire_ril As Double = CType(grid.CurrentItem, DataRowView)("arzesh_kol")
                Dim pasandaz As Double = CType(grid.CurrentItem, DataRowView)("javaher_ril")
                Dim kod_bes_kargar As String = CType(grid.CurrentItem, DataRowView)("kod_bes")
                Dim frs_to_aks As New frosh_to_ashkhas(vorodzire_id, vorodzire_ril, pasandaz, kod_bes_kargar, sabt.ischecked, grid, ind)
            Else
                Module_dadeha.kod_kala_kod_kart_anbar = CType(grid.CurrentItem, DataRowView)("kod_kala")
                kod_anbar_kart_anbar = CType(grid.CurrentItem, DataRowView)("kod_anbar").ToString
                wind_nemoneh_box.Text = "کارت کالا"

            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub tedad_eslah_EditValueChanged(sender As Object, e As EditValueChangedEventArgs)
        If e.NewValue = "0" Then
            Exit Sub
        Else
            arzesh_eslah.EditValue = fi_eslah.EditValue * e.NewValue
        End If

    End Sub

    Private Sub fi_eslah_EditValueChanged(sender As Object, e As EditValueChangedEventArgs)
        If e.NewValue = "0" Then
            Exit Sub
        Else
            arzesh_eslah.EditValue = e.NewValue * tedad_eslah.EditValue
        End If

    End Sub

    Private Sub arzesh_eslah_EditValueChanged(sender As Object, e As EditValueChangedEventArgs)
        If e.NewValue = "0" Then
            Exit Sub
        Else
            Dim tedad_adad As Double
            If Not Double.TryParse(Convert.ToString(tedad_eslah.EditValue), tedad_adad) OrElse tedad_adad = 0 Then Exit Sub
            fi_eslah.EditValue = e.NewValue / tedad_eslah.EditValue
        End If

    End Sub

    Private Sub popup_eslah_PreviewMouseMove(sender As Object, e As MouseEventArgs)
        tedad_eslah.SelectionStart = 0
        tedad_eslah.SelectionLength = tedad_eslah.Text.Length + 3
        fi_eslah.SelectionStart = 0
        fi_eslah.SelectionLength = fi_eslah.Text.Length + 3
        arzesh_eslah.SelectionStart = 0
        arzesh_eslah.SelectionLength = arzesh_eslah.Text.Length + 3
    End Sub
    Private Sub afzodan_KeyUp(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Enter Then
            afzodan_Click(Nothing, Nothing)
            If chekbox_tak_vahed.IsChecked Then
                text_barcode.Focus()
            Else
                combokala.Focus()
            End If

        End If
    End Sub

    Private Sub text_barcode_KeyUp(sender As Object, e As KeyEventArgs)
        Try
            If Not IsNumeric(text_barcode.Text) Then
                If InStr(text_barcode.Text, "/") = 0 And InStr(text_barcode.Text, "-") = 0 Then

                    If Len(text_barcode.Text) > 0 Then
                        Dim dd As String = tak_Data("select dbo.sql_serch_in_name_kala (N'" & Replace(text_barcode.Text, "'", "''") & "')")
                        Dim datatable1 As List(Of DataRow) = (databasetable(dd).Select.ToList)
                        stack_groh_riz.Children.Clear()
                        If datatable1.Count = 0 Then
                            Dim ll As New label_text
                            ll.noe = 0
                            ll.Tag = 0
                            ll.titl = "+" + "کالای جدید"
                            Dim h As label_text = ll
                            AddHandler h.border_1.MouseDown, AddressOf tarif_kala_jadid
                            stack_groh_riz.Children.Add(h)
                        End If

                        For Each r As DataRow In datatable1
                            Dim l As New label_text
                            l.noe = 1
                            If chek_size_lebel.IsChecked = False Then l.lab_name.Width = 125
                            l.Tag = r.ItemArray(0).ToString
                            l.titl = r.ItemArray(1).ToString
                            AddHandler l.border_1.MouseDown, AddressOf sabd_name_kala
                            stack_groh_riz.Children.Add(l)

                        Next
                        stack_joze.Visibility = Visibility.Visible
                        Exit Sub

                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Try
            If text_barcode.Text = "" Then
                If e.Key = Key.PageDown Then
                    faktor_ghabli()

                ElseIf e.Key = Key.PageUp Then
                    faktor_badi()

                ElseIf e.Key = Key.Insert Then
                    factorjadid()
                ElseIf e.Key = Key.Delete Then
                    _delete(0)
                ElseIf e.Key = Key.Home Then
                    naghdi_bank(0)
                ElseIf e.Key = Key.End Then
                    naghdi_bank(1)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
