Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Data
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Grid

''' <summary>
''' A WPF user control for editing the rows of hoghogh_itemhaye_kamel in a DevExpress grid. When it
''' loads, it closes the window ww if hoghogh_item_hoghogh has no rows. Otherwise it takes that
''' table's columns 1 to 15 as the headers of fild1 to fild15, hiding each column whose text is
''' empty. The add button inserts the text box value as a new row; the Delete key or the delete
''' button removes the current row; and each edited cell is written back through
''' view_CellValueChanged, which fills the shared fields for save_chang. Every write is preceded by
''' a dasrasi_sabt_save or dasrasi_sabt_delete check with the control's Uid, and the grid is
''' reloaded from the table after each insert and delete.
''' </summary>
Public Class itemhayeh_kamel
    Inherits UserControl

    Private ReadOnly ww As New Win_Nemoneh()
    ''' <summary>
    ''' Windows virtual-key code of the Tab key, sent by me_PreviewKeyDown so that Enter moves focus
    ''' the way Tab does.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9

    Private _eslah As Boolean
    Private _Changing As Boolean
    ''' <summary>
    ''' old_value, new_value, col_chang_name, row_chang and __id are filled by view_CellValueChanged
    ''' just before it calls save_chang, which reads them to build the update or to restore the
    ''' cell.
    ''' </summary>
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    Private __id As String

    ''' <summary>
    ''' True only while afzodan_Click runs; me_PreviewKeyDown turns Enter into Tab only while this
    ''' is False.
    ''' </summary>
    Dim new_record As Boolean
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Uid is the key passed to every dasrasi_sabt_save and dasrasi_sabt_delete check in this
        ' control.
        Me.Uid = "پرداختها"
        ' Add any initialization after the InitializeComponent() call.
        ww.user_control = Me
    End Sub

    Private Sub me_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' sum(1) gives the row count, or NULL on an empty table, so when no main items exist the
        ' window is closed before any grid setup runs.
        If num(tak_Data("select sum(1)  from hoghogh_item_hoghogh")) = 0 Then
            payam_msgbox("آیتم های اصلی حقوق تعریف نشده است . ابتدا قسمت تعریف آیتم های اصلی را اجرا کنید")
            ww.Close()
            Exit Sub
        End If


        ' Every row rewrites the headers, so the last row's text wins; a column hidden by an
        ' earlier row is never made visible again. ItemArray(0) is skipped. For example, a row
        ' whose ItemArray(3) is "" hides fild3.
        For Each rrw As DataRow In data_table_not_error("select * from hoghogh_item_hoghogh").Select().ToList()
            If rrw.ItemArray(1).ToString() > "" Then
                fild1.Header = rrw.ItemArray(1).ToString()
            Else
                fild1.Visible = False
            End If

            If rrw.ItemArray(2).ToString() > "" Then
                fild2.Header = rrw.ItemArray(2).ToString()
            Else
                fild2.Visible = False
            End If

            If rrw.ItemArray(3).ToString() > "" Then
                fild3.Header = rrw.ItemArray(3).ToString()
            Else
                fild3.Visible = False
            End If

            If rrw.ItemArray(4).ToString() > "" Then
                fild4.Header = rrw.ItemArray(4).ToString()
            Else
                fild4.Visible = False
            End If

            If rrw.ItemArray(5).ToString() > "" Then
                fild5.Header = rrw.ItemArray(5).ToString()
            Else
                fild5.Visible = False
            End If

            If rrw.ItemArray(6).ToString() > "" Then
                fild6.Header = rrw.ItemArray(6).ToString()
            Else
                fild6.Visible = False
            End If

            If rrw.ItemArray(7).ToString() > "" Then
                fild7.Header = rrw.ItemArray(7).ToString()
            Else
                fild7.Visible = False
            End If

            If rrw.ItemArray(8).ToString() > "" Then
                fild8.Header = rrw.ItemArray(8).ToString()
            Else
                fild8.Visible = False
            End If

            If rrw.ItemArray(9).ToString() > "" Then
                fild9.Header = rrw.ItemArray(9).ToString()
            Else
                fild9.Visible = False
            End If

            If rrw.ItemArray(10).ToString() > "" Then
                fild10.Header = rrw.ItemArray(10).ToString()
            Else
                fild10.Visible = False
            End If

            If rrw.ItemArray(11).ToString() > "" Then
                fild11.Header = rrw.ItemArray(11).ToString()
            Else
                fild11.Visible = False
            End If

            If rrw.ItemArray(12).ToString() > "" Then
                fild12.Header = rrw.ItemArray(12).ToString()
            Else
                fild12.Visible = False
            End If

            If rrw.ItemArray(13).ToString() > "" Then
                fild13.Header = rrw.ItemArray(13).ToString()
            Else
                fild13.Visible = False
            End If

            If rrw.ItemArray(14).ToString() > "" Then
                fild14.Header = rrw.ItemArray(14).ToString()
            Else
                fild14.Visible = False
            End If

            If rrw.ItemArray(15).ToString() > "" Then
                fild15.Header = rrw.ItemArray(15).ToString()
            Else
                fild15.Visible = False
            End If

        Next

        ' These defaults (editing on, cell navigation) match the state checkBox1_Click sets when
        ' the box is checked; the data is bound last, after the view is configured.
        view.ShowSearchPanelMode = ShowSearchPanelMode.Never
        view.AllowEditing = True
        _eslah = True
        view.NavigationStyle = GridViewNavigationStyle.Cell
        TextBox_groh.Focus()
        grid.ItemsSource = databasetable("select 	*  from hoghogh_itemhaye_kamel").DefaultView
  End Sub
    Private Sub view_PreviewKeyDown(sender As object, e As KeyEventArgs) handles view.PreviewKeyDown
        ' Requiring ActiveEditor to be Nothing leaves Delete to the editor while a cell is being
        ' typed in; _delete repeats the permission check itself.
        If e.Key = Key.Delete AndAlso view.ActiveEditor Is Nothing Then
            'delete
            If (dasrasi_sabt_delete(Uid, tarikh_roz, id_user) = False) Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If
            _delete()
        End If
    End Sub
    Private Sub me_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' VB reads this as (new_record = False) = True, which is true only when no insert is in
        ' progress; And evaluates both sides.
        If e.Key = Key.Enter And new_record = False = True Then
            ' Flag 0 presses Tab and flag 2 (key up) releases it, so one full keystroke is
            ' synthesized.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub
    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) handles afzodan.Click

        If (dasrasi_sabt_save(Uid, tarikh_roz) = False) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        new_record = True
        ' Cuts the text to at most 30 characters; shorter text is kept whole. Doubling apostrophes
        ' keeps the SQL literal intact, so O'Neil becomes 'O''Neil'.
        TextBox_groh.Text = Left(TextBox_groh.Text, 30)

        Dim sttr As String = "insert into hoghogh_itemhaye_kamel (sharh_noe_kamel)  VALUES ('" & Replace(TextBox_groh.Text, "'", "''") & "')"

        sqlexecute(sttr)

        ' Reloading the whole table is what makes the inserted row appear in the grid.
        grid.ItemsSource = databasetable("select 	*  from hoghogh_itemhaye_kamel").DefaultView
        TextBox_groh.Focus()
        new_record = False
    End Sub
    Private Sub Button_Click_delete(sender As Object, e As RoutedEventArgs)
        _delete()
    End Sub
    ''' <summary>
    ''' Editing and cell navigation are switched on or off together; with editing off, Row
    ''' navigation moves focus by whole rows.
    ''' </summary>
    Private Sub checkBox1_Click(sender As Object, e As RoutedEventArgs) Handles checkBox1.Click
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked

        If (checkBox1.IsChecked = True) Then
            view.NavigationStyle = GridViewNavigationStyle.Cell
        End If
        If (checkBox1.IsChecked = False) Then
            view.NavigationStyle = GridViewNavigationStyle.Row
        End If

    End Sub
    Private Sub view_CellValueChanged(sender As object, e As CellValueChangedEventArgs) Handles view.CellValueChanged

        ' Negative handles are not data rows, so nothing is saved for them.
        If (e.RowHandle < 0) Then Exit Sub
        If (e.Column.FieldName = "name") Then

        End If

        ' Taken before any change is saved; save_chang uses it in the where clause.
        __id = CType(e.Row, DataRowView)("id")

        Try
            ' If OldValue is Nothing, ToString throws, the catch runs, and the second block
            ' handles the new value. Example: old "A" to new "A" saves nothing and returns; old
            ' "A" to new "" saves "".
            If (("" & e.OldValue.ToString()) > "") Then
                If (("" & e.Value.ToString()) = "") Then
                    new_value = ""
                Else
                    new_value = "" & e.Value.ToString()
                End If

                If (("" & e.OldValue.ToString()) <> new_value) Then
                    _Changing = True
                    old_value = "" & e.OldValue.ToString()
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                    ' event hasel az e.Column.FieldName() zakhire shavad
                    save_chang()
                    ' After saving, old_value is set to what was written, so both fields describe
                    ' the stored value.
                    old_value = new_value
                End If
                Return
            End If

        Catch ex As Exception
            new_value = ""
        End Try

        Try
            ' This covers a cell that had no old value: it is saved only when the new text is
            ' non-empty, so Nothing to "" writes nothing.
            If (("" & e.Value.ToString()) > "") Then
                _Changing = True
                old_value = ""
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName

                new_value = "" & e.Value.ToString()
                save_chang()
                old_value = new_value
            End If

        Catch ex As Exception
            new_value = ""
        End Try

    End Sub
    ''' <summary>
    ''' Writes one cell of row __id. If permission is refused or the update throws, bargasht_cell
    ''' puts old_value back into the grid cell.
    ''' </summary>
    Private Sub save_chang()

        If (dasrasi_sabt_save(Uid, tarikh_roz) = False) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Exit Sub
        End If
        If (col_chang_name = Nothing) Then Exit Sub
        ' When the id column itself is edited, the where clause must use the old id. Example:
        ' changing 7 to 9 runs "set id='9' where id = 7".
        If (col_chang_name = "id") Then

            __id = old_value

        End If
        ' The column name is inserted as is, while the value is quoted with its apostrophes
        ' doubled.
        Dim ss As String = "update hoghogh_itemhaye_kamel set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id

        Try
            tak_Data(ss)
        Catch ex As Exception
            msgbox1(ex.Message(), "پیام 5 سیستم", 0)
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
        End Try
        grid.RefreshRow(row_chang)
    End Sub
    Private Sub _delete()
        If (dasrasi_sabt_delete(Uid, tarikh_roz, id_user) = False) Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If

        If (msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = MessageBoxResult.Yes) Then
            Try
                ' The id of grid.CurrentItem decides which row is deleted; any failure in this
                ' block is shown as a message.
                Dim ss As String = "delete  hoghogh_itemhaye_kamel  where id = " & CType(grid.CurrentItem, DataRowView)("id")
                sqlexecute(ss)
                Dim Index As integer = view.FocusedRowHandle
                grid.ItemsSource = databasetable("select 	*  from hoghogh_itemhaye_kamel").DefaultView
                grid.SelectedItem = Nothing
                ' Focus moves to the row above the old position; deleting the row at handle 4, for
                ' example, focuses handle 3.
                view.MoveFocusedRow(Index - 1)
                grid.SelectItem(view.FocusedRowHandle)

            Catch ex As Exception
                msgbox1(ex.Message(), "پیام6 سیستم", 0)
            End Try
        End If
    End Sub
    Private Sub image_excel_MouseDown(sender As object, e As MouseButtonEventArgs) handles image_excel.MouseDown
        ' Sends the grid with a fixed title to model_print_grid.printgrid.
        model_print_grid.printgrid(grid, "بیمه و سرفصل های مشمول و نرخ بیمه در قسمت حقوق و دستمزد", "")
    End Sub
    Private Sub TextBox_groh_GotFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_groh.GotFocus
        ' Selecting all the text on focus means the next typed entry replaces it; afzodan_Click
        ' refocuses this box after each insert.
        TextBox_groh.SelectionStart = 0
        TextBox_groh.SelectionLength = TextBox_groh.Text.Length
    End Sub
End Class
