Imports DevExpress.Xpf.Grid
Imports System.Windows.Input

Partial Public Class itemhaye_ezafehkar

#Region "Shortcut is Pressed"
    ''' <summary>
    ''' ww receives this control as its user_control in the constructor, and the Loaded handler
    ''' calls its Close when no main items exist.
    ''' </summary>
    Private ReadOnly ww As Win_Nemoneh = New Win_Nemoneh
    Private Const VK_TAB As Byte = &H9   ' TAB key
#End Region

#Region "Declare variables"
    ''' <summary>
    ''' The fields below carry one cell edit from view_CellValueChanged into save_chang: the changed
    ''' column, the row handle, the row id, and the values before and after the edit. _eslah follows
    ''' the editing checkbox and _Changing is set on each saved edit.
    ''' </summary>
    Private _eslah As Boolean
    Private _Changing As Boolean
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    Private __id As String
    Private new_record As Boolean
#End Region

#Region "Open Win"
    ''' <summary>
    ''' Uid also serves as the key passed to the permission checks dasrasi_sabt_save and
    ''' dasrasi_sabt_delete, so it must stay the same as the key those checks expect.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "پرداختها"
        ww.user_control = Me

    End Sub
#End Region

#Region "Loaded page"
    Private Sub me_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' When the sum of 1 over the main item table comes out as zero, the form does not load its
        ' grid and closes instead.
        If num(tak_Data("select sum(1)  from hoghogh_item_hoghogh")) = 0 Then
            payam_msgbox("آیتم های اصلی حقوق تعریف نشده است . ابتدا قسمت تعریف آیتم های اصلی را اجرا کنید")
            ww.Close()
        Else
            Dim dr_main As List(Of DataRow) = data_table_not_error("select * from hoghogh_item_hoghogh").Select.ToList()


            ' Columns 1 to 15 of each row become the headers of fild1 to fild15, and column 0 is
            ' skipped. An empty value hides its column. With several rows, the last row's headers
            ' win. A column hidden by any earlier row stays hidden, because nothing here sets
            ' Visible back to True.
            For Each dr In dr_main


                If dr.ItemArray(1).ToString() > "" Then
                    fild1.Header = dr.ItemArray(1).ToString()
                Else
                    fild1.Visible = False
                End If
                If dr.ItemArray(2).ToString() > "" Then
                    fild2.Header = dr.ItemArray(2).ToString()
                Else
                    fild2.Visible = False
                End If
                If dr.ItemArray(3).ToString() > "" Then
                    fild3.Header = dr.ItemArray(3).ToString()
                Else
                    fild3.Visible = False
                End If
                If dr.ItemArray(4).ToString() > "" Then
                    fild4.Header = dr.ItemArray(4).ToString()
                Else
                    fild4.Visible = False
                End If
                If dr.ItemArray(5).ToString() > "" Then
                    fild5.Header = dr.ItemArray(5).ToString()
                Else
                    fild5.Visible = False
                End If
                If dr.ItemArray(6).ToString() > "" Then
                    fild6.Header = dr.ItemArray(6).ToString()
                Else
                    fild6.Visible = False
                End If
                If dr.ItemArray(7).ToString() > "" Then
                    fild7.Header = dr.ItemArray(7).ToString()
                Else
                    fild7.Visible = False
                End If
                If dr.ItemArray(8).ToString() > "" Then
                    fild8.Header = dr.ItemArray(8).ToString()
                Else
                    fild8.Visible = False
                End If
                If dr.ItemArray(9).ToString() > "" Then
                    fild9.Header = dr.ItemArray(9).ToString()
                Else
                    fild9.Visible = False
                End If
                If dr.ItemArray(10).ToString() > "" Then
                    fild10.Header = dr.ItemArray(10).ToString()
                Else
                    fild10.Visible = False
                End If
                If dr.ItemArray(11).ToString() > "" Then
                    fild11.Header = dr.ItemArray(11).ToString()
                Else
                    fild11.Visible = False
                End If
                If dr.ItemArray(12).ToString() > "" Then
                    fild12.Header = dr.ItemArray(12).ToString()
                Else
                    fild12.Visible = False
                End If
                If dr.ItemArray(13).ToString() > "" Then
                    fild13.Header = dr.ItemArray(13).ToString()
                Else
                    fild13.Visible = False
                End If
                If dr.ItemArray(14).ToString() > "" Then
                    fild14.Header = dr.ItemArray(14).ToString()
                Else
                    fild14.Visible = False
                End If
                If dr.ItemArray(15).ToString() > "" Then
                    fild15.Header = dr.ItemArray(15).ToString()
                Else
                    fild15.Visible = False
                End If
            Next


            ' The grid opens editable with cell navigation, and _eslah is set to match, before the
            ' rows are bound.
            view.ShowSearchPanelMode = DevExpress.Xpf.Grid.ShowSearchPanelMode.Always
            view.AllowEditing = True
            _eslah = True
            view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
            TextBox_groh.Focus()
            grid.ItemsSource = databasetable("select 	*  from hoghogh_itemhayeh_mashmol_ezafehkar").DefaultView

        End If
    End Sub
