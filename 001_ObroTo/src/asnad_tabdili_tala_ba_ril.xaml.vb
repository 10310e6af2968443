Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Editors.Settings
Imports System.Data
Imports DevExpress.Xpf.Grid


Public Class asnad_tabdili_tala_ba_ril
    ''' <summary>
    ''' Stays True only until the end of the first Loaded event, so the number list and the first
    ''' voucher are loaded once even when Loaded fires again, for example after a child form's
    ''' content is swapped back out.
    ''' </summary>
    Dim start As Boolean = True
    ''' <summary>
    ''' Virtual-key code that the form-level key handler passes to keybd_event, so a press of Enter
    ''' also sends a Tab.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' Mirrors checbox_eslah after each click. The grid handlers read the checkbox itself, not this
    ''' field.
    ''' </summary>
    Dim _eslah As Boolean
    ''' <summary>
    ''' The fields from here to row_chang hold one pending cell edit. view_CellValueChanged fills
    ''' them, and the grid's row-change and column-change handlers either save them through
    ''' save_chang or roll them back.
    ''' </summary>
    Dim _Changing As Boolean
    ''' <summary>
    ''' old_value and new_value are compared as strings. When they are equal, nothing is pending and
    ''' both focus handlers return at once.
    ''' </summary>
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    ''' <summary>
    ''' Id of the grid row whose cell was last edited. save_chang puts it in the WHERE clause.
    ''' </summary>
    Dim _id As String
    ''' <summary>
    ''' ReadOnly and not set in New, so it holds False. Every Enter-key check on it therefore
    ''' passes.
    ''' </summary>
    Private ReadOnly new_record As Boolean
    ''' <summary>
    ''' Snapshot of the selected row's number and date, taken in grid_SelectedItemChanged.
    ''' </summary>
    Dim shomareh_farei_old As Integer
    Dim tarikh_old As String
    ''' <summary>
    ''' Reset to 0 by factorjadid. textbox_credit_GotFocus copies it into the credit box only when
    ''' it is positive.
    ''' </summary>
    Dim jam As Double
    ''' <summary>
    ''' ReadOnly with its default False, so combo__shomareh_SelectionChanged never exits because of
    ''' it.
    ''' </summary>
    Private ReadOnly combo_not_chage As Boolean
    ''' <summary>
    ''' Set True by factorjadid, and by namayesh_factor when the loaded voucher's first row has no
    ''' positive id.
    ''' </summary>
    Dim factor_new As Boolean
    ''' <summary>
    ''' The number proposed for a new voucher: the last number in the list plus one.
    ''' </summary>
    Dim shomareh_jadid As String
    Public tarikh As String
    ''' <summary>
    ''' Cache key made of the date text followed by the number text of the voucher last loaded.
    ''' namayesh_factor skips the query when the key is unchanged, so callers clear this to force a
    ''' reload.
    ''' </summary>
    Dim tarikh_shomareh_old As String
    ''' <summary>
    ''' Holds this page's own content while a child form is shown in its place. exit_form puts it
    ''' back.
    ''' </summary>
    Dim _Content As Object
    Dim old_key As Key
    ''' <summary>
    ''' The AddHandler calls in page_Loaded run only while this is False. Without it, each Loaded
    ''' event would attach the handlers again and each click would run them several times.
    ''' </summary>
    Dim handlers_added As Boolean

    Public Sub New( )
        InitializeComponent()
        ' This Uid is the key passed to the dasrasi_* permission checks and to printgrid, so
        ' changing it changes which permissions apply.
        Me.Uid = "تبادلات طلا با ریال"
    End Sub

    ''' <summary>
    ''' On every load this wires handlers once, focuses the number box and copies mazaneh_tala into
    ''' the rate box. Only on the first load does it fill the voucher-number list and open a
    ''' voucher.
    ''' </summary>
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        If Not handlers_added Then
            AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Click, AddressOf sabt_Click
            ' Clicking the label also runs sabt_Click, so the label acts as a second trigger for
            ' the checkbox logic.
            AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        End If
        shomareh.Focus()
        If Not handlers_added Then
            AddHandler combo_tafzil1.SelectedIndexChanged, AddressOf ashkhas_SelectedIndexChanged
            handlers_added = True
        End If
        ' This runs on every load, so the shared rate overwrites any rate typed earlier.
        textbox_nerkh_roz_tala.Value = mazaneh_tala


        If start Then
            shomareh_update_data()
            ' When noe_namayesh is 0 a blank voucher with the next number opens. Any other value
            ' shows the last existing voucher.
            If noe_namayesh = 0 Then
                factorjadid()
            Else
                akharin_faktor()
            End If
            hesabha_shish_sathi.IsChecked = hesabha_panj_sathi
            ' Called directly because setting IsChecked to a value it already has raises no event.
            ' The call also writes the option back to the options table.
            hesabha_shish_sathi_Checked(Nothing, Nothing)
        End If
        start = False
    End Sub

    Private Sub shomareh_update_data()
        ' The navigation methods move through this list by index, so its row order sets what
        ' counts as previous, next, first and last.
        combo__shomareh.ItemsSource = databasetable(" select * from dbo.shomareh_asnad_hesabdari(1) ").DefaultView
    End Sub

    ''' <summary>
    ''' Takes no parameters, which VB's relaxed delegates allow. It copies the chosen party's text
    ''' and value into the shared daftar fields.
    ''' </summary>
    Private Sub ashkhas_SelectedIndexChanged()
        name_hesab_daftar = combo_tafzil1.Text
        kode_hesab_daftar = combo_tafzil1.value_combo

    End Sub

    Private Sub del_record_Click( sender As Object,  e As System.Windows.RoutedEventArgs) Handles del_record.Click
        _delete()

    End Sub

    ''' <summary>
    ''' Records the edit-mode state and, when rows exist, checks edit permission for the current
    ''' row's date and kod_hesabdar. A refusal, or any exception such as a missing current row,
    ''' unchecks the box again.
    ''' </summary>
    Private Sub checbox_eslah_Click( sender As Object,  e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = Me.checbox_eslah.IsChecked

            If grid.VisibleRowCount = 0 Then Exit Sub
            If Not dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh").ToString, CType(grid.CurrentItem, DataRowView)("kod_hesabdar").ToString) Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Exit Sub
            End If

        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try

    End Sub

    ''' <summary>
    ''' The IsInitialized guard skips events raised while the XAML is still being built. A Nothing
    ''' value compares as not True, so the save caption is shown.
    ''' </summary>
    Private Sub checbox_eslah_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Checked, checbox_eslah.Unchecked
        If Not Me.IsInitialized Then Exit Sub
        Dim a As Boolean = True
        If (Me.checbox_eslah.IsChecked = a) Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If
    End Sub

    ''' <summary>
    ''' Captures a cell edit for later saving instead of writing it at once. The save or rollback
    ''' happens when focus leaves the row or column.
    ''' </summary>
    Private Sub view_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative row handles are skipped here, so those edits are never recorded.
        If e.RowHandle < 0 Then Exit Sub
        row_chang = view.FocusedRowHandle


        If e.Column.FieldName = "name" Then

        End If

        _id = CType(grid.CurrentItem, DataRowView)("id").ToString

        ' Any runtime error from here on jumps to NewRecord. For example, a null OldValue makes
        ' ToString throw, and the change is then recorded with an empty old value.
        On Error GoTo NewRecord
        Dim EOF As Integer
        
        EOF = view.FocusedRowHandle

        ' Three cases. If both values are present and differ, both are kept. If only the new value
        ' is present, the old value is recorded as empty. If the new value is DBNull, nothing is
        ' recorded and the previous pending state is left as it was.
        If DBNull.Value.Equals(e.OldValue) = False And DBNull.Value.Equals(e.Value) = False Then
            If e.OldValue.ToString = e.Value.ToString Then
                Exit Sub
            End If
            _Changing = True
            old_value = e.OldValue.ToString
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName
        ElseIf DBNull.Value.Equals(e.Value) = False Then
            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName
        End If
        Exit Sub
NewRecord:
        If DBNull.Value.Equals(e.Value) = False Then
            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus moves to another row. Outside edit mode the pending edit is written back to
    ''' the cell and editing is switched off. In edit mode it is saved. Either way old_value and
    ''' new_value end up equal, which marks the edit as handled.
    ''' </summary>
    Private Sub grid_CurrentItemChanged(sender As Object, e As CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        If old_value = new_value Then Exit Sub
        If view.FocusedRowHandle >= 0 And checbox_eslah.IsChecked.Value = False Then
            view.AllowEditing = False
            grid.SetCellValue(row_chang, col_chang_name, old_value)

            grid.RefreshRow(row_chang)
            new_value = old_value
            Exit Sub
        End If
        save_chang()
        old_value = new_value
    End Sub

    ''' <summary>
    ''' Same rollback-or-save rule as grid_CurrentItemChanged, applied when focus moves to another
    ''' column of the same row.
    ''' </summary>
    Private Sub grid_CurrentColumnChanged(sender As Object, e As CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If old_value = new_value Then Exit Sub
        If view.FocusedRowHandle >= 0 And checbox_eslah.IsChecked.Value = False Then
            view.AllowEditing = False
            grid.SetCellValue(row_chang, col_chang_name, old_value)

            grid.RefreshRow(row_chang)
            new_value = old_value
        Else
            save_chang()
            old_value = new_value
        End If

    End Sub

    ''' <summary>
    ''' Writes only the one changed column. For example, column sharh with value a'b on id 42
    ''' becomes "update hesab_asnad_auto set sharh='a''b' where id = 42". If the statement fails,
    ''' the cell is set back to old_value.
    ''' </summary>
    Private Sub save_chang()
        Dim sql_insert As String
        sql_insert = "update hesab_asnad_auto set " & col_chang_name & "='" & new_value.Replace("'", "''") & "' where id = " & _id
        Try
            sqlExecute(sql_insert)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)

            grid.RefreshRow(row_chang)
        End Try


        grid.RefreshRow(row_chang)

    End Sub

    ''' <summary>
    ''' Copies the selected row into the entry controls and snapshots its number and date. Any
    ''' exception is swallowed, so the controls may be left half filled.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged

        Try
            row_chang = view.FocusedRowHandle

            sabt.ischecked = CType(grid.CurrentItem, DataRowView)("sabt")
            tarikh_persianDatePicker.Text = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
            combo_moein.Text = CType(grid.CurrentItem, DataRowView)("moi_title").ToString
            combo_tafzil.Text = CType(grid.CurrentItem, DataRowView)("tafzil_1_name").ToString
            combo_sathe5.Text = CType(grid.CurrentItem, DataRowView)("tafzil_2_name").ToString
            combo_sathe6.Text = CType(grid.CurrentItem, DataRowView)("tafzil_3_name").ToString
            textbox_sharh.Text = CType(grid.CurrentItem, DataRowView)("sharh").ToString
            textbox_debit.Text = CType(grid.CurrentItem, DataRowView)("debit").ToString
            textbox_credit.Text = CType(grid.CurrentItem, DataRowView)("credit").ToString
            shomareh_farei.Text = CType(grid.CurrentItem, DataRowView)("shomareh_sanad").ToString
            Dim moded_label As String
            ' Takes the sixth character from the end of shomareh_auto. "12345678" gives Right 6 =
            ' "345678" and then Left 1 = "3". Because that is not "1", the shomareh column
            ' replaces shomareh_sanad in the box.
            moded_label = Left(Right(CType(grid.CurrentItem, DataRowView)("shomareh_auto").ToString, 6), 1)
            If moded_label <> "1" Then
                shomareh_farei.Text = CType(grid.CurrentItem, DataRowView)("shomareh").ToString
            End If
            ' Convert.ToInt32 throws on empty or non-numeric text. The catch then skips the date
            ' snapshot and the label_auto update.
            shomareh_farei_old = Convert.ToInt32(shomareh_farei.Text)
            tarikh_old = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
            Dim asnad_pish_namayesh_tree As Object
            asnad_pish_namayesh_tree = CType(grid.CurrentItem, DataRowView)("noe")
            ' Rows whose noe is 0, 10 or above 1000 hide label_auto. Every other noe shows it. The
            ' comparison is late-bound because noe is held as an Object.
            If asnad_pish_namayesh_tree = 10 Or asnad_pish_namayesh_tree = 0 Or asnad_pish_namayesh_tree > 1000 Then
                label_auto.Visibility = Visibility.Hidden
            Else
                label_auto.Visibility = Visibility.Visible
            End If

        Catch ex As Exception
        End Try


    End Sub

    Private Sub view_InitNewRow(ByVal sender As Object, ByVal e As InitNewRowEventArgs) Handles view.InitNewRow
        ' Points row_chang at the new row, so a later save or rollback targets it.
        row_chang = e.RowHandle

    End Sub

    ''' <summary>
    ''' Checks delete permission on the current row's date and kod_hesabdar. Any exception, such as
    ''' having no current row, exits without a message. After confirmation it deletes the row by the
    ''' id in row_chang and removes the focused row from the view without requerying.
    ''' </summary>
    Private Sub _delete()
        grid.Focus()

        Try
            If Not dasrasi_sabt_delete(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_hesabdar")) Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If

        Catch ex As Exception
            Exit Sub
        End Try

        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = MessageBoxResult.Yes Then
            Dim sql As String

            Try
                sql = "delete  hesab_asnad_auto  where id = " + grid.GetCellValue(row_chang, "id").ToString
                sqlExecute(sql)
                If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()

            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Deletes the whole voucher. After permission and confirmation, it removes every row with noe
    ''' 0 or above 1000 that has the picker's date and the current row's shomareh_sanad, then clears
    ''' the grid instead of reloading it.
    ''' </summary>
    Private Sub _delete_kol_sanad()
        If grid.CurrentItem Is Nothing Then Exit Sub
        If Not dasrasi_sabt_delete(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_hesabdar")) Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        If msgbox_hazf("آيا مايليد این  سند حذف شود", 4, "حذف کل سند") = MessageBoxResult.Yes Then
            Dim sql As String

            Try
                ' Rows with other noe values and the same date and number stay in the table.
                sql = "delete  hesab_asnad_auto  where ( noe=0  or noe>1000 ) and tarikh ='" + tarikh_persianDatePicker.Text.Replace("'", "''") + "' and  shomareh  = " + CType(grid.CurrentItem, DataRowView)("shomareh_sanad").ToString
                sqlExecute(sql)
                grid.ItemsSource = Nothing

            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shared toolbar handler. The clicked image's Name picks the action.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As System.Object, e As MouseButtonEventArgs)

        CType(e.Source, Image).Effect = Nothing


        ' Before leaving a voucher by any image except delete_sanad, an unchecked voucher is set
        ' checked and sabt_Click runs. That registers the voucher if it balances and unchecks it
        ' otherwise.
        If CType(e.Source, Image).Name <> "delete_sanad" And sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If

        If CType(e.Source, Image).Name.ToString = "ghbli" Then
            faktor_ghabli()
        End If

        If CType(e.Source, Image).Name.ToString = "badi" Then
            faktor_badi()
        End If


        If CType(e.Source, Image).Name.ToString = "sanad_jadid" Then
            factorjadid()
        End If

        If CType(e.Source, Image).Name.ToString = "avalin__sanad" Then
            avalin_faktor()
        End If

        If CType(e.Source, Image).Name.ToString = "akharin__sanad" Then
            akharin_faktor()
        End If
        ' After a whole-voucher delete the grid is empty, so the view moves on to the next number.
        If CType(e.Source, Image).Name.ToString = "delete_sanad" Then
            _delete_kol_sanad()
            faktor_badi()
        End If

    End Sub

    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Passes the grid and this form's Uid to printgrid.
        printgrid(grid, Me.Uid, "")

    End Sub

    ''' <summary>
    ''' Builds the report from dbo.sanad_jadid for the current number and date. The query also
    ''' returns the number, the date and a trimmed sharh_jadid column ahead of the function's own
    ''' columns.
    ''' </summary>
    Private Sub image_print_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_print.MouseDown
        Try
            Dim oReport As New print_sanad
            oReport.DataSource = databasetable("select  '" + shomareh.Text.Replace("'", "''") + "' as shomareh,'" + tarikh_persianDatePicker.Text.Replace("'", "''") + "' as tarikh , rtrim(ltrim(sharh)) as sharh_jadid, * from dbo.sanad_jadid('" + shomareh.Text.Replace("'", "''") + "','" + tarikh_persianDatePicker.Text.Replace("'", "''") + "')")
            CType(oReport, print_sanad).name_sherkat.Text = name_sherkat.ToString
            Using printTool As New DevExpress.XtraReports.UI.ReportPrintTool(oReport)
                ' With AutoFitToPagesWidth set to 1 the document is scaled to one page wide. The
                ' Using block disposes the print tool after the preview dialog closes.
                printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                printTool.ShowRibbonPreviewDialog()
            End Using

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub Image_MouseDown_2(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Same query as namayesh_factor, but it always runs because it ignores the
        ' tarikh_shomareh_old cache.
        grid.ItemsSource = databasetable("select * from dbo.vouch_filter_for_asnad('" + shomareh.Text.Replace("'", "''") + "','" + CStr(sal_mali) + "')")

    End Sub

    Private Sub tarikh_persianDatePicker_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles tarikh_persianDatePicker.PreviewKeyDown
        If e.Key = Key.Enter And new_record = False Then
            combo_moein.Focus()
        End If



    End Sub

    Private Sub grid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles grid.PreviewKeyDown
    End Sub

    ''' <summary>
    ''' Part of the grid editor's activating-key handling. When a plus or minus key opens the
    ''' editor, GetCommand maps the key to a Slider command, which runs against the editor core.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey(ByVal sender As Object, ByVal e As ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = Me.GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub

    ''' <summary>
    ''' Only plus and minus keys, with no modifier or with Ctrl, open the editor. All other keys
    ''' keep their default behaviour.
    ''' </summary>
    Private Sub TextEditSettings_GetIsActivatingKey(ByVal sender As Object, ByVal e As GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.OemPlus, Key.Subtract, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub

    Private Sub TextEditSettings_ProcessActivatingKey2(ByVal sender As Object, ByVal e As ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = Me.GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub

    Private Sub TextEditSettings_GetIsActivatingKey2(ByVal sender As Object, ByVal e As GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.OemPlus, Key.Subtract, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub

    ''' <summary>
    ''' No modifier gives the small step and any other modifier gives the large one. For example,
    ''' Ctrl with OemPlus gives IncreaseLarge. Keys that are neither plus nor minus return Nothing,
    ''' so no command runs.
    ''' </summary>
    Private Function GetCommand(ByVal e As ProcessActivatingKeyEventArgs) As RoutedCommand
        Select Case e.Key
            Case Key.Add, Key.OemPlus
                Return If((e.Modifiers = ModifierKeys.None), Slider.IncreaseSmall, Slider.IncreaseLarge)
            Case Key.Subtract, Key.OemMinus
                Return If((e.Modifiers = ModifierKeys.None), Slider.DecreaseSmall, Slider.DecreaseLarge)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The value is parsed with the cell's culture, and text that is not a number throws. Values of
    ''' 0 or less and values above 999000000000 are flagged. For example, 0 and 1000000000000 both
    ''' fail.
    ''' </summary>
    Private Sub col_error_value(sender As Object, e As GridCellValidationEventArgs)
        Dim a As Double = Convert.ToDouble(e.Value, e.Culture)
        If a <= 0 Or a > 999000000000 Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

    ''' <summary>
    ''' Only values above 10 are flagged, so 10 passes, 12.5 fails, and negative values pass.
    ''' </summary>
    Private Sub col_error_darsad_sood(sender As Object, e As GridCellValidationEventArgs)
        Dim a As Double = Convert.ToDouble(e.Value, e.Culture)
        If a > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If

    End Sub

    ''' <summary>
    ''' When the credit box's Focusable changes, the debit box is cleared, which keeps an amount on
    ''' one side only. The debit handler below mirrors this.
    ''' </summary>
    Private Sub textbox_credit_FocusableChanged(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles textbox_credit.FocusableChanged
        textbox_debit.Text = ""
    End Sub

    Private Sub textbox_debit_EditValueChanging(sender As Object, e As EditValueChangingEventArgs) Handles textbox_debit.EditValueChanging
        Dim a As Integer = 0
    End Sub

    Private Sub textbox_debit_FocusableChanged(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles textbox_debit.FocusableChanged
        textbox_credit.Text = ""

    End Sub

    Private Sub textbox_credit_EditValueChanged(sender As Object, e As EditValueChangedEventArgs) Handles textbox_credit.EditValueChanged

    End Sub


    Private Sub textbox_debit_EditValueChanged(sender As Object, e As EditValueChangedEventArgs) Handles textbox_debit.EditValueChanged
        Dim a As Integer = 0
    End Sub


    ''' <summary>
    ''' Saves the option to the options table and copies it to the shared hesabha_panj_sathi only
    ''' when the update succeeds. The two extra columns and the panel follow the checkbox even when
    ''' the save fails.
    ''' </summary>
    Private Sub hesabha_shish_sathi_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles hesabha_shish_sathi.Checked, hesabha_shish_sathi.Unchecked

        If Not Me.IsInitialized Then Exit Sub

        ' Concatenating a Boolean gives the text True or False. The statement has no WHERE, so
        ' every row of options is updated.
        Dim sqls As String = "update options set  hesabha_panj_sathi  ='" & hesabha_shish_sathi.IsChecked.Value & "'"

        Try
            sqlExecute(sqls)
            hesabha_panj_sathi = hesabha_shish_sathi.IsChecked.Value
        Catch ex As Exception
            msgbox1(ex.Message, "پیام8 سیستم", 0)

        End Try


        grid.Columns.Item("tafzil_2_name").Visible = hesabha_shish_sathi.IsChecked.Value
        grid.Columns.Item("tafzil_3_name").Visible = hesabha_shish_sathi.IsChecked.Value

        If hesabha_shish_sathi.IsChecked.Value = True Then
            StackPanel_sath5_6.Visibility = Visibility.Visible
        Else
            ' Hidden rather than Collapsed, so the panel keeps its space in the layout.
            StackPanel_sath5_6.Visibility = Visibility.Hidden
        End If

    End Sub

    Private Sub lanvatro_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles lanvatro.PreviewKeyDown
        ' del_record is disabled while the voucher is checked, so Delete removes a row only from
        ' an unchecked voucher.
        If e.Key = Key.Delete And del_record.IsEnabled = True Then
            _delete()
        End If

    End Sub

    ''' <summary>
    ''' A checked voucher locks the entry groups, the edit and save controls and both delete
    ''' actions. Unchecking it unlocks them.
    ''' </summary>
    Private Sub sabt_Checked(sender As Object, e As System.Windows.RoutedEventArgs)
        group_vorod_1.IsHitTestVisible = Not sabt.ischecked
        del_record.IsEnabled = Not sabt.ischecked
        checbox_eslah.IsEnabled = Not sabt.ischecked
        afzodan.IsEnabled = Not sabt.ischecked
        delete_sanad.IsEnabled = Not sabt.ischecked
        group_vorod_1.IsHitTestVisible = Not sabt.ischecked
        stack_vorod_data_2.IsHitTestVisible = Not sabt.ischecked
    End Sub

    ''' <summary>
    ''' Registers the voucher. A date below the literal lower bound, an empty number or an empty
    ''' grid cancels the check. The date test is an ordinary string comparison, so it needs
    ''' zero-padded year/month/day text.
    ''' </summary>
    Public Sub sabt_faktor()
        If tarikh_persianDatePicker.Text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount() = 0 Then
            sabt.ischecked = False
            Exit Sub
        End If
        Dim dof As Double
        ' Sums debit minus credit over the visible rows. For example, 500/0 and 0/300 leave 200,
        ' and any non-zero remainder refuses registration and shows the difference.
        For x As Integer = 0 To grid.VisibleRowCount - 1
            Dim bede, best As Double


            bede = num(grid.GetCellValue(x, "debit").ToString)
            best = num(grid.GetCellValue(x, "credit").ToString)

            dof = dof + bede - best

        Next
        If dof <> 0 Then
            msgbox1("جمع بدهکار با بستانکار برابر نیست " & dof, "", 1)
            sabt.ischecked = False
            Exit Sub
        End If

        Dim sql_update As String = ""

        If sabt.ischecked = True Then
            ' Only rows with noe 0 or above 1000, the picker's date and the shown number get sabt
            ' = 1.
            sql_update = "update  hesab_asnad_auto  set sabt =1 where  ( noe=0  or noe>1000 ) and   tarikh ='" + tarikh_persianDatePicker.Text.Replace("'", "''") + "' and  shomareh  = '" + shomareh.Text.Replace("'", "''") + "'"
        End If
        sqlExecute(sql_update)

    End Sub

    ''' <summary>
    ''' Works on the checkbox's state after the toggle. It needs the same inputs as sabt_faktor and
    ''' the edit permission, and reverses the toggle when either is missing. Checking hands off to
    ''' sabt_faktor, while unchecking clears sabt and reloads the grid.
    ''' </summary>
    Private Sub sabt_Click( sender As Object,  e As System.Windows.RoutedEventArgs)
        If tarikh_persianDatePicker.Text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount() = 0 Then
            sabt.ischecked = False
            Exit Sub
        End If
        Try
            If Not dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh").ToString, CType(grid.CurrentItem, DataRowView)("kod_hesabdar").ToString) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If


        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub

        End Try
        If sabt.ischecked = True Then
            sabt_faktor()
            Exit Sub
        End If

        Dim msg As String

        If sabt.ischecked = False Then
            msg = "آيا مايليد این سند از ثبت خارج شود ؟"
        Else
            msg = "آيا مايليد این سند ثبت شود ؟"
        End If

        If sabt.ischecked = False Then
        End If

        Dim sql_update As String = ""

        If sabt.ischecked = False Then
            ' Unlike sabt_faktor, this also matches noe 10 and compares against the
            ' shomareh_update column.
            sql_update = "update  hesab_asnad_auto  set sabt =0 where  ( noe=0 or noe=10 or noe>1000 )  and   tarikh ='" + tarikh_persianDatePicker.Text.Replace("'", "''") + "' and  shomareh_update  = '" + shomareh.Text.Replace("'", "''") + "'"
        End If
        sqlExecute(sql_update)
        grid.ItemsSource = databasetable("select * from dbo.vouch_filter_for_asnad('" + shomareh.Text.Replace("'", "''") + "','" + CStr(sal_mali) + "')")

    End Sub

    Private Sub textbox_credit_MouseDoubleClick( sender As Object,  e As System.Windows.Input.MouseButtonEventArgs) Handles textbox_credit.MouseDoubleClick
        textbox_credit.Text = textbox_debit.Text
        textbox_debit.Text = ""
    End Sub

    Private Sub textbox_debit_MouseDoubleClick( sender As Object,  e As System.Windows.Input.MouseButtonEventArgs) Handles textbox_debit.MouseDoubleClick
        textbox_debit.Text = textbox_credit.Text
        textbox_credit.Text = ""
    End Sub

    ''' <summary>
    ''' Clears the load cache, runs dbo.asnad_shomareh_sanad_update with argument 1, refills the
    ''' number list and shows its last entry.
    ''' </summary>
    Private Sub image_refresh_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        tarikh_shomareh_old = ""
        sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
        shomareh_update_data()
        akharin_faktor()
    End Sub

    ''' <summary>
    ''' Called directly by the navigation methods, not by a combo event. Nothing happens without a
    ''' selection. With more than one item an empty value is skipped, but with a single item it
    ''' still loads.
    ''' </summary>
    Private Sub combo__shomareh_SelectionChanged()
        If combo__shomareh.SelectedIndex < 0 Then Exit Sub
        If combo__shomareh.Items.Count > 1 And (combo__shomareh.SelectedValue.ToString = "" Or combo_not_chage = True) Then
            Exit Sub
        End If
        shomareh.Text = combo__shomareh.SelectedValue.ToString
        namayesh_factor()
    End Sub

    ''' <summary>
    ''' Shows the voucher named by the shared shomareh_sanad_hesabdari and tarikh_sanad_hesabdari
    ''' fields, which sodor_sanad_Click sets just before calling it.
    ''' </summary>
    Private Sub faktor_moshakhas()
        shomareh.Text = shomareh_sanad_hesabdari
        tarikh_persianDatePicker.Text = tarikh_sanad_hesabdari
        namayesh_factor()

    End Sub

    ''' <summary>
    ''' On an empty grid, such as a new unsaved voucher, the index stays put, so going back shows
    ''' the entry factorjadid selected, which is the last existing voucher. Stepping back from index
    ''' 0 gives -1, which is then clamped to 0.
    ''' </summary>
    Private Sub faktor_ghabli()
        Try
            If grid.VisibleRowCount = 0 Then
                combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex
            Else
                combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex - 1

            End If
        Catch ex As Exception
        End Try
        If combo__shomareh.SelectedIndex < 0 Then combo__shomareh.SelectedIndex = 0
        combo__shomareh_SelectionChanged()
    End Sub

    ''' <summary>
    ''' Steps forward one entry in the number list and loads it.
    ''' </summary>
    Private Sub faktor_badi()
        combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex + 1
        combo__shomareh_SelectionChanged()
    End Sub

    Private Sub avalin_faktor()
        combo__shomareh.SelectedIndex = 0
        combo__shomareh_SelectionChanged()
    End Sub

    Private Sub akharin_faktor()
        combo__shomareh.SelectedIndex = combo__shomareh.Items.Count - 1
        combo__shomareh_SelectionChanged()
    End Sub

    ''' <summary>
    ''' Prepares a blank voucher. When today's date is outside the fiscal year, it uses the latest
    ''' date stored for sal_mali, or today's date if there is none. That date is applied only when
    ''' the picker holds no valid date.
    ''' </summary>
    Private Sub factorjadid()
        jam = 0
        tarikh_shomareh_old = ""
        factor_new = True
        checbox_eslah.IsChecked = False
        Dim tarikh_namayesh_avalie As Object
        If kontrol_tarikh_salmali(tarikh_roz) = False Then
            tarikh_namayesh_avalie = tak_Data("select   isnull(max(tarikh),'" + tarikh_roz + "')   from hesab_asnad_auto where bayegani='" & CStr(sal_mali) & "'")
        Else
            tarikh_namayesh_avalie = tarikh_roz
        End If
        If tarikh_persianDatePicker.Text < "1300/01/01" Then tarikh_persianDatePicker.Text = tarikh_namayesh_avalie
        combo__shomareh.SelectedIndex = combo__shomareh.Items.Count - 1
        ' Adds one to the last number in the list. For example, a last entry of 57 gives 58 for
        ' both number boxes.
        shomareh_jadid = (Convert.ToInt32(combo__shomareh.SelectedValue) + 1).ToString

        shomareh_farei.Text = shomareh_jadid
        shomareh.Text = shomareh_jadid
        grid.ItemsSource = Nothing
        combo_moein.Focus()
    End Sub

    ''' <summary>
    ''' A date outside the fiscal year shows the range and keeps focus on the picker without
    ''' loading. Otherwise the voucher is loaded and focus moves on. Any exception is swallowed.
    ''' </summary>
    Private Sub tarikh_persianDatePicker_SelectedDateChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles tarikh_persianDatePicker.SelectedDateChanged
        Try
            If kontrol_tarikh_salmali(tarikh_persianDatePicker.Text) = False Then
                msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                tarikh_persianDatePicker.Focus()
                Exit Sub
            End If

            namayesh_factor()
            combo_moein.Focus()

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Enter first moves focus to the date picker, then copies the number into the combo and loads
    ''' that voucher.
    ''' </summary>
    Private Sub shomareh_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown
        If e.Key = Key.Enter And new_record = False Then
            tarikh_persianDatePicker.Focus()
        End If
        If e.Key = Key.Enter Then
            combo__shomareh.Text = shomareh.Text
            namayesh_factor()

        End If
    End Sub

    ''' <summary>
    ''' The query filters only by number and sal_mali. The date takes part only in the cache key, so
    ''' a date of D and number 12 gives the key D followed by 12.
    ''' </summary>
    Private Sub namayesh_factor()
        Try

            If tarikh_persianDatePicker.Text + shomareh.Text = tarikh_shomareh_old Then Exit Sub
            grid.ItemsSource = databasetable("select * from dbo.vouch_filter_for_asnad('" + shomareh.Text.Replace("'", "''") + "','" + CStr(sal_mali) + "')")
            ' A first row without a positive id marks the voucher as new.
            If Not grid.GetCellValue(0, "id") > 0 Then factor_new = True
        Catch
            ' The message uses the public tarikh field, not the picker's date.
            msgbox1("مشکل در اطلاعات  فاکتور " + shomareh.Text + " تاریخ " + tarikh, "پیام سیستم", 1)
        End Try
        ' The key is stored even after a failed load, so the same date and number are not retried
        ' until the key is cleared.
        tarikh_shomareh_old = tarikh_persianDatePicker.Text + shomareh.Text

    End Sub

    Private Sub sabt_kol_factor()

    End Sub

    ''' <summary>
    ''' Attached to the child form's exit image. It restores the content saved before the swap.
    ''' </summary>
    Private Sub exit_form(sender As System.Object, e As System.Windows.RoutedEventArgs)
        Me.Content = _Content
    End Sub

    ''' <summary>
    ''' Passes the current row's party name through name_hesab_daftar, saves this page's content,
    ''' then swaps in the child form only if dasrasi_user_form_loaded allows it.
    ''' </summary>
    Private Sub namayesh_daftar_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_daftar.MouseDown
        Try


            name_hesab_daftar = CType(grid.CurrentItem, DataRowView)("tafzil_1_name").ToString
            _Content = Me.Content
            Dim wind As New dafdar_tafzil
            If dasrasi_user_form_loaded(wind.Uid) = False Then
                Exit Sub
            End If

            AddHandler wind.image_exit.MouseDown, AddressOf exit_form
            Me.Content = wind
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same content swap as the daftar view, without passing a party name.
    ''' </summary>
    Private Sub namayesh_daryaft_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_daryaft.MouseDown
        _Content = Me.Content
        Dim wind As New daryaft_form
        If dasrasi_user_form_loaded(wind.Uid) = False Then
            Exit Sub
        End If

        AddHandler wind.image_exit.MouseDown, AddressOf exit_form
        Me.Content = wind
    End Sub

    Private Sub namayesh_pardakht_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_pardakht.MouseDown
        _Content = Me.Content
        Dim wind As New pardakht_form
        If dasrasi_user_form_loaded(wind.Uid) = False Then
            Exit Sub
        End If

        AddHandler wind.image_exit.MouseDown, AddressOf exit_form
        Me.Content = wind
    End Sub

    ''' <summary>
    ''' Puts the default layout back first, so leaving type 4 restores the rate group and the
    ''' header. Each index then sets the amount header and shows or hides the ayar group.
    ''' </summary>
    Private Sub combo_noe_tabadol_LostFocus(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles combo_noe_tabadol.LostFocus
        group_taraf_moameleh.Header = "طرف حساب معامله"
        group_nerkh_roz_tala.Visibility = Visibility.Visible
        group_havaleh.Visibility = Visibility.Collapsed

        If combo_noe_tabadol.SelectedIndex = 0 Then
            group_meghdar_ril.Header = "میزان بدهی طلائی به گرم"
            group_ayar.Visibility = Visibility.Visible
        End If
        If combo_noe_tabadol.SelectedIndex = 1 Then
            group_meghdar_ril.Header = "میزان طلب  طلائی به گرم"
            group_ayar.Visibility = Visibility.Visible
        End If
        If combo_noe_tabadol.SelectedIndex = 2 Then
            group_meghdar_ril.Header = "   میزان طلب به ریال      "
            group_ayar.Visibility = Visibility.Hidden
        End If
        If combo_noe_tabadol.SelectedIndex = 3 Then
            group_meghdar_ril.Header = "   میزان بدهی به ریال     "
            group_ayar.Visibility = Visibility.Hidden

        End If
        If combo_noe_tabadol.SelectedIndex = 4 Then
            group_meghdar_ril.Header = "میزان حواله طلائی به گرم"
            group_ayar.Visibility = Visibility.Visible
            group_havaleh.Visibility = Visibility.Visible
            group_nerkh_roz_tala.Visibility = Visibility.Collapsed
            group_taraf_moameleh.Header = "تحویل گیرنده طلا"

        End If
        ' Types 2 and 3 take rial amounts with mask n0. Every other type takes gram amounts with
        ' mask n3.
        If combo_noe_tabadol.SelectedIndex = 2 Or combo_noe_tabadol.SelectedIndex = 3 Then
            meghdar_ril_tabadol.Mask = "n0"
        Else
            meghdar_ril_tabadol.Mask = "n3"
        End If


    End Sub

    ''' <summary>
    ''' Issues an exchange voucher through dbo.sanad_tabdilat_tala. If a voucher is on screen, a
    ''' fresh number is prepared first. The inputs are then checked, the gram and rial amounts are
    ''' derived, and the new voucher is shown afterwards.
    ''' </summary>
    Private Sub sodor_sanad_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles sodor_sanad.Click
        If Not chek_system_ok() Then Exit Sub
        If grid.VisibleRowCount > 0 Then factorjadid()
        Dim ayar As Integer
        Dim hesab_havaleh As String
        Dim ayar_tabadol_mablagh_tala_adad As Double
        Dim ayar_tabadol_mablagh_tala_adad_mablagh_tala As Double

        Dim noe_tabdil_tala As Integer
        Dim hesab_tome As String
        Dim tarikh_asnad As String
        Dim shomareh_new As Long
        Dim shomareh_asnad_farei As Long
        Try
            If combo_tafzil1.value_combo <= "0" Then
                msgbox1("نام طرف معامله مشخص نشده", "", 0)
                Exit Sub
            End If
            If meghdar_ril_tabadol.EditValue <= 0 Then
                msgbox1("مقدار/مبلغ مشخص نشده است", "", 0)
                Exit Sub
            End If


            ' The voucher noe is the type index plus 1001, so index 0 gives 1001. Type 4 later
            ' overrides it with 1034.
            noe_tabdil_tala = combo_noe_tabadol.SelectedIndex + 1001
            ' An ayar of 0 is replaced with 750 before it is used.
            If textbox_ayar_tala.EditValue = 0 Then textbox_ayar_tala.EditValue = 750

            ayar = textbox_ayar_tala.EditValue
            If shomareh_farei.Text = "" Then shomareh_farei.Text = "1"
            shomareh_asnad_farei = Convert.ToInt64(shomareh_farei.Text)
            ' Text in the number box that is not numeric falls back to the sub-number.
            Try
                shomareh_new = Convert.ToInt64(shomareh.Text)
            Catch ex As Exception
                shomareh_new = shomareh_asnad_farei
            End Try
            tarikh_asnad = tarikh_persianDatePicker.Text
            hesab_tome = combo_tafzil1.value_combo
            If combo_tafzil1.Text = "" Then
                msgbox1("حساب مشخص نشده است", "", 1)
                Exit Sub
            End If
            ayar_tabadol_mablagh_tala_adad = meghdar_ril_tabadol.EditValue
            ayar_tabadol_mablagh_tala_adad_mablagh_tala = meghdar_ril_tabadol.EditValue
            If combo_noe_tabadol.SelectedIndex = 0 Or combo_noe_tabadol.SelectedIndex = 1 Or combo_noe_tabadol.SelectedIndex = 4 Or combo_noe_tabadol.SelectedIndex = 5 Then
                ' For gold types the rial value is grams × ayar / 750 × rate / 4.331519999999999.
                ' For example, 2 grams at ayar 750 and a rate of 4331520 give 2 × 1 × 1000000 =
                ' 2000000.
                ayar_tabadol_mablagh_tala_adad_mablagh_tala = meghdar_ril_tabadol.EditValue * ayar / 750 * (Convert.ToDouble(textbox_nerkh_roz_tala.Text) / 4.331519999999999)
            End If
            If combo_noe_tabadol.SelectedIndex = 2 Or combo_noe_tabadol.SelectedIndex = 3 Then
                ' For rial types the gram figure is rial / (rate / 4.331519999999999) and ayar is
                ' forced to 750. For example, 3000000 at a rate of 4331520 gives 3 grams.
                ayar_tabadol_mablagh_tala_adad = meghdar_ril_tabadol.EditValue / (Convert.ToDouble(textbox_nerkh_roz_tala.Text) / 4.331519999999999)
                ayar = 750
            End If

            ' A sub-number of 0 sets both numbers to 1.
            If shomareh_asnad_farei = 0 Then
                shomareh_asnad_farei = 1
                shomareh_new = 1
            End If


            hesab_havaleh = "0"
            ' Only type 4 sends a second account, taken from combo_tafzil2. Every other type sends
            ' "0".
            If combo_noe_tabadol.SelectedIndex = 4 Then
                noe_tabdil_tala = 1034
                hesab_havaleh = combo_tafzil2.value_combo
            End If


            tak_Data("exec dbo.sanad_tabdilat_tala '" & shomareh_asnad_farei & "','" & shomareh_new & "','" & tarikh_persianDatePicker.Text.Replace("'", "''") & "','" & sal_mali.ToString & "','" & hesab_tome & "','" & ayar_tabadol_mablagh_tala_adad & "','" & ayar & "','" & ayar_tabadol_mablagh_tala_adad_mablagh_tala & "','" & noe_tabdil_tala & "','" & id_user.ToString & "','" & hesab_havaleh & "'")
            ' Stores the new number and date in the shared fields and clears the cache. It then
            ' refills the number list, so faktor_moshakhas finds and shows the new voucher.
            shomareh_sanad_hesabdari = CStr(shomareh_asnad_farei)
            tarikh_sanad_hesabdari = tarikh_persianDatePicker.Text
            tarikh_shomareh_old = ""
            shomareh_update_data()
            faktor_moshakhas()
            
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Reads the sixth character of shomareh_auto from the left. "12345678" gives Left 6 = "123456"
    ''' and then Right 1 = "6". Values 1 to 5 store that record's number and date in the matching
    ''' shared fields and set wind_nemoneh_box's text.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            noe_factor_bazdidi = Convert.ToInt32(Right(Left(CType(grid.CurrentItem, DataRowView)("shomareh_auto").ToString, 6), 1))
            If noe_factor_bazdidi = 1 Then
                shomareh_sanad_hesabdari = CType(grid.CurrentItem, DataRowView)("shomareh_sanad").ToString
                tarikh_sanad_hesabdari = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "اسناد حسابداری"
                Exit Sub
            End If
            ' Value 2 has no Exit Sub, so it also reaches the name_hesab_daftar assignment at the
            ' end.
            If noe_factor_bazdidi = 2 Then
                shomareh_factor_kharid = CType(grid.CurrentItem, DataRowView)("shomareh_factor").ToString
                tarikh_factor_kharid = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "خرید"

            End If

            If noe_factor_bazdidi = 3 Then
                shomareh_factor_frosh = CType(grid.CurrentItem, DataRowView)("shomareh_factor").ToString
                tarikh_factor_frosh = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "فروش"
                Exit Sub
            End If
            If noe_factor_bazdidi = 4 Then
                shomareh_factor_daryaft = CType(grid.CurrentItem, DataRowView)("shomareh_factor").ToString
                tarikh_factor_daryaft = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "دریافت ها"
                Exit Sub

            End If
            If noe_factor_bazdidi = 5 Then
                shomareh_factor_pardakht = CType(grid.CurrentItem, DataRowView)("shomareh_factor").ToString
                tarikh_factor_pardakht = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "پرداخت ها"
                Exit Sub

            End If

            name_hesab_daftar = CType(grid.CurrentItem, DataRowView)("tafzil_1_name").ToString
        Catch ex As Exception

        End Try
    End Sub

    Private Sub textbox_credit_GotFocus(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles textbox_credit.GotFocus
        ' The credit box is pre-filled from jam only when debit is zero and jam is positive.
        If textbox_debit.EditValue = 0 Then
            If jam > 0 Then textbox_credit.EditValue = jam
        End If
    End Sub

    ''' <summary>
    ''' Form-wide keys. Ctrl with Left goes to the next voucher, Right to the previous one, Home to
    ''' the first and End to the last. Enter is not marked handled, so it still reaches the focused
    ''' control and is followed by a synthetic Tab.
    ''' </summary>
    Private Sub stack_vorod_data_1_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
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

        If e.Key = Key.Enter Then
            ' The first call presses Tab and the second, with flag 2 (key up), releases it.
            ' Together they move focus to the next control.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub

    Private Sub namayesh_sorat_hesab_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        ' Passes the party shown in combo_tafzil1 through name_hesab_daftar and sets
        ' wind_nemoneh_box's text.
        name_hesab_daftar = combo_tafzil1.Text
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub

End Class
