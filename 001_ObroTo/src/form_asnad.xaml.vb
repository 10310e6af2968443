Imports System.Windows
Imports System.Windows.Controls
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraReports.UI
Imports System.Windows.Input
Imports System.Windows.Media


Partial Public Class form_asnad
    Inherits UserControl

    ''' <summary>
    ''' Stays True until the first Loaded pass that runs without a preset number in
    ''' shomareh_sanad_hesabdari, so the number list is loaded and the first voucher shown on that
    ''' first load only.
    ''' </summary>
    Private start As Boolean = True
    ''' <summary>
    ''' Virtual-key code of the Tab key, passed to keybd_event so that Enter can move focus like
    ''' Tab.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' Holds the edit checkbox state as read in checbox_eslah_Click.
    ''' </summary>
    Dim _eslah As Boolean
    ''' <summary>
    ''' Read by shomareh_KeyDown; when it is False, Enter in the number box also moves focus to the
    ''' date picker.
    ''' </summary>
    Private new_record As Boolean
    ''' <summary>
    ''' ReadOnly and not assigned in the constructor, so it holds 0 when it is passed to
    ''' hesab_insert.
    ''' </summary>
    Private ReadOnly Type_ghatei As Integer
    ''' <summary>
    ''' Set by save_insert when an edited row keeps its number and date; after the new row is
    ''' inserted, the old row is deleted, so an edit works as an insert followed by a delete.
    ''' </summary>
    Private delete_ok As Boolean
    ''' <summary>
    ''' Number and date of the row last selected in the grid, kept so save_insert can tell whether
    ''' an edit changed either one.
    ''' </summary>
    Private shomareh_farei_old As Integer
    Private tarikh_old As String
    ''' <summary>
    ''' Running balance of the shown voucher: the sum of debit minus credit over its rows. Zero
    ''' means balanced; it is shown in text_maneh and used to prefill the amount boxes.
    ''' </summary>
    Private jam As Double
    ''' <summary>
    ''' Old number and date kept for past_faktor, which moves the whole voucher to the new number
    ''' and date and then clears them.
    ''' </summary>
    Private copy_shomareh As Integer
    Private copy_tarikh As String
    Private ReadOnly combo_not_chage As Boolean
    ''' <summary>
    ''' True while the shown voucher has no saved rows; after the first successful insert the number
    ''' list is reloaded and the combo jumps to the last entry.
    ''' </summary>
    Private factor_new As Boolean
    Private shomareh_jadid As String
    Public tarikh As String
    ''' <summary>
    ''' Date text plus number text of the voucher last loaded by namayesh_factor. Setting it to ""
    ''' forces the next namayesh_factor call to reload the grid.
    ''' </summary>
    Private tarikh_shomareh_old As String
    ''' <summary>
    ''' Content saved by button_namayesh_sanad_Click while another control is shown in its place;
    ''' exit_form puts it back.
    ''' </summary>
    Dim _Content As Object
    Private old_key As Key
    ''' <summary>
    ''' Step counter for a click sequence on three labels: label_shomareh toggles 0 and 1,
    ''' label_sharh moves 1 to 2, label_hesab_moein moves 2 to 3, and any click out of order resets
    ''' it to 0. At 3, unregistering a voucher clears sabt on all its rows.
    ''' </summary>
    Private eslah_ejbari As Integer = 0
    ''' <summary>
    ''' Guards the AddHandler calls in page_Loaded so that reloading the control does not attach the
    ''' same handlers twice.
    ''' </summary>
    Private handlers_added As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "اسناد حسابداری"


    End Sub

    ''' <summary>
    ''' Wires the child-control handlers and sets up the account combos with their SQL, then picks
    ''' the voucher to show. If a number was preset in shomareh_sanad_hesabdari, that voucher is
    ''' shown on every load; otherwise the number list and starting voucher are set up only on the
    ''' first load.
    ''' </summary>
    Private Sub page_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' WPF raises Loaded each time the control enters the visual tree, so these handlers are
        ' attached only on the first pass.
        If Not handlers_added Then
            AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Click, AddressOf sabt_Click
            AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
            AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        End If
        tarikh_persianDatePicker.mah_roz = True
        shomareh.Focus()
        If Not handlers_added Then
            AddHandler combo_tafzil.SelectedIndexChanged, AddressOf ashkhas_SelectedIndexChanged
            handlers_added = True
        End If
        ' noe_tafzil and sql_data_String set what each combo lists; the kol combo shows "id>title"
        ' pairs, and combo_moein is filled later from the chosen kol.
        combo_kol.noe_tafzil = 1
        combo_kol.sql_data_String = "SELECT  dbo.hesab_kol.id + '>' + dbo.hesab_kol.kol_title AS name, dbo.hesab_kol.id FROM  dbo.hesab_kol  "
        combo_kol.SelectedIndex = 0
        combo_tafzil.noe_tafzil = 3
        combo_tafzil.sql_data_String = "select  name,id from tafzil_hesab"
        combo_sathe5.noe_tafzil = 4
        ' The union adds a blank entry with id 0 ahead of the real rows, so levels five and six
        ' can be left empty.
        combo_sathe5.sql_data_String = "select '     ' as name,0 as id  union select  name,id from tafzil_hesab"
        combo_sathe6.noe_tafzil = 5
        combo_sathe6.sql_data_String = "select '     ' as name,0 as id  union select  name,id from tafzil_hesab"

        If shomareh_sanad_hesabdari > "" Then
            ' The number list must be loaded first, because factorjadid and akharin_faktor both
            ' move combo__shomareh to its last item.
            shomareh_update_data()
            ' noe_namayesh 0 opens a blank new voucher; any other value shows the last voucher in
            ' the list.
            If noe_namayesh = 0 Then
                factorjadid()
            Else
                akharin_faktor()
            End If

            ' The handler is also called directly, because setting IsChecked to its current value
            ' raises no Checked event, and the grid columns and panel for levels five and six
            ' still need their visibility set.
            hesabha_shish_sathi.IsChecked = hesabha_panj_sathi
            hesabha_shish_sathi_Checked(Nothing, Nothing)
            ' Runs last so that the preset number and date replace whatever factorjadid or
            ' akharin_faktor loaded.
            faktor_moshakhas()
        Else
            If start Then
                shomareh_update_data()
                If noe_namayesh = 0 Then
                    factorjadid()
                Else
                    akharin_faktor()
                End If

                hesabha_shish_sathi.IsChecked = hesabha_panj_sathi
                hesabha_shish_sathi_Checked(Nothing, Nothing)
            End If
            start = False
        End If

    End Sub

    ''' <summary>
    ''' Copies the level-three combo's text and value into name_hesab_daftar and kode_hesab_daftar
    ''' for other views that read them.
    ''' </summary>
    Private Sub ashkhas_SelectedIndexChanged()

        name_hesab_daftar = combo_tafzil.Text
        kode_hesab_daftar = combo_tafzil.value_combo

    End Sub

    Private Sub del_record_Click(sender As Object, e As RoutedEventArgs) Handles del_record.MouseDown
        _delete()
    End Sub

    ''' <summary>
    ''' Edit mode stays on only if the user may edit at the current row's date and kod_hesabdar. Any
    ''' exception, such as no current row, turns it off. With an empty grid the checkbox keeps
    ''' whatever state the user set.
    ''' </summary>
    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = CBool(checbox_eslah.IsChecked)
            If grid.VisibleRowCount = 0 Then Exit Try
            If dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh").ToString, CType(grid.CurrentItem, DataRowView)("kod_hesabdar").ToString) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False

            End If

        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try

    End Sub

    ''' <summary>
    ''' Changes the save button caption to match edit or insert mode, and highlights border_eslah
    ''' only while the box is both checked and enabled.
    ''' </summary>
    Private Sub checbox_eslah_Checked(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        If Not Me.IsInitialized Then
            Exit Sub
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"

        End If
        Dim backgroundBrush As New SolidColorBrush()
        backgroundBrush.Color = Colors.YellowGreen
        If checbox_eslah.IsChecked = True And checbox_eslah.IsEnabled Then
            Me.border_eslah.Background = backgroundBrush
        Else
            Me.border_eslah.Background = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Re-runs the styling so the highlight goes away when sabt_Checked disables the checkbox on a
    ''' registered voucher.
    ''' </summary>
    Private Sub checbox_eslah_IsEnabledChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles checbox_eslah.IsEnabledChanged
        checbox_eslah_Checked(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Copies the focused row into the entry controls so it can be edited and saved again, and
    ''' decides whether the row was generated automatically. Any missing column or null value ends
    ''' the copy silently at that point.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) _
        Handles grid.SelectedItemChanged
        Try


            sabt.ischecked = CType(grid.CurrentItem, DataRowView)("sabt")
            tarikh_persianDatePicker.text = CType(grid.CurrentItem, DataRowView)("tarikh")
            ' The kol combo expects "id>title"; the kol id is taken as the first four characters
            ' of moi_id. For example, moi_id 11020005 gives "1102>" followed by kol_title.
            combo_kol.Text = Left(CType(grid.CurrentItem, DataRowView)("moi_id").ToString, 4) + ">" +
                             CType(grid.CurrentItem, DataRowView)("kol_title").ToString

            combo_moein.Text = CType(grid.CurrentItem, DataRowView)("moi_id").ToString + ">" + CType(grid.CurrentItem, DataRowView)("moi_title").ToString
            combo_tafzil.Text = CType(grid.CurrentItem, DataRowView)("tafzil_1_name")
            combo_sathe5.Text = CType(grid.CurrentItem, DataRowView)("tafzil_2_name")
            combo_sathe6.Text = CType(grid.CurrentItem, DataRowView)("tafzil_3_name")
            textbox_sharh.Text = CType(grid.CurrentItem, DataRowView)("sharh")
            textbox_debit.Text = CType(grid.CurrentItem, DataRowView)("debit").ToString
            textbox_credit.Text = CType(grid.CurrentItem, DataRowView)("credit").ToString
            shomareh_farei.Text = CType(grid.CurrentItem, DataRowView)("shomareh_sanad").ToString
            Dim asnad_auto As String
            ' Takes the sixth character from the end of shomareh_auto; for "ABCDEFGHIJ", Right
            ' gives "EFGHIJ" and Left then gives "E". Any value other than "1" makes
            ' shomareh_farei show the main shomareh.
            asnad_auto = Left(Right(CType(grid.CurrentItem, DataRowView)("shomareh_auto").ToString, 6), 1)
            If asnad_auto <> "1" Then
                'shomarashon farei nadare va automatike va ba shomareh sanad yeki hastan
                shomareh_farei.Text = CType(grid.CurrentItem, DataRowView)("shomareh").ToString
            End If

            ' Kept for save_insert, which compares them with the edited values. Text that is not
            ' numeric throws here, and the empty Catch skips the label_auto update below.
            shomareh_farei_old = Convert.ToInt32(shomareh_farei.Text)
            tarikh_old = CType(grid.CurrentItem, DataRowView)("tarikh")
            Dim sanad_ghabel_eslah As Object = CType(grid.CurrentItem, DataRowView)("noe")
            ' VB evaluates And before Or, so the label is hidden when noe is 10, or when noe is 0
            ' and atf is not 6313999, or when noe is above 1000. Every other row shows label_auto,
            ' which later blocks editing, copying, reversing and unregistering.
            If sanad_ghabel_eslah = 10 Or sanad_ghabel_eslah = 0 And
               CType(grid.CurrentItem, DataRowView)("atf").ToString <> "6313999" Or
               sanad_ghabel_eslah > 1000 Then
                label_auto.Visibility = Visibility.Hidden
            Else
                label_auto.Visibility = Visibility.Visible
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Validates the entry fields and inserts one row through hesab_insert. In edit mode it either
    ''' moves the whole voucher (when the number or date changed) or inserts a replacement and
    ''' deletes the old row. It then refreshes the grid and the balance, and returns True only when
    ''' a row was written.
    ''' </summary>
    Public Function save_insert() As Boolean
        Dim combo_tafzil_value_combo As String, combo_sathe5_value_combo As String
        Dim combo_sathe6_value_combo As String
        Dim bestankar As Double, bedehkar As Double
        If Not dasrasi_sabt_save(Uid, tarikh_persianDatePicker.text) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If
        new_record = False

        ' The edit branch runs only when the grid's first row has an id, that is, when the voucher
        ' already has saved rows.
        If CBool(grid.GetCellValue(0, "id") = Nothing) = False Then
            If checbox_eslah.IsChecked Then
                If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", MessageBoxButton.YesNo, "اصلاح رکورد") = MessageBoxResult.Yes Then
                    ' A changed number or date is handled by past_faktor, which rewrites the date
                    ' and number of all rows and inserts nothing. An unchanged key marks the
                    ' focused row for deletion after the insert.
                    If (shomareh_farei.Text <> shomareh_farei_old.ToString Or tarikh_old <> tarikh_persianDatePicker.text) Then

                        copy_shomareh = shomareh_farei_old
                        copy_tarikh = tarikh_old
                        past_faktor()
                        Return False
                    Else
                        delete_ok = True
                    End If
                Else
                    Return False
                End If
            End If
        End If

        Dim hesabyar_sanad As String = Convert.ToString(id_user)

        Dim bedehaklabaee As String = ""
        Dim naghd_ghesti As String = "", shomareh_tanzim As Integer = Nothing
        Dim combo_moein_value As String = combo_moein.value_combo
        ' The moein id must exist in hesab_moi; the count query returns 0 when it does not.
        If takdata_execute_table.tak_Data(
            "select isnull(sum(1),0) from hesab_moi where id='" + combo_moein_value + "'") = 0 Then
            msgbox1("حساب معین تعریف نشده است", "", 1)
            combo_kol.Focus()
            Return False
        Else
            combo_tafzil_value_combo = combo_tafzil.value_combo
            combo_sathe5_value_combo = combo_sathe5.value_combo
            combo_sathe6_value_combo = combo_sathe6.value_combo

            ' With levels five and six turned off, their ids are sent as 0 whatever the combos
            ' hold.
            If hesabha_shish_sathi.IsChecked = False Then
                combo_sathe5_value_combo = 0
                combo_sathe6_value_combo = 0
            End If
            Dim sharh_sanad As String = textbox_sharh.Text

            bedehkar = num(textbox_debit.Text)
            bestankar = num(textbox_credit.Text)
            ' Nets the two amounts so at most one side is left. For example, debit 500 and credit
            ' 200 become debit 300 and credit 0; equal amounts become 0 and 0 and are rejected
            ' below.
            If bedehkar > bestankar Then
                bedehkar = bedehkar - bestankar
                bestankar = 0
            End If
            If bestankar > bedehkar Then
                bestankar = bestankar - bedehkar
                bedehkar = 0
            End If
            If bedehkar = bestankar Then
                bedehkar = 0
                bestankar = 0
            End If
            Dim shomareh_muqat As Integer = num_Integer(shomareh_farei.Text)

            Dim tarikh_any As String = str_num(tarikh_persianDatePicker.text)

            If bedehkar + bestankar = 0 Then
                msgbox1("مبلغ بدهکار یا بستانکار تعریف نشده است", "", 1)
                textbox_debit.Focus()
                Return False
            Else

                Dim bool_var As Boolean

                Try

                    ' shomareh_muqat is passed for both number arguments, and shomareh.Text
                    ' identifies the voucher the row joins. An exception, for example from an
                    ' empty combo value, is reported as an incomplete field.
                    bool_var = hesab_insert(tarikh_any, shomareh_muqat, shomareh_muqat, combo_moein_value,
                                            combo_tafzil_value_combo, combo_sathe5_value_combo, combo_sathe6_value_combo,
                                            bedehaklabaee, shomareh_tanzim, 0, "", hesabyar_sanad, Type_ghatei, " ", " ",
                                            sharh_sanad, bedehkar, bestankar, shomareh.Text)
                Catch ex As Exception
                    payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                    Return False

                End Try
                If bool_var = False Then payam_msgbox("ثبت سند انجام نشد") : Return False
                ' Adds the net of this row to the running balance; a replaced row resets it to 0
                ' below so it is rebuilt from the grid.
                jam += bedehkar - bestankar
                If bool_var Then
                    If factor_new Then
                        shomareh_update_data()
                        ' After the first row of a new voucher is saved, its number is now in the
                        ' reloaded list, and selecting the last entry points the combo at it.
                        combo__shomareh.SelectedIndex = combo__shomareh.Items.Count - 1
                        factor_new = False
                    End If

                    If delete_ok Then
                        Try
                            ' The old row's id is read before grid_update, while grid.CurrentItem
                            ' still holds the row being replaced.
                            Dim ss = "delete  hesab_asnad_auto  where id = " & CType(grid.CurrentItem, DataRowView)("id")
                            sqlExecute(ss)
                            If grid.IsValidRowHandle(view.FocusedRowHandle) = True Then _
                                view.DeleteRow(view.FocusedRowHandle)
                            delete_ok = False
                            jam = 0
                        Catch ex As Exception
                            msgbox1(ex.Message, "پیام7 سیستم", 0)
                        End Try

                    End If


                    grid_update()
                    ' When the balance is 0, whether by reset or by balancing, it is rebuilt by
                    ' summing debit minus credit over every visible grid row after the refresh.
                    If jam = 0 Then
                        For i As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1
                            Dim bedehkare As Double = num(grid.GetCellValue(i, "debit").ToString())
                            Dim bestankare As Double = num(grid.GetCellValue(i, "credit").ToString())
                            jam = jam + bedehkare - bestankare
                        Next

                    End If
                End If
                text_maneh.Text = format_number_ril(jam)
                ' Focuses the last grid row, which is usually the one just added.
                view.MoveFocusedRow(grid.VisibleRowCount - 1)
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Deletes the focused grid row from hesab_asnad_auto after a permission check on the row's
    ''' date and kod_hesabdar and a Yes/No prompt. It then removes the row from the grid without
    ''' reloading. A permission check that throws ends the method quietly.
    ''' </summary>
    Private Sub _delete()
        grid.Focus()
        Dim ss As String
        Try

            If Not dasrasi_sabt_delete(Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_hesabdar")) Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub

            End If
        Catch ex As Exception
            Exit Sub

        End Try

        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", MessageBoxButton.YesNo, "حذف رکورد") = MessageBoxResult.Yes Then
            Try
                ss = "delete  hesab_asnad_auto  where id = " & grid.GetCellValue(view.FocusedRowHandle, "id").ToString
                sqlExecute(ss)

                If grid.IsValidRowHandle(view.FocusedRowHandle) = True Then view.DeleteRow(view.FocusedRowHandle)
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                ' Puts the grid back into editing on the focused row so keyboard work can
                ' continue.
                view.ShowEditor()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Deletes every visible row of the voucher one by one by id. Permission is checked only
    ''' against the current row's date and kod_hesabdar, and a Yes/No prompt comes first.
    ''' </summary>
    Private Sub _delete_kol_sanad()

        Try

            If Not dasrasi_sabt_delete(Uid, CType(grid.CurrentItem, DataRowView)("tarikh"), CType(grid.CurrentItem, DataRowView)("kod_hesabdar")) Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub


            End If
        Catch ex As Exception
            Exit Sub

        End Try

        If msgbox_hazf("آيا مايليد این  سند حذف شود", MessageBoxButton.YesNo, "حذف کل سند") = MessageBoxResult.Yes Then
            Try
                For i As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1


                    Dim ss As String = "delete  hesab_asnad_auto  where id = " & grid.GetCellValue(i, "id").ToString
                    sqlExecute(ss)

                Next
                ' The grid is cleared before faktor_ghabli so that, when the voucher was the last
                ' in the list, faktor_ghabli sees an empty grid at the last index and stays there
                ' instead of stepping back.
                grid.ItemsSource = Nothing
                faktor_ghabli()

            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handles the navigation images by their Name. Before any move other than deleting, an
    ''' unregistered voucher gets sabt checked and sabt_Click run, so leaving a voucher tries to
    ''' register it. sabt_Click unchecks it again if the voucher is not balanced.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As Object, e As MouseButtonEventArgs)
        DirectCast(e.Source, Image).Effect = Nothing
        If DirectCast(e.Source, Image).Name <> "delete_sanad" And sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        If DirectCast(e.Source, Image).Name.ToString = "ghbli" Then faktor_ghabli()

        If DirectCast(e.Source, Image).Name.ToString = "badi" Then faktor_badi()
        If DirectCast(e.Source, Image).Name.ToString = "sanad_jadid" Then factorjadid()
        If DirectCast(e.Source, Image).Name.ToString = "avalin__sanad" Then avalin_faktor()

        If DirectCast(e.Source, Image).Name.ToString = "akharin__sanad" Then akharin_faktor()
        ' After the delete, faktor_badi steps forward from the position that _delete_kol_sanad
        ' moved to through faktor_ghabli.
        If DirectCast(e.Source, Image).Name.ToString = "delete_sanad" Then
            _delete_kol_sanad()
            faktor_badi()

        End If
    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Uid, " سند شماره  " + shomareh.Text + " تاریخ " + tarikh_persianDatePicker.text)
    End Sub

    ''' <summary>
    ''' Prints through the print_sanad report. Its rows come from dbo.sanad_jadid for the shown
    ''' number and date, with both values repeated as columns and sharh trimmed.
    ''' </summary>
    Private Sub image_print_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_print.MouseDown

        Try

            Dim report = New print_sanad
            report.DataSource = databasetable(
                "select  '" + matn_sql(shomareh.Text) + "' as shomareh,'" + matn_sql(tarikh_persianDatePicker.text) +
                "' as tarikh , rtrim(ltrim(sharh)) as sharh_jadid, * from dbo.sanad_jadid('" + matn_sql(shomareh.Text) + "','" +
                matn_sql(tarikh_persianDatePicker.text) + "')")

            report.name_sherkat.Text = name_sherkat.ToString
            Using printTool As New ReportPrintTool(report)
                ' AutoFitToPagesWidth 1 scales the document to fit one page wide.
                printTool.PrintingSystem.Document.AutoFitToPagesWidth = 1
                printTool.ShowRibbonPreviewDialog()
            End Using


        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The date must fall inside the fiscal year before save_insert runs; then focus returns to the
    ''' month box of the date picker for the next row.
    ''' </summary>
    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click, afzodan.DragEnter
        If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " + shoroe_sal + " تا " + payan_sal + "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        save_insert()

        tarikh_persianDatePicker.t_mah.Focus()
    End Sub

    Private Sub grid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles grid.PreviewKeyDown
    End Sub

    ''' <summary>
    ''' When + or - starts the editor, it is turned into a Slider step command run on the editor: no
    ''' modifier gives the small step, Control gives the large one.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey(sender As Object,
                                                      e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then _
            command.Execute(Nothing, e.EditCore)
    End Sub

    ''' <summary>
    ''' Only + and - with no modifier or with Control activate the editor; other keys keep the
    ''' grid's default handling.
    ''' </summary>
    Private Sub TextEditSettings_GetIsActivatingKey(sender As Object,
                                                    e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control

        End Select

    End Sub

    Private Sub TextEditSettings_ProcessActivatingKey2(sender As Object,
                                                       e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        Dim command As RoutedCommand = GetCommand(e)
        If command IsNot Nothing Then _
            command.Execute(Nothing, e.EditCore)
    End Sub

    Private Sub TextEditSettings_GetIsActivatingKey2(sender As Object,
                                                     e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control

        End Select

    End Sub

    ''' <summary>
    ''' Maps the key and modifiers to a Slider routed command, or Nothing for other keys; for
    ''' example, Control with OemMinus gives DecreaseLarge.
    ''' </summary>
    Private Function GetCommand(
        ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs) As System.Windows.Input.RoutedCommand
        Select Case e.Key
            Case Key.Add, Key.OemPlus
                Return If(e.Modifiers = ModifierKeys.None, Slider.IncreaseSmall, Slider.IncreaseLarge)
            Case Key.Subtract, Key.OemMinus
                Return If(e.Modifiers = ModifierKeys.None, Slider.DecreaseSmall, Slider.DecreaseLarge)

        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Accepts amounts greater than 0 and up to 999000000000; 0, negative values and larger amounts
    ''' get a cell error.
    ''' </summary>
    Private Sub col_error_value(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        If value <= 0 Or 999000000000 < value Then _
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد",
                       DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)

    End Sub

    ''' <summary>
    ''' Values above 10 get an error; 10 itself and anything smaller, including negative values,
    ''' pass.
    ''' </summary>
    Private Sub col_error_darsad_sood(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        If Convert.ToDouble(e.Value, e.Culture) > 10 Then _
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ",
                       DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)

    End Sub

    Private Sub Image_MouseDown_2(sender As Object, e As MouseButtonEventArgs)
        grid_update()
    End Sub

    ''' <summary>
    ''' Debit and credit are kept one-sided: a change on one box clears the other.
    ''' </summary>
    Private Sub textbox_credit_FocusableChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles _
        textbox_credit.FocusableChanged
        textbox_debit.Text = ""
    End Sub

    Private Sub textbox_debit_EditValueChanging(sender As System.Object,
                                                e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) _
        Handles textbox_debit.EditValueChanging
        Dim myi As Integer = 0

    End Sub

    Private Sub textbox_debit_FocusableChanged(sender As Object, e As DependencyPropertyChangedEventArgs) _
        Handles textbox_debit.FocusableChanged
        textbox_credit.Text = ""

    End Sub

    Private Sub textbox_credit_EditValueChanged(sender As System.Object,
                                                e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) _
        Handles textbox_credit.EditValueChanged
        Try
            ' A positive credit zeroes the debit. EditValue can be null or non-numeric, and the
            ' empty Catch ignores that.
            If textbox_credit.EditValue > 0 Then
                textbox_debit.EditValue = 0
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub textbox_debit_EditValueChanged(sender As System.Object,
                                               e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) _
        Handles textbox_debit.EditValueChanged
        Dim myi As Integer = 0
    End Sub

    ''' <summary>
    ''' Moves the whole voucher to the new date and number: rows with noe 0 or above 1000 that carry
    ''' the old date and shomareh get the values now in the date picker and shomareh_farei. The copy
    ''' fields are cleared afterwards, so a second call does nothing until save_insert sets them
    ''' again.
    ''' </summary>
    Private Sub past_faktor()
        Dim ss As String
        If copy_tarikh = "" Then
            Exit Sub
        End If
        If msgbox_hazf("آيا مايليد اسناد " & copy_shomareh & " با شماره و تاریخ جدید ثبت شود",
                       MessageBoxButton.YesNo, "تغییرات تاریخ و شماره اسناد ") _
            = MessageBoxResult.Yes Then
        Else
            Exit Sub
        End If


        ss = "update hesab_asnad_auto  set  tarikh  ='" + matn_sql(tarikh_persianDatePicker.text) +
             "' , shomareh='" + matn_sql(shomareh_farei.Text) + "' where ( noe=0  or noe>1000 ) and tarikh  ='" + matn_sql(copy_tarikh) +
             "' and  shomareh='" & copy_shomareh & "'"
        Try
            sqlExecute(ss)

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
        grid_update()
        copy_shomareh = 0
        copy_tarikh = ""
    End Sub

    ''' <summary>
    ''' Stores the level-five/six setting in the options table and in hesabha_panj_sathi, then shows
    ''' or hides the grid columns and the panel for those levels. A failed update is reported, but
    ''' the columns are still switched.
    ''' </summary>
    Private Sub hesabha_shish_sathi_Checked(sender As Object, e As RoutedEventArgs) _
        Handles hesabha_shish_sathi.Unchecked, hesabha_shish_sathi.Checked
        If Not Me.IsInitialized Then
            Exit Sub
        End If
        Dim ss As String
        ss = "update options set  hesabha_panj_sathi  ='" & hesabha_shish_sathi.IsChecked.Value & "'"
        Try
            sqlExecute(ss)
            hesabha_panj_sathi = hesabha_shish_sathi.IsChecked.Value
        Catch ex As Exception
            msgbox1(ex.Message, "پیام8 سیستم", 0)
        End Try
        grid.Columns("tafzil_2_name").Visible = hesabha_shish_sathi.IsChecked.Value
        grid.Columns("tafzil_3_name").Visible = hesabha_shish_sathi.IsChecked.Value
        If hesabha_shish_sathi.IsChecked.Value Then
            StackPanel_sath5_6.Visibility = Visibility.Visible
        Else
            StackPanel_sath5_6.Visibility = Visibility.Hidden

        End If
    End Sub

    ''' <summary>
    ''' Delete removes the focused row only while del_record is enabled, that is, while the voucher
    ''' is not registered.
    ''' </summary>
    Private Sub lanvatro_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles lanvatro.PreviewKeyDown
        If e.Key = Key.Delete And del_record.IsEnabled Then _delete()

    End Sub

    ''' <summary>
    ''' Registered vouchers are read-only: the entry panels stop taking input, and delete, edit,
    ''' save and delete-voucher are disabled.
    ''' </summary>
    Private Sub sabt_Checked(sender As Object, e As RoutedEventArgs)
        group_vorod_1.IsHitTestVisible = Not CBool(sabt.ischecked)
        del_record.IsEnabled = Not CBool(sabt.ischecked)
        checbox_eslah.IsEnabled = Not CBool(sabt.ischecked)
        afzodan.IsEnabled = Not CBool(sabt.ischecked)
        delete_sanad.IsEnabled = Not CBool(sabt.ischecked)
        stack_vorod_data_2.IsHitTestVisible = Not CBool(sabt.ischecked)
    End Sub

    ''' <summary>
    ''' Registers the shown voucher by setting sabt=1 on its rows with noe 0 or above 1000. It needs
    ''' a date from "1300/01/01" upward (compared as text), a number and at least one row. It uses
    ''' its own local jam, so the field jam is not touched.
    ''' </summary>
    Public Sub sabt_faktor()
        Dim jam As Double
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then

            sabt.ischecked = False
            Exit Sub
        End If
        For i As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1
            Dim bedehkare As Double = num(grid.GetCellValue(i, "debit").ToString())
            Dim bestankare As Double = num(grid.GetCellValue(i, "credit").ToString())
            jam = jam + bedehkare - bestankare
        Next
        ' Registration needs debit and credit to be equal; for example, debit 1000 against credit
        ' 999 leaves 1, shows the difference and unchecks sabt.
        If jam <> 0 Then
            msgbox1("جمع بدهکار با بستانکار برابر نیست " + CStr(jam), "", 1)
            sabt.ischecked = False
            Exit Sub
        End If
        Dim ss As String = ""
        If sabt.ischecked = True Then ss = "update  hesab_asnad_auto  set sabt =1 where  ( noe=0  or noe>1000 ) and   tarikh ='" + matn_sql(tarikh_persianDatePicker.text) + "' and  shomareh_update  = '" + matn_sql(shomareh.Text) + "'"

        sqlExecute(ss)
        grid_update()
    End Sub

    ''' <summary>
    ''' Runs when the user clicks the registration checkbox or its label. It runs after the click
    ''' has changed sabt, so sabt.ischecked already holds the requested state. Checking goes to
    ''' sabt_faktor; unchecking clears sabt on the voucher's rows. Each refusal flips the box back.
    ''' </summary>
    Private Sub sabt_Click(sender As Object, e As RoutedEventArgs)
        Dim ss, bol As String

        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then

            sabt.ischecked = False
            Exit Sub
        End If

        ' Rows shown with label_auto cannot be changed here, so the box is forced back to checked.
        If label_auto.Visibility = Visibility.Visible Then

            sabt.ischecked = True
            payam_msgbox(
                "این سند به صورت اتومات صادر شده و قابل اصلاح یا حذف نمی باشد . برای حذف بایستی فاکتور خرید /فروش / دریافت / پرداخت مربوطه را حذف یا اصلاح کنید")

            Exit Sub
        End If
        Try
            If Not dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh").ToString, CType(grid.CurrentItem, DataRowView)("kod_hesabdar").ToString) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If
        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End Try

        If sabt.ischecked = True Then
            sabt_faktor()
            Exit Sub
        End If

        If sabt.ischecked = False Then
            bol = "آيا مايليد این سند از ثبت خارج شود ؟"
        Else
            bol = "آيا مايليد این سند ثبت شود ؟"
        End If

        Try
            If sabt.ischecked = False Then
                ' The first grid row's atf is compared with 6313999; a match keeps the voucher
                ' registered.
                If str_num(grid.GetCellValue(0, "atf").ToString) = "6313999" Then
                    payam_msgbox(
                        "این سند مربوط سایر دریافت ها است  و حذف و اصلاح  فقط در قسمت سایر دریافت ها  امکان پذیر است")
                    sabt.ischecked = True
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Exit Sub
        End Try

        ss = ""
        ' Normal unregistering clears sabt only on rows with noe 0, 10 or above 1000.
        If Not sabt.ischecked Then _
            ss = "update  hesab_asnad_auto  set sabt =0 where  ( noe=0 or noe=10 or noe>1000 )  and   tarikh ='" +
                 matn_sql(tarikh_persianDatePicker.text) + "' and  shomareh_update  = '" + matn_sql(shomareh.Text) + "'"

        ' After the full label click sequence (eslah_ejbari 3), unregistering asks for
        ' confirmation and clears sabt on all rows of the voucher whatever their noe.
        If eslah_ejbari = 3 And Not sabt.ischecked Then
            If msgbox_hazf(bol, MessageBoxButton.YesNo, " سند حسابداری") <> MessageBoxResult.Yes Then
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            Else
                ss = "update  hesab_asnad_auto  set sabt =0 where    tarikh ='" +
                     matn_sql(tarikh_persianDatePicker.text) + "' and  shomareh_update  = '" + matn_sql(shomareh.Text) + "'"

            End If
        End If

        sqlExecute(ss)
        grid_update()
    End Sub

    ''' <summary>
    ''' Double-clicking an amount box moves the value from the other box into it, switching the row
    ''' between debit and credit.
    ''' </summary>
    Private Sub textbox_credit_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) _
        Handles textbox_credit.MouseDoubleClick
        textbox_credit.Text = textbox_debit.Text
        textbox_debit.Text = ""
    End Sub

    Private Sub textbox_debit_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) _
        Handles textbox_debit.MouseDoubleClick
        textbox_debit.Text = textbox_credit.Text
        textbox_credit.Text = ""
    End Sub

    ''' <summary>
    ''' Clears the load cache and the four update flags before sabt_automat runs, then reloads the
    ''' number list and shows the last voucher.
    ''' </summary>
    Private Sub image_refresh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_refresh.MouseDown
        Try
            tarikh_shomareh_old = ""
            update_frosh_ok = False
            update_kharid_ok = False
            update_daryaft_ok = False
            update_pardakht_ok = False
            sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
            shomareh_update_data()
            akharin_faktor()

        Catch ex As Exception
            payam_msgbox(ex.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Loads the voucher picked in combo__shomareh. With more than one entry, an empty value is
    ''' ignored; combo_not_chage is ReadOnly and not assigned in the constructor, so it is False
    ''' here.
    ''' </summary>
    Private Sub combo__shomareh_SelectionChanged()
        Dim ss As String
        If combo__shomareh.SelectedIndex < 0 Then Exit Sub
        If combo__shomareh.Items.Count > 1 And
           (combo__shomareh.SelectedValue.ToString = "" Or combo_not_chage) Then
            Exit Sub
        End If
        ss = combo__shomareh.SelectedValue.ToString
        shomareh.Text = ss
        namayesh_factor()

    End Sub

    ''' <summary>
    ''' Shows the voucher given in shomareh_sanad_hesabdari and tarikh_sanad_hesabdari. The global
    ''' number is cleared so the next page_Loaded does not show it again.
    ''' </summary>
    Private Sub faktor_moshakhas()

        checbox_eslah.IsChecked = False
        shomareh.Text = shomareh_sanad_hesabdari
        shomareh_sanad_hesabdari = ""
        tarikh_persianDatePicker.text = tarikh_sanad_hesabdari
        namayesh_factor()

    End Sub

    ''' <summary>
    ''' Steps back one voucher. An empty grid while the combo is on its last item means an unsaved
    ''' new voucher, so the index stays and the last saved voucher is shown. Index -1 is clamped to
    ''' 0.
    ''' </summary>
    Private Sub faktor_ghabli()
        checbox_eslah.IsChecked = False
        Try
            If grid.VisibleRowCount = 0 And combo__shomareh.SelectedIndex = combo__shomareh.Items.Count - 1 Then
                combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex
            Else
                combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex - 1

            End If


        Catch ex As Exception

        End Try

        If combo__shomareh.SelectedIndex < 0 Then combo__shomareh.SelectedIndex = 0
        combo__shomareh_SelectionChanged()
    End Sub

    ''' <summary>
    ''' Steps forward one voucher by combo index; the result is loaded by
    ''' combo__shomareh_SelectionChanged.
    ''' </summary>
    Private Sub faktor_badi()
        checbox_eslah.IsChecked = False
        combo__shomareh.SelectedIndex = combo__shomareh.SelectedIndex + 1
        combo__shomareh_SelectionChanged()

    End Sub

    Private Sub avalin_faktor()
        checbox_eslah.IsChecked = False
        combo__shomareh.SelectedIndex = 0
        combo__shomareh_SelectionChanged()

    End Sub

    Private Sub akharin_faktor()
        checbox_eslah.IsChecked = False
        combo__shomareh.SelectedIndex = combo__shomareh.Items.Count - 1
        combo__shomareh_SelectionChanged()
    End Sub

    ''' <summary>
    ''' Clears the entry fields and prepares a new voucher numbered one more than the last number in
    ''' the list. For example, a last entry of 57 gives 58 for both shomareh and shomareh_farei.
    ''' </summary>
    Private Sub factorjadid()
        combo_kol.SelectedIndex = -1
        combo_moein.SelectedIndex = -1
        textbox_sharh.Text = ""
        jam = 0
        tarikh_shomareh_old = ""
        factor_new = True
        sabt.ischecked = False
        label_auto.Visibility = Visibility.Hidden
        checbox_eslah.IsChecked = False
        Dim max_tarikh
        ' Today's date is used when it is inside the fiscal year. Otherwise the latest date saved
        ' for sal_mali is used, or tarikh_roz_sal() when there are no rows.
        If Not kontrol_tarikh_salmali(tarikh_roz) Then

            max_tarikh =
                tak_Data(
                    "select  isnull(max(tarikh),'" + tarikh_roz_sal() +
                    "')   from hesab_asnad_auto where bayegani='" & sal_mali & "'")

        Else
            max_tarikh = tarikh_roz

        End If
        ' The default date is applied only when the picker's text sorts below "1100/01/01", so an
        ' existing date is kept.
        If tarikh_persianDatePicker.text < "1100/01/01" Then tarikh_persianDatePicker.text = max_tarikh
        combo__shomareh.SelectedIndex = combo__shomareh.Items.Count - 1
        shomareh_jadid =
            (Convert.ToInt32(combo__shomareh.SelectedValue) + 1).ToString
        shomareh_farei.Text = shomareh_jadid
        shomareh.Text = shomareh_jadid
        grid.ItemsSource = Nothing
        combo_sathe5.SelectedIndex = -1
        combo_sathe6.SelectedIndex = -1
        combo_kol.Focus()
    End Sub

    ''' <summary>
    ''' Attached to the month box of the date picker. A key press there reloads the voucher for the
    ''' current number and date once the date passes the fiscal-year check.
    ''' </summary>
    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(sender As Object, e As KeyEventArgs)

        Try

            If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
                msgbox1("تاریخ فوق در محدوده سال مالی  " + shoroe_sal + " تا " + payan_sal + "  نمی باشد", "پیام سیستم", 1)
                tarikh_persianDatePicker.Focus()
                Exit Sub
            End If
            namayesh_factor()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub shomareh_KeyDown(sender As Object, e As KeyEventArgs) Handles shomareh.KeyDown
        ' Enter jumps to the date picker and also loads the typed number: it selects it in
        ' combo__shomareh and reloads the grid.
        If e.Key = Key.Enter And Not new_record Then
            tarikh_persianDatePicker.Focus()
        End If
        If e.Key = Key.Enter Then
            combo__shomareh.SelectedValue = shomareh.Text
            namayesh_factor()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid for the shown number, rebuilds the balance from the debit and credit
    ''' columns, and flags a new voucher when the first row has no positive id. The date-plus-number
    ''' cache skips reloading when nothing has changed.
    ''' </summary>
    Private Sub namayesh_factor()
        Dim bedehkar, bestankar As Double
        Try
            If tarikh_persianDatePicker.text + shomareh.Text = tarikh_shomareh_old Then Exit Sub

            grid_update()
            jam = 0
            For i As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1
                bedehkar = num(grid.GetCellValue(i, "debit").ToString())
                bestankar = num(grid.GetCellValue(i, "credit").ToString())
                jam = jam + bedehkar - bestankar
            Next
            text_maneh.Text = format_number_ril(jam)
            ' With no rows, GetCellValue gives no id, so the voucher is treated as new and the
            ' next save reloads the number list.
            If Not grid.GetCellValue(0, "id") > 0 Then factor_new = True
        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " + shomareh.Text + " تاریخ " + tarikh, "پیام سیستم", 1)
        End Try
        ' The cache is updated even after an error, so the same date and number are not retried
        ' until something clears it.
        tarikh_shomareh_old = tarikh_persianDatePicker.text + shomareh.Text
    End Sub

    Private Sub sabt_kol_factor()

    End Sub

    ''' <summary>
    ''' Restores the content saved by button_namayesh_sanad_Click.
    ''' </summary>
    Private Sub exit_form(sender As Object, e As RoutedEventArgs)
        Content = _Content
    End Sub

    ''' <summary>
    ''' Passes the current row's level-three name in name_hesab_daftar before setting
    ''' wind_nemoneh_box; with no current row the name is left as it was.
    ''' </summary>
    Private Sub namayesh_daftar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_daftar.MouseDown
        Try


            Try
                name_hesab_daftar = CType(grid.CurrentItem, DataRowView)("tafzil_1_name").ToString

            Catch ex As Exception
            End Try

            wind_nemoneh_box.Text = "دفتر حساب"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the source of the double-clicked row, chosen by the sixth character of shomareh_auto.
    ''' This counts from the start, unlike grid_SelectedItemChanged, which counts from the end. It
    ''' does nothing while the F5 edit column is shown.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        If fild_chek.Visible Then
            Exit Sub
        End If
        noe_factor_bazdidi = Convert.ToInt32(
            Right(Left(CType(grid.CurrentItem, DataRowView)("shomareh_auto").ToString, 6), 1))
        ' Kind 1 creates a dafdar_moi_tafzil preset with the row's level-three name, after
        ' dasrasi_user_form_loaded allows it, and attaches it to a Win_Nemoneh.
        If noe_factor_bazdidi = 1 Then
            Try
                Try
                    name_hesab_daftar = CType(grid.CurrentItem, DataRowView)("tafzil_1_name").ToString
                Catch ex As Exception
                End Try

                Dim dafdari As New dafdar_moi_tafzil
                If Not dasrasi_user_form_loaded(dafdari.Uid) Then
                    Exit Try
                End If
                dafdari.searchControl.Text = name_hesab_daftar
                Dim window_daftar As New Win_Nemoneh

                window_daftar.user_control = dafdari
            Catch ex As Exception
            End Try


        Else
            ' Kinds 2 to 5 put the row's shomareh_factor and date into the matching global pair
            ' and a label into wind_nemoneh_box; any other kind only copies the level-three name.
            If noe_factor_bazdidi = 2 Then
                shomareh_factor_kharid = CType(grid.CurrentItem, DataRowView)("shomareh_factor").ToString
                tarikh_factor_kharid = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "خرید"
            End If

            If noe_factor_bazdidi = 3 Then
                shomareh_factor_frosh = CType(grid.CurrentItem, DataRowView)("shomareh_factor").ToString
                tarikh_factor_frosh = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "فروش"

            ElseIf noe_factor_bazdidi = 4 Then
                shomareh_factor_daryaft = CType(grid.CurrentItem, DataRowView)("shomareh_factor").ToString
                tarikh_factor_daryaft = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "دریافت ها"

            ElseIf noe_factor_bazdidi = 5 Then
                shomareh_factor_pardakht = CType(grid.CurrentItem, DataRowView)("shomareh_factor").ToString
                tarikh_factor_pardakht = CType(grid.CurrentItem, DataRowView)("tarikh").ToString
                wind_nemoneh_box.Text = "پرداخت ها"

            Else
                name_hesab_daftar = CType(grid.CurrentItem, DataRowView)("tafzil_1_name").ToString
            End If
        End If

    End Sub

    ''' <summary>
    ''' When the debit box is 0 and the balance is positive, the credit box is prefilled with the
    ''' balance, so the next row balances the voucher. For example, debits of 1000 against credits
    ''' of 400 give a credit of 600.
    ''' </summary>
    Private Sub textbox_credit_GotFocus(sender As Object, e As RoutedEventArgs) Handles textbox_credit.GotFocus
        Try
            If textbox_debit.EditValue > 0 Then textbox_credit.EditValue = 0
            If textbox_debit.EditValue = 0 Then
                If jam > 0 Then textbox_credit.EditValue = jam

            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every key in the control before the child controls see it. Enter sends a Tab press
    ''' and release (flag 2 is the key-up event), so Enter moves to the next field. Control with
    ''' Left, Right, Home or End moves between vouchers, F5 toggles the grid edit mode, and Insert
    ''' starts a new voucher.
    ''' </summary>
    Private Sub stack_vorod_data_1_PreviewKeyDown(sender As Object, e As KeyEventArgs) _
           Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

        If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
            ' Control+Left calls faktor_badi (next) and Control+Right calls faktor_ghabli
            ' (previous).
            If e.Key = Key.Left Then
                faktor_badi()
                Exit Sub
            End If
            If e.Key = Key.Right Then
                faktor_ghabli()
                Exit Sub
            End If
            If e.Key = Key.Home Then
                avalin_faktor()
                Exit Sub
            End If

            If e.Key = Key.[End] Then
                akharin_faktor()
                Exit Sub
            End If
        End If

        If e.Key = Key.F5 Then
            ' F5 shows or hides fild_chek and switches the grid between cell editing and row
            ' navigation; e.Handled stops the grid from handling F5 as well.
            fild_chek.Visible = Not fild_chek.Visible
            view.AllowEditing = fild_chek.Visible
            If fild_chek.Visible Then
                view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
            End If
            If Not fild_chek.Visible Then
                view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Row
            End If
            e.Handled = True
        End If

        If e.Key = Key.Insert Then
            factorjadid()
        Else
            old_key = e.Key
        End If
    End Sub

    ''' <summary>
    ''' First step of the eslah_ejbari sequence; a second click here returns it to 0.
    ''' </summary>
    Private Sub label_shomareh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_shomareh.MouseDown
        If eslah_ejbari = 0 Then
            eslah_ejbari = 1
        Else
            eslah_ejbari = 0

        End If
    End Sub

    Private Sub label_sharh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_sharh.MouseDown
        If eslah_ejbari = 1 Then
            eslah_ejbari = 2
        Else
            eslah_ejbari = 0
        End If
    End Sub

    Private Sub label_hesab_moein_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_hesab_moein.MouseDown
        If eslah_ejbari = 2 Then
            eslah_ejbari = 3
        Else
            eslah_ejbari = 0
        End If
    End Sub

    ''' <summary>
    ''' The exit image of the new asnad_mandehdar is hooked so that closing it reloads the number
    ''' list and shows the last voucher.
    ''' </summary>
    Private Sub image_asnad_mandeh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_asnad_mandeh.MouseDown
        Dim ashkhas_dar_yaft_new_form As New asnad_mandehdar
        AddHandler ashkhas_dar_yaft_new_form.image_exit.MouseDown, AddressOf exit_form_asnad_mandehdar
    End Sub

    Private Sub exit_form_asnad_mandehdar()
        Me.shomareh_update_data()
        Me.akharin_faktor()

    End Sub

    Private Sub namayesh_sorat_hesab_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles _
        namayesh_sorat_hesab.MouseDown
        name_hesab_daftar = combo_tafzil.Text

        wind_nemoneh_box.Text = "صورت حساب"

    End Sub

    Private Sub namayesh_tafzil_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_tafzil.MouseDown
        wind_nemoneh_box.Text = "تعریف حسابها و هزینه های تفصیلی"

    End Sub

    Private Sub namayesh_ashkhas_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles namayesh_ashkhas.MouseDown
        wind_nemoneh_box.Text = "اطلاعات اولیه اشخاص و شرکتها"


    End Sub

    ''' <summary>
    ''' Appends a mirror of the voucher: every row with the shown date and shomareh_update is
    ''' inserted again with debit and credit swapped and atf empty. For example, a row with debit
    ''' 500 gets a partner with credit 500. Automatic, registered or unpermitted vouchers are
    ''' refused.
    ''' </summary>
    Private Sub image_makos_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_makos.MouseDown
        If label_auto.Visibility = Visibility.Visible Then
            payam_msgbox("امکان استفاده برای اسناد اتوماتیک وجود ندارد")

            Exit Sub
        End If
        If sabt.ischecked Then
            Exit Sub
        End If
        If Not dasrasi_sabt_save(Uid, tarikh_persianDatePicker.text) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Exit Sub

        End If
        Dim ss As String
        If msgbox_eslah(" آیا مایلید معکوس رکورد های جاری به سند اضافه شود", MessageBoxButton.YesNo, "سند معکوس  ") _
               = MessageBoxResult.Yes Then
            ss = "insert hesab_asnad_auto " + _
                 "Select  id_other, tarikh, shomareh, shomareh_auto, moi_id, tafzil_1, tafzil_2, tafzil_3, modir_id, noe, " +
                 "shomareh_factor, tarikh_factor, kod_hesabdar, sabt, tarikh_eslah_sanad, kod_eslah_konandeh, sharh," +
                 "credit as debit,  debit as credit, vazn, vazn_darsadi, tedad, ojrat, '' as atf, bayegani, shomareh_update, sabt_kol " +
                 "  FROM hesab_asnad_auto  where  tarikh ='" + matn_sql(tarikh_persianDatePicker.text) + "' and  shomareh_update  = '" +
                 matn_sql(shomareh.Text) + "'"

            sqlExecute(ss)
            grid_update()
            payam_msgbox("اقلام معکوس اضافه شد")
        End If

    End Sub

    ''' <summary>
    ''' Copies the shown voucher into a new one. The source date and number are saved, factorjadid
    ''' assigns the next number, and the rows are reinserted with that number and the picker's date,
    ''' noe set to 0 and atf empty. factorjadid keeps the picker's date unless it sorts below
    ''' "1100/01/01".
    ''' </summary>
    Private Sub image_kopy_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_kopy.MouseDown
        If label_auto.Visibility = Visibility.Visible Then
            payam_msgbox("امکان استفاده برای اسناد اتوماتیک وجود ندارد")

            Exit Sub
        End If
        If Not dasrasi_sabt_save(Uid, tarikh_persianDatePicker.text) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Exit Sub

        End If

        If msgbox_eslah("آیا مایلید سند جاری کپی شود", MessageBoxButton.YesNo, "کپی سند ") = MessageBoxResult.Yes _
            Then
            Dim tarikh_sanad_kopy As String = tarikh_persianDatePicker.text
            Dim shomareh_sanad_kopy As String = shomareh.Text
            factorjadid()
            Dim ss As String
            ss = "insert hesab_asnad_auto " +
                 "Select  id_other, '" + matn_sql(tarikh_persianDatePicker.text) + "', '" + matn_sql(shomareh.Text) +
                 "', shomareh_auto, moi_id, tafzil_1, tafzil_2, tafzil_3, modir_id, 0, " +
                 "shomareh_factor, tarikh_factor, kod_hesabdar, sabt, tarikh_eslah_sanad, kod_eslah_konandeh, sharh, " +
                 "debit,   credit, vazn, vazn_darsadi, tedad, ojrat, '' as atf, bayegani, '" + matn_sql(shomareh.Text) +
                 "', sabt_kol " +
                 "  FROM hesab_asnad_auto  where  tarikh ='" + matn_sql(tarikh_sanad_kopy) +
                 "' and  shomareh_update  = '" + matn_sql(shomareh_sanad_kopy) + "'"
            sqlExecute(ss)
            grid_update()
            ' The new number is in the list only after the insert, so the list is reloaded and the
            ' last entry, the copy, is shown.
            Me.shomareh_update_data()
            combo__shomareh.SelectedIndex = combo__shomareh.Items.Count - 1

            Me.akharin_faktor()
            payam_msgbox("سند شماره  " + shomareh_sanad_kopy + "  در سند شماره " + shomareh.Text + " کپی شد ")


        End If
    End Sub

    ''' <summary>
    ''' Fills the number combo from dbo.shomareh_asnad_hesabdari, passing 1 when chek_asnad_automat
    ''' is checked and 0 otherwise.
    ''' </summary>
    Private Sub shomareh_update_data()
        If chek_asnad_automat.IsChecked = True Then
            combo__shomareh.ItemsSource =
                databasetable(" select * from dbo.shomareh_asnad_hesabdari(" + "1" + ") ").DefaultView
        Else
            combo__shomareh.ItemsSource =
                databasetable(" select * from dbo.shomareh_asnad_hesabdari(" + "0" + ") ").DefaultView

        End If

    End Sub

    ''' <summary>
    ''' Clicking the balance fills the amount that would zero it: a negative balance of -300 puts
    ''' 300 in debit, and a positive one goes into credit.
    ''' </summary>
    Private Sub text_maneh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles text_maneh.MouseDown
        If jam < 0 Then
            textbox_debit.EditValue = -jam
            textbox_credit.EditValue = 0
        Else
            textbox_credit.EditValue = jam
            textbox_debit.EditValue = 0

        End If

    End Sub

    Private Sub label_mandeh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_mandeh.MouseDown
        text_maneh.Text = format_number_ril(jam)

    End Sub

    ''' <summary>
    ''' Checks that the current row's debit-side moein shares its first character with the moein
    ''' whose sanad_auto is 700, or that its credit-side moein shares its first character with the
    ''' one for 629. It then tags the matching rows with id_other 1 or 2 and atf 6000700, and opens
    ''' arzesh_afzodeh_replace. Rows with id_other 21 or 22 are left out of the tagging.
    ''' </summary>
    Private Sub image_daraei_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_daraei.MouseDown
        Try
            If label_auto.Visibility = Visibility.Visible Then
                payam_msgbox("امکان استفاده برای اسناد اتوماتیک وجود ندارد")

                Exit Sub

            End If
            If Not dasrasi_sabt_save(Uid, tarikh_persianDatePicker.text) Then
                payam_msgbox("این امکان  برای شما تعریف نشده")
                Exit Sub

            End If

            Dim moi_arzegh, moi_arzesh, bedehi_havale, havale_bestankar As String
            moi_arzesh = tak_Data("SELECT TOP (1) id   FROM   dbo.hesab_moi  WHERE (sanad_auto = 700)")
            moi_arzegh = tak_Data("SELECT TOP (1) id   FROM   dbo.hesab_moi  WHERE (sanad_auto = 629)")
            bedehi_havale = tak_Data("select moi_id from hesab_asnad_auto where id ='" & CType(grid.CurrentItem, DataRowView)("id") _
                                     & "'  and debit>0 and  isnull(id_other,0) not in (21,22)  ")
            havale_bestankar = tak_Data("select moi_id from hesab_asnad_auto where id ='" & CType(grid.CurrentItem, DataRowView)("id") _
                                        & "'  and credit>0  and  isnull(id_other,0) not in (21,22) ")
            If Left(bedehi_havale, 1) = Left(moi_arzesh, 1) Or _
                Left(havale_bestankar, 1) = Left(moi_arzegh, 1) Then
            Else
                payam_msgbox("فقط پرداخت های هزینه و یا دریافت های درآمد مشمول ارزش افزوده می شود ")
                Exit Sub
            End If

            Dim arzesh_afzodeh As New arzesh_afzodeh_replace
            ' The grid is reloaded when the opened control unloads.
            AddHandler arzesh_afzodeh.Unloaded, AddressOf grid_update
            If Left(bedehi_havale, 1) = Left(moi_arzesh, 1) Then

                sqlExecute("update  hesab_asnad_auto  set id_other =1  , atf='6000700' " +
                           "where debit>0 and tarikh ='" + tarikh_persianDatePicker.text + "' and shomareh_update ='" &
                           CType(grid.CurrentItem, DataRowView)("shomareh") & "' and  isnull(id_other,0) not in (21,22)")
            End If

            If Left(havale_bestankar, 1) = Left(moi_arzegh, 1) Then

                sqlExecute("update  hesab_asnad_auto  set id_other =2  , atf='6000700' " +
                           "where credit >0 and tarikh ='" + tarikh_persianDatePicker.text + "' and shomareh_update ='" &
                           CType(grid.CurrentItem, DataRowView)("shomareh") & "' and  isnull(id_other,0) not in (21,22)")
            End If


            If Left(bedehi_havale, 1) = Left(moi_arzesh, 1) Then
                arzesh_afzodeh.id_sanad =
                    tak_Data("select id from  hesab_asnad_auto where debit>0 and tarikh ='" +
                             tarikh_persianDatePicker.text + "' and shomareh_update ='" & CType(grid.CurrentItem, DataRowView)("shomareh") _
                             & "' and  isnull(id_other,0) not in (21,22)")
                arzesh_afzodeh.noe = 1

            End If
            ' When both sides match, this assignment runs last, so id_sanad is the credit row and
            ' noe is 2.
            If Left(havale_bestankar, 1) = Left(moi_arzegh, 1) Then
                arzesh_afzodeh.id_sanad =
                    tak_Data("select id from  hesab_asnad_auto where credit >0 and tarikh ='" +
                             tarikh_persianDatePicker.text + "' and shomareh_update ='" & CType(grid.CurrentItem, DataRowView)("shomareh") _
                             & "' and  isnull(id_other,0) not in (21,22)")

                arzesh_afzodeh.noe = 2

            End If
            ' id_ashkhas is read from tafzil_2 of the voucher's rows with id_other 21 or 22, and
            ' ril is the current row's debit plus credit.
            arzesh_afzodeh.id_ashkhas =
                num(
                    tak_Data(
                        "select tafzil_2 from  hesab_asnad_auto where  tarikh ='" + tarikh_persianDatePicker.text +
                        "' and shomareh_update ='" & CType(grid.CurrentItem, DataRowView)("shomareh") & "' and  isnull(id_other,0)  in (21,22)"))
            arzesh_afzodeh.ril = CType(grid.CurrentItem, DataRowView)("debit") + CType(grid.CurrentItem, DataRowView)("credit")
            arzesh_afzodeh.Show()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid from dbo.vouch_filter_for_asnad for the shown number and sal_mali, with a
    ''' leading chek column set to 0.
    ''' </summary>
    Private Sub grid_update()
        grid.ItemsSource = databasetable("select 0 as chek,* from dbo.vouch_filter_for_asnad('" + matn_sql(shomareh.Text) + "','" & sal_mali & "')")

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a SQL string literal; for example, a'b
    ''' becomes a''b. Nothing becomes "".
    ''' </summary>
    Private Shared Function matn_sql(ByVal matn As String) As String
        If matn Is Nothing Then Return ""
        Return matn.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Limits combo_moein to moein ids whose first four characters equal the chosen kol id, the
    ''' same prefix rule grid_SelectedItemChanged uses, and then refreshes the description
    ''' suggestions.
    ''' </summary>
    Private Sub combo_kol_SelectedIndexChanged(sender As System.Object, e As RoutedEventArgs) Handles _
        combo_kol.SelectedIndexChanged
        combo_moein.noe_tafzil = 2
        combo_moein.sql_data_String =
            "SELECT  dbo.hesab_moi.id + '>' + dbo.hesab_moi.moi_title AS name, dbo.hesab_moi.id FROM  dbo.hesab_moi  " +
            "where LEFT(dbo.hesab_moi.id, 4)='" + combo_kol.value_combo + "' "
        combo_moein_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' On an unregistered voucher, offers as description suggestions the distinct sharh values from
    ''' sal_mali and the year before: either from noe 0 rows of the chosen moein or from the shown
    ''' voucher itself.
    ''' </summary>
    Private Sub combo_moein_SelectedIndexChanged(sender As System.Object, e As RoutedEventArgs) Handles _
        combo_moein.SelectedIndexChanged
        If sabt.checbax1.IsChecked = True Then
        Else
            textbox_sharh.sql_data_String =
                "SELECT sharh AS name, 100 AS id " +
                " FROM dbo.hesab_asnad_auto " +
                "WHERE    (bayegani = N'" & sal_mali &
                "' OR " +
                " bayegani = N'" + (sal_mali - 1).ToString + "')" +
                "  and (( moi_id='" + combo_moein.value_combo + "' and  noe=0 ) or  ( tarikh ='" +
                matn_sql(tarikh_persianDatePicker.text) + "' and  shomareh_update  = '" + matn_sql(shomareh.Text) + "'))" +
                "  GROUP BY sharh"
            textbox_sharh.text_only = True
        End If

    End Sub

    ''' <summary>
    ''' Swaps this control's Content for a sanad_jadid view after passing the shown date and number
    ''' through the globals; its exit image puts the saved content back.
    ''' </summary>
    Private Sub button_namayesh_sanad_Click(sender As Object, e As RoutedEventArgs) Handles _
        button_namayesh_sanad.Click
        _Content = Content

        tarikh_sanad_hesabdari = tarikh_persianDatePicker.text
        shomareh_sanad_hesabdari = shomareh.Text
        Dim form_sanad_jadid As New sanad_jadid
        AddHandler form_sanad_jadid.image_exit.MouseDown, AddressOf exit_form
        Content = form_sanad_jadid

    End Sub

    ''' <summary>
    ''' Gives the popup the voucher number and the sum of the debit column only (debits of 300 and
    ''' 200 give 500). It does nothing with an empty grid or while the popup is open.
    ''' </summary>
    Private Sub form_frosh_kharid_sayer1_MouseDown(sender As Object, e As MouseButtonEventArgs) _
        Handles form_frosh_kharid_sayer1.MouseDown
        Dim ril As Double
        If Not grid.VisibleRowCount >= 1 Or form_frosh_kharid_sayer1.popup_open Then Exit Sub
        For i As Integer = 0 To grid.DataController.VisibleListSourceRowCount - 1
            Dim jam As Double = num(grid.GetCellValue(i, "debit").ToString())
            ril += jam
        Next
        Dim jam_ As Double = ril
        form_frosh_kharid_sayer1.ril_sanad = jam_
        form_frosh_kharid_sayer1.shomareh_sanad = shomareh.Text
        form_frosh_kharid_sayer1.popup_open = True

    End Sub

    ''' <summary>
    ''' Jumps to the lowest shomareh_update saved on the picker's date (sorted as text) and selects
    ''' it in combo__shomareh, after the fiscal-year check.
    ''' </summary>
    Private Sub label_tarikh_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_tarikh.MouseDown
        Dim shomare_sanad As String = tak_Data("select top(1) shomareh_update from hesab_asnad_auto  " +
                                               "where tarikh='" + tarikh_persianDatePicker.text + "' " +
                                               "order by shomareh_update ").ToString
        If shomare_sanad < "0" Then Exit Sub
        shomareh.Text = shomare_sanad
        If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " + shoroe_sal + " تا " + payan_sal + "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If


        Me.combo__shomareh.SelectedValue = Me.shomareh.Text
    End Sub

    ''' <summary>
    ''' Switching between automatic and other numbering reloads the number list and shows its last
    ''' voucher.
    ''' </summary>
    Private Sub chek_asnad_automat_Checked(sender As Object, e As RoutedEventArgs) Handles chek_asnad_automat.Checked _
        , chek_asnad_automat.Unchecked
        If Not Me.IsInitialized Then
            Exit Sub
        End If

        Me.shomareh_update_data()
        Me.akharin_faktor()

    End Sub

    ''' <summary>
    ''' Double-clicking the number or date label changes the voucher's date through
    ''' shomareh_tarikh_chang. The change renumbers the fiscal year, so it is refused for automatic
    ''' vouchers and needs edit permission on the current row plus confirmation.
    ''' </summary>
    Private Sub label_shomareh_MouseDown1(sender As Object, e As MouseButtonEventArgs) Handles label_shomareh.MouseDoubleClick, _
                                                                                               label_tarikh.MouseDoubleClick
        Try

            If grid.VisibleRowCount = 0 Then Exit Sub
            If label_auto.Visibility = Visibility.Visible Then
                msgbox1("امکان اصلاح برای اسناد اتومات وجود ندارد", "", 1)
                Exit Sub
            End If
            If dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh").ToString, CType(grid.CurrentItem, DataRowView)("kod_hesabdar").ToString) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                Exit Sub
            End If
            If msgbox_hazf(
                    "درصورتی که تاریخ را تغییر دهید , کلیه شماره اسناد محدوده تاریخ قدیم و جدید تغییر داده می شود . آیا مایلید تاریخ سند تغییر کند ؟",
                    MessageBoxButton.YesNo, "تغییر تاریخ سند") <> MessageBoxResult.Yes Then Exit Sub
            Dim tarikh_copy As Object = CType(grid.CurrentItem, DataRowView)("tarikh")
            Dim shomareh_update_copy As String = shomareh.Text

            Dim shomareh_tarikh_chang_form As New shomareh_tarikh_chang(shomareh_update_copy, tarikh_copy, 5)


            ' Runs when the dialog reports OK; an unchanged date does nothing.
            AddHandler shomareh_tarikh_chang_form.okEvent, Sub()
                                                               If tarikh_copy = shomareh_tarikh_chang_form.tarikh Then _
                                                                       Exit Sub
                                                               Dim ss As String
                                                               Dim tarikh_chang As Integer = shomareh_tarikh_chang_form.shomareh
                                                               Dim tarik As String = shomareh_tarikh_chang_form.tarikh

                                                               If Not kontrol_tarikh_salmali(tarik) Then
                                                                   msgbox1(
                                                                           "تاریخ فوق در محدوده سال مالی  " + shoroe_sal +
                                                                           " تا " + payan_sal + "  نمی باشد",
                                                                           "پیام سیستم", 1)
                                                                   Exit Sub
                                                               End If

                                                               ' Only rows with noe 0 or above 1000 move to the new
                                                               ' date, matched on the old date and number.
                                                               ss =
                                                                   "update hesab_asnad_auto set tarikh='" + matn_sql(tarik) +
                                                                   "' where ( noe=0  or noe>1000 ) and tarikh='" &
                                                                   tarikh_copy &
                                                                   "' and shomareh_update= '" & matn_sql(shomareh_update_copy) _
                                                                   &
                                                                   "'"

                                                               Dim wait_wind As New WaitWind
                                                               Try
                                                                   sqlExecute(ss)
                                                               Catch ex As Exception
                                                                   payam_msgbox(ex.Message)
                                                                   Exit Sub
                                                               End Try

                                                               ' Rebuilds shomareh_auto for every row of sal_mali
                                                               ' except noe 1 to 4 through dbo.shomareh_sanad. The
                                                               ' code passed is 33 for noe 0 without atf 6313999, 3
                                                               ' for noe 0 with it, and otherwise noe itself. The
                                                               ' stored procedure is then run with argument 1.
                                                               sqlExecute(
                                                                   "update hesab_asnad_auto set shomareh_auto=dbo.shomareh_sanad(case when noe=0 and isnull(atf,0)<>6313999 then 33 when noe=0 and isnull(atf,0)=6313999 then 3 else  noe end,tarikh,shomareh ) " +
                                                                   "where bayegani ='" & sal_mali &
                                                                   "'  and not noe in(1,2,3,4) " _
                                                                   )

                                                               sqlExecute("exec dbo.asnad_shomareh_sanad_update 1")
                                                               ' Clears the load cache so the renumbered voucher is
                                                               ' reloaded.
                                                               tarikh_shomareh_old = ""

                                                               Me.shomareh_update_data()
                                                               msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)

                                                               ' Numbers may have shifted, so the voucher's new
                                                               ' number is read back through the id of the row
                                                               ' still current in the grid.
                                                               shomareh.Text =
                                                                   tak_Data(
                                                                       "select shomareh_update from hesab_asnad_auto where id='" &
                                                                       CType(grid.CurrentItem, DataRowView)("id") & "'")
                                                               tarikh_persianDatePicker.text = tarik
                                                               grid_update()
                                                               combo__shomareh.SelectedValue = Me.shomareh.Text

                                                               grid.Focus()
                                                           End Sub

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Enter in the credit box saves the row through afzodan_Click.
    ''' </summary>
    Private Sub textbox_credit_KeyDown(sender As Object, e As KeyEventArgs) Handles textbox_credit.KeyDown
        Try


            If e.Key = Key.Enter Then afzodan_Click(Nothing, Nothing)

        Catch ex As Exception

        End Try

    End Sub


    Private Sub textbox_debit_KeyDown(sender As Object, e As KeyEventArgs) Handles textbox_debit.KeyDown
        Try
            ' Enter saves from the debit box only when the debit is positive, zeroing credit
            ' first; with a zero debit, Enter just moves focus on to the credit box.
            If e.Key = Key.Enter And textbox_debit.EditValue > 0 Then
                textbox_credit.EditValue = 0
                afzodan_Click(Nothing, Nothing)
            End If

        Catch ex As Exception

        End Try

    End Sub


End Class
