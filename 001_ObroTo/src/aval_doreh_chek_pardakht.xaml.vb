Imports System.Windows
Imports System.Windows.Input
Partial Public Class aval_doreh_chek_pardakht

    ''' <summary>
    ''' Binds combo_pardakhtkonandeh2 to the tafzil rows with tepe=1 before the page loads;
    ''' save_insert later uses its SelectedValue as the bank value and its Text in the row
    ''' description.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Uid = "موجودی اول دوره"
        Dim ss As String = "SELECT [id],[name],[tepe]  FROM tafzil  where tepe=1"
        combo_pardakhtkonandeh2.ItemsSource = databasetable(ss).DefaultView
    End Sub

    Private Sub page_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Shows pardakht rows matching any of three branches: bayegani before sal_mali with a
        ' tarikh_pass_chek that dbo.sal_mali places in sal_mali; bayegani before sal_mali with
        ' noe_pardakht=2 and a null or empty pass date (isnull maps null to ''); or
        ' kod_daryaft_konandeh '999999' with bayegani equal to sal_mali. save_insert repeats this
        ' query word for word, so both copies must change together.
        grid.ItemsSource = databasetable("SELECT * FROM  pardakht  where  ((  bayegani<'" & sal_mali & "' and   dbo.sal_mali(tarikh_pass_chek)='" & sal_mali & "') or ( bayegani<'" & sal_mali & "'  and  noe_pardakht=2 and isnull(tarikh_pass_chek ,'')='')) or ( kod_daryaft_konandeh ='999999' and bayegani='" & sal_mali & "')")
        ' The default check date equals shoroesal_mali(), which save_insert rejects, so the user
        ' must enter another date before saving.
        tarikhchek.Text = shoroesal_mali()

        start = False
    End Sub

    

