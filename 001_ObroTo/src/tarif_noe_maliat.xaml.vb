Imports System.Windows.Input
Imports System.Windows.Controls
Imports sharik_sql.takdata_execute_table
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors


''' <summary>
''' A WPF user control for maintaining the hoghogh_zarib_maliat table in a DevExpress grid. Rows are
''' added from TextBox_groh and the value chosen in combo_markaz, and the grid is reloaded after
''' each insert or delete. Each cell edit is written back immediately as an UPDATE:
''' view_CellValueChanged records the row, column, id and old and new values in shared fields, and
''' save_chang then reads them. Every write first passes a permission check keyed by Uid, which the
''' constructor sets.
''' </summary>
Public Class tarif_noe_maliat
    Private Const VK_TAB As Byte = &H9
    Private ReadOnly ww As New Win_Nemoneh()
    Sub New()
        ' این فراخوان توسط طراح مورد نیاز است.
        InitializeComponent()
        ' Uid is set here, before Loaded fires, because every permission check reads it.
        Me.Uid = ("پرداختها")
        ' عبارت InitializeComponent() را پس از فراخوانی مقداردهی اولیه اضافه کنید.
        ww.user_control = Me
    End Sub
    Private _eslah As Boolean
    Private Sub me_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The combo is filled from tafzil rows where tepe is 2, and index 0 preselects the first
        ' of them.
        combo_markaz.sql_data_String = ("SELECT name,id  FROM tafzil  where tepe =2")
        combo_markaz.SelectedIndex = 0
        view.ShowSearchPanelMode = ShowSearchPanelMode.Always
        view.AllowEditing = True
        ' _eslah starts out matching AllowEditing, and checkBox1_Click keeps the two in step.
        _eslah = True
        view.NavigationStyle = GridViewNavigationStyle.Cell
        TextBox_groh.Focus()
        ' The grid binds to the DefaultView of a fresh query; insert and delete rebind the same
        ' way.
        grid.ItemsSource = databasetable("select 	*  from hoghogh_zarib_maliat").DefaultView
    End Sub
    Private Sub view_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles view.PreviewKeyDown
        ' ActiveEditor is Nothing only when no cell is being edited, so Delete removes the row
        ' rather than editor text.
        If e.Key = Key.Delete AndAlso view.ActiveEditor Is Nothing Then
            If Not dasrasi_sabt_delete(Uid, tarikh_roz, id_user) Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Return
            End If
            _delete()
        End If
    End Sub
    Private Sub me_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Enter is replayed as a Tab press and then a Tab release (flag 2), so focus moves to
            ' the next control.
            Call keybd_event(VK_TAB, 0, 0, 0)
            Call keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
   Private new_record As Boolean
    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click
        If Not dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Return
        End If
        new_record = True
        ' Left keeps at most the first 30 characters; shorter text is unchanged.
        TextBox_groh.Text = Left(TextBox_groh.Text, 30)
        ' Doubling single quotes keeps the text inside the SQL literal, so O'Neil is sent as
        ' O''Neil.
        Dim S As String = "insert into hoghogh_zarib_maliat (name_noe_maliat,kod_hesab_darari)  VALUES ('" & Replace(TextBox_groh.Text, "'", "''") & "','" & Replace(combo_markaz.value_combo, "'", "''") & "')"
        sqlExecute(S)
        grid.ItemsSource = databasetable("select 	*  from hoghogh_zarib_maliat").DefaultView
        TextBox_groh.Focus()
        new_record = False
    End Sub

    Private Sub Button_Click_delete(sender As Object, e As RoutedEventArgs)
        _delete()
    End Sub

    Private Sub checkBox1_Click(sender As Object, e As RoutedEventArgs) Handles checkBox1.Click
        ' Editing and navigation change together: cell navigation when editable, row navigation
        ' otherwise.
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked
        If checkBox1.IsChecked = True Then view.NavigationStyle = GridViewNavigationStyle.Cell
        If checkBox1.IsChecked = False Then view.NavigationStyle = GridViewNavigationStyle.Row
    End Sub
