Imports System.Windows
Imports System.Windows.Controls
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.LayoutControl
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Docking
Imports System.Runtime.InteropServices

Public Class form_vahed_kala_jadid
    ''' <summary>
    ''' Virtual-key code of the Tab key, which the Enter handlers send so that Enter moves focus the
    ''' way Tab does.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9

        ''' <summary>
        ''' Mirrors the edit check box, but the grid focus handlers read the check box itself
        ''' instead of this field.
        ''' </summary>
        Private _eslah As Boolean
    ''' <summary>
    ''' Set whenever a cell edit records a real change; nothing shown clears it again.
    ''' </summary>
    Private _Changing As Boolean
    ''' <summary>
    ''' The pending cell edit: the text before and after, the column field name and the row handle
    ''' to write to; an edit counts as pending while old_value and new_value differ.
    ''' </summary>
    Private old_value, new_value, col_chang_name As String, row_chang As Integer
    Private _id As String
    ''' <summary>
    ''' Enter is turned into Tab only while this is False; save_insert sets it to False.
    ''' </summary>
    Private new_record As Boolean

    Sub New()
        InitializeComponent()
        Uid = "تعریف کالا"
    End Sub
    ''' <summary>
    ''' Reloads the whole unit table into the grid each time the page is loaded.
    ''' </summary>
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        grid.ItemsSource = takdata_execute_table.databasetable("SELECT  * FROM vahed_meghdari")
    End Sub
    ''' <summary>
    ''' Sends a Tab key-down and then a key-up (flag 2 means key-up in Win32), so pressing Enter
    ''' moves on to the next cell.
    ''' </summary>
    Private Sub view_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = Input.Key.Enter And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
    Private Sub del_record_Click(sender As Object, e As RoutedEventArgs) Handles del_record.Click
        _delete()
    End Sub
    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click
        view.AllowEditing = checbox_eslah.IsChecked
        _eslah = checbox_eslah.IsChecked
    End Sub
    ''' <summary>
    ''' Only records the change; it is saved or undone later, when the focused row or column
    ''' changes.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative row handles, such as a row that has not been added yet, are not tracked.
        If e.RowHandle < 0 Then
            Exit Sub
        End If
        row_chang = view.FocusedRowHandle
        If e.Column.FieldName = "name" Then
        End If

        ' The current row's id is later used by save_chang to build its where clause.
        _id = CType(grid.CurrentItem, DataRowView).Row.Item("id")
        ' Any error after this line, such as e.OldValue being Nothing so that ToString fails,
        ' jumps to label 1.
        On Error GoTo 1
        Dim ff As Integer = view.FocusedRowHandle
        ' Only a change from one non-null value to a different non-null text is recorded; for
        ' example, editing "kg" to "g" sets old_value "kg" and new_value "g".
        If System.DBNull.Value.Equals(e.OldValue) = False And _
           System.DBNull.Value.Equals(e.Value) = False Then
            If e.OldValue.ToString <> e.Value.ToString Then
                _Changing = True
                old_value = e.OldValue.ToString
                new_value = e.Value.ToString
                col_chang_name = e.Column.FieldName
            Else

            End If
        End If
        Exit Sub
1:      If System.DBNull.Value.Equals(e.Value) = False Then
            _Changing = True
            old_value = ""
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName
        Else

        End If


    End Sub
    Private Sub grid_CurrentItemChanged(sender As Object, e As CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        ' After a save or an undo both values are set equal, so a single edit is handled only
        ' once.
        If Not old_value = new_value Then
            ' When the edit check box is off, the edit is undone by writing old_value back into
            ' the tracked row, and editing is locked.
            If (row_chang >= 0) And (checbox_eslah.IsChecked = False) Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
            Else

                ' Otherwise the new value is written to the database and then marked as handled.
                save_chang()
                old_value = new_value
            End If

        End If
    End Sub
    ''' <summary>
    ''' Repeats the row-change logic, so moving to another column also saves or undoes the pending
    ''' edit.
    ''' </summary>
    Private Sub grid_CurrentColumnChanged(sender As Object, e As CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If Not old_value = new_value Then
            If (row_chang >= 0) And (checbox_eslah.IsChecked = False) Then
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
        ' Updates only the changed column, with the value as a Unicode literal and its single
        ' quotes doubled, so O'Neil becomes N'O''Neil'; the id is added without quotes.
        Dim comand As String = "update vahed_meghdari set " & col_chang_name & _
                   "=N'" & Replace(new_value, "'", "''") & "' where id = " & _id
        Try
            takdata_execute_table.tak_Data(comand)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try
        grid.RefreshRow(row_chang)

    End Sub
    ''' <summary>
    ''' Copies name, name_kol and tedad_kol of the selected row into the three entry boxes; any
    ''' error, such as there being no current row, is ignored and the boxes keep their old text.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            row_chang = view.FocusedRowHandle
            textbox_vahed_joz_name.Text = CType(grid.CurrentItem, DataRowView).Row.Item("name").ToString
            textbox_vahed_kol_name.Text = CType(grid.CurrentItem, DataRowView).Row.Item("name_kol").ToString
            textbox_tedad_kol.Text = CType(grid.CurrentItem, DataRowView).Row.Item("tedad_kol").ToString
        Catch ex As Exception
        End Try
    End Sub
    Private Sub view_InitNewRow(sender As Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        ' Pointing row_chang at the new row makes a later save or undo act on it.
        row_chang = e.RowHandle
    End Sub
    Function save_insert() As Boolean
        new_record = False
        ' The next id is one more than the largest id read as an integer, or 1 when the table is
        ' empty; for example, ids 1, 2 and 7 give 8.
        Dim idd As String = takdata_execute_table.tak_Data("  select isnull(id,0)+1 from (select top(1) max(convert(int,id)) as id from vahed_meghdari) h ")
        Try
            ' zarib_tabdil_vazn_to_garam is always stored as '1', and the box texts have their
            ' quotes doubled the same way.
            Dim comand As String = "INSERT INTO vahed_meghdari " & _
                   "  (id,name,zarib_tabdil_vazn_to_garam,name_kol,tedad_kol) " & _
                   "  VALUES('" & idd & "',N'" & Replace(textbox_vahed_joz_name.Text, "'", "''") & "','1',N'" & _
                   Replace(textbox_vahed_kol_name.Text, "'", "''") & "','" & Replace(textbox_tedad_kol.Text, "'", "''") & "')"
            takdata_execute_table.sqlExecute(comand)

        Catch ex As Exception
            ' Any failure is reported with the same message and returns False without reloading
            ' the grid.
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False
        End Try
        grid.ItemsSource = takdata_execute_table.databasetable("select * from vahed_meghdari")
        ' After the reload, focus steps down one row at a time until it reaches the row with the
        ' new id; any error stops the loop where it is.
        For i As Integer = 0 To grid.VisibleRowCount - 1
            view.MoveFocusedRow(i + 1)
            Try
                If CType(grid.CurrentItem, DataRowView).Row.Item("id") = idd Then
                    Exit For
                End If
            Catch ex As Exception
                Exit For
            End Try
        Next
        ' Selects whichever row the loop left focused.
        grid.SelectItem(view.FocusedRowHandle)
        Return True
    End Function
    Private Sub _delete()
        ' The row is deleted only when msgbox_hazf returns 6.
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = 6 Then
            Try
                Dim comand As String = "delete  vahed_meghdari  where id = " & CType(grid.CurrentItem, DataRowView).Row.Item("id").ToString
                takdata_execute_table.sqlExecute(comand)
                ' Remembers the focused handle so that, after the reload, focus goes to the row
                ' above the deleted one, or to the first row; for example, deleting handle 3
                ' focuses handle 2.
                Dim mn As Integer = view.FocusedRowHandle
                grid.ItemsSource = takdata_execute_table.databasetable("select * from vahed_meghdari")
                grid.SelectedItem = Nothing
                view.MoveFocusedRow(Math.Max(mn - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)
            Catch ex As Exception
                msgbox1(ex.Message, "پیام20 سیستم", 0)
            End Try
        End If
    End Sub
    Private Sub group_vorod_1_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles group_vorod_1.PreviewKeyDown
        ' Does the same Enter-to-Tab as the grid handler, for the entry group.
        If e.Key = Input.Key.Enter And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
    ''' <summary>
    ''' Also fires on DragEnter; focus goes back to the first entry box whether or not the insert
    ''' worked.
    ''' </summary>
    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.DragEnter, afzodan.Click
        save_insert()
        textbox_vahed_joz_name.Focus()
    End Sub


    Private Sub lanvatro_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles lanvatro.PreviewKeyDown
        If e.Key = Input.Key.Delete Then
            ' The Delete key removes the current record only while the delete button is enabled.
            If del_record.IsEnabled = True Then
                _delete()
            End If
        End If
    End Sub

End Class
