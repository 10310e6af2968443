' Shows opening balances from _avaldoreh_ashkhas_and_sayer in a DevExpress grid, splitting the
' signed bed_bes column into debit and credit columns. The grid is filled once on load. Each cell
' edit stores the row id, column, old value and new value in shared fields, then save_chang writes
' bed_bes back and reloads the grid. Editing is allowed only while checbox_eslah is checked, and
' checking it first asks dasrasi_sabt_eslah for permission. The other handlers move focus on
' Enter, map plus and minus keys to slider commands, and validate amounts.
Imports System.Windows
Imports System.Windows.Controls
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Grid
Imports System.Windows.Input
Partial Public Class aval_doreh_bed_bes
    Public Property afzodan_record As Boolean = False
    Dim start As Boolean = True
    Private Const VK_TAB As Byte = &H9
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Uid = "موجودی اول دوره"
    End Sub

    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The start flag makes the query run only on the first Loaded event, because WPF raises
        ' Loaded again whenever the page is re-added to the visual tree.
        If Not start Then Return
        ' A positive bed_bes shows as debit, and anything else shows as credit by its absolute
        ' value: 500 gives debit 500 and credit 0, -300 gives debit 0 and credit 300, and 0 gives
        ' 0 in both.
        grid.ItemsSource = takdata_execute_table.databasetable("select  case when bed_bes>0 then bed_bes else 0 end as debit ,case when bed_bes<=0 then abs(bed_bes) else 0 end as credit,* from _avaldoreh_ashkhas_and_sayer ")
        afzodan_record = True
        start = False
    End Sub

    Private Sub view_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles view.PreviewKeyDown
        ' Enter is turned into a Tab press and release through keybd_event, so focus moves to the
        ' next cell as it would with Tab.
        If e.Key = Key.Enter And Not new_record Then
            Call keybd_event(VK_TAB, 0, 0, 0)
            Call keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

