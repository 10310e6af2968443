Imports DevExpress.XtraPrinting
Imports System.Data
Imports System.Windows.Input
Imports DevExpress.Xpf.Printing


''' <summary>
''' Maintains account headings (hesab_kol) shown in a DevExpress grid fed from View_koding_groh_kol.
''' A new code is built from the selected group code plus a two-digit part, cells are edited in
''' place through UPDATE statements, rows are deleted only when no automatic voucher uses them, and
''' a whole coding can be imported from Excel. The CellValueChanged handler stores the edited row,
''' column and old and new values in shared fields, and save_chang reads them. _Changing lets a
''' programmatic revert skip the change event it raises. Permission checks through dasrasi_user gate
''' saving, deleting and importing, and the grid is reloaded after each successful change.
''' </summary>
Public Class kol_form
  ''' <summary>
  ''' Virtual-key code passed to keybd_event to synthesize a Tab press and release.
  ''' </summary>
  Private Const VK_TAB As Byte = &H9
  Dim _eslah As Boolean
  Dim _Changing As Boolean
  ''' <summary>
  ''' Filled by view_CellValueChanged just before save_chang runs, so save_chang can revert or write
  ''' the edit.
  ''' </summary>
  Dim old_value As String, new_value As String
  Dim col_chang_name As String
  Dim row_chang As Integer
  ''' <summary>
  ''' save_insert resets this to False; while it is True, Enter in the entry fields does not move
  ''' focus.
  ''' </summary>
  Dim new_record As Boolean

  Sub New()
    MyBase.New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Uid = "سرفصل های حساب ها"
    ' The UNION builds a fixed lookup with ids 0, 1 and 2; both combos share the same view, so
    ' they offer the same choices.
    Dim strsql_combo As String = " select * from (select 1 as id ,'بدهکار' as name   union  select 2 as id ,'بستانکار' as name union select 0 as id ,'بدهکار-بستانکار' as name ) as noe"
    combo_1.ItemsSource = databasetable(strsql_combo).DefaultView
    combo_2.ItemsSource = combo_1.ItemsSource

    ' The selected group value is used as the two-character prefix of account ids (see LEFT(id,2)
    ' below).
    combo_groh.ItemsSource = (databasetable(" select * from dbo.hesab_groh")).DefaultView
  End Sub

  Private Sub grid_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles grid.KeyUp

    If e.Key = Key.Delete Then

      _delete()
      Exit Sub
    End If
  End Sub
 
  Private Sub grid_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles grid.Loaded
    grid.ItemsSource = databasetable("select * from dbo.View_koding_groh_kol")
  End Sub

  Private Sub sql_data1()
    Try
      grid.ItemsSource = databasetable("select * from dbo.View_koding_groh_kol")

    Catch ex As Exception
      payam_msgbox(ex.Message)
    End Try

  End Sub


  ''' <summary>
  ''' Enter sends a Tab key-down (flag 0) and key-up (flag 2), so focus moves to the next field as
  ''' Tab would.
  ''' </summary>
  Private Sub combo_kol_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles combo_groh.KeyDown, kod_kol.KeyDown, name_moein.KeyDown

    If e.Key = Key.Enter And Not new_record Then
      keybd_event(VK_TAB, 0, 0, 0)
      keybd_event(VK_TAB, 0, 2, 0)
    End If
  End Sub

  Private Sub combo_1_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles combo_1.KeyDown

    If e.Key = Key.Enter Then button_afzodan.Focus()
  End Sub
 
  Private Sub Button_Click_afzodan(sender As System.Object, e As System.Windows.RoutedEventArgs)
    save_insert()
    combo_groh.Focus()
  End Sub

  Private Sub Button_Click_delete(sender As System.Object, e As System.Windows.RoutedEventArgs)
    _delete()
  End Sub

  Private Sub checkBox1_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles checkBox1.Click

    ' Cell navigation lets the user edit single cells once editing is switched on.
    view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
    view.AllowEditing = checkBox1.IsChecked.Value
    _eslah = checkBox1.IsChecked.Value

  End Sub


  Private Sub kod_kol_GotFocus(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles kod_kol.GotFocus

    If Me.combo_groh.SelectedValue Is Nothing Then Exit Sub
    ' Proposes the next code: the highest last-two-characters value under the group, plus 1. With
    ' ids 1201 and 1207 the result is 8. With no ids, isnull gives 100+1 = 101.
    Me.kod_kol.Text = tak_Data("SELECT    isnull(MAX(RIGHT(id, 2)),100)+1 AS kod  FROM dbo.hesab_kol WHERE (LEFT(id, 2) = '" & Me.combo_groh.SelectedValue.ToString & "')")

  End Sub

  Private Sub view_CellValueChanged(sender As System.Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
    ' A revert through SetCellValue raises this event again; the flag swallows that one event and
    ' clears itself.
    If _Changing = True Then
      _Changing = False
      Exit Sub
    End If

    ' Negative handles are not data rows, so they are ignored.
    If e.RowHandle < 0 Then Exit Sub
    Try
      Try
        row_chang = e.RowHandle
        new_value = Convert.ToString(e.Value)
        old_value = Convert.ToString(e.OldValue)
      Catch ex As Exception
        new_value = ""
      End Try

      col_chang_name = e.Column.FieldName


      save_chang()
    Catch ex As Exception

    End Try
  End Sub
  Private Sub save_chang()

    Dim id_moein As Object, strsql As String
    If dasrasi_user.dasrasi_sabt_save(Uid, tarikh_roz) = False Then
      payam_msgbox("این امکان  برای شما تعریف نشده")
      bargasht_cell(grid, row_chang, col_chang_name, old_value)
      Exit Sub
    End If

    ' The row's id before the change; every UPDATE below uses it unquoted in its WHERE clause.
    id_moein = grid.GetCellValue(row_chang, "id")

    ' Changing kod_kol rewrites the full id and cascades the new prefix to child tables.
    If col_chang_name = "kod_kol" Then
      ' Any existing row with the combined id makes the sum at least 1, so the edit is rejected
      ' and reverted.
      If tak_Data("select sum(1)  FROM hesab_kol  where id='" & sql_text(grid.GetCellValue(row_chang, "kod_groh") & new_value) & "'").ToString > "0" Then
        payam_msgbox("مشابه کد وجود دارد . امکان تغییر ندارد ")
        _Changing = True
        grid.SetCellValue(row_chang, col_chang_name, old_value)
        Exit Sub
      End If
      ' Exactly two characters are allowed: "5" is rejected and "05" is accepted.
      If Len(new_value) < 2 Or Len(new_value) > 2 Then
        _Changing = True
        payam_msgbox("فرمت عدد 2 رقمی است")
        grid.SetCellValue(row_chang, col_chang_name, old_value)
        Exit Sub
      End If
      ' The edit is redirected to the id column. With kod_groh '12' and new value '05', the new id
      ' is '1205'.
      col_chang_name = "id"
      new_value = grid.GetCellValue(row_chang, "kod_groh") & new_value

      strsql = "update hesab_kol set " & col_chang_name & "='" & sql_text(new_value) & "' where id = " & id_moein
      Try
        tak_Data(strsql)
      Catch ex As Exception
        payam_msgbox(ex.Message)
        _Changing = True
        grid.SetCellValue(row_chang, "kod_kol", old_value)
        Exit Sub
      End Try

      ' Child ids keep their last three characters under the new prefix, so 1201003 becomes
      ' 1205003. A failure here or below only shows a message and does not undo the earlier
      ' update.
      strsql = "update hesab_moi set id='" & sql_text(new_value) & "'+right(id,3) where left(id,4) = " & id_moein
      Try
        tak_Data(strsql)
      Catch ex As Exception
        payam_msgbox(ex.Message)
      End Try
      ' The same prefix rewrite is applied to moi_id in the automatic voucher table.
      strsql = "update hesab_asnad_auto set moi_id='" & sql_text(new_value) & "'+right(moi_id,3) where left(moi_id,4) = " & id_moein
      Try
        tak_Data(strsql)
      Catch ex As Exception
        payam_msgbox(ex.Message)
      End Try
      ' Keeps the grid's id in step, so later edits on this row target the new id.
      grid.SetCellValue(row_chang, "id", new_value)
    Else
      If new_value = id_moein Then Exit Sub

      strsql = "update hesab_kol set " & col_chang_name & "='" & sql_text(new_value) & "' where id = " & id_moein

      Try
        tak_Data(strsql)
      Catch ex As Exception
        payam_msgbox(ex.Message)
        bargasht_cell(grid, row_chang, col_chang_name, old_value)
      End Try

      grid.RefreshRow(row_chang)
    End If
  End Sub

  ''' <summary>
  ''' Doubles single quotes so the value stays one SQL string literal; Nothing becomes "".
  ''' </summary>
  Private Shared Function sql_text(value As String) As String
    If value Is Nothing Then Return ""
    Return value.Replace("'", "''")
  End Function
  Public Function save_insert() As Boolean
    new_record = False
    Dim kod_full As String
    ' With no group selected or a non-integer code, it returns False without a message.
    If combo_groh.SelectedValue Is Nothing OrElse Not Integer.TryParse(Convert.ToString(Me.kod_kol.EditValue), New Integer) Then Return False
    ' The code is padded to two digits: group "12" with code 8 gives "1208".
    kod_full = combo_groh.SelectedValue.ToString & Format(Convert.ToInt32(Me.kod_kol.EditValue), "00")

    Dim name As String
    name = name_moein.Text.ToString

    Dim noe_hesab As String
    noe_hesab = CInt(combo_1.EditValue).ToString
    ' The grid is reloaded and grouping, filtering and sorting are cleared, so scanning visible
    ' rows can find the new id.
    If StoredProcedures.hesab_kol__insert(kod_full, name, noe_hesab) = True Then
      grid.ItemsSource = databasetable("select * from dbo.View_koding_groh_kol")
      grid.ClearGrouping()
      grid.ClearMRUFilter()
      grid.ClearSorting()
      Dim i As Integer
      ' Focus moves row by row until the id matches. If there is no match, i ends at
      ' VisibleRowCount and nothing is selected.
      For i = 0 To grid.VisibleRowCount - 1
        view.MoveFocusedRow(i)
        If CType(grid.CurrentItem, DataRowView)("id").ToString = kod_full Then Exit For
      Next
      If i < grid.VisibleRowCount Then grid.SelectItem(i)
    Else
      payam_msgbox("کد حساب تکراری است")

    End If

    ' True is returned whether or not the procedure reported success; only invalid input returns
    ' False.
    Return True
  End Function


  Private Sub _delete()
    If dasrasi_user.dasrasi_sabt_delete(Uid, tarikh_roz, id_user) = False Then
      payam_msgbox("این امکان برای شما تعریف نشده")
      Exit Sub
    End If
    If msgbox_hazf("آيا مايليد این  رکورد حذف شود", vbYesNo, "حذف رکورد") = vbYes Then
      Try
        ' Deletion is refused when any automatic voucher's moi_id starts with this account's id.
        If tak_Data("select sum(1)  FROM hesab_asnad_auto  where left(moi_id,4)='" & CType(grid.CurrentItem, DataRowView)("id").ToString & "'").ToString > "0" Then
          payam_msgbox("با این کد سند صادر شده است . امکان حذف ندارد ")
          Exit Sub
        End If

        Dim strsql As String
        strsql = "delete  hesab_kol  where id = " & CType(grid.CurrentItem, DataRowView)("id").ToString
        sqlExecute(strsql)
        Dim row_focus As Integer
        ' The old focus handle is kept, and after reloading focus moves to the previous row, or
        ' row 0 at the top. Deleting at handle 5 focuses 4.
        row_focus = view.FocusedRowHandle
        grid.ItemsSource = databasetable("select * from dbo.View_koding_groh_kol")

        grid.SelectedItem = Nothing
        view.MoveFocusedRow(Math.Max(row_focus - 1, 0))
        grid.SelectItem(view.FocusedRowHandle)
      Catch ex As Exception
        payam_msgbox(ex.Message)
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Manual refresh that reloads the source and redraws the grid.
  ''' </summary>
  Private Sub Label_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
    sql_data1()
    grid.RefreshData()
  End Sub

  Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown

    printgrid(grid, Uid, "")
  End Sub

  Private Sub image_insert_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_insert_excel.MouseDown

    ' Importing needs edit permission; on denial the edit checkbox is also unchecked.
    If dasrasi_user.dasrasi_sabt_eslah(Uid, tarikh_roz, id_user) = False Then
      payam_msgbox("این امکان برای شما تعریف نشده")
      checkBox1.IsChecked = False
      Exit Sub
    End If

    ' The import is only allowed while the automatic voucher table has no rows.
    If tak_Data("select  count(id)   FROM hesab_asnad_auto ").ToString > "0" Then
      payam_msgbox("اسناد حسابداری وجود دارد . این گزینه  فقط مربوط ابتدای شروع کار با سیستم است")
      Exit Sub
    End If

    payam_msgbox("مشخصات فایل اکسل : کد و نام حساب را در 3 شیت جداگانه به نام گروه-کل-معین    " & vbCrLf & " Name sheete = groh-kol-moein " & vbCrLf & " FILDS Name = kod,name " & vbCrLf & " kod groh='10' to '99'  kod kol='1001' to '9999'  kod moein='1001001' to '9999999' ")

    If msgbox_eslah("آيا مايليد کدینگ قبلی حسابها تماما حذف  و کدینگ جدید موجود در فایل اکسل جایگزین شود ؟   ", vbYesNo, "انتقال کد و نام حسابها از اکسل") = vbYes Then
      Try
        '----------------------------------------file
        Dim str_file As String
        str_file = Open_Files_excel()
        '--------------------------------using file
        If str_file > "" Then
          Dim str_sql As String
          Try
            ' A stored SQL script is loaded by name, and its placeholder workbook path is replaced
            ' with the chosen file before it runs.
            str_sql = file_dll_read("insert_coding_from_excel")

            str_sql = Replace(str_sql, "C:\temp\hesab.xlsx", str_file)
            ejraie_sql_in_mdb_file(str_sql)

            grid.ItemsSource = databasetable("select * from dbo.View_koding_groh_kol")
            payam_msgbox("اطلاعات از فایل اکسل منتقل شد. لطفا در قسمت تعیین حساب معین جهت اسناد اتومات ، حساب های  معین جدید را معرفی بفرمائید  ")

          Catch ex As Exception
            payam_msgbox("انتقال اطلاعات با مشکل دچار شد  " & ex.Message)
          End Try

        End If
      Catch ex As Exception
        payam_msgbox(ex.Message)

      End Try

    End If
  End Sub
End Class
