' Runs the receipt screen: it posts and unposts a receipt, moves between receipts, adds payment
' rows, edits grid cells and refreshes lookups. The `sabt` check box is the receipt's posted flag
' and is shared across the file. While it is checked, `sabt_Checked` disables the add, delete and
' edit controls, and grid edits are refused. The receipt is identified by
' `tarikh_persianDatePicker.text` and `shomareh.Text`, and its rows sit in `grid`. `sabt_Click`
' stores the flag, creates or removes vouchers row by row, and then reloads the grid from
' `daryaft_shomareh`. Any navigation image other than delete first posts an unposted receipt.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports DevExpress.Xpf.Grid
Partial Public Class daryaft_form
    Inherits System.Windows.Controls.UserControl

    '-----------------------------------ثبت
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Clears whatever visual effect was on the clicked image, so it returns to its plain look
        ' as soon as it is pressed.
        CType(e.Source, Controls.Image).Effect = Nothing
        '-----------------sabt ya bargasht
        If CType(e.Source, Controls.Image).Name <> "delete_factor" And Not sabt.ischecked Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        '-----------------before or after 
        If CType(e.Source, Controls.Image).Name.ToString = "ghbli" Then faktor_ghabli()
        If CType(e.Source, Controls.Image).Name.ToString = "badi" Then faktor_badi()
        If CType(e.Source, Controls.Image).Name.ToString = "factor_jadid" Then factorjadid()
        If CType(e.Source, Controls.Image).Name.ToString = "avalin_factor" Then avalin_faktor()
        If CType(e.Source, Controls.Image).Name.ToString = "akharin_factor" Then akharin_faktor()
        ' After the whole receipt is removed, the screen moves on to the next receipt so that it
        ' does not keep showing deleted rows.
        If CType(e.Source, Controls.Image).Name.ToString = "delete_factor" Then
            _delete_kol_factor()
            faktor_badi()
        End If
    End Sub

    '------------------------------------------------- meneh_hesab
    Private Sub afzodan_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.Click, afzodan.DragEnter
        ' A row is added only when the receipt date passes the fiscal-year check. Otherwise the
        ' message shows the year's start and end, and focus goes back to the date picker.
        If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        ' The row is saved first, then `meneh_hesab` refills the amount boxes, and focus moves to
        ' the date field of this handler's tab (the cash date here).
        save_insert()
        meneh_hesab()
        tarikh_naghdi.Focus()
    End Sub

    ''' <summary>
    ''' Same flow as `afzodan_Click`, except that focus ends on the deposit date field.
    ''' </summary>
    Private Sub afzodan1_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan1.Click, afzodan1.DragEnter
        If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        save_insert()
        meneh_hesab()
        tarikh_varizi.Focus()
    End Sub

    ''' <summary>
    ''' Same flow as `afzodan_Click`, except that focus ends on the cheque date field.
    ''' </summary>
    Private Sub afzodan2_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan2.Click, afzodan2.DragEnter
        If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        save_insert()
        meneh_hesab()
        tarikhchek.Focus()
    End Sub

    ''' <summary>
    ''' Prefills the four amount boxes with the selected person's remaining balance, but only when
    ''' `_index_noe_daryaft` is 2. Any other value leaves the boxes untouched. Any exception is
    ''' swallowed, so a failed lookup leaves whatever was already written.
    ''' </summary>
    Private Sub meneh_hesab()
        Try
            '---------------faghat tedad--------------------
            If _index_noe_daryaft = 2 Then
                ' All four boxes are zeroed first, so every early exit below leaves them at 0
                ' rather than at a stale amount.
                Me.ril_naghdi.EditValue = Convert.ToDouble(0)
                Me.ril_varizi.EditValue = Convert.ToDouble(0)
                Me.ril_chek.EditValue = Convert.ToDouble(0)

                Me.ril_arz.EditValue = Convert.ToDouble(0)

                ' If the combo text contains either of the two fixed words, the person is not
                ' looked up and the boxes stay at 0.
                If InStr(Me.combo_ashkhas1.Text, "متفرقه") > 0 Or InStr(Me.combo_ashkhas1.Text, "اشخاص") > 0 Then Exit Sub

                ' Takes the `mandeh` of the highest-`radif` row of the person's account statement.
                ' Single quotes in the code are doubled so that it fits inside the SQL string
                ' literal.
                Dim mand As Double = takdata_execute_table.tak_Data("SELECT top(1)  mandeh FROM  dbo.sorat_hesab_kol('" & Replace(Me.combo_ashkhas1.value_combo, "'", "''") & "', '1') ORDER BY radif DESC")
                mand = num(mand)
                ' Only a zero or positive balance is copied, so a balance of 1500 fills all four
                ' boxes while -200 leaves them at 0.
                If mand >= 0 Then
                    Me.ril_naghdi.EditValue = mand
                    Me.ril_varizi.EditValue = mand
                    Me.ril_chek.EditValue = mand
                    Me.ril_arz.EditValue = mand
                End If

            End If
            Exit Sub

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    '------------------------------------------------- end meneh_hesab


    Private Sub ril_ezafeh_KeyDown(sender As Object, e As KeyEventArgs) Handles ril_ezafeh.KeyDown
        ' Enter in this amount box jumps to its add button, so the row can be added from the
        ' keyboard. The deposit and cheque boxes below do the same for their own buttons.
        If e.Key = Input.Key.Return Then
            afzodan.Focus()
        End If
    End Sub

    Private Sub ril_varizi_KeyDown(sender As Object, e As KeyEventArgs) Handles ril_varizi.KeyDown
        If e.Key = Input.Key.Return Then
            afzodan1.Focus()
        End If
    End Sub

    Private Sub ril_chek_KeyDown(sender As Object, e As KeyEventArgs) Handles ril_chek.KeyDown
        If e.Key = Input.Key.Return Then
            afzodan2.Focus()
        End If
    End Sub


    Private Sub grid_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles grid.PreviewKeyDown

    End Sub

    ''' <summary>
    ''' Opens the cell-edit window for the double-clicked cell after a series of refusals. It
    ''' refuses a posted receipt, a date or cashier the user may not edit, a row whose description
    ''' contains "*", and a cheque that already has a hand-over or collection date. Any exception,
    ''' such as a double-click with no current row, ends silently.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' `ii` is created before the checks and is only wired up when every check passes.
            Dim ii As New eslah_ok_closure
            ii.form = Me
            If sabt.ischecked = True Then
                payam_msgbox("برای اصلاح بایستی فاکتور را از ثبت خارج نماپید ")
                Exit Sub
            End If
            ' On refusal the edit check box is also cleared, so the screen does not stay in edit
            ' mode.
            If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, grid.CurrentItem("tarikh"), grid.CurrentItem("kod_sandoghdar")) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده")
                checbox_eslah.IsChecked = False
                Exit Sub
            End If
            Dim field_name As String = grid.CurrentColumn.FieldName
            ' The grid column `ril_daryafti` is passed on under the name `ril`.
            If field_name = "ril_daryafti" Then field_name = "ril"

            ' The value sent as the old value is the column's header, not the cell's earlier
            ' content.
            Dim old_value = CType(grid.CurrentColumn, DevExpress.Xpf.Grid.GridColumn).Header
            Dim new_value = grid.CurrentCellValue
            Dim id_row = grid.CurrentItem("id")

            Dim sharh_row = grid.CurrentItem("sharh")
            Dim noe As Integer = 0
            ' `noe` tells the edit window the column type: 1 for a String column, 0 for anything
            ' else.
            If grid.CurrentColumn.FieldType.Name = "String" Then noe = 1


            ii.focused_row = view.FocusedRowHandle
            If InStr(grid.CurrentItem("sharh"), "*") > 0 Then
                payam_msgbox("چون این دریافت مربوط به دریافت فاکتور فروش است , قابل اصلاح نیست")
                Exit Sub
            End If
            ' `ToString` on both dates means a row whose value is Nothing or DBNull here throws,
            ' and the catch below ends the method.
            If grid.CurrentItem("tarikh_vosul_vagozari").ToString <> "" Or grid.CurrentItem("tarikh_vagozari").ToString <> "" Then
                payam_msgbox("چون برای این چک قبلا عملیات واگذاری / وصول / .. اعمال شده است , قابل اصلاح نیست")
                Exit Sub
            End If

            ' The literal 8 and the row id are passed unchanged to `eslah_kharid_frosh` together
            ' with the field, header and cell value.
            Dim w As New eslah_kharid_frosh(sharh_row, field_name, old_value, new_value, 8, id_row, noe)
            ' ii.namayesh_mojadad runs when the edit window confirms. ii.form and ii.focused_row hold the form and the
            ' focused row handle for it.
            AddHandler w.okEvent, AddressOf ii.namayesh_mojadad
        Catch ex As Exception
            ' Errors are swallowed with no message, so a failed edit attempt looks like nothing
            ' happened.
            Exit Sub
        End Try

    End Sub

