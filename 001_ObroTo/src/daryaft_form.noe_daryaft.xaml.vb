' Handles the events of a partial UserControl. Two radio buttons switch the form between a mode
' driven by combo_shomareh and one driven by the combo_ashkhas1 account. Mouse and key handlers
' create related windows and dialogs. Several handlers copy combo_ashkhas1.Text into
' name_hesab_daftar before creating a window, so that shared field carries the chosen name onward.
' The number-and-date change checks the grid row, then sabt, then access, then a confirmation,
' before it builds its dialog.
Imports System.Security.Cryptography
Imports System.Data
Partial Public Class daryaft_form
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Serves both radio buttons: _index_noe_daryaft is 1 when radio_factor is checked and 2
    ''' otherwise, and the rest of the handler branches on that value.
    ''' </summary>
    Private Sub radio_talab_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles radio_talab.Checked, radio_factor.Checked


        ' Skips events raised before the control has finished initializing.
        If Not IsInitialized Then Return
        Try
            If radio_factor.IsChecked = True Then
                _index_noe_daryaft = 1
            Else
                _index_noe_daryaft = 2
            End If
            ' Mode 1 enables stack11 and clears and disables the account combo. When
            ' combo_shomareh2 holds a positive value, that value becomes the EditValue of all four
            ' ril_ editors.
            If _index_noe_daryaft = 1 Then
                stack11.IsHitTestVisible = True
                combo_ashkhas1.IsEnabled = False
                combo_ashkhas1.Text = ""
                combo_shomareh.Focus()
                If combo_shomareh2.SelectedValue > 0 Then
                    ril_naghdi.EditValue = combo_shomareh2.SelectedValue
                    ril_varizi.EditValue = combo_shomareh2.SelectedValue
                    ril_chek.EditValue = combo_shomareh2.SelectedValue
                    ril_arz.EditValue = combo_shomareh2.SelectedValue
                End If

            Else
                ' Mode 2 reverses this. aval_Focus sends focus to label_ril only while it is True,
                ' and it is then cleared, so later switches focus combo_ashkhas1.
                stack11.IsHitTestVisible = False
                combo_ashkhas1.IsEnabled = True
                combo_shomareh.Text = ""
                If aval_Focus Then
                    label_ril.Focus()
                Else
                    combo_ashkhas1.Focus()
                End If
                aval_Focus = False

            End If
        Catch ex As Exception
        End Try

    End Sub


    Private Sub namayesh_sorat_hesab_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        name_hesab_daftar = combo_ashkhas1.Text
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub

    Private Sub image_yaddasht_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_yaddasht.MouseDown
        name_hesab_daftar = combo_ashkhas1.Text
        Dim win As New yaddasht
    End Sub

    Private Sub noe_poup1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles noe_poup1.PreviewKeyDown
        ' Enter jumps to sharh_babat only when new_record is False.
        If e.Key = System.Windows.Input.Key.Enter And new_record = False Then
            sharh_babat.Focus()
        End If
    End Sub


    Private Sub combo_ashkhas1_ProcessNewValue()
        Dim ashkhas_Window As ashkhas_new
        ' The text typed into combo_ashkhas1 goes into the message and is also passed on its own.
        ' Afterwards the combo is reset to name_hesab_daftar.
        ashkhas_Window = New ashkhas_new(" این نام { " + combo_ashkhas1.Text + " } قبلا تعریف نشده است ", combo_ashkhas1.Text)
        combo_ashkhas1.Text = name_hesab_daftar

    End Sub

    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        ' Delete removes a row only when no cell editor is open, so Delete pressed while editing
        ' still acts on the editor.
        If e.Key = System.Windows.Input.Key.Delete AndAlso view.ActiveEditor Is Nothing Then
            _delete()
        End If
    End Sub


    Private Sub namayesh_sorat_tasvieh_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_tasvieh.MouseDown
        Dim sarfasl As New tasvieh_pardakht
        ' The account code is taken from value_combo, not from the combo's text.
        sarfasl.kod_ashkhas = Me.combo_ashkhas1.value_combo

        Dim win As New Win_Nemoneh
        win.user_control = sarfasl

    End Sub

    Private Sub list_factor_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles list_factor.MouseDown
        ' An empty number is shown as 0. Any other text that is not a whole number is sent as 0
        ' too, so the list opens with no receipt preselected.
        If shomareh.Text = "" Then
            shomareh.Text = "0"
        End If
        Dim mon1 As New shomareh_kharid_frosh(3, num_Integer(shomareh.Text), tarikh_persianDatePicker.text)

        ' namayesh_faktor_entekhabi is attached before ShowDialog so a choice made in the dialog is handled before
        ' faktor_moshakhas runs once it closes.
        AddHandler mon1.entekhab_Event, AddressOf namayesh_faktor_entekhabi

        mon1.ShowDialog()
        ' faktor_moshakhas runs after the dialog closes whether or not a choice was made, and
        ' focus then moves to tarikh_naghdi.
        faktor_moshakhas()

        tarikh_naghdi.Focus()
    End Sub
    Private Sub label_shomareh_MouseDown1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles label_shomareh.MouseDoubleClick, label_tarikh.MouseDoubleClick
        Try
            ' A current row is required, so the handler returns when no rows are visible.
            If Grid.VisibleRowCount = 0 Then
                Return
            End If
            ' Each check returns early: sabt must be unchecked, dasrasi_sabt_eslah must allow this
            ' row's tarikh_ghabz_daryaft and kod_sandoghdar under Me.Uid, and the confirmation
            ' must be Yes.
            If sabt.ischecked Then
                msgbox1("برای تغییر شماره و تاریخ قبض بایستی از ثبت خارج شود", "", 0)
                Return
            End If

            If Not dasrasi_sabt_eslah(Me.Uid, CType(Grid.CurrentItem, DataRowView).Row.Item("tarikh_ghabz_daryaft").ToString, CType(Grid.CurrentItem, DataRowView).Row.Item("kod_sandoghdar").ToString) Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Return
            End If
            If msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", 4, "تغییر شماره و تاریخ فاکتور") <> System.Windows.MessageBoxResult.Yes Then
                Return
            End If
            ' The date comes from the current grid row, while the number comes from shomareh.Text.
            Dim tarikh As DateTime = CType(Grid.CurrentItem, DataRowView).Row.Item("tarikh_ghabz_daryaft")
            Dim shomare As Integer = (shomareh.Text)

            Dim win As New shomareh_tarikh_chang(shomare, tarikh, 2)
            ' The lambda captures win, so ok_tayid receives the dialog that raised okEvent.
            AddHandler win.okEvent, Sub() ok_tayid(win)
            Exit Sub
        Catch ex As Exception

        End Try
    End Sub
End Class
