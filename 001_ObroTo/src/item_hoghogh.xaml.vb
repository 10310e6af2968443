Imports DevExpress.Xpf.Grid
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports DevExpress.XtraPrinting
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Shows the payroll item names stored in hoghogh_item_hoghogh in a DevExpress grid and writes each
''' edited cell straight back to that table. On load it inserts a row of ten default names when the
''' table is empty, then binds the grid; the checkbox switches between cell editing and read-only
''' row navigation. view_CellValueChanged records the old value, new value, row, column and id in
''' shared fields, and save_chang reads them to build the UPDATE. When permission is missing or the
''' update throws, save_chang puts the old value back in the cell.
''' </summary>
Public Class item_hoghogh
    Private ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' Windows virtual-key code for Tab, sent by keybd_event when Enter is pressed.
    ''' </summary>
    Const VK_TAB As Byte = 9
    Dim _eslah As Boolean
    Dim _Changing As Boolean
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    Dim __id As String
    Dim ReadOnly new_record As Boolean

    Public Sub New()
        InitializeComponent()
        Uid = "پرداختها"
        ww.user_control = Me
    End Sub

    Private Sub me_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' sum(1) adds one per row, so a zero result means the table has no rows and gets one
        ' seeded row of names.
        If num(tak_Data("select sum(1)  from hoghogh_item_hoghogh")) = 0 Then
            sqlExecute("INSERT INTO hoghogh_item_hoghogh  (name_item1,name_item2,name_item3,name_item4,name_item5,name_item6,name_item7,name_item8,name_item9,name_item10) VALUES  ('حقوق پایه','خواربار','حق مسکن','حق اولاد','حق تاهل','حق غذا','حق بن','سختی کار','فوق العاده شغل','سنوات')")
        End If
        view.AllowEditing = True
        _eslah = True
        view.NavigationStyle = GridViewNavigationStyle.Cell
        grid.ItemsSource = databasetable("select *  from hoghogh_item_hoghogh").DefaultView
    End Sub

    Private Sub me_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' Enter is turned into a synthetic Tab press, then a Tab release (flag 2), so focus moves
        ' to the next cell.
        If e.Key = Key.Enter And new_record = False Then _
                keybd_event(VK_TAB, 0, 0, 0)
                keybd_event(VK_TAB, 0, 2, 0)
    End Sub

    Private Sub checkBox1_Click(sender As Object, e As RoutedEventArgs) Handles checkBox1.Click
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked
        If checkBox1.IsChecked = True Then
            view.NavigationStyle = GridViewNavigationStyle.Cell
        End If
        If checkBox1.IsChecked = False Then
            view.NavigationStyle = GridViewNavigationStyle.Row
        End If
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, "آیتم های اصلی در قسمت حقوق و دستمزد", "")
    End Sub

    Private Sub namayesh_daftar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        name_hesab_daftar = ""
        wind_nemoneh_box.Text = "صورت حساب"
    End Sub

    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative handles are not data rows, so there is nothing to save for them.
        If e.RowHandle < 0 Then Exit Sub
        If e.Column.FieldName = "name" Then
        End If
        ' The row id is taken before saving so the WHERE clause targets the edited record.
        __id = DirectCast(e.Row, DataRowView)("id")
        Try
            ' This branch handles a cell that already had text. If OldValue is Nothing, ToString
            ' throws and control falls to the second block for previously empty cells.
            If e.OldValue.ToString > "" Then
                If e.Value.ToString = "" Then
                    new_value = ""
                Else
                    new_value = e.Value.ToString
                End If
                If e.OldValue.ToString <> new_value Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                    save_chang()
                    old_value = new_value
                End If
                Exit Sub
            End If
        Catch ex As Exception
            new_value = ""
        End Try
        Try
            If e.Value.ToString > "" Then
                _Changing = True
                old_value = ""
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
                new_value = e.Value.ToString
                save_chang()
                old_value = new_value
                Exit Sub
            End If
        Catch ex As Exception
            new_value = ""
        End Try
    End Sub

    Private Sub save_chang()
        If dasrasi_sabt_save(Uid, tarikh_roz) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Exit Sub
        End If
        If col_chang_name = Nothing Then
            Exit Sub
        End If
        ' When the id column itself changes, the database row still holds the old id, so the WHERE
        ' clause must use it.
        If col_chang_name = "id" Then
            __id = old_value
        End If
        ' Single quotes are doubled, so O'Neil becomes O''Neil inside the literal. The column name
        ' and id are inserted as they are.
        Dim _update As String = "update hoghogh_item_hoghogh set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try
            tak_Data(_update)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
        End Try
        ' Redraws the row after a successful update or a restored value.
        grid.RefreshRow(row_chang)
    End Sub

End Class