#End Region

#Region "View PreviewKeyDown"
    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        ' Delete only deletes a row when no cell editor is open, so inside an editor the key still
        ' edits text. _delete checks the permission a second time.
        If e.Key = Key.Delete AndAlso view.ActiveEditor Is Nothing Then
            If Not dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If
            _delete()
        End If
    End Sub
#End Region

#Region "change shortkey to TAb"
    Private Sub me_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        ' Enter becomes Tab by sending a synthetic Tab key down (flag 0) and then key up (flag 2).
        ' Focus then moves on to the next field or cell.
        If e.Key = Key.Enter Then keybd_event(VK_TAB, 0, 0, 0) : keybd_event(VK_TAB, 0, 2, 0)
    End Sub
#End Region

#Region "Add items"
    ''' <summary>
    ''' The description is cut to 30 characters and its single quotes are doubled to fit the SQL
    ''' literal. After the insert, the grid is reloaded from the table so the new row shows with its
    ''' stored id. new_record is True only while the insert runs.
    ''' </summary>
    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click
        If Not dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        new_record = True
        TextBox_groh.Text = Microsoft.VisualBasic.Left(TextBox_groh.Text, 30)
        Dim sq As String = "insert into hoghogh_itemhayeh_mashmol_ezafehkar (sharh_noe_mohasebeh_ezafeh_kar) " _
           & " VALUES ('" & Replace(TextBox_groh.Text, "'", "''") & "')"
        sqlExecute(sq)
        grid.ItemsSource = databasetable("select 	*  from hoghogh_itemhayeh_mashmol_ezafehkar").DefaultView
        TextBox_groh.Focus()
        new_record = False
    End Sub
#End Region

#Region "Main button delete"
    ''' <summary>
    ''' This handler has no Handles clause, so nothing in this class wires it. It relies on _delete
    ''' for the permission check and the confirmation.
    ''' </summary>
    Private Sub Button_Click_delete(sender As Object, e As RoutedEventArgs)
        _delete()
    End Sub
#End Region

#Region "Check box stage"
    ''' <summary>
    ''' IsChecked is nullable. If it is Nothing, AllowEditing and _eslah become False and neither
    ''' navigation line runs.
    ''' </summary>
    Private Sub checkBox1_Click(sender As Object, e As RoutedEventArgs) Handles checkBox1.Click
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked
        If checkBox1.IsChecked = True Then view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
        If checkBox1.IsChecked = False Then view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Row
    End Sub
#End Region

#Region "View CellValue Changed"
    ''' <summary>
    ''' There are two paths. If the old value is non-empty, the edit is saved only when the new text
    ''' differs. For example, "5" changed to "" saves an empty string. If the old value is empty,
    ''' the edit is saved only when the new value is non-empty, so "" to "abc" saves and "" to ""
    ''' does nothing. A Nothing old value makes ToString throw. The catch then clears new_value and
    ''' falls through to the second path.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        If e.RowHandle < 0 Then Exit Sub
        If e.Column.FieldName = "name" Then
        End If
        ' The id is read from the edited row before saving, because save_chang uses it in its
        ' where clause.
        __id = CType(e.Row, System.Data.DataRowView)("id")
        Try
            If (e.OldValue).ToString > "" Then
                If e.Value.ToString = "" Then
                    new_value = ""
                Else
                    new_value = (e.Value).ToString
                End If
                'تغيير داده شده
                If Not (e.OldValue).ToString = new_value Then
                    'ذخيره در ديتا بيس
                    _Changing = True
                    old_value = (e.OldValue).ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                    save_chang()
                    ' After saving, old_value holds the stored value.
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
                new_value = (e.Value).ToString
                ''ذخيره در ديتا بيس
                save_chang()
                old_value = new_value
            End If
        Catch ex As Exception
            new_value = ""
        End Try
    End Sub
#End Region

#Region "SAve chnages"
    ''' <summary>
    ''' If the user lacks save permission, the cell is put back to old_value through bargasht_cell
    ''' and nothing is written.
    ''' </summary>
    Private Sub save_chang()
        If Not dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Exit Sub
        End If
        If col_chang_name = Nothing Then Exit Sub
        ' When the id column itself is edited, the where clause must use the old id to find the
        ' row. For example, changing 7 to 9 runs set id='9' where id = 7.
        If col_chang_name = "id" Then __id = old_value
        ' The column name comes straight from the grid field name. The value's quotes are doubled,
        ' and the id is placed in the SQL unquoted.
        Dim sq As String = "update hoghogh_itemhayeh_mashmol_ezafehkar set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try
            tak_Data(sq)
        Catch ex As Exception
            ' If the update fails, the message is shown and the cell is restored, so the grid
            ' keeps matching the table.
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
        End Try
        ' The row is refreshed on both outcomes so that the restored or saved value is shown.
        grid.RefreshRow(row_chang)
    End Sub
#End Region
#Region "Main Button delete"
    ''' <summary>
    ''' The delete uses the id of the grid's current item and runs only when the confirmation
    ''' returns 6. The grid is then reloaded, and focus moves to the row above the deleted one.
    ''' Deleting handle 3 focuses handle 2, and deleting handle 0 stays on 0 through Math.Max.
    ''' </summary>
    Private Sub _delete()
        If Not dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = 6 Then
            Try
                Dim sq As String = "delete  hoghogh_itemhayeh_mashmol_ezafehkar  where id = " & CType(grid.CurrentItem, System.Data.DataRowView)("id")
                sqlExecute(sq)
                Dim i As Integer = view.FocusedRowHandle
                grid.ItemsSource = databasetable("select 	*  from hoghogh_itemhayeh_mashmol_ezafehkar").DefaultView
                grid.SelectedItem = Nothing
                view.MoveFocusedRow(Math.Max(i - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)
            Catch ex As Exception
                msgbox1(ex.Message, "پیام6 سیستم", 0)
            End Try
        End If
    End Sub
#End Region

#Region "Pront GitGrid"

    Private Sub image_excel_MouseDown(sender As Object, e As Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' The grid is passed to printgrid with a title and an empty second text.
        printgrid(grid, "بیمه و سرفصل های مشمول و نرخ بیمه در قسمت حقوق و دستمزد", "")
    End Sub
#End Region

    ''' <summary>
    ''' All text is selected on focus, so the next typed description replaces the last one. Adding
    ''' an item refocuses this box for that reason.
    ''' </summary>
    Private Sub TextBox_groh_GotFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_groh.GotFocus
        TextBox_groh.SelectionStart = 0
        TextBox_groh.SelectionLength = TextBox_groh.Text.Length

    End Sub
End Class
