Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Core
Imports System.Windows.Controls
Imports System.Windows.Input


''' <summary>
''' Manages the tafzil records, which are grouped by a tepe code, in one DevExpress grid that is
''' moved into whichever of ten tabs is selected. A tab change stores the tab position in index, and
''' grid_data then maps index to a tepe, reloads the rows and suggests the next free code in
''' kod_tafzil. afzodan inserts a row with that code and tepe, and Delete or the delete button
''' removes the focused row. When editing is switched on, CellValueChanged writes each changed cell
''' back to tafzil, or to tafzil_tafkik on tab 7. The shared fields index, tepe, _id and the
''' captured old and new values link these handlers.
''' </summary>
Public Class tafzili_form

    ''' <summary>
    ''' Virtual-key code for Tab, passed to keybd_event so that Enter can be replayed as a Tab
    ''' press.
    ''' </summary>
    Private Const VK_TAB As Byte = 9
    Public _noe_tafzil As Integer
    ''' <summary>
    ''' _eslah mirrors checkBox1; _Changing is set whenever a cell change is captured for saving.
    ''' </summary>
    Dim _eslah, _Changing As Boolean
    ''' <summary>
    ''' Filled by view_CellValueChanged just before save_chang runs; old_value is what bargasht_cell
    ''' gets back when a save fails.
    ''' </summary>
    Dim old_value, new_value, col_chang_name As String
    Dim row_chang As Integer
    Dim _id As String
    ''' <summary>
    ''' True while the afzodan button has focus, so Enter is not converted to Tab there.
    ''' </summary>
    Dim not_afzodan_tab As Boolean
    ''' <summary>
    ''' index is the selected tab position; tepe is the code grid_data derives from it, used for
    ''' filtering, inserts and the next-code query.
    ''' </summary>
    Dim index As Integer = 0, tepe As Integer = 0
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Me.Uid = "تعریف حسابها و هزینه های تفصیلی"

        ' Add any initialization after the InitializeComponent() call.
        Dim query As String =
        " select * from (select 5 as id ,'هزینه ها' as name  " _
        & " union select 3 as id ,'درآمدها' as name  " _
        & " union  select 6 as id ,'گروه های کالا' as name" _
        & " union  select 8 as id ,'دسته های کالا' as name" _
        & " union  select 7 as id ,'فروشگاه ها - نمایندگی ها' as name " _
        & " union select 1 as id ,'بانکها و موسسات مالی' as name " _
        & " union select 2 as id ,'شرکتها و ادارات' as name " _
        & " union select 4 as id ,'پروژه ها' as name " _
        & " union select 11 as id ,'مراکز هزینه' as name  " _
        & " union select 12 as id ,'سایر تفصیل' as name " _
        & " ) as noe"
        ' The rows are SQL literals, so the list needs no table; each id is one of the tepe codes
        ' that grid_data assigns to a tab.
        combo_1.ItemsSource = databasetable(query)

    End Sub
    Public Property noe_tafzil As Integer
        Get
            Return _noe_tafzil
        End Get
        Set(ByVal value As Integer)
            _noe_tafzil = value
            ' The tab position is the same number as noe_tafzil, so setting the property opens the
            ' form on that tab.
            TabControl1.SelectedIndex = _noe_tafzil
        End Set
    End Property

    Private Sub grid_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles grid.Loaded
        kod_tafzil.Focus()
    End Sub

    Private Sub stack_vrod_etelaat_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles stack_vrod_etelaat.PreviewKeyDown
        ' The flag is set and cleared by afzodan's GotFocus and LostFocus handlers.
        If not_afzodan_tab = True Then Exit Sub

        If e.Key = Key.Enter Then
            ' A key-down (flag 0) followed by a key-up (flag 2) of Tab moves focus to the next
            ' control, so Enter steps through the input fields.
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub

    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown

        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

        ' Delete removes a record only when grid editing is off; in edit mode the key is left to
        ' the cell editor.
        If e.Key = Key.Delete Then
            If view.AllowEditing = True Then
                Exit Sub
            End If
            _delete()

        End If
    End Sub

    Private Sub afzodan_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.Click
        ' Me.Uid serves as the form key for the permission check.
        If Not dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        Dim insert_data As Object
        Try
            If name_tafzil.Text = "" Then
                payam_msgbox("نام تفصیل خالی است")
                Exit Sub
            End If
            ' The id comes from kod_tafzil, which grid_data fills with the next free code, and
            ' tepe comes from the current tab; quotes in the name are doubled for the literal.
            insert_data = "INSERT INTO tafzil (id,name,tepe) " _
                & " VALUES ('" & sql_text(kod_tafzil.EditValue) & "',N'" & Replace(name_tafzil.Text, "'", "''") & "','" & tepe & "')"
            tak_Data(insert_data)
            grid_data()
        Catch ex As SqlException When ex.Number = 2627
            payam_msgbox("کد تکراری است")
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub


    Private Sub Button_Click_delete(sender As Object, e As System.Windows.RoutedEventArgs)
        _delete()
    End Sub

    Private Sub checkBox1_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles checkBox1.Click
        ' Checked means edit mode, with cell-by-cell navigation and editing on; unchecked means
        ' row navigation with editing off.
        If checkBox1.IsChecked = True Then
            view.NavigationStyle = GridViewNavigationStyle.Cell
        Else
            view.NavigationStyle = GridViewNavigationStyle.Row
        End If

        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked

    End Sub

    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative handles are not data rows, so they are ignored.
        If e.RowHandle < 0 Then Exit Sub
        ' Changes to tepe and to the local select_fild checkbox column are never written to the
        ' database.
        If e.Column.FieldName = "tepe" Or e.Column.FieldName = "select_fild" Then Exit Sub
        ' If the id column itself was edited, this already holds the new id; save_chang corrects
        ' for that.
        _id = grid.GetCellValue(e.RowHandle, "id").ToString
        Try
            Dim row_index As Integer = view.FocusedRowHandle
            ' This path handles a real change where both values are non-null; if the text is
            ' unchanged nothing is saved, and Exit Sub keeps the second block from running.
            If Not DBNull.Value.Equals(e.OldValue) And Not DBNull.Value.Equals(e.Value) Then
                If e.OldValue.ToString <> e.Value.ToString Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    new_value = e.Value.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                    save_chang()
                End If
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        Try
            ' This path covers a cell that was null before; old_value is blank, so a failed save
            ' restores an empty cell.
            If Not DBNull.Value.Equals(e.Value) Then
                _Changing = True
                old_value = ""
                new_value = e.Value.ToString
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
                save_chang()
                Exit Sub
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub save_chang()
        Dim sqlup As String
        ' On tab 7 the kol, moi and tafzil columns belong to tafzil_tafkik, keyed by the same id,
        ' and not to tafzil.
        If index = 7 And (col_chang_name = "kol" Or col_chang_name = "moi" Or col_chang_name = "tafzil") Then
            ' The string comparison with "1" holds back the save until all three fields are
            ' filled: "" < "1" exits, and so does "0", while "10" or "2" passes.
            If CType(grid.CurrentItem, DataRowView)("kol").ToString < "1" Or CType(grid.CurrentItem, DataRowView)("moi").ToString < "1" Or CType(grid.CurrentItem, DataRowView)("tafzil").ToString < "1" Then
                Exit Sub
            End If

            Try
                ' isnull(sum(1),0) returns "0" when no tafzil_tafkik row exists; a stub row is
                ' inserted so the update below always has a row to change.
                If tak_Data("select isnull((SELECT  sum(1)  FROM tafzil_tafkik where id='" & sql_text(_id) & "'),0)") = "0" Then
                    tak_Data("insert tafzil_tafkik (id) select '" & sql_text(_id) & "'")
                End If
                tak_Data("update tafzil_tafkik set kol='" & sql_text(CType(grid.CurrentItem, DataRowView)("kol")) & "', " & " moi='" & sql_text(CType(grid.CurrentItem, DataRowView)("moi")) & "', " & " tafzil='" & sql_text(CType(grid.CurrentItem, DataRowView)("tafzil")) & "' " & " where id='" & sql_text(_id) & "'")
            Catch ex As Exception
                payam_msgbox(ex.Message)
                bargasht_cell(grid, row_chang, col_chang_name, old_value)
            End Try
            Exit Sub
        End If
        ' When the id column was edited, the WHERE clause needs the old id. For example, changing
        ' 351 to 360 gives update tafzil set id=N'360' where id=N'351'.
        If col_chang_name = "id" Then _id = old_value
        ' The column name is the grid FieldName, placed into the statement without quoting.
        sqlup = "update tafzil set " & col_chang_name & "=N'" & Replace(new_value, "'", "''") & "' where id = N'" & sql_text(_id) & "'"
        Try
            tak_Data(sqlup)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
        End Try
        ' Refreshes the row after both a successful save and a rollback.
        grid.RefreshRow(row_chang)
    End Sub

    ''' <summary>
    ''' Converts any value to a string, with Nothing giving an empty string, and doubles single
    ''' quotes so it can sit inside an SQL literal.
    ''' </summary>
    Private Shared Function sql_text(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    Private Sub _delete()
        If dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = 6 Then

            Dim delfid As String
            Try

                ' Deletes by the id of the grid's current item, then removes that row from the
                ' view instead of reloading.
                delfid = "delete  tafzil  where id = N'" & sql_text(CType(grid.CurrentItem, DataRowView)("id")) & "'"
                sqlExecute(delfid)
                If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                    view.DeleteRow(view.FocusedRowHandle)
                End If
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Exports or prints the grid, using Me.Uid as its title.
    ''' </summary>
    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown

        printgrid(grid, Me.Uid, "")

    End Sub

    Private Sub afzodan_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.GotFocus
        not_afzodan_tab = True
    End Sub

    Private Sub afzodan_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.LostFocus
        not_afzodan_tab = False

    End Sub

    Private Sub tafzili_form_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' noe_hesabdari selects which option list combo_2 offers for the fild_noe_tala column and
        ' which tooltip the grid shows; the ids are strings to match noe_tala.
        If noe_hesabdari <> 0 Then
            fild_noe_tala.Header = "انتخاب نوع هزینه"
            grid.ToolTip = "برای تفکیک هزینه ها به  هزینه مواد مصرفی / هزینه کار/ هزینه سربار ..این گزینه را انتخاب کنید"
            combo_2.ItemsSource = databasetable("select '5' as id,'هزینه مواد مصرفی' as name " _
                                                & " union select '6' as id ,'هزینه های پرسنلی (کار)' as name " _
                                                & " union select '0' as id ,'سایر هزینه ها (سربار)' as name  ")
        Else
            grid.ToolTip = "انتخاب حساب طلائی جهت شناسائی کالاهائی که دارای طلا هستند  و فقط جهت نام کالا در فرم خرید و فروش  بکار میرود . لذا فقط در گروه کالا,این گزینه را تعیین نمائید"

            combo_2.ItemsSource = databasetable("select '0' as id,'گروه طلا و سنگ قیمتی و کالا و خدمات' as name " _
                                                & " union select '1' as id ,'گروه طلا و جواهر' as name " _
                                                & " union select '2' as id ,'گروه سنگهای قیمتی ' as name " _
                                                & " union select '3' as id ,'گروه کالا و خدمات' as name ")
        End If

    End Sub

    Private Sub grid_data()
        Try
            ' The single group_grid element can have only one parent, so it is detached from every
            ' tab before being placed in the selected one.
            tab0.Content = Nothing
            tab1.Content = Nothing
            tab2.Content = Nothing
            tab3.Content = Nothing
            tab4.Content = Nothing
            tab5.Content = Nothing
            tab6.Content = Nothing
            tab7.Content = Nothing
            tab8.Content = Nothing
            tab9.Content = Nothing
            index = num(index)
            ' Tab position to tepe: 0→5, 1→3, 2→6, 3→8, 4→7, 5→1, 6→2, 7→4, 8→11, 9→12.
            If index = 0 Then
                tab0.Content = group_grid
                tepe = 5
            End If
            If index = 1 Then
                tab1.Content = group_grid
                tepe = 3
            End If
            If index = 2 Then
                tab2.Content = group_grid
                tepe = 6
            End If
            If index = 3 Then
                tab3.Content = group_grid
                tepe = 8
            End If
            If index = 4 Then
                tab4.Content = group_grid
                tepe = 7
            End If
            If index = 5 Then
                tab5.Content = group_grid
                tepe = 1
            End If
            If index = 6 Then
                tab6.Content = group_grid
                tepe = 2
            End If
            If index = 7 Then
                tab7.Content = group_grid
                tepe = 4
            End If
            If index = 8 Then
                tab8.Content = group_grid
                tepe = 11
            End If
            If index = 9 Then
                tab9.Content = group_grid
                tepe = 12
            End If
        Catch ex As Exception
            ' After a failure, the rest of the method works with index 0.
            index = 0
        End Try
        ' The noe_tala column is shown only on the tab whose tepe is 6 (noe_hesabdari 0) or 5
        ' (noe_hesabdari 1), which matches the SQL CASE that returns '9' for every other tepe.
        fild_noe_tala.Visible = False
        If noe_hesabdari = 0 And index = 2 Then fild_noe_tala.Visible = True
        If noe_hesabdari = 1 And index = 0 Then fild_noe_tala.Visible = True
        ' A non-empty result means a matching hesab_moi row exists; only then does tab 7 load the
        ' tafzil_tafkik columns and fill their combos with tepe 12 records. The same test decides
        ' column visibility in SelectionChanging.
        If index = 7 And tak_Data("SELECT top(1) id  FROM  dbo.hesab_moi  WHERE left(id,4)=1117 and moi_title like '%' +N'پروژه'+'%'") > "" Then
            combo_3.ItemsSource = databasetable("SELECT id,name  FROM tafzil where tepe=12")
            combo_4.ItemsSource = databasetable("SELECT id,name  FROM tafzil where tepe=12")
            combo_5.ItemsSource = databasetable("SELECT id,name  FROM tafzil where tepe=12")
            ' The LEFT OUTER JOIN keeps tafzil rows that have no tafzil_tafkik row, leaving kol,
            ' moi and tafzil null for them.
            grid.ItemsSource = databasetable("SELECT   0 AS select_fild, dbo.tafzil.id, dbo.tafzil.name, dbo.tafzil.tepe, CASE WHEN tepe IN (5, 6) THEN noe_tala ELSE '9' END AS noe_tala," _
                                                & " dbo.tafzil_tafkik.kol as kol, dbo.tafzil_tafkik.moi as moi, dbo.tafzil_tafkik.tafzil as tafzil " _
                                                & " FROM     dbo.tafzil LEFT OUTER JOIN  dbo.tafzil_tafkik ON dbo.tafzil.id = dbo.tafzil_tafkik.id" _
                                                & " WHERE   (dbo.tafzil.id NOT IN (999, 888)) AND (dbo.tafzil.tepe = '" & tepe & "')")
        Else
            grid.ItemsSource = databasetable("SELECT 0 as select_fild , id,name,tepe, case when tepe in (5,6) then noe_tala else '9' end  noe_tala " _
                                                & " FROM tafzil" _
                                            & " where  id not in (999,888) and tepe='" & tepe & "'")
        End If

        Try
            ' The next code is max(id)+1 within the tepe, ignoring 999 and 888; ids 351 and 352
            ' give 353, and a tepe with no rows gives 350.
            kod_tafzil.Text = tak_Data("select isnull((SELECT max(id)+1 as id FROM tafzil " _
                                           & "where id not in (999,888)" _
                                           & " and tepe='" & tepe & "'),350)")
        Catch ex As Exception
            kod_tafzil.Text = ""
        End Try
    End Sub
    Private Sub TabControl1_SelectionChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles TabControl1.SelectionChanging
        Try

            ' NewSelectedIndex is used because SelectedIndex still holds the previous tab while
            ' this event runs.
            index = (e.NewSelectedIndex)
            If index = 7 And tak_Data("SELECT top(1) id  FROM  dbo.hesab_moi  WHERE left(id,4)=1117 and moi_title like '%' +N'پروژه'+'%'") > "" Then
                fild_kol.Visible = True
                fild_moi.Visible = True
                fild_tafzil.Visible = True
            Else
                fild_kol.Visible = False
                fild_moi.Visible = False
                fild_tafzil.Visible = False

            End If

            ' Only tab 0 (tepe 5) shows the button and the select_fild column that the button
            ' reads.
            If index = 0 Then
                buton_sakht_hazineh.Visibility = Windows.Visibility.Visible
                fild_select_fild.Visible = True
            Else
                buton_sakht_hazineh.Visibility = Windows.Visibility.Collapsed
                fild_select_fild.Visible = False
            End If
            grid_data()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a tepe 5 record named "input - row name" for each checked row, skipping names that
    ''' already exist. For example, with max id 360, input X and checked rows A and B, it creates
    ''' 361 "X - A" and 362 "X - B".
    ''' </summary>
    Private Sub buton_sakht_hazineh_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles buton_sakht_hazineh.Click
        If Not dasrasi_sabt_save(Me.Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        Dim input As Object, num_id As Double
        input = inputbox_payam("نام مرکز را وارد کنید", "ساخت هزینه برای مراکز تولید", "")
        ' An empty input leaves everything unchanged.
        If input > "" Then
            ' Quotes are doubled once here; the row names are escaped separately through sql_text.
            input = Replace(CStr(input), "'", "''")
            num_id = num(tak_Data("select max(id) from tafzil where tepe=5"))
            For i = 0 To grid.VisibleRowCount - 1
                Dim rh As Integer = grid.GetRowHandleByVisibleIndex(i)
                If grid.GetCellValue(rh, "select_fild") = 1 Then

                    If num(tak_Data("select sum(1)  from tafzil where tepe=5 and name =N'" & input & " - " & sql_text(grid.GetCellValue(rh, "name")) & "'")) = 0 Then
                        num_id = num_id + 1

                        ' With no column list, the four values fill the table's columns in their
                        ' defined order: id, name, tepe 5 and an empty string.
                        sqlExecute("insert tafzil  select " & num_id & " , N'" & input & " - " & sql_text(grid.GetCellValue(rh, "name")) & "', 5 , ''")
                    End If
                End If
            Next
            ' Reloads the grid so the new records and the next suggested code appear.
            grid_data()
        End If

    End Sub

End Class
