Imports DevExpress.Xpf.Grid
Imports DevExpress.Data.Filtering
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports System.Data
Imports DevExpress.Xpf.Printing
Imports System.Windows.Controls
Imports System.Windows.Input

''' <summary>
''' Account-statement screen for one person or detail account picked in comboashkhas. namayesh loads
''' the grid from one of several dbo table functions, chosen by the summary/detail mode, the marker
''' text in the account name and the tasvihe flag. The year buttons and the chek_kol option change
''' the shared fiscal year (sal_mali) in place, and Unloaded puts it back.
''' </summary>
Public Class sorat_hesab


    ''' <summary>
    ''' Read through its backing field _taghir_sal. The year buttons set it to True; after that,
    ''' namayesh resets the date picker to the start of the year instead of jumping to the last row.
    ''' </summary>
    Public Property taghir_sal As Boolean = False

    ''' <summary>
    ''' combo_ask is filled once here with every ashkhas row as a DataView. namayesh later only
    ''' moves its SelectedValue to the chosen id.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Uid = "صورتحساب اشخاص"

        combo_ask.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.ashkhas").DefaultView
    End Sub


    ''' <summary>
    ''' True only until the end of the first Loaded, so the remembered account name_hesab_daftar is
    ''' reopened once even if Loaded fires again.
    ''' </summary>
    Dim start As Boolean = True
    ''' <summary>
    ''' Win32 virtual-key code for Tab, passed to keybd_event to turn Enter into focus movement.
    ''' </summary>
    Private Const VK_TAB As Byte = 9

    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The font size is read from ini section "sorat", key "font" (default 16). The font
        ' control allows 10 to 30, and each change is applied and written back to the same key.
        Dim font_T As Integer = read_Write_IniFile("sorat", "font", 16, False)
        Me.FontSize = font_T
        Dim font As New font_kam_ziad("فونت", 10, 30, font_T)
        AddHandler font.kam_ziad_Event, Sub()
                                            Me.FontSize = font.value_kam_ziad
                                            read_Write_IniFile("sorat", "font", font.value_kam_ziad, True)
                                        End Sub
        stack_font.Children.Add(font)


        ' The filter helper works on the tarikh column of this grid. The print handler likewise
        ' only turns filters that start with [tarikh] into SQL.
        _filter_grid.n_fild = "tarikh"
        _filter_grid.n_grid = grid

        data_navigator1.grid_name = grid
        data_navigator1.view_name = view
        data_navigator1.tedad_radif = 12
        tarikh_persianDatePicker.Text = tarikh_roz
        comboashkhas.Focus()
        ' The combo lists ashkhas names together with tafzil rows of tepe 4. Type 81 here matches
        ' the '81' permission lookup against tafzil_no in namayesh.
        comboashkhas.sql_data_String = "select    name,id FROM ashkhas union all select name,id from tafzil where tepe=4"
        comboashkhas.noe_tafzil = 81
        comboashkhas.SelectedIndex = 0
        ' On the first load with a remembered name, Text is cleared, set to that name, and
        ' namayesh runs. Any error there is ignored so the window still opens.
        If name_hesab_daftar <> "" And start = True Then
            comboashkhas.Text = ""
            comboashkhas.Text = name_hesab_daftar
            Try
                namayesh()
            Catch ex As System.Exception

            End Try


        Else
            comboashkhas.Text = ""

        End If
        ' This runs after namayesh, so the date picker always ends at shoroe_sal after loading,
        ' whatever row namayesh picked.
        start = False
        tarikh_persianDatePicker.Text = shoroe_sal
    End Sub

    ''' <summary>
    ''' Text of the radif of the checkpoint row kept in ashkhas_sayer.control_sorat_hesab. "0" means
    ''' no checkpoint. Rows with radif up to this value get control_hesab = 1 in the grid queries.
    ''' </summary>
    Dim control_sorat_hesab As String = "0"


    ''' <summary>
    ''' One handler serves several navigation images and picks the action from the clicked Image's
    ''' Name. Its Effect is cleared first.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

        DirectCast(e.Source, Image).Effect = Nothing
        If DirectCast(e.Source, Image).Name.ToString = "ghbli" Then
            faktor_ghabli()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "badi" Then
            faktor_badi()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "factor_jadid" Then
            factorjadid()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "avalin_factor" Then
            avalin_faktor()
        End If
        If DirectCast(e.Source, Image).Name.ToString = "akharin_factor" Then
            akharin_faktor()
        End If
    End Sub

    ''' <summary>
    ''' Steps to the previous account. If the index did not change, it is decremented once more, and
    ''' a result below 0 becomes 0. For example, from index 0 the index goes to -1 and is clamped
    ''' back to 0. Any exception also resets to 0, and the statement always reloads.
    ''' </summary>
    Private Sub faktor_ghabli()

        Try
            Dim tedad_items As Integer = comboashkhas.SelectedIndex
            comboashkhas.SelectedIndex = comboashkhas.SelectedIndex - 1


            If tedad_items = comboashkhas.SelectedIndex Then
                comboashkhas.SelectedIndex = comboashkhas.SelectedIndex - 1
            End If
            If comboashkhas.SelectedIndex < 0 Then
                comboashkhas.SelectedIndex = 0
            End If


        Catch ex As System.Exception
            comboashkhas.SelectedIndex = 0
        End Try
        namayesh()
    End Sub

    ''' <summary>
    ''' Mirror of faktor_ghabli. An index past Items.Count - 1 is clamped to the last item, but an
    ''' exception sends the selection to 0, not to the end.
    ''' </summary>
    Private Sub faktor_badi()
        Try
            Dim tedad_items As Integer = comboashkhas.SelectedIndex
            comboashkhas.SelectedIndex = comboashkhas.SelectedIndex + 1


            If tedad_items = comboashkhas.SelectedIndex Then
                comboashkhas.SelectedIndex = comboashkhas.SelectedIndex + 1
            End If
            If comboashkhas.SelectedIndex > comboashkhas.Items.Count - 1 Then
                comboashkhas.SelectedIndex = comboashkhas.Items.Count - 1
            End If

        Catch ex As System.Exception
            comboashkhas.SelectedIndex = 0
        End Try
        namayesh()


    End Sub
    ''' <summary>
    ''' namayesh runs even if setting index 0 throws, for example when the list is empty.
    ''' </summary>
    Private Sub avalin_faktor()
        Try

            comboashkhas.SelectedIndex = 0

        Catch ex As System.Exception


        End Try
        namayesh()

    End Sub
    Private Sub akharin_faktor()


        Try
            comboashkhas.SelectedIndex = comboashkhas.Items.Count - 1
        Catch ex As System.Exception

        End Try
        namayesh()


    End Sub
    Private Sub factorjadid()

    End Sub

    ''' <summary>
    ''' Exports the grid as currently shown, passing a fixed title and the account name.
    ''' </summary>
    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, "صورت حساب ", comboashkhas.Text)
    End Sub

    ''' <summary>
    ''' Enter anywhere in the window is replaced by a synthetic Tab press, key-down then key-up
    ''' (flag 2), so focus moves to the next control.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' The window's tunnelling PreviewKeyDown runs before this one, so Enter here both sends Tab
    ''' and loads the statement.
    ''' </summary>
    Private Sub comboashkhas_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles comboashkhas.PreviewKeyDown
        If e.Key = Key.Enter Then
            namayesh()
        End If
    End Sub

    ''' <summary>
    ''' True while namayesh refills the grid, so grid_SelectedItemChanged does not overwrite the
    ''' date picker. Only the "jump to last row" path sets it back to False; the checkpoint and
    ''' changed-year paths leave it True.
    ''' </summary>
    Dim grid_new_data As Boolean
    Private Sub namayesh()
        Try
            grid_new_data = True
            ' With no selected value, the id is looked up by the remembered name. If that name is
            ' empty, he stays 0 and 0 becomes the value.
            If comboashkhas.value_combo = Nothing Then
                Dim he As Integer
                If name_hesab_daftar > "" Then
                    he = tak_Data("select isnull(id,0) from ashkhas where name=N'" & Replace(name_hesab_daftar, "'", "''") & "' ")
                End If
                comboashkhas.value_combo = he

            End If

            control_sorat_hesab = tak_Data("SELECT control_sorat_hesab  FROM ashkhas_sayer where id=N'" & comboashkhas.value_combo & "' ").ToString
            ' An account with no ashkhas_sayer row or an empty value is treated as having no
            ' checkpoint.
            If control_sorat_hesab = "" Then control_sorat_hesab = "0"


            ' Users with noe_user above 1 are stopped when tafzil_no holds a type-81 row for this
            ' id. The count is compared as text against "0".
            If noe_user > 1 And tak_Data("SELECT COUNT(id) FROM tafzil_no  where noe_tafzil ='81' and id_tafzil='" & comboashkhas.value_combo & "'").ToString > "0" Then
                payam_msgbox("امکان نمایش صورت حساب برای شما تعریف نشده است")
                Exit Sub
            End If
            ' Names containing the marker text use the motafaregheh functions, capped at 1000 rows
            ' and passed noe_hesabdari alone. Other accounts add kolsal. For example,
            ' noe_hesabdari 1 with chek_kol ticked passes 11.
            If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                If noe_sorat_kol_joze = 0 Then
                    grid.ItemsSource = databasetable("select top(1000) case when  radif <= '" & control_sorat_hesab & "' then 1  else 0 end as control_hesab,* from dbo.sorat_hesab_kol_motafaregheh('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")")
                End If
                If noe_sorat_kol_joze = 1 Then
                    grid.ItemsSource = databasetable("select  top(1000)  case when  radif <= '" & control_sorat_hesab & "' then 1  else 0 end as control_hesab,* from dbo.sorat_hesab_motafaregheh('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")")
                End If
            Else
                If noe_sorat_kol_joze = 0 Then
                    grid.ItemsSource = databasetable("select   case when  radif <= '" & control_sorat_hesab & "' then 1  else 0 end as control_hesab,* from dbo.sorat_hesab_kol('" & comboashkhas.value_combo & "'," & (noe_hesabdari + kolsal) & ")")
                End If
                If noe_sorat_kol_joze = 1 Then
                    grid.ItemsSource = databasetable("select   case when  radif <= '" & control_sorat_hesab & "' then 1  else 0 end as control_hesab,* from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & (noe_hesabdari + kolsal) & ")")
                End If
                ' When sorat_hesab_tasvihe is set, this query replaces whichever summary or detail
                ' source was just assigned.
                If sorat_hesab_tasvihe = True Then
                    grid.ItemsSource = databasetable("select   case when  radif <= '" & control_sorat_hesab & "' then 1  else 0 end as control_hesab,* from dbo.sorat_hesab_tasvihe('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")")
                End If
            End If

            combo_ask.SelectedValue = comboashkhas.value_combo
            name_hesab_daftar = comboashkhas.Text
            If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                lab_mandeh_ril.Visibility = Windows.Visibility.Hidden
                text_mandeh_ril.Visibility = Windows.Visibility.Hidden
            Else
                lab_mandeh_ril.Visibility = Windows.Visibility.Visible
                text_mandeh_ril.Visibility = Windows.Visibility.Visible

                ' A positive balance gets the "owes us" label and anything else, zero included,
                ' the "we owe" label. The same signed value is formatted in both cases, so 250000
                ' and -250000 differ only in the label.
                Dim tedad_doreh_eteraz As Double = num(tak_Data("select dbo.mandeh_sorat_hesab_new('" & comboashkhas.value_combo & "')"))
                If tedad_doreh_eteraz > 0 Then
                    lab_mandeh_ril.Content = "بدهی ریالی ایشان به ما"
                    text_mandeh_ril.Text = format_number_ril_fix(tedad_doreh_eteraz)
                Else
                    lab_mandeh_ril.Content = "طلب ریالی  ایشان از ما"
                    text_mandeh_ril.Text = format_number_ril_fix(tedad_doreh_eteraz)
                End If

                ' Only non-marker accounts update kode_hesab_daftar and the mobile/address line.
                ' Marker accounts keep the previous text there.
                kode_hesab_daftar = comboashkhas.value_combo
                mob_adress.Content = tak_Data("select top(1) 'همراه'+'( '+mobile_1  +' ) '+ isnull(address,'')  from ashkhas  where id='" & comboashkhas.value_combo & "'")
            End If
            ' With a checkpoint, focus starts at row 0 and moves down until the row whose radif
            ' equals it. a is left at that row, or at VisibleRowCount when none matches, and the
            ' picker takes the date of the row after it. For example, a match at row 4 shows the
            ' date of row 5.
            If control_sorat_hesab > "0" Then
                view.MoveFocusedRow(0)
                Dim a As Integer
                For a = 0 To grid.VisibleRowCount - 1
                    If (grid.GetCellValue(a, "radif")).ToString = control_sorat_hesab Then
                        Exit For
                    End If
                    view.MoveFocusedRow(view.FocusedRowHandle + 1)
                    grid.SelectItem(view.FocusedRowHandle)
                Next
                If grid.IsValidRowHandle(a + 1) Then tarikh_persianDatePicker.Text = (grid.GetCellValue(a + 1, "tarikh")).ToString

            Else
                ' Without a checkpoint, the grid normally focuses the last row and re-enables date
                ' syncing. After a year change, it instead resets the picker to the new start of
                ' year.
                view.MoveFocusedRow(view.FocusedRowHandle + 1)
                If _taghir_sal = False Then
                    view.MoveLastRow()
                    grid.SelectItem(view.FocusedRowHandle)
                    grid_new_data = False
                Else
                    tarikh_persianDatePicker.Text = shoroe_sal
                End If


            End If
        Catch ex As System.Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ItemArray positions 2, 3 and 4 are read as kind, date and number, so this relies on the
    ''' column order returned by the statement functions. An empty selection throws and is silently
    ''' ignored.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            Dim noe_moi As Integer = DirectCast(grid.SelectedItem, DataRowView).Row.ItemArray(2)
            Dim shomare_sanad = DirectCast(grid.SelectedItem, DataRowView).Row.ItemArray(4)
            Dim tarikh = DirectCast(grid.SelectedItem, DataRowView).Row.ItemArray(3)

            ' In all-years mode, sal_mali is switched to the year of the row's date while the
            ' globals are set, then restored at the end. sal_asli keeps the first original year.
            If chek_kol.IsChecked = True Then
                If sal_asli = "" Then sal_asli = sal_mali
                sal_mali = tak_Data("select [dbo].[sal_mali]('" & tarikh & "')")
                taeinsalmali()
            End If

            ' Kind codes: below 6 or 12 are accounting vouchers, 6/7 purchase, 8/9 sale, 10
            ' receipt and 11 payment. Each sets its own number/date globals plus
            ' wind_nemoneh_box.Text; other codes set nothing.
            If noe_moi < 6 Or noe_moi = 12 Then
                shomareh_sanad_hesabdari = shomare_sanad.ToString
                tarikh_sanad_hesabdari = tarikh.ToString
                wind_nemoneh_box.Text = "اسناد حسابداری"
            End If
            If noe_moi = 6 Or noe_moi = 7 Then
                shomareh_factor_kharid = shomare_sanad.ToString
                tarikh_factor_kharid = tarikh.ToString
                wind_nemoneh_box.Text = "خرید"
            End If

            If noe_moi = 8 Or noe_moi = 9 Then
                shomareh_factor_frosh = shomare_sanad.ToString
                tarikh_factor_frosh = tarikh.ToString
                wind_nemoneh_box.Text = "فروش"
            End If
            If noe_moi = 10 Then
                shomareh_factor_daryaft = shomare_sanad.ToString
                tarikh_factor_daryaft = tarikh.ToString
                wind_nemoneh_box.Text = "دریافت ها"
            End If
            If noe_moi = 11 Then
                shomareh_factor_pardakht = shomare_sanad.ToString
                tarikh_factor_pardakht = tarikh.ToString
                wind_nemoneh_box.Text = "پرداخت ها"
            End If

            If chek_kol.IsChecked = True Then
                sal_mali = (sal_asli)
                taeinsalmali()
            End If

        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a statement report with the person's picture, the data rows and the overall totals,
    ''' then shows a preview or sends it to Telegram depending on ersal_to_telegram.
    ''' </summary>
    Private Sub image_print_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_print.MouseDown
        Try
            Dim win_print_t As New print_hesab_mandeh
            Dim ax As String = ""
            Try
                ax = tak_Data("SELECT TOP 1 image_kod froM View_ashkhas  where id ='" & comboashkhas.value_combo & "'")
            Catch ex As System.Exception

            End Try

            ' A missing image code, or one that is only the folder, falls back to 0.png in the
            ' same folder under server_dir().
            If ax = "" Or ax = ("\pic_People\") Then ax = ("\pic_People\0.png")
            ax = server_dir() & ax

            win_print_t.XrPictureBox1.Image = New System.Drawing.Bitmap(ax)
            win_print_t.XrLabel4.Text = tarikh_roz

            Dim fs = grid.FilterString
            ' Only a grid filter beginning with [tarikh] is converted to an MS SQL WHERE clause.
            ' Any other filter, or none, becomes 1=1 and is left out of the printout.
            If fs = "" Or Not Left(fs, 8) = "[tarikh]" Then
                fs = "1=1"
            Else
                fs = CriteriaToWhereClauseHelper.GetMsSqlWhere(CriteriaOperator.Parse(fs))
            End If

            ' Report rows also need tarikh at or after the picker date and a non-zero
            ' debit+credit, sorted by radif. The summary function is used in mode 0 and the
            ' detailed one otherwise.
            If noe_sorat_kol_joze = 0 Then
                win_print_t.DataSource = databasetable("select " & comboashkhas.value_combo & " as tafzil_1, '" & Replace(comboashkhas.Text, "'", "''") & "' as tafzil_1_name, 'صورت حساب کلی' as moi_title, " & "dbo.right_text(sharhsorat) as sharh,bedehi_ril as debit,talab_ril as credit,shomareh as shomareh_sanad,* from dbo.sorat_hesab_kol('" & comboashkhas.value_combo & "'," & noe_hesabdari + kolsal & ")  " & " where   " & fs & "  and tarikh>='" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "'  and bedehi_ril+talab_ril>0   order by radif ")
            Else
                win_print_t.DataSource = databasetable("select " & comboashkhas.value_combo & " as tafzil_1, '" & Replace(comboashkhas.Text, "'", "''") & "' as tafzil_1_name, 'صورت حساب' as moi_title, " & "dbo.right_text(sharhsorat) as sharh,bedehi_ril as debit,talab_ril as credit,shomareh as shomareh_sanad,* from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari + kolsal & ")  " & " where   " & fs & "  and  tarikh>='" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "'  and bedehi_ril+talab_ril>0   order by radif ")
            End If

            ' Both totals always come from the detailed dbo.sorat_hesab over all rows, ignoring
            ' the grid filter, the picker date and the summary mode.
            Dim bedehikol As Double = num(tak_Data("select sum(bedehi_ril) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari + kolsal & ")"))
            Dim tal As Double = num(tak_Data("select sum(talab_ril) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari + kolsal & ")"))


            win_print_t.XrLabel8.Text = String.Format("{0:N0}", bedehikol)
            win_print_t.XrLabel11.Text = String.Format("{0:N0}", tal)

            ' On the Telegram path the bitmap is disposed and the handler returns before any
            ' preview is built.
            If ersal_to_telegram = True Then
                telegram_html(win_print_t)
                win_print_t.XrPictureBox1.Image.Dispose()
                Exit Sub
            End If
            Dim tool As New ReportPrintTool(win_print_t)
            tool.PrintingSystem.Document.AutoFitToPagesWidth = 1
            tool.ShowRibbonPreviewDialog()
            win_print_t.XrPictureBox1.Image.Dispose()


        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same data source as the detailed print, but with the print_kart_sardkhaneh layout and no
    ''' grid filter. The report is exported to XLS in a temp file, and that file is handed to
    ''' Send_Email with the account id. Errors are ignored.
    ''' </summary>
    Private Sub image_imail_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs)


        Try
            Dim win_print_t As New print_kart_sardkhaneh
            Dim ax As String = ""
            Try
                ax = tak_Data("SELECT TOP 1 image_kod froM View_ashkhas  where id ='" & comboashkhas.value_combo & "'")
            Catch ex As System.Exception

            End Try

            If ax = "" Or ax = ("\pic_People\") Then ax = ("\pic_People\0.png")
            ax = server_dir() & ax

            win_print_t.XrPictureBox1.Image = New System.Drawing.Bitmap(ax)
            win_print_t.XrLabel4.Text = tarikh_roz

            win_print_t.DataSource = databasetable("select " & comboashkhas.value_combo & " as tafzil_1, '" & Replace(comboashkhas.Text, "'", "''") & "' as tafzil_1_name, 'صورت حساب' as moi_title, " & "sharhsorat as sharh,bedehi_ril as debit,talab_ril as credit,shomareh as shomareh_sanad,* from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari + kolsal & ")  " & " where tarikh>='" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "'  and bedehi_ril+talab_ril>0   order by radif ")

            Dim bedehikol As Double = num(tak_Data("select sum(bedehi_ril) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari + kolsal & ")"))
            Dim tal As Double = num(tak_Data("select sum(talab_ril) from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari + kolsal & ")"))

            win_print_t.jam_vared.Text = String.Format("{0:N0}", bedehikol)
            win_print_t.jam_sader.Text = String.Format("{0:N0}", tal)
            Dim File_temp As String = temp_file()

            Using win_print As New ReportPrintTool(win_print_t)
                win_print.PrintingSystem.Document.AutoFitToPagesWidth = 1
                win_print.Report.CreateDocument(False)
                win_print.PrintingSystem.ExportToXls((File_temp))
            End Using

            Send_Email(comboashkhas.value_combo, " حساب  صورت جناب : " & comboashkhas.Text, "با عرض سلام - صورت حساب شما  به پیوست تقدیم میگردد   با تشکر  : " & name_sherkat, File_temp)


        Catch ex As System.Exception

        End Try


    End Sub

    ''' <summary>
    ''' 0 selects the summary (kol) functions and 1 the detailed ones. It is toggled only by
    ''' titl_sorat and read by namayesh and the print handler.
    ''' </summary>
    Dim noe_sorat_kol_joze As Integer = 0

    ''' <summary>
    ''' Toggles summary/detail and reloads the grid while trying to keep the same document focused.
    ''' It does nothing in tasvihe mode or when the grid is empty.
    ''' </summary>
    Private Sub titl_sorat_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles titl_sorat.MouseDown
        If sorat_hesab_tasvihe = True Then Exit Sub
        Try
            If grid.VisibleRowCount = 0 Then
                Exit Sub
            End If
            ' The shomareh of the current row is saved before reloading, so the same voucher can
            ' be found again afterwards.
            Dim kolin As String = DirectCast(grid.CurrentItem, DataRowView)("shomareh").ToString
            If noe_sorat_kol_joze = 0 Then
                noe_sorat_kol_joze = 1
            Else
                noe_sorat_kol_joze = 0
            End If

            If noe_sorat_kol_joze = 0 Then
                titl_sorat.Text = "  صورت حساب  اشخاص - کلی"
                If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                    If noe_sorat_kol_joze = 0 Then
                        grid.ItemsSource = databasetable("select  top(1000)  case when  radif <= '" & control_sorat_hesab & "' then 1  else 0 end as control_hesab ,* from dbo.sorat_hesab_kol_motafaregheh('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")")
                    End If
                Else
                    If noe_sorat_kol_joze = 0 Then
                        grid.ItemsSource = databasetable("select   case when  radif <= '" & control_sorat_hesab & "' then 1  else 0 end as control_hesab,* from dbo.sorat_hesab_kol('" & comboashkhas.value_combo & "'," & noe_hesabdari + kolsal & ")")
                    End If
                End If

            End If

            If noe_sorat_kol_joze = 1 Then
                titl_sorat.Text = "  صورت حساب  اشخاص - جزئی"

                If InStr(comboashkhas.Text, "متفرقه") > 0 Then
                    If noe_sorat_kol_joze = 1 Then
                        ' In detailed mode control_hesab is fixed at 0, so checkpoint marking only
                        ' appears in summary mode, which is also the only mode
                        ' Image_PreviewMouseDown_1 accepts.
                        grid.ItemsSource = databasetable("select top(1000)   0 as control_hesab,* from dbo.sorat_hesab_motafaregheh('" & comboashkhas.value_combo & "'," & noe_hesabdari & ")")
                    End If
                Else
                    If noe_sorat_kol_joze = 1 Then
                        grid.ItemsSource = databasetable("select   0  as control_hesab,* from dbo.sorat_hesab('" & comboashkhas.value_combo & "'," & noe_hesabdari + kolsal & ")")
                    End If
                End If

            End If

            Dim a As Integer
            ' Focus moves row by row until shomareh matches. With no match, a ends at
            ' VisibleRowCount, and that value is still passed to SelectItem.
            For a = 0 To grid.VisibleRowCount - 1
                view.MoveFocusedRow(a)
                If DirectCast(grid.CurrentItem, DataRowView)("shomareh") = kolin Then
                    Exit For
                End If

            Next
            grid.SelectItem(a)

        Catch ex As System.Exception

        End Try
    End Sub

    Private Sub lab_hesab_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles lab_hesab.MouseDown
        ' The instance is not stored, so anything it does happens in its constructor.
        Dim a As New ashkhas_sayer(comboashkhas.value_combo, comboashkhas.Text)
    End Sub

    Private Sub sharh_kamel_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles sharh_kamel.Click
        If grid_sharh.TextWrapping = Windows.TextWrapping.Wrap Then
            grid_sharh.TextWrapping = Windows.TextWrapping.NoWrap
        Else
            grid_sharh.TextWrapping = Windows.TextWrapping.Wrap
        End If
    End Sub

    Private Sub button_aghsati_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_aghsati.Click
        Dim A As New aghsati(comboashkhas.value_combo)
    End Sub


    Private Sub button_namayesh_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_namayesh.Click
        namayesh()
    End Sub

    ''' <summary>
    ''' Only the mandeh column is re-formatted with format_number_ril_fix. A non-numeric value makes
    ''' CDbl throw.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "mandeh" Then
            e.DisplayText = format_number_ril_fix(CDbl(e.Value))
        End If
    End Sub

    ''' <summary>
    ''' Following the user's selection, the picker takes the selected row's date, except while
    ''' namayesh is refilling or when nothing is selected.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        If grid_new_data Then Return
        If e.NewItem Is Nothing Then Return
        Try
            tarikh_persianDatePicker.Text = DirectCast(e.NewItem, DataRowView)("tarikh")
        Catch ex As System.Exception

        End Try


    End Sub

    Private Sub image_salaneh_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_salaneh.MouseDown
        Try
            Dim user_nemoneh As New gozaresh_rozaneh

            user_nemoneh.name_ashkhas = comboashkhas.Text


            Dim win_nemoneh1 As New Win_Nemoneh
            win_nemoneh1.user_control = user_nemoneh
        Catch ex As Exception

        End Try
    End Sub
    '**********************
    Private Sub salbadi_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles salbadi.MouseDown
        ' The first year change saves the original year in sal_asli, so bargasht_salmali can
        ' restore it on unload however many steps are taken.
        _taghir_sal = True
        If sal_asli = "" Then sal_asli = sal_mali
        sal_mali += 1
        taeinsalmali()
        namayesh()
    End Sub

    Private Sub salghbli_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles salghbli.MouseDown
        _taghir_sal = True
        If sal_asli = "" Then sal_asli = sal_mali
        sal_mali -= 1
        taeinsalmali()
        namayesh()
    End Sub
    ''' <summary>
    ''' Applies sal_mali everywhere: the label, acc_user.user_sal_change for id_user, shoroe_sal,
    ''' and payan_sal. It must run before namayesh so the queries see the new year.
    ''' </summary>
    Private Sub taeinsalmali()
        lab_sal.Content = "سال " & sal_mali.ToString
        Dim query As String
        query = "update acc_user set user_sal_change='" & sal_mali & "'    where  id ='" & id_user & "'"
        takdata_execute_table.sqlExecute(query)
        shoroe_sal = sal_mali & "/" & sal_shoroe

        Dim mdate As New Class_date
        ' sal_payan_asli keeps the first end day, so the leap-year correction always starts from
        ' the original value instead of piling up across switches.
        If sal_payan_asli = "" Then sal_payan_asli = sal_payan
        sal_payan = sal_payan_asli
        ' When Kabiseh returns 0 the end day 12/30 becomes 12/29, and when it returns 1 the end
        ' day 12/29 becomes 12/30.
        If mdate.Kabiseh(sal_mali) = 0 And sal_payan = "12/30" Then
            sal_payan = "12/29"
        End If
        If mdate.Kabiseh(sal_mali) = 1 And sal_payan = "12/29" Then sal_payan = "12/30"
        ' A start day later than "01/01" (compared as text) means the fiscal year runs into the
        ' next year, so payan_sal uses sal_mali + 1.
        If sal_shoroe > "01/01" Then
            payan_sal = (sal_mali + 1) & "/" & sal_payan
        Else
            payan_sal = (sal_mali) & "/" & sal_payan

        End If


    End Sub
    Private Sub sorat_hesab_Unloaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        bargasht_salmali()

    End Sub

    ''' <summary>
    ''' Undoes the year changes made on this screen, using the same steps as taeinsalmali. It does
    ''' nothing if no change was made.
    ''' </summary>
    Private Sub bargasht_salmali()
        If sal_asli = "" Then Exit Sub
        sal_mali = sal_asli
        Dim query As String
        query = "update acc_user set user_sal_change='" & sal_mali & "'    where  id ='" & id_user & "'"
        takdata_execute_table.sqlExecute(query)
        shoroe_sal = sal_mali & "/" & sal_shoroe
        Dim mdate As New Class_date
        If sal_payan_asli > "" Then sal_payan = sal_payan_asli

        If mdate.Kabiseh(sal_mali) = 0 And sal_payan = "12/30" Then
            sal_payan = "12/29"
        End If
        If mdate.Kabiseh(sal_mali) = 1 And sal_payan = "12/29" Then sal_payan = "12/30"

        If sal_shoroe > "01/01" Then
            payan_sal = (sal_mali + 1) & "/" & sal_payan
        Else
            payan_sal = (sal_mali) & "/" & sal_payan

        End If


    End Sub

    Private Sub image_telegram_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_telegram.MouseDown

        ' Sets the shared flag, then reuses the print handler. Its sender and event arguments are
        ' never read, so Nothing is passed.
        ersal_to_telegram = True
        image_print_MouseDown(Nothing, Nothing)


    End Sub

    Dim sal_asli As String = ""
    Dim sal_payan_asli As String = ""
    ''' <summary>
    ''' 0 normally, or 10 while chek_kol is ticked. It is added to noe_hesabdari for the non-marker
    ''' statement functions.
    ''' </summary>
    Dim kolsal As Integer = 0
    ''' <summary>
    ''' Stores the current row's radif as the account's checkpoint, then reloads so rows up to it
    ''' are flagged. Summary mode only.
    ''' </summary>
    Private Sub Image_PreviewMouseDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        If noe_sorat_kol_joze = 1 Then Exit Sub
        Dim radif = DirectCast(grid.CurrentItem, DataRowView)("radif").ToString
        ' A non-empty lookup result updates the existing ashkhas_sayer row; otherwise a new row is
        ' inserted with this id and radif.
        If tak_Data("SELECT isnull(control_sorat_hesab,0)  FROM ashkhas_sayer where id=N'" & comboashkhas.value_combo & "' ").ToString > "" Then
            takdata_execute_table.sqlExecute("update ashkhas_sayer set control_sorat_hesab='" & radif & "' where id=" & comboashkhas.value_combo)
        Else
            takdata_execute_table.sqlExecute("INSERT INTO ashkhas_sayer (id,control_sorat_hesab)   VALUES('" & comboashkhas.value_combo & "','" & radif & "')")
        End If
        control_sorat_hesab = radif


        namayesh()
    End Sub


    Private Sub namayesh_sorat_tasvieh_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sorat_tasvieh.MouseDown
        Dim user_nemoneh As New tasvieh_pardakht
        user_nemoneh.kod_ashkhas = comboashkhas.value_combo
        Dim win_nemoneh1 As New Win_Nemoneh
        win_nemoneh1.user_control = user_nemoneh
    End Sub

    ''' <summary>
    ''' Handles both Checked and Unchecked, sets kolsal to 10 or 0, and reloads the statement.
    ''' </summary>
    Private Sub chek_kol_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chek_kol.Unchecked, chek_kol.Checked
        If chek_kol.IsChecked = True Then
            kolsal = 10
        Else
            kolsal = 0
        End If

        namayesh()
    End Sub


End Class
