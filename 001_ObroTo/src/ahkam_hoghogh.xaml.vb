Imports System.Data.SqlClient
Imports DevExpress.XtraPrinting
Imports DevExpress.Xpf.Grid
Imports System.Windows.Input
''' <summary>
''' Lists the hoghogh_ahkam rows of the current fiscal year (sal_mali) in a grid and lets the user
''' add, edit, delete and bulk-adjust them. Each cell edit is written straight back to the table by
''' save_chang.
''' </summary>
Public Class ahkam_hoghogh
    ''' <summary>
    ''' ww gets this control as its user_control in New, and me_Loaded calls ww.Close when no item
    ''' definitions exist.
    ''' </summary>
    Private ReadOnly ww As New Win_Nemoneh
    ''' <summary>
    ''' Windows virtual-key code for Tab, sent by me_PreviewKeyDown so that Enter moves focus like
    ''' Tab.
    ''' </summary>
    Private Const VK_TAB As Byte = 9

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Uid is the key passed to every dasrasi_user permission check in afzodan_Click,
        ' save_chang and _delete.
        Me.Uid = "پرداختها"
        ww.user_control = Me
        ' Add any initialization after the InitializeComponent() call.
    End Sub
#Region "button"

    ''' <summary>
    ''' Follows checkBox1 and is set True on load, together with editing and cell navigation.
    ''' </summary>
    Private _eslah As Boolean
    ''' <summary>
    ''' Set True just before each save_chang call from view_CellValueChanged.
    ''' </summary>
    Dim _Changing As Boolean

#End Region

    Private Sub me_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Enter in the date picker's month box runs the fiscal-year range check in
        ' tarikh_persianDatePicker_t_sal_KeyDown.
        AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        tarikh_persianDatePicker.mah_roz = True

        ' sum(1) counts the item definition rows. With none, the fifteen item columns have no
        ' titles, so the form closes and loading stops here.
        If num(tak_Data("select sum(1)  from hoghogh_item_hoghogh")) = 0 Then
            payam_msgbox("آیتم های اصلی حقوق تعریف نشده است . ابتدا قسمت تعریف آیتم های اصلی را اجرا کنید")
            ww.Close()
            Return
        End If
        ' Columns 1 to 15 of each definition row title grid columns fild1 to fild15, and column 0
        ' is skipped. With several rows, later titles overwrite earlier ones, but a column hidden
        ' by an empty title is never made visible again.
        Dim dv = data_table_not_error("select * from hoghogh_item_hoghogh").Select.ToList
        For Each dr In dv
            ' Text compared with > "" is true for any non-empty string, so an empty or NULL title
            ' (DBNull.ToString is "") hides the column.
            If dr.ItemArray(1).ToString > "" Then
                fild1.Header = dr.ItemArray(1).ToString
            Else
                fild1.Visible = False
            End If
            If dr.ItemArray(2).ToString > "" Then
                fild2.Header = dr.ItemArray(2).ToString
            Else
                fild2.Visible = False
            End If
            If dr.ItemArray(3).ToString > "" Then
                fild3.Header = dr.ItemArray(3).ToString
            Else
                fild3.Visible = False
            End If
            If dr.ItemArray(4).ToString > "" Then
                fild4.Header = dr.ItemArray(4).ToString
            Else
                fild4.Visible = False
            End If
            If dr.ItemArray(5).ToString > "" Then
                fild5.Header = dr.ItemArray(5).ToString
            Else
                fild5.Visible = False
            End If
            If dr.ItemArray(6).ToString > "" Then
                fild6.Header = dr.ItemArray(6).ToString
            Else
                fild6.Visible = False
            End If
            If dr.ItemArray(7).ToString > "" Then
                fild7.Header = dr.ItemArray(7).ToString
            Else
                fild7.Visible = False
            End If
            If dr.ItemArray(8).ToString > "" Then
                fild8.Header = dr.ItemArray(8).ToString
            Else
                fild8.Visible = False
            End If
            If dr.ItemArray(9).ToString > "" Then
                fild9.Header = dr.ItemArray(9).ToString
            Else
                fild9.Visible = False
            End If
            If dr.ItemArray(10).ToString > "" Then
                fild10.Header = dr.ItemArray(10).ToString
            Else
                fild10.Visible = False
            End If
            If dr.ItemArray(11).ToString > "" Then
                fild11.Header = dr.ItemArray(11).ToString
            Else
                fild11.Visible = False
            End If
            If dr.ItemArray(12).ToString > "" Then
                fild12.Header = dr.ItemArray(12).ToString
            Else
                fild12.Visible = False
            End If
            If dr.ItemArray(13).ToString > "" Then
                fild13.Header = dr.ItemArray(13).ToString
            Else
                fild13.Visible = False
            End If
            If dr.ItemArray(14).ToString > "" Then
                fild14.Header = dr.ItemArray(14).ToString
            Else
                fild14.Visible = False
            End If
            If dr.ItemArray(15).ToString > "" Then
                fild15.Header = dr.ItemArray(15).ToString
            Else
                fild15.Visible = False
            End If

        Next

        ' Only people whose noe is 3 or 4 can be picked for a new ruling.
        combo_ashkhas.sql_data_String = "SELECT name,id  FROM ashkhas  where noe in(4,3)"
        combo_ashkhas.SelectedIndex = 0

        ' The lookups come from koding_jadid, where each MCode value (2, 15, 8, 1, 16) selects one
        ' code list and the id is the expression MCode+SCode.
        combo_shoghl.ItemsSource = databasetable("SELECT MCode+SCode as id ,SDesc as name   FROM koding_jadid   where MCode =2").DefaultView

        combo_estekhtam.ItemsSource = databasetable("SELECT MCode+SCode as id ,SDesc as name   FROM koding_jadid   where MCode =15").DefaultView
        ' Gender and marital status are fixed two-row lists built in SQL, with ids '1' and '2'.
        combo_jensiat.ItemsSource = databasetable("SELECT '1' as id,'مرد' as name  union all select '2' as id,'زن' as name").DefaultView
        combo_tahaol.ItemsSource = databasetable("SELECT '1' as id,'مجرد' as name  union all select '2' as id,'متاهل' as name").DefaultView

        combo_bank.ItemsSource = databasetable("SELECT MCode+SCode as id ,SDesc as name   FROM koding_jadid   where MCode =8").DefaultView

        combo_madrak_tahsili.ItemsSource = databasetable("SELECT MCode+SCode as id ,SDesc as name   FROM koding_jadid   where MCode =1").DefaultView
        combo_noe_bimeh.ItemsSource = databasetable("SELECT MCode+SCode as id ,SDesc as name   FROM koding_jadid   where MCode =16").DefaultView

        ' Work groups from hoghogh_groh; the kod_groh values they supply are what replace_fild
        ' uses to select rows for bulk updates.
        combo_groh_kari.ItemsSource = databasetable("select id_groh as id,name_groh as name from hoghogh_groh").DefaultView
        view.ShowSearchPanelMode = ShowSearchPanelMode.Always
        view.AllowEditing = True

        _eslah = True
        view.NavigationStyle = GridViewNavigationStyle.Cell

        ' jam is computed in the query as the sum of item1 to item15 with NULL taken as 0, so it
        ' is not a table column. view_CellValueChanged and put_back keep it current locally. The
        ' same query reloads the grid after insert, delete and bulk update.
        grid.ItemsSource = databasetable("SELECT dbo.hoghogh_ahkam.*, dbo.ashkhas.name,isnull( item1,0)+isnull( item2,0)+isnull( item3,0)+isnull( item4,0)+isnull( item5,0)+ isnull(item6,0)+isnull( item7,0)+isnull( item8,0)+isnull( item9,0)+isnull( item10,0)+isnull( item11,0)+isnull( item12,0)+isnull( item13,0)+isnull( item14,0)+isnull( item15,0) as jam FROM  dbo.hoghogh_ahkam LEFT OUTER JOIN   dbo.ashkhas ON dbo.hoghogh_ahkam.id_ashkhas = dbo.ashkhas.id  WHERE dbo.hoghogh_ahkam.bayegani = '" & sal_mali & "'")
    End Sub
    Private Sub me_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            ' Flag 0 presses Tab and flag 2 (key up) releases it, so a full Tab keystroke follows
            ' every Enter.
            keybd_event(VK_TAB, 0, 0, &H0)
            keybd_event(VK_TAB, 0, 2, &H0)
        End If
    End Sub

#Region " Button"
    Private Sub afzodan_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.Click

        If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        ' Rejects a start date equal to or earlier than any ruling the same person already has
        ' this year. The comparison is on the stored date text. Example: an existing 1402/05/01
        ' and a new 1402/04/01 give a count of 1, so the insert is refused.
        If Convert.ToInt32(tak_Data("select isnull((select sum(1) from hoghogh_ahkam " & _
                                  "  where bayegani='" & sql_text(sal_mali) & "' and  id_ashkhas ='" & sql_text(combo_ashkhas.value_combo) & "' and tarikh_shoroe>='" & sql_text(tarikh_persianDatePicker.text) & "'  ),0)").ToString) > 0 Then
            payam_msgbox("تاریخ شروع کوچکتر از تاریخ قبلی است .تاریخ شروع را اصلاح کنید")
            Return
        End If
        ' Marks the span of the insert; it is reset after the grid reloads.
        new_record = True
        ' ok is the number of rulings this person already has in the year, which decides between
        ' copying and a fresh row.
        Dim ok As Integer = Convert.ToInt32(tak_Data("select isnull((select sum(1) from hoghogh_ahkam " & _
                                                 "  where bayegani='" & sql_text(sal_mali) & "' and  id_ashkhas ='" & sql_text(combo_ashkhas.value_combo) & "'),0)").ToString)
        If ok > 0 Then
            ' Copies the person's highest-numbered ruling with shomareh_hokm + 1, the new start
            ' date, kod_tark_kar 0 and an empty tarikh_tark_kar. Example: last ruling 3 gives
            ' ruling 4 with the same items. The insert has no column list, so the select order
            ' must match the table's column order.
            Dim sql_insert As String = "insert  hoghogh_ahkam" & _
                                            " select top(1) id_ashkhas, sharh_hokm ,isnull( shomareh_hokm,0)+1 as shomareh_hokm,'" & sql_text(tarikh_persianDatePicker.text) & "' as tarikh_shoroe," & _
                                            " kod_shoghl, kod_estekhtam, kod_jensiat, kod_tahaol, tedad_farzand, shomareh_bimeh, shomareh_hesab," & _
                                            " kod_bank, kod_madrak_tahsili,  reshteh_tahsili, kod_noe_bimeh, tarikh_estekhtam, kod_mohasebeh_bimeh," & _
                                            " kod_mohasebeh_maliat, kod_mohasebeh_ezafeh_kari, kod_mohasebeh_item_kamel,0 as kod_tark_kar, item1, item2," & _
                                            " item3, item4, item5,  item6, item7, item8, item9, item10, item11, item12, item13, item14, item15," & _
                                            " kod_groh,'" & sql_text(sal_mali) & "' as bayegani,'' as  tarikh_tark_kar,kod_shobeh_daraei,name_famil " & _
                                            " from hoghogh_ahkam" & _
                                            "   where bayegani ='" & sql_text(sal_mali) & "' and id_ashkhas ='" & sql_text(combo_ashkhas.value_combo) & "'" & _
                                            "  order by shomareh_hokm DESC"
            sqlExecute(sql_insert)

        Else


            ' A first ruling gets only person, start date, year and number 1; everything else is
            ' filled in later through the grid.
            Dim sql_insert As String = "insert into hoghogh_ahkam (id_ashkhas,tarikh_shoroe,bayegani,shomareh_hokm)  VALUES ('" & sql_text(combo_ashkhas.value_combo) & "','" & sql_text(tarikh_persianDatePicker.text) & "','" & sql_text(sal_mali) & "','1')"
            sqlExecute(sql_insert)
        End If
        grid.ItemsSource = databasetable("SELECT dbo.hoghogh_ahkam.*, dbo.ashkhas.name,isnull( item1,0)+isnull( item2,0)+isnull( item3,0)+isnull( item4,0)+isnull( item5,0)+ isnull(item6,0)+isnull( item7,0)+isnull( item8,0)+isnull( item9,0)+isnull( item10,0)+isnull( item11,0)+isnull( item12,0)+isnull( item13,0)+isnull( item14,0)+isnull( item15,0) as jam FROM  dbo.hoghogh_ahkam LEFT OUTER JOIN   dbo.ashkhas ON dbo.hoghogh_ahkam.id_ashkhas = dbo.ashkhas.id  WHERE dbo.hoghogh_ahkam.bayegani = '" & sal_mali & "'")

        new_record = False

    End Sub

    Private Sub Button_Click_delete(sender As Object, e As System.Windows.RoutedEventArgs)
        _delete()
    End Sub

    ''' <summary>
    ''' Doubles single quotes so the text can sit inside a quoted SQL literal; Convert.ToString
    ''' turns Nothing and DBNull into "".
    ''' </summary>
    Private Shared Function sql_text(value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    Private Sub checkBox1_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles checkBox1.Click
        ' Editing and cell navigation follow the checkbox; unchecked switches the grid to row
        ' navigation.
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked
        If checkBox1.IsChecked = True Then
            view.NavigationStyle = GridViewNavigationStyle.Cell
        End If
        If checkBox1.IsChecked = False Then
            view.NavigationStyle = GridViewNavigationStyle.Row
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Guard flag: setting jam below raises CellValueChanged again, and this flag makes that nested
    ''' call return at once.
    ''' </summary>
    Dim item_chang As Boolean
    ''' <summary>
    ''' old_value, new_value, col_chang_name and row_chang capture one edit for save_chang and, on
    ''' failure, for put_back.
    ''' </summary>
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    ''' <summary>
    ''' Primary key of the edited row, used in the WHERE of the update.
    ''' </summary>
    Private __id As String
    Dim new_record As Boolean
    ''' <summary>
    ''' The replace dialog opened by grid_MouseDoubleClick; replace_fild reads its noe and ril.
    ''' </summary>
    Dim rr As hoghogh_replace
    ''' <summary>
    ''' Target column for replace_fild, derived from the double-clicked grid column name.
    ''' </summary>
    Dim nam_fild As String
    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If item_chang Then
            item_chang = False
            Exit Sub
        End If

        ' Negative row handles are not data rows (such as the new-item row), so they are not
        ' saved.
        If e.RowHandle < 0 Then Exit Sub

        ' Item edits shift jam by the difference, with blanks counting as 0. Example: jam 1000,
        ' item3 200 → 250 gives jam 1050.
        If Microsoft.VisualBasic.Left(e.Column.FieldName, 4) = "item" Then
            Dim new_jam As Double = 0
            Dim old_jam As Double = 0
            If e.OldValue.ToString > "" Then
                old_jam = e.OldValue
            End If
            If e.Value.ToString > "" Then
                new_jam = e.Value
            End If
            item_chang = True
            grid.SetCellValue(view.FocusedRowHandle, "jam", num((CType(grid.CurrentItem, DataRowView)("jam").ToString)) + new_jam - old_jam)

        End If
        ' Read from the row after the edit, so for an edit of id itself this is already the new
        ' value (see save_chang).
        __id = CType(e.Row, DataRowView).Item("id")

        Try
            ' First branch: the old value was non-empty, and the change is saved only if the text
            ' differs; clearing a cell saves "". If this throws, the catch clears new_value and
            ' the second branch runs.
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
                    col_chang_name = CType(e.Column, DevExpress.Xpf.Grid.GridColumn).FieldName
                    save_chang()
                    old_value = new_value
                End If

                Exit Sub
            End If
        Catch ex As Exception
            new_value = ""
        End Try
        Try
            ' Second branch: the old value was empty, so a save happens only when the new text is
            ' non-empty; empty to empty saves nothing.
            If e.Value.ToString > "" Then
                _Changing = True
                old_value = ""
                row_chang = view.FocusedRowHandle
                col_chang_name = CType(e.Column, DevExpress.Xpf.Grid.GridColumn).FieldName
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
        ' Without write permission, the edit is refused and put_back restores both the cell and
        ' jam.
        If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            put_back()
            Exit Sub
        End If
        If col_chang_name = Nothing Then Exit Sub
        ' When the id column itself was edited, the old value is the key that still exists in the
        ' table.
        If col_chang_name = "id" Then __id = old_value

        ' The value is always sent as a quoted string, leaving conversion to SQL Server. A
        ' conversion or constraint error lands in the catch, which reports it and restores the
        ' cell.
        Dim sql_update As String = "update hoghogh_ahkam set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try
            tak_Data(sql_update)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            put_back()

        End Try

        ' Redraws the row so the grid shows the saved value and the adjusted jam.
        grid.RefreshRow(row_chang)

    End Sub
    ' Puts back the unsaved cell and the sum it changed (through the row, like bargasht_cell).
    Private Sub put_back()
        Dim row As DataRowView = CType(grid.GetRow(row_chang), DataRowView)
        ' Undoes the jam shift from view_CellValueChanged. Example: jam 1050, new 250, old 200
        ' gives 1050 − 250 + 200 = 1000.
        If Microsoft.VisualBasic.Left(col_chang_name, 4) = "item" Then row("jam") = num(row("jam").ToString) - num(new_value) + num(old_value)
        bargasht_cell(grid, row_chang, col_chang_name, old_value)
    End Sub
    Private Sub _delete()

        ' The delete check also takes id_user, unlike the save check.
        If dasrasi_user.dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        If module_payamha.msgbox_hazf("آيا مايليد این  رکورد حذف شود", MsgBoxStyle.YesNo, "حذف رکورد") = MsgBoxResult.Yes Then
            Try
                ' Deletes only the grid's current row, by its id.
                Dim sql_delete As String = "delete  hoghogh_ahkam  where id = " & CType(grid.CurrentItem, DataRowView)("id")
                sqlExecute(sql_delete)

                ' After the reload, focus goes to the previous row. Example: deleting at handle 4
                ' focuses 3, and deleting at 0 stays at 0.
                Dim n As Integer = view.FocusedRowHandle
                grid.ItemsSource = databasetable("SELECT dbo.hoghogh_ahkam.*, dbo.ashkhas.name,isnull( item1,0)+isnull( item2,0)+isnull( item3,0)+isnull( item4,0)+isnull( item5,0)+ isnull(item6,0)+isnull( item7,0)+isnull( item8,0)+isnull( item9,0)+isnull( item10,0)+isnull( item11,0)+isnull( item12,0)+isnull( item13,0)+isnull( item14,0)+isnull( item15,0) as jam FROM  dbo.hoghogh_ahkam LEFT OUTER JOIN   dbo.ashkhas ON dbo.hoghogh_ahkam.id_ashkhas = dbo.ashkhas.id  WHERE dbo.hoghogh_ahkam.bayegani = '" & sal_mali & "'")

                grid.SelectedItem = Nothing
                view.MoveFocusedRow(Math.Max(n - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)

            Catch ex As Exception

                module_payamha.msgbox1(ex.Message, "پیام6 سیستم", 0)

            End Try

        End If

    End Sub
    
 
    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Sends the grid as it is shown to the print helper with a fixed title.
        model_print_grid.printgrid(grid, "بیمه و سرفصل های مشمول و نرخ بیمه در قسمت حقوق و دستمزد", "")
    End Sub
    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter Then

            Try

                ' The start date must fall between shoroe_sal and payan_sal; otherwise focus
                ' returns to the picker. Any exception is ignored.
                If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
                    module_payamha.msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                    tarikh_persianDatePicker.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub
    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try

            ' Maps the grid column name to its table field. Example: fild7 becomes item7, and
            ' fild10 becomes item10.
            nam_fild = Replace(grid.CurrentColumn.Name, "fild", "item")
            rr = New hoghogh_replace
            ' All three dialog buttons run the same handler; the dialog's noe chooses the
            ' operation and ril the amount.
            AddHandler rr.b1.Click, AddressOf replace_fild
            AddHandler rr.b2.Click, AddressOf replace_fild
            AddHandler rr.b3.Click, AddressOf replace_fild
            rr.ShowDialog()
        Catch ex As Exception

        End Try


    End Sub
    Private Sub replace_fild()
        Try
            If nam_fild = "" Then Exit Sub
            ' Bulk updates select rows by work group, so a row with no group is refused.
            If num(CType(grid.CurrentItem, DataRowView)("kod_groh").ToString) = 0 Then
                payam_msgbox("گروه کارکنان تعریف نشده")
                Exit Sub
            End If
            Dim noe As Integer = rr.noe
            Dim ril As Integer = rr.ril
            ' A zero amount changes nothing, so no statement is run.
            If ril = 0 Then Exit Sub
            Dim sql As String = ""
            ' noe 1 adds ril to the column, e.g. 1000 + 500 = 1500. It affects every row of the
            ' year with the current row's group and start date, not just this row.
            If noe = 1 Then
                sql = "update  hoghogh_ahkam  set " & nam_fild & " = isnull(" & nam_fild & ",0) + " & ril & "  where bayegani ='" & sql_text(sal_mali) & "' and kod_groh ='" & sql_text(CType(grid.CurrentItem, DataRowView)("kod_groh")) & "' and tarikh_shoroe='" & sql_text(CType(grid.CurrentItem, DataRowView)("tarikh_shoroe")) & "'"
            End If
            ' noe 2 raises by ril percent, e.g. 1000 * (100 + 10) / 100.0 = 1100; the 100.0 keeps
            ' the division from being integer.
            If noe = 2 Then
                sql = "update  hoghogh_ahkam  set " & nam_fild & " = isnull(" & nam_fild & ",0) * (100 + " & ril & ") / 100.0  where bayegani ='" & sql_text(sal_mali) & "' and kod_groh ='" & sql_text(CType(grid.CurrentItem, DataRowView)("kod_groh")) & "' and tarikh_shoroe='" & sql_text(CType(grid.CurrentItem, DataRowView)("tarikh_shoroe")) & "'"
            End If
            ' noe 3 sets the column to ril for every matching row.
            If noe = 3 Then
                sql = "update  hoghogh_ahkam  set " & nam_fild & " =  " & ril & "  where bayegani ='" & sql_text(sal_mali) & "' and kod_groh ='" & sql_text(CType(grid.CurrentItem, DataRowView)("kod_groh")) & "' and tarikh_shoroe='" & sql_text(CType(grid.CurrentItem, DataRowView)("tarikh_shoroe")) & "'"
            End If

            sqlExecute(sql)
            ' Reloads so jam is recomputed from the updated items.
            grid.ItemsSource = databasetable("SELECT dbo.hoghogh_ahkam.*, dbo.ashkhas.name,isnull( item1,0)+isnull( item2,0)+isnull( item3,0)+isnull( item4,0)+isnull( item5,0)+ isnull(item6,0)+isnull( item7,0)+isnull( item8,0)+isnull( item9,0)+isnull( item10,0)+isnull( item11,0)+isnull( item12,0)+isnull( item13,0)+isnull( item14,0)+isnull( item15,0) as jam FROM  dbo.hoghogh_ahkam LEFT OUTER JOIN   dbo.ashkhas ON dbo.hoghogh_ahkam.id_ashkhas = dbo.ashkhas.id  WHERE dbo.hoghogh_ahkam.bayegani = '" & sal_mali & "'")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 0)

        End Try
    End Sub
    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            ' Copies the focused row's person and start date into the input controls that
            ' afzodan_Click reads. Errors, for example when no row is focused, are ignored.
            combo_ashkhas.Text = grid.GetCellValue(view.FocusedRowHandle, "name").ToString
            tarikh_persianDatePicker.text = grid.GetCellValue(view.FocusedRowHandle, "tarikh_shoroe").ToString
        Catch ex As Exception

        End Try
    End Sub
End Class
