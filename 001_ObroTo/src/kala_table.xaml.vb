Imports sharik_sql
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Printing
Imports System.Windows
Imports System.Windows.Media.Effects

Public Class kala_table
    Private Const VK_TAB As Byte = &H9
    Private Const KEYEVENTF_KEYUP As Byte = &H2

    Dim _eslah, _Changing As Boolean
    Dim old_value, new_value, col_chang_name As String
    Dim row_chang As Integer
    Dim _id As String
    Private ReadOnly new_record As Boolean
    Dim _dasteh_kala_name, _groh_kala_name, _weight_name As String

    Public Sub New()
        InitializeComponent()
        Me.Uid = "تعریف کالا"
    End Sub
    Dim start As Boolean = True
    Dim not_afzodan_tab As Boolean
    Private Sub grid_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles grid.Loaded
        If vahed_andazeh_giri_dovom = False Then
            fild_vahed_meghdari_farei.Visible = False
        End If
      
        combokala.text_only = True
        Me.lookup_group.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_tafzil_group")
        Me.combo_1.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_dasteh_kala")

        Me.ComboBoxEdit_groh.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_tafzil_group")
        Me.ComboBoxEdit_dasteh.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_dasteh_kala")
        update_combo_vahed()

        Me.combo_2.ItemsSource = ComboBoxEdit_vahed.ItemsSource

        Me.combo_3.ItemsSource = takdata_execute_table.databasetable("SELECT case when isnull(tedad_kol,0)=0 or isnull(name_kol,'')='' then name else name +' / '+ name_kol + ' ' + dbo.format_number(tedad_kol) +' '+  name end as name_v2,  id as id_v2 FROM  vahed_meghdari union all select 'ندارد',null ")

        ComboBoxEdit_vahed.Text = "عدد"


        date_update()

        grid.Focus()
        combokala.Focus()
    End Sub

    Private Sub update_combo_vahed()
        Me.ComboBoxEdit_vahed.ItemsSource = takdata_execute_table.databasetable("SELECT case when isnull(tedad_kol,0)=0 or isnull(name_kol,'')='' then name else name +' / '+ name_kol + ' ' + dbo.format_number(tedad_kol) +' '+  name end as [نام],  id as [کد] FROM  vahed_meghdari")
    End Sub

    Private Function sql_text(ByVal matn As String) As String
        Return Replace(matn, "'", "''")
    End Function

    Private Sub view_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles view.MouseDown
        If start = True Then
            Try
                _groh_kala_name = Me.grid.CurrentItem("groh_kala_name").ToString
                _dasteh_kala_name = Me.grid.CurrentItem("dasteh_kala_name").ToString
                _weight_name = Me.grid.CurrentItem("weight_name").ToString
            Catch ex As Exception
               
            End Try
            start = False
        End If
    End Sub

    Private Sub ImageEdit_PreviewMouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        Dim focus_row = view.FocusedRowHandle
        Dim _open As String = Open_Files_pic_People()
        grid.SetCellValue(focus_row, "image_kod", _open)
        grid.RefreshRow(row_chang)
    End Sub


    Private Sub stack_vrod_etelaat_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles stack_vrod_etelaat.PreviewKeyDown

        If not_afzodan_tab = True Then
            Exit Sub
        End If

        If e.Key = System.Windows.Input.Key.Return And new_record = False Then ''' enter st

            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, KEYEVENTF_KEYUP, 0)

        End If

    End Sub


    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = System.Windows.Input.Key.Return And new_record = False Then ''' enter st
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, KEYEVENTF_KEYUP, 0)

        End If

        If e.Key = System.Windows.Input.Key.Delete Then ' delet
            If DirectCast(view, DevExpress.Xpf.Grid.TableView).AllowEditing Then Exit Sub
            Call _delete()
        End If


    End Sub


    Private Sub afzodan_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.Click
        If dasrasi_user.dasrasi_sabt_save(Uid, tarikh_roz) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        If ComboBoxEdit_groh.SelectedItemValue Is Nothing OrElse ComboBoxEdit_dasteh.SelectedItemValue Is Nothing Then
            payam_msgbox("گروه یا دسته انتخاب نشده است")
            Exit Sub
        End If
        If titl_no = True Then
            If DirectCast(ComboBoxEdit_groh.SelectedItemValue, DataRowView)("id").ToString = "999" Then
                payam_msgbox(" برای اضافه کردن عنوان های خدماتی  با کد 999  بایستی سمت راست بالای صفحه را با موس کلیک کنید و وارد صفحه عنوان خدمات بشوید ")
                Exit Sub
            End If
        Else
            If DirectCast(ComboBoxEdit_groh.SelectedItemValue, DataRowView)("id").ToString < "999" Then
                payam_msgbox(" برای اضافه کردن اطلاعات کالا بایستی سمت راست بالای صفحه را با موس کلیک کنید و وارد صفحه کالا بشوید")
                Exit Sub
            End If
        End If

        Dim t As String = combokala.Text
        Dim t2 As String = tabtid_arabi_to_farsi(t)
        t2 = Left(t2, 60)

        If t2 = "" Then
            payam_msgbox("نام خالی است")
            Exit Sub
        End If

        If tak_Data("select isnull(id,0) from kala  where name=N'" & sql_text(t2) & "'") > "" Then
            payam_msgbox("نام تکراری است")
            Exit Sub
        End If

        If tak_Data("select sum(1) from dbo.kala_search()  where barcode>'0' and barcode='" & sql_text(textbox_barcode.Text) & "'") > "0" Then
            Me.textbox_barcode.Text = "0"
            payam_msgbox("بارکد تکراری")
            Exit Sub
        End If


        Dim sql = "insert into kala ( groh_kala_id,dasteh_kala_id,kala_id,vahed_meghdari,name,ril)  VALUES ('" & DirectCast(ComboBoxEdit_groh.SelectedItemValue, DataRowView)("id") & "','" & DirectCast(ComboBoxEdit_dasteh.SelectedItemValue, DataRowView)("کد") & "',(select isnull((select max(convert(int,kala_id))+1 from kala where kala_id<999999000 " & " and  groh_kala_id ='" & DirectCast(ComboBoxEdit_groh.SelectedItemValue, DataRowView)("id") & "' and  dasteh_kala_id ='" & DirectCast(ComboBoxEdit_dasteh.SelectedItemValue, DataRowView)("کد") & "' ),1)) ,'" & DirectCast(ComboBoxEdit_vahed.SelectedItemValue, DataRowView)("کد") & "',N'" & sql_text(t2) & "','" & sql_text(Convert.ToString(fi.EditValue)) & "')"
        sqlExecute(sql)

        public_name_kala = t2
        sql = "update kala  set full_kod= (CONVERT([nvarchar](16),(format(CONVERT([int],[groh_kala_id]),'000')+format(CONVERT([int],[dasteh_kala_id]),'000'))+format(CONVERT([int],[kala_id]),'0000000000'))) where  isnull(full_kod,'')=''"
        sqlExecute(sql)

        sqlExecute("update top(1) kala  set barcode='" & sql_text(Right(Me.textbox_barcode.Text, 16)) & "' where name=N'" & sql_text(t2) & "' ")
        Me.textbox_barcode.Text = ""

        If titl_no = True Then
            grid.ItemsSource = takdata_execute_table.databasetable("select * from view_kala_2 where groh_kala_id<'999'")
        Else
            grid.ItemsSource = takdata_execute_table.databasetable("select * from view_kala_2  where groh_kala_id='999'")
        End If

        combokala.Focus()

    End Sub

    Private Sub Button_Click_delete(sender As Object, e As System.Windows.RoutedEventArgs)
        Call _delete()
    End Sub

    Private Sub checkBox1_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles checkBox1.Click
        If dasrasi_user.dasrasi_sabt_eslah(Uid, tarikh_roz, id_user) = False Then
            msgbox1("امکان اصلاح برای شما تعریف نشده", "", 1)
            Me.checkBox1.IsChecked = False
            Exit Sub
        End If

        Me.view.AllowEditing = Me.checkBox1.IsChecked
        _eslah = Me.checkBox1.IsChecked
        If Me.checkBox1.IsChecked = True Then
            DirectCast(view, DevExpress.Xpf.Grid.TableView).NavigationStyle = GridViewNavigationStyle.Cell
        End If
        If Me.checkBox1.IsChecked = False Then
            DirectCast(view, DevExpress.Xpf.Grid.TableView).NavigationStyle = GridViewNavigationStyle.Row
        End If

    End Sub


    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If _Changing = True Then
            _Changing = False
            Exit Sub
        End If
        If e.RowHandle < 0 Then Exit Sub
        _id = e.Row("id").ToString

        Try
            old_value = Convert.ToString(e.OldValue)
            new_value = Convert.ToString(e.Value)
            col_chang_name = e.Column.FieldName
            row_chang = e.RowHandle
            save_chang()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub
    Private Sub save_chang()
        If col_chang_name = "vahed_farei" Then
            Dim full_kod As String = sql_text(Convert.ToString(grid.CurrentItem("full_kod")))
            If new_value = "" Then
                sqlExecute("delete kala_sayer where full_kod='" & full_kod & "'")
            ElseIf tak_Data(" select isnull(( select full_kod from kala_sayer where full_kod='" & full_kod & "'),'not')") = "not" Then
                sqlExecute("insert kala_sayer select '" & full_kod & "', '" & sql_text(new_value) & "'")
            Else
                sqlExecute("update kala_sayer set vahed_meghdari= '" & sql_text(new_value) & "' where full_kod='" & full_kod & "'")
            End If
        ElseIf col_chang_name = "groh_kala_name" Then
            payam_msgbox("تغییر در گروه امکان پذیر نمی باشد . درصورت نیاز به تغییر , از قسمت تغییر در گروه یا دسته استفاده نمائید")
        ElseIf col_chang_name = "dasteh_kala_name" Then
            payam_msgbox("تغییر در دسته امکان پذیر نمی باشد . درصورت نیاز به تغییر , از قسمت تغییر در گروه یا دسته استفاده نمائید")
        Else
            If col_chang_name = "barcode" Then
                If new_value = "" Then
                    new_value = "0"
                End If
                If tak_Data("select sum(1) from dbo.kala_search()  where  '" & sql_text(new_value) & "'>'0' and ( barcode = N'" & sql_text(new_value) & "'   or  full_kod = N'" & sql_text(new_value) & "' ) ") > "0" Then
                    payam_msgbox("بارکد تکراری")
                    _Changing = True
                    grid.SetCellValue(row_chang, col_chang_name, "")
                    grid.RefreshRow(row_chang)
                    Exit Sub
                End If
            End If
            If col_chang_name = "id" Then _id = old_value

            Dim sql = "update kala set " & col_chang_name & "=N'" & sql_text(new_value) & "' where id = '" & sql_text(_id) & "'"
            Try
                sqlExecute(sql)
                sql = "update kala  set full_kod= (CONVERT([nvarchar](16),(format(CONVERT([int],[groh_kala_id]),'000')+format(CONVERT([int],[dasteh_kala_id]),'000'))+format(CONVERT([int],[kala_id]),'0000000000'))) where id = '" & sql_text(If(col_chang_name = "id", new_value, _id)) & "'"
                sqlExecute(sql)
            Catch ex As Exception
                payam_msgbox(ex.Message)
                If col_chang_name = "groh_kala_id" Then col_chang_name = "groh_kala_name"
                If col_chang_name = "dasteh_kala_id" Then col_chang_name = "dasteh_kala_name"
                _Changing = True
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
            End Try
            grid.RefreshRow(row_chang)
        End If
    End Sub

    Private Sub view_InitNewRow(sender As Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow

    End Sub
    Private Sub view_RowUpdated(sender As Object, e As DevExpress.Xpf.Grid.RowEventArgs) Handles view.RowUpdated

    End Sub

    Private Sub _delete()
        If dasrasi_user.dasrasi_sabt_delete(Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") <> MessageBoxResult.Yes Then Exit Sub
        Try
            Dim sql As String = "delete  kala  where id = '" & sql_text(grid.CurrentItem("id").ToString) & "'"
            sqlExecute(sql)
            Dim jj = view.FocusedRowHandle

            date_update()
            grid.SelectedItem = Nothing
            view.MoveFocusedRow(Math.Max(jj - 1, 0))
            grid.SelectItem(view.FocusedRowHandle)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام21 سیستم", 0)
        End Try

    End Sub


    Private Sub image_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Me.Uid, "")
    End Sub

    Private Sub afzodan_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.GotFocus
        not_afzodan_tab = True
    End Sub

    Private Sub afzodan_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles afzodan.LostFocus
        not_afzodan_tab = False
    End Sub

    Private Sub image_print_barcode_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_print_barcode.MouseDown
        Dim f As New print_barcode_data("", 0, 1)
    End Sub

    Private Sub image_vahed_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_vahed.MouseDown
        If noe_hesabdari = 0 Then
            Dim form As New form_vahed_kala
            Dim ww As New Win_Nemoneh
            AddHandler ww.Closed, AddressOf ww_close
            ww.Width = form.Width
            ww.Height = form.Height
            ww.user_control = form

        End If
        If noe_hesabdari <> 0 Then
            Dim form As New form_vahed_kala_jadid
            Dim ww As New Win_Nemoneh
            AddHandler ww.Closed, AddressOf ww_close
            ww.Width = form.Width
            ww.Height = form.Height
            ww.user_control = form
        End If
    End Sub
    
    Private Sub ww_close()
        update_combo_vahed()
        Me.combo_2.ItemsSource = ComboBoxEdit_vahed.ItemsSource
        Me.combo_3.ItemsSource = takdata_execute_table.databasetable("SELECT case when isnull(tedad_kol,0)=0 or isnull(name_kol,'')='' then name else name +' / '+ name_kol + ' ' + dbo.format_number(tedad_kol) +' '+  name end as name_v2,  id as id_v2 FROM  vahed_meghdari union all select 'ندارد',null ")
    End Sub
    
    Private Sub image_refresh_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        update_combo_vahed()
        date_update()
    End Sub

    Private Sub button_jagozin_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_jagozin.Click
        If msgbox_hazf("آيا مايليد کلیه کالائی که حروف  " & Me.textbox_find.Text & "  با حروف  " & Me.textbox_replce.Text & " جایگزین شود ؟", 4, "تغییر در کلیه نام کالا ها") = MessageBoxResult.Yes Then
            sqlExecute("update kala set name=REPLACE (name,N'" & sql_text(Me.textbox_find.Text) & "',N'" & sql_text(Me.textbox_replce.Text) & "')")
            date_update()
            msgbox1("کلیه کالائی که حروف  " & Me.textbox_find.Text & "  با حروف  " & Me.textbox_replce.Text & " جایگزین شد", "", 0)
        End If
        find_replac.Visibility = Windows.Visibility.Collapsed
    End Sub

    Private Sub image_jaygozin_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_jaygozin.MouseDown
        find_replac.Visibility = Windows.Visibility.Visible
    End Sub
    Dim titl_no As Boolean = True

    Private Sub titl_menu_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles titl_menu.PreviewMouseDown
        titl_no = Not titl_no
        date_update()
    End Sub

    Private Sub checkBox_kala_asli_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles checkBox_kala_asli.Click
        date_update()
    End Sub
    Private Sub date_update()
        If Me.checkBox_kala_asli.IsChecked = False Then
            If titl_no = True Then
                Me.grid.ItemsSource = takdata_execute_table.databasetable("select * from view_kala_2 where  groh_kala_id<'999'").DefaultView
                Me.titl_menu.Text = "اطلاعات کالا"
                combokala.Text = ""
            Else
                Me.grid.ItemsSource = takdata_execute_table.databasetable("select * from view_kala_2 where groh_kala_id='999'").DefaultView
                Me.titl_menu.Text = "عنوان خدمات"
                combokala.Text = ""
            End If
        Else
            If titl_no = True Then
                Me.grid.ItemsSource = takdata_execute_table.databasetable("select * from view_kala_2 where groh_kala_id<'999'").DefaultView
                Me.titl_menu.Text = "اطلاعات کالا"
                combokala.Text = ""
            Else
                Me.grid.ItemsSource = takdata_execute_table.databasetable("select * from view_kala_2 where groh_kala_id='999'").DefaultView
                Me.titl_menu.Text = "عنوان خدمات"
                combokala.Text = ""
            End If
        End If
    End Sub

    Private Sub button_taghir_groh_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_taghir_groh.Click
        Dim x As New taghir_groh_dasteh_kala(1)
        update_combo_vahed()
        date_update()
       
    End Sub

    Private Sub image_insert_excel_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_insert_excel.MouseDown
        If titl_no = False Then
            payam_msgbox("فقط در قسمت کالا ها  این گزینه فعال است")
            Exit Sub
        End If
        If dasrasi_user.dasrasi_sabt_eslah(Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Me.checkBox1.IsChecked = False
            Exit Sub
        End If
        payam_msgbox("مشخصات فایل اکسل : به غیر از نام کالا ، تکمیل مابقی ستون ها اختیاری است   " & vbCrLf & _
            " سایر ستون ها به صورت عددی و مطابق با  کدینک سیستم بایستی تکمیل شود " & vbCrLf & _
            " Sheet Name=kala  " & vbCrLf & _
            " FILDS Name = name,kod,groh,dasteh,vahed,ril ")
        If msgbox_hazf("آيا مايليد علاوه بر از کالاهای موجود  ، اسامی کالاهای وارد شده در فایل اکسل  به لیست کالا ها اضافه شود ؟   ", 4, "انتقال اسامی کالا از اکسل") = MessageBoxResult.Yes Then
            Try
                Dim book As String = Open_Files_excel()
                If book > "" Then
                    Try
                        Dim sqll As String = file_dll_read("insert_kala_from_excel")
                        sqll = Replace(sqll, "C:\temp\kala.xlsx", book)
                        ejraie_sql_in_mdb_file(sqll)
                        grid.ItemsSource = takdata_execute_table.databasetable("select * from view_kala_2 where groh_kala_id<'999'").DefaultView
                        payam_msgbox("اطلاعات از فایل اکسل منتقل شد  ")
                    Catch ex As Exception
                        payam_msgbox("انتقال اطلاعات با مشکل دچار شد  " & ex.Message)
                    End Try
                End If
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub

    
    Private Sub image_tabdil_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_tabdil.MouseDown
        Dim ww As New tabdili
        date_update()
    End Sub

   
End Class
