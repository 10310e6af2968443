Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Windows
Imports System.Windows.Controls
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors

Imports System.Windows.Input
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.Xpf.Core

''' <summary>
''' Shows the buy/sell contract rows from View_afzodani_kharid_frosh in a grid, copies the selected
''' row into the editors, and writes the editors back to afzodani_kharid_frosh as a new row. Edit
''' mode saves by inserting a new row and then deleting the selected one.
''' </summary>
Public Class form_gharardad_kharid_frosh
    Inherits UserControl
    ''' <summary>
    ''' start stays True until page_Loaded has filled the controls. uid is assigned after
    ''' InitializeComponent and is the form key passed to every dasrasi_user permission check and to
    ''' printgrid.
    ''' </summary>
    Public Sub New()
        start = True
        InitializeComponent()
        uid = "قرارداد های خرید و فروش"
    End Sub

#Region "!!!!!!!!!!!!!!!!!!!! get data and set data ================================================== variable"
    ''' <summary>
    ''' Records the last edited cell in old_value, new_value and col_chang_name and raises
    ''' _Changing. Nothing is written to the database here.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged

        ' Negative row handles, such as the new-item row, are ignored.
        If e.RowHandle < 0 Then
            Return
        End If

        row_chang = view.FocusedRowHandle
        If e.Column.FieldName = "name" Then
        End If
        _id = DirectCast(grid.CurrentItem, DataRowView).Item("id").ToString()

        ' If a line below throws, control jumps to L0. For example, when e.OldValue is Nothing,
        ' DBNull.Value.Equals returns False, then e.OldValue.ToString throws, and the change is
        ' recorded with an empty old value.
        On Error GoTo L0
        '********************************************** old value
        Dim intRowHandle As Integer = view.FocusedRowHandle
        ' When both values are non-null, a change is recorded only if their text differs, so 5
        ' replaced by "5" counts as no change. The method returns here either way.
        If Not (DBNull.Value.Equals(e.OldValue)) And Not (DBNull.Value.Equals(e.Value)) Then

            If e.OldValue.ToString <> e.Value.ToString Then
                _Changing = True
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                col_chang_name = e.Column.FieldName
            End If
            Return
        End If

L0:
        ' This is reached when the old value is DBNull or a line above failed. If the new value is
        ' also DBNull, nothing is recorded.
        If Not DBNull.Value.Equals(e.Value) Then
            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Windows virtual-key code for Tab. The Enter handlers send it with flag 0 and then flag 2 (a
    ''' press and then a key-up), so Enter moves focus the way Tab does.
    ''' </summary>
    Private Const VK_TAB As Byte = 9
    Dim _id As String
    Private _eslah As Boolean
    Private _Changing As Boolean
    Private delete_ok As Boolean
    ''' <summary>
    ''' Never assigned, so it stays False, and every Enter-to-Tab handler always fires.
    ''' </summary>
    Private ReadOnly new_record As Boolean
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    Private start As Boolean
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        grid.Focus()
        sql_data1()
        start = False
    End Sub

