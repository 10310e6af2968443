' A WPF user control that lists the hoghogh_groh rows in a DevExpress grid, lets the user add,
' edit and delete them, and writes every change straight to the database. Loaded refuses to run
' unless a tafzil row with tepe 11 exists, then fills the lookup combos and binds the grid. Cell
' edits go through view_CellValueChanged, which fills the shared edit fields and calls save_chang
' to update one column of one row. Adding and deleting run SQL and then rebind the grid from the
' same SELECT, so the grid always shows fresh table contents.
Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid

Partial Public Class tarif_groh


    ''' <summary>
    ''' The host window; the constructor gives it this control, and Loaded closes it when the
    ''' required tafzil rows are absent.
    ''' </summary>
    Private ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' Windows virtual-key code for Tab, sent by me_PreviewKeyDown to turn Enter into
    ''' field-to-field movement.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9


    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Each permission check in this control passes Uid, so changing this string changes which
        ' access entries apply.
        Uid = "پرداختها"     'baraye name_forme dar dastresi user. gereft


        ww.user_control = Me


    End Sub


    Private _eslah As Boolean
    Private _Changing As Boolean
    ''' <summary>
    ''' Edit state shared by view_CellValueChanged and save_chang; save_chang writes old_value back
    ''' into the cell when saving is refused or fails.
    ''' </summary>
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    Private __id As String
    ''' <summary>
    ''' True only while afzodan_Click runs, so Enter is not turned into Tab during an insert.
    ''' </summary>
    Private new_record As Boolean


    Private Sub me_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        ' sum(1) counts matching rows; a zero closes the window and skips all loading below.
        If num(tak_Data("SELECT sum(1)  FROM tafzil  where tepe=11")) = 0 Then
            payam_msgbox("مرکز هزینه تعریف نشده است . ابتدا قسمت تعریف مرکز هزینه را اجرا کنید")
            ww.Close()

            Exit Sub
        End If

        ' combo_markaz offers tepe 4 and 11 rows, and its first item is preselected so
        ' afzodan_Click always has a value to insert.
        combo_markaz.sql_data_String = "SELECT name,id  FROM tafzil  where tepe in(4,11)"
        combo_markaz.SelectedIndex = 0


        ' The grid's lookup columns get id/name tables so that stored codes display as names.
        combo_markaz_grid.ItemsSource = databasetable("SELECT id,name  FROM tafzil  where tepe in(4,11)")
        combo_bimeh.ItemsSource = databasetable("SELECT id,sharh_noe_bimeh as name  FROM hoghogh_zarib_bimeh")
        combo_maliat.ItemsSource = databasetable("SELECT id,name_noe_maliat as name  FROM hoghogh_zarib_maliat")
        combo_item_kamel.ItemsSource = databasetable("SELECT id,sharh_noe_kamel as name  FROM hoghogh_itemhaye_kamel")
        combo_mashmol_ezafehkari.ItemsSource = databasetable("SELECT id,sharh_noe_mohasebeh_ezafeh_kar as name  FROM hoghogh_itemhayeh_mashmol_ezafehkar")


        view.ShowSearchPanelMode = ShowSearchPanelMode.Always
        view.AllowEditing = True     'dar riz hame soton ha qabele taghir hastand
        _eslah = True           ' dastresi be textbox ejaze nadarad
        view.NavigationStyle = GridViewNavigationStyle.Cell

        TextBox_groh.Focus()

        ' The aliases id and name are relied on by view_CellValueChanged, save_chang and _delete.
        grid.ItemsSource = databasetable("select 	id_groh as id,name_groh as name,kod_markaz_hazineh, kod_mohasebeh_bimeh,kod_mohasebeh_maliat,kod_mohasebeh_ezafeh_kari,kod_mohasebeh_item_kamel,kar_code,kar_rate from hoghogh_groh").DefaultView

    End Sub


    ''' <summary>
    ''' The permission is checked here and again inside _delete, which also asks for confirmation.
    ''' </summary>
    Private Sub view_PreviewKeyDown(sender As Object, e As KeyEventArgs)
        If (e.Key = Key.Delete) Then
            If dasrasi_user.dasrasi_sabt_delete(Uid, tarikh_roz, id_user) = False Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If

            _delete()

        End If
    End Sub


    Private Sub me_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        ' Flag 0 presses Tab and flag 2 releases it, so Enter moves focus like Tab.
        If (e.Key = Key.Return And new_record = False) Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub

    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click
        If dasrasi_user.dasrasi_sabt_save(Uid, tarikh_roz) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If

        new_record = True
        ' The name is cut to 30 characters and single quotes are doubled so the text stays inside
        ' the SQL literals.
        TextBox_groh.Text = Left(TextBox_groh.Text, 30)
        Dim str As String = "insert into hoghogh_groh (kod_markaz_hazineh,name_groh) " & _
           " VALUES ('" & Replace(combo_markaz.value_combo, "'", "''") & "','" & Replace(TextBox_groh.Text, "'", "''") & "')"
        sqlExecute(str)

        ' Rebinding shows the new row together with the id the database gave it.
        grid.ItemsSource = databasetable("select 	id_groh as id,name_groh as name,kod_markaz_hazineh, kod_mohasebeh_bimeh,kod_mohasebeh_maliat,kod_mohasebeh_ezafeh_kari,kod_mohasebeh_item_kamel,kar_code,kar_rate from hoghogh_groh").DefaultView


        TextBox_groh.Focus()
        new_record = False
    End Sub


    Private Sub Button_Click_delete(sender As Object, e As RoutedEventArgs)
        _delete()
    End Sub

    Private Sub view_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles view.CellValueChanged

        If e.RowHandle < 0 Then Exit Sub     'dar zamani ke mo zorb shode satr jadid vared mi konad marboot be weqeye click ruye hamin satr ghadimi nist

        ' The row's id is read before saving; save_chang puts it in the WHERE clause.
        __id = CType(e.Row, DataRowView).Item("id")

        ' When the cell had text, an emptied cell is saved as an empty string; for example, old
        ' "A" with new "" runs an update to ''. A null OldValue throws here and falls through to
        ' the second block.
        Try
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
        ' Handles a cell with no previous value, so the rollback value is "". If the new value is
        ' null as well, nothing is saved.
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

        Dim sqL As String

        If dasrasi_user.dasrasi_sabt_save(Uid, tarikh_roz) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
            Exit Sub
        End If


        ' Without a column name there is nothing to update.
        If col_chang_name = Nothing Then
            Exit Sub
        End If

        ' If the id column itself was edited, the row already holds the new id. For example,
        ' changing 7 to 9 sets id_groh='9' where id_groh = 7.
        If col_chang_name = "id" Then
            __id = old_value
        End If

        ' Only the alias name differs from its table column; every other field name is used as the
        ' column name.
        sqL = "update hoghogh_groh set " + If(col_chang_name = "name", "name_groh", col_chang_name) + "='" + Replace(new_value, "'", "''") + "'" _
        + " where id_groh = " + __id

        Try
            tak_Data(sqL)
        Catch ex As Exception
            ' On a failed update the cell is put back to old_value through its row (no second save),
            ' so the grid keeps showing what is in the table.
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
        End Try
        ' Redraws the row so it shows either the saved value or the restored one.
        grid.RefreshRow(row_chang)

    End Sub


    Private Sub _delete()

        Dim sqL As String


        If dasrasi_user.dasrasi_sabt_delete(Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If

        Dim result As MsgBoxResult = msgbox_hazf("آيا مايليد این  رکورد حذف شود", MsgBoxStyle.YesNo, "حذف رکورد")

        If result = MsgBoxResult.Yes Then
            Dim f_row As Integer
            Try
                ' The id comes from the grid's current item, not from __id.
                sqL = "delete  hoghogh_groh  where id_groh = " & CType(grid.CurrentItem, DataRowView).Item("id")
                sqlExecute(sqL)

                ' After rebinding, focus moves to the row above the deleted handle, or to row 0 at
                ' the top; deleting handle 3 focuses handle 2.
                f_row = view.FocusedRowHandle

                grid.ItemsSource = databasetable("select 	id_groh as id,name_groh as name,kod_markaz_hazineh, kod_mohasebeh_bimeh,kod_mohasebeh_maliat,kod_mohasebeh_ezafeh_kari,kod_mohasebeh_item_kamel,kar_code,kar_rate from hoghogh_groh").DefaultView
                grid.SelectedItem = Nothing
                view.MoveFocusedRow(Math.Max(f_row - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)

            Catch ex As Exception
                msgbox1(ex.Message, "پیام6 سیستم", 0)
            End Try

        End If


    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Sends the whole grid to model_print_grid with a title.
        model_print_grid.printgrid(grid, "گروه های کاری در قسمت حقوق و دستمزد", "")
    End Sub

    Private Sub TextBox_groh_GotFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_groh.GotFocus
        ' Selects all of the text so that typing a new group name replaces it.
        TextBox_groh.SelectionStart = 0
        TextBox_groh.SelectionLength = TextBox_groh.Text.Length
    End Sub

    Private Sub namayesh_daftar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_sorat_hesab.MouseDown
        ' Copies the selected combo_markaz text into name_hesab_daftar and sets wind_nemoneh_box's
        ' text.
        name_hesab_daftar = combo_markaz.Text
        wind_nemoneh_box.Text = "صورت حساب"


    End Sub

End Class
