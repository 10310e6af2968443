Imports System.Windows.Input

Partial Public Class marjoei_moshtari
    Inherits System.Windows.Controls.UserControl

    Dim start As Boolean = True
    Dim factor_new As Boolean

    Dim new_record As Boolean
    Dim afzodani As Boolean

    Dim _id As String
    Dim tarikh_shomareh_old As String
    Dim my_Content As Object
    Dim Type_tasvieh As Integer
    Dim Grid_SelectedI_temChanged As Boolean
    Dim old_text_darsad As String
    Public tarikh As String

    Public Sub New()
        InitializeComponent()
        Me.Uid = "فروش"
        If noe_hesabdari = 1 Then
            namayesh_motalebat_tala.Visibility = Visibility.Collapsed
            label_arzesh_roz.Visibility = Visibility.Collapsed
            ghimat_roz_tala.Visibility = Visibility.Collapsed
            fild_kod_noe_kharid.Visible = False
            fild_ojrat_ril.Visible = False
        Else
            fild_fi.Visible = False
        End If
        If vahed_andazeh_giri_dovom Then fild_ojrat_ril.Visible = True
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
    End Sub

    Private Sub ashkhas_SelectedIndexChanged()
        Try


            If comboashkhas.value_combo = "0" Then Return
            Dim kod_ashkhas As String = Replace(comboashkhas.value_combo, "'", "''")
            TextBox_daraei.Text = takdata_execute_table.tak_Data("select  kontrol_kod_daraei from ashkhas where id='" + kod_ashkhas + "'")
            TextBox_ask.Text = takdata_execute_table.tak_Data("select image_kod from ashkhas where id='" + kod_ashkhas + "'")
            label_mob.Content = takdata_execute_table.tak_Data("select mobile_1 from ashkhas where id='" + kod_ashkhas + "'")
            label_mob.ToolTip = takdata_execute_table.tak_Data("select address from ashkhas where id='" + kod_ashkhas + "'")

            name_hesab_daftar = comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo
        Catch ex As Exception
            payam_msgbox(ex.Message)

        End Try
        


    End Sub


   Const VK_TAB As Byte = &H9

    Dim noe_tel As Integer
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded


        RemoveHandler tedad.text_asli.EditValueChanging, AddressOf tedad_EditValueChanging
        RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
        RemoveHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        RemoveHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        AddHandler tedad.text_asli.EditValueChanging, AddressOf tedad_EditValueChanging
        AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Click, AddressOf sabt_Click
        AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        tarikh_persianDatePicker.mah_roz = True

        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending

        RemoveHandler comboashkhas.SelectedIndexChanged, AddressOf namayesh_etelaat_ashkhas
        AddHandler comboashkhas.SelectedIndexChanged, AddressOf namayesh_etelaat_ashkhas
        image_frosh.Visibility = 2
        image_porsant.Visibility = 2
        tab_control_1.SelectedIndex = 0

        combo_noe_anbar.SelectedIndex = 0
        afzodani = True
        ghimat_roz_tala.Text = arzesh_roz_tala.ToString


        If start Then

            If shomareh_factor_kharid > "" Then 'جزییات فاکتور اعلام شده از فرم قبلی

                faktor_moshakhas()
                ashkhas_SelectedIndexChanged()
                Try
                    grid_SelectedItemChanged(Nothing, Nothing)
                Catch ex As Exception

                End Try

                Return
            End If

            If noe_namayesh = 0 Then

                factorjadid()

            Else
                akharin_faktor()

            End If
        End If
        ashkhas_SelectedIndexChanged()
        start = False
    End Sub

    Private Sub marjoei_moshtari_GotFocus(sender As Object, e As RoutedEventArgs) Handles Me.GotFocus
        ghimat_roz_tala.Text = arzesh_roz_tala.ToString

    End Sub
    Private Sub shomareh_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles shomareh.PreviewKeyDown

        If e.Key = Key.PageUp Then faktor_ghabli()
        If e.Key = Key.PageDown Then faktor_badi()
        If e.Key = Key.End Then akharin_faktor()
        If e.Key = Key.Home Then avalin_faktor()
    End Sub

    Dim tab_index As Integer = 4
    Private Sub view_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If tedad.num_focus = 2 Then Exit Sub
        If tedad_farei.num_focus = 2 Then Exit Sub

        If e.Key = Key.Enter And Not new_record Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub

    Private Sub marjoei_moshtari_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Key.Insert = True Then
            factorjadid()

        Else
            If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then

                If e.Key = Key.Left Then
                    faktor_badi()
                    Exit Sub
                End If
                If e.Key = Key.Right Then
                    faktor_ghabli()
                    Exit Sub
                End If
                If e.Key = Key.Home Then
                    avalin_faktor()
                    Exit Sub
                End If
                If e.Key = Key.End Then
                    akharin_faktor()
                    Exit Sub
                End If

            End If
            old_key = e.Key
        End If
    End Sub

    Private old_key As Key
    Private Sub del_record_Click(sender As Object, e As RoutedEventArgs) Handles del_record.Click
        If sabt.ischecked Then
            payam_msgbox("برای حذف یا تغییر بایستی فاکتور را از ثبت خارج نماپید ")
        Else
            _delete()
        End If
    End Sub

    Private not_chage As Boolean = False

    Private Sub checbox_eslah_Checked(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        If Not Me.IsInitialized Then Return
        If checbox_eslah.IsChecked = True Then afzodan.Content = "اصلاح اطلاعات" Else afzodan.Content = "ذخیره اطلاعات"
    End Sub
    Dim _eslah As Boolean
    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = checbox_eslah.IsChecked.Value
            If grid.VisibleRowCount = 0 Then Return
            If Not dasrasi_user.dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_sandoghdar")) Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Exit Sub
            End If


        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try
    End Sub

    Dim _Changing As Boolean
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        On Error Resume Next
        If other_chang Then

            other_chang = False
            Exit Sub
        End If

        If e.RowHandle < 0 Then Exit Sub
        If e.Column.FieldName = "name" Then

        End If
        _id = CType(e.Row, Data.DataRowView)("id").ToString
        On Error GoTo tgj
        Dim b As Integer = view.FocusedRowHandle
        If Not (DBNull.Value.Equals(e.OldValue)) And Not (DBNull.Value.Equals(e.Value)) Then
            If e.OldValue.ToString <> e.Value.ToString Then
                _Changing = True
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName

            End If

            Exit Sub
        End If
tgj:    If Not (DBNull.Value.Equals(e.Value)) Then
            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            row_chang = view.FocusedRowHandle
            col_chang_name = e.Column.FieldName
        Else
            Exit Sub
        End If

    End Sub

    Private Sub grid_CurrentItemChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged

        If old_value = new_value Then Exit Sub
        If view.FocusedRowHandle >= 0 And Not checbox_eslah.IsChecked.Value Then

            view.AllowEditing = False
            grid.SetCellValue(row_chang, col_chang_name, old_value)

            grid.RefreshRow(row_chang)
            new_value = old_value
            Exit Sub

        End If
        save_chang()
        old_value = new_value
    End Sub

    Private Sub grid_CurrentColumnChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If old_value = new_value Then Exit Sub
        If view.FocusedRowHandle >= 0 And Not checbox_eslah.IsChecked.Value Then

            view.AllowEditing = False

            grid.SetCellValue(row_chang, col_chang_name, old_value)

            grid.RefreshRow(row_chang)
            new_value = old_value
            Exit Sub

        End If
        save_chang()
        old_value = new_value
    End Sub

    Private Sub save_chang()
        Dim new_val As String
        If Len(new_value) <> 10 Then
            new_val = Replace(new_value, "/", ".")
        Else
            new_val = new_value
        End If
        Dim _sql As String = "update kharid set " + col_chang_name + "='" + Replace(new_val, "'", "''") + "' where id = " + _id


        Try
            sqlExecute(_sql)
        Catch ex As Exception

            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)

        End Try
        grid.RefreshRow(row_chang)


    End Sub

    Private other_chang As Boolean

    Dim _lookup_kala_PreviewMouseDown As Boolean
    Dim _Content As Object
    Dim combo_not_chage As Boolean
End Class
