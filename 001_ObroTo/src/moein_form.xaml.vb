Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports module_dadeha
''' <summary>
''' A WPF window that lists account rows from dbo.View_koding_kol_moein in a DevExpress grid and
''' lets the user add, edit inline and delete rows of hesab_moi. A new row's id is the code picked
''' in combo_kol followed by a three-digit code from kod_moein, and is passed to hesab_moi__insert.
''' Inline edits go from view_CellValueChanged to save_chang, which writes the column straight to
''' the table. The shared _Changing flag makes the handler skip the change event raised when the
''' code itself restores a cell's old value. Saving and deleting both check the user's permission
''' first, and the grid reloads from the view after each insert or delete.
''' </summary>
Public Class moein_form
    ''' <summary>
    ''' Virtual-key code for Tab, sent through keybd_event so that Enter moves focus the way Tab
    ''' does.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' _Changing is set just before the code writes an old value back into a cell, so the next
    ''' CellValueChanged is ignored.
    ''' </summary>
    Dim _eslah, _Changing As Boolean
    ''' <summary>
    ''' Snapshot of the last edited cell, filled by view_CellValueChanged and read by save_chang.
    ''' </summary>
    Dim old_value, new_value, col_chang_name As String
    Dim row_chang As Integer
    ''' <summary>
    ''' Enter turns into Tab only while this is False; save_insert resets it to False.
    ''' </summary>
    Private new_record As Boolean
    Public Sub New()
        InitializeComponent()
        ' Uid is the form key handed to the permission checks and to printgrid.
        Me.Uid = "سرفصل های حساب ها"
        Dim strsql As String
        ' Three fixed rows with ids 0, 1 and 2 form the lookup list; both combos share the same
        ' source.
        strsql = " select * from (select 1 as id ,'بدهکار' as name   union  select 2 as id ,'بستانکار' as name union select 0 as id ,'بدهکار-بستانکار' as name ) as noe"
        combo_1.ItemsSource = databasetable(strsql)
        combo_2.ItemsSource = combo_1.ItemsSource
        combo_kol.sql_data_String = "SELECT  kol_title as name, id FROM hesab_kol"
        ' Selecting the first entry gives value_combo a value before kod_moein first gets focus.
        combo_kol.SelectedIndex = 0

    End Sub

    Private Sub grid_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles grid.KeyUp
        If e.Key = Key.Delete Then
            _delete()
        End If
    End Sub

    Private Sub grid_Loaded(sender As Object, e As RoutedEventArgs) Handles grid.Loaded
        grid.Focus()
        grid.ItemsSource = databasetable("select * from dbo.View_koding_kol_moein")
    End Sub
    Private Sub sql_data1()
        Try
            grid.ItemsSource = databasetable("select * from dbo.View_koding_kol_moein")
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try


    End Sub

    Private Sub combo_kol_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles combo_kol.KeyDown, kod_moein.KeyDown, name_moein.KeyDown
        If e.Key = Key.Enter And Not new_record Then
            ' A key-down followed by a key-up (flag 2) fakes a Tab press, so focus moves on.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    Private Sub combo_1_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles combo_1.KeyDown
        If e.Key = Key.Enter Then
            button_afzodan.Focus()
        End If

    End Sub
    Private Sub Button_Click_afzodan(sender As Object, e As RoutedEventArgs)
        save_insert()
        combo_kol.Focus()
    End Sub
    Private Sub Button_Click_delete(sender As Object, e As RoutedEventArgs)
        _delete()
    End Sub


    Private Sub checkBox1_Click(sender As Object, e As RoutedEventArgs) Handles checkBox1.Click
        ' Cell navigation is needed for inline edits, which are allowed only while the box is
        ' checked.
        view.NavigationStyle = GridViewNavigationStyle.Cell
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked
    End Sub


    Private Sub kod_moein_GotFocus(sender As Object, e As RoutedEventArgs) Handles kod_moein.GotFocus
        ' Proposes the next code: the highest last three digits among ids whose first four
        ' characters match the selected value, plus one. For example, a maximum of "007" gives
        ' "008", and no match gives 100+1, shown as "101".
        kod_moein.Text = Format(num(tak_Data("SELECT    isnull(MAX(RIGHT(id, 3)),100)+1 AS kod  FROM dbo.hesab_moi WHERE (LEFT(id, 4) = '" & combo_kol.value_combo.ToString & "')")), "000")
    End Sub


    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Swallows the single event caused by the code's own revert and clears the flag.
        If _Changing Then
            _Changing = False
            Exit Sub
        End If
        ' Negative handles are not data rows, so nothing is saved for them.
        If e.RowHandle < 0 Then
            Exit Sub
        End If
        Try
            Try
                new_value = Convert.ToString(e.Value)
                old_value = Convert.ToString(e.OldValue)
                row_chang = e.RowHandle
            Catch ex As Exception
                ' If conversion fails, new_value is empty and the save still runs.
                new_value = ""
            End Try

            col_chang_name = e.Column.FieldName
            save_chang()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub
    Private Sub save_chang()
        If Not dasrasi_sabt_save(Uid, tarikh_roz) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            ' Without save permission, the cell goes back to its old value.
            bargasht_cell(grid, row_chang, col_chang_name, old_value)

        Else
            Dim idd = grid.GetCellValue(row_chang, "id")

            If col_chang_name = "kod_moein" Then
                ' The code must be exactly three characters. _Changing is set so that the revert
                ' does not re-enter save_chang.
                If Len(new_value) < 3 Or Len(new_value) > 3 Then
                    _Changing = True
                    payam_msgbox("فرمت عدد 3 رقمی است")
                    grid.SetCellValue(row_chang, col_chang_name, old_value)
                    Exit Sub
                End If
                ' The duplicate check uses the full id, which is kod_kol followed by the new code.
                If tak_Data("select sum(1)  FROM hesab_moi  where id='" & (grid.GetCellValue(row_chang, "kod_kol") & new_value).Replace("'", "''") & "'").ToString > "0" Then
                    payam_msgbox("مشابه کد وجود دارد . امکان تغییر ندارد ")
                    _Changing = True
                    grid.SetCellValue(row_chang, col_chang_name, old_value)
                    Exit Sub
                End If
                Dim dastvair As String

                ' kod_moein is not a stored column; the edit is written to id instead, e.g.
                ' kod_kol "1101" with "007" gives "1101007".
                col_chang_name = "id"
                new_value = grid.GetCellValue(row_chang, "kod_kol") & new_value
                dastvair = "update hesab_moi set " & col_chang_name & "='" & new_value.Replace("'", "''") & "' where id = " & idd

                Try
                    tak_Data(dastvair)
                Catch ex As Exception
                    payam_msgbox(ex.Message)
                    _Changing = True
                    grid.SetCellValue(row_chang, "kod_moein", old_value)
                    Exit Sub
                End Try

                ' Documents that point at the old full id are moved to the new one. A failure here
                ' only shows a message, and the hesab_moi update stays in place.
                dastvair = "update hesab_asnad_auto set moi_id='" & new_value.Replace("'", "''") & "' where moi_id = '" & (grid.GetCellValue(row_chang, "kod_kol") & old_value).Replace("'", "''") & "'"
                Try
                    tak_Data(dastvair)
                Catch ex As Exception
                    payam_msgbox(ex.Message)
                End Try
                ' Keeps the grid's id in step, so later edits on this row use the new key in their
                ' where clause.
                grid.SetCellValue(row_chang, "id", new_value)

                Exit Sub
            End If
            ' When the new value equals the row's id, nothing is written.
            If new_value = idd Then
                Exit Sub
            Else
                Dim dastvair As String
                ' Any other column is written under its grid field name, so field names must match
                ' hesab_moi columns.
                dastvair = "update hesab_moi set " & col_chang_name & "='" & new_value.Replace("'", "''") & "' where id = " & idd

                Try
                    tak_Data(dastvair)
                Catch ex As Exception
                    payam_msgbox(ex.Message)
                    bargasht_cell(grid, row_chang, col_chang_name, old_value)
                End Try
                grid.RefreshRow(row_chang)

            End If
        End If
    End Sub
    Public Function save_insert() As Boolean
        new_record = False
        Try
            ' A non-numeric code is rejected before any id is built.
            Convert.ToInt32(kod_moein.EditValue)
        Catch ex As Exception
            payam_msgbox("فرمت کد 3 کارکتر است")
            Return False
        End Try
        ' Format pads the number to three digits, so 7 becomes "007"; values of 1000 or more give
        ' four characters and are rejected.
        If Len(Format(Convert.ToInt32(kod_moein.EditValue), "000")) > 3 Then
            payam_msgbox("فرمت کد 3 کارکتر است")
            Return False
        Else
            Dim kod, name, noe As String
            Dim x As Integer
            Dim result As Boolean
            kod = combo_kol.value_combo.ToString & Format(Convert.ToInt32(kod_moein.EditValue), "000")
            name = name_moein.Text.ToString
            ' DirectCast needs combo_1 to hold an integer id.
            x = DirectCast(combo_1.EditValue, Integer)
            noe = x.ToString
            result = hesab_moi__insert(kod, name, noe)
            If result Then
                grid.ItemsSource = databasetable("select * from dbo.View_koding_kol_moein")
                ' Grouping, filter and sorting are cleared so the loop below walks plain rows. If
                ' no id matches, i ends at VisibleRowCount.
                grid.ClearGrouping()
                grid.ClearMRUFilter()
                grid.ClearSorting()

                Dim i As Integer
                For i = 0 To grid.VisibleRowCount - 1
                    view.MoveFocusedRow(i)
                    If CType(grid.CurrentItem, System.Data.DataRowView)("id").ToString = kod Then
                        Exit For
                    End If
                Next
                grid.SelectItem(i)

            Else
                payam_msgbox("کد حساب تکراری است")
            End If
            Return result
        End If


    End Function
    Private Sub _delete()
        ' The delete permission is checked for the current user as well as the form and the date.
        If dasrasi_user.dasrasi_sabt_delete(Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        ' The arguments follow the Windows message-box convention: 4 asks Yes/No and 6 means Yes.
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = 6 Then
            Try


                ' A row already used by documents in hesab_asnad_auto cannot be deleted.
                If tak_Data("select sum(1)  FROM hesab_asnad_auto  where moi_id='" & CType(grid.CurrentItem, System.Data.DataRowView)("id").ToString & "'").ToString > "0" Then
                    payam_msgbox("با این کد سند صادر شده است . امکان حذف ندارد ")
                    Exit Sub
                End If
                Dim dastvair As String
                dastvair = "delete  hesab_moi  where id = " & CType(grid.CurrentItem, System.Data.DataRowView)("id").ToString
                sqlExecute(dastvair)
                Dim y As Integer
                ' The focused position is saved before the reload, so focus lands on the row
                ' above, or on row 0.
                y = view.FocusedRowHandle
                grid.ItemsSource = databasetable("select * from dbo.View_koding_kol_moein")
                grid.SelectedItem = Nothing
                view.MoveFocusedRow(Math.Max(y - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub Label_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Clicking the label reloads the view and refreshes the grid.
        sql_data1()
        grid.RefreshData()
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Me.Uid, "")
    End Sub
End Class
