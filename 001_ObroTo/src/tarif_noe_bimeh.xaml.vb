Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress
Imports DevExpress.Xpf
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Gauges
Imports DevExpress.Data
Imports DevExpress.Xpf.Charts
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Editors
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils

Partial Public Class tarif_noe_bimeh
    Inherits UserControl
 
#Region "Fields"
    ''' <summary>
    ''' Object tied to this control: the constructor gives it a reference to this control, and
    ''' me_Loaded closes it when no item rows exist.
    ''' </summary>
    ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' Windows virtual-key code for Tab, sent by me_PreviewKeyDown so that Enter behaves like Tab.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' Follows the editing state: set True at load and then copied from checkBox1 on every click.
    ''' </summary>
    Dim _eslah As Boolean
    Dim _Changing As Boolean
    ''' <summary>
    ''' old_value, new_value, col_chang_name, row_chang and __id are filled by view_CellValueChanged
    ''' before it calls save_chang, which reads them. old_value is the text written back into the
    ''' cell when a save is refused or fails.
    ''' </summary>
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    Private __id As String
    ''' <summary>
    ''' True only while afzodan_Click runs its insert.
    ''' </summary>
    Dim new_record As Boolean
#End Region
 

#Region "Constructors"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "پرداختها"
        ww.user_control = Me
    End Sub

#End Region

#Region "Methodes"

    Private Sub me_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        ' sum(1) counts the rows of hoghogh_item_hoghogh. With none defined, the screen shows a
        ' message, closes its host window and stops loading.
        If num(tak_Data("select sum(1)  from hoghogh_item_hoghogh")) = 0 Then
            payam_msgbox("آیتم های اصلی حقوق تعریف نشده است . ابتدا قسمت تعریف آیتم های اصلی را اجرا کنید")
            ww.Close()
            Exit Sub
        End If

        ' The list is filled with name and id from tafzil rows whose tepe is 2.
        ' grid_SelectedItemChanged looks up a tafzil name by the row's kod_hesab_bimeh, which is
        ' the value afzodan_Click stores from value_combo.
        combo_markaz.sql_data_String = "SELECT name,id  FROM tafzil  where tepe =2"
        combo_markaz.SelectedIndex = 0

        Dim dt_item = data_table_not_error("select * from hoghogh_item_hoghogh")
        Dim query = From d In dt_item.Select()

        ' Columns 1 to 15 of each item row give the headers of fild1 to fild15, and an empty value
        ' hides that column. With several rows, a later row can replace a header. A column hidden
        ' by an earlier empty value stays hidden, because Visible is never set back to True.
        For Each dr As DataRow In query.ToList
            If dr.ItemArray(1).ToString <> "" Then
                fild1.Header = dr.ItemArray(1).ToString
            Else
                fild1.Visible = False

            End If
            If dr.ItemArray(2).ToString <> "" Then
                fild2.Header = dr.ItemArray(2).ToString
            Else
                fild2.Visible = False
            End If

            If dr.ItemArray(3).ToString <> "" Then
                fild3.Header = dr.ItemArray(3).ToString
            Else
                fild3.Visible = False
            End If
            If dr.ItemArray(4).ToString <> "" Then
                fild4.Header = dr.ItemArray(4).ToString
            Else
                fild4.Visible = False
            End If
            If dr.ItemArray(5).ToString <> "" Then
                fild5.Header = dr.ItemArray(5).ToString
            Else
                fild5.Visible = False
            End If
            If dr.ItemArray(6).ToString <> "" Then
                fild6.Header = dr.ItemArray(6).ToString
            Else
                fild6.Visible = False
            End If
            If dr.ItemArray(7).ToString <> "" Then
                fild7.Header = dr.ItemArray(7).ToString
            Else
                fild7.Visible = False
            End If
            If dr.ItemArray(8).ToString <> "" Then
                fild8.Header = dr.ItemArray(8).ToString
            Else
                fild8.Visible = False
            End If
            If dr.ItemArray(9).ToString <> "" Then
                fild9.Header = dr.ItemArray(9).ToString
            Else
                fild9.Visible = False
            End If
            If dr.ItemArray(10).ToString <> "" Then
                fild10.Header = dr.ItemArray(10).ToString
            Else
                fild10.Visible = False
            End If
            If dr.ItemArray(11).ToString <> "" Then
                fild11.Header = dr.ItemArray(11).ToString
            Else
                fild11.Visible = False

            End If
            If dr.ItemArray(12).ToString <> "" Then
                fild12.Header = dr.ItemArray(12).ToString
            Else
                fild12.Visible = False
            End If
            If dr.ItemArray(13).ToString <> "" Then
                fild13.Header = dr.ItemArray(13).ToString
            Else
                fild13.Visible = False
            End If
            If dr.ItemArray(14).ToString <> "" Then
                fild14.Header = dr.ItemArray(14).ToString
            Else
                fild14.Visible = False
            End If
            If dr.ItemArray(15).ToString <> "" Then
                fild15.Header = dr.ItemArray(15).ToString
            Else
                fild15.Visible = False
            End If
        Next

        ' The grid starts editable with cell navigation, which matches the initial checkBox1
        ' behaviour.
        view.ShowSearchPanelMode = ShowSearchPanelMode.Always
        view.AllowEditing = True
        _eslah = True

        view.NavigationStyle = GridViewNavigationStyle.Cell
        TextBox_groh.Focus()

        grid.ItemsSource = databasetable("select 	*  from hoghogh_zarib_bimeh").DefaultView
    End Sub
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles view.PreviewKeyDown
        ' The Delete key acts only when no cell editor is open, so Delete inside an edited cell
        ' still clears text. _delete checks the permission again and asks for confirmation.
        If e.Key = Key.Delete AndAlso view.ActiveEditor Is Nothing Then
            If Not dasrasi_user.dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If
            _delete()
        End If
    End Sub

    Private Sub me_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Sends a Tab key-down and then a key-up (flag 2), so Enter moves focus to the next
            ' field.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub

    
    Private Sub afzodan_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles afzodan.Click
        If Not dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        new_record = True
        ' Keeps at most the first 30 characters. A shorter text such as "abc" is left as it is.
        TextBox_groh.Text = Left(TextBox_groh.Text, 30)


        ' Single quotes are doubled so the text stays inside the SQL literal; for example O'Neil
        ' becomes O''Neil.
        Dim sql = "insert into hoghogh_zarib_bimeh (sharh_noe_bimeh,kod_hesab_bimeh)  VALUES ('" & Replace(TextBox_groh.Text, "'", "''") & "','" & Replace(combo_markaz.value_combo, "'", "''") & "')"
        sqlExecute(sql)

        ' Reloads the whole table so the new row appears with the id the database assigned.
        grid.ItemsSource = databasetable("select 	*  from hoghogh_zarib_bimeh").DefaultView

        TextBox_groh.Focus()
        new_record = False


    End Sub
    Private Sub Button_Click_delete(sender As Object, e As RoutedEventArgs)
        _delete()
    End Sub

    Private Sub checkBox1_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles checkBox1.Click
        ' IsChecked is nullable. Checked gives editing with cell navigation, unchecked gives row
        ' navigation, and an indeterminate state leaves the navigation style unchanged.
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked
        If checkBox1.IsChecked = True Then
            view.NavigationStyle = GridViewNavigationStyle.Cell
        End If
        If checkBox1.IsChecked = False Then
            view.NavigationStyle = GridViewNavigationStyle.Row
        End If

    End Sub


    Private Sub view_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative handles are not data rows, so they have no id to update.
        If e.RowHandle < 0 Then Return

        __id = CType(CType(e.Row, System.Data.DataRowView).Item("id"), String)


        Try
            ' This branch handles a non-empty old value and saves only when the text really
            ' differs. If OldValue is Nothing, ToString throws, the Catch runs, and control falls
            ' through to the empty-old-value branch below.
            If e.OldValue.ToString > "" Then
                If e.Value.ToString = "" Then
                    new_value = ""
                Else
                    new_value = e.Value.ToString
                End If

                ' Example: old "5" and new "" makes new_value "" and saves an empty string. Old
                ' "5" and new "5" saves nothing.
                If e.OldValue.ToString <> new_value Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                    save_chang()
                    ' After a save, the new text becomes the reference value for the next change.
                    old_value = new_value
                End If


                Return
            End If
        Catch ex As Exception
            new_value = ""
        End Try


        Try
            ' Reached when the old value was empty or Nothing. It saves only a non-empty new
            ' value, so a change from empty to empty writes nothing.
            If e.Value.ToString > "" Then
                _Changing = True
                old_value = ""
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
                new_value = e.Value.ToString
                save_chang()
                old_value = new_value


                Return
            End If

        Catch ex As Exception
            new_value = ""
        End Try

    End Sub
    ''' <summary>
    ''' Relies on the fields set by view_CellValueChanged. When the user lacks save rights, the cell
    ''' is restored from old_value and nothing is written.
    ''' </summary>
    Private Sub save_chang()
        If Not dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Exit Sub
        End If

        If col_chang_name = Nothing Then Return
        ' When the edited column is id itself, the row already holds the new id, so the WHERE
        ' clause uses the previous value to reach the original record.
        If col_chang_name = "id" Then __id = old_value

        ' The column name is inserted as it stands. The value is quoted with doubled apostrophes,
        ' and the id is unquoted, so it is treated as a number.
        Dim sql As String = "update hoghogh_zarib_bimeh set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try
            tak_Data(sql)

        Catch ex As Exception
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
        End Try
        ' Redraws the row whether the update succeeded or the cell was restored.
        grid.RefreshRow(row_chang)


    End Sub
    Private Sub _delete()
        If Not dasrasi_user.dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", MessageBoxButton.YesNo, "حذف رکورد") <> MessageBoxResult.Yes Then Return
        Dim sql As String
        Try


            ' Deletes the database row whose id belongs to the grid's current item.
            sql = "delete  hoghogh_zarib_bimeh  where id = " & CType(grid.CurrentItem, System.Data.DataRowView).Item("id")

            sqlExecute(sql)
            ' Records the focused handle before the reload so focus can move to the previous row.
            ' Deleting at handle 3 focuses 2, and Math.Max keeps handle 0 when the first row is
            ' deleted.
            Dim row_index = view.FocusedRowHandle

            grid.ItemsSource = databasetable("select 	*  from hoghogh_zarib_bimeh").DefaultView
            grid.SelectedItem = Nothing
            view.MoveFocusedRow(Math.Max(row_index - 1, 0))
            grid.SelectItem(view.FocusedRowHandle)


        Catch ex As Exception
            msgbox1(ex.Message, "پیام6 سیستم", 0)
            Return
        End Try


    End Sub
    
    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Prints or exports the grid under this title.
        printgrid(grid, "بیمه و سرفصل های مشمول و نرخ بیمه در قسمت حقوق و دستمزد", "")
    End Sub

    Private Sub TextBox_groh_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles TextBox_groh.GotFocus
        ' Selects all the text on focus so that typing replaces the previous group name.
        TextBox_groh.SelectionStart = 0
        TextBox_groh.SelectionLength = TextBox_groh.Text.Length
    End Sub

    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            ' Shows the tafzil name for the current row's kod_hesab_bimeh. Any failure, such as
            ' having no current item, is ignored and leaves the combo text unchanged.
            combo_markaz.Text = tak_Data("SELECT name  FROM tafzil  where id='" & Replace(CType(grid.CurrentItem, System.Data.DataRowView).Item("kod_hesab_bimeh").ToString, "'", "''") & "'")
        Catch ex As Exception

        End Try

    End Sub

#End Region


End Class
