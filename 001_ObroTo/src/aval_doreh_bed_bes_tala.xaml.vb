' Loads opening-balance rows from _avaldoreh_ashkhas_and_sayer into a grid, splits each signed
' bed_bes_tala_soot amount into debit and credit columns divided by 1000, and writes edits back as
' one signed amount. view_CellValueChanged stores the row id, column, old and new values in shared
' fields, then calls save_chang, which rebuilds the signed amount and updates that row.
' grid_CurrentColumnChanged reads the same fields to either revert the last change or save it
' again. The checkbox turns grid editing on and off, and a permission check on its click can turn
' it back off.
Imports System.Windows.Markup
Imports System.Runtime.InteropServices
Imports System.Windows.Input
Imports System.Windows.Controls

Public Class aval_doreh_bed_bes_tala
    
    Public Property afzodan_record As Boolean = False
    ''' <summary>
    ''' Set to False after the first load so that later Loaded events do not query the table again.
    ''' </summary>
    Dim start As Boolean = True
    ''' <summary>
    ''' Windows virtual-key code for Tab, passed to keybd_event.
    ''' </summary>
    Const VK_TAB As Byte = &H9
    Dim _eslah As Boolean
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    Dim _id As String
    Private ReadOnly new_record As Boolean
    Dim _old_kod As String
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Uid = "موجودی اول دوره"
        ' Add any initialization after the InitializeComponent() call.


    End Sub
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        If start = False Then
            Exit Sub
        End If
        ' A positive stored amount shows as debit and any other amount as credit (absolute value),
        ' both divided by 1000. For example, a stored -2500000 shows debit 0 and credit 2500, and
        ' a stored 0 shows 0 in both columns.
        grid.ItemsSource = takdata_execute_table.databasetable("select  (case when bed_bes_tala_soot>0 then bed_bes_tala_soot else 0 end)/1000 as debit ,(case when bed_bes_tala_soot<=0 then abs(bed_bes_tala_soot) else 0 end)/1000 as credit,* from _avaldoreh_ashkhas_and_sayer ")
        afzodan_record = True
        start = False
    End Sub
    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = Key.Enter And new_record = False Then
            ' Enter is turned into a synthetic Tab press (key down, then key up with flag 2), so
            ' focus moves on to the next cell.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
 

    Private Sub checbox_eslah_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        ' Checked and Unchecked can fire while the XAML is still being built, before view is ready
        ' to use.
        If Me.IsInitialized = False Then
            Exit Sub
        End If
        view.AllowEditing = checbox_eslah.IsChecked.Value
    End Sub
    Private Sub checbox_eslah_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = checbox_eslah.IsChecked.Value

            ' When permission is refused, unchecking the box raises Unchecked, which also switches
            ' grid editing back off.
            If dasrasi_user.dasrasi_sabt_eslah("موجودی اول دوره", tarikh_roz, id_user) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Exit Sub
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub grid_CurrentColumnChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged


        ' Nothing has changed since the last save or revert.
        If old_value = new_value Then
            Exit Sub
        End If

        ' With editing off, the last change is put back in the grid, and new_value is reset so the
        ' next column change stops at the first check.
        If view.FocusedRowHandle > 0 And checbox_eslah.IsChecked.Value = False Then

            view.AllowEditing = False
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
            new_value = old_value
            Exit Sub
        End If
        save_chang()
        ' The saved value becomes the baseline for the next comparison.
        old_value = new_value
    End Sub
    Private Sub save_chang()

        Dim ss As String
        ' Credit amounts are stored as negatives. Entering 2500 as credit writes -2500000, and
        ' entering 2500 as debit writes 2500000 after the multiplication by 1000.
        If col_chang_name = "credit" Then
            ss = CDbl(new_value) * -1
        Else
            ss = new_value
        End If
        
        Dim sql_sabt As String = "update _avaldoreh_ashkhas_and_sayer set bed_bes_tala_soot='" & CDbl(ss) * 1000 & "' where id = " & _id
        Try
            sqlExecute(sql_sabt)
        Catch ex As Exception
            ' If the update fails, the cell is restored to the value it had before the edit.
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try
        grid.RefreshRow(row_chang)

    End Sub


    Private Sub view_InitNewRow(sender As Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        ' Records the handle of the new row so that later reverts and refreshes target it.
        row_chang = e.RowHandle
    End Sub
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged

        Try
            Try
                ' Takes the first two characters of the previous value, or "00" if that fails.
                _old_kod = Left(e.OldValue, 2)
            Catch ex As Exception
                _old_kod = "00"
            End Try
            ' The id comes from the bound DataRowView. Any failure in this block means nothing is
            ' saved and no message is shown.
            _id = CType(e.Row, DataRowView).Item("id")
            row_chang = e.RowHandle
            old_value = Convert.ToString(e.OldValue)
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName
            save_chang()

        Catch ex As Exception
            

        End Try
     

    End Sub


    Private Sub TextEditSettings_ProcessActivatingKey(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        ' Runs the slider step command that matches the key on the editor that received the key.
        Dim command As System.Windows.Input.RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub

    Private Sub TextEditSettings_GetIsActivatingKey(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Windows.Input.Key.Add, Windows.Input.Key.OemPlus, Windows.Input.Key.Subtract, Windows.Input.Key.OemMinus
                ' Plus and minus keys activate the editor only with no modifier or with Ctrl
                ' alone.
                e.IsActivatingKey = (e.Modifiers = Windows.Input.ModifierKeys.None) OrElse (e.Modifiers = Windows.Input.ModifierKeys.Control)
        End Select
    End Sub

    ''' <summary>
    ''' Same behaviour as TextEditSettings_ProcessActivatingKey.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey2(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim command As System.Windows.Input.RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as TextEditSettings_GetIsActivatingKey.
    ''' </summary>
    Private Sub TextEditSettings_GetIsActivatingKey2(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Windows.Input.Key.Add, Windows.Input.Key.OemPlus, Windows.Input.Key.Subtract, Windows.Input.Key.OemMinus
                e.IsActivatingKey = (e.Modifiers = Windows.Input.ModifierKeys.None) OrElse (e.Modifiers = Windows.Input.ModifierKeys.Control)
        End Select
    End Sub

    Private Function GetCommand(ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs) As System.Windows.Input.RoutedCommand
        Select Case e.Key
            Case Windows.Input.Key.Add, Windows.Input.Key.OemPlus
                ' A plain key gives a small step. Any modifier, which after activation can only be
                ' Ctrl, gives a large step.
                Return If(e.Modifiers = Windows.Input.ModifierKeys.None, Slider.IncreaseSmall, Slider.IncreaseLarge)

            Case Windows.Input.Key.Subtract, Windows.Input.Key.OemMinus
                Return If(e.Modifiers = Windows.Input.ModifierKeys.None, Slider.DecreaseSmall, Slider.DecreaseLarge)

            Case Else
                Return Nothing
        End Select
    End Function


    Private Sub col_error_value(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Accepts only values above 0 and up to 999000000000 inclusive, so 0 and -5 are rejected
        ' as well as larger amounts.
        If (value <= 0 OrElse 999000000000 < value) Then

            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub
    Private Sub col_error_darsad_sood(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Values above 10 are rejected, so 10 passes and 10.5 fails.
        If (10 < value) Then

            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

   
    Private Sub all_record_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles all_record.Click
        ' Reloads the full table with the same debit and credit split used at first load.
        grid.ItemsSource = takdata_execute_table.databasetable("select  (case when bed_bes_tala_soot>0 then bed_bes_tala_soot else 0 end)/1000 as debit ,(case when bed_bes_tala_soot<=0 then abs(bed_bes_tala_soot) else 0 end)/1000 as credit,* from  _avaldoreh_ashkhas_and_sayer ")

    End Sub

    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) _
    Handles grid.CustomColumnDisplayText
        Try
            If e.Column.FieldName = "debit" Or e.Column.FieldName = "credit" Then
                ' Only the two derived amount columns are reformatted. If a value will not
                ' convert, its default text is kept.
                e.DisplayText = format_number_ril(CDbl(e.Value))
            End If
        Catch ex As Exception

        End Try
      
    End Sub
End Class