#Region "save_row"
    ''' <summary>
    ''' These fields carry the changed cell from view_CellValueChanged into save_chang and
    ''' bargasht_cell.
    ''' </summary>
    Private col_chang_name, __id As String
    Private row_chang As Integer
    Private _Changing As Boolean
    Private old_value, new_value As String
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        If e.RowHandle < 0 Then
            Return
        End If
        __id = CType(e.Row, DataRowView).Item("id")
        Try
            ' A non-empty old value is saved only if the text differs, so "10" to "12" updates but
            ' "10" to "10" does not. A Nothing old value throws in ToString, is caught, and falls
            ' through to the next block.
            If e.OldValue.ToString > "" Then
                If e.Value.ToString = "" Then new_value = "" Else new_value = e.Value.ToString
                If e.OldValue.ToString <> new_value Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = CType(e.Column, ColumnBase).FieldName
                    save_chang()
                    old_value = new_value
                End If

                Return
            End If
        Catch ex As Exception
            new_value = ""
        End Try
        Try
            ' This block handles a cell that was empty; a Nothing or empty new value saves
            ' nothing.
            If e.Value.ToString > "" Then
                _Changing = True
                old_value = ""
                row_chang = view.FocusedRowHandle
                col_chang_name = CType(e.Column, ColumnBase).FieldName
                new_value = e.Value.ToString()
                save_chang()
                old_value = new_value
                Return
            End If
        Catch ex As Exception
            new_value = ""
        End Try
    End Sub
    Private Sub save_chang()
        If Not dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            ' When permission is refused, the cell is put back to old_value.
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Return
        End If

        If col_chang_name = Nothing Then Return
        ' When the id column itself is edited, the WHERE clause uses the old id so it matches the
        ' original row.
        If col_chang_name = "id" Then __id = old_value
        Dim S As String = "update hoghogh_zarib_maliat set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try
            tak_Data(S)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            bargasht_cell(grid, row_chang, col_chang_name, old_value) 'برگشت بعد از خطا
        End Try
        ' The row is redrawn after either a successful update or a rollback.
        grid.RefreshRow(row_chang)
    End Sub
#End Region
    Private Sub _delete()
        If Not dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Return
        End If
        ' The row is deleted only when msgbox_hazf returns 6.
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = 6 Then
            Try
                Dim S As String = "delete  hoghogh_zarib_maliat  where id = " & CType(grid.CurrentItem, Data.DataRowView).Item("id")
                sqlExecute(S)

                ' The handle is captured before the reload. Focus then moves to the previous row,
                ' clamped at 0, so deleting at handle 3 focuses 2, and deleting at 0 stays at 0.
                Dim ind As Integer = view.FocusedRowHandle
                grid.ItemsSource = databasetable("select 	*  from hoghogh_zarib_maliat").DefaultView
                grid.SelectedItem = Nothing
                view.MoveFocusedRow(Math.Max(ind - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)
            Catch ex As Exception
                msgbox1(ex.Message, "پیام6 سیستم", 0)
            End Try
        End If
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, "نوع مالیات و  نرخ مالیات در قسمت حقوق و دستمزد", "")
    End Sub


    Private Sub TextBox_groh_GotFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_groh.GotFocus
        ' Selecting all text on focus means typing replaces the old entry.
        TextBox_groh.SelectionStart = 0
        TextBox_groh.SelectionLength = TextBox_groh.Text.Length

    End Sub

    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            ' The combo shows the tafzil name for the row's kod_hesab_darari. Any error, such as
            ' no current item, is ignored and the combo keeps its previous text.
            combo_markaz.Text = tak_Data("SELECT name  FROM tafzil  where id='" & Replace(CType(grid.CurrentItem, Data.DataRowView).Item("kod_hesab_darari").ToString(), "'", "''") & "'")
        Catch ex As Exception
        End Try
    End Sub


End Class
