Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports ObroTo.StoredProcedures
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class form_tolid
    Inherits UserControl

    Private _noe_form As Integer

    ''' <summary>
    ''' Builds the receipt-type list as five fixed rows with ids 0 to 4, followed by one row per
    ''' tafzil record whose tepe is 4, labelled with that record's name and carrying its id.
    ''' SelectedIndex 0 to 4 therefore names a fixed receipt kind, while index 5 and above names a
    ''' tafzil row whose SelectedValue is the tafzil id. save_insert, _delete,
    ''' view_CellValueChanged, grid_SelectedItemChanged and combo_noe_resid_SelectionChanged all
    ''' branch on this index order.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Uid is the key this control passes to the dasrasi_user permission checks and to
        ' printgrid, so changing it changes which permissions apply.
        Me.Uid = "تولید"
        ' Add any initialization after the InitializeComponent() call.
        combo_noe_resid.ItemsSource = takdata_execute_table.databasetable("select 'تولید کالا' as name ,0 as id union all " & _
                                                                          " select 'رسید کالای امانی' as name ,1 as id " & _
                                                                          " union all " & _
                                                                          " select 'مواد برگشتی از تولید' as name ,2 as id" & _
                                                                          " union all " & _
                                                                          " select 'تعدیل , اضافات انبار' as name ,3 as id " & _
                                                                          " union all " & _
                                                                          " select 'ساخت کالا از محل پروژه' as name ,4 as id " & _
                                                                          " union all " & _
                                                                          " SELECT N'برگشتی از '+name,id FROM tafzil  where tepe=4 ").DefaultView
        ' Warehouses come straight from dbo.anbar. Selecting index 0 gives the combo a value
        ' before page_Loaded and factorjadid read SelectedValue.
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
    End Sub
    Private start As Boolean = True
    ''' <summary>
    ''' Selects the opening mode. page_Loaded opens the factor named in the shared module fields
    ''' when this is 60 and starts a new factor otherwise. With 3, factorjadid preselects the fifth
    ''' receipt type and fi_GotFocus fills the unit price from the project ledger.
    ''' </summary>
    Public Property noe_form() As Integer
        Get
            Return _noe_form
        End Get
        Set(ByVal value As Integer)
            _noe_form = value
        End Set
    End Property
    ''' <summary>
    ''' Set True in page_Loaded. save_insert_afzayesh_kahesh does nothing while it is False.
    ''' </summary>
    Private afzodani As Boolean
    ''' <summary>
    ''' A WPF control can raise Loaded more than once. Each handler is removed before it is added,
    ''' so sabt_Checked and sabt_Click stay attached exactly once and a click does not post twice.
    ''' Both Checked and Unchecked go to sabt_Checked, which only toggles which editors are enabled.
    ''' The checkbox Click and the label MouseDown both reach sabt_Click with a non-null sender, so
    ''' both show the confirmation prompt.
    ''' </summary>
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        view.AllowEditing = True
        view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
        RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
        RemoveHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Click, AddressOf sabt_Click
        AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        image_porsant.Visibility = Windows.Visibility.Collapsed
        combo_noe_anbar.SelectedIndex = 0
        afzodani = True
        If noe_form = 60 Then
            faktor_moshakhas()
        Else
            factorjadid()
        End If
        start = False
    End Sub

    ''' <summary>
    ''' Wired from markup rather than by Handles. A date outside the fiscal year sends focus back to
    ''' the picker and stops here. Otherwise the grid is reloaded for the shown number and date. If
    ''' row 0 then has no id, the factor is treated as new: the posted flag and edit mode are
    ''' cleared, so saving and deleting become available again.
    ''' </summary>
    Private Sub tarikh_persianDatePicker_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Try
            If controlha.kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
                module_payamha.msgbox1("تاریخ فوق در محدوده سال مالی  " & ObroTo.Module_dadeha.shoroe_sal & " تا " & ObroTo.Module_dadeha.payan_sal & "  نمی باشد", "پیام سیستم", 0)
                tarikh_persianDatePicker.Focus()
                Exit Sub
            End If
            grid_update()
            If Not grid.GetCellValue(0, "id") = Nothing Then

            Else
                sabt.ischecked = False
                checbox_eslah.IsChecked = False
            End If
            combo_noe_anbar.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Navigation keys in the number box: PageUp goes to the previous factor, PageDown to the next,
    ''' End to the last and Home to the first. All four follow the same production-receipt filter
    ''' used by faktor_ghabli and its siblings.
    ''' </summary>
    Private Sub shomareh_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles shomareh.PreviewKeyDown
        If e.Key = Key.PageUp Then
            faktor_ghabli()
        End If
        If e.Key = Key.PageDown Then
            faktor_badi()
        End If
        If e.Key = Key.End Then
            akharin_faktor()
        End If
        If e.Key = Key.Home Then
            avalin_faktor()
        End If
    End Sub
    ''' <summary>
    ''' Windows virtual-key code for Tab. keybd_event is called twice, with flag 0 for key-down and
    ''' flag 2 for key-up, so one full Tab press is simulated and focus moves to the next control.
    ''' </summary>
    Private Const VK_TAB As Byte = 9
    ''' <summary>
    ''' Despite its name, this handles the control's own PreviewKeyDown, alongside
    ''' form_tolid_PreviewKeyDown. Enter is turned into a simulated Tab so data entry can move field
    ''' by field. The conversion is skipped while tedad or tedad_farei reports num_focus 2, and also
    ''' while new_record is True.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If tedad.num_focus = 2 Then

        ElseIf tedad_farei.num_focus = 2 Then
            Exit Sub
        Else
            If e.Key = Key.Enter And new_record = False Then
                keybd_event(VK_TAB, 0, 0, 0)
                keybd_event(VK_TAB, 0, 2, 0)

            End If
        End If

    End Sub
    Private old_key As Key
    ''' <summary>
    ''' Insert starts a new factor. With Ctrl held, Left moves to the next factor, Right to the
    ''' previous one, Home to the first and End to the last. Each Ctrl case exits at once, so
    ''' old_key is only written for keys that these shortcuts did not consume.
    ''' </summary>
    Private Sub form_tolid_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Insert Then
            factorjadid()
        Else
            If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
                If e.Key = Key.Left Then
                    faktor_badi()
                    Exit Sub
                ElseIf e.Key = Key.Right Then
                    faktor_ghabli()
                    Exit Sub
                ElseIf e.Key = Key.Home Then
                    avalin_faktor()
                    Exit Sub
                ElseIf e.Key = Key.End Then
                    akharin_faktor()
                    Exit Sub
                End If
            End If
            old_key = e.Key
        End If
    End Sub
    ''' <summary>
    ''' Rows of a posted factor cannot be deleted. The user must unpost it first through sabt.
    ''' </summary>
    Private Sub del_record_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.Click
        If sabt.ischecked Then
            module_payamha.payam_msgbox("برای حذف یا تغییر بایستی فاکتور را از ثبت خارج نماپید ")
            Exit Sub
        End If
        _delete()
    End Sub
    Private _eslah As Boolean

    ''' <summary>
    ''' Relabels the save button so it shows whether afzodan will edit the current row or add a new
    ''' one. The IsInitialized guard matters because Checked can fire while the markup is still
    ''' being loaded, before afzodan exists.
    ''' </summary>
    Private Sub checbox_eslah_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        If Not IsInitialized Then
            Exit Sub
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If
    End Sub

    ''' <summary>
    ''' Edit mode is allowed only if the user may change records on the current row's date for its
    ''' kod_sandoghdar. A refusal, or any exception such as having no current row, unticks the box
    ''' again. An empty grid leaves the tick as the user set it.
    ''' </summary>
    Private Sub checbox_eslah_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = checbox_eslah.IsChecked
            If grid.VisibleRowCount = 0 Then Exit Sub
            If dasrasi_user.dasrasi_sabt_eslah(Uid, grid.CurrentItem("tarikh"), grid.CurrentItem("kod_sandoghdar")) = False Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", "", 1)
                checbox_eslah.IsChecked = False
            End If
        Catch ex As Exception
            checbox_eslah.IsChecked = False
        End Try
    End Sub
    ''' <summary>
    ''' Both Enter handlers act only while this is False. save_insert and
    ''' save_insert_afzayesh_kahesh set it to False.
    ''' </summary>
    Private new_record As Boolean
    Private ReadOnly Type_tasvieh As Integer
    ''' <summary>
    ''' Writes edits straight back to the database, but only for the sharh_kala_dar_in_kharid column
    ''' of an existing kharid row. Negative row handles, which are the grid's special non-data rows,
    ''' are ignored. A user without change permission for the row's date and kod_anbardar only gets
    ''' a message. Production receipts (type index 0) are rejected. Single quotes in the typed text
    ''' are doubled so the value stays inside the N'...' literal.
    ''' </summary>
    Private Sub view_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        'update    

        If e.RowHandle < 0 Then

        ElseIf dasrasi_user.dasrasi_sabt_eslah(Uid, grid.CurrentItem("tarikh"), grid.CurrentItem("kod_anbardar").ToString) = False Then
            module_payamha.payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
        Else
            If combo_noe_resid.SelectedIndex = 0 Then
                payam_msgbox("رسید های مربوط به تولیدات  در قسمت تولید قابل حذف و اصلاح است")
                Exit Sub
            End If
            If e.Column.FieldName = "name" Then
            End If
            Dim id As String = e.Row("id").ToString
            If e.Column.FieldName = "sharh_kala_dar_in_kharid" Then
                Dim qwery As String = "update kharid set sharh_kala_dar_in_kharid = N'" & Replace(Convert.ToString(e.Value), "'", "''") & "' where id = " & id
                sqlExecute(qwery)
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the focused grid row into the editors so it can be viewed or re-saved. When
    ''' shomareh_factor_froshandeh is above 4, the row is treated as a tafzil-based type:
    ''' kod_froshandeh selects the receipt-type entry by value, and shomareh_factor_froshandeh
    ''' becomes the comboashkhas value. Otherwise that column is used directly as the combo index,
    ''' so a stored 2 selects the third fixed entry. The whole body is inside one Try, so a failed
    ''' read silently leaves the remaining editors unchanged.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            Dim o_noe_kharid As Object, o_vazn As Object

            Dim noe0 As Integer = 0
            If num(grid.CurrentItem("shomareh_factor_froshandeh").ToString) > 4 Then
                combo_noe_resid.SelectedValue = grid.CurrentItem("kod_froshandeh")
                combo_noe_anbar.SelectedValue = grid.CurrentItem("kod_anbar")
                fi.EditValue = grid.CurrentItem("fi_kharid")

                comboashkhas.value_combo = grid.CurrentItem("shomareh_factor_froshandeh")

            Else
                combo_noe_resid.SelectedIndex = grid.CurrentItem("shomareh_factor_froshandeh")
                combo_noe_anbar.SelectedValue = grid.CurrentItem("kod_anbar")
                fi.EditValue = grid.CurrentItem("fi_kharid")
                comboashkhas.Text = grid.CurrentItem("frosher_name")
            End If
            ' The party name and code are kept in shared fields. The Alt handler on comboashkhas
            ' later restores its text from name_hesab_daftar.
            name_hesab_daftar = comboashkhas.Text
            kode_hesab_daftar = comboashkhas.value_combo
            If grid.CurrentItem("arzesh_roz_tala") > 0 Then
                noe0 = 1
            End If
            If grid.CurrentItem("arzesh_roz_tala") = 0 And grid.CurrentItem("tedad") > 0 Then
                noe0 = 2
            End If
            combokala.Text = grid.CurrentItem("name").ToString

            shomareh.Text = grid.CurrentItem("shomareh_factor").ToString
            tarikh_persianDatePicker.text = grid.CurrentItem("tarikh").ToString
            tedad.kod_kala = grid.CurrentItem("kod_kala").ToString
            tedad.text = grid.CurrentItem("tedad")
            If Module_dadeha.vahed_andazeh_giri_dovom Then
                tedad_farei.kod_kala = tedad.kod_kala
                tedad_farei.text = grid.CurrentItem("ojrat_ril")
            End If
            arzesh.EditValue = grid.CurrentItem("arzesh_kol")
            ' Publishes the row's date and its warehouse, item and date to shared module fields,
            ' so code outside this control can read the row last focused here.
            tarikh_factor_kharid = tarikh_persianDatePicker.text

            sabt.ischecked = grid.CurrentItem("sabt_hesabdari")
            kod_anbar_kart_anbar = grid.CurrentItem("kod_anbar").ToString
            kod_kala_kod_kart_anbar = grid.CurrentItem("kod_kala").ToString
            tarikh_kart_anbar = grid.CurrentItem("tarikh").ToString

            check_aval_doreh.IsChecked = grid.CurrentItem("mojodi_aval_doreh")

            o_noe_kharid = grid.CurrentItem("kod_noe_kharid")
            o_vazn = grid.CurrentItem("vazn")
            ' For rows with kod_noe_kharid 4, tab_index is set to 4, which turns on the
            ' price/quantity/value linkage in the edit handlers. The unit price is rebuilt as
            ' total value over quantity, so an arzesh_kol of 1200 on a tedad of 3 shows 400.
            If o_noe_kharid = 4 Then
                Try
                    tab_index = 4
                    fi.Text = grid.CurrentItem("arzesh_kol") / grid.CurrentItem("tedad")
                    arzesh.Text = grid.CurrentItem("arzesh_kol")
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves the editor contents as a new kharid row through tolid_insert. Before that it checks
    ''' the receipt type, the item and the user's save permission for the date. In edit mode, once
    ''' the insert succeeds, the previously focused row and its linked material rows are deleted, so
    ''' an edit is carried out as insert-then-delete. Returns True only when the insert succeeded,
    ''' and then refreshes the grid.
    ''' </summary>
    Public Function save_insert() As Boolean
        Dim row As DataRow, price_safe As Double, tedad_satr As Double
        Dim check_aval_doreh_ As Boolean, payam_hazf As Boolean
        If combo_noe_resid.SelectedIndex = 0 Then
            payam_msgbox("رسید های مربوط به تولید کالا  را در قسمت تولید ثبت بفرمائید")
            Return False
        End If
        If combokala.value_combo = "0" Then
            msgbox1("اطلاعات کامل نیست", "", 1)
            combokala.Focus()
            Return False
        End If
        If dasrasi_user.dasrasi_sabt_save(Uid, tarikh_persianDatePicker.text) = False Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If
        ' tab_ is the record type written as noe_rykord: tab_index 4 is stored as 3. With the
        ' initial tab_index of 4, tab_ becomes 3, so noe_rykord is 3 and mojodi_aval_doreh turns
        ' True further down.
        Dim tab_ As Integer = tab_index
        If tab_index = 4 Then tab_ = 3
        ' These confirmations apply only when the grid already holds rows, meaning an existing
        ' factor is being edited. Accepting the edit prompt sets payam_hazf, which later removes
        ' the old row after the new one is inserted.
        If Not grid.GetCellValue(0, "id") = Nothing Then


            If checbox_eslah.IsChecked = True Then
                If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", 4, "اصلاح رکورد") = vbYes Then
                    payam_hazf = True
                Else
                    Return False
                End If
            End If
            Dim o_noe_kharid As Object = grid.CurrentItem("kod_noe_kharid")
            ' In edit mode, a row of kod_noe_kharid 9 is compared as type 3, while tab_ is forced
            ' to 9. For such a row 3 differs from 9, so the type-change prompt appears whenever
            ' noe_hesabdari is 0, and the record is saved with noe_rykord 9.
            If checbox_eslah.IsChecked = True And o_noe_kharid = 9 Then
                o_noe_kharid = 3
                tab_ = 9
            End If
            If checbox_eslah.IsChecked = True And o_noe_kharid <> tab_ And noe_hesabdari = 0 Then

                If msgbox_hazf("نوع  خرید تغییر کرده 0 آيا مايليد نوع خرید را هم تغییر دهید", 4, "اصلاح نوع خرید") = vbYes Then

                Else
                    msgbox1("هیچ تغییری در این رکورد انجام نشد", "پیام سیستم", 0)
                    Return False
                End If
            End If
        End If

        ' Every posting-user argument passed to tolid_insert is the current id_user.
        new_record = False
        Dim sabt_kol, sabt_moin, sabt_tafzil, sabt_tafsil As String, noe_rykord As Integer

        sabt_kol = Convert.ToString(id_user)
        sabt_moin = Convert.ToString(id_user)
        sabt_tafzil = Convert.ToString(id_user)
        sabt_tafsil = Convert.ToString(id_user)
        Dim sabt_soratjalaseh As String = ""
        noe_rykord = tab_
        If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
        Dim kod_froshandeh As Integer = 3
        Dim kod_anbar As Integer = combo_noe_anbar.SelectedValue
        Dim kod_kala As String = combokala.value_combo
        Dim kod_noe_vahed As String = ""
        Dim shomareh_faktor As String = shomareh.Text
        ' The comparison is a plain string comparison, which orders correctly only for the fixed
        ' yyyy/mm/dd format. An empty date sorts below "1300/01/01" and is replaced by
        ' tarikh_roz_sal().
        If tarikh_persianDatePicker.text < "1300/01/01" Then
            tarikh_persianDatePicker.text = tarikh_roz_sal()
        End If
        Dim tarikh_sabt As String = str_num(tarikh_persianDatePicker.text)
        Dim mojodi_aval_doreh As Boolean = False
        ' Any record type above 1 is saved as an opening-balance record. The default tab_ of 3
        ' therefore produces True.
        If tab_ > 1 Then
            mojodi_aval_doreh = True
        End If
        Dim noe_resid As String = ""
        ' An empty or zero quantity is saved as 1, and an empty or zero value is stored as "0".
        If LTrim(Me.tedad.text) = "" Or LTrim(Me.tedad.text) = "0" Then Me.tedad.text = "1"
        If LTrim(arzesh.Text) = "" Or LTrim(arzesh.Text) = "0" Then arzesh.Text = "0"

        ' arzesh_safe starts at 0, so this If is always entered and copies tedad_satr0, which is
        ' also 0. In every branch below, tedad_satr0, ghimat_tamam_shodeh, fi_noe_vahed_farei and
        ' arzesh_safe all remain 0.
        Dim arzesh_safe As Double = 0

        tedad_satr = Me.tedad.EditValue
        Dim tedad_satr0 As Double = 0, ghimat_tamam_shodeh As Double = 0

        If arzesh_safe = 0 Then
            ghimat_tamam_shodeh = tedad_satr0
        End If
        Dim tedad_farei_safe As Double = Me.tedad_farei.EditValue
        Dim fi_afzoon As Double = 0, fi_noe_vahed_farei As Double = 0
        Dim kod_noe_vahed_farei As String = 0
        If tab_ >= 3 Then
            If tab_index = 3 Then
                ghimat_tamam_shodeh = tedad_satr0
                fi_noe_vahed_farei = 0
                arzesh_safe = 0
            End If
            If tab_index = 4 Then
                tedad_satr0 = 0
                ghimat_tamam_shodeh = 0
                fi_noe_vahed_farei = 0
                arzesh_safe = 0
            End If
        End If
        ' price_safe starts at 0, so rounding keeps it 0. For record types 3 and above it becomes
        ' the arzesh editor's value, and the receipt-type branches below may then override it.
        price_safe = round_adad(price_safe)

        If tab_ >= 3 Then
            price_safe = arzesh.EditValue
        End If
        Dim fi_satr As String = "0"
        Dim bahrom_sharh_kala As Integer = 0
        Try
            ' A null IsChecked cannot convert to Boolean, so the Catch runs. The next If also
            ' yields Nothing and does not assign, so an undetermined checkbox leaves
            ' check_aval_doreh_ at its default False.
            check_aval_doreh_ = check_aval_doreh.IsChecked
        Catch ex As Exception

        End Try
        If check_aval_doreh.IsChecked = False Then check_aval_doreh_ = False

        If combo_noe_resid.SelectedIndex < 0 Then
            payam_msgbox("نوع رسید مشخص نمی باشد")
            Return False
        End If

        ' For production receipts, the total price is the material unit cost from
        ' fi_vahed_mavad_masrafi_tolid plus the largest kar and sarbar of the item's recipe, times
        ' the quantity. For example, a cost of 100 plus 20 and 5, with a quantity of 4, gives (100
        ' + 20 + 5) × 4 = 500.
        If combo_noe_resid.SelectedIndex = 0 Then

            noe_resid = "0"
            price_safe = (num(tak_Data("select top(1) dbo.fi_vahed_mavad_masrafi_tolid('" & sal_mali & "','" & tarikh_sabt & "' ,'" & kod_kala & "')").ToString) + num(tak_Data("select max(isnull(kar,0))+max(isnull(sarbar,0)) from tabdili_tolid where kod_tabdili ='" & kod_kala & "'").ToString)) * tedad_satr
        End If
        ' For types 1, 2 and 4 the supplier code is the party chosen in comboashkhas. Type 2 also
        ' prices the returned materials at the fi_vahed_mavad_masrafi unit cost times the
        ' quantity.
        If combo_noe_resid.SelectedIndex = 1 Then

            noe_resid = "1"
            kod_froshandeh = comboashkhas.value_combo
        End If
        If combo_noe_resid.SelectedIndex = 2 Then

            noe_resid = "2"
            kod_froshandeh = comboashkhas.value_combo
            price_safe = num(tak_Data("select top(1) dbo.fi_vahed_mavad_masrafi('" & sal_mali & "','" & tarikh_sabt & "' ,'" & kod_kala & "')").ToString) * tedad_satr
        End If
        If combo_noe_resid.SelectedIndex = 3 Then

            noe_resid = "3"
            ' Type 3 always uses supplier code 60. Type 0 keeps the default 3, which the
            ' material-consumption lookup after the insert filters on.
            kod_froshandeh = 60
        End If
        If combo_noe_resid.SelectedIndex = 4 Then

            noe_resid = "4"
            kod_froshandeh = comboashkhas.value_combo
        End If

        ' For tafzil-based types the fields are swapped: noe_resid carries the party chosen in
        ' comboashkhas, and kod_froshandeh carries the tafzil id of the selected receipt-type row.
        ' grid_SelectedItemChanged reads them back in the same swapped way.
        If combo_noe_resid.SelectedIndex > 4 Then

            noe_resid = comboashkhas.value_combo
            kod_froshandeh = combo_noe_resid.SelectedValue
        End If
        ' A price that is still zero falls back to the quantity, so a quantity of 5 with no value
        ' is stored with price 5.
        If price_safe = 0 Then price_safe = tedad_satr * 1
        Dim insert_ok As Boolean
        Try
            ' Arguments are matched by position to tolid_insert's parameters. Any exception during
            ' the call is reported as an incomplete field and ends the save with False.
            insert_ok = tolid_insert(noe_rykord, tarikh_sabt, shomareh_faktor, kod_froshandeh, noe_resid, Type_tasvieh, id_user, 0, "01", kod_noe_vahed, check_aval_doreh_, 0, sabt_moin, sabt_tafsil, sabt_tafzil, "", sabt_soratjalaseh, kod_anbar, kod_kala, "", tedad_satr0, tedad_satr, arzesh_safe, ghimat_tamam_shodeh, tedad_farei_safe, fi_afzoon, fi_noe_vahed_farei, price_safe, kod_noe_vahed_farei, CDbl(fi_satr), bahrom_sharh_kala, mojodi_aval_doreh)
        Catch ex As Exception
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False
        End Try
        If insert_ok Then
            ' For production receipts, the new kharid id is found by year, date, number, supplier
            ' 3 and the tolidi flag, taking the highest id. Each recipe component is then written
            ' as a frosh row with noe_frosh 7 and fild_baz set to that id, which is the link
            ' hazf_mavad_masrafi deletes by.
            If combo_noe_resid.SelectedIndex = 0 Then

                Dim id_kharid_mostaghim As String = tak_Data("SELECT TOP (1) id FROM dbo.kharid WHERE (bayegani = '" & sal_mali & "') AND (tarikh = '" & sql_matn(tarikh_sabt) & "') AND (shomareh_factor = '" & sql_matn(shomareh_faktor) & "') AND (kod_froshandeh = '3') AND (tolidi = '1') ORDER BY id DESC")
                ' Component quantity is the produced quantity divided by the recipe's batch size,
                ' times the component amount. Producing 10 from a recipe that needs 6 per 2 gives
                ' 10 / 2 × 6 = 30. nullif turns a zero batch size into null instead of a division
                ' error.
                Dim query_mavad As String = "select kod_kala,kod_anbar,(isnull(" & tedad_satr & ",0)/nullif(tedad_tabdil,0))*isnull(tedad,0) as tedad from tabdili_tolid where bayegani='" & sal_mali & "' and kod_tabdili ='" & kod_kala & "'"
                Dim dt As List(Of DataRow) = databasetable(query_mavad).Select().ToList
                For Each row In dt
                    Dim kod_kala_ As String = row.ItemArray(0).ToString
                    Dim kod_anbar_ As String = row.ItemArray(1).ToString
                    Dim tedad_mavad As Double = num(row.ItemArray(2).ToString)
                    Dim fi As Double = 1
                    ' tarikh_frosh takes the public tarikh field, which factorjadid sets. The
                    ' description text uses tarikh_sabt. Both the unit value and
                    ' ghimat_tamam_shodeh_frosh are fixed at 1.
                    Dim query As String = "INSERT INTO [dbo].[frosh] ([noe_frosh],[tarikh_frosh],[kod_kharidar],[frosh_shomareh_factor],[vaziat_tasvieh], [shomareh_sanad],[sabt_hesabdari] , [kod_anbardar],[kod_sandoghdar], [kod_hesabdar],[tarikh_eslah],[kod_eslah_konandeh],[kod_anbar],[kod_kala],[sharh_kala_dar_in_kharid] , [vazn],[tedad],[ayar_tala],[standard_vazn],[ojrat_ril],[ojrat_darsad_tala], [arzesh_roz_tala],[arzesh_kol],[javaher_ril] , [frosh_ba_tala],[bayegani],[noe_ashkhas],[kod_bed_bes_va_raygan],[ghimat_tamam_shodeh_frosh],[fild_baz]) " & _
                        "  VALUES ( '7','" & tarikh & "','3','2','0','0','0','" & id_user & "','" & id_user & "','" & id_user & "','','','" & kod_anbar_ & "','" & kod_kala_ & "', N'تولید '+'" & tarikh_sabt & "','0','" & tedad_mavad & "','0','0','0','0','0','" & fi & "','0','True', '" & sal_mali & "','0','91','" & fi & "'," & id_kharid_mostaghim & _
                        " )"
                    sqlExecute(query)

                Next
            End If

            ' The old row is removed only after the new one is in. The grid has not been refreshed
            ' yet, so CurrentItem still points at the old row, and hazf_mavad_masrafi and the
            ' delete both read its id. Calling grid_update first would make them act on a
            ' different row.
            If payam_hazf Then

                hazf_mavad_masrafi()
                Try

                    Dim query As String = "delete  kharid  where id = " & grid.CurrentItem("id").ToString
                    sqlExecute(query)
                    If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                Catch ex As Exception
                    module_payamha.msgbox1(ex.Message, "پیام22 سیستم", 0)
                End Try
            End If
            grid_update()
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Loads every row of the factor identified by the shown number and date through
    ''' dbo.tolid_faktor. When a second unit of measure is enabled, a tedad_kol_joz column, computed
    ''' from ojrat_ril and the item code, is prepended.
    ''' </summary>
    Private Sub grid_update()
        If Module_dadeha.vahed_andazeh_giri_dovom Then

            Me.grid.ItemsSource = takdata_execute_table.databasetable(" select dbo.tedad_kala_kol_joz(ojrat_ril,kod_kala) as tedad_kol_joz,* from dbo.tolid_faktor('" + sql_matn(shomareh.Text) + "','" + sql_matn(tarikh_persianDatePicker.text) + "')")

        Else

            Me.grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.tolid_faktor('" + sql_matn(shomareh.Text) + "','" + sql_matn(tarikh_persianDatePicker.text) + "')")

        End If
    End Sub
    ''' <summary>
    ''' Doubles single quotes so user text stays inside a quoted SQL literal. For example, a'b
    ''' becomes a''b.
    ''' </summary>
    Private Shared Function sql_matn(ByVal value As String) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function
    ''' <summary>
    ''' Acts only for production receipts. It deletes the noe_frosh 7 material rows whose fild_baz
    ''' equals the current row's id, then the automatic voucher rows of noe 2 and 88 for the whole
    ''' date in this fiscal year. It must run while CurrentItem is still the row being removed.
    ''' </summary>
    Private Sub hazf_mavad_masrafi()
        If combo_noe_resid.SelectedIndex = 0 Then

            sqlExecute("delete  frosh  where bayegani ='" & sal_mali & "' and noe_frosh=7 and fild_baz =" & grid.CurrentItem("id") & "")
            sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "' and   tarikh_factor ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and (noe IN (2, 88)) ")
        End If
    End Sub
    ''' <summary>
    ''' Does nothing while the factor is posted or before page_Loaded has set afzodani. Otherwise it
    ''' runs afzodanihaye_kharid_frosh in mode 1 for the shown number and date, then reloads the
    ''' grid.
    ''' </summary>
    Private Sub save_insert_afzayesh_kahesh()
        If sabt.ischecked Or afzodani = False Then
            Exit Sub
        End If
        new_record = False
        Dim shomareh_faktor As String = shomareh.Text

        Dim tarikh As String = StoredProcedures.str_num(tarikh_persianDatePicker.text)
        Dim query As String = " afzodanihaye_kharid_frosh 1,'" & sql_matn(shomareh_faktor) & "' ,'" & sql_matn(tarikh) & "' "

        Try

            ' sqlExecute hides every error, so tak_Data runs the procedure and a failure is shown.
            tak_Data(query)
        Catch ex As Exception
            module_payamha.msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
        grid_update()
    End Sub
    ''' <summary>
    ''' Production receipts are excluded here. After confirmation, the kharid row is deleted by the
    ''' selected item's id, and then its linked material rows through hazf_mavad_masrafi, which
    ''' reads CurrentItem. When the last row goes, refresh_shomareh jumps to the latest factor, so
    ''' the screen is not left on an empty number.
    ''' </summary>
    Private Sub _delete()

        If combo_noe_resid.SelectedIndex = 0 Then
            payam_msgbox("حذف رسید های مربوط به تولیدات  را در قسمت تولید انجام دهید")
            Exit Sub
        End If
        If module_payamha.msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = vbYes Then
            Try
                Dim query As String = "delete  kharid  where id = " + grid.SelectedItem("id").ToString
                sqlExecute(query)
                hazf_mavad_masrafi()

                If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Catch ex As Exception
                module_payamha.payam_msgbox(ex.Message)
            End Try
            Try
                If grid.VisibleRowCount = 0 Then refresh_shomareh()
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Shared MouseDown handler for the toolbar images, wired from markup. Except for delete_factor
    ''' and image_frosh, it first posts an unposted factor by setting sabt and calling sabt_Click,
    ''' so moving away from or refreshing a factor leaves it posted. The image's Name then selects
    ''' the action.
    ''' </summary>
    Private Sub Image_MouseDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

        CType(e.Source, Image).Effect = Nothing
        If CType(e.Source, Image).Name.ToString = "delete_factor" Or CType(e.Source, Image).Name.ToString = "image_frosh" Then
        Else
            If Not sabt.ischecked Then sabt.ischecked = True : sabt_Click(Nothing, Nothing)
        End If

        If CType(e.Source, Image).Name.ToString = "ghbli" Then
            faktor_ghabli()
        End If
        If CType(e.Source, Image).Name.ToString = "badi" Then
            faktor_badi()
        End If
        If CType(e.Source, Image).Name.ToString = "factor_jadid" Then
            factorjadid()
        End If
        If CType(e.Source, Image).Name.ToString = "avalin_factor" Then
            avalin_faktor()
        End If
        If CType(e.Source, Image).Name.ToString = "akharin_factor" Then
            akharin_faktor()
        End If
        If CType(e.Source, Image).Name.ToString = "image_refresh" Then
            Call data_refresh()
        End If
        If CType(e.Source, Image).Name.ToString = "image_print_barcode" Then
            chap_barcode()
        End If
        If CType(e.Source, Image).Name.ToString = "image_frosh" Then frosh_mostaghim()
    End Sub
    ''' <summary>
    ''' Enter in the date picker jumps to the warehouse combo, except while new_record is True.
    ''' </summary>
    Private Sub tarikh_persianDatePicker_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tarikh_persianDatePicker.PreviewKeyDown

        If e.Key = Key.Enter And new_record = False Then
            combo_noe_anbar.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Runs on both Click and DragEnter. The date must fall inside the fiscal year. Focus moves to
    ''' comboashkhas whether or not save_insert succeeded.
    ''' </summary>
    Private Sub afzodan_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click, afzodan.DragEnter
        If controlha.kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
            module_payamha.msgbox1("تاریخ فوق در محدوده سال مالی  " & ObroTo.Module_dadeha.shoroe_sal & " تا " & ObroTo.Module_dadeha.payan_sal & "  نمی باشد", "پیام سیستم", 0)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If
        save_insert()
        comboashkhas.Focus()
    End Sub
    Private Sub image_excel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        model_print_grid.printgrid(grid, Me.Uid, "")
    End Sub
    ''' <summary>
    ''' Reloads the warehouse list and then reopens the factor named in the shared module fields.
    ''' namayesh_factor skips the grid reload when that number and date match tarikh_shomareh_old.
    ''' </summary>
    Private Sub data_refresh()
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0

        faktor_moshakhas()
    End Sub
    Private old_text_darsad As String
    Private Sub darsad_amani_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles darsad_amani.GotFocus
        old_text_darsad = darsad_amani.Text
    End Sub
    ''' <summary>
    ''' A posted factor locks deleting, edit mode, saving and darsad_amani. Unposting unlocks them
    ''' again.
    ''' </summary>
    Private Sub sabt_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        del_record.IsEnabled = Not sabt.ischecked
        checbox_eslah.IsEnabled = Not sabt.ischecked
        afzodan.IsEnabled = Not sabt.ischecked
        darsad_amani.IsEnabled = Not sabt.ischecked

    End Sub

    ''' <summary>
    ''' Posts the shown factor. It first runs update_asnad_kharid_kol in mode 2 for the date and
    ''' number, then writes the current sabt state into sabt_hesabdari on every kharid row of types
    ''' 0, 1, 2, 3 or 9 with that date and number. The Boolean is concatenated as the text True or
    ''' False. A non-numeric number makes Convert.ToInt32 throw, and the Catch shows the message.
    ''' </summary>
    Public Sub sabt_faktor()
        Dim tafzil As Integer

        If (tarikh_persianDatePicker.text) < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then Exit Sub
        Try
            tafzil = 0

            sqlExecute("exec dbo.update_asnad_kharid_kol 2,'" & sql_matn(tarikh_persianDatePicker.text) & "','" & sql_matn(shomareh.Text) & "'")
            Dim query As String = "update  kharid  set sabt_hesabdari ='" & sabt.ischecked & "' where kod_noe_kharid in(0,1,2,3,9) and tarikh ='" & tarikh_persianDatePicker.text & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
            sqlExecute(query)
            If msgbox_sabt Then payam_msgbox("فاکتور ثبت شد")

        Catch ex As Exception
            module_payamha.msgbox1(ex.Message, "پیام 25 سیستم", 1)
        End Try
    End Sub

    ''' <summary>
    ''' The code treats sabt.ischecked as already holding the requested state, so each refusal flips
    ''' it back. The checks come in order: the user's permission for the current row's date and
    ''' kod_anbardar (a missing row also flips back), then opening-balance rows, which are forced to
    ''' stay posted, then an invalid date, empty number or empty grid.
    ''' </summary>
    Private Sub sabt_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Try

            If dasrasi_user.dasrasi_sabt_eslah(Uid, grid.CurrentItem("tarikh"), grid.CurrentItem("kod_anbardar").ToString) = False Then
                module_payamha.payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not sabt.ischecked
                Exit Sub
            End If

        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End Try
        Try
            If grid.CurrentItem("mojodi_aval_doreh") = True Then
                module_payamha.payam_msgbox("این کالا مربوط به اول دوره است بایستی در اول دوره  برگشت یا سند صادر شود")
                sabt.ischecked = True
                Exit Sub
            End If
        Catch ex As Exception

        End Try
        If (tarikh_persianDatePicker.text) < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then
            sabt.ischecked = Not sabt.ischecked

            Exit Sub
        End If

        Dim msg As String
        If Not sabt.ischecked Then
            msg = "آيا مايليد این فاکتور از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
        Else
            msg = "آيا مايليد این فاکتور ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If

        Dim query As String

        ' Only the user's click asks; the posting done by sabt_Click(Nothing, Nothing) goes on unasked.
        If sender IsNot Nothing AndAlso Not msgbox_hazf(msg, 4, "پیام سیستم") = 6 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If

        ' Posting goes through sabt_faktor. Unposting clears sabt_hesabdari first, then runs
        ' afzodanihaye_kharid_frosh in mode 11 and update_asnad_kharid_kol in mode 3 for the same
        ' date and number.
        If sabt.ischecked Then
            sabt_faktor()
        End If
        If Not sabt.ischecked Then
            query = "update  kharid  set sabt_hesabdari ='" & sabt.ischecked & "' where kod_noe_kharid in(0,1,2,3,9) and tarikh ='" & tarikh_persianDatePicker.text & "' and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
            sqlExecute(query)

            Try
                sqlExecute(" exec dbo.afzodanihaye_kharid_frosh 11,'" & sql_matn(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "'")
                sqlExecute("exec dbo.update_asnad_kharid_kol 3,'" & sql_matn(tarikh_persianDatePicker.text) & "','" & sql_matn(shomareh.Text) & "'")
            Catch ex As Exception
                module_payamha.msgbox1(ex.Message, "پیام 26 سیستم", 1)
            End Try
        End If
        grid_update()

    End Sub
    ''' <summary>
    ''' While tab_index is 4, changing the total value rewrites the unit price as value over
    ''' quantity, so 900 over 3 gives 300. Rows of kod_noe_kharid 9 are left untouched, and so is
    ''' any change made while not_chage is True.
    ''' </summary>
    Private Sub arzesh_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles arzesh.EditValueChanged
        Try
            If grid.CurrentItem("kod_noe_kharid") = 9 Then Exit Sub
            If not_chage Then Exit Sub

            If tab_index = 4 Then
                Dim t As Double = tedad.EditValue
                fi.EditValue = arzesh.EditValue / t
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' While tab_index is 4, a new unit price sets the total to price times quantity, so 250 × 4
    ''' gives 1000. That in turn raises arzesh_EditValueChanged, which writes back 1000 / 4 = 250,
    ''' and the two stay consistent.
    ''' </summary>
    Private Sub fi_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles fi.EditValueChanging
        Try

            If tab_index = 4 Then
                Dim t As Double
                t = tedad.EditValue
                Dim tafir As Double
                tafir = Convert.ToDouble(e.NewValue)
                not_chage = False
                arzesh.EditValue = tafir * t
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' tab_index starts at 4, which turns on the price/quantity/value linkage in the fi, arzesh and
    ''' tedad handlers. not_chage suppresses the value-to-price direction whenever it is True.
    ''' </summary>
    Private tab_index As Integer = 4, not_chage As Boolean = False
    ''' <summary>
    ''' Wired from markup. While tab_index is 4, a new quantity recomputes the total as the current
    ''' unit price times that quantity.
    ''' </summary>
    Private Sub tedad_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs)
        Try
            If tab_index = 4 Then

                Dim t2 As Double
                t2 = Convert.ToDouble(e.NewValue)
                not_chage = False
                arzesh.Text = (fi.EditValue * t2).ToString

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' While the first flag is set, the next grid double-click is consumed and the flag is cleared.
    ''' my_Content keeps this control's content while another form is shown in its place.
    ''' </summary>
    Private _lookup_kala_PreviewMouseDown As Boolean, my_Content As Object
    ''' <summary>
    ''' Double-clicking any column except the description opens form_kart_anbar in place of this
    ''' control's content, if the user may open that form. The description column is excluded so its
    ''' cell can be edited. The other form's exit image calls namayesh_menu_asli, which puts the
    ''' saved content back.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If grid.CurrentColumn.Name = "fild_sharh_kala_dar_in_kharid" Then
                Exit Sub
            End If
            If _lookup_kala_PreviewMouseDown Then

                _lookup_kala_PreviewMouseDown = False
                Exit Sub
            End If
            my_Content = Me.Content
            Dim form As New form_kart_anbar
            If dasrasi_user.dasrasi_user_form_loaded(form.Uid) = False Then Exit Sub
            AddHandler form.image_exit.MouseDown, AddressOf namayesh_menu_asli
            Me.Content = form

        Catch ex As Exception

        End Try

    End Sub
    Private Sub namayesh_menu_asli()
        Me.Content = Nothing
        Me.Content = my_Content
    End Sub

    ''' <summary>
    ''' Delete removes the selected row only while del_record is enabled, which sabt_Checked ties to
    ''' the factor being unposted.
    ''' </summary>
    Private Sub group_grid_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Group_grid.PreviewKeyDown
        If e.Key = Key.Delete And del_record.IsEnabled = True Then
            _delete()
        End If

    End Sub
    ''' <summary>
    ''' Fills a barcode report from the "barkod" query text. The placeholder 1111/11/11 becomes the
    ''' shown date, 999999 the number, and the table name gets the user id appended, so user 5
    ''' writes to _table_barcode5. The year expression is replaced by the fiscal year literal. The
    ''' filled table is read back and shown in a ribbon preview.
    ''' </summary>
    Private Sub chap_barcode()
        Dim printt As New print_barcode
        Dim report_table As New DataTable
        Dim query As String = file_dll_read("barkod")
        query = Replace(query, "1111/11/11", sql_matn(tarikh_persianDatePicker.text))
        query = Replace(query, "999999", sql_matn(shomareh.Text))

        query = Replace(query, "table_barcode", "_table_barcode" + ObroTo.Module_dadeha.id_user.ToString)
        query = Replace(query, "LEFT(dbo.kharid.tarikh, 4)", "'" & ObroTo.Module_dadeha.sal_mali & "'")

        sqlExecute(query)

        report_table = databasetable("select * from _table_barcode" + ObroTo.Module_dadeha.id_user.ToString)
        printt.DataSource = report_table
        printt.ReportPrintOptions.DetailCountOnEmptyDataSource = report_table.Rows.Count

        Using printp As New DevExpress.XtraReports.UI.ReportPrintTool(printt)

            printp.PrintingSystem.Document.AutoFitToPagesWidth = 1
            printp.ShowRibbonPreviewDialog()

        End Using

    End Sub
    Private Sub combo_shomareh_SelectionChanged()
        namayesh_factor()
    End Sub
    ''' <summary>
    ''' Opens the factor whose number and date sit in the shared module fields.
    ''' grid_SelectedItemChanged and frosh_mostaghim write tarikh_factor_kharid, and the list dialog
    ''' raises its event to this method.
    ''' </summary>
    Private Sub faktor_moshakhas()
        shomareh.Text = ObroTo.Module_dadeha.shomareh_factor_kharid
        tarikh_persianDatePicker.text = ObroTo.Module_dadeha.tarikh_factor_kharid
        namayesh_factor()
    End Sub

    ''' <summary>
    ''' Finds the nearest earlier production receipt in this fiscal year, excluding opening-balance
    ''' rows and limited to kharid types 0 to 3. "Earlier" means a lower number on the same date, or
    ''' any earlier date. The number is fetched first, and the date query uses sh_faktor because
    ''' shomareh.Text has already been overwritten. When nothing is earlier, it falls back to the
    ''' first factor.
    ''' </summary>
    Private Sub faktor_ghabli()
        Dim sh_faktor As String = shomareh.Text
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & ObroTo.Module_dadeha.sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)  and ((tarikh ='" + sql_matn(tarikh_persianDatePicker.text) + "'  and shomareh_factor <'" + sql_matn(shomareh.Text) + "' ) or (tarikh <'" + sql_matn(tarikh_persianDatePicker.text) + "' )) order by tarikh desc ,shomareh_factor desc ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            avalin_faktor()
        Else
            tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & ObroTo.Module_dadeha.sal_mali & "' and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)  and ((tarikh ='" + sql_matn(tarikh_persianDatePicker.text) + "'  and shomareh_factor <'" & sql_matn(sh_faktor) & "' ) or (tarikh <'" + sql_matn(tarikh_persianDatePicker.text) + "' )) order by tarikh desc ,shomareh_factor desc ")
            combo_shomareh_SelectionChanged()
        End If
    End Sub
    ''' <summary>
    ''' Mirror of faktor_ghabli: it finds the next higher number on the same date, or the earliest
    ''' later date, and falls back to the last factor when none exists.
    ''' </summary>
    Private Sub faktor_badi()
        Dim sh_faktor As String = shomareh.Text
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & ObroTo.Module_dadeha.sal_mali & "' and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)   and ((tarikh ='" + sql_matn(tarikh_persianDatePicker.text) + "'  and shomareh_factor >'" + sql_matn(shomareh.Text) + "' ) or (tarikh >'" + sql_matn(tarikh_persianDatePicker.text) + "' )) order by tarikh,shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            akharin_faktor()
        Else
            tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & ObroTo.Module_dadeha.sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)   and ((tarikh ='" + sql_matn(tarikh_persianDatePicker.text) + "'  and shomareh_factor >'" & sql_matn(sh_faktor) & "' ) or (tarikh >'" + sql_matn(tarikh_persianDatePicker.text) + "' )) order by tarikh,shomareh_factor  ")
            combo_shomareh_SelectionChanged()
        End If
    End Sub
    ''' <summary>
    ''' Opens the earliest production receipt of the fiscal year, ordered by date and then number.
    ''' With none, it shows number 1 on today's date.
    ''' </summary>
    Private Sub avalin_faktor()
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & ObroTo.Module_dadeha.sal_mali & "' and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)   order by tarikh ,shomareh_factor ")
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & ObroTo.Module_dadeha.sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)   order by tarikh ,shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
    End Sub

    ''' <summary>
    ''' Opens the latest production receipt of the fiscal year, ordered by date and then number.
    ''' With none, it shows number 1 on today's date.
    ''' </summary>
    Private Sub akharin_faktor()
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) shomareh_factor  from kharid  where bayegani ='" & ObroTo.Module_dadeha.sal_mali & "' and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)    order by tarikh desc ,shomareh_factor desc  ")
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh  from kharid  where bayegani ='" & ObroTo.Module_dadeha.sal_mali & "' and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)   order by tarikh desc ,shomareh_factor desc  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
    End Sub
    Private combo_not_chage As Boolean
    ''' <summary>
    ''' Set by factorjadid to the starting date of a new factor. save_insert uses it as tarikh_frosh
    ''' for material rows, and namayesh_factor includes it in its error message.
    ''' </summary>
    Public tarikh As String
    Private factor_new As Boolean
    ''' <summary>
    ''' Starts a blank factor, provided the program is activated. The quantity goes back to whole
    ''' numbers and 0, the receipt type to index 0 and edit mode to off. tarikh_shomareh_old is
    ''' cleared so the next display reloads. The number is the highest production number of the year
    ''' plus one, so 17 gives 18 and an empty year gives 0 + 1 = 1.
    ''' </summary>
    Private Sub factorjadid()
        If active_program = False Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If
        tedad.mask = "n0"
        tedad_format.Mask = tedad.mask
        tedad.text = 0
        combo_noe_resid.SelectedIndex = 0
        checbox_eslah.IsChecked = False
        tarikh_shomareh_old = ""
        factor_new = True

        combo_not_chage = True

        combo_not_chage = False
        Try
            grid.ItemsSource = Nothing
            ' When today is outside the fiscal year, the latest kharid date of that year is used,
            ' falling back to tarikh_roz_sal() when the year has no rows. Otherwise
            ' tarikh_roz_sal() is used directly.
            If Not controlha.kontrol_tarikh_salmali(tarikh_roz) Then
                tarikh = takdata_execute_table.tak_Data("select isnull(max(tarikh),'" & tarikh_roz_sal() & "') from kharid where bayegani='" & sal_mali & "'")
            Else
                tarikh = tarikh_roz_sal()
            End If
            tarikh_persianDatePicker.text = tarikh
            shomareh.Text = Convert.ToInt32(takdata_execute_table.tak_Data(" select isnull(( select top(1) shomareh_factor  from kharid  where bayegani ='" & ObroTo.Module_dadeha.sal_mali & "'  and  mojodi_aval_doreh='False' and isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3)  order by shomareh_factor desc ),0) ")) + 1

            sabt.ischecked = False
            If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
        Catch ex As Exception
        End Try
        ' The warehouse comes from control_anbar. noe_form 3 preselects the fifth fixed receipt
        ' type. Focus then goes to the month part of the date plus one simulated Tab.
        combo_noe_anbar.SelectedValue = control_anbar
        If noe_form = 3 Then
            combo_noe_resid.SelectedIndex = 4
        End If

        tarikh_persianDatePicker.t_mah.Focus()
        keybd_event(VK_TAB, 0, 0, 0)
        keybd_event(VK_TAB, 0, 2, 0)
    End Sub

    ''' <summary>
    ''' Wired from markup. Enter on the year part checks the fiscal year. If edit mode is on, it
    ''' turns edit mode off and offers to move the focused factor to the typed date and number
    ''' before showing that factor.
    ''' </summary>
    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If (e.Key = Key.Enter) Then
            Try
                If controlha.kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
                    module_payamha.msgbox1("تاریخ فوق در محدوده سال مالی  " & ObroTo.Module_dadeha.shoroe_sal & " تا " & ObroTo.Module_dadeha.payan_sal & "  نمی باشد", "پیام سیستم", 1)
                    tarikh_persianDatePicker.Focus()
                    Exit Sub
                End If
                If checbox_eslah.IsChecked = True Then
                    checbox_eslah.IsChecked = False
                    tagit_tarikh_shomareh()

                End If
                namayesh_factor()
                combo_noe_anbar.Focus()
            Catch ex As Exception


            End Try
        End If
    End Sub
    ''' <summary>
    ''' Reloads the grid unless the number is empty or the date-and-number key equals
    ''' tarikh_shomareh_old. The key is stored after the Try, so a factor that failed to load is not
    ''' retried for the same key until the key is cleared.
    ''' </summary>
    Private Sub namayesh_factor()
        mablagh_sarshekan.Text = 0
        Try
            If shomareh.Text = "" Then
                Exit Sub
            End If

            If tarikh_persianDatePicker.text + shomareh.Text = tarikh_shomareh_old Then
                Exit Sub
            End If

            grid_update()

            If Not grid.GetCellValue(0, "id") > 0 Then
                factor_new = True
            End If

        Catch ex As Exception
            module_payamha.msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & Me.tarikh, "پیام سیستم", 1)
        End Try
        tarikh_shomareh_old = tarikh_persianDatePicker.text + shomareh.Text
    End Sub
    ''' <summary>
    ''' Date text followed by number text for the factor last shown. factorjadid, refresh_shomareh,
    ''' image_refresh_MouseDown and tagit_tarikh_shomareh clear it so the next namayesh_factor
    ''' reloads.
    ''' </summary>
    Private tarikh_shomareh_old As String
    Private ReadOnly _Content As Object
    ''' <summary>
    ''' Clears the key and jumps to the latest factor. _delete uses it when the grid becomes empty.
    ''' </summary>
    Private Sub refresh_shomareh()
        tarikh_shomareh_old = ""
        akharin_faktor()
    End Sub
    Private Sub image_refresh_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        tarikh_shomareh_old = ""
        akharin_faktor()
    End Sub
    Private Sub arzesh_gozari_frosh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles arzesh_gozari_frosh.Click
        Dim form As New form_kharid_fi_faktori(tarikh_persianDatePicker.text, Convert.ToInt32(shomareh.Text))
    End Sub

    ''' <summary>
    ''' Moves every production kharid row of types 0 to 3 from the focused row's date and number to
    ''' the date and number now in the editors. This is refused while the factor is posted, and
    ''' needs confirmation. Errors from the update are shown and stop the method before the key is
    ''' cleared.
    ''' </summary>
    Private Sub tagit_tarikh_shomareh()
        If sabt.ischecked Then module_payamha.msgbox1("در صورت تمایل  به  تغییر تاریخ و شماره  بایستی  فاکتور را از ثبت خارج کنید", "", 1) : Exit Sub
        If Not module_payamha.msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", 4, "تغییر شماره و تاریخ فاکتور") = 6 Then Exit Sub
        Dim tarikh_ghabli As Object = grid.CurrentItem("tarikh")
        Dim shomareh_ghabli As Object = grid.CurrentItem("shomareh_factor")
        Dim query As String = "update kharid set tarikh='" & sql_matn(tarikh_persianDatePicker.text) & "',shomareh_factor= '" & sql_matn(shomareh.Text) & "'   where   kod_noe_kharid in(0,1,2,3) and   tarikh='" & sql_matn(Convert.ToString(tarikh_ghabli)) & "' and shomareh_factor= '" & sql_matn(Convert.ToString(shomareh_ghabli)) & "'  and kharid.tolidi ='true' "
        Try
            tak_Data(query)
        Catch ex As Exception
            module_payamha.msgbox1(ex.Message, "پیام سیستم", 1)
            Exit Sub
        End Try
        tarikh_shomareh_old = ""
        module_payamha.msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
    End Sub

    Private Sub exit_form(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.Content = _Content
    End Sub

    ''' <summary>
    ''' Alt opens the new-person form with the typed text, then restores the last name taken from a
    ''' grid row.
    ''' </summary>
    Private Sub comboashkhas_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles comboashkhas.PreviewKeyDown
        If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then
            Dim form As New ashkhas_new(" این نام { " & comboashkhas.Text & " } قبلا تعریف نشده است ", comboashkhas.Text)
            comboashkhas.Text = name_hesab_daftar
        End If
    End Sub

    ''' <summary>
    ''' Text typed into the item combo that matches no item opens the new-item form. Afterwards the
    ''' combo shows public_name_kala.
    ''' </summary>
    Private Sub combokala_ProcessNewValue() Handles combokala.ProcessNewValue
        Dim form As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
        combokala.Text = public_name_kala
    End Sub

    ''' <summary>
    ''' Alt opens the new-item form with the typed text, then sets the combo to public_name_kala.
    ''' </summary>
    Private Sub combokala_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combokala.PreviewKeyDown
        If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then
            Dim form As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
            combokala.Text = public_name_kala
        End If
    End Sub

    ''' <summary>
    ''' Clicking the quantity group switches the mask between whole numbers (n0) and three decimals
    ''' (n3) and resets the quantity to 0.
    ''' </summary>
    Private Sub group_tedad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_tedad.MouseDown

        If tedad.mask = "n3" Then tedad.mask = "n0" Else tedad.mask = "n3"
        tedad_format.Mask = tedad.mask
        tedad.text = 0.0
    End Sub

    ''' <summary>
    ''' Typing a decimal point switches the quantity to three decimals and appends ".0", so later
    ''' digits land after the point.
    ''' </summary>
    Private Sub tedad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tedad.KeyDown
        If e.Key = Key.Decimal Or e.Key = Key.OemPeriod Then
            tedad.mask = "n3"
            tedad_format.Mask = tedad.mask
            tedad.text = tedad.text + ".0"
        End If
    End Sub

    ''' <summary>
    ''' In project mode (noe_form 3), the total is the fiscal year's debit minus credit for the
    ''' chosen party, over accounts whose moi_id starts with 1 or 2. The unit price is that total
    ''' over the quantity, which is treated as 1 when zero, so 5,000,000 over 4 gives 1,250,000. In
    ''' other modes, the unit price comes from this item's latest kharid row: ojrat_ril /
    ''' standard_vazn when both are positive, otherwise arzesh_kol / tedad, which is null for a zero
    ''' tedad.
    ''' </summary>
    Private Sub fi_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles fi.GotFocus
        If noe_form = 3 Then
            fi.Text = "1000"
            arzesh.Text = takdata_execute_table.tak_Data("SELECT  sum(debit-credit) from hesab_asnad_auto WHERE  (bayegani = '" & sal_mali & "') AND (tafzil_1 = " & comboashkhas.value_combo & ") AND (LEFT(moi_id, 1) IN ('1', '2'))").ToString
            If arzesh.Text = "" Then
                module_payamha.payam_msgbox("هزینه ای برای این پروژه ثبت نشده")
                Exit Sub
            End If
            If tedad.EditValue = 0.0 Then tedad.EditValue = 1.0
            fi.Text = (arzesh.EditValue / tedad.EditValue).ToString
        Else
            fi.Text = takdata_execute_table.tak_Data("SELECT TOP (1) CASE WHEN standard_vazn > 0 AND ojrat_ril > 0 THEN ojrat_ril / standard_vazn ELSE arzesh_kol / nullif(tedad, 0) END AS fi_kala " & _
                                                     " FROM dbo.kharid WHERE (kod_kala = '" & combokala.value_combo & "') ORDER BY id DESC")

        End If
    End Sub

    ''' <summary>
    ''' Purchase-cost entry is offered only for a posted factor, and only after the user confirms.
    ''' When that form's exit image is pressed, exit_porsant reloads the grid.
    ''' </summary>
    Private Sub image_porsant_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles image_porsant.Click
        If Not sabt.ischecked Then Exit Sub
        If Not msgbox_hazf("آیا هزینه های دیگر برای این خرید داشته اید ؟ ", 4, "هزینه های خرید شامل پورسانت و حق العمل و کرایه پرداختی ") = 6 Then Exit Sub
        Dim form As New kharid_porsant_hagholamal(1, comboashkhas.Text, comboashkhas.value_combo, tarikh_persianDatePicker.text, shomareh.Text)
        AddHandler form.image_exit.MouseDown, AddressOf exit_porsant
    End Sub
    Private Sub exit_porsant()
        grid_update()
    End Sub

    Private Sub image_afzodani_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_afzodani.MouseDown
        save_insert_afzayesh_kahesh()

    End Sub

    ''' <summary>
    ''' Hands the shown factor to kharid_to_frosh through shared fields. The sale number is the
    ''' highest frosh_shomareh_factor of the year plus one, ignoring noe_frosh 8, so 40 gives 41.
    ''' The sale takes the factor's date.
    ''' </summary>
    Private Sub frosh_mostaghim()
        shomareh_factor_kharid = shomareh.Text
        tarikh_factor_kharid = tarikh_persianDatePicker.text
        shomareh_factor_frosh = takdata_execute_table.tak_Data("SELECT   isnull(max(frosh_shomareh_factor),0)+1 as shomareh  FROM dbo.frosh   where bayegani ='" & sal_mali & "' and noe_frosh<>8 ")
        tarikh_factor_frosh = tarikh_factor_kharid
        Dim kharid_frosh As New kharid_to_frosh(1)

    End Sub

    ''' <summary>
    ''' Picking an item passes its code to both quantity editors, sets the quantity to 1 and clears
    ''' the secondary quantity. For type 3 the unit price is prefilled from fi_vahed_mavad_masrafi
    ''' on the shown date.
    ''' </summary>
    Private Sub combokala_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles combokala.SelectedIndexChanged
        Try
            tedad.kod_kala = combokala.value_combo
            tedad_farei.kod_kala = tedad.kod_kala
            tedad.text = 1
            tedad_farei.EditValue = 0.0
            If combo_noe_resid.SelectedIndex = 3 Then
                fi.EditValue = num(takdata_execute_table.tak_Data("select top(1) dbo.fi_vahed_mavad_masrafi('" & sal_mali & "','" & tarikh_persianDatePicker.text & "' ,'" & combokala.value_combo & "')").ToString)

            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Reconfigures the form for the chosen receipt type. Production (0) hides price, value and
    ''' account, and lists only items that have a tabdili_tolid recipe. Type 1 lists persons. Type 2
    ''' hides price and value and lists tafzil tepe 5. Type 3 shows price and value but hides the
    ''' account. Type 4 lists tafzil tepe 4. Tafzil-based types list tafzil tepe 5. An index of -1
    ''' matches no branch and changes nothing.
    ''' </summary>
    Private Sub combo_noe_resid_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles combo_noe_resid.SelectionChanged
        Dim noe__ As Integer
        noe__ = combo_noe_resid.SelectedIndex
        If noe__ = 0 Then 'add_kala
            group_fi.Visibility = Windows.Visibility.Hidden
            group_arzesh.Visibility = Windows.Visibility.Hidden
            stac_hesab.Visibility = Windows.Visibility.Hidden
            combokala.sql_data_String = "SELECT DISTINCT dbo.kala.name, dbo.tabdili_tolid.kod_tabdili AS id FROM  dbo.tabdili_tolid LEFT OUTER JOIN  dbo.kala ON dbo.tabdili_tolid.kod_tabdili = dbo.kala.full_kod"

        End If
        If noe__ = 1 Then 'add_kala
            group_fi.Visibility = Windows.Visibility.Visible
            group_arzesh.Visibility = Windows.Visibility.Visible
            stac_hesab.Visibility = Windows.Visibility.Visible
            combokala.noe_tafzil = 12
            combokala.name_combo = "kala"
            comboashkhas.noe_tafzil = 11
            comboashkhas.name_combo = "ashkhas"
        End If
        If noe__ = 2 Then
            group_fi.Visibility = Windows.Visibility.Hidden
            group_arzesh.Visibility = Windows.Visibility.Hidden
            stac_hesab.Visibility = Windows.Visibility.Visible
            combokala.noe_tafzil = 12
            combokala.name_combo = "kala"
            comboashkhas.noe_tafzil = 61
            comboashkhas.sql_data_String = "SELECT name,id FROM tafzil  where tepe=5"

        End If
        If noe__ = 3 Then
            group_fi.Visibility = Windows.Visibility.Visible
            group_arzesh.Visibility = Windows.Visibility.Visible
            stac_hesab.Visibility = Windows.Visibility.Hidden
            combokala.noe_tafzil = 12
            combokala.name_combo = "kala"
        End If
        If noe__ = 4 Then
            group_fi.Visibility = Windows.Visibility.Visible
            group_arzesh.Visibility = Windows.Visibility.Visible
            stac_hesab.Visibility = Windows.Visibility.Visible
            combokala.noe_tafzil = 12
            combokala.name_combo = "kala"
            comboashkhas.noe_tafzil = 71
            comboashkhas.sql_data_String = "SELECT name,id FROM tafzil  where tepe=4"
        End If
        If noe__ >= 5 Then
            group_fi.Visibility = Windows.Visibility.Visible
            group_arzesh.Visibility = Windows.Visibility.Visible
            stac_hesab.Visibility = Windows.Visibility.Visible
            combokala.noe_tafzil = 12
            combokala.name_combo = "kala"
            comboashkhas.noe_tafzil = 12
            comboashkhas.sql_data_String = "SELECT name,id FROM tafzil  where tepe=5"
        End If

    End Sub
    ''' <summary>
    ''' Opens the factor list dialog in mode 8, starting from the shown number, or 0 when it is
    ''' empty. A selection raises entekhab_Event and opens that factor. The call after the modal
    ''' dialog closes reloads only if the shared number or date changed, because of the
    ''' tarikh_shomareh_old guard.
    ''' </summary>
    Private Sub list_factor_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles list_factor.MouseDown
        If shomareh.Text = "" Then shomareh.Text = "0"
        Dim shomareh_ As New shomareh_kharid_frosh(8, shomareh.Text, tarikh_persianDatePicker.text)
        AddHandler shomareh_.entekhab_Event, AddressOf faktor_moshakhas
        shomareh_.ShowDialog()
        faktor_moshakhas()
    End Sub
End Class