#Region "!!!!!!!!!!!!!!!!!!!! get data and set data ================================================== FUNKTION"
    ''' <summary>
    ''' If one query throws, the controls after it stay unfilled and the error text is shown.
    ''' combo_kodkhedmat lists kala rows whose group is the first tafzil row with tepe 6 and a name
    ''' matching the pattern; its SelectedValue is full_kod.
    ''' </summary>
    Private Sub sql_data1()
        Try
            combo_kodkhedmat.ItemsSource = databasetable("select full_kod ,name from kala  where groh_kala_id=(SELECT TOP 1 [id] FROM tafzil  where tepe =6 and name like '%خدمات%')").DefaultView
            combo_kodkhedmat.DisplayMemberPath = "name"
            combo_kodkhedmat.SelectedValuePath = "full_kod"
            ' The ids 1 to 3 are what save_insert writes into noe_form and what
            ' grid_SelectedItemChanged selects back from noe_form.
            combo_noe.ItemsSource = databasetable("select 1 as id,'خرید' as noe union select 2 as id,'فروش' as noe union select 3 as id,'خدمات' as noe").DefaultView
            combo_noe.DisplayMemberPath = "noe"
            combo_noe.SelectedValuePath = "id"
            grid.ItemsSource = databasetable("select * from View_afzodani_kharid_frosh")


        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try


    End Sub
#End Region

    Private Sub view_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = Key.Enter And Not new_record Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub
    Private Sub del_record_Click(sender As Object, e As RoutedEventArgs) Handles del_record.Click
        _delete()
    End Sub
    ''' <summary>
    ''' _eslah follows the checkbox. If dasrasi_sabt_eslah refuses for this uid, date and user, the
    ''' box is cleared, which also runs the Unchecked handler and restores the save caption.
    ''' </summary>
    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click
        _eslah = checbox_eslah.IsChecked

        If Not dasrasi_user.dasrasi_sabt_eslah(uid, tarikh_roz, id_user) Then
            msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
            checbox_eslah.IsChecked = False
        End If

    End Sub

    ''' <summary>
    ''' Checked and Unchecked can be raised while XAML is still loading. The IsInitialized guard
    ''' keeps afzodan from being touched before then.
    ''' </summary>
    Private Sub checbox_eslah_Checked(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Checked, checbox_eslah.Unchecked
        If Not IsInitialized Then
            Return
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If

    End Sub

    ''' <summary>
    ''' Copies each column of the current row into its editor. Any exception, for example when there
    ''' is no current row, is swallowed, so the editors after the failing line keep the previous
    ''' row's values.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            row_chang = view.FocusedRowHandle
            combo_moein.Text = DirectCast(grid.CurrentItem, DataRowView).Item("moi_title").ToString
            combo_tafzil.Text = DirectCast(grid.CurrentItem, DataRowView).Item("name").ToString
            combo_kodkhedmat.SelectedValue = DirectCast(grid.CurrentItem, DataRowView).Item("full_kod")
            combo_noe.SelectedValue = DirectCast(grid.CurrentItem, DataRowView).Item("noe_form")
            textbox_sharh.Text = DirectCast(grid.CurrentItem, DataRowView).Item("sharh").ToString
            combo_az_kod.Text = DirectCast(grid.CurrentItem, DataRowView).Item("kod_as").ToString
            combo_ta_kod.Text = DirectCast(grid.CurrentItem, DataRowView).Item("kod_ta").ToString
            ' N0 adds group separators and drops decimals, so 1234567 shows as 1,234,567 under a
            ' culture that uses commas.
            combo_az_ril.Text = String.Format("{0:N0}", DirectCast(grid.CurrentItem, DataRowView).Item("where_ril_as"))
            combo_ta_ril.Text = String.Format("{0:N0}", DirectCast(grid.CurrentItem, DataRowView).Item("where_ril_to"))
            ' Field(Of Boolean?) turns DBNull into Nothing instead of throwing.
            radiobutton_afzayeshi.IsChecked = DirectCast(grid.CurrentItem, DataRowView).Row.Field(Of Boolean?)("kahesh_afzayesh")
            textbox_rilfix.EditValue = DirectCast(grid.CurrentItem, DataRowView).Item("ril_fix")
            ' The stored fraction is shown as a percent, so 0.05 shows as 5. save_insert divides
            ' by 100 again. A null value stays Nothing.
            textbox_rildardasi.EditValue = DirectCast(grid.CurrentItem, DataRowView).Row.Field(Of Double?)("darsadi_faktor") * 100
            tarikh_az.Text = DirectCast(grid.CurrentItem, DataRowView).Item("tarikh_ejra_az").ToString
            tarikh_ta.Text = DirectCast(grid.CurrentItem, DataRowView).Item("tarikh_ejra_ta").ToString
            chekbox_active.IsChecked = DirectCast(grid.CurrentItem, DataRowView).Row.Field(Of Boolean?)("active")
            ' The decrease radio always mirrors the increase radio. When the column is null, Not
            ' Nothing stays Nothing.
            radiobutton_kahesh.IsChecked = Not radiobutton_afzayeshi.IsChecked
        Catch ex As Exception

        End Try
    End Sub

    Private Sub view_InitNewRow(sender As Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle
    End Sub

#Region "!!!!!!!!!!!!!!!!!!!! save data  ================================================== FUNKTION"
    ''' <summary>
    ''' Returns True only after the insert, and the delete when editing, have run and the grid has
    ''' been reloaded. It returns False on a refused permission, a declined confirmation, a "/" in
    ''' an amount, or any failure while building or inserting.
    ''' </summary>
    Public Function save_insert() As Boolean
        If Not dasrasi_user.dasrasi_sabt_save(uid, tarikh_roz) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If

        ' Reset on every call. It is set only when edit mode is on and the user confirms the edit.
        delete_ok = False
        If checbox_eslah.IsChecked = True Then
            If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", vbYesNo, "اصلاح رکورد") = vbYes Then
                delete_ok = True
            Else
                Return False
            End If
        End If

        Try
            ' Amount text containing "/" is rejected before anything is written. The message asks
            ' the user to change the system decimal symbol.
            If InStr(textbox_rilfix.Text, "/") > 0 Or InStr(textbox_rildardasi.Text, "/") > 0 Then
                payam_msgbox("لطفا ممیز سیستم را در کنترل پنل  تغییر دهید در آدرس change date,time,or number format>format>persian>addittional setting>     National =ابتدا ریست و بعدا آخرین گزینه ")

                Return False
            End If

            If Not dasrasi_user.dasrasi_sabt_save(uid, tarikh_roz) Then
                payam_msgbox("این امکان برای شما تعریف نشده")

                Return False
            End If

            ' Values are concatenated into the SQL with single quotes doubled, so O'Neil becomes
            ' O''Neil. The percent box is stored as a fraction, so 12.5 becomes 0.125. If either
            ' boolean box is Nothing, IsChecked.Value throws and the outer handler reports an
            ' incomplete field.
            Dim save_new As Object = "INSERT INTO afzodani_kharid_frosh " & _
             " ([full_kod],[kod_as],[kod_ta],[sharh],[where_ril_as],[where_ril_to],[ril_fix],[darsadi_faktor],[noe_form],[kod_moein],[tarikh_ejra_az],[tarikh_ejra_ta],[kahesh_afzayesh],[active],[kod_tafzili]) " & _
         " VALUES('" & Replace(CStr(combo_kodkhedmat.SelectedValue), "'", "''") & "','" & Replace(combo_az_kod.Text, "'", "''") & "','" & Replace(combo_ta_kod.Text, "'", "''") & "',N'" & Replace(textbox_sharh.Text, "'", "''") & "','" & Replace(combo_az_ril.Text, "'", "''") & "','" & Replace(combo_ta_ril.Text, "'", "''") & "','" & Replace(textbox_rilfix.Text, "'", "''") & "','" & (textbox_rildardasi.EditValue / 100).ToString & "','" & Replace(CStr(combo_noe.SelectedValue), "'", "''") & "','" & Replace(CStr(combo_moein.value_combo), "'", "''") & "','" & Replace(tarikh_az.Text, "'", "''") & "','" & Replace(tarikh_ta.Text, "'", "''") & "','" & radiobutton_afzayeshi.IsChecked.Value & "','" & chekbox_active.IsChecked.Value & "','" & Replace(CStr(combo_tafzil.value_combo), "'", "''") & "')"

            ' The insert runs before the delete, so a failed insert leaves the original row in
            ' place.
            tak_Data(save_new)
            If delete_ok Then
                Try
                    ' The row deleted is whatever grid.CurrentItem is at save time. If the delete
                    ' fails, the message is shown but the new row remains, and the grid is still
                    ' reloaded.
                    save_new = "delete  afzodani_kharid_frosh  where id = " + DirectCast(grid.CurrentItem, DataRowView).Item("id").ToString
                    sqlExecute(save_new)
                Catch ex As Exception
                    msgbox1(ex.Message, "پیام19 سیستم", 0)
                End Try

            End If

        Catch ex As Exception
            ' Any failure in building or running the insert ends here, without reloading the grid.
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False
        End Try
        grid.ItemsSource = databasetable("select * from View_afzodani_kharid_frosh")
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Checks delete permission, asks for confirmation, deletes the focused row by its id, then
    ''' reloads the grid. Errors from the delete or reload are shown as messages.
    ''' </summary>
    Private Sub _delete()
        grid.Focus()
        If Not dasrasi_user.dasrasi_sabt_delete(uid, tarikh_roz, id_user) Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Return
        End If
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", vbYesNo, "حذف رکورد") = vbYes Then
            Try
                Dim save_new As String
                save_new = "delete  afzodani_kharid_frosh  where id = " + grid.GetCellValue(view.FocusedRowHandle, "id").ToString
                sqlExecute(save_new)
                grid.ItemsSource = databasetable("select * from View_afzodani_kharid_frosh")
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub Image_MouseDown_1(sender As Object, e As MouseButtonEventArgs)

        ' Clears the visual effect of the image that raised the event.
        DirectCast(e.Source, Image).Effect = Nothing
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Hands the grid to printgrid, with uid as its title argument.
        printgrid(grid, uid, "")

    End Sub

    Private Sub image_print_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_print.MouseDown
        Try


        Catch ex As Exception

        End Try

    End Sub

