' Maintains the ashkhas table of persons and companies through a DevExpress grid bound to
' View_ashkhas_shahr, with a quick-add panel, in-grid editing, deletion, Excel import and export,
' and a city-code lookup. Database writes are built as SQL strings and run through
' takdata_execute_table, and the grid source is then usually reloaded from the view. An edit goes
' from view_CellValueChanged, through an optional confirmation, into save_chang, and the two share
' the changed row, column, values and id through private fields. The _Changing flag makes the
' event skip a value that the code itself writes back. Permission checks keyed on Me.Uid gate
' adding, editing, deleting and import.
Imports DevExpress.Xpf.Grid
Imports System.Windows.Input
Partial Public Class ashkhas_form

    ''' <summary>
    ''' Name of a person to find and select when the grid loads. When it is non-empty, grid_Loaded
    ''' also switches the grid to the code-checking column set.
    ''' </summary>
    Property eslah_name() As String = ""

    ''' <summary>
    ''' Fixed customer-type lookup filled by sql_data1 and shared by both customer-type combos, so
    ''' they always offer the same id/name rows.
    ''' </summary>
    Dim d_b As New DataTable

    ''' <summary>
    ''' Virtual-key code of Tab, sent through keybd_event so that Enter moves focus to the next
    ''' control.
    ''' </summary>
    Const VK_TAB As Byte = &H9
    Private ReadOnly d_b2 As New DataTable

    Public Sub New()
        InitializeComponent()
        ' Uid must be set before any permission check, because every dasrasi_user call and the
        ' Excel export pass it as the form's key.
        Me.Uid = "اطلاعات اولیه اشخاص و شرکتها"
        sql_data1()
    End Sub

    Private Sub grid_ItemsSourceChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.ItemsSourceChangedEventArgs) Handles grid.ItemsSourceChanged

        Dim rn As Integer = 0

    End Sub

    ''' <summary>
    ''' Relabels two columns when the bors table has rows. It then binds the grid, and if eslah_name
    ''' is set it toggles the code columns on and walks the visible rows until the focused row's
    ''' name matches.
    ''' </summary>
    Private Sub grid_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles grid.Loaded
        Dim i As Integer

        If takdata_execute_table.tak_Data("select count(1) from bors") > "0" Then
            Me.fild10.Header = ("نام گروه")
            Me.fild13.Header = ("درصد قرارداد")

        End If

        view.ShowSearchPanelMode = ShowSearchPanelMode.Always
        TextBox_name_khanevadeh.Focus()


        grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")
        If eslah_name > "" Then
            button_daraei_Click(Nothing, Nothing)
            ' MoveFocusedRow makes CurrentItem follow i, so the name comparison reads row i.
            For i = 0 To (grid.VisibleRowCount - 1)
                view.MoveFocusedRow(i)
                If grid.CurrentItem("name").ToString = eslah_name Then
                    Exit For
                End If
            Next
            grid.SelectItem(i)
        End If


    End Sub


    ''' <summary>
    ''' Loads the grid and builds a five-row id/name lookup from literal SELECTs joined by UNION, so
    ''' that no lookup table is needed. Errors are only shown in a message.
    ''' </summary>
    Private Sub sql_data1()
        Try
            grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")
            Dim query As String

            query = " select * from (select 0 as id ,'مشتری عادی' as name  " & _
           " union  " & _
           "select 1 as id ,'مشتری ویژه' as name union select 2 as id ,'همکار' as name  " & _
           "union  " & _
           "select 3 as id ,'کارکنان' as name union select 4 as id ,'سهامدار' as name ) as noe"

            d_b = takdata_execute_table.databasetable(query)
            combo_1.ItemsSource = d_b
            combo_noe_moshtari.ItemsSource = d_b
        Catch ex As Exception
            module_payamha.msgbox1(ex.Message, "پیام 4 سیستم", 0)
        End Try
    End Sub

    ''' <summary>
    ''' Turns Enter inside the entry panel into a Tab press, except while the add button has focus,
    ''' so that Enter there still activates the button.
    ''' </summary>
    Private Sub stack_vrod_etelaat_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles stack_vrod_etelaat.PreviewKeyDown
        If not_afzodan_tab = True Then
            Exit Sub
        End If
        ' new_record is ReadOnly and never assigned, so it keeps its default False and only the
        ' Enter key decides.
        If (e.Key = Key.Return And (new_record = False)) Then
            ' A key-down event followed by a key-up event (flag 2) forms one complete synthetic
            ' Tab press.
            Call Module_dadeha.keybd_event(VK_TAB, 0, 0, 0)
            Call Module_dadeha.keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' In the grid, Enter also becomes Tab. Delete removes the record only when editing is off, so
    ''' Delete inside an edited cell keeps its normal text meaning.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        If (e.Key = Key.Return And (new_record = False)) Then
            Call Module_dadeha.keybd_event(VK_TAB, 0, 0, 0)
            Call Module_dadeha.keybd_event(VK_TAB, 0, 2, 0)
        End If
        If e.Key = Key.Delete Then
            If view.AllowEditing = True Then
                Exit Sub
            End If
            Call _delete()
        End If
    End Sub
    ''' <summary>
    ''' Adds a person from the quick-entry panel. The type id comes from the selected customer-type
    ''' row, and the name is passed through tabtid_arabi_to_farsi and cut to 30 characters before
    ''' the duplicate check and the insert.
    ''' </summary>
    Private Sub afzodan_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click

        If dasrasi_user.dasrasi_sabt_save(Me.Uid, tarikh_roz) = False Then
            module_payamha.payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        Dim query As String
        Dim rikord_ID As String
        Dim name_kala As String
        Dim noe_ashkhas As String

        noe_ashkhas = combo_noe_moshtari.SelectedItemValue("id").ToString()

        name_kala = tabtid_arabi_to_farsi(TextBox_name_khanevadeh.Text)
        name_kala = Microsoft.VisualBasic.Left(name_kala, 30)
        ' Any existing row with the same name returns a non-empty result, and the add is then
        ' refused.
        If takdata_execute_table.tak_Data("select isnull(id,0) from ashkhas  where name=N" & "'" & Replace(name_kala, "'", "''") & "'") > "" Then
            module_payamha.payam_msgbox("نام تکراری است")
            Exit Sub
        End If

        ' The new id is the largest numeric id above 1000 plus one, or 1001 when there is none.
        ' With ids 1001 to 1005 present, the new row gets 1006. Every text value has its quotes
        ' doubled.
        query = "insert into ashkhas (id,name,noe,mobile_1)  " & _
            "VALUES ((select isnull((select max(convert(int,id))+1 from ashkhas where  id>1000),1001)),N" & "'" & Replace(name_kala, "'", "''") & "','" & _
            Replace(noe_ashkhas, "'", "''") & "','" & _
            Replace(textbox_hamrah.Text, "'", "''") & _
            "')"
        takdata_execute_table.sqlExecute(query)
        ' Publishes the new name through the shared name_hesab_daftar.
        name_hesab_daftar = name_kala
        grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")

        TextBox_name_khanevadeh.Focus()

    End Sub

    Private Sub Button_Click_delete(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        _delete()
    End Sub

    ''' <summary>
    ''' Turns grid editing on or off to match the check box after a permission check, and refuses by
    ''' unchecking the box. Editing uses cell navigation and viewing uses row navigation.
    ''' button_daraei_Click calls this with Nothing arguments.
    ''' </summary>
    Private Sub checkBox1_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles checkBox1.Click

        If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) = False Then
            msgbox1("امکان اصلاح برای شما تعریف نشده", "", 1)
            checkBox1.IsChecked = False
            Exit Sub
        End If
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked

        If checkBox1.IsChecked = True Then
            view.NavigationStyle = GridViewNavigationStyle.Cell
        End If
        If checkBox1.IsChecked = False Then
            view.NavigationStyle = GridViewNavigationStyle.Row
        End If

    End Sub
    ''' <summary>
    ''' Holds the state passed from view_CellValueChanged to save_chang: the changed row handle,
    ''' column, old and new text, and the record id. _Changing suppresses the next change event.
    ''' </summary>
    Private _eslah As Boolean
    Private _Changing As Boolean
    Private old_value As String
    Private new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    Private _id As String
    Private ReadOnly new_record As Boolean
    ''' <summary>
    ''' Ignores non-data rows and ignores the change event that code raises when writing a value
    ''' back. Users with noe_user above 2 must confirm each change; declining restores the old value
    ''' under the _Changing guard.
    ''' </summary>
    Private Sub view_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        ' اگر مقادیر زير تغيير يابد
        If e.RowHandle < 0 Then Exit Sub
        If _Changing Then
            _Changing = False
            Exit Sub
        End If
        ' The id is captured before the update, because save_chang builds its WHERE clause from
        ' _id.
        _id = e.Row("id").ToString
        row_chang = e.RowHandle
        Try
            old_value = Convert.ToString(e.OldValue)
            new_value = e.Value.ToString
            col_chang_name = e.Column.FieldName

            If noe_user > 2 Then
                If msgbox_eslah("آيا مايليد ( " & _
                                old_value & _
                                " )  به  ( " & new_value & _
                                " ) تغییر داده شود ؟", 4, "تغییر اطلاعات") <> vbYes Then
                    _Changing = True
                    grid.SetCellValue(row_chang, col_chang_name, old_value)
                    Exit Sub
                End If
            End If

            save_chang()

        Catch ex As System.Exception
            msgbox1(ex.Message, "", 0)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one changed cell to ashkhas. If the type, national code or economic code changed, it
    ''' re-reads all three from the database and stores the cotrol_daraei result as 1 or 0 in
    ''' kontrol_kod_daraei, both in the table and in the grid row.
    ''' </summary>
    Private Sub save_chang()
        Dim query As String

        If col_chang_name = Nothing Then Exit Sub 'نام ستون برای مقادیری که مقدار اولیه دارند چون مقدار اولیه می سازد ولی آدرس ستون را دریافت نمی کند و نال را بر می گرداند
        ' When the id itself was edited, the row already holds the new id, so the WHERE clause
        ' must use the old one. Changing 1001 to 1500 runs "set id=N'1500' where id=N'1001'".
        If col_chang_name = "id" Then _id = old_value


        query = "update ashkhas set " & col_chang_name & "=" & "N" & "'" & Replace(new_value, "'", "''") & "'" & " where id = " & id_literal(_id)
        Try
            takdata_execute_table.sqlExecute(query)
        Catch ex As System.Exception
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            ' On failure the cell is rolled back to the old value. The guard flag stops that
            ' rollback from being saved as a new edit.
            _Changing = True
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try

        grid.RefreshRow(row_chang)


        'در صورت تغییر کد ملی  یا کد اقتصادی بررسی  صحت ان
        If col_chang_name = "noe_ashkhas" Or col_chang_name = "sh_sabt_meli" Or col_chang_name = "sh_eghtesadi" Then
            Dim noe As Integer
            Dim kod_melli As String
            Dim kod_eghtesadi As String

            Dim res As String
            noe = CInt(StoredProcedures.num(takdata_execute_table.tak_Data("select top(1) noe_ashkhas from  ashkhas  where id = " & id_literal(_id))))
            ' Stored types are shifted by one before the check, so a stored 0 becomes 1 and 2
            ' becomes 3. Negative values pass unchanged.
            If noe >= 0 Then noe = noe + 1
            kod_melli = takdata_execute_table.tak_Data("select top(1)  sh_sabt_meli from  ashkhas where id = " & id_literal(_id))
            kod_eghtesadi = takdata_execute_table.tak_Data("select top(1) sh_eghtesadi from  ashkhas  where id = " & id_literal(_id))


            res = cotrol_daraei(noe, kod_melli, kod_eghtesadi)
            If res = "True" Then
                query = "update ashkhas set kontrol_kod_daraei=1 where id = " & id_literal(_id)
                takdata_execute_table.sqlExecute(query)
                _Changing = True
                grid.SetCellValue(row_chang, "kontrol_kod_daraei", 1)
            Else
                query = "update ashkhas set kontrol_kod_daraei=0 where id = " & id_literal(_id)
                takdata_execute_table.sqlExecute(query)
                _Changing = True
                grid.SetCellValue(row_chang, "kontrol_kod_daraei", 0)
            End If


        End If

    End Sub
    ''' <summary>
    ''' Quotes a value as a Unicode SQL string literal with single quotes doubled, so O'Neil becomes
    ''' N'O''Neil'.
    ''' </summary>
    Private Shared Function id_literal(ByVal value As String) As String
        Return "N'" & Replace(value, "'", "''") & "'"
    End Function

    ''' <summary>
    ''' Deletes the focused person after a permission check and a confirmation. It refuses while
    ''' acc_user has a login equal to that person's id. Afterwards it reloads and focuses the row
    ''' above; deleting row 3 focuses row 2, and row 0 stays at 0.
    ''' </summary>
    Private Sub _delete()
        Dim query As String
        If dasrasi_user.dasrasi_sabt_delete(Me.Uid, tarikh_roz, id_user) = False Then
            module_payamha.payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If

        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = vbYes Then
            Try
                Dim tdad_eslah_naghsh_ashkhas As Integer
                ' isnull(sum(1),0) gives the number of matching logins, or 0 when there are none.
                tdad_eslah_naghsh_ashkhas = CInt(takdata_execute_table.tak_Data("SELECT  isnull(sum(1),0)  from  acc_user   where user_login ='" & Replace(grid.CurrentItem("id").ToString, "'", "''") & "'"))
                If tdad_eslah_naghsh_ashkhas > 0 Then
                    msgbox1("این شخص جزء کاربران سیستم می باشد . جهت حذف ابتدا در قسمت سایر خدمات - تعریف کاربران - دسترسی ایشان را حذف کنید . سپس اقدام به حذف نمائید", "", 0)
                    Exit Sub
                End If

                query = "delete  ashkhas  where id = " & id_literal(grid.CurrentItem("id").ToString)
                takdata_execute_table.sqlExecute(query)
                Dim indexnum As Integer
                indexnum = view.FocusedRowHandle
                grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")
                grid.SelectedItem = Nothing
                view.MoveFocusedRow(Math.Max(indexnum - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)
            Catch ex As System.Exception
                msgbox1(ex.Message, "پیام6 سیستم", 0)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid and both customer-type combos.
    ''' </summary>
    Private Sub Label_MouseDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

        sql_data1()
        grid.RefreshData()
    End Sub

    ''' <summary>
    ''' Puts the value returned by Open_Files_pic_ashkhas into image_kod of the focused row. The
    ''' grid change then goes through the normal cell-change save.
    ''' </summary>
    Private Sub ImageEdit_PreviewMouseDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Dim rn As Integer
        rn = view.FocusedRowHandle
        grid.SetCellValue(rn, "image_kod", Open_Files_pic_ashkhas())

        grid.RefreshRow(row_chang)
    End Sub
    'ذخیره اکسل
    Private Sub image_excel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        model_print_grid.printgrid(grid, Me.Uid, "")

    End Sub

    ''' <summary>
    ''' True while the add button has focus, which stops the panel's Enter-to-Tab conversion.
    ''' </summary>
    Private not_afzodan_tab As Boolean
    ''' <summary>
    ''' True while the code-checking column set is shown. button_daraei_Click flips it and
    ''' image_refresh_MouseDown reads it.
    ''' </summary>
    Private sabt_daraei As Boolean
    Private Sub afzodan_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.GotFocus
        not_afzodan_tab = True
    End Sub

    Private Sub afzodan_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.LostFocus
        not_afzodan_tab = False
    End Sub

    ''' <summary>
    ''' Selects the whole name on focus, so typing replaces the previous entry.
    ''' </summary>
    Private Sub TextBox_name_khanevadeh_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles TextBox_name_khanevadeh.GotFocus
        TextBox_name_khanevadeh.SelectionStart = 0
        TextBox_name_khanevadeh.SelectionLength = TextBox_name_khanevadeh.Text.Length
    End Sub


    ''' <summary>
    ''' Switches between two column groups: fild1 to fild6 show in code mode and fild10 to fild13
    ''' show otherwise. It clears the search, syncs editing to the new mode through checkBox1_Click,
    ''' and ignores any error.
    ''' </summary>
    Private Sub button_daraei_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_daraei.Click
        Try
            Dim Searchs As String
            Searchs = view.SearchString
            view.SearchString = ""
            sabt_daraei = Not sabt_daraei
            fild1.Visible = sabt_daraei
            fild2.Visible = sabt_daraei
            fild3.Visible = sabt_daraei
            fild4.Visible = sabt_daraei
            fild5.Visible = sabt_daraei
            fild6.Visible = sabt_daraei
            fild10.Visible = Not sabt_daraei
            fild11.Visible = Not sabt_daraei
            fild12.Visible = Not sabt_daraei
            fild13.Visible = Not sabt_daraei
            checkBox1.IsChecked = sabt_daraei
            checkBox1_Click(Nothing, Nothing)


        Catch ex As System.Exception
        End Try

    End Sub
    ''' <summary>
    ''' In code mode it recomputes kontrol_kod_daraei for every visible row from the grid's own
    ''' values and then reloads the grid. Outside code mode it only reloads.
    ''' </summary>
    Private Sub image_refresh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        If sabt_daraei = True Then
            Dim query As String
            For i = 0 To (grid.VisibleRowCount - 1)
                _id = CStr(grid.GetCellValue(i, "id"))
                Dim noe As Double
                Dim kod_melli As String
                Dim kod_eghtesadi As String

                Dim res As String
                noe = StoredProcedures.num(grid.GetCellValue(i, "noe_ashkhas").ToString)
                If noe >= 0 Then noe = noe + 1
                kod_melli = StoredProcedures.str_num(grid.GetCellValue(i, "sh_sabt_meli").ToString)
                kod_eghtesadi = StoredProcedures.str_num(grid.GetCellValue(i, "sh_eghtesadi").ToString)
                ' Only one code is checked. An economic code longer than 10 characters is used and
                ' the national code is blanked; otherwise the national code is used. A
                ' 12-character economic code therefore runs the check with kod_melli empty.
                If Len(kod_eghtesadi) > 10 Then
                    kod_melli = ""
                Else
                    kod_eghtesadi = ""
                End If
                res = cotrol_daraei(CInt(noe), kod_melli, kod_eghtesadi)
                If res = "True" Then
                    query = "update ashkhas set kontrol_kod_daraei=1 where id = " & id_literal(_id)
                    takdata_execute_table.sqlExecute(query)
                Else
                    query = "update ashkhas set kontrol_kod_daraei=0 where id = " & id_literal(_id)
                    takdata_execute_table.sqlExecute(query)
                End If
            Next
        End If

        grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")
    End Sub

    ''' <summary>
    ''' Builds an ashkhas_sayer for the current person's id and name. Any error, such as having no
    ''' current row, is ignored.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            Dim frm As New ashkhas_sayer(grid.CurrentItem("id").ToString, grid.CurrentItem("name").ToString)
        Catch ex As Exception

        End Try

    End Sub
    'شهر و کد
    Dim _Content As Object
    ''' <summary>
    ''' Swaps the form's content for a city-code grid that joins City to Province, and keeps the old
    ''' content so that exit_form can restore it when the grid's exit image is clicked.
    ''' </summary>
    Private Sub rahnama_shahr_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles rahnama_shahr.MouseDown

        _Content = Me.Content ' Store the source page
        Dim Shahr_kod As New datagrid_public("", "راهنمای کد شهرهای ایران", "SELECT  dbo.Province.ProvinceName as استان, " & _
        "dbo.City.City as شهر, " & _
        "dbo.City.CityID as [کد شهر] " & _
        "FROM  dbo.City LEFT OUTER JOIN " & _
        " dbo.Province ON dbo.City.ProvinceID = dbo.Province.ProvinceID")
        AddHandler Shahr_kod.image_exit.MouseDown, AddressOf exit_form
        Me.Content = Shahr_kod
    End Sub
    Private Sub exit_form(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.Content = _Content ' Navigate back to the source page
    End Sub

    ''' <summary>
    ''' Starting value for the scan in grid_efect1_MouseDown, which moves it forward after each hit
    ''' so that the next click resumes where the last one stopped.
    ''' </summary>
    Dim rec_az As Integer = 1849501541
    ''' <summary>
    ''' Scans numbers upward from rec_az and writes each one that cotrol_daraei accepts with type 1
    ''' into sh_sabt_meli of the next row, stopping once every visible row has a value.
    ''' </summary>
    Private Sub grid_efect1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

        Try


            Dim kod_eghtesadi As String
            Dim k1 As Integer
            Dim k2 As Long
            k1 = 0
            For k2 = rec_az To 3000000000
                kod_eghtesadi = Module_daraei.cotrol_daraei("1", k2, "")
                If kod_eghtesadi = "True" Then
                    grid.SetCellValue(k1, "sh_sabt_meli", k2.ToString)
                    k1 = k1 + 1
                    rec_az = k2 + 1
                    If k1 >= grid.VisibleRowCount Then Exit For
                End If
            Next
        Catch ex As Exception
            module_payamha.payam_msgbox(ex.Message)
        End Try


        Dim i As Integer = 0

    End Sub

    ''' <summary>
    ''' Bulk-imports people from an Excel sheet after a permission check, a note on the expected
    ''' sheet and field names, and a confirmation. It does nothing if no file is chosen.
    ''' </summary>
    Private Sub image_insert_excel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_insert_excel.MouseDown
        If dasrasi_user.dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) = False Then
            module_payamha.payam_msgbox("این امکان برای شما تعریف نشده")
            checkBox1.IsChecked = False
            Exit Sub
        End If

        module_payamha.payam_msgbox("مشخصات فایل اکسل : به غیر از نام اشخاص ، تکمیل مابقی ستون ها اختیاری است   " & vbCrLf & _
                                    " Sheet Name=ashkhas  " & vbCrLf & _
                                    " FILDS Name = name,address,mobile_1,tel,email,sh_eghtesadi,sh_sabt_meli,kod_posti ")

        If msgbox_eslah("آيا مايليد علاوه بر اشخاص موجود  ، اسامی اشخاص وارد شده در فایل اکسل  به لیست اشخاص اضافه شود ؟   ", 4, "انتقال اسامی اشخاص از اکسل") = vbYes Then


            Try
                Dim dir_file As String
                dir_file = Open_Files_excel()
                If dir_file > "" Then
                    Dim query As String
                    Try
                        ' The import SQL is read through file_dll_read, and its fixed sample path
                        ' is replaced with the chosen file before it runs through
                        ' ejraie_sql_in_mdb_file.
                        query = file_dll_read("insert_ashkhas_from_excel")
                        query = Microsoft.VisualBasic.Replace(query, "C:\temp\ashkhas.xlsx", dir_file)
                        Module_dataclass.ejraie_sql_in_mdb_file(query)

                        grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")

                        module_payamha.payam_msgbox("اطلاعات از فایل اکسل منتقل شد  ")

                    Catch ex As Exception

                        module_payamha.payam_msgbox("انتقال اطلاعات با مشکل دچار شد  " & ex.Message)
                    End Try
                End If



            Catch ex As Exception
                module_payamha.payam_msgbox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fills the person-type combo with three literal id/name rows, ids 0 to 2, built by UNION.
    ''' </summary>
    Private Sub ashkhas_form_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        combo_noe_ashkhas.ItemsSource = takdata_execute_table.databasetable(" select * from (select 0 as id ,'حقیقی' as name  " & _
           " union  " & _
           "select 1 as id ,'غیر دولتی (حقوقی)' as name union select 2 as id ,'دولتی (حقوقی)' as name ) as noe_ashkhas")
    End Sub

    ''' <summary>
    ''' Passes the current person's name through name_hesab_daftar and sets wind_nemoneh_box's text.
    ''' Errors such as having no current row are ignored.
    ''' </summary>
    Private Sub namayesh_daftar_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_sorat_hesab.MouseDown
        Try
            name_hesab_daftar = grid.CurrentItem("name").ToString
            wind_nemoneh_box.Text = "صورت حساب"
        Catch ex As Exception

        End Try
    End Sub
End Class
