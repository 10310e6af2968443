Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Windows.Input
Public Class form_vahed_kala
#Region "variable"
    Const VK_TAB As Byte = &H9

    ''' <summary>
    ''' Mirrors the edit-mode check box; the save-or-revert decisions below read the check box
    ''' itself.
    ''' </summary>
    Dim _eslah As Boolean
    Dim _Changing As Boolean
    ''' <summary>
    ''' old_value, new_value, col_chang_name, row_chang and _id together hold one pending cell edit.
    ''' view_CellValueChanged fills them, and the handlers for row or column changes consume them.
    ''' </summary>
    Dim old_value As String

    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    Dim _id As String
    ''' <summary>
    ''' When this is False, Enter is turned into Tab; save_insert sets it to False.
    ''' </summary>
    Dim new_record As Boolean


#End Region

    Public Sub New()
        InitializeComponent()
        Me.Uid = "تعریف کالا"
    End Sub

#Region "Click"

    '***************************page_load********************
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded


        ' Binds the grid to the database view; saves, inserts and deletes reload from this same
        ' view.
        grid.ItemsSource = takdata_execute_table.DataBasetable("select * from dbo.View_vahed_andazegiri")


    End Sub

    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown

        ' Sends a Tab key-down and then a key-up (flag 2), so Enter moves focus to the next field.
        If e.Key = Key.Return And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If



    End Sub


    Private Sub del_record_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.Click
        _delete()
    End Sub

    Private Sub checbox_eslah_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        ' Turning the check box on allows editing in the grid and also decides whether a pending
        ' edit is saved or reverted.
        view.AllowEditing = checbox_eslah.IsChecked.Value
        _eslah = checbox_eslah.IsChecked.Value
    End Sub


    Private Sub view_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles view.CellValueChanged

        ' Negative row handles are not data rows, so nothing is recorded for them.
        If e.RowHandle < 0 Then
            Exit Sub
        End If
        row_chang = view.FocusedRowHandle

        If e.Column.FieldName = "name" Then
        End If



        ' Captures the row id now, because save_chang later uses it in its WHERE clause after
        ' focus has moved.
        _id = DirectCast(grid.CurrentItem, DataRowView)("id")

        ' If comparing the values throws, control jumps to label a and the edit is recorded as if
        ' the old value were empty.
        On Error GoTo a

        Dim s As Integer = view.FocusedRowHandle
        ' When both values are present, an edit is recorded only if their text differs. For
        ' example, "Kg" changed to "kg" is recorded, while retyping "kg" is not.
        If Not DBNull.Value.Equals(e.OldValue) And Not DBNull.Value.Equals(e.Value) Then

            If e.OldValue.ToString <> e.Value.ToString Then
                _Changing = True
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                col_chang_name = e.Column.FieldName

            End If
        Else
a:
            ' When the old value was null, old_value becomes "". The later "" <> new_value test
            ' then still triggers a save.
            If Not DBNull.Value.Equals(e.Value) Then
                _Changing = True
                old_value = ""
                new_value = e.Value.ToString
                col_chang_name = e.Column.FieldName
            Else

            End If


        End If




    End Sub

 
    Private Sub grid_CurrentItemChanged(ByVal sender As Object, ByVal e As CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged

        ' Runs when focus leaves the row. With editing off, the cell is put back to old_value;
        ' otherwise the change is saved. Either way the two values are made equal, so the same
        ' edit is not handled twice.
        If old_value <> new_value Then

            If row_chang >= 0 And checbox_eslah.IsChecked.Value = False Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
            Else
                save_chang()
                old_value = new_value
            End If
        End If


    End Sub

    Private Sub grid_CurrentColumnChanged(ByVal sender As Object, ByVal e As CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        ' Same save-or-revert logic as the row change, applied when focus moves to another column.
        If old_value <> new_value Then
            If row_chang >= 0 And checbox_eslah.IsChecked.Value = False Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
            Else
                save_chang()
                old_value = new_value
            End If
        End If

    End Sub


    Private Sub save_chang()
        Dim _qword As String
        ' The grid field name is used directly as the table column name. Quotes are doubled, so
        ' O'Brien is stored as O''Brien.
        _qword = "update vahed_meghdari set " + col_chang_name + "='" + new_value.Replace("'", "''") + "' where id = " + _id
        Try
            takdata_execute_table.tak_Data(_qword)
        Catch ex As Exception
            ' On failure the message is shown and the cell goes back to its old value.
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try
        grid.RefreshRow(row_chang)

    End Sub

#End Region


    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            ' Copies the selected row into the entry text boxes. Errors, such as having no current
            ' item, are ignored.
            row_chang = view.FocusedRowHandle

            textbox_sharh.Text = DirectCast(grid.CurrentItem, DataRowView)("name").ToString()
            textbox_zarib.Text = DirectCast(grid.CurrentItem, DataRowView)("zarib_tabdil_vazn_to_garam").ToString()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub view_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle
    End Sub

    Public Function save_insert() As Boolean


        Dim Insert_Query As String
        new_record = False
        ' The next id is the largest numeric id plus 1. For ids 3 and 7 it gives 8; for an empty
        ' table max is null, isnull makes it 0, and the result is 1.
        Dim id_sath As String = takdata_execute_table.tak_Data("  select isnull(id,0)+1 from (select top(1) max(convert(int,id)) as id from vahed_meghdari) h ")
        Try
            ' The name goes in as an N'' Unicode literal, so non-Latin text is kept.
            Insert_Query = "INSERT INTO vahed_meghdari   (id,name,zarib_tabdil_vazn_to_garam)   VALUES('" + id_sath + "',N'" + textbox_sharh.Text.Replace("'", "''") + "','" + textbox_zarib.Text.Replace("'", "''") + "')"

            takdata_execute_table.sqlExecute(Insert_Query)
            save_insert = True

        Catch ex As Exception

            ' Any failure is reported as an incomplete field, and the function returns False
            ' before the grid is reloaded.
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            save_insert = False
            Exit Function
        End Try
        ' After reloading, focus is walked down row by row until the row with the new id is
        ' reached. The loop stops early if reading a row fails.
        grid.ItemsSource = takdata_execute_table.DataBasetable("select * from dbo.View_vahed_andazegiri")
        For index = 0 To grid.VisibleRowCount - 1
            view.MoveFocusedRow(index + 1)
            Try
                If DirectCast(grid.CurrentItem, DataRowView)("id") = id_sath Then
                    Exit For

                End If
            Catch ex As Exception
                Exit For
            End Try
        Next

        grid.SelectItem(view.FocusedRowHandle)
        Return True
    End Function

    Private Sub _delete()
        Dim Query As String
        ' The record is deleted only after the user answers Yes.
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", MessageBoxButton.YesNo, "حذف رکورد") = MessageBoxResult.Yes Then

            Try
                Dim radif As Integer
                Query = "delete  vahed_meghdari  where id = " + DirectCast(grid.CurrentItem, DataRowView)("id").ToString
                takdata_execute_table.sqlExecute(Query)
                ' Remembers the focused position before reloading, then focuses the row above it,
                ' clamped at 0. Deleting row 4 focuses row 3; deleting row 0 stays on row 0.
                radif = view.FocusedRowHandle
                grid.ItemsSource = takdata_execute_table.DataBasetable("select * from dbo.View_vahed_andazegiri")
                grid.SelectedItem = Nothing
                view.MoveFocusedRow(Math.Max(radif - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)

            Catch ex As Exception
                msgbox1(ex.Message, "پیام20 سیستم", MessageBoxButton.OK)
                Exit Sub
            End Try
        End If

    End Sub

    Private Sub group_vorod_1_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles group_vorod_1.PreviewKeyDown

        If e.Key = Key.Return And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Runs on both Click and DragEnter, then returns focus to the name box for the next entry.
    ''' </summary>
    Private Sub afzodan_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.Click, afzodan.DragEnter
        save_insert()
        textbox_sharh.Focus()
    End Sub

    Private Sub Image_MouseDown_2(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

    End Sub

    Private Sub lanvatro_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles lanvatro.PreviewKeyDown
        ' The Delete key deletes only while the delete button is enabled, so it obeys the same
        ' enabling as the button.
        If e.Key = Key.Delete Then
            If del_record.IsEnabled Then
                _delete()
            End If
        End If
    End Sub
End Class