#Region "!!!!!!!!!!!!!!!!!!!! messen KEYDOWN  ================================================== FUNKTION"
    ''' <summary>
    ''' These panels use the same Enter-to-Tab behaviour as the grid view.
    ''' </summary>
    Private Sub group_vorod_data_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles stack_vorod_data.PreviewKeyDown
        If e.Key = Key.Enter And Not new_record Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub
    Private Sub group_vorod_data2_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles stack_vorod_data2.PreviewKeyDown
        If e.Key = Key.Enter And Not new_record Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub

    Private Sub group_vorod_1_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles group_vorod_1.PreviewKeyDown
        If e.Key = Key.Enter And Not new_record Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub

#End Region

    ''' <summary>
    ''' DragEnter is also wired here, so dragging something over the button triggers a save. Focus
    ''' returns to combo_moein whether or not the save succeeded.
    ''' </summary>
    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click, afzodan.DragEnter
        save_insert()
        combo_moein.Focus()
    End Sub

    Private Sub grid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles grid.PreviewKeyDown

    End Sub

    ''' <summary>
    ''' Runs the Slider command chosen by GetCommand against the active editor.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey(sender As Object, e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub
    ''' <summary>
    ''' Plus and minus keys activate the editor only when pressed with no modifier or with Ctrl
    ''' alone.
    ''' </summary>
    Private Sub TextEditSettings_GetIsActivatingKey(sender As Object, e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub
    Private Sub TextEditSettings_ProcessActivatingKey2(sender As Object, e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub
    Private Sub TextEditSettings_GetIsActivatingKey2(sender As Object, e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub
    ''' <summary>
    ''' An unmodified key gives a small step, and any modifier gives a large one, so Ctrl+OemPlus
    ''' maps to IncreaseLarge. Keys other than plus and minus return Nothing.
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

    Private Sub col_error_value(sender As Object, e As GridCellValidationEventArgs)
        Dim val As Double
        val = Convert.ToDouble(e.Value, e.Culture)

        If val <= 0 OrElse 999000000000 < val Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub
    ''' <summary>
    ''' Only an upper limit applies: 10 passes, 10.5 fails, and negative values pass.
    ''' </summary>
    Private Sub col_error_darsad_sood(sender As Object, e As GridCellValidationEventArgs)
        Dim val As Double
        val = Convert.ToDouble(e.Value, e.Culture)

        If 10 < val Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub
End Class
