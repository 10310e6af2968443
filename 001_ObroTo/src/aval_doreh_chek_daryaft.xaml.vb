Imports sharik_sql
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.LayoutControl
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports DevExpress.Xpf.Editors
Imports System.Management

Partial Public Class aval_doreh_chek_daryaft
    ''' <summary>
    ''' Lists rows of the daryaft table filtered by sal_mali in a grid, and lets the user add a
    ''' cheque row from the text boxes, delete the focused row, or edit grid cells in place. A cell
    ''' edit is recorded by view_CellValueChanged into the shared fields below. It is then either
    ''' reverted or written back by save_chang when focus leaves the row or column, depending on
    ''' checbox_eslah. save_insert reads the text boxes, calls daryaft_insert, in edit mode deletes
    ''' the row that was focused, and reloads the grid with the same query used on load. The
    ''' dasrasi_sabt_* checks gate editing, adding and deleting.
    ''' </summary>
    Dim start As Boolean = True
    ''' <summary>
    ''' Windows virtual-key code for Tab, sent through keybd_event to move focus.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' Set from the checkbox on Click; save_insert declares its own local of the same name, so it
    ''' does not read this field.
    ''' </summary>
    Dim _eslah As Boolean
    Dim _Changing As Boolean
    ''' <summary>
    ''' These hold the pending cell edit; the focus handlers treat old_value &lt;&gt; new_value as
    ''' "an edit is waiting". Both start as Nothing, which VB compares equal to "".
    ''' </summary>
    Dim old_value, new_value, col_chang_name As String
    ''' <summary>
    ''' Grid row handle of the pending edit; negative handles skip the revert branch in the focus
    ''' handlers.
    ''' </summary>
    Dim row_chang As Integer
    Dim __id As String
    ''' <summary>
    ''' When True, Enter in stack3 is not turned into Tab.
    ''' </summary>
    Dim new_record As Boolean

    Public Sub New()
        Me.InitializeComponent()
        Me.Uid = "موجودی اول دوره"
    End Sub
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Loaded can fire more than once, so start limits the grid load and date default to the
        ' first time.
        If start Then
            ' Selects rows with bayegani before sal_mali whose tarikh_vosul_vagozari falls in
            ' sal_mali, or types 3, 6 and 12 still without that date, or rows with
            ' kod_pardakht_konandeh '999999' in sal_mali itself. save_insert repeats this query,
            ' so the two must be kept in sync.
            grid.ItemsSource = databasetable("SELECT * FROM  daryaft " & _
 " where  (( " & " bayegani<'" & sal_mali & "'" & " and   dbo.sal_mali(tarikh_vosul_vagozari)='" & sal_mali & "') or (noe_daryaft in(3,6,12)  and bayegani< '" & sal_mali & "' and isnull(tarikh_vosul_vagozari ,'')='')) or ( kod_pardakht_konandeh ='999999' and bayegani='" & sal_mali & "')")
            tarikhchek.Text = Module1.shoroesal_mali
        End If
        start = False
    End Sub
    Private Sub stack3_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles stack3.PreviewKeyDown
        ' Enter sends a Tab key press and then a release (flag 2 is key-up), so it steps to the
        ' next field.
        If e.Key = Key.Enter And Not new_record Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub del_record_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.Click
        _delete()

    End Sub

    Private Sub checbox_eslah_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        ' Checked and Unchecked can fire during initialization, so the button caption is only
        ' changed once the page is initialized.
        If Not Me.IsInitialized Then
            Exit Sub
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan2.Content = "اصلاح اطلاعات"
        Else
            afzodan2.Content = "ذخیره اطلاعات"
        End If


    End Sub

    ''' <summary>
    ''' The permission check runs only on a user click; the Checked and Unchecked handler just
    ''' relabels the button.
    ''' </summary>
    Private Sub checbox_eslah_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click

        Try
            _eslah = checbox_eslah.IsChecked
            If Not dasrasi_sabt_eslah("موجودی اول دوره", tarikh_roz, id_user) Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                GoTo lablexit
            End If

        Catch ex As Exception
            ' Any failure of the permission check leaves edit mode off.
            _eslah = False
            checbox_eslah.IsChecked = False
        End Try
