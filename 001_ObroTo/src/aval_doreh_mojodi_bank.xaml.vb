' A WPF page that lists each bank's opening balance for the current fiscal year in a DevExpress
' grid, and allows edits only while the checkbox is on and the user's permission check passes. The
' constructor loads the grid once. The checkbox handlers switch the view's AllowEditing. Each cell
' edit stores its row, column and old and new text in shared fields and then calls save_chang.
' When the focused column changes, that stored state is compared, and the cell is rolled back if
' editing is off. Validation handlers bound outside this code limit amounts and percentages, and
' jam totals the debit column.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraEditors.DXErrorProvider

Public Class aval_doreh_mojodi_bank
    ''' <summary>
    ''' Windows virtual-key code for Tab, sent through keybd_event to simulate a key press.
    ''' </summary>
    Const VK_TAB As Byte = &H9
    Dim _eslah As Boolean
    ''' <summary>
    ''' Cell text before and after the last edit, set in view_CellValueChanged.
    ''' grid_CurrentColumnChanged compares the two to decide whether there is anything to handle.
    ''' </summary>
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    ''' <summary>
    ''' Row handle of the last edited or newly added row, used when restoring and refreshing that
    ''' row.
    ''' </summary>
    Dim row_chang As Integer
    Dim _id As String
    ''' <summary>
    ''' Not assigned anywhere in this class, so it keeps its default of False.
    ''' </summary>
    ReadOnly new_record As Boolean
    ''' <summary>
    ''' First two characters of the edited cell's previous value, or "00" if that value cannot be
    ''' read as a String.
    ''' </summary>
    Dim _old_kod As String
    Sub New()
        InitializeComponent()
        ' The same title string is passed to dasrasi_user.dasrasi_sabt_eslah when checking edit
        ' permission.
        Me.Uid = "موجودی اول دوره"
        ' Lists every bank (tafzil rows with tepe = 1) once, at 0, so banks with no opening
        ' voucher still appear. It adds each bank's net amount from the current year's opening
        ' voucher, which is debit minus credit with a null debit or credit counted as 0. For example,
        ' voucher rows of 500/null and 200/50 plus the 0 row give 650.
        grid.ItemsSource = takdata_execute_table.databasetable("select kod,name,sum(debit) as debit  from ( SELECT dbo.tafzil.id as kod ,dbo.tafzil.name as name ,isnull(dbo.hesab_asnad_auto.debit,0)-isnull(dbo.hesab_asnad_auto.credit,0) as debit FROM  dbo.hesab_asnad_auto LEFT OUTER JOIN  dbo.tafzil ON dbo.hesab_asnad_auto.tafzil_1 = dbo.tafzil.id  WHERE   (dbo.hesab_asnad_auto.moi_id = (SELECT        TOP (1) id  FROM  dbo.hesab_moi  WHERE  (sanad_auto = '241'))) AND (dbo.hesab_asnad_auto.noe = 10) AND  (dbo.hesab_asnad_auto.bayegani = '" & sal_mali & "')  union all SELECT id,name,0 as debit FROM tafzil  where tepe =1  ) a group by name,kod  ")

    End Sub

    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

    End Sub

    Private Sub view_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles view.PreviewKeyDown
        ' Turns Enter into a Tab press followed by a release (flag 2 means key-up), so Enter moves
        ' focus to the next cell.
        If e.Key = Key.Return And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub checbox_eslah_Checked(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Checked, checbox_eslah.Unchecked
        ' Checked can fire while the XAML is still loading, so nothing is touched until
        ' initialization is complete.
        If Me.IsInitialized = False Then
            Return

        End If

        view.AllowEditing = checbox_eslah.IsChecked

    End Sub


    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = checbox_eslah.IsChecked
            ' Click runs after Checked. If permission is refused, unchecking the box fires
            ' Unchecked, which switches editing off again, while _eslah still holds the value from
            ' before the revert.
            If dasrasi_user.dasrasi_sabt_eslah("موجودی اول دوره", tarikh_roz, id_user) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
            End If
        Catch ex As Exception

        End Try

    End Sub


    Private Sub grid_CurrentColumnChanged(sender As Object, e As CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged

        If old_value = new_value = True Then
            Return
        End If

        ' Row handle 0 is not covered by this rollback. For example, an edit on row 3 with editing
        ' off puts old_value back and syncs new_value so the next column change returns early.
        If view.FocusedRowHandle > 0 And checbox_eslah.IsChecked = False Then

            view.AllowEditing = False
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
            new_value = old_value
            Return
        End If

        save_chang()
        old_value = new_value
    End Sub

    Private Sub save_chang()
        Try

        Catch ex As Exception
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)

        End Try

        ' Runs on both success and failure, so the grid shows the row's current value.
        grid.RefreshRow(row_chang)

    End Sub


    Private Sub view_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles view.InitNewRow
        ' Keeps the new row's handle so a later rollback or refresh targets it.
        row_chang = e.RowHandle
    End Sub

    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        Try

            Try
                ' Left of a Nothing string gives an empty string, so the catch covers only values
                ' that cannot be cast to String.
                _old_kod = Left(CType(e.OldValue, String), 2)
            Catch ex As Exception
                _old_kod = "00"
            End Try

            _id = CStr(CType(e.Row, DataRowView)("kod"))
            row_chang = e.RowHandle
            old_value = Convert.ToString(e.OldValue)


            ' A null new value throws here. The outer Catch then skips col_chang_name and
            ' save_chang, and old_value and new_value are left unchanged.
            new_value = e.Value.ToString

            col_chang_name = e.Column.FieldName

            save_chang()

        Catch ex As Exception

        End Try

    End Sub

#Region " گرید حوزه های انتخابی تخفیف "

    Private Sub TextEditSettings_ProcessActivatingKey(sender As Object, e As ProcessActivatingKeyEventArgs)
        ' Toggles the editor value upon pressing the Ctrl + + or Ctrl + - key combination.
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub


    Private Sub TextEditSettings_GetIsActivatingKey(sender As Object, e As GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.OemPlus, Key.OemMinus, Key.Add, Key.Subtract
                ' Plus and minus keys open the editor only with Ctrl or with no modifier, so
                ' combinations such as Shift+plus are left alone.
                e.IsActivatingKey = (e.Modifiers = ModifierKeys.Control OrElse e.Modifiers = ModifierKeys.None)
                Exit Select
        End Select
    End Sub

    Private Sub TextEditSettings_ProcessActivatingKey2(sender As Object, e As ProcessActivatingKeyEventArgs)
        ' Toggles the editor value upon pressing the Ctrl + + or Ctrl + - key combination.
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub


    Private Sub TextEditSettings_GetIsActivatingKey2(sender As Object, e As GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.OemPlus, Key.OemMinus, Key.Add, Key.Subtract
                e.IsActivatingKey = (e.Modifiers = ModifierKeys.Control OrElse e.Modifiers = ModifierKeys.None)
                Exit Select
        End Select
    End Sub

    Private Function GetCommand(ByVal e As ProcessActivatingKeyEventArgs) As RoutedCommand
        ' Toggles the editor value upon pressing the Ctrl + + or Ctrl + - key combination.
        Select Case e.Key
            Case Key.OemPlus, Key.Add
                ' No modifier gives the small step and Ctrl gives the large step, the same mapping
                ' as for minus below.
                Return If(e.Modifiers = ModifierKeys.None, Slider.IncreaseSmall, Slider.IncreaseLarge)
            Case Key.OemMinus, Key.Subtract
                Return If(e.Modifiers = ModifierKeys.None, Slider.DecreaseSmall, Slider.DecreaseLarge)
            Case Else
                Return Nothing
        End Select
    End Function


#End Region

    Private Sub col_error_value(sender As Object, e As GridCellValidationEventArgs)
        Dim val = Convert.ToDouble(e.Value, e.Culture)

        ' Accepts values above 0 up to 999000000000. For example, 0 and 999000000001 both get the
        ' error, while 1 passes.
        If val <= 0 OrElse CDbl(val) > 999000000000 Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", ErrorType.Default)
        End If
    End Sub

    Private Sub col_error_darsad_sood(sender As Object, e As GridCellValidationEventArgs)
        Dim val = Convert.ToDouble(e.Value, e.Culture)

        ' For example, 12 is flagged and 10 passes.
        If CDbl(val) > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", ErrorType.Default)
        End If
    End Sub

    Function jam() As Double
        ' Adds up each visible row's debit in jam's implicit return variable. For example, rows of
        ' 650 and 300 give 950, and no rows gives 0.
        For i = 0 To grid.VisibleRowCount - 1
            jam += Convert.ToDouble(grid.GetCellValue(i, "debit"))
        Next

    End Function

 
End Class
