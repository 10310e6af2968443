''' <summary>
''' Shows the rows of hesab_moi in a DevExpress grid and saves cell edits back to that table one
''' cell at a time. view_CellValueChanged records the pending edit (old value, new value, row
''' handle, column and row id) in the form's fields. grid_CurrentItemChanged and
''' grid_CurrentColumnChanged then act on it when focus moves: they call save_chang if checkBox1 is
''' checked, and otherwise write the old value back into the cell. The constructor fills two combo
''' boxes from a fixed inline list of id/name pairs, and combo_1 is queried again after every
''' successful save.
''' </summary>
Public Class sanad_auto_form


    Private Sub grid_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles grid.Loaded
        ' Loads every column of hesab_moi; save_chang later updates this same table and reads the
        ' row's "id" column, so the grid source must keep that column.
        Me.grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.hesab_moi")
    End Sub
    ''' <summary>
    ''' Swaps the grid source to a view instead of the table; any query failure is shown through
    ''' payam_msgbox rather than rethrown.
    ''' </summary>
    Private Sub sql_data1()
        Try
            Me.grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.View_koding_kol_moein")
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    Private _eslah As Boolean
    Private _Changing As Boolean
    ''' <summary>
    ''' old_value and new_value hold the single pending edit; the focus-change handlers treat them
    ''' being different as "an edit is waiting to be saved or reverted".
    ''' </summary>
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    ''' <summary>
    ''' row_chang and col_chang_name locate the edited cell for SetCellValue and for the UPDATE's
    ''' SET clause; row_chang starts at 0.
    ''' </summary>
    Private row_chang As Integer
    ''' <summary>
    ''' Id of the last row whose cell changed, as text; save_chang puts it unquoted into the WHERE
    ''' clause.
    ''' </summary>
    Private _id As String


    ''' <summary>
    ''' Turning the box off disables editing, and any later pending edit is reverted instead of
    ''' saved.
    ''' </summary>
    Private Sub checkBox1_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles checkBox1.Click
        Me.view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
        Me.view.AllowEditing = Me.checkBox1.IsChecked.Value
        _eslah = Me.checkBox1.IsChecked.Value
    End Sub

    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative row handles are not data rows, so they are ignored.
        If e.RowHandle < 0 Then
            Return
        End If
        ' The id is taken before any check, so it updates even when no edit is recorded below.
        Me._id = DirectCast(e.Row, System.Data.DataRowView)("id").ToString
        Dim row_fo As Integer
        Try
            row_fo = Me.view.FocusedRowHandle

            ' Case for a non-null old and new value: the edit is recorded only when the text
            ' differs, e.g. "A" to "B" gives old_value "A" and new_value "B". Equal text returns
            ' without recording anything.
            If System.DBNull.Value.Equals(e.OldValue) = False And System.DBNull.Value.Equals(e.Value) = False Then

                If e.OldValue.ToString <> e.Value.ToString Then
                    _Changing = True
                    Me.old_value = e.OldValue.ToString
                    Me.new_value = e.Value.ToString
                    Me.row_chang = Me.view.FocusedRowHandle
                    Me.col_chang_name = e.Column.FieldName

                End If
                Return
            End If
        Catch ex As Exception

        End Try
        ' Reached when the old value is DBNull, or when the branch above threw (e.g. OldValue is
        ' Nothing). Old_value becomes "", so null to "5" records "" to "5". A new value of DBNull
        ' records nothing.
        Try
            If System.DBNull.Value.Equals(e.Value) = False Then
                _Changing = True
                Me.old_value = ""
                Me.new_value = e.Value.ToString
                Me.row_chang = Me.view.FocusedRowHandle
                Me.col_chang_name = e.Column.FieldName

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub grid_CurrentItemChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        ' Both fields start as Nothing, so nothing happens until an edit has been recorded.
        If Me.old_value <> Me.new_value Then
            ' Reverts the cell when editing is off. Setting new_value equal to old_value
            ' afterwards stops the next focus change from acting on the same edit again.
            If Me.row_chang >= 0 And Me.checkBox1.IsChecked.Value = False Then
                Me.view.AllowEditing = False
                Me.grid.SetCellValue(Me.row_chang, Me.col_chang_name, Me.old_value)
                Me.grid.RefreshRow(Me.row_chang)
                Me.new_value = Me.old_value
            Else
                ' Saves the edit, then syncs old_value with new_value so the edit is not saved
                ' twice.
                Me.save_chang()
                Me.old_value = Me.new_value
            End If

        End If
    End Sub


    Private Sub grid_CurrentColumnChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        ' Same commit-or-revert logic as the row handler, so moving to another column in the same
        ' row also saves the edit.
        If Me.old_value <> Me.new_value Then
            If Me.row_chang >= 0 And Me.checkBox1.IsChecked.Value = False Then
                Me.view.AllowEditing = False
                Me.grid.SetCellValue(Me.row_chang, Me.col_chang_name, Me.old_value)
                Me.grid.RefreshRow(Me.row_chang)
                Me.new_value = Me.old_value
            Else
                Me.save_chang()
                Me.old_value = Me.new_value
            End If
        End If
    End Sub


    Private Sub save_chang()
        ' Single quotes in the value are doubled, e.g. O'Neil becomes 'O''Neil'. The column name
        ' and id are inserted as they are.
        Dim sqlup As String = "update hesab_moi set " + Me.col_chang_name + "='" + Replace(Me.new_value, "'", "''") + "' where id = " + Me._id
        Try
            takdata_execute_table.sqlExecute(sqlup)
            ' Unions the fixed id/name pairs and drops every id already stored as a positive
            ' sanad_auto in hesab_moi. The subquery only returns values above 0, so the id 0 entry
            ' always stays in the list.
            Dim sela As String = " select noe.* from (select 0 as id ,'سایر حسابهای معین' as name   union  select 111 as id ,'دارائیها' as name union   select 240 as id ,'صندوق' as name union   select 2402 as id ,'صندوق ارزی' as name union   select 241 as id ,'بانکها' as name union   select 23900 as id ,'چکهای دریافتی نزد صندوق' as name union   select 23901 as id ,'چکهای دریافتی نزد بانک' as name union   select 23902 as id ,'بدهکاران تجاری' as name union   select 23903 as id ,'مساعده کارکنان' as name union   select 23904 as id ,'وام کارکنان' as name union   select 23905 as id ,'جاری کارکنان' as name union   select 242 as id ,'تنخواه گردان ها' as name union   select 224 as id ,'موجودی کالا' as name union   select 33901 as id ,'چکهای پرداختنی' as name union   select 339 as id ,'بستانکاران تجاری' as name union   select 300 as id ,'سرمایه' as name union   select 441 as id ,'حساب سود و زیان' as name union   select 600 as id ,'فروش کالا' as name union   select 601 as id , 'تخفیفات فروش' as name union   select 629 as id , 'سایردرآمدهای عملیاتی' as name union   select 901 as id ,'حساب کنترل وزني طلا' as name union   select 902 as id ,'طرف حساب کنترل وزني طلا' as name union   select 700 as id ,'هزینه ها' as name union   select 711 as id ,'بهای تمام شده' as name  union   select 999 as id ,'حساب عملکرد' as name  ) as noe  where noe.id not in (select isnull(sanad_auto,0) from hesab_moi where isnull(sanad_auto,0)>0) "
            ' Requeried after each save because the edit may have changed a sanad_auto value,
            ' which changes which ids are still free.
            Me.combo_1.ItemsSource = takdata_execute_table.databasetable(sela)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            ' On failure the cell is set back to the old value, so the grid matches the unchanged
            ' database row.
            Me.grid.SetCellValue(Me.row_chang, Me.col_chang_name, Me.old_value)
            Me.grid.RefreshRow(Me.row_chang)
        End Try
        ' The row is refreshed on both the success path and the failure path.
        Me.grid.RefreshRow(Me.row_chang)
    End Sub

    Private Sub Label_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' Reloads from the view and redraws the grid.
        Me.sql_data1()
        Me.grid.RefreshData()
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Passes the grid together with the Uid that the constructor assigns.
        printgrid(Me.grid, Me.Uid, "")
    End Sub

    Private Sub sanad_auto_form_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "سرفصل های حساب ها"

        ' combo_1 is filled here, before the grid's Loaded event, using the same filtered list
        ' that save_chang uses.
        Dim sela As String = " select noe.* from (select 0 as id ,'سایر حسابهای معین' as name   union  select 111 as id ,'دارائیها' as name union   select 240 as id ,'صندوق' as name union   select 2402 as id ,'صندوق ارزی' as name union   select 241 as id ,'بانکها' as name union   select 23900 as id ,'چکهای دریافتی نزد صندوق' as name union   select 23901 as id ,'چکهای دریافتی نزد بانک' as name union   select 23902 as id ,'بدهکاران تجاری' as name union   select 23903 as id ,'مساعده کارکنان' as name union   select 23904 as id ,'وام کارکنان' as name union   select 23905 as id ,'جاری کارکنان' as name union   select 242 as id ,'تنخواه گردان ها' as name union   select 224 as id ,'موجودی کالا' as name union   select 33901 as id ,'چکهای پرداختنی' as name union   select 339 as id ,'بستانکاران تجاری' as name union   select 300 as id ,'سرمایه' as name union   select 441 as id ,'حساب سود و زیان' as name union   select 600 as id ,'فروش کالا' as name union   select 601 as id , 'تخفیفات فروش' as name union   select 629 as id , 'سایردرآمدهای عملیاتی' as name union   select 901 as id ,'حساب کنترل وزني طلا' as name union   select 902 as id ,'طرف حساب کنترل وزني طلا' as name union   select 700 as id ,'هزینه ها' as name union   select 711 as id ,'بهای تمام شده' as name  union   select 999 as id ,'حساب عملکرد' as name  ) as noe  where noe.id not in (select isnull(sanad_auto,0) from hesab_moi where isnull(sanad_auto,0)>0) "
        Me.combo_1.ItemsSource = takdata_execute_table.databasetable(sela)
        ' This is the same list with an empty name for id 0 and no sanad_auto filter, so combo_2
        ' always offers every entry.
        Dim sdx As String = " select noe.* from (select 0 as id ,'' as name   union  select 111 as id ,'دارائیها' as name union   select 240 as id ,'صندوق' as name union   select 2402 as id ,'صندوق ارزی' as name union   select 241 as id ,'بانکها' as name union   select 23900 as id ,'چکهای دریافتی نزد صندوق' as name union   select 23901 as id ,'چکهای دریافتی نزد بانک' as name union   select 23902 as id ,'بدهکاران تجاری' as name union   select 23903 as id ,'مساعده کارکنان' as name union   select 23904 as id ,'وام کارکنان' as name union   select 23905 as id ,'جاری کارکنان' as name union   select 242 as id ,'تنخواه گردان ها' as name union   select 224 as id ,'موجودی کالا' as name union   select 33901 as id ,'چکهای پرداختنی' as name union   select 339 as id ,'بستانکاران تجاری' as name union   select 300 as id ,'سرمایه' as name union   select 441 as id ,'حساب سود و زیان' as name union   select 600 as id ,'فروش کالا' as name union   select 601 as id , 'تخفیفات فروش' as name union   select 629 as id , 'سایردرآمدهای عملیاتی' as name union   select 901 as id ,'حساب کنترل وزني طلا' as name union   select 902 as id ,'طرف حساب کنترل وزني طلا' as name union   select 700 as id ,'هزینه ها' as name union   select 711 as id ,'بهای تمام شده' as name  union   select 999 as id ,'حساب عملکرد' as name  ) as noe   "
        Me.combo_2.ItemsSource = takdata_execute_table.databasetable(sdx)

    End Sub
End Class