lablexit:

    End Sub

    Private Sub view_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative handles, such as the new-item row, are not tracked.
        If e.RowHandle < 0 Then Exit Sub
        If e.Column.FieldName = "name" Then
        End If
        __id = TryCast(e.Row, DataRowView)("id").ToString()
        ' If e.OldValue is Nothing, for example on the first entry into an empty cell, ToString
        ' throws. Control then jumps to lablm, and the edit is recorded with old_value "".
        On Error GoTo lablm

        Dim r As Integer = view.FocusedRowHandle
        ' With both values present, a change is recorded only if the text differs, so retyping 100
        ' over 100 records nothing.
        If Not DBNull.Value.Equals(e.OldValue) And Not DBNull.Value.Equals(e.Value) Then
            If e.OldValue.ToString <> e.Value.ToString Then
                _Changing = True
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
            End If
            Exit Sub
        End If
' Also reached when either value is DBNull; a new DBNull value records nothing, so clearing a cell
' is not tracked.
lablm:
        If Not DBNull.Value.Equals(e.Value) Then
            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            row_chang = view.FocusedRowHandle
            col_chang_name = e.Column.FieldName
        Else
        End If


    End Sub

    Private Sub grid_CurrentItemChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        ' Leaving the row settles the pending edit. Without edit mode the old value is written
        ' back, and setting new_value to old_value clears the pending state. In edit mode the edit
        ' is saved, and old_value = new_value marks it done.
        If old_value <> new_value Then
            If row_chang >= 0 And checbox_eslah.IsChecked = False Then
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
                Exit Sub
            End If
            save_chang()
            old_value = new_value
        End If

    End Sub

    Private Sub grid_CurrentColumnChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        ' Same logic as the row handler, so the edit is settled whichever move happens first; the
        ' second handler then finds old = new and does nothing.
        If old_value <> new_value Then
            If row_chang >= 0 And checbox_eslah.IsChecked = False Then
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

        Dim _sql As String

        ' Updates one column, named by the grid field, of the row whose id was captured. Quotes
        ' are doubled, so O'Brien is sent as 'O''Brien'.
        _sql = "update daryaft set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try
            sqlExecute(_sql)

        Catch ex As Exception
            ' On failure the grid shows the old value again, so it matches the database.
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try
        grid.RefreshRow(row_chang)
    End Sub

    Private Sub view_InitNewRow(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        ' Marks the pending row as the new-item row, whose negative handle keeps it out of the
        ' revert branch.
        row_chang = e.RowHandle
    End Sub

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged

        ' Copies the focused row into the text boxes. If CurrentItem is Nothing, as in an empty
        ' grid, the exception is swallowed.
        Try
            Dim ii As Object = TryCast(grid.CurrentItem, DataRowView).Item("noe_daryaft")
            Me.tarikhchek.Text = TryCast(grid.CurrentItem, DataRowView).Item("tarikh_ghabz_daryaft").ToString()
            Me.sh_chek.Text = TryCast(grid.CurrentItem, DataRowView).Item("shomareh_chek").ToString()
            Me.sh_jari_chek.Text = TryCast(grid.CurrentItem, DataRowView).Item("shomareh_jari").ToString()
            Me.name_bank_chek.Text = TryCast(grid.CurrentItem, DataRowView).Item("bank_name").ToString()
            ' A DBNull ril is shown as 0.
            Me.ril_chek.Text = Convert.ToDouble(If(IsDBNull(TryCast(grid.CurrentItem, DataRowView).Item("ril")), 0, TryCast(grid.CurrentItem, DataRowView).Item("ril")))
            ' This overwrites the tarikh_ghabz_daryaft value set above, so the box ends up with
            ' tarikh_chek.
            Me.tarikhchek.Text = TryCast(grid.CurrentItem, DataRowView).Item("tarikh_chek").ToString()
        Catch ex As Exception

        End Try

    End Sub

    Function save_insert() As Boolean
        Dim _eslah As Boolean

        If Not dasrasi_sabt_save("موجودی اول دوره", tarikh_roz) Then
            msgbox1("امکان افزودن برای شما تعریف نشده", "", 1)
            checbox_eslah.IsChecked = False
            save_insert = False
            Exit Function
        End If

        ' The edit-mode confirmation is asked only when the grid's first row has an id value.
        If Not grid.GetCellValue(0, "id") = Nothing Then
            If checbox_eslah.IsChecked = True Then
                If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود ؟", 4, "اصلاح رکورد") = vbYes Then
                    ' In edit mode an edit means inserting a new row and then deleting the focused
                    ' one.
                    _eslah = True
                Else
                    save_insert = False
                    GoTo lablexit
                End If

            End If
        End If
        new_record = False
        Dim noe_sanad As Integer = 1
        Dim tarikh_sanad As String = shoroesal_mali()
        Dim noe_daryaft As Integer = 0
        Dim tarikh_daryaft As String = shoroesal_mali()
        Dim noecardexdaryaft As Integer = 0
        Dim codecardexdaryaft As String = ""
        Dim mablagh_daryaft As Double = 0
        Dim sharhdaryaft As String = ""
        Dim shomarehchek As String = ""
        Dim shomarehjari As String = ""
        Dim tarikhchek As String = ""
        Dim Namebank As String = ""
        Dim code_moin_hesab_bank As String = ""
        Dim kodekarbar As Integer = id_user
        Dim ril As String = ""
        Dim darsad_takhfif As Double = 0
        Dim id As String = ""
        Dim codesarparast As String = ""
        Dim codekol As String = ""
        Dim codemoin As String = ""
        Dim codeelam As String = ""
        Dim tarikh As String = shoroesal_mali()
        Dim serial_chek As String = ""
        Dim sarrsid_chech As String = ""
        ' The due date typed in the box is appended to the description text.
        sarrsid_chech = " سررسید تاریخ " & Me.tarikhchek.Text
        ' noe_daryaft is fixed at 6, so the serial branch below is always taken.
        noe_daryaft = 6
        tarikh_daryaft = shoroesal_mali()
        noecardexdaryaft = 0
        sharhdaryaft = " چک دریافتی در اول دوره" & sarrsid_chech
        mablagh_daryaft = num(ril_chek.Text)
        Namebank = name_bank_chek.Text
        shomarehchek = sh_chek.Text
        ' The cheque number is validated before anything is written.
        If numer_or_string(shomarehchek) = False Then
            payam_msgbox("شماره چک را اصلاح کنید")
            save_insert = False
            Exit Function
        End If
        shomarehjari = sh_jari_chek.Text
        tarikhchek = Me.tarikhchek.Text
        ' Same literal that the grid query matches in kod_pardakht_konandeh.
        code_moin_hesab_bank = "999999"
        kodekarbar = Convert.ToString(id_user)
        Dim str_serial As String = ""
        If noe_daryaft = 3 Or noe_daryaft = 6 Then
            ' Next serial is the current maximum plus one; an empty table gives 0 + 1 = 1.
            str_serial = tak_Data("select isnull(max(serial_chek),0)+1 from daryaft")

        End If
        Try
            ' The bank name is cut to 30 characters before insert.
            Namebank = Left(Namebank, 30)
            If daryaft_insert(noe_sanad, tarikh_sanad, code_moin_hesab_bank, noe_daryaft, tarikh_daryaft, noecardexdaryaft, sharhdaryaft, 1, mablagh_daryaft, darsad_takhfif, shomarehchek, shomarehjari, tarikhchek, Namebank, kodekarbar, str_serial, "0") = True Then
                ' The focused handle is kept so focus can be restored after the reload in edit
                ' mode.
                Dim cnt As Integer = view.FocusedRowHandle

                If _eslah = True Then
                    Try
                        Dim _sql3 As String
                        ' Runs only after the new row is inserted, so the old row is replaced
                        ' rather than lost.
                        _sql3 = "delete  daryaft  where id = " & TryCast(grid.CurrentItem, DataRowView).Item("id").ToString()
                        sqlExecute(_sql3)

                        If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                            view.DeleteRow(view.FocusedRowHandle)
                        End If
                    Catch ex As Exception
                        msgbox1(ex.Message, "پیام11 سیستم", 0)
                        Try
                            Dim _sql1 As String
                            ' If removing the old row failed, the row with the largest id is
                            ' deleted instead. When ids grow with each insert, that backs out the
                            ' new insert.
                            _sql1 = "delete  daryaft  where id = (select max(id) from daryaft)"
                            sqlExecute(_sql1)
                        Catch ex1 As Exception
                            msgbox1(ex1.Message, "پیام10 سیستم", 0)
                        End Try

                    End Try

                End If
                ' Reload so the new row and any deletion appear.
                grid.ItemsSource = databasetable("SELECT * FROM  daryaft " & _
 " where  (( " & " bayegani<'" & sal_mali & "'" & " and   dbo.sal_mali(tarikh_vosul_vagozari)='" & sal_mali & "') or (noe_daryaft in(3,6,12)  and bayegani< '" & sal_mali & "' and isnull(tarikh_vosul_vagozari ,'')='')) or ( kod_pardakht_konandeh ='999999' and bayegani='" & sal_mali & "')")
                If _eslah = True Then
                    view.MoveFocusedRow(cnt)
                End If
                save_insert = True

            Else
                payam_msgbox("اطلاعات ذخیره نشد")
                save_insert = False
            End If
        Catch ex As Exception
            ' Any exception during the insert is reported as a field left empty.
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            save_insert = False
        End Try
lablexit:
    End Function
    Private Sub _delete()
        ' Delete needs its own permission for tarikh_roz and id_user.
        If Not dasrasi_sabt_delete("موجودی اول دوره", tarikh_roz, id_user) Then
            msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
            checbox_eslah.IsChecked = False
            Exit Sub
        End If
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = vbYes Then
            Try
                ' The row is removed from the database by id first, then from the grid only if the
                ' focused handle is still valid.
                Dim _sql As String = "delete  daryaft  where id = " & TryCast(grid.CurrentItem, DataRowView).Item("id").ToString()
                sqlExecute(_sql)

                If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                    view.DeleteRow(view.FocusedRowHandle)

                End If
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If

    End Sub
   
    ''' <summary>
    ''' DragEnter is also handled, so dragging something over the button saves too.
    ''' </summary>
    Private Sub afzodan2_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan2.Click, afzodan2.DragEnter
        save_insert()
        ' Focus returns to the first field for the next entry.
        tarikhchek.Focus()
    End Sub

    Private Sub grid_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles grid.PreviewKeyDown

    End Sub

    ''' <summary>
    ''' Runs the Slider command chosen by GetCommand on the editor that received the key.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey(ByVal sender As Object, ByVal e As ProcessActivatingKeyEventArgs)
        Dim command As System.Windows.Input.RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub

    Private Sub TextEditSettings_GetIsActivatingKey(ByVal sender As Object, ByVal e As GetIsActivatingKeyEventArgs)
        ' Plus and minus keys activate the editor only with no modifier or with Control.
        If e.Key = Key.Add OrElse e.Key = Key.Subtract OrElse e.Key = Key.OemPlus OrElse _
            e.Key = Key.OemMinus Then
            e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = _
                ModifierKeys.Control
        End If
    End Sub

    Private Sub TextEditSettings_ProcessActivatingKey2(ByVal sender As Object, ByVal e As ProcessActivatingKeyEventArgs)
        Dim command As System.Windows.Input.RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then
            command.Execute(Nothing, e.EditCore)
        End If
    End Sub

    Private Sub TextEditSettings_GetIsActivatingKey2(ByVal sender As Object, ByVal e As GetIsActivatingKeyEventArgs)
        If e.Key = Key.Add OrElse e.Key = Key.Subtract OrElse e.Key = Key.OemPlus OrElse _
            e.Key = Key.OemMinus Then
            e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = _
                ModifierKeys.Control
        End If
    End Sub

    ''' <summary>
    ''' Plus maps to increase and minus to decrease; Control selects the large step, and other keys
    ''' return Nothing.
    ''' </summary>
    Private Overloads Function GetCommand(ByVal e As ProcessActivatingKeyEventArgs) As System.Windows.Input.RoutedCommand

        Select Case e.Key
            Case Key.Add, Key.OemPlus
                Return If(e.Modifiers = ModifierKeys.None, System.Windows.Controls.Slider.IncreaseSmall, System.Windows.Controls.Slider.IncreaseLarge)

            Case Key.Subtract, Key.OemMinus
                Return If(e.Modifiers = ModifierKeys.None, System.Windows.Controls.Slider.DecreaseSmall, System.Windows.Controls.Slider.DecreaseLarge)

        End Select
        Return Nothing
    End Function

    Private Sub col_error_value(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        ' Values are read in the cell's culture; text that is not a number throws here.
        Dim d As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Accepted range is above 0 up to 999000000000: 0 and 999000000001 are both rejected.
        If d <= 0 OrElse d > 999000000000.0 Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)

        End If
    End Sub

    Private Sub col_error_darsad_sood(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim d As Double = Convert.ToDouble(e.Value, e.Culture)
        ' Values above 10 are rejected, so 12.5 fails and 10 passes; there is no lower bound.
        If d > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)

        End If

    End Sub

End Class