#Region "key board focus"

    Dim _eslah As Boolean
    ''' <summary>
    ''' Both Checked and Unchecked arrive here, which keeps the grid's AllowEditing equal to the box
    ''' state. Events raised before initialization completes are ignored.
    ''' </summary>
    Private Sub checbox_eslah_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        If Not IsInitialized Then Return
        view.AllowEditing = checbox_eslah.IsChecked.Value

    End Sub

    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = checbox_eslah.IsChecked.Value
            ' Permission is checked for the same name that is set as Uid, with tarikh_roz and
            ' id_user. On refusal or any exception the box is unchecked, and the Checked handler
            ' then turns editing back off.
            If Not dasrasi_sabt_eslah("موجودی اول دوره", tarikh_roz, id_user) Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Exit Sub
            End If
        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' These hold the last edited cell's values. view_CellValueChanged writes them, and
    ''' grid_CurrentColumnChanged and save_chang compare them; equal values mean no change is
    ''' pending.
    ''' </summary>
    Dim old_value, new_value As String
    Private Sub grid_CurrentColumnChanged(sender As Object, e As CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If old_value <> new_value Then
            ' When a change is pending as the focused column moves, it is reverted if editing is
            ' off and the focused row handle is above zero. Otherwise it is saved and the pair is
            ' made equal.
            If view.FocusedRowHandle > 0 And
                Not checbox_eslah.IsChecked.Value Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
                Exit Sub
            End If

            save_chang()
            old_value = new_value
        End If
    End Sub

    Private Sub save_chang()
        Dim focus_row As Integer = view.FocusedRowHandle
        Dim new_val As String
        If col_chang_name = "credit" Then
            ' Credit is shown as a positive number but stored as a negative one, so entering 300
            ' in credit writes bed_bes = -300. Debit values are written unchanged.
            new_val = new_value * -1
        Else : new_val = new_value
        End If
        Dim sql As String = "update _avaldoreh_ashkhas_and_sayer set bed_bes='" & Replace(new_val, "'", "''") & "' where id = " & _id
        afzodan_record = True
        Try
            takdata_execute_table.sqlExecute(sql)
            old_value = new_value
            ' The whole table is reloaded so that debit and credit are recomputed from the new
            ' bed_bes. Focus then returns to the row handle saved before the reload.
            grid.ItemsSource = takdata_execute_table.databasetable("select  case when bed_bes>0 then bed_bes else 0 end as debit ,case when bed_bes<=0 then abs(bed_bes) else 0 end as credit,* from  _avaldoreh_ashkhas_and_sayer ")
        Catch ex As Exception
            ' If the update fails, the cell shows the old value again and the pending pair is
            ' cleared.
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            new_value = old_value
        End Try
        view.MoveFocusedRow(focus_row)
        grid.SelectItem(view.FocusedRowHandle)
    End Sub
    Dim row_chang As Integer
    Private Sub view_InitNewRow(sender As Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        ' The handle of a row being added is kept so that later reverts in
        ' grid_CurrentColumnChanged target that row.
        row_chang = e.RowHandle
    End Sub

    Dim col_chang_name As String
    Dim _id As String
    Dim _old_kod As String
    ReadOnly new_record As Boolean
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        Try
            Try
                ' Only the first two characters of the old value are kept; if the old value cannot
                ' be cast to String, 00 is used.
                _old_kod = Left(DirectCast(e.OldValue, String), 2)
            Catch ex As Exception
                _old_kod = "00"
            End Try
            row_chang = e.RowHandle
            old_value = Convert.ToString(e.OldValue)
            ' The id of the edited row becomes the key of the update in save_chang.
            _id = CType(e.Row, DataRowView).Item("id")
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName
            save_chang()
        Catch ex As Exception
            payam_msgbox(ex.Message)
            ' Any failure while reading the event or saving puts the old value back in the cell.
            grid.SetCellValue(e.RowHandle, e.Column.FieldName, e.OldValue)
            new_value = old_value
        End Try
    End Sub
#Region "spin edit with keyboard"
    Private Sub TextEditSettings_ProcessActivatingKey(ByVal sender As Object, ByVal e As ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then command.Execute(Nothing, CType(e.EditCore, IInputElement))
    End Sub

    Private Sub TextEditSettings_GetIsActivatingKey(ByVal sender As Object, ByVal e As GetIsActivatingKeyEventArgs)
        Select Case e.Key
            ' Plus and minus keys open the editor when pressed alone or with Ctrl; with any other
            ' modifier they are ignored.
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub

    Private Sub TextEditSettings_ProcessActivatingKey2(ByVal sender As Object, ByVal e As ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then command.Execute(Nothing, CType(e.EditCore, IInputElement))
    End Sub

    Private Sub TextEditSettings_GetIsActivatingKey2(ByVal sender As Object, ByVal e As GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control
        End Select
    End Sub

    Private Function GetCommand(ByVal e As ProcessActivatingKeyEventArgs) As RoutedCommand
        ' Plus maps to IncreaseSmall and minus to DecreaseSmall, and with a modifier they map to
        ' the Large commands. Any other key returns Nothing, so no command runs.
        Select Case e.Key
            Case Key.Add, Key.OemPlus
                Return If(e.Modifiers = ModifierKeys.None, Slider.IncreaseSmall, Slider.IncreaseLarge)
            Case Key.Subtract, Key.OemMinus
                Return If(e.Modifiers = ModifierKeys.None, Slider.DecreaseSmall, Slider.DecreaseLarge)
        End Select
        Return Nothing
    End Function

    Private Sub col_error_value(sender As Object, e As GridCellValidationEventArgs)
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Only amounts above zero and up to 999000000000 are accepted: 0 and 1000000000000 both
        ' fail, while 5000 passes.
        If value <= 0 OrElse value > 999000000000 Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

    Private Sub col_error_darsad_sood(sender As Object, e As GridCellValidationEventArgs)
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Anything above 10 is rejected, so 12 fails, while 7.5 and negative values pass.
        If value > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

#End Region

    Private Sub all_record_Click(sender As Object, e As RoutedEventArgs) Handles all_record.Click
        ' The grid is reloaded with the same query used in page_Loaded, without changing focus or
        ' afzodan_record.
        grid.ItemsSource = takdata_execute_table.databasetable("select  case when bed_bes>0 then bed_bes else 0 end as debit ,case when bed_bes<=0 then abs(bed_bes) else 0 end as credit,* from  _avaldoreh_ashkhas_and_sayer ")

    End Sub
End Class