#Region "DragEnter"

    ''' <summary>
    ''' Runs once `TextEditSettings_GetIsActivatingKey` has accepted the key. It executes the slider
    ''' command chosen by `GetCommand` against the editor core, so plus and minus change the value
    ''' directly.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim cmd As RoutedCommand = GetCommand(e)
        If cmd IsNot Nothing Then cmd.Execute(Nothing, e.EditCore)
    End Sub

    ''' <summary>
    ''' Plus or minus, on the keypad or the main keyboard, opens the editor only with no modifier or
    ''' with Ctrl. Shift and Alt combinations are left alone.
    ''' </summary>
    Private Sub TextEditSettings_GetIsActivatingKey(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub
    '------------
    Private Sub TextEditSettings_ProcessActivatingKey2(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim cmd As RoutedCommand = GetCommand(e)
        If cmd IsNot Nothing Then cmd.Execute(Nothing, e.EditCore)
    End Sub
    Private Sub TextEditSettings_GetIsActivatingKey2(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub

    ''' <summary>
    ''' Plus maps to increase and minus to decrease. With no modifier the step is small; with any
    ''' modifier (in practice Ctrl) it is large. Any other key yields Nothing, and the caller then
    ''' does nothing.
    ''' </summary>
    Private Function GetCommand(ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs) As RoutedCommand
        Select Case e.Key
            Case Key.Add, Key.OemPlus
                Return If(e.Modifiers = ModifierKeys.None, Slider.IncreaseSmall, Slider.IncreaseLarge)
            Case Key.Subtract, Key.OemMinus
                Return If(e.Modifiers = ModifierKeys.None, Slider.DecreaseSmall, Slider.DecreaseLarge)
        End Select
        Return Nothing
    End Function

    Private Sub col_error_value(ByVal sender As Object, ByVal e As GridCellValidationEventArgs)
        Dim value As Double

        value = Convert.ToDouble(e.Value, e.Culture)
        ' The allowed range is above 0 up to 999000000000. For example, 0 and -5 fail,
        ' 999000000000 passes, and 999000000001 fails.
        If value <= 0 OrElse value > 999000000000 Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub
    Private Sub col_error_darsad_sood(ByVal sender As Object, ByVal e As GridCellValidationEventArgs)
        Dim value As Double

        value = Convert.ToDouble(e.Value, e.Culture)
        ' Only values above 10 are flagged: 10 passes and 10.5 fails. Zero and negative values are
        ' not checked here.
        If value > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

#End Region
    '-------------------DragEnter
    Private Sub Image_MouseDown_2(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)


    End Sub

    '------------------------------------------------- TAB controler
    Private Sub tabcontrol1_SelectionChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Core.TabControlSelectionChangedEventArgs) Handles tabcontrol1.SelectionChanged
        ' Selection events raised while the control is still initialising are ignored.
        If Not Me.IsInitialized Then Exit Sub


        Dim st As String
        st = "1"
        Dim ScaleTransformOutOne As New ScaleTransform
        ScaleTransformOutOne.ScaleX = st
        Dim ScaleTransformInOne As New ScaleTransform
        st = "1"
        ScaleTransformInOne.ScaleX = st
        Dim sbout As New SolidColorBrush
        sbout.Color = Colors.DarkRed
        Dim sbin As New SolidColorBrush
        sbin.Color = Colors.Green

        ' The newly selected tab turns dark red and the old one green. Both scales are set to 1,
        ' since the string "1" converts to the Double 1.
        CType(e.NewSelectedItem, DevExpress.Xpf.Core.DXTabItem).RenderTransform = ScaleTransformOutOne
        CType(e.NewSelectedItem, DevExpress.Xpf.Core.DXTabItem).Foreground = sbout
        Try


            ' On the very first selection there is no old item, so the cast fails and the catch
            ' skips the recolouring.
            CType(e.OldSelectedItem, DevExpress.Xpf.Core.DXTabItem).RenderTransform = ScaleTransformInOne
            CType(e.OldSelectedItem, DevExpress.Xpf.Core.DXTabItem).Foreground = sbin


        Catch ex As Exception

        End Try

        ' When there was no previous tab, the method stops here, so `_index_tabcontrol1` and the
        ' picture are not set for the initial selection.
        If e.OldSelectedIndex = -1 Then Exit Sub
        _index_tabcontrol1 = e.NewSelectedIndex

        ' Each of the four tabs (indexes 0 to 3) shows its own picture in `ask1`. Any other index
        ' keeps the current picture.
        Select Case e.NewSelectedIndex
            Case 0
                ask1.Source = New BitmapImage(New Uri("/ObroTo;component/Assets/Pic/Paper Money.png", UriKind.Relative))
            Case 1
                ask1.Source = New BitmapImage(New Uri("/ObroTo;component/Assets/Pic/kart.jpg", UriKind.Relative))
            Case 2
                ask1.Source = New BitmapImage(New Uri("/ObroTo;component/Assets/Pic/chek.jpg", UriKind.Relative))
            Case 3
                ask1.Source = New BitmapImage(New Uri("/ObroTo;component/Assets/Pic/dolar.jpg", UriKind.Relative))
        End Select
    End Sub
    '-------------------------------------------------
    Private Sub sabt_Checked(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Every editing control is enabled exactly when the receipt is unposted, so a posted
        ' receipt cannot be added to, deleted or edited.
        Me.del_record.IsEnabled = Not sabt.ischecked
        Me.checbox_eslah.IsEnabled = Not sabt.ischecked

        Me.afzodan.IsEnabled = Not sabt.ischecked
        Me.afzodan1.IsEnabled = Not sabt.ischecked
        Me.afzodan2.IsEnabled = Not sabt.ischecked
        Me.afzodan3.IsEnabled = Not sabt.ischecked

        Me.delete_factor.IsEnabled = Not sabt.ischecked

    End Sub

    ''' <summary>
    ''' Creates the accounting vouchers for every row of the current receipt by calling
    ''' `update_asnad_daryaft` in mode 2 with the row's id.
    ''' </summary>
    Public Sub sabt_faktor()
        ' The date is compared as text. An empty date, or "1299/12/29", sorts below "1300/01/01"
        ' and stops the method, as do an empty number and an empty grid.
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then Exit Sub

        Dim saf As Integer = 0

        Dim sql As String
        Try
            Dim i As Integer
            ' `saf` is 1 only for the last row, so for three rows the calls pass 0, 0 and 1.
            For i = 0 To grid.DataController.VisibleListSourceRowCount - 1
                If i = grid.DataController.VisibleListSourceRowCount - 1 Then
                    saf = 1
                Else
                    saf = 0
                End If
                sql = "exec dbo.update_asnad_daryaft 2," & Convert.ToDouble(grid.GetCellValue(i, "id")) & "," & saf
                tak_Data(sql)
            Next
            ' The confirmation is shown only when `msgbox_sabt` is set.
            If msgbox_sabt Then payam_msgbox("قبض دریافت  ثبت شد")

        Catch ex As Exception
            payam_msgbox(ex.Message)
            ' A failed posting leaves the receipt unposted: the stored flag is put back, and sabt_Click,
            ' seeing the box unchecked, removes the vouchers already made.
            sabt.ischecked = False
            sqlExecute("update daryaft set sabt = 0 where tarikh_ghabz_daryaft = @tarikh and shomareh_ghabz_daryaft = @shomareh", New SqlClient.SqlParameter("@tarikh", tarikh_persianDatePicker.text), New SqlClient.SqlParameter("@shomareh", num_Integer(shomareh.Text)))
        End Try

    End Sub


    ''' <summary>
    ''' Handles a change of the posted check box. By the time it runs the box already holds its new
    ''' state, so every refusal toggles it back to undo the change.
    ''' </summary>
    Private Sub sabt_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' With no rows there is nothing to post, and the box is left as it was toggled.
        If grid.VisibleRowCount = 0 Then Exit Sub

        Try

            ' The access check uses the current row's receipt date and cashier code. An exception
            ' here, for example with no current row, also undoes the toggle.
            If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, grid.CurrentItem("tarikh_ghabz_daryaft").ToString, grid.CurrentItem("kod_sandoghdar").ToString) = False Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If
        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End Try

        ' `chek_eslah_delete` checks the receipt date, and a refusal undoes the toggle.
        If chek_eslah_delete(tarikh_persianDatePicker.text) = False Then
            payam_msgbox("امکان برگشت ثبت برای روزهای قبل برای شما تعریف نشده")
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If

        ' Receipt number 1 with payer code 999999 is refused and must be handled from the
        ' opening-period screen.
        If grid.CurrentItem("shomareh_ghabz_daryaft") = 1 Then
            If grid.CurrentItem("kod_pardakht_konandeh") = "999999" Then
                payam_msgbox("این چک مربوط به اول دوره است بایستی در اول دوره  برگشت یا سند صادر شود")
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If
        End If

        Dim hm As String

        ' A number box that is empty or holds anything but digits is refused.
        If tarikh_persianDatePicker.text < "1300/01/01" Or Not numer_or_string(shomareh.Text) Or grid.VisibleRowCount = 0 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub

        End If

        If Not sabt.ischecked Then
            hm = "آيا مايليد دریافت ها از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
        Else
            hm = "آيا مايليد دریافتها ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If
        ' Only the user's click asks; the posting that runs when the receipt is left
        ' (sabt_Click(Nothing, Nothing)) goes on unasked.
        If sender IsNot Nothing AndAlso MessageBox.Show(hm, "پیام سیستم", MessageBoxButton.YesNo) <> MessageBoxResult.Yes Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If

        Dim sql As String

        ' The flag is written as the Boolean's text, and the number is converted with
        ' `Convert.ToInt32`, which the digit check above guards.
        sql = "update  daryaft  set sabt ='" & sabt.ischecked & "' where  tarikh_ghabz_daryaft ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and   shomareh_ghabz_daryaft = " & Convert.ToInt32(shomareh.Text)
        sqlExecute(sql)

        ' The flag is stored before vouchers are created (mode 2) or removed (mode 3, one call per
        ' row). A failed posting unchecks the box and stores the flag back, so the removal runs
        ' after it as well.
        If sabt.ischecked Then sabt_faktor()
        ' Removal calls mode 3 once per row. An error shows its message and stops the loop,
        ' leaving any remaining rows unprocessed.
        If Not sabt.ischecked Then


            Try

                Dim i As Integer

                For i = 0 To grid.DataController.VisibleListSourceRowCount - 1
                    sql = "exec dbo.update_asnad_daryaft 3," & Convert.ToDouble(grid.GetCellValue(i, "id")) & ",0"
                    sqlExecute(sql)
                Next


            Catch ex As Exception

                payam_msgbox(ex.Message)
            End Try
        End If
        ' The grid is reloaded in every case that gets this far, so it shows the stored state
        ' after posting or removal.
        grid.ItemsSource = databasetable(" select * from dbo.daryaft_shomareh('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')")

    End Sub
    '-------------------------------------------------
    Private Sub ril_ezafeh_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles ril_ezafeh.EditValueChanged
        ' Changing the addition box resets the discount box to zero, and the handler below does
        ' the reverse.
        ril_takhfif.Text = 0
    End Sub
    '----------------------------------
    Private Sub ril_takhfif_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles ril_takhfif.EditValueChanged
        ril_ezafeh.Text = 0
    End Sub


    '------------------------------------  print grid
    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' The grid is printed under a title built from the receipt number and date.
        printgrid(grid, Me.Uid, " صورت دریافت  شماره  " & shomareh.Text & " تاریخ " & tarikh_persianDatePicker.text)
    End Sub
    '----------------------------------


    Private Sub chek_faktor_roz_or_kol_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles chek_faktor_roz_or_kol.Checked, chek_faktor_roz_or_kol.Unchecked
        ' Both checking and unchecking recompute the sales balance, but only after the control has
        ' initialised.
        If Not Me.IsInitialized Then Exit Sub
        mandeh_frosh()

    End Sub

    Private Sub namayesh_motalebat_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat.MouseDown

        ' A returned code is applied to the person combo only when it is non-empty. An empty
        ' result leaves the selection unchanged, and the handler below does the same for its own
        ' lookup.
        Dim s_h As String = payam_kod_bedehkaran_ril(0)
        If s_h > "" Then
            combo_ashkhas1.value_combo = s_h
        End If

    End Sub

    Private Sub namayesh_motalebat_tala_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_motalebat_tala.MouseDown

        Dim s_h As String = payam_kod_bedehkaran_tala()
        If s_h > "" Then
            combo_ashkhas1.value_combo = s_h
        End If

    End Sub


    Private Sub image_refresh_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        refresh_dada()

    End Sub

    Private Sub refresh_dada()
        tarikh_shomareh_old = ""
        ' Reloads the bank list from `tafzil` rows with `tepe` = 1 and clears
        ' `tarikh_shomareh_old`.
        Dim _ct As String = "SELECT [id],[name],[tepe]  FROM tafzil  where tepe=1"
        combo_bankha.ItemsSource = databasetable(_ct).DefaultView

        mandeh_frosh()
        ' Reloads the grid for the current number and date, then calls `akharin_faktor`, which
        ' runs last.
        grid.ItemsSource = databasetable(" select * from dbo.daryaft_shomareh('" & num(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')")
        akharin_faktor()
    End Sub
    ''' <summary>
    ''' Only calls `akharin_faktor`, without the bank, balance and grid reloads done by
    ''' `refresh_dada`.
    ''' </summary>
    Private Sub refresh_shomareh()
        akharin_faktor()
    End Sub

End Class
