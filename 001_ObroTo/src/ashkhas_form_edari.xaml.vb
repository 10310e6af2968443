Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports System.Windows.Controls
Imports DevExpress.Xpf.Editors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports System.ComponentModel

Public Class ashkhas_form_edari
    Property eslah_name As String = ""
    ''' <summary>
    ''' Filled by sql_data1 with a fixed list of five id/name rows (ids 0 to 4), built with UNION,
    ''' which also removes duplicate rows.
    ''' </summary>
    Dim d_b As New DataTable
    Private ReadOnly d_b2 As New DataTable
    ''' <summary>
    ''' Virtual-key code passed to keybd_event to simulate a Tab key press.
    ''' </summary>
    Private Const VK_TAB As Byte = 9

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Uid = "اطلاعات اولیه اشخاص و شرکتها"
        ' Loads the grid while the window is being built, so it has data before any Loaded handler
        ' runs; grid_Loaded then queries the same view again.
        sql_data1()
    End Sub

    Private Sub grid_ItemsSourceChanged(sender As Object, e As ItemsSourceChangedEventArgs) Handles grid.ItemsSourceChanged
        Dim count As Integer = 0
    End Sub
    Private Sub grid_Loaded(sender As Object, e As RoutedEventArgs) Handles grid.Loaded
        view.ShowSearchPanelMode = ShowSearchPanelMode.Always



        TextBox_name_khanevadeh.Focus()
        ' Requeries the view on every grid load, so the rows shown are current even if sql_data1
        ' failed in the constructor.
        grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")

        ' A string comparison with "" is true for any non-empty name, so a caller sets eslah_name
        ' before the grid loads to have that row selected.
        If eslah_name > "" Then
            Dim index As Integer
            ' Each step moves the focused row and reads the name through CurrentItem. Exit For
            ' leaves index on the first match. When no row matches, the loop ends with index equal
            ' to VisibleRowCount, for example 3 with three rows, and that value is passed to
            ' SelectItem.
            For index = 0 To grid.VisibleRowCount - 1
                view.MoveFocusedRow(index)
                If CType(grid.CurrentItem, Data.DataRowView)("name").ToString = eslah_name Then
                    Exit For
                End If
            Next
            grid.SelectItem(index)
        End If
    End Sub
    Private Sub sql_data1()
        Try
            grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")
            ' Builds the five id/name pairs in SQL instead of reading them from a table.
            Dim sql_noe_ashkhas As String = " select * from (select 0 as id ,'مشتری عادی' as name   union  select 1 as id ,'مشتری ویژه' as name union select 2 as id ,'همکار' as name  union  select 3 as id ,'کارکنان' as name union select 4 as id ,'سهامدار' as name ) as noe"
            d_b = takdata_execute_table.databasetable(sql_noe_ashkhas)
        Catch ex As Exception
            ' The error is shown in a message box rather than rethrown, so the constructor
            ' finishes even when the query fails.
            module_payamha.msgbox1(ex.Message, "پیام 4 سیستم", 0)
        End Try
    End Sub

    Private Sub stack_vrod_etelaat_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles stack_vrod_etelaat.PreviewKeyDown
        ' not_afzodan_tab is true only while the afzodan button has focus, so Enter there reaches
        ' the button instead of being turned into Tab.
        If not_afzodan_tab Then Exit Sub

        ' Enter is replaced by a synthetic Tab: flag 0 presses the key and flag 2 releases it,
        ' which moves focus to the next field. new_record is never assigned, so it stays False and
        ' this test depends only on the key.
        If e.Key = Key.Enter And Not new_record Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
    Private Sub view_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = Key.Enter And Not new_record Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
        If e.Key = Key.Delete Then
            ' Loaded sets AllowEditing to True, so while editing is on, Delete goes to the cell
            ' editor and does not remove the record.
            If view.AllowEditing Then Exit Sub
            _delete()
        End If
    End Sub
    Private Sub afzodan_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click
        ' The user's save right is checked against this window's Uid and today's date before
        ' anything is written.
        If dasrasi_user.dasrasi_sabt_save(Uid, Module_dadeha.tarikh_roz) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If

        Dim kind_hesab As Integer = 4
        Dim name_hesab_Farsi As String
        name_hesab_Farsi = tabtid_arabi_to_farsi(TextBox_name_khanevadeh.Text)

        ' Names are normalized and cut to 30 characters before both the duplicate check and the
        ' insert, so a 35-character entry is stored and compared as its first 30.
        name_hesab_Farsi = Strings.Left(name_hesab_Farsi, 30)
        Dim name_sql As String = Replace(name_hesab_Farsi, "'", "''")
        ' tak_Data gives "" when no row exists, so any other result means the name is already
        ' used.
        If tak_Data("select isnull(id,0) from ashkhas  where name=N'" + name_sql + "'") <> "" Then
            payam_msgbox("نام تکراری است")
            Exit Sub
        End If

        ' The new id is one more than the largest id above 1000, or 1001 when none exists; with a
        ' maximum of 1005 the new id is 1006. noe is always 4 and mobile_1 starts empty.
        Dim sqlinsert As String = "insert into ashkhas (id,name,noe,mobile_1) " &
                                    " VALUES ((select isnull((select max(convert(int,id))+1 from ashkhas where  id>1000),1001)),N'" & name_sql & "','" & kind_hesab & "','')"
        sqlExecute(sqlinsert)
        name_hesab_daftar = name_hesab_Farsi


        ' The grid is rebound so the inserted row appears.
        grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")

        TextBox_name_khanevadeh.Focus()


    End Sub
    Private Sub Button_Click_delete(sender As Object, e As RoutedEventArgs)
        _delete()
    End Sub
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        ' Negative handles are special grid rows, not data rows, so nothing is saved for them.
        If CType(e.RowHandle, Integer) < 0 Then Exit Sub

        ' save_chang sets _Changing just before it writes a cell from code. This clears the flag
        ' and swallows the event that write raises, so the value is not saved a second time.
        If _Changing Then
            _Changing = False
            Exit Sub
        End If

        ' The id and row handle are kept in fields because save_chang reads them.
        _id = CType(e.Row, Data.DataRowView)("id").ToString
        Me.row_chang = CType(e.RowHandle, Integer)

        Try
            old_value = Convert.ToString(e.OldValue)
            ' A cell cleared to Nothing makes ToString throw; the message is shown and nothing is
            ' saved.
            new_value = CType(e.Value, Object).ToString
            col_chang_name = CType(e.Column, ColumnBase).FieldName

            save_chang()
        Catch ex As Exception
            msgbox1(ex.Message, "", 0)
        End Try
    End Sub
    Private Sub save_chang()
        If col_chang_name = Nothing Then Exit Sub
        If col_chang_name = "id" Then
            ' When the id column itself was edited, the row already holds the new id, so the WHERE
            ' clause must use the old one.
            _id = old_value
        End If

        ' Every column is written as a Unicode string literal with quotes doubled; the column name
        ' is the grid FieldName itself.
        Dim SQL As String = "update ashkhas set " & col_chang_name & "=N'" & Replace(new_value, "'", "''") & "' where id = " & id_sql(_id)
        Try
            sqlExecute(SQL)
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 5 سیستم", 0)
            ' On a failed update, the cell is put back to its old value, with _Changing set so
            ' that this write is not saved again.
            _Changing = True
            grid.SetCellValue(Me.row_chang, col_chang_name, old_value)
            grid.RefreshRow(Me.row_chang)
        End Try
        grid.RefreshRow(Me.row_chang)


        ' These three columns feed cotrol_daraei. After any of them changes, all three are reread
        ' from the database and kontrol_kod_daraei is stored as 1 or 0 and mirrored in the grid.
        If col_chang_name = "noe_ashkhas" Or col_chang_name = "sh_sabt_meli" Or col_chang_name = "sh_eghtesadi" Then
            Dim noe_kotah As Integer = CInt(num(tak_Data("select top(1) noe_ashkhas from  ashkhas  where id = " & id_sql(_id))))
            ' Non-negative type values are shifted up by one before the check, so a stored 0 is
            ' passed as 1; negative values pass unchanged.
            If noe_kotah >= 0 Then noe_kotah = noe_kotah + 1
            Dim sh_sabt_meli As String = (tak_Data("select top(1)  sh_sabt_meli from  ashkhas where id = " & id_sql(_id)))
            Dim sh_eghtesadi As String = (tak_Data("select top(1) sh_eghtesadi from  ashkhas  where id = " & id_sql(_id)))
            Dim code_control As String = cotrol_daraei(noe_kotah, sh_sabt_meli, sh_eghtesadi)
            ' cotrol_daraei returns a string, so success is tested against the text "True".
            If code_control = "True" Then
                SQL = "update ashkhas set kontrol_kod_daraei=1 where id = " & id_sql(_id)
                sqlExecute(SQL)
                _Changing = True
                grid.SetCellValue(Me.row_chang, "kontrol_kod_daraei", 1)
            Else
                SQL = "update ashkhas set kontrol_kod_daraei=0 where id = " & id_sql(_id)
                sqlExecute(SQL)
                _Changing = True
                grid.SetCellValue(Me.row_chang, "kontrol_kod_daraei", 0)
            End If
        End If

    End Sub
    Private Function id_sql(ByVal value As String) As String
        ' Wraps a value as a Unicode SQL literal with quotes doubled, so O'1 becomes N'O''1'.
        Return "N'" & Replace(value, "'", "''") & "'"
    End Function
    Private Sub _delete()
        ' The delete right is checked with the user id as well as Uid and date.
        If dasrasi_user.dasrasi_sabt_delete(Uid, Module_dadeha.tarikh_roz, Module_dadeha.id_user) = False Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Exit Sub
        End If
        If module_payamha.msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = MsgBoxResult.Yes Then
            Try

                ' isnull(sum(1),0) counts acc_user rows whose user_login equals this record's id
                ' and gives 0 when there are none; linked records are refused.
                Dim tedad As Integer = CInt(tak_Data("SELECT  isnull(sum(1),0)  from " &
                                                     " acc_user  " &
                                                    " where user_login =" & id_sql(CType(grid.CurrentItem, Data.DataRowView)("id").ToString)))
                If tedad > 0 Then
                    msgbox1("این شخص جزء کاربران سیستم می باشد . جهت حذف ابتدا در قسمت سایر خدمات - تعریف کاربران - دسترسی ایشان را حذف کنید . سپس اقدام به حذف نمائید", "", 0)
                    Exit Sub
                End If


                Dim SQL As String = "delete  ashkhas  where id = " & id_sql(CType(grid.CurrentItem, Data.DataRowView)("id").ToString)
                sqlExecute(SQL)
                ' The handle is read before rebinding, then focus moves one row up, clamped at 0,
                ' so deleting row 5 focuses row 4 and deleting row 0 stays on row 0.
                Dim focused_index As Integer = view.FocusedRowHandle
                grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")

                grid.SelectedItem = Nothing
                view.MoveFocusedRow(Math.Max(focused_index - 1, 0))
                grid.SelectItem(view.FocusedRowHandle)
            Catch ex As Exception
                msgbox1(ex.Message, "پیام6 سیستم", 0)
            End Try

        End If
    End Sub

    Private Sub Label_MouseDown_1(sender As Object, e As Input.MouseButtonEventArgs)
        ' Reloads both the grid and the five-row list, then redraws the grid.
        sql_data1()
        grid.RefreshData()
    End Sub
    Private Sub ImageEdit_PreviewMouseDown_1(sender As Object, e As Input.MouseButtonEventArgs)
        Dim focused_index As Integer = view.FocusedRowHandle
        ' Writing the chosen file path into image_kod raises CellValueChanged, which saves it
        ' through save_chang and sets row_chang to this row before the refresh below.
        grid.SetCellValue(focused_index, "image_kod", Open_Files_pic_ashkhas())

        grid.RefreshRow(Me.row_chang)
    End Sub
    Private Sub image_excel_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        model_print_grid.printgrid(grid, "اطلاعات سهامدارن", "")
    End Sub

    Dim _eslah As Boolean
    ''' <summary>
    ''' One-shot flag that lets view_CellValueChanged ignore the next event raised by a cell written
    ''' from code.
    ''' </summary>
    Dim _Changing As Boolean
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    Private _id As String
    Private ReadOnly new_record As Boolean
    Dim not_afzodan_tab As Boolean
    Private ReadOnly _Content As Object
    ''' <summary>
    ''' Counts exports in this window so that image files made in the same second get different
    ''' names.
    ''' </summary>
    Dim tedad_aks As Integer
    ''' <summary>
    ''' True only while image_telegram_MouseDown calls image_print_MouseDown, which switches that
    ''' method from printing to image export.
    ''' </summary>
    Dim ersal_imail As Boolean

    Private Sub afzodan_GotFocus(sender As Object, e As RoutedEventArgs) Handles afzodan.GotFocus
        not_afzodan_tab = True
    End Sub
    Private Sub afzodan_LostFocus(sender As Object, e As RoutedEventArgs) Handles afzodan.LostFocus
        not_afzodan_tab = False
    End Sub

    Private Sub TextBox_name_khanevadeh_GotFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_name_khanevadeh.GotFocus
        ' The whole name is selected on focus, so typing replaces the previous entry after an
        ' insert.
        TextBox_name_khanevadeh.SelectionStart = 0
        TextBox_name_khanevadeh.SelectionLength = TextBox_name_khanevadeh.Text.Length
    End Sub
    Private Sub exit_form(sender As Object, e As RoutedEventArgs)
        Content = _Content
    End Sub

    Private Sub ashkhas_form_edari_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        _eslah = True
        view.AllowEditing = True
        view.NavigationStyle = GridViewNavigationStyle.Row
        ' The combo gets a fixed two-row id/name list built in SQL.
        combo_noe_ashkhas.ItemsSource = takdata_execute_table.databasetable(" select * from (select 1 as id ,'مرد' as name   union  select 0 as id ,'زن' as name ) as noe_ashkhas")
    End Sub
    Private Sub image_print_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_print.MouseDown
        Try
            Dim print As New print_ashkhas

            print.sherkat.Text = name_sherkat
            print.tarikh.Text = tarikh_roz

            ' Every field is read from grid.CurrentItem; with no current row the cast fails and
            ' the message appears through the outer Catch.
            print.kod.Text = CType(grid.CurrentItem, Data.DataRowView)("id").ToString

            Dim filename As String = CType(grid.CurrentItem, Data.DataRowView)("image_kod").ToString
            ' An empty path, or one that is only the folder, falls back to 0.png in that folder;
            ' the path is then prefixed with server_dir.
            If filename = "" Or filename = "\pic_People\" Then
                filename = "\pic_People\0.png"
            End If

            filename = server_dir() & filename
            print.pic.Image = Class_chap.kopi_tasvir(filename)

            print.name1.Text = CType(grid.CurrentItem, Data.DataRowView)("name").ToString
            print.farzand.Text = CType(grid.CurrentItem, Data.DataRowView)("email").ToString
            print.meli.Text = CType(grid.CurrentItem, Data.DataRowView)("sh_sabt_meli").ToString
            print.shenasnameh.Text = CType(grid.CurrentItem, Data.DataRowView)("fax").ToString
            print.posti.Text = CType(grid.CurrentItem, Data.DataRowView)("kod_posti").ToString
            print.tel.Text = CType(grid.CurrentItem, Data.DataRowView)("tel").ToString
            print.hamrah1.Text = CType(grid.CurrentItem, Data.DataRowView)("mobile_1").ToString
            print.hamrah2.Text = CType(grid.CurrentItem, Data.DataRowView)("mobile_2").ToString
            print.adres.Text = CType(grid.CurrentItem, Data.DataRowView)("address").ToString

            print.ShowPreviewMarginLines = False
            print.ShowPrintMarginsWarning = False
            print.ShowPrintStatusDialog = False

            print.PaperKind = System.Drawing.Printing.PaperKind.A5
            print.Landscape = True

            Dim DDate As New Class_date
            Dim tarikhh As DateTime = DateTime.Now


            ' Spaces, colons and slashes are removed from the timestamp so it can be used in a
            ' file name; "a b:c/d" becomes "a_bc_d".
            Dim filename_pic As String = DDate.t_f_tarikh_max(tarikhh)
            filename_pic = Replace(filename_pic, " ", "_")
            filename_pic = Replace(filename_pic, ":", "")
            filename_pic = Replace(filename_pic, "/", "_")

            tedad_aks = tedad_aks + 1

            Using print_tool As New ReportPrintTool(print)

                If ersal_imail Then
                    ' The report is built without showing a dialog and exported as a PNG in the
                    ' current directory, which is then loaded onto the clipboard.
                    print_tool.Report.CreateDocument(False)

                    Dim pic As String = CurDir() & "\" & filename_pic & tedad_aks.ToString & ".png"
                    print_tool.PrintingSystem.ExportToImage(pic)
                    Dim filename_exe As String = read_Write_IniFile("frosh", "telegram", "", False)
                    Try

                        Dim bmp As New Media.Imaging.BitmapImage()
                        bmp.BeginInit()
                        ' OnLoad reads the whole file during EndInit, so the bitmap does not
                        ' depend on the file afterwards.
                        bmp.CacheOption = Media.Imaging.BitmapCacheOption.OnLoad
                        bmp.UriSource = New Uri(pic)
                        bmp.EndInit()
                        Clipboard.SetImage(bmp)

                        ' The setting holds a path, then "***", then the executable name. For
                        ' "C:\x\app.exe***app.exe", file_ is "C:\x\app.exe", file__ is "app.exe",
                        ' and the working directory becomes "C:\x\". If "***" is missing, Left
                        ' gets -1 and throws into khata_telegram.
                        Dim file_ As String = Strings.Left(filename_exe, InStr(filename_exe, "***") - 1)
                        Dim file__ As String = Right(filename_exe, Len(filename_exe) - (Strings.Len(file_) + 3))
                        ' An empty executable name clears the setting, so the next send asks for
                        ' the file again.
                        If file__.ToString = "" Then
                            read_Write_IniFile("frosh", "telegram", "", True)
                            payam_msgbox("مشکل در نام فایل اجرایی تلگرام ..دوباره اقدام شود")
                            Exit Sub
                        End If

                        Dim p As New Process()
                        p.StartInfo.UseShellExecute = True
                        p.StartInfo.WorkingDirectory = Replace(file_, file__, "")
                        p.StartInfo.FileName = file__
                        p.Start()
                    Catch ex As Exception
                        khata_telegram(filename_exe, ex)
                    End Try
                    ' The export path returns here, leaving the Using block without preview or
                    ' print and skipping the image Dispose below.
                    Exit Sub
                End If

                ' chap_auto chooses between a preview dialog and printing directly.
                If chap_auto = False Then
                    print_tool.ShowRibbonPreviewDialog()
                Else
                    print_tool.Print()
                End If

            End Using
            ' The picture is released after the print tool has been disposed.
            print.pic.Image.Dispose()

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try

    End Sub

    Private Sub image_refresh_MouseEnter(sender As Object, e As Input.MouseEventArgs) Handles image_refresh.MouseDown
        ' Rebinds the grid only; the five-row list is not reloaded here.
        grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas_shahr")

    End Sub

    Private Sub image_telegram_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_telegram.MouseDown
        Try
            If grid.VisibleRowCount = 0 Then
                payam_msgbox("اطلاعات خالی است")
                Exit Sub
            End If


            Dim filename_exe As String = read_Write_IniFile("frosh", "telegram", "", False)
            ' With no saved path, the user picks the executable and the choice is stored;
            ' cancelling leaves it empty and the method stops.
            If filename_exe = "" Then
                filename_exe = Open_Files_telegram()
                read_Write_IniFile("frosh", "telegram", filename_exe, True)
            End If
            If filename_exe = "" Then
                Exit Sub
            End If


            ' The clipboard is cleared before the export places the new card image on it.
            Clipboard.Clear()


            If msgbox_eslah("آیا مایلید مشخصات به تلگرام ارسال شود ؟  ", 4, "ارسال مشخصات به لگرام") <> MsgBoxResult.Yes Then Exit Sub
            ' The flag is set only around this call and reset both after it and in the Catch, so a
            ' later print click prints normally.
            ersal_imail = True
            image_print_MouseDown(Nothing, Nothing)
            ersal_imail = False

        Catch ex As Exception
            ersal_imail = False
        End Try
    End Sub
End Class