#Region "View"

    Private Const VK_TAB As Byte = 9
   
    ''' <summary>
    ''' Enter becomes a synthetic Tab, moving focus to the next cell. keybd_event with flag 0
    ''' presses the key and flag 2 releases it; without the second call the key stays pressed.
    ''' </summary>
    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

   

    Private Sub del_record_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles del_record.Click
        _delete()
    End Sub

    Private _eslah As Boolean
    ''' <summary>
    ''' Handles both Checked and Unchecked, so the afzodan2 caption always follows the box. The
    ''' IsInitialized guard skips events raised while InitializeComponent is still building the
    ''' controls.
    ''' </summary>
    Private Sub checbox_eslah_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Unchecked, _
                                                                                                            checbox_eslah.Checked
        If Not IsInitialized Then
            Return
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan2.Content = "اصلاح اطلاعات"
        Else
            afzodan2.Content = "ذخیره اطلاعات"
        End If
    End Sub

    ''' <summary>
    ''' Click fires only on user clicks, not when code sets IsChecked. If dasrasi_sabt_eslah refuses
    ''' edits for tarikh_roz and id_user, the box is unchecked again, and the Unchecked handler
    ''' restores the caption. Any exception is swallowed.
    ''' </summary>
    Private Sub checbox_eslah_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        Try

            _eslah = checbox_eslah.IsChecked
            If dasrasi_sabt_eslah("موجودی اول دوره", tarikh_roz, id_user) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
                Return
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records a pending cell edit but does not save it. The write happens in
    ''' grid_CurrentItemChanged or grid_CurrentColumnChanged when focus leaves the row or column.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As System.Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged

        ' Negative handles, such as the new-item row, are ignored.
        If CType(e, DevExpress.Xpf.Grid.RowEventArgs).RowHandle < 0 Then
            Return
        End If

        ' __id is read later by save_chang as the key in its WHERE clause.
        __id = CType(CType(e, DevExpress.Xpf.Grid.RowEventArgs).Row, DataRowView)("id").ToString
        ' If anything below throws, for example because OldValue is Nothing, execution continues
        ' at x1, which treats the old value as empty.
        On Error GoTo x1


        Dim focusedRowHandle = view.FocusedRowHandle

        ' When both values are non-null, only a real difference is recorded. Old "100" and new
        ' "100" leave the state untouched.
        If Not DBNull.Value.Equals(e.OldValue) And Not DBNull.Value.Equals(CType(e, DevExpress.Xpf.Grid.CellValueEventArgs).Value) Then

            If (e.OldValue).ToString = CType(e, DevExpress.Xpf.Grid.CellValueEventArgs).Value.ToString Then
            Else
                _Changing = True
                old_value = (e.OldValue).ToString
                new_value = CType(e, DevExpress.Xpf.Grid.CellValueEventArgs).Value.ToString

                row_chang = view.FocusedRowHandle
                col_chang_name = CType(e, DevExpress.Xpf.Grid.CellValueEventArgs).Column.FieldName
            End If
            ' Return keeps execution from falling into the x1 block.
            Return
        End If

x1:
        ' Reached when the old value is DBNull or an error occurred above. old_value becomes "",
        ' so any non-null new value counts as a change.
        If Not DBNull.Value.Equals(CType(e, DevExpress.Xpf.Grid.CellValueEventArgs).Value) Then
            _Changing = True

            old_value = ""
            new_value = CType(e, DevExpress.Xpf.Grid.CellValueEventArgs).Value.ToString

            row_chang = view.FocusedRowHandle
            col_chang_name = CType(e, DevExpress.Xpf.Grid.CellValueEventArgs).Column.FieldName
        Else
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Shared state for the edit in progress. view_CellValueChanged and view_InitNewRow set it, and
    ''' the focus-change handlers and save_chang read it.
    ''' </summary>
    Private _Changing As Boolean
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    Private __id As String

    Private Sub grid_CurrentItemChanged(sender As System.Object, e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        ' Acts only on a pending change. With edit mode off, the cell is reverted, and setting
        ' new_value to old_value clears the pending change so it cannot fire again. With edit mode
        ' on, the change is saved and the pair is brought back in step.
        If old_value <> new_value Then

            If row_chang >= 0 And Not checbox_eslah.IsChecked.Value Then

                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
                Return
            End If
            save_chang()
            old_value = new_value
        End If
    End Sub

    Private Sub grid_CurrentColumnChanged(sender As System.Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If old_value <> new_value Then

            ' Unlike the row handler, this tests view.FocusedRowHandle rather than row_chang. Keep
            ' both handlers consistent when changing either.
            If view.FocusedRowHandle >= 0 And Not checbox_eslah.IsChecked.Value Then

                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
                Return
            End If
            save_chang()
            old_value = new_value
        End If
    End Sub

    Private Sub save_chang()
        Dim ss As String
        ' col_chang_name, the grid FieldName, is used directly as the pardakht column name. Single
        ' quotes in the value are doubled, so O'Neil is written as 'O''Neil'.
        ss = "update pardakht set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try

            sqlExecute(ss)
        Catch ex As Exception
            ' On failure, the message is shown and the old value is put back into the cell, so the
            ' grid matches the database again.
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try
        grid.RefreshRow(row_chang)

    End Sub

    Private Sub view_InitNewRow(sender As Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        ' A newly started row becomes the row whose edits are tracked.
        row_chang = e.RowHandle
    End Sub

    Private Sub grid_SelectedItemChanged(sender As System.Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            ' Copies the selected row into the entry controls so save_insert can re-save it.
            ' Errors are swallowed, for example when CurrentItem is Nothing on an empty grid.
            tarikhchek.Text = CType(grid.CurrentItem, DataRowView)("tarikh_chek").ToString
            sh_chek.Text = CType(grid.CurrentItem, DataRowView)("shomareh_chek").ToString
            ril2.Text = CType(grid.CurrentItem, DataRowView)("mablagh").ToString
            combo_pardakhtkonandeh2.SelectedValue = CType(grid.CurrentItem, DataRowView)("kod_pardakht_konandeh").ToString
        Catch ex As Exception

        End Try
    End Sub

    Private new_record As Boolean
    ''' <summary>
    ''' An edit works as insert-then-delete. A new row is inserted via pardakht_insert, and only if
    ''' that succeeds is the old row deleted and the grid reloaded. A failed insert therefore leaves
    ''' the original row in place. Returns True only after a successful insert.
    ''' </summary>
    Public Function save_insert() As Boolean
        If dasrasi_sabt_save("موجودی اول دوره", tarikh_roz) = False Then
            msgbox1("امکان افزودن برای شما تعریف نشده", "", 1)
            checbox_eslah.IsChecked = False
            Return False
        End If
        new_record = False
        Dim _edit As Boolean
        Dim _hesabname As Integer

        ' An edit is considered only when the grid has a first row with an id; on an empty grid
        ' every save inserts a new row.
        If Not grid.GetCellValue(0, "id") = Nothing Then


            If checbox_eslah.IsChecked = True Then
                _hesabname = Convert.ToInt16(CType(grid.CurrentItem, DataRowView)("noe_pardakht").ToString)
                If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود ؟", 4, "اصلاح رکورد") = Windows.MessageBoxResult.Yes Then

                    _edit = True
                Else
                    Return False

                End If
            End If
        End If
        Dim namayande As String = "1"
        Dim loghat As String = shoroe_sal
        Dim kod_mahsool As Integer
        Dim name_mahsool As String
        Dim tedad As Double
        Dim shomareh_hesab_daryaft As String
        Dim noske As String
        Dim barcode As String
        Dim check_name As String
        Dim tarikh_chek As String
        Dim kod_daryaft_konandeh As String
        Dim kod_pardakht_konandeh As String
        Dim kod_karbar As String
        Dim mablagh As Double
        Dim shomareh_chek As String
        Dim man_hes As String
        Dim ghabz_kharid As String
        Dim ghabz_forosh As String
        Dim name As String
        Dim bedehi As Double
        Dim bestankar As Double
        Dim mandeh As Double
        Dim debit As String
        Dim credit As String
        Dim b As Boolean
        kod_mahsool = 0
        name_mahsool = ""
        tedad = 0
        shomareh_chek = ""
        man_hes = ""
        barcode = ""
        check_name = ""
        tarikh_chek = ""
        kod_daryaft_konandeh = ""
        kod_pardakht_konandeh = ""
        mablagh = 0
        kod_karbar = Convert.ToString(id_user)
        mandeh = 0
        Dim noe_pardakht As Integer
        Dim tarikh_pass_chek As String
        Dim sh_hes As String
        Dim bank As String
        Dim saldan As String
        Dim sabte_tarif As String
        Dim id_daryaft_conkandeh As String
        Dim id_pardakht_conkandeh As String
        Dim daryaft_conkandeh As String
        Dim pardakht_conkandeh As String


        ' noe_pardakht is fixed at 2, matching the noe_pardakht=2 branch of the grid query.
        noe_pardakht = 2
        ' The description joins the literal text with the check number, the combo text and
        ' sharh2.Text. For example, check 123 and combo text X produce text containing "123" and
        ' "X".
        name_mahsool = " چک پرداختی شماره  " & sh_chek.Text & " از بانک " & combo_pardakhtkonandeh2.Text & " " & sharh2.Text
        check_name = combo_pardakhtkonandeh2.Text
        ' The amount is parsed with num and passed as the tedad argument.
        tedad = num(ril2.Text)
        pardakht_conkandeh = combo_pardakhtkonandeh2.Text
        shomareh_hesab_daryaft = sh_chek.Text

        shomareh_chek = ""
        tarikh_chek = tarikhchek.Text

        ' This is a string comparison against the year start, which is the date preset on load.
        ' Only that exact value is rejected here.
        If tarikh_chek = shoroesal_mali() Then
            msgbox1("تاریخ چک بایستی بزرگتر از تاریخ شروع سال باشد", "", 0)
            Return False
        End If
        ' Without a selected combo item, bank cannot be read, so the save stops.
        If combo_pardakhtkonandeh2.SelectedValue Is Nothing Then
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False
        End If
        bank = combo_pardakhtkonandeh2.SelectedValue.ToString
        ' Rows saved with this code and bayegani equal to sal_mali match the third branch of the
        ' grid query, so they appear after the reload.
        kod_daryaft_konandeh = "999999"

        focus2.Focus()
        Try

            ' Any exception from pardakht_insert is reported with the same incomplete-fields
            ' message.
            b = pardakht_insert(Convert.ToInt32(namayande), _
                                loghat, _
                                kod_daryaft_konandeh, _
                                noe_pardakht, _
                                shoroesal_mali(), _
                                name_mahsool, _
                                "1", _
                                tedad, _
                                shomareh_hesab_daryaft, _
                                barcode, _
                                tarikh_chek, _
                                check_name, _
                                bank, _
                                kod_karbar, _
                                "0", _
                                "0")

        Catch ex As Exception
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False
        End Try
        If b Then


            Dim id As Integer

            ' The focused handle is kept so focus can return to the same position after the grid
            ' reload.
            id = view.FocusedRowHandle
            If _edit Then
                Try

                    Dim ss As String
                    ' Runs only after the new row was inserted. It removes the row being edited,
                    ' identified by the id of the current item.
                    ss = "delete  pardakht  where id = " & CType(grid.CurrentItem, DataRowView)("id").ToString
                    sqlExecute(ss)
                    If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                        view.DeleteRow(view.FocusedRowHandle)
                    End If

                Catch ex As Exception
                    msgbox1(ex.Message, "پیام12 سیستم", 0)
                End Try
            End If

            grid.ItemsSource = databasetable("SELECT * FROM  pardakht  where  ((  bayegani<'" & sal_mali & "' and   dbo.sal_mali(tarikh_pass_chek)='" & sal_mali & "') or (bayegani<'" & sal_mali & "'  and  noe_pardakht=2 and isnull(tarikh_pass_chek ,'')='')) or ( kod_daryaft_konandeh ='999999' and bayegani='" & sal_mali & "')")
            If _edit Then
                ' Only an edit restores focus; a plain insert leaves it wherever the reload puts
                ' it.
                view.MoveFocusedRow(id)
            End If

            Return (True)

        Else
            Return (False)

        End If


    End Function
    Private Sub _delete()

        ' Deletes after confirmation, first from the database by the current item's id, then from
        ' the view. If CurrentItem is Nothing, the cast throws and the message is shown.
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = Windows.MessageBoxResult.Yes Then
            Try
                Dim ss As String
                ss = "delete  pardakht  where id = " & CType(grid.CurrentItem, DataRowView)("id").ToString
                sqlExecute(ss)
                If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                    view.DeleteRow(view.FocusedRowHandle)
                End If
                ' Focus and an open editor are returned to the grid so keyboard entry can go on.
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub

    Dim noe_pardakht_item As String
    Private Sub DocumentGroup_SelectedItemChanged_1(sender As Object, e As DevExpress.Xpf.Docking.Base.SelectedItemChangedEventArgs)

        noe_pardakht_item = CType(e.Item, DevExpress.Xpf.Docking.DocumentPanel).ActualCaption


    End Sub

    Private start As Boolean = True

    Private Sub stack2_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles stack2.PreviewKeyDown
        ' Enter becomes Tab here unless new_record is set.
        If e.Key = Key.Enter And Not new_record Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Handles DragEnter as well as Click, so dragging something over the button also saves. The
    ''' Tab afterwards moves focus onward.
    ''' </summary>
    Private Sub afzodan_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan2.Click, _
                                                                                                afzodan2.DragEnter
        save_insert()
        keybd_event(VK_TAB, 0, 0, 0)
        keybd_event(VK_TAB, 0, 2, 0)
    End Sub

    Private Sub sharh2_KeyDown(sender As Object, e As KeyEventArgs) Handles sharh2.KeyDown
        ' Marking the key handled stops other handlers, and focus jumps straight to stack_afzodan.
        If e.Key = Key.Enter Then
            e.Handled = True
            stack_afzodan.Focus()

        End If
    End Sub

    Private Sub group_grid_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles group_grid.PreviewKeyDown
        If e.Key = Key.Delete Then
            ' The Delete key removes a row only while del_record is enabled, giving the same
            ' result as the button.
            If del_record.IsEnabled Then
                _delete()
            End If
        End If
    End Sub

    Private ReadOnly _Content As Object
    Private Sub exit_form(sender As Object, e As RoutedEventArgs)
        Me.Content = _Content
    End Sub

End Class
