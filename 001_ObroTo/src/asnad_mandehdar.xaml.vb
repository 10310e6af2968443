''' <summary>
''' Lists the accounting vouchers of the current fiscal year in a grid and lets the user change a
''' manual voucher's date. The load query groups hesab_asnad_auto rows by date and shomareh_update,
''' sums debit and credit, and takes one id per voucher. Editing the tarikh cell runs four checks in
''' order: permission, fiscal-year range, user confirmation, and voucher type. If all pass, it
''' rewrites the date on the voucher's rows, renumbers, reloads the grid and refocuses the same
''' voucher by id. Any failed check writes the old date back into the row.
''' </summary>
Public Class asnad_mandehdar
    ''' <summary>
    ''' The constructor gives this control to ww as its user_control; nothing else in the class
    ''' reads it.
    ''' </summary>
    Private ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' These are refilled on each cell edit, so they only ever hold the latest edit.
    ''' </summary>
    Dim old_value, new_value, col_chang_name As String
    Dim _id As String
    Public Sub New()
        InitializeComponent()
        Me.Uid = "اسناد حسابداری"
        ww.user_control = Me
    End Sub
    Private Sub page_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        grid.Focus()
        ' Because bayegani is grouped and then filtered to sal_mali, each row is one
        ' date-and-number voucher of that year. For example, debits of 500 and credits of 300 give
        ' a mandeh of 200.
        grid.ItemsSource = takdata_execute_table.databasetable("SELECT tarikh, shomareh_update AS shomareh,max(id) as id,max(noe) as noe, MAX(sharh) AS sharh, SUM(debit) AS debit, SUM(credit) AS credit, SUM(debit) - SUM(credit) AS mandeh  FROM dbo.hesab_asnad_auto GROUP BY tarikh, bayegani, shomareh_update HAVING  (bayegani = N'" & sal_mali & "')")
    End Sub

    Private Sub view_CellValueChanged(sender As System.Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative handles are not data rows, so edits on them are ignored.
        If e.RowHandle >= 0 Then
            _id = CType(e.Row, System.Data.DataRowView).Item("id").ToString
            Try
                ' If either value is Nothing, ToString throws. The empty outer Catch then ends the
                ' handler without restoring the cell.
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                col_chang_name = e.Column.FieldName
                Dim _id1 As Object
                Dim _strquery As String
                If col_chang_name = "tarikh" Then
                    If old_value = new_value Then

                    Else
                        ' The control's Uid serves as the permission key, checked against the new
                        ' date.
                        If dasrasi_sabt_save(Me.Uid, new_value) = False Then
                            payam_msgbox("این امکان  برای شما تعریف نشده")
                            CType(e.Row, System.Data.DataRowView).Item("tarikh") = old_value
                            Exit Sub
                        End If
                        If kontrol_tarikh_salmali(new_value) = False Then
                            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                            CType(e.Row, System.Data.DataRowView).Item("tarikh") = old_value
                            Exit Sub
                        End If

                        ' A result of 6 is the Yes button of the Yes/No style 4. Any other answer
                        ' restores the old date.
                        If msgbox_eslah("" & " آیا مایلید سند جاری به تاریخ " & new_value & " تغییر داده شود ؟ " & "", 4, "تغییر تاریخ سند") = 6 Then
                            ' The type is read from the current item, not e.Row. Since noe is the
                            ' group maximum, one non-zero row anywhere in the voucher blocks the
                            ' change.
                            If CType(grid.CurrentItem, System.Data.DataRowView).Item("noe") <> 0 Then

                                payam_msgbox("فقط اسناد دستی را میتوانید را تغییر تاریخ دهید . برای تغییر اسناد اتومات میتوانید تاریخ فاکتور های  فروش یا خرید یا دریافت و پرداخت را تغییر دهید. ")
                                CType(e.Row, System.Data.DataRowView).Item("tarikh") = old_value
                                Exit Sub
                            End If
                            ' The id is taken before ItemsSource is replaced, so the same voucher
                            ' can be found after the reload.
                            _id1 = CType(grid.CurrentItem, System.Data.DataRowView).Item("id")
                            ' Only rows matching the old date and this voucher number, with noe 0
                            ' or above 1000, are moved.
                            _strquery = "update hesab_asnad_auto  set  tarikh  ='" & Replace(new_value, "'", "''") & "'  where ( noe=0  or noe>1000 ) and tarikh  ='" & Replace(old_value, "'", "''") & "' and  shomareh_update='" & CType(grid.CurrentItem, System.Data.DataRowView).Item("shomareh") & "'"
                            Try
                                sqlExecute(_strquery)
                                ' Both renumbering calls run after the update and before the
                                ' reload, so the grid shows their result.
                                shomarehgozari__asnad()
                                sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
                                grid.ItemsSource = takdata_execute_table.databasetable("SELECT tarikh, shomareh_update AS shomareh,max(id) as id,max(noe) as noe, MAX(sharh) AS sharh, SUM(debit) AS debit, SUM(credit) AS credit, SUM(debit) - SUM(credit) AS mandeh  FROM dbo.hesab_asnad_auto GROUP BY tarikh, bayegani, shomareh_update HAVING  (bayegani = N'" & sal_mali & "')")
                                ' If no visible row carries the saved id, FocusedRowHandle keeps
                                ' its previous value.
                                For index6 As Integer = 0 To grid.VisibleRowCount - 1
                                    If _id1 = grid.GetCellValue(index6, "id") Then
                                        view.FocusedRowHandle = index6
                                        Exit For
                                    End If

                                Next
                                grid.SelectItem(view.FocusedRowHandle)

                                payam_msgbox("تاریخ سند تغییر کرد")

                            Catch ex As Exception
                                ' Any failure in the update, renumbering or reload lands here, and
                                ' the cell is not reverted.
                                payam_msgbox("مشکل در تاریخ")
                            End Try
                        Else
                            CType(e.Row, System.Data.DataRowView).Item("tarikh") = old_value
                        End If
                    End If
                End If

            Catch ez As Exception

            End Try
        End If
    End Sub

    Private Sub grid_MouseDoubleClick(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' With no current row, the cast fails and the empty Catch leaves both values and the
            ' box text unchanged.
            shomareh_sanad_hesabdari = CType(grid.CurrentItem, System.Data.DataRowView).Item("shomareh").ToString
            tarikh_sanad_hesabdari = CType(grid.CurrentItem, System.Data.DataRowView).Item("tarikh").ToString
            wind_nemoneh_box.Text = "اسناد حسابداری"

        Catch ex As Exception
        End Try
    End Sub

    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Me.Uid, "")
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "mandeh" Then
            ' Only the balance column gets custom text; the other columns keep the grid's default
            ' display.
            e.DisplayText = format_number_ril(e.Value)
        End If

    End Sub


End Class
