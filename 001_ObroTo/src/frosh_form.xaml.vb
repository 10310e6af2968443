' A WPF sales-entry user control. The constructor shows, hides or relabels controls and grid
' columns from module-level settings. On Loaded it reads INI options, attaches handlers, and opens
' an invoice once: a given one, a new one, or the last one. Choosing a person in comboashkhas
' fills address, mobile and note details from the database. Grid edits to discount, free quantity
' or line description recalculate the row and write it straight to the frosh table. The start flag
' blocks person lookups until the first Loaded pass has set up the combos.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Core

Partial Public Class frosh_form
    Inherits UserControl

    ''' <summary>
    ''' Set to 1 for the asset mode: page_Loaded then fills comboashkhas from tafzil_hesab rows with
    ''' tepe 71, hides the settlement controls, and never opens a given invoice.
    ''' </summary>
    Dim _noe_daraei As Integer = 0
    ''' <summary>
    ''' Stays True until the first Loaded pass. While True, ashkhas_SelectedIndexChanged does
    ''' nothing, and the one-time setup in page_Loaded runs only once.
    ''' </summary>
    Dim start As Boolean = True
    Dim tab_index As Integer = 4
    Public noe_ojrat As Boolean = False
    Public not_chage As Boolean = False
    Dim origWidth As Double = 1280
    Dim origHeight As Double = 720
    Dim mScanKeyConverter As KeyConverter = New KeyConverter
    Dim PreviousKeyPressTime As DateTime = New DateTime
    Dim modat_sanieh As Integer = 50
    Dim taein_nerkh As Boolean = False
    Dim strJPGFile As String = ""
    Dim shomareh_ghabz_daryaft As String = ""
    Dim tedad_ghabz_daryaft As Integer = 0
    Dim is_sharh_faktor As Boolean = False
    Dim noe_barcode As Integer = 0
    Dim noe_trazo As Integer = 0

    Public Sub New()
        Dim b As New WaitWind
        InitializeComponent()

        Try
            ' Uid is the form key passed to dasrasi_sabt_eslah in the edit permission checks
            ' below.
            Me.Uid = "فروش"

            ' When noe_hesabdari is 1, hides the tala and daily-value controls and sets the header
            ' text. In every other mode, hides the fild_fi grid column.
            If Module_dadeha.noe_hesabdari = 1 Then
                Me.namayesh_motalebat_tala.Visibility = Windows.Visibility.Collapsed
                Me.image_talaei.Visibility = Windows.Visibility.Hidden
                titl_bala_frosh.ToolTip = "کلیک موس برای تغییر نوع ورود اطلاعات فروش"
                titl_bala_frosh.Text = "اطلاعات فروش کالا"
                Me.label_arzesh_roz.Visibility = Windows.Visibility.Collapsed
                Me.ghimat_roz_tala.Visibility = Windows.Visibility.Collapsed
            Else
                Me.fild_fi.Visible = False
            End If
            If Module_dadeha.noe_faaliat = 2 Then
                titl_bala_frosh.Text = "اطلاعات فروش خدمات"
                Me.group_lookup_kala.Content = "نام خدمت "
                Me.label_name_anbar.Content = "نام شعبه"
                ' Copies the changed combo caption into the grid column header so both show the
                ' same label.
                fild_name_kala.Header = group_lookup_kala.Content
            End If

            If vahed_andazeh_giri_dovom = False Then
                Me.fild_tedad2.Visible = False
            End If
            If noe_namayesh_groh_dasteh = False Then
                Me.fild_groh_kala_name.Visible = False
                fild_dasteh_kala_name.Visible = False
            End If

            ' When noe_faaliat is 9, shows the box_arz currency panel and its three grid columns.
            ' It also gives the panel the arz_frosh rate, the fi and arzesh text boxes and the
            ' grid.
            If noe_faaliat = 9 Then

                box_arz.Visibility = Windows.Visibility.Visible
                fild_arz.Visible = True
                fild_fi_arz.Visible = True
                fild_arzesh_arz.Visible = True

                box_arz.nerkh_arz = arz_frosh
                box_arz.textbox_asli = Me.fi
                box_arz.textbox_kol = Me.arzesh
                box_arz.grid = Me.grid
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads details for the person selected in comboashkhas. Each field comes from its own
    ''' single-value query on ashkhas.
    ''' </summary>
    Private Sub ashkhas_SelectedIndexChanged()

        If start = True Then
            Exit Sub
        End If
        ' Skips the queries when this person is already the one stored in kode_hesab_daftar, so
        ' selecting the same person again costs nothing.
        If Module_dadeha.kode_hesab_daftar = comboashkhas.value_combo Then
            Exit Sub
        End If

        Try
            If comboashkhas.value_combo = "0" Then
                Exit Sub
            End If
            ' Doubles single quotes so the code can sit inside the quoted SQL literal.
            Dim kod_shakhs As String = Replace(CStr(comboashkhas.value_combo), "'", "''")
            TextBox_daraei.Text = tak_Data("select  kontrol_kod_daraei from ashkhas where id='" & kod_shakhs & "'")
            TextBox_ask.Text = tak_Data("select image_kod from ashkhas where id='" & kod_shakhs & "'")
            labeladdress.Content = tak_Data("select address from ashkhas where id='" & kod_shakhs & "'")
            labelmobile.Content = tak_Data("select mobile_1 from ashkhas where id='" & kod_shakhs & "'")

            ' Uses the first yaddasht id for this person, or 0 when there is none, and compares it
            ' as a string. Any id other than 0 shows the note icon.
            If tak_Data("select isnull((select top(1) id from yaddasht where kod='" & kod_shakhs & "'),0)") > "0" Then
                Me.image_yaddasht.Visibility = Windows.Visibility.Visible
            Else
                Me.image_yaddasht.Visibility = Windows.Visibility.Hidden
            End If

            name_hesab_daftar = comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs each time the control is loaded. Settings and handler wiring repeat on every load, but
    ''' the block under start runs only on the first.
    ''' </summary>
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Each INI read supplies the default shown for a missing key.
        matn_payan_poz = read_Write_IniFile("main", "matnprint", "نرم افزار حسابداری شریک", False)
        n_poz = read_Write_IniFile("frosh", "poz_noe", 0, False)
        port_com = read_Write_IniFile("frosh", "port_keshavarzi", "com2", False)

        tic_scaner = read_Write_IniFile("frosh", "barcode_active", "False", False)

        fi_arzesh_close = read_Write_IniFile("frosh", "fi_arzesh", "True", False)
        chek_nam_kharidar_focus.IsChecked = read_Write_IniFile("frosh", "focus_kharidar", "False", False)


        ' The fi_arzesh option decides whether the price panel is open. The two icons show the
        ' opposite states.
        If fi_arzesh_close = True Then
            stak_fi_frosh.Visibility = Windows.Visibility.Visible
            image_fi_arzesh_close.Visibility = Windows.Visibility.Visible
            image_fi_arzesh_open.Visibility = Windows.Visibility.Collapsed
        Else
            stak_fi_frosh.Visibility = Windows.Visibility.Collapsed
            image_fi_arzesh_close.Visibility = Windows.Visibility.Collapsed
            image_fi_arzesh_open.Visibility = Windows.Visibility.Visible
        End If

        ' Removing the handler before adding it keeps it attached only once, because WPF can raise
        ' Loaded again when the control returns to the visual tree.
        RemoveHandler tedad.text_asli.EditValueChanging, AddressOf tedad_EditValueChanging
        AddHandler tedad.text_asli.EditValueChanging, AddressOf tedad_EditValueChanging
        tab_control_1.SelectedIndex = 0
        Try

            comboashkhas.add_item = True
            combokala.add_item = True
            If _noe_daraei = 1 Then
                comboashkhas.sql_data_String = "select  name ,id FROM tafzil_hesab  where tepe =71"
                comboashkhas.SelectedIndex = 0
                titl_bala_frosh.Text = " ورود دارائی ها از انبار"
                label_kharidar.Content = "نوع دارائی"

                image_no_tasvieh.Visibility = Windows.Visibility.Hidden
                stac_daryaft1.Visibility = Windows.Visibility.Hidden
            End If

            fild_ghimat_ghabl_takhfif.Visible = False
            fild_darsad_takhfif.Visible = False
            fild_raygan.Visible = False

            ' Same remove-then-add pattern for the sabt check box and label, so repeated loads do
            ' not run sabt_Click several times per click.
            RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
            RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
            RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
            RemoveHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
            AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Click, AddressOf sabt_Click
            AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
            chekbox_tak_vahed.IsChecked = tic_scaner
            Me.tarikh_persianDatePicker.mah_roz = True
            fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            group_tedad.Visibility = Windows.Visibility.Visible
            group_fi.Visibility = Windows.Visibility.Visible
            group_arzesh.Visibility = Windows.Visibility.Visible

            chekbox_tak_vahed.Visibility = Windows.Visibility.Visible
            RemoveHandler comboashkhas.SelectedIndexChanged, AddressOf namayesh_etelaat_ashkhas
            AddHandler comboashkhas.SelectedIndexChanged, AddressOf namayesh_etelaat_ashkhas

            tedad.mask = "n0"
            RemoveHandler combokala.LostFocus, AddressOf combokala_LostFocus
            AddHandler combokala.LostFocus, AddressOf combokala_LostFocus
            ' Falls back to 'false' both when options has no row and when afzodani_active is null.
            afzodani = tak_Data("select isnull(( select top(1) isnull(afzodani_active,'false')  FROM  options ),'false')")

            view.AllowEditing = True
            view.NavigationStyle = GridViewNavigationStyle.Cell

            checbox_eslah.Visibility = Windows.Visibility.Collapsed
            ' One-time setup. Clearing start here lets the ashkhas_SelectedIndexChanged calls
            ' below actually run.
            If start = True Then
                start = False
                Me.chek_size_lebel.IsChecked = Module_email.read_Write_IniFile("frosh", "size_lebel_kala", "False", False)
                ' Adds a fixed first row with id 0 to the receipt account list, then selects it as
                ' the default.
                combo_daryaft.sql_data_String = "select N'دریافت نقدی توسط صندوق' as name,0 as id  union all SELECT name,id  FROM tafzil_hesab  where tepe =1"
                combo_daryaft.value_combo = 0
                combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView

                If shomareh_factor_frosh > "" And _noe_daraei = 0 Then
                    faktor_moshakhas()
                    ashkhas_SelectedIndexChanged()
                    Try
                    Catch ex As Exception
                    End Try
                    Exit Sub
                Else
                    ' noe_namayesh 0 starts a new invoice. Any other value opens the last invoice.
                    If noe_namayesh = 0 Then
                        factorjadid()
                    Else
                        akharin_faktor()
                    End If
                End If

            End If
            ' Reached on later loads and on the new or last invoice paths, so the person panel
            ' matches the current combo value.
            Me.ashkhas_SelectedIndexChanged()

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub

#Region "kolid haye har grid"

    ''' <summary>
    ''' When single-unit mode is off and no new record is pending, Enter sends a Tab key-down and
    ''' then a key-up (flag 2). This makes Enter move to the next cell the way Tab does.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown

        If chekbox_tak_vahed.IsChecked = False And e.Key = Key.Enter And new_record = False = True Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub

    ''' <summary>
    ''' Deletes through _delete with argument 0.
    ''' </summary>
    Private Sub del_record_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.MouseDown
        _delete(0)
    End Sub

    ''' <summary>
    ''' Switches the afzodan button caption between edit and save. It is skipped while the control
    ''' is still initializing.
    ''' </summary>
    Private Sub checbox_eslah_Checked(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        If Me.IsInitialized = False Then
            Exit Sub
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If
    End Sub

    ''' <summary>
    ''' Turns edit mode on or off. If the current row's date and kod_sandoghdar fail the permission
    ''' check, the box is unchecked again. Any exception during the check also leaves it unchecked.
    ''' </summary>
    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click
        If chekbox_tak_vahed.IsChecked = True Then
            ' In single-unit mode, refreshes the fields from the current grid row first, using
            ' empty event arguments.
            grid_SelectedItemChanged(Nothing, Nothing)

        End If

        Try
            Me._eslah = checbox_eslah.IsChecked
            If grid.VisibleRowCount = 0 Then
                Exit Sub
            End If
            If dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, CType(grid.CurrentItem, DataRowView)("kod_sandoghdar")) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                Me.checbox_eslah.IsChecked = False
                Exit Sub
            End If
        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try

    End Sub

    ''' <summary>
    ''' Saves inline grid edits to frosh by row id. Only the description, discount and free-quantity
    ''' columns are handled. The permission check uses the row's date and kod_anbardar.
    ''' </summary>
    Private Sub view_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If dasrasi_sabt_eslah(Me.Uid, CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, CType(grid.CurrentItem, DataRowView)("kod_anbardar").ToString) = False Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Exit Sub
        End If
        Try
            ' Negative row handles are special grid rows such as the new-item row, so they have no
            ' frosh id.
            If e.RowHandle < 0 Then Exit Sub
            Dim id_frosh As String = CType(e.Row, System.Data.DataRowView).Item("id").ToString
            If e.Column.FieldName = "sharh_kala_dar_in_kharid" Then
                Dim sql As String

                ' A description edit is saved as a Unicode literal and copied into the
                ' sharh_kala_dar_in_kharid text box.
                sql = "update frosh set sharh_kala_dar_in_kharid = N'" & Replace(CStr(e.Value), "'", "''") & "' where id = " & id_frosh
                tak_Data(sql)
                sharh_kala_dar_in_kharid.Text = e.Value
                Exit Sub
            End If
            If e.Column.FieldName = "darsad_takhfif" Then
                ' Recalculates only when sabt is unchecked and the first three characters of
                ' kod_kala sort below "999" as a string.
                If sabt.ischecked = False And Left(CType(grid.CurrentItem, DataRowView)("kod_kala"), 3) < "999" Then
                    Dim ghimat_ghabl_az_tekhfif, darsad_tekhfif, arzesh_kol As Double
                    Dim raygan, ordat As Double
                    ghimat_ghabl_az_tekhfif = CType(grid.CurrentItem, DataRowView)("jam_ghabl_az_takhfif")
                    darsad_tekhfif = e.Value
                    ' Rejects exactly 100, and any amount above 100 at or above the pre-discount
                    ' total.
                    If darsad_tekhfif = 100 Or (darsad_tekhfif > 100 And darsad_tekhfif >= ghimat_ghabl_az_tekhfif) Then
                        payam_msgbox("مبلغ بایستی زیر 100 (به عنوان درصد تخفیف) یا بالاتر از 100 ( به عنوان مبلغ تخفیف ) باشد و همچنین معادل قیمت فروش نباشد")
                        Exit Sub
                    End If
                    ' A value above 100 is taken as an amount and turned into a percentage of the
                    ' pre-discount total. For example, 150 on a total of 1000 becomes 15.
                    If darsad_tekhfif > 100 Then
                        darsad_tekhfif = darsad_tekhfif / ghimat_ghabl_az_tekhfif * 100
                    End If
                    raygan = CType(grid.CurrentItem, DataRowView)("raygan")
                    ordat = CType(grid.CurrentItem, DataRowView)("tedad")
                    ' Takes the free units off at the unit price, then applies the percentage to
                    ' the rest. Example: total 1000, tedad 10, raygan 2, 10 percent gives 1000 -
                    ' 200 - 80 = 720.
                    arzesh_kol = ghimat_ghabl_az_tekhfif - ((ghimat_ghabl_az_tekhfif / ordat * raygan)) - (((ghimat_ghabl_az_tekhfif - (ghimat_ghabl_az_tekhfif / ordat * raygan)) * (darsad_tekhfif / 100)))


                    grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_kol)
                    Dim sharh_kala As String = ""
                    Dim noe_faktor As String
                    Dim tekhfif As String
                    tekhfif = format_number_ril2(darsad_tekhfif)


                    ' The line description names the free quantity only when there is one.
                    If raygan <> 0 Then
                        sharh_kala = "(تلور " & raygan & " و تخفیف " & tekhfif & "%)"
                    Else
                        sharh_kala = " ( تخفیف " & tekhfif & "%)"
                    End If

                    grid.SetCellValue(view.FocusedRowHandle, "sharh_kala_dar_in_kharid", sharh_kala)

                    noe_faktor = "update frosh set darsad_takhfif = N'" & darsad_tekhfif & "',arzesh_kol='" & arzesh_kol & "',sharh_kala_dar_in_kharid='" & Replace(sharh_kala, "'", "''") & "' where id = " & id_frosh
                    tak_Data(noe_faktor)

                    sharh_kala_dar_in_kharid.Text = sharh_kala
                End If
                ' With fewer than two visible rows the grid is refreshed in full. The POS totals
                ' are refreshed in every case.
                If grid.VisibleRowCount < 2 Then

                    grid_update()
                End If
                update_poz_ril()

                Exit Sub
            End If

            If e.Column.FieldName = "raygan" Then
                ' A free quantity is applied only when it is below the row's tedad. This also
                ' stops the free units from taking the whole quantity. The other two conditions
                ' match the discount branch.
                If CType(grid.CurrentItem, DataRowView)("tedad") > e.Value And Left(CType(grid.CurrentItem, DataRowView)("kod_kala"), 3) < "999" And sabt.ischecked = False Then
                    Dim ghimat_ghabl_az_tekhfif, darsad_tekhfif As Double
                    Dim ordat As Double
                    ghimat_ghabl_az_tekhfif = CType(grid.CurrentItem, DataRowView)("jam_ghabl_az_takhfif")
                    darsad_tekhfif = CType(grid.CurrentItem, DataRowView)("darsad_takhfif")
                    ordat = CType(grid.CurrentItem, DataRowView)("tedad")

                    ' Same formula as the discount branch, using the new free quantity and the
                    ' stored percentage. Example: total 500, tedad 5, free 1, 0 percent gives 500
                    ' - 100 = 400.
                    Dim arzesh_kol As Double = ghimat_ghabl_az_tekhfif - ((ghimat_ghabl_az_tekhfif / ordat * e.Value)) - (((ghimat_ghabl_az_tekhfif - (ghimat_ghabl_az_tekhfif / ordat * e.Value)) * (darsad_tekhfif / 100)))

                    grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_kol)
                    Dim sharh_kala As String = ""
                    If darsad_tekhfif <> 0 Then
                        sharh_kala = "(تلور " & e.Value & " و تخفیف " & format_number_ril2(darsad_tekhfif) & "%)"
                    Else
                        sharh_kala = " ( تلور " & e.Value & ")"
                    End If
                    grid.SetCellValue(view.FocusedRowHandle, "sharh_kala_dar_in_kharid", sharh_kala)

                    ' Stores the free quantity in kod_bed_bes_va_raygan, together with the new
                    ' total and description.
                    Dim noe_faktor As String = "update frosh set kod_bed_bes_va_raygan = N'" & Replace(CStr(e.Value), "'", "''") & "',arzesh_kol='" & arzesh_kol & "',sharh_kala_dar_in_kharid='" & Replace(sharh_kala, "'", "''") & "' where id = " & id_frosh
                    sqlExecute(noe_faktor)
                    sharh_kala_dar_in_kharid.Text = sharh_kala
                End If
                If grid.VisibleRowCount < 2 Then
                    grid_update()
                End If
                update_poz_ril()
                Exit Sub

            End If

        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub


#End Region

End Class
