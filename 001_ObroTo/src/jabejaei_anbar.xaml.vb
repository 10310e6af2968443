Imports DevExpress.Data
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Grid.TreeList
Imports DevExpress.Xpf.Editors
Imports System.Data.OleDb

Imports DevExpress.Xpf.Editors.Validation

Imports DevExpress.Printing.ExportHelpers
Imports DevExpress.Xpf.Printing
Imports DevExpress.XtraPrinting
Imports Microsoft.Win32
Imports DevExpress.Xpf.Core
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.XtraReports.UI
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Markup
Imports System.Windows.Ink
Imports System.Xml.XPath

Imports System.ServiceProcess
''' <summary>
''' Edits one invoice at a time, made of frosh rows with noe_frosh '333', and gives each line a
''' matching kharid row with kod_noe_kharid '333'. The two rows are linked by a running number
''' stored in sharh_kala_dar_in_kharid. The invoice on screen is identified by the pair of
''' shomareh.Text and the date picker's text. The navigation routines set that pair and call
''' namayesh_factor, which reloads the grid through grid_update. Selecting a grid row copies it into
''' the editors, while save_insert, _delete and sabt_Click write to the database. Several flag
''' fields (Grid_SelectedI_temChanged, taein_nerkh, tarikh_shomareh_old) coordinate the event
''' handlers so that one handler's update does not set off another's recalculation or a repeated
''' reload.
''' </summary>
Public Class jabejaei_anbar
    ''' <summary>
    ''' Stays True until the first Loaded event has run. That event uses it to fill the two store
    ''' combos and choose the opening invoice only once, and tedad_EditValueChanging uses it to skip
    ''' recalculation before then.
    ''' </summary>
    Dim start As Boolean = True
    Private ReadOnly afzodani As Boolean
    ''' <summary>
    ''' keybd_event receives this key twice, first with flag 0 and then with flag 2 (key up), which
    ''' simulates one Tab press and moves focus to the next control.
    ''' </summary>
    Private Const VK_TAB As Byte = &H9 'Tab key
    Private _eslah As Boolean
    Private _Changing As Boolean
    ''' <summary>
    ''' Written by view_CellValueChanged, together with col_chang_name and row_chang, to hold the
    ''' last edited cell's previous and new text. The previous text is "" when the cell was empty
    ''' before.
    ''' </summary>
    Private old_value, new_value As String
    Private col_chang_name As String
    Private row_chang As Integer
    ''' <summary>
    ''' When True, view_CellValueChanged ignores the next change event and clears the flag again.
    ''' </summary>
    Private other_chang As Boolean
    Private __id As String
    Private ReadOnly current_item As Object
    Dim new_record As Boolean
    Private ReadOnly _dasteh_kala_name As String
    Private ReadOnly _groh_kala_name As String
    Private ReadOnly _weight_name As String
    Private ReadOnly _kala_id As Integer
    Private ReadOnly noe_tasvieh As Integer
    Dim old_name As String
    ''' <summary>
    ''' Set to True while grid_SelectedItemChanged copies a row into the editors. During that time
    ''' the arzesh, fi and tedad change handlers return early, so loading values cannot trigger a
    ''' price or amount recalculation.
    ''' </summary>
    Private Grid_SelectedI_temChanged As Boolean

    Private ReadOnly old_text_darsad As String
    Private ReadOnly _id As String
    Private ReadOnly other_chang2 As Boolean
    ''' <summary>
    ''' Starts at 4, and tab_control_SelectionChanging sets it back to 4. save_insert turns 4 into
    ''' invoice type 3, and the price handlers use it to choose their formula.
    ''' </summary>
    Dim tab_index As Integer = 4
    Private ReadOnly noe_ojrat As Boolean = False
    ''' <summary>
    ''' When True, arzesh_EditValueChanged does nothing; the fi and tedad handlers clear it before
    ''' they write a new amount.
    ''' </summary>
    Dim not_chage As Boolean = False
    ''' <summary>
    ''' One-shot flag: when set, the next grid double-click is consumed and the flag is cleared, so
    ''' that click opens no item card.
    ''' </summary>
    Dim _lookup_kala_PreviewMouseDown As Boolean
    ''' <summary>
    ''' Holds the page's Content while grid_KeyDown shows frosh_del_form in its place;
    ''' namayesh_menu_asli and frosh_hazf_eslah_shodehha put it back.
    ''' </summary>
    Dim my_Content As Object
    Private ReadOnly origWidth As Integer = 1280
    Private ReadOnly origHeight As Integer = 720
    Dim combo_not_chage As Boolean
    Private ReadOnly factor_new As Boolean
    ''' <summary>
    ''' Makes factorjadid run dbo.ghimat_update for the fiscal year only on its first call for this
    ''' page instance.
    ''' </summary>
    Dim jadid_aval As Boolean
    Public tarikh As String
    ''' <summary>
    ''' Holds the date text followed by the number of the invoice last loaded, so "1402/05/01" and
    ''' "17" give "1402/05/0117". namayesh_factor skips the reload when the key is unchanged, and
    ''' clearing the field forces the next call to reload.
    ''' </summary>
    Dim tarikh_shomareh_old As String
    Private _Content As Object
    Dim ff2 As frosh_kala

    ''' <summary>
    ''' Converts each key pressed in scanner mode into text, which is appended to _text until Return
    ''' or Tab ends the code.
    ''' </summary>
    Private ReadOnly mScanKeyConverter As Object = New KeyConverter()

    ''' <summary>
    ''' Collects scanner keystrokes between two Return/Tab keys. It is emptied after each lookup,
    ''' whether or not the code was accepted.
    ''' </summary>
    Dim _text As String

    Dim mLeftCtrlDown As Boolean
    Dim old_key As Key
    ''' <summary>
    ''' True once the unit price for the current item has been fetched into fi.
    ''' combokala_PreviewGotKeyboardFocus resets it, so fi_GotFocus queries the price only once per
    ''' item choice.
    ''' </summary>
    Dim taein_nerkh As Boolean = False
    Private ReadOnly noe_tel As Integer
    Dim is_sharh_faktor As Boolean = False
    ''' <summary>
    ''' When noe_hesabdari is 1, the gold-day value label and field are hidden; in any other case
    ''' the scanner count box starts hidden, and chekbox_tak_vahed_Checked shows it again.
    ''' </summary>
    Sub New()

        Dim wt As New WaitWind
        InitializeComponent()
        Uid = "فروش"
        If noe_hesabdari = 1 Then
            label_arzesh_roz.Visibility = Windows.Visibility.Collapsed
            ghimat_roz_tala.Visibility = Windows.Visibility.Collapsed
        Else
            tedad_barkod_khan.Visibility = Windows.Visibility.Collapsed
        End If

    End Sub

    ''' <summary>
    ''' Loaded can fire more than once, so each handler is first removed and then added; this leaves
    ''' exactly one subscription no matter how many times the page is loaded.
    ''' </summary>
    Private Sub page_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        RemoveHandler tedad.text_asli.EditValueChanging, AddressOf tedad_EditValueChanging
        AddHandler tedad.text_asli.EditValueChanging, AddressOf tedad_EditValueChanging


        RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
        AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked

        RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
        RemoveHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
        AddHandler sabt.checbax1.Click, AddressOf sabt_Click
        AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click

        chekbox_tak_vahed.IsChecked = tic_scaner
        RemoveHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown

        tarikh_persianDatePicker.mah_roz = True
        fild_id.SortOrder = ColumnSortOrder.Ascending
        group_tedad.Visibility = Windows.Visibility.Visible
        chekbox_tak_vahed.Visibility = Windows.Visibility.Visible

        tedad.mask = "n0"

        view.AllowEditing = False
        ' On the first load only, a preset shomareh_factor_frosh opens that invoice. Otherwise
        ' noe_namayesh 0 starts a new invoice and any other value shows the last one.
        If start Then
            start = False
            ' Both combos list the same dbo.anbar rows, each with its own DataView. save_insert
            ' refuses a line whose source and destination have the same selected value.
            combo_noe_anbar_az.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
            combo_noe_anbar_to.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView

            ghimat_roz_tala.Text = arzesh_roz_tala.ToString
            If Not shomareh_factor_frosh = "" Then
                faktor_moshakhas()
                Try

                Catch ex As Exception

                End Try

            Else
                If noe_namayesh = 0 Then
                    factorjadid()
                Else
                    akharin_faktor()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Reloads the gold-day value from the shared arzesh_roz_tala whenever the page gets focus, so
    ''' a value changed on another screen shows up here.
    ''' </summary>
    Private Sub jabejaei_anbar_GotFocus(sender As Object, e As RoutedEventArgs) Handles Me.GotFocus

        ghimat_roz_tala.Text = arzesh_roz_tala.ToString
    End Sub

    ''' <summary>
    ''' Outside scanner mode and when not on a new record, Enter in the grid is turned into a Tab
    ''' press to move to the next cell.
    ''' </summary>
    Private Sub view_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = Key.Return And (Not new_record) And (chekbox_tak_vahed.IsChecked = False) Then

            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)


        End If
    End Sub

    Private Sub del_record_Click(sender As Object, e As RoutedEventArgs) Handles del_record.MouseDown
        _delete(0)
    End Sub




    ''' <summary>
    ''' Runs for both Checked and Unchecked and switches the save button's caption between edit and
    ''' save. It does nothing until the page has been initialized.
    ''' </summary>
    Private Sub checbox_eslah_Checked(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Unchecked, checbox_eslah.Checked
        If Not IsInitialized Then Exit Sub
        If checbox_eslah.IsChecked = True Then

            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If
    End Sub


    ''' <summary>
    ''' Before edit mode may stay on, the user's permission is checked against the current row's
    ''' tarikh_frosh and kod_sandoghdar. A refusal, or any exception such as there being no current
    ''' row, unchecks the box again.
    ''' </summary>
    Private Sub checbox_eslah_Click(sender As Object, e As RoutedEventArgs) Handles checbox_eslah.Click


        Try
            _eslah = checbox_eslah.IsChecked


            If grid.VisibleRowCount = 0 Then Exit Sub


            If Not dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, CType(grid.CurrentItem, DataRowView)("kod_sandoghdar")) Then
                msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده")
                checbox_eslah.IsChecked = False
                Exit Sub
            End If

        Catch ex As Exception
            checbox_eslah.IsChecked = False

        End Try

    End Sub

    ''' <summary>
    ''' A posted invoice refuses the change with a message. If both old and new values are present,
    ''' the edit is recorded only when their text differs. If only the new value is present, it is
    ''' recorded with an empty old value. A null new value records nothing.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged


        If sabt.ischecked Then payam_msgbox("این فاکتور ثبت شده است . در صورت تغییر بایستی فاکتور از ثبت خارج نمائید") : Exit Sub

        Try

            If other_chang Then other_chang = False : Exit Sub

            If e.RowHandle < 0 Then Exit Sub
            __id = (DirectCast(e.Row, DataRowView))("id").ToString
            Dim sa = view.FocusedRowHandle
            If Not IsDBNull(e.OldValue) And Not IsDBNull(e.Value) Then
                If Not e.OldValue.ToString = e.Value.ToString Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    new_value = e.Value.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                End If
                Exit Sub
            End If

            If Not IsDBNull(e.Value) Then

                _Changing = True
                old_value = ""
                new_value = e.Value.ToString
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected row into the header and line editors. The flag set here stops the fi,
    ''' tedad and arzesh handlers from recalculating while these values are written, and it is
    ''' cleared on both the success and the error path.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As Object, e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        If Not IsInitialized Then Exit Sub
        If grid.VisibleRowCount = 0 Then Exit Sub

        Grid_SelectedI_temChanged = True

        Try
            Dim cnt As Integer = 0
            combo_noe_anbar_az.SelectedValue = CType(grid.CurrentItem, DataRowView)("kod_anbar")
            combo_noe_anbar_to.SelectedValue = CType(grid.CurrentItem, DataRowView)("kod_kharidar")
            sabt.ischecked = CType(grid.CurrentItem, DataRowView)("sabt_hesabdari")
            fi.EditValue = CType(grid.CurrentItem, DataRowView)("fi_frosh")
            ' The destination text is rewritten only when the row's kharidar_name differs from the
            ' name remembered in old_name, and old_name then takes the text now shown.
            If old_name <> CType(grid.CurrentItem, DataRowView)("kharidar_name") Then combo_noe_anbar_to.Text = CType(grid.CurrentItem, DataRowView)("kharidar_name")
            old_name = combo_noe_anbar_to.Text
            combo_noe_anbar_az.Text = CType(grid.CurrentItem, DataRowView)("anbar_name")
            If CType(grid.CurrentItem, DataRowView)("arzesh_roz_tala") > 0 Then cnt = 1
            If CType(grid.CurrentItem, DataRowView)("arzesh_roz_tala") = 0 And CType(grid.CurrentItem, DataRowView)("tedad") > 0 Then cnt = 2
            combokala.value_combo = CType(grid.CurrentItem, DataRowView)("kod_kala").ToString
            ' Stock figure for the selected item and source store on the shown date. This call
            ' passes 0 as the last argument, while mandeh_mojodi_MouseDown passes 1 for its popup.
            mandeh_mojodi.value_dravirix = takdata_execute_table.tak_Data(" select dbo.darsad_frosh_rozaneh('" & sql_matn(combokala.value_combo) & "','" & sql_matn(combo_noe_anbar_az.SelectedValue) & "','" & Module_dadeha.sal_mali & "','" & sql_matn(tarikh_persianDatePicker.text) & "',  0, 0)")

            shomareh.Text = CType(grid.CurrentItem, DataRowView)("frosh_shomareh_factor").ToString
            tarikh_persianDatePicker.text = CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString

            tedad.kod_kala = CType(grid.CurrentItem, DataRowView)("kod_kala").ToString
            tedad.EditValue = CType(grid.CurrentItem, DataRowView)("tedad")
            If vahed_andazeh_giri_dovom Then

                tedad_farei.kod_kala = tedad.kod_kala
                tedad_farei.EditValue = CType(grid.CurrentItem, DataRowView)("ojrat_ril")
            End If

            arzesh.EditValue = CType(grid.CurrentItem, DataRowView)("jam_ghabl_az_takhfif")
            ' The gold-day value is copied from the row only for noe_frosh below 3; for other
            ' types the field keeps its current value.
            If CType(grid.CurrentItem, DataRowView)("noe_frosh") < 3 Then
                ghimat_roz_tala.EditValue = CType(grid.CurrentItem, DataRowView)("arzesh_roz_tala")
            End If
            ' Puts the item, store and date into module-level variables, and puts the invoice
            ' number and date into shomareh_factor_frosh and tarikh_factor_frosh, which
            ' faktor_moshakhas reads when it reopens an invoice.
            kod_anbar_kart_anbar = CType(grid.CurrentItem, DataRowView)("kod_anbar").ToString
            kod_kala_kod_kart_anbar = CType(grid.CurrentItem, DataRowView)("kod_kala").ToString
            tarikh_kart_anbar = CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString
            shomareh_factor_frosh = shomareh.Text
            tarikh_factor_frosh = tarikh_persianDatePicker.text

            Dim noe_e = CType(grid.CurrentItem, DataRowView)("noe_frosh")
            If noe_e = 9 Then noe_e = 3
            If noe_hesabdari = 1 Then
                noe_e = 4

            End If
        Catch ex As Exception
            Grid_SelectedI_temChanged = False
        End Try
        Grid_SelectedI_temChanged = False
    End Sub

    ''' <summary>
    ''' NoAction stops the grid from showing its own error dialog for a row that fails validation.
    ''' </summary>
    Private Sub view_InvalidRowException(sender As Object, e As InvalidRowExceptionEventArgs) Handles view.InvalidRowException
        e.ExceptionMode = ExceptionMode.NoAction
    End Sub

    Private Sub view_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle
    End Sub

    ''' <summary>
    ''' Validates the line in the editors and then either updates the focused row (edit mode) or
    ''' inserts a new frosh row with its kharid row. Returns True only when the frosh side was
    ''' written. Checks run in order: save permission for the date, not posted, different stores,
    ''' item and source chosen, unique invoice number, amount cap, edit confirmation and stock.
    ''' </summary>
    Function save_insert() As Boolean

        If Not dasrasi_user.dasrasi_sabt_save(Uid, tarikh_persianDatePicker.text) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If
        If sabt.ischecked Then payam_msgbox("این فاکتور ثبت شده است  و امکان افزودن و یا اصلاح  , وجود ندارد") : Return False
        ' When source and destination have the same selected value the line is refused.
        If combo_noe_anbar_az.SelectedValue = combo_noe_anbar_to.SelectedValue Then
            payam_msgbox("انبار تحویل گیرنده و تحویل گیرنده یکی است")

            Return False
        End If
        label_payam.Content = ""


        If combokala.value_combo = "0" Or combo_noe_anbar_az.SelectedValue = "0" Then
            msgbox1("اطلاعات کامل نیست")
            combokala.Focus()
            Return False
        End If
        ' Counts this year's type-333 rows that carry the same number on a different date; isnull
        ' turns "no rows" into 0. The result is compared as text, so "2" > "0" marks the number as
        ' a duplicate. A failed query also refuses the save.
        If control_shomareh_factor Then
            Try
                If takdata_execute_table.tak_Data("select isnull((SELECT sum(1) from frosh where bayegani= '" & Module_dadeha.sal_mali & "'  and noe_frosh='333'  and frosh_shomareh_factor ='" & Replace(shomareh.Text, "'", "''") & "' and tarikh_frosh <>'" & sql_matn(tarikh_persianDatePicker.text) & "'),0)").ToString > "0" Then
                    payam_msgbox("شماره فاکتور تکراری است")

                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End If

        Try
            ' Maps the form's tab value to the stored invoice type: with the default 4, noe_fa and
            ' noe_faa both become 3.
            Dim noe_fa As Integer = tab_index
            Dim noe_faa As String = Convert.ToString(tab_index)
            If tab_index = 4 Then
                noe_fa = 3
                noe_faa = 3
            End If
            ' Same ceiling as col_error_value: an amount above 999,000,000,000 is refused before
            ' anything is written.
            If num(arzesh.Text) > 999000000000.0 Then msgbox1("عدد وارد شده را کنترل کنید", "پیام سیستم", 0) : Return False
            Dim __eslah As Boolean
            Dim merge_del As String = "", merge_del_kharid As String = ""
            ' Runs only when the grid has a first row with an id. In edit mode the user must
            ' confirm, and a row whose noe_frosh is not 333 cannot be edited here.
            If Not grid.GetCellValue(0, "id") = Nothing Then
                If checbox_eslah.IsChecked = True Then
                    If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", vbYesNo, "اصلاح رکورد") = vbYes Then
                        If Not CType(grid.CurrentItem, DataRowView)("noe_frosh").ToString = "333" Then
                            payam_msgbox("این فاکتور مربوط به فاکتور فروش است . حذف آن در این قسمت امکان نمی باشد")
                            Return False
                        End If
                        __eslah = True
                    Else
                        Return False
                    End If
                End If


                Dim noe_factor = CType(grid.CurrentItem, DataRowView)("noe_frosh")

                ' A row of type 9 is treated as type 3 for this check, while noe_fa keeps the 9
                ' for what is written.
                If checbox_eslah.IsChecked = True And noe_factor = 9 Then
                    noe_factor = 3
                    noe_fa = 9
                    noe_faa = 9
                End If
                If checbox_eslah.IsChecked = True And (noe_factor <> 333) And noe_hesabdari = 0 Then

                    If msgbox_hazf("نوع  فروش تغییر کرده 0 آيا مايليد نوع فروش را هم تغییر دهید", vbYesNo, "اصلاح نوع فروش") = vbYes Then
                    Else
                        msgbox1("هیچ تغییری در این رکورد انجام نشد", "پیام سیستم", 0)
                        Return False
                    End If

                End If

            End If

            new_record = False
            Dim kod_user_an As String = Convert.ToString(id_user)
            Dim kod_user_eb As String = Convert.ToString(id_user)
            Dim kod_user_ab As String = Convert.ToString(id_user)
            Dim kod_user_el As String = Convert.ToString(id_user)
            Dim sanad_op As String = ""
            ' With no destination chosen, the first store in the list is used.
            If combo_noe_anbar_to.SelectedIndex < 0 Then combo_noe_anbar_to.SelectedIndex = 0
            Dim kh As Integer = num_Integer(combo_noe_anbar_to.SelectedValue)
            Dim KA As Integer = num_Integer(combo_noe_anbar_az.SelectedValue.ToString)
            Dim kala_kod_e As String = combokala.value_combo
            Dim dasteh_kala_e As String = ""


            Dim groh_ka_e As String = ""
            Dim shomareh_factor_e As String = shomareh.Text
            ' Compared as text, so an empty or malformed date sorts below "1300/01/01" and is
            ' replaced by today's date within the fiscal year.
            If tarikh_persianDatePicker.text < "1300/01/01" Then
                tarikh_persianDatePicker.text = tarikh_roz_sal()
            End If
            Dim tarikh_e As String = str_num(tarikh_persianDatePicker.text)

            Dim use_rial As Boolean = False
            If noe_fa > 1 Then use_rial = True
            Dim ser As String = ""

            ' An empty or zero quantity is saved as 1, and an empty or zero amount as "0".
            If LTrim(tedad.text) = "" Or LTrim(tedad.text) = "0" Then tedad.text = "1"
            If LTrim(arzesh.Text) = "" Or LTrim(arzesh.Text) = "0" Then arzesh.Text = "0"
            Dim ojrat_ril_e As Double = 0

            Dim tedad_kol_e As Double = tedad.EditValue

            Dim kol_vazn_e As Double = 0

            ' kol_vazn_e and ojrat_ril_e are both 0 here, so this gives 0 * 0 / 750 = 0, and the
            ' next line sets it to kol_vazn_e, which is also 0.
            Dim arzesh_kol_e As Double = num(kol_vazn_e) * num(ojrat_ril_e.ToString) / 750

            If ojrat_ril_e = 0 Then arzesh_kol_e = kol_vazn_e

            Dim Ojrat_fi_e As Double = tedad_farei.EditValue
            Dim fi_e As Double = 0
            ' An empty or zero gold-day value becomes 1000000. For invoice types below 3, a value
            ' under 1000 stops the save and moves focus to the field.
            If LTrim(ghimat_roz_tala.Text) = "" Or LTrim(ghimat_roz_tala.Text) = "0" Then
                ghimat_roz_tala.Text = "1000000"
            End If
            Dim arzesh_roz_tala_e As Double = num(ghimat_roz_tala.Text)
            If noe_fa < 3 And arzesh_roz_tala_e < 1000 Then
                ghimat_roz_tala.Focus()
                payam_msgbox("ارزش روز طلا صحیح نیست")
                Return False
            End If

            Dim vazn_kol_e As String = "0"
            ' For type 3 and above, tab 4 clears weight, total, gold-day value and ojrat_ril,
            ' while Ojrat_fi_e keeps the sub-quantity read from tedad_farei.
            If noe_fa >= 3 Then
                If tab_index = 3 Then
                    tedad_kol_e = kol_vazn_e
                    arzesh_kol_e = kol_vazn_e
                    arzesh_roz_tala_e = 0
                    Ojrat_fi_e = 0
                    ojrat_ril_e = 0
                End If
                If tab_index = 4 Then
                    kol_vazn_e = 0
                    arzesh_kol_e = 0
                    arzesh_roz_tala_e = 0
                    ojrat_ril_e = 0
                End If
            End If
            Dim arzesh_e As Double = num(arzesh.Text)
            Dim vazn_tamam_shodeh_e As String = "0"
            Dim kod_sandogh_dar_e As Integer = 0
            ' Current stock of the item in the source store for the fiscal year. Because
            ' kol_vazn_e is 0 here, the else branch compares stock with the quantity. With stock 5
            ' and quantity 8, the label shows 3 and a beep sounds, and the save is blocked only
            ' when frosh_bishtar_az_mojodi is "False".
            Dim kol_kherid As Double = takdata_execute_table.tak_Data(" select dbo.mojodi_kala('" & sql_matn(kala_kod_e) & "','" & sql_matn(combo_noe_anbar_az.SelectedValue) & "','" & Module_dadeha.sal_mali & "')")

            If kol_vazn_e > 0 Then

                If kol_kherid < kol_vazn_e Then

                    System.Console.Beep(2000, 500)
                    label_payam.Content = " موجودی (  " & kol_vazn_e - kol_kherid & " ) کمتر است ."
                    If frosh_bishtar_az_mojodi = "False" Then
                        payam_msgbox("در تنظمات سیستم : فروش بیشتر از موجودی غیر فعال است ")
                        Return False
                    End If


                End If


            Else
                If kol_kherid < tedad_kol_e Then
                    System.Console.Beep(2000, 500)

                    label_payam.Content = " موجودی (  " & tedad_kol_e - kol_kherid & " ) کمتر است ."
                    If frosh_bishtar_az_mojodi = "False" Then
                        payam_msgbox("در تنظمات سیستم : فروش بیشتر از موجودی غیر فعال است ")
                        Return False
                    End If


                End If


            End If

            ' When a new line (not an edit) is added whose item code does not start with "999",
            ' every grid row with the same item and source store is folded into it. With an
            ' existing row of quantity 2 and amount 200 and a new line of 3 and 300, one row of 5
            ' and 500 is saved. Deletes for the old frosh and kharid rows are queued.
            If noe_fa = 3 And Not __eslah And Left(kala_kod_e, 3) <> "999" Then
                For gg As Integer = 0 To grid.VisibleRowCount - 1
                    If grid.GetCellValue(gg, "kod_kala") = kala_kod_e _
                    And _
                    grid.GetCellValue(gg, "kod_anbar") = KA Then
                        tedad_kol_e = tedad_kol_e + grid.GetCellValue(gg, "tedad")
                        arzesh_e = arzesh_e + grid.GetCellValue(gg, "arzesh_kol")
                        Dim id_row As Integer = CType(grid.GetCellValue(gg, "id"), Integer)
                        Dim sharh = grid.GetCellValue(gg, "sharh_kala_dar_in_kharid")

                        Dim sqll As String

                        sqll = "delete  frosh  where id = " & id_row.ToString

                        merge_del = merge_del & sqll & " "
                        merge_del_kharid = merge_del_kharid & "delete  kharid  where kod_noe_kharid='333' and  sharh_kala_dar_in_kharid = '" & sql_matn(sharh) & "' "

                    End If

                Next

                ' If the merged quantity is zero or less, for example a negative entry that
                ' cancels the existing rows, the old rows are deleted right away and the grid is
                ' reloaded. No new row is written.
                If tedad_kol_e <= 0 Then
                    If merge_del <> "" Then takdata_execute_table.sqlExecute(merge_del & merge_del_kharid)
                    grid_update()
                    Return False
                End If



            End If
            ' Edit path: update the focused frosh row and run ghimat_tamam_shodeh_update on it.
            ' Then delete its old kharid row by the old link number, read back the stored
            ' arzesh_kol and add a new kharid row under a fresh link number, which is finally
            ' written back to the frosh row.
            If __eslah Then
                Dim __sql As String = "update frosh set kod_kharidar='" & sql_matn(combo_noe_anbar_to.SelectedValue) & "' , kod_anbar='" & sql_matn(combo_noe_anbar_az.SelectedValue) & "',kod_kala='" & sql_matn(kala_kod_e) & "',sharh_kala_dar_in_kharid='" & sql_matn(groh_ka_e) & "',tedad='" & tedad_kol_e.ToString & "',arzesh_kol='" & arzesh_e.ToString & "' where id=" & CType(grid.CurrentItem, DataRowView)("id").ToString
                takdata_execute_table.sqlExecute(__sql)
                takdata_execute_table.sqlExecute("exec ghimat_tamam_shodeh_update " & CType(grid.CurrentItem, DataRowView)("id").ToString)
                takdata_execute_table.sqlExecute("delete  kharid  where kod_noe_kharid='333' and  sharh_kala_dar_in_kharid = " & num(CType(grid.CurrentItem, DataRowView)("sharh_kala_dar_in_kharid").ToString).ToString(System.Globalization.CultureInfo.InvariantCulture))
                Dim kol_arzesh As String = takdata_execute_table.tak_Data("select arzesh_kol from frosh  where id=" & CType(grid.CurrentItem, DataRowView)("id").ToString)
                ' Next link number: the highest numeric sharh_kala_dar_in_kharid among this year's
                ' type-333 frosh rows plus one, so 41 gives 42 and no rows gives 1.
                Dim sharh_kala = takdata_execute_table.tak_Data(" select isnull((select max(convert(money,sharh_kala_dar_in_kharid)) from frosh   WHERE  bayegani='" & Module_dadeha.sal_mali & "' and noe_frosh ='333' and ISNUMERIC(sharh_kala_dar_in_kharid)= 1 ),0)+1")

                Dim bool As Boolean = buoght_insert(333, tarikh_e, shomareh_factor_e, combo_noe_anbar_az.SelectedValue, ser, "0", id_user,
                                                    0, "01", dasteh_kala_e,
                                                    CBool("0"), 0, kod_user_eb, kod_user_el,
                                                    kod_user_ab,
                                                    "", sanad_op, combo_noe_anbar_to.SelectedValue, kala_kod_e, sharh_kala, kol_vazn_e, tedad_kol_e,
                                                    ojrat_ril_e, arzesh_kol_e, Ojrat_fi_e, fi_e, arzesh_roz_tala_e, kol_arzesh, vazn_kol_e,
                                                    vazn_tamam_shodeh_e, kod_sandogh_dar_e, use_rial, "0")
                takdata_execute_table.sqlExecute("update frosh set sharh_kala_dar_in_kharid='" & sharh_kala & "' where id=" & CType(grid.CurrentItem, DataRowView)("id").ToString)

                ' The focused grid row is updated in place from the saved values, so this path
                ' does not need a grid_update.
                grid.SetCellValue(view.FocusedRowHandle, "tedad", tedad_kol_e.ToString)

                grid.SetCellValue(view.FocusedRowHandle, "fi_frosh", fi.Text)

                grid.SetCellValue(view.FocusedRowHandle, "arzesh_kol", arzesh_e.ToString)
                grid.SetCellValue(view.FocusedRowHandle, "kala_name", combokala.Text)


                grid.RefreshRow(view.FocusedRowHandle)
                grid.RefreshData()

                Return True

            End If


            ' Insert path. If frosh_insert throws, the user is told a field is missing and nothing
            ' else is written.
            Dim frosh_ok As Boolean
            Try
                frosh_ok = frosh_insert(333, tarikh_e, combo_noe_anbar_to.SelectedValue, shomareh_factor_e, noe_tasvieh.ToString, "0", "0", kod_user_eb, kod_user_el,
                                 kod_user_ab, "", sanad_op, combo_noe_anbar_az.SelectedValue, kala_kod_e,
                                groh_ka_e, kol_vazn_e.ToString, tedad_kol_e.ToString, ojrat_ril_e.ToString, arzesh_kol_e.ToString, Ojrat_fi_e.ToString,
                                fi_e.ToString, arzesh_roz_tala_e.ToString, arzesh_e.ToString, "0", use_rial.ToString, "0")

            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
                Return False
            End Try
            If frosh_ok Then

                ' After the insert, the number field is reloaded from factor_use_user for this
                ' user in acc_user. The grid_update further down reads that number.
                shomareh.Text = takdata_execute_table.tak_Data("select top(1) factor_use_user from  acc_user where id=" & id_user).ToString
                ' The newest frosh id this user wrote in the fiscal year is taken as the row just
                ' inserted; its arzesh_kol is passed to buoght_insert.
                Dim sh_frosh As Integer = tak_Data_int(" select isnull((select max(id) from frosh where  bayegani='" & Module_dadeha.sal_mali & "' and kod_anbardar ='" & Convert.ToString(id_user) & "'),0) ")
                Dim kol_arzesh As String = takdata_execute_table.tak_Data("select arzesh_kol from frosh  where id=" & sh_frosh)
                Dim sharh_kala = takdata_execute_table.tak_Data(" select isnull((select max(convert(money,sharh_kala_dar_in_kharid)) from frosh   WHERE  bayegani='" & Module_dadeha.sal_mali & "' and  noe_frosh ='333' and ISNUMERIC(sharh_kala_dar_in_kharid)= 1 ),0)+1")
                ' The merged lines go once the new line is saved, their purchase side once its
                ' purchase is saved; sharh_kala is taken first, so it is above every merged one.
                If merge_del <> "" Then takdata_execute_table.sqlExecute(merge_del)

                frosh_ok = buoght_insert(333, tarikh_e, shomareh_factor_e, combo_noe_anbar_az.SelectedValue, ser, "0", id_user,
                                     0, "01", dasteh_kala_e,
                                     CBool("0"), 0, kod_user_eb, kod_user_el,
                                     kod_user_ab,
                                     "", sanad_op, combo_noe_anbar_to.SelectedValue, kala_kod_e, sharh_kala, kol_vazn_e, tedad_kol_e,
                                     ojrat_ril_e, arzesh_kol_e, Ojrat_fi_e, fi_e, arzesh_roz_tala_e, kol_arzesh, vazn_kol_e,
                                     vazn_tamam_shodeh_e, kod_sandogh_dar_e, use_rial, "0")
                If frosh_ok And merge_del_kharid <> "" Then takdata_execute_table.sqlExecute(merge_del_kharid)

                ' Writes the link number into the new frosh row so that _delete and the edit path
                ' can find its kharid row later.
                takdata_execute_table.sqlExecute("update frosh set sharh_kala_dar_in_kharid='" & sharh_kala & "' where id=" & sh_frosh)
                Try
                    grid_update()
                Catch ex As Exception
                    msgbox1("مشکل 2001 - فروش", "", 1)
                End Try
                Return frosh_ok
            End If

            Return False

        Catch ex As Exception
            payam_msgbox(ex.Message)
            Return False

        End Try
        Return True

    End Function
    ''' <summary>
    ''' Loads the invoice given by the number and date fields from dbo.frosh_faktor, keeps only
    ''' type-333 rows whose noe_ashkhas is not 71, and adds each row's current stock. If
    ''' vahed_andazeh_giri_dovom is set, the second-unit column is computed; otherwise it is empty.
    ''' On error the grid keeps its previous source.
    ''' </summary>
    Private Sub grid_update()
        Try
            If vahed_andazeh_giri_dovom Then

                grid.ItemsSource = databasetable("select dbo.mojodi_kala(kod_kala,kod_anbar,'" & Module_dadeha.sal_mali & "') as mojodi, dbo.tedad_kala_kol_joz(ojrat_ril,kod_kala) as tedad_kol_joz,*  from dbo.frosh_faktor('" & num_Integer(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "')   where not isnull(noe_ashkhas,0) =71 and noe_frosh='333' ")
            Else
                grid.ItemsSource = databasetable("select dbo.mojodi_kala(kod_kala,kod_anbar,'" & Module_dadeha.sal_mali & "') as mojodi,'' as tedad_kol_joz,*  from dbo.frosh_faktor('" & num_Integer(shomareh.Text) & "','" & sql_matn(tarikh_persianDatePicker.text) & "')   where not isnull(noe_ashkhas,0) =71  and noe_frosh='333'  ")

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Doubles each single quote so text can go inside a quoted SQL literal, so a'b becomes a''b. A
    ''' null value becomes an empty string.
    ''' </summary>
    Private Shared Function sql_matn(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    Private Sub datagrid_save()

    End Sub

    ''' <summary>
    ''' Deletes the focused line and its linked kharid row. The delete must pass the date and
    ''' kod_hesabdar permission check, a valid program state, the row not being posted and the row
    ''' being type 333. noe 0 also asks for confirmation. An error during the permission check, for
    ''' example with no current row, ends the call quietly.
    ''' </summary>
    Private Sub _delete(ByVal noe As Integer)
        Try
            If Not dasrasi_user.dasrasi_sabt_delete(Uid, (DirectCast(grid.CurrentItem, DataRowView))("tarikh_frosh"), num((DirectCast(grid.CurrentItem, DataRowView))("kod_hesabdar").ToString)) Then
                payam_msgbox("امکان حذف برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try


        If Not active_program Then payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ") : Exit Sub
        If sabt.ischecked = True Then Exit Sub
        If Not DirectCast(grid.CurrentItem, DataRowView)("noe_frosh").ToString = "333" Then payam_msgbox("این فاکتور مربوط به فاکتور فروش است . حذف آن در این قسمت امکان نمی باشد") : Exit Sub

        If noe = 0 Then
            If Not msgbox_hazf("آيا مايليد این  رکورد حذف شود", vbYesNo, "حذف رکورد") = vbYes Then Exit Sub
        End If


        Try
            Dim sqll As String

            sqll = "delete  frosh  where id = " & DirectCast(grid.CurrentItem, DataRowView)("id").ToString
            takdata_execute_table.sqlExecute(sqll)
            ' The link number is formatted with the invariant culture so the SQL always gets a '.'
            ' decimal separator, whatever the machine's locale.
            takdata_execute_table.sqlExecute("delete  kharid  where kod_noe_kharid='333' and  sharh_kala_dar_in_kharid = " & num(DirectCast(grid.CurrentItem, DataRowView)("sharh_kala_dar_in_kharid").ToString).ToString(System.Globalization.CultureInfo.InvariantCulture))
            If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                view.DeleteRow(view.FocusedRowHandle)
            End If

            If noe = 0 Then

                view.Focus()

            End If
            view.ScrollIntoView(view.FocusedRowHandle)
            view.ShowEditor()


        Catch ex As Exception
            payam_msgbox(ex.Message)

        End Try
        Try

            ' When the last line is gone, refresh_shomareh clears the cached key and shows the
            ' last remaining invoice.
            If grid.VisibleRowCount = 0 Then refresh_shomareh()
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' The whole-invoice delete button only shows a refusal message.
    ''' </summary>
    Private Sub _delete_kol_factor()
        payam_msgbox("امکان حذف کلی وجود ندارد")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked image's name. Leaving actions (new invoice, the namayesh_* images,
    ''' exit) first post an unposted invoice: sabt.ischecked is set and sabt_Click runs with no
    ''' sender before any navigation.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As Object, e As MouseButtonEventArgs)

        play_badi()
        DirectCast(e.Source, Controls.Image).Effect = Nothing

        If (DirectCast(e.Source, Controls.Image).Name.ToString = "factor_jadid" Or
        DirectCast(e.Source, Controls.Image).Name.ToString = "namayesh_sanad" Or
           DirectCast(e.Source, Controls.Image).Name.ToString = "namayesh_daftar" Or
           DirectCast(e.Source, Controls.Image).Name.ToString = "namayesh_motalebat" Or
           DirectCast(e.Source, Controls.Image).Name.ToString = "namayesh_motalebat_tala" Or
           DirectCast(e.Source, Controls.Image).Name.ToString = "image_exit") And
            Not sabt.ischecked Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If
        If DirectCast(e.Source, Controls.Image).Name.ToString = "ghbli" Then
            faktor_ghabli()
        End If
        If DirectCast(e.Source, Controls.Image).Name.ToString = "badi" Then
            faktor_badi()
        End If
        If DirectCast(e.Source, Controls.Image).Name.ToString = "factor_jadid" Then


            factorjadid()
        End If
        If DirectCast(e.Source, Controls.Image).Name.ToString = "avalin_factor" Then
            avalin_faktor()
        End If

        If DirectCast(e.Source, Controls.Image).Name.ToString = "akharin_factor" Then
            akharin_faktor()
        End If


        If DirectCast(e.Source, Controls.Image).Name.ToString = "delete_factor" Then
            _delete_kol_factor()
            Exit Sub

        End If

        If DirectCast(e.Source, Controls.Image).Name.ToString = "image_print" Then
            chap_faktor()

        End If
    End Sub

    ''' <summary>
    ''' user_noe_chap_frosh values 8 to 10 build an Excel-based print control with noe_print 1 to 3;
    ''' the gold variant is used when noe_hesabdari is 0 and the plain one when it is 1. The value 7
    ''' goes to the custom printout, and any other value prints the grid through Class_chap.
    ''' </summary>
    Private Sub chap_faktor()

        If user_noe_chap_frosh > 7 And user_noe_chap_frosh < 11 And noe_hesabdari = 0 Then


            shomareh_factor_frosh = shomareh.Text
            tarikh_factor_frosh = tarikh_persianDatePicker.text
            Dim user_conrol As New print_from_excel_tala
            user_conrol.noe_print = user_noe_chap_frosh - 7
            Dim b As print_from_excel_tala = user_conrol

            Dim win_nemone As New Win_Nemoneh With {.VerticalAlignment = VerticalAlignment.Center, .HorizontalAlignment = HorizontalAlignment.Center, .user_control = b}


        ElseIf user_noe_chap_frosh > 7 And user_noe_chap_frosh < 11 And noe_hesabdari = 1 Then
            shomareh_factor_frosh = shomareh.Text
            tarikh_factor_frosh = tarikh_persianDatePicker.text
            Dim user_conrol As New print_from_excel
            user_conrol.noe_print = user_noe_chap_frosh - 7
            Dim b As print_from_excel = user_conrol

            Dim win_nemone As New Win_Nemoneh With {.VerticalAlignment = VerticalAlignment.Center, .HorizontalAlignment = HorizontalAlignment.Center, .user_control = b}

        Else
            Try

                If user_noe_chap_frosh = 7 Then
                    print_faktor_tak_sefareshi()
                    Exit Sub

                End If
                Dim class_chap1 As New Class_chap
                class_chap1.chapfaktorha(grid, "", False, "")
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub print_faktor_taki()

    End Sub

    Private Sub print_faktor_tak_sefareshi()
        payam_msgbox("در دست تهیه است . لطفا سفارش دهید ")

    End Sub

    ''' <summary>
    ''' Exports the grid; the title holds the invoice number, the date and the destination's text.
    ''' </summary>
    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown


        printgrid(grid, Uid, " فاکتور فروش شماره  " & shomareh.Text & " تاریخ " & tarikh_persianDatePicker.text & "   :خریدار " & combo_noe_anbar_to.Text)


    End Sub

    Private Sub tarikh_persianDatePicker_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles tarikh_persianDatePicker.PreviewKeyDown

    End Sub

    Private Sub stack_vorod_data_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles stack_vorod_data.PreviewKeyDown

    End Sub

    ''' <summary>
    ''' Refuses a date outside the fiscal year before save_insert runs. Afterwards, scanner mode
    ''' returns focus to the grid and manual entry returns it to the destination combo.
    ''' </summary>
    Private Sub afzodan_Click(sender As Object, e As RoutedEventArgs) Handles afzodan.Click

        If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If

        save_insert()
        If chekbox_tak_vahed.IsChecked Then
            grid.Focus()
        Else
            combo_noe_anbar_to.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Cell validator: a value of 0 or below, or above 999,000,000,000, gets an error, so 0 and
    ''' 1e12 are rejected and 500 passes.
    ''' </summary>
    Private Sub col_error_value(sender As Object, e As GridCellValidationEventArgs)
        Dim a As Double = Convert.ToDouble(e.Value, e.Culture)

        If a <= 0 OrElse 999000000000.0 < a Then

            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

    ''' <summary>
    ''' Cell validator for a percentage: any value above 10 is marked, so 12.5 fails and 10 passes.
    ''' </summary>
    Private Sub col_error_darsad_sood(sender As Object, e As GridCellValidationEventArgs)
        Dim a As Double = Convert.ToDouble(e.Value, e.Culture)


        If 10.0 < a Then

            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the destination list from dbo.anbar and selects its first entry.
    ''' </summary>
    Private Sub Image_MouseDown_2(sender As Object, e As MouseButtonEventArgs)
        combo_noe_anbar_to.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar_to.SelectedIndex = 0
    End Sub

    Private Sub GroupFrame_PreviewKeyDown_1(sender As Object, e As KeyEventArgs)
        If e.Key = Key.Return And (Not new_record) And (chekbox_tak_vahed.IsChecked = False) Then

            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)


        End If

    End Sub

    ''' <summary>
    ''' Editing and deleting are disabled while the invoice is posted and enabled again when it is
    ''' unposted.
    ''' </summary>
    Private Sub sabt_Checked(sender As Object, e As RoutedEventArgs)


        checbox_eslah.IsEnabled = Not sabt.ischecked
        del_record.IsEnabled = Not sabt.ischecked
    End Sub



    ''' <summary>
    ''' Writes the current posted state as the text True or False to every type-333 row of this
    ''' invoice (date, number, fiscal year). It does nothing without a valid date, a number or any
    ''' rows. A non-numeric number makes Convert.ToInt32 throw, and the error is shown.
    ''' </summary>
    Public Sub sabt_faktor()

        If tarikh_persianDatePicker.text < "1300/01/01" OrElse shomareh.Text = "" OrElse grid.VisibleRowCount = 0 Then Exit Sub
        Try
            Dim sq As String = "update  frosh  set sabt_hesabdari ='" & sabt.ischecked & "' where tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and  not noe_frosh in(7,8)  and noe_frosh='333' and bayegani='" & Module_dadeha.sal_mali & "' "

            takdata_execute_table.sqlExecute(sq)
            If msgbox_sabt Then payam_msgbox("فاکتور ثبت شد")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 17 سیستم", 0)
        End Try


    End Sub
    ''' <summary>
    ''' Runs after the checkbox has already toggled. Every refusal (permission, an earlier day,
    ''' empty invoice, declined prompt) toggles it back so the box matches the database. Posting
    ''' calls sabt_faktor; unposting deletes this invoice's hesab_asnad_auto rows of noe 2 and 88
    ''' and clears the flag.
    ''' </summary>
    Private Sub sabt_Click(sender As Object, e As RoutedEventArgs)

        Try
            If Not dasrasi_user.dasrasi_sabt_eslah(Uid, CType(grid.CurrentItem, DataRowView)("tarikh_frosh").ToString, CType(grid.CurrentItem, DataRowView)("kod_anbardar").ToString) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not sabt.ischecked
                Exit Sub

            End If
        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End Try



        If Not chek_eslah_delete(tarikh_persianDatePicker.text) Then
            payam_msgbox("امکان برگشت ثبت برای روزهای قبل برای شما تعریف نشده")
            sabt.ischecked = Not sabt.ischecked
            Exit Sub

        End If
        If tarikh_persianDatePicker.text < "1300/01/01" OrElse shomareh.Text = "" OrElse grid.VisibleRowCount = 0 Then sabt.ischecked = Not sabt.ischecked : Exit Sub

        Dim ss As String

        If Not sabt.ischecked Then
            ss = "آيا مايليد این فاکتور از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"

        Else
            ss = "آيا مايليد این فاکتور ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If

        ' Only the user's click asks; the posting that runs when the invoice is left
        ' (sabt_Click(Nothing, Nothing)) goes on unasked.
        If sender IsNot Nothing AndAlso Not msgbox_hazf(ss, 4, "پیام سیستم") = 6 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If


        If sabt.ischecked Then
            sabt_faktor()
            grid_update()
        Else

            If Not sabt.ischecked Then

                takdata_execute_table.sqlExecute("delete hesab_asnad_auto where  bayegani='" & Module_dadeha.sal_mali & "' and   tarikh_factor ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and shomareh_factor=" & Convert.ToInt32(shomareh.Text) & "  and (noe IN (2, 88)) ")

                Dim sq As String = "update  frosh  set sabt_hesabdari ='" & sabt.ischecked & "' where tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "' and  frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text) & "  and  not noe_frosh in(7,8)  and noe_frosh='333' and bayegani='" & Module_dadeha.sal_mali & "' "

                takdata_execute_table.sqlExecute(sq)
            End If

            grid_update()
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Sets tab_index back to 4, which means type 3. If the focused row has a different type, edit
    ''' mode is switched off; with no current row the exception is ignored.
    ''' </summary>
    Private Sub tab_control_SelectionChanging(sender As Object, e As TabControlSelectionChangingEventArgs)

        Try
            tab_index = 4
            If noe_hesabdari = 1 Then

                tab_index = 4

            End If
            If tab_index = 4 Then
            End If
            Dim noe_tafsil As Integer = tab_index
            If tab_index = 4 Then
                noe_tafsil = 3
            End If

            If CType(grid.CurrentItem, DataRowView)("noe_frosh") <> noe_tafsil Then

                If (checbox_eslah.IsChecked = True) Then
                    checbox_eslah.IsChecked = False
                End If
            End If
        Catch ex As Exception
        End Try


    End Sub


    ''' <summary>
    ''' When the amount changes, the unit price is taken as amount divided by quantity, so 500 / 5
    ''' gives 100. It is skipped while a grid row is being loaded or while not_chage is set.
    ''' </summary>
    Private Sub arzesh_EditValueChanged(sender As Object, e As EditValueChangedEventArgs) Handles arzesh.EditValueChanged
        If Grid_SelectedI_temChanged Then
            Exit Sub
        End If
        Try
            If not_chage Then Exit Sub

            If tab_index = 4 Then

                Dim vaznq As Double = tedad.EditValue
                fi.Text = (arzesh.EditValue / vaznq).ToString
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' When the unit price changes, the amount becomes new price times quantity, so 100 × 5 gives
    ''' 500. Every branch uses the same product; they differ only in which tab_index or
    ''' noe_hesabdari value lets them run.
    ''' </summary>
    Private Sub fi_EditValueChanging(sender As Object, e As EditValueChangingEventArgs) Handles fi.EditValueChanging
        If Grid_SelectedI_temChanged Then
            Exit Sub
        End If
        Try
            If noe_hesabdari = 0 Then
                If tab_index = 3 Then

                    Dim a1 As Double = tedad.EditValue
                    Dim b1 As Double = Convert.ToDouble(e.NewValue)
                    not_chage = False

                    arzesh.Text = (b1 * a1).ToString
                End If

                If tab_index = 4 Then

                    Dim vaznq As Double = tedad.EditValue
                    Dim fi0 As Double = Convert.ToDouble(e.NewValue)
                    not_chage = False

                    arzesh.Text = (fi0 * vaznq).ToString
                End If
            End If
            If noe_hesabdari = 1 Then


                Dim vaznq As Double = tedad.EditValue
                Dim fi0 As Double = Convert.ToDouble(e.NewValue)
                not_chage = False

                arzesh.Text = (fi0 * vaznq).ToString

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' When the quantity changes on tab 4, the amount becomes price times the new quantity, so fi
    ''' 100 and quantity 3 give 300. A zero or negative quantity leaves the amount as it is, and
    ''' nothing happens before the first load finishes.
    ''' </summary>
    Private Sub tedad_EditValueChanging(sender As Object, e As EditValueChangingEventArgs)

        If Grid_SelectedI_temChanged Then
            Exit Sub
        End If

        If start Or e.NewValue = "0" Then Exit Sub

        Try

            If tab_index = 4 Then

                Dim tdd As Double = Convert.ToDouble(e.NewValue)
                not_chage = False
                If tdd > 0 Then arzesh.EditValue = fi.EditValue * tdd
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub lookup_kala_PreviewMouseDown()
        _lookup_kala_PreviewMouseDown = True
    End Sub

    ''' <summary>
    ''' Copies the double-clicked row's item name, item code and store into module-level variables
    ''' and sets wind_nemoneh_box's text to the item-card caption. The click is ignored once after
    ''' lookup_kala_PreviewMouseDown.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If _lookup_kala_PreviewMouseDown Then
                _lookup_kala_PreviewMouseDown = False
                Exit Sub
            End If

            public_name_kala = CType(grid.CurrentItem, DataRowView)("kala_name").ToString
            kod_kala_kod_kart_anbar = CType(grid.CurrentItem, DataRowView)("kod_kala").ToString
            kod_anbar_kart_anbar = CType(grid.CurrentItem, DataRowView)("kod_anbar").ToString
            wind_nemoneh_box.Text = "کارت کالا"
        Catch ex As Exception

        End Try
    End Sub
    Private Sub namayesh_menu_asli()
        Content = my_Content
    End Sub
    ''' <summary>
    ''' Keeps the shared invoice number and date in step with the screen when focus leaves this
    ''' control.
    ''' </summary>
    Private Sub namayesh_sanad_LostFocus(sender As Object, e As RoutedEventArgs) Handles namayesh_sanad.LostFocus
        shomareh_factor_frosh = shomareh.Text
        tarikh_factor_frosh = tarikh_persianDatePicker.text

    End Sub
    ''' <summary>
    ''' The Delete key deletes the focused line only when the invoice is not posted and the delete
    ''' button is enabled.
    ''' </summary>
    Private Sub group_grid_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles group_grid.PreviewKeyDown

        If sabt.ischecked Then Exit Sub
        If e.Key = Key.Delete And del_record.IsEnabled Then
            _delete(0)
        End If

    End Sub

    ''' <summary>
    ''' Fetches the item's unit price the first time fi gets focus after an item choice; taein_nerkh
    ''' blocks repeats until combokala is focused again.
    ''' </summary>
    Private Sub fi_GotFocus(sender As Object, e As RoutedEventArgs) Handles fi.GotFocus
        If taein_nerkh Then Exit Sub
        taein_nerkh = True
        Dim kh31 = combokala.value_combo

        Dim nerkh As Double = takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" & sql_matn(kh31) & "')")
        fi.Text = nerkh.ToString

    End Sub
    ''' <summary>
    ''' Clearing the cached key makes akharin_faktor reload the grid even when the last invoice is
    ''' the one already shown.
    ''' </summary>
    Private Sub refresh_shomareh()
        tarikh_shomareh_old = ""

        akharin_faktor()
    End Sub
    ''' <summary>
    ''' F8 lets a noe_user 1 user swap in frosh_del_form, if the permission check allows it. The
    ''' current Content is kept in my_Content, and the form's exit image brings it back.
    ''' </summary>
    Private Sub grid_KeyDown(sender As Object, e As KeyEventArgs)

        If e.Key = Key.F8 Then

            If noe_user = 1 Then

                my_Content = Content

                Dim a As New frosh_del_form
                If Not dasrasi_user.dasrasi_user_form_loaded(a.Uid) Then Exit Sub
                AddHandler a.image_exit.MouseDown, AddressOf frosh_hazf_eslah_shodehha
                Content = a
            End If
        End If

    End Sub
    ''' <summary>
    ''' Puts the saved Content back. If view_frosh_del has rows, the user is asked whether to empty
    ''' frosh_del.
    ''' </summary>
    Private Sub frosh_hazf_eslah_shodehha()
        Content = my_Content
        If takdata_execute_table.tak_Data(" select count(*) from dbo.view_frosh_del") > 0 Then

            If msgbox_hazf("آيا مايليد اطلاعات مربوط به فروش های پاک و اصلاح شده حذف شود ", vbYesNo, "حذف رکوردهای پاک و اصلاح شده فروش") = vbYes Then

                takdata_execute_table.sqlExecute("delete frosh_del")


            End If


        End If
    End Sub

    Private Sub combo_shomareh_SelectionChanged()

        namayesh_factor()

    End Sub

    ''' <summary>
    ''' Opens the invoice named by shomareh_factor_frosh and tarikh_factor_frosh, which are set by
    ''' this form's selection handler or by the list dialog.
    ''' </summary>
    Private Sub faktor_moshakhas()


        fild_id.SortOrder = ColumnSortOrder.Ascending

        shomareh.Text = shomareh_factor_frosh
        tarikh_persianDatePicker.text = tarikh_factor_frosh

        namayesh_factor()


    End Sub
    ''' <summary>
    ''' Moves to the previous invoice in (date, number) order: an earlier number on the same date,
    ''' or any earlier date, with the highest first. The date query uses the saved number in boo
    ''' because the field already holds the new one. If there is no earlier invoice, it shows the
    ''' first one.
    ''' </summary>
    Private Sub faktor_ghabli()
        fild_id.SortOrder = ColumnSortOrder.Ascending
        Dim boo As String = shomareh.Text
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & Module_dadeha.sal_mali & "'  and   noe_frosh in(333)  and ((tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor <'" & Replace(shomareh.Text, "'", "''") & "' ) or (tarikh_frosh <'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh_frosh desc ,frosh_shomareh_factor desc ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            avalin_faktor()

            Exit Sub

        End If
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & Module_dadeha.sal_mali & "'  and  noe_frosh in(333)  and ((tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor <'" & Replace(boo, "'", "''") & "' ) or (tarikh_frosh <'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh_frosh desc ,frosh_shomareh_factor desc ")

        combo_shomareh_SelectionChanged()
    End Sub
    ''' <summary>
    ''' Mirror of faktor_ghabli: moves to the next invoice in (date, number) order and falls back to
    ''' the last one when none follows.
    ''' </summary>
    Private Sub faktor_badi()

        fild_id.SortOrder = ColumnSortOrder.Ascending
        Dim boo As String = shomareh.Text

        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & Module_dadeha.sal_mali & "' and  noe_frosh in(333)   and ((tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor >'" & Replace(shomareh.Text, "'", "''") & "' ) or (tarikh_frosh >'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh_frosh,frosh_shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then

            akharin_faktor()
            Exit Sub
        End If
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & Module_dadeha.sal_mali & "'  and   noe_frosh in(333)   and ((tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor >'" & Replace(boo, "'", "''") & "' ) or (tarikh_frosh >'" & sql_matn(tarikh_persianDatePicker.text) & "' )) order by tarikh_frosh,frosh_shomareh_factor  ")

        combo_shomareh_SelectionChanged()
    End Sub
    ''' <summary>
    ''' Shows the first type-333 invoice of the year. With none, it shows number 1 on tarikh_roz,
    ''' which loads an empty grid.
    ''' </summary>
    Private Sub avalin_faktor()
        fild_id.SortOrder = ColumnSortOrder.Ascending
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & Module_dadeha.sal_mali & "'  and  noe_frosh in(333)   order by tarikh_frosh ,frosh_shomareh_factor ")
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & Module_dadeha.sal_mali & "'  and   noe_frosh in(333)   order by tarikh_frosh ,frosh_shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz

        End If
        combo_shomareh_SelectionChanged()
    End Sub
    ''' <summary>
    ''' Shows the last type-333 invoice of the year. With none, it shows number 1 on tarikh_roz.
    ''' </summary>
    Private Sub akharin_faktor()
        fild_id.SortOrder = ColumnSortOrder.Ascending
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & Module_dadeha.sal_mali & "'  and   noe_frosh in(333)    order by tarikh_frosh desc ,frosh_shomareh_factor desc  ")
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & Module_dadeha.sal_mali & "'  and  noe_frosh in(333)   order by tarikh_frosh desc ,frosh_shomareh_factor desc  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()

    End Sub

    ''' <summary>
    ''' Clears the screen for a new invoice and proposes the next number: the year's highest
    ''' type-333 number plus one, so 57 gives 58 and none gives 1. If today is outside the fiscal
    ''' year, the date is the latest type-333 date, or tarikh_roz_sal() when there is none. The
    ''' source store index is saved and restored around the reset.
    ''' </summary>
    Private Sub factorjadid()

        is_sharh_faktor = False
        Dim _solid As SolidColorBrush = New SolidColorBrush() With {.Color = Colors.LightPink}
        path_titl.Fill = _solid
        combo_noe_anbar_az.SelectedIndex = 0
        fild_id.SortOrder = ColumnSortOrder.Descending
        If Not active_program Then payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ") : Exit Sub
        old_name = ""
        tedad.mask = "n0"
        tedad_format.Mask = tedad.mask
        tedad.text = 0
        If Not jadid_aval Then

            takdata_execute_table.sqlExecute("exec dbo.ghimat_update " & Module_dadeha.sal_mali)
            jadid_aval = True
        End If
        Dim vaz_index As Integer = combo_noe_anbar_az.SelectedIndex
        If vaz_index < 0 Then vaz_index = 0

        checbox_eslah.IsChecked = False

        tarikh_shomareh_old = ""
        combo_not_chage = True

        combo_not_chage = False
        Try
            grid.ItemsSource = Nothing
            If Not kontrol_tarikh_salmali(tarikh_roz) Then
                tarikh = takdata_execute_table.tak_Data("select isnull(max(tarikh_frosh),'" & tarikh_roz_sal() & "') from frosh where bayegani='" & Module_dadeha.sal_mali & "'  and noe_frosh='333'  ")
            Else
                tarikh = tarikh_roz_sal()
            End If
            tarikh_persianDatePicker.text = tarikh

            shomareh.Text = (Convert.ToInt32(takdata_execute_table.tak_Data(" select isnull(( select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & Module_dadeha.sal_mali & "'  and noe_frosh='333'   order by frosh_shomareh_factor desc ),0) ")) + 1).ToString


            ghimat_roz_tala.Text = arzesh_roz_tala.ToString
            sabt.ischecked = 0
            If combo_noe_anbar_to.SelectedIndex < 0 Then combo_noe_anbar_to.SelectedIndex = 0


        Catch ex As Exception

        End Try
        combo_noe_anbar_az.SelectedIndex = vaz_index


        ' Outside scanner mode, focus goes to the month box of the date and a simulated Tab moves
        ' it one control forward.
        If chekbox_tak_vahed.IsChecked = True Then
            grid.Focus()
        Else

            tarikh_persianDatePicker.t_mah.Focus()
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub
    ''' <summary>
    ''' Enter in the month box refuses a date outside the fiscal year. If edit mode was on, it is
    ''' turned off and the user is offered to move the focused invoice to the new date and number.
    ''' Then the invoice is loaded.
    ''' </summary>
    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter Then
            Try


                If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.text) Then

                    msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)

                    tarikh_persianDatePicker.Focus()
                    Exit Sub
                End If

                If checbox_eslah.IsChecked = True Then
                    checbox_eslah.IsChecked = False
                    tagit_tarikh_shomareh()
                End If

                namayesh_factor()
                combo_noe_anbar_to.Focus()
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Enter first looks up the typed number in this year's frosh rows of any type. If it is found,
    ''' its date is used and the invoice is loaded. If not, the edit-mode renumber offer runs before
    ''' loading. PageUp/PageDown go to the previous or next invoice, and End/Home to the last or
    ''' first.
    ''' </summary>
    Private Sub shomareh_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown
        If e.Key = Key.Enter And new_record = False Then

            tarikh_persianDatePicker.Focus()


        End If

        If e.Key = Key.Enter Then

            Dim ssql As String
            ssql = " select top(1)  tarikh_frosh  from frosh  where  bayegani='" & Module_dadeha.sal_mali & "' and  frosh_shomareh_factor ='" & Replace(shomareh.Text, "'", "''") & "' "
            Dim vv As String
            vv = takdata_execute_table.tak_Data(ssql)
            ' Compared as text, so any non-empty date counts as found.
            If vv > "" Then
                shomareh_factor_frosh = shomareh.Text
                tarikh_persianDatePicker.text = vv


                namayesh_factor()
                Exit Sub

            End If


        End If
        If e.Key = Key.Enter Then

            If checbox_eslah.IsChecked = True Then
                checbox_eslah.IsChecked = False
                tagit_tarikh_shomareh()
            End If
            namayesh_factor()
        End If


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
    ''' Reloads the grid unless the date and number match the cached key, then colours the title
    ''' from the balance. The total of type 3 and 9 rows (ojrat_ril when positive, unless
    ''' frosh_ba_tala is true) minus the ril received in daryaft gives it: below 1 is green, and
    ''' above 1 is pink when ashkhas.noe is 0 and blue otherwise. Totals 1000 and 1000 give 0, so
    ''' green.
    ''' </summary>
    Private Sub namayesh_factor()
        Try
            If shomareh.Text = "" Then Exit Sub
            If tarikh_persianDatePicker.text & shomareh.Text = tarikh_shomareh_old Then Exit Sub

            grid_update()
            ghimat_roz_tala.Text = arzesh_roz_tala.ToString
            grid.Focus()
        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh, "پیام سیستم", 1)

        End Try
        Try
            ' The key is stored even when the grid load above failed, so pressing Enter again on
            ' the same invoice does not retry.
            tarikh_shomareh_old = tarikh_persianDatePicker.text & shomareh.Text
            Dim arzesh As Double = takdata_execute_table.tak_Data("SELECT SUM(CASE WHEN frosh_ba_tala = 'true' THEN arzesh_kol ELSE  case when isnull(ojrat_ril,0)>0  then  ojrat_ril  else arzesh_kol end END) AS arzesh_kol from frosh where bayegani='" & Module_dadeha.sal_mali & "' and  tarikh_frosh ='" & sql_matn(tarikh_persianDatePicker.text) & "'  and frosh_shomareh_factor ='" & Replace(shomareh.Text, "'", "''") & "'  and   noe_frosh in (3,9)  ")

            Dim ml As Double = takdata_execute_table.tak_Data("select isnull(sum(ril),0) from daryaft where  bayegani='" & Module_dadeha.sal_mali & "' and tarikh='" & sql_matn(tarikh_persianDatePicker.text) & "' and shomareh_frosh ='" & Replace(shomareh.Text, "'", "''") & "'")

            Dim noe_namayandegi As Integer = takdata_execute_table.tak_Data("SELECT noe  from ashkhas  where id ='" & sql_matn(combo_noe_anbar_to.SelectedValue) & "'")
            Dim _solid1 As SolidColorBrush = New SolidColorBrush() With {.Color = Colors.LightPink}
            Dim _solid2 As SolidColorBrush = New SolidColorBrush() With {.Color = Colors.Green}
            Dim _solid3 As SolidColorBrush = New SolidColorBrush() With {.Color = Colors.Blue}
            If arzesh - ml < 1 Then

                path_titl.Fill = _solid2

            ElseIf arzesh - ml > 1 Then
                If noe_namayandegi = 0 Then
                    path_titl.Fill = _solid1
                Else
                    path_titl.Fill = _solid3
                End If


            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Moves every type-333 row of the focused row's old date and number to the date and number now
    ''' shown. It is refused while posted and needs confirmation. Clearing the cached key makes the
    ''' next namayesh_factor reload.
    ''' </summary>
    Private Sub tagit_tarikh_shomareh()

        If sabt.ischecked Then msgbox1("در صورت تمایل  به  تغییر تاریخ و شماره  بایستی  فاکتور را از ثبت خارج کنید", "", 1) : Exit Sub
        If Not msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", vbYesNo, "تغییر شماره و تاریخ فاکتور") = vbYes Then

        Else
            Dim oltarikh As Object = CType(grid.CurrentItem, DataRowView)("tarikh_frosh")
            Dim oldshomareh_factor As Object = CType(grid.CurrentItem, DataRowView)("frosh_shomareh_factor")
            Dim sq As String = "update frosh set tarikh_frosh='" & sql_matn(tarikh_persianDatePicker.text) & "',frosh_shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'  where tarikh_frosh='" & sql_matn(oltarikh) & "' and frosh_shomareh_factor= '" & sql_matn(oldshomareh_factor) & "'    and  not noe_frosh in(7,8)  and noe_frosh='333' "

            Try
                ' tak_Data, unlike sqlExecute, lets a failed update reach the Catch.
                takdata_execute_table.tak_Data(sq)

            Catch ex As Exception
                payam_msgbox(ex.Message)
                Exit Sub
            End Try
            tarikh_shomareh_old = ""
            msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
        End If

    End Sub
    ''' <summary>
    ''' Clears name_hesab_daftar and puts the saved _Content back as the page's content.
    ''' </summary>
    Private Sub exit_form(sender As Object, e As RoutedEventArgs)
        name_hesab_daftar = ""


        Content = _Content

    End Sub
    ''' <summary>
    ''' A new item resets the line: both quantity editors take its code, the quantity becomes 1 and
    ''' the sub-quantity 0.
    ''' </summary>
    Private Sub combokala_SelectedIndexChanged(sender As Object, e As RoutedEventArgs) Handles combokala.SelectedIndexChanged

        Try
            tedad.kod_kala = combokala.value_combo
            tedad_farei.kod_kala = tedad.kod_kala
            tedad.text = 1
            tedad_farei.EditValue = 0

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Enter on the item fetches its unit price. In scanner mode it also takes the quantity from
    ''' the count box and saves the line at once.
    ''' </summary>
    Private Sub combokala_KeyDown(sender As Object, e As KeyEventArgs) Handles combokala.KeyDown
        If e.Key = Key.Enter Then
            taein_nerkh = True

            Dim nerkh As Double = takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" & sql_matn(combokala.value_combo) & "')")
            fi.EditValue = nerkh

            If chekbox_tak_vahed.IsChecked = True Then
                tedad.text = tedad_barkod_khan.Text
                save_insert()

                combokala.Focus()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Outside scanner mode the quantity returns to 0 whenever the item box loses focus. The stock
    ''' figure is refreshed for the item, source store and date.
    ''' </summary>
    Private Sub combokala_LostFocus(sender As Object, e As RoutedEventArgs) Handles combokala.LostFocus
        If chekbox_tak_vahed.IsChecked = False Then tedad.text = "0"

        mandeh_mojodi.value_dravirix = takdata_execute_table.tak_Data(" select dbo.darsad_frosh_rozaneh('" & sql_matn(combokala.value_combo) & "','" & sql_matn(combo_noe_anbar_az.SelectedValue) & "','" & Module_dadeha.sal_mali & "','" & sql_matn(tarikh_persianDatePicker.text) & "', 0 ,  0)")
    End Sub

    ''' <summary>
    ''' For an unknown item text, kala_new is constructed with that text, and the combo text is then
    ''' taken from public_name_kala.
    ''' </summary>
    Private Sub combokala_ProcessNewValue() Handles combokala.ProcessNewValue
        Dim ss = New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
        combokala.Text = public_name_kala
    End Sub

    Private Sub combokala_PreviewGotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles combokala.PreviewGotKeyboardFocus

        taein_nerkh = False
    End Sub
    ''' <summary>
    ''' Alt runs the same kala_new step as an unknown item text.
    ''' </summary>
    Private Sub combokala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles combokala.PreviewKeyDown

        If (e.Key = Key.LeftAlt) Or (e.Key = Key.RightAlt) Then


            Dim ss = New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")

            combokala.Text = public_name_kala


        End If
    End Sub

    ''' <summary>
    ''' If the frosh row with the highest id is posted, the last type-333 invoice is shown and
    ''' posted without a prompt when it is not posted yet.
    ''' </summary>
    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Try
            Dim bool1 As Boolean = takdata_execute_table.tak_Data("select sabt_hesabdari  from frosh where id in(select max(id) from frosh)")
            If bool1 = CBool("true") Then
                akharin_faktor()
                If Not sabt.ischecked Then
                    sabt.ischecked = True
                    sabt_Click(Nothing, Nothing)

                End If
            End If
        Catch ex As Exception


        End Try

    End Sub

    Private Sub taein_nerkh_kala()
        fi.Text = ff2.nerkh_kala

    End Sub

    Private Sub fakor_entekhab()
        faktor_moshakhas()
    End Sub

    ''' <summary>
    ''' Ctrl with Left, Right, Home or End navigates invoices, and Insert starts a new one. In
    ''' scanner mode on an unposted invoice, other keys build _text: keys 1, 2, 3 then Return give
    ''' "123". If text_add_ok accepts it, the item is found by full_kod or barcode, priced and saved
    ''' with the count-box quantity.
    ''' </summary>
    Private Sub jabejaei_anbar_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown

        If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control Then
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
            If e.Key = Key.End Then
                akharin_faktor()
                Exit Sub
            End If
        End If
        old_key = e.Key
        If e.Key = Key.LeftCtrl Then
            mLeftCtrlDown = True
        Else
            mLeftCtrlDown = False
        End If
        If e.Key = Key.Insert Then
            factorjadid()
        Else


            If grid.Focusable Then


            End If
            If sabt.ischecked OrElse Not chekbox_tak_vahed.IsChecked Then
                Exit Sub
            End If
            ' KeyConverter gives the key's name as text, which is appended as-is to the scanned
            ' code.
            Dim k As String = mScanKeyConverter.ConvertToString(e.Key)
            If e.Key.ToString = "Return" Or e.Key.ToString = "Tab" Then
                Console.WriteLine(_text)
                If Module1.text_add_ok(Module1.ToEnglishNumber(_text)) Then
                    combokala.Focus()
                    e.Handled = True
                    combokala.Text = takdata_execute_table.tak_Data("select name from kala where full_kod='" & Replace(_text, "'", "''") & "' or barcode ='" & Replace(_text, "'", "''") & "'")

                    Dim nerkh As Double = takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" & sql_matn(combokala.value_combo) & "')")
                    taein_nerkh = True
                    tedad.EditValue = tedad_barkod_khan.EditValue
                    fi.EditValue = nerkh
                    save_insert()

                    Me.combokala.Focus()

                End If

                _text = ""
            Else


                _text = _text & k

            End If
        End If


    End Sub

    Private Sub chekbox_tak_vahed_KeyDown(sender As Object, e As KeyEventArgs) Handles chekbox_tak_vahed.KeyDown
        If e.Key = Key.Enter Then
            Me.combo_noe_anbar_to.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Stores scanner mode in tic_scaner, which page_Loaded reads back. The count box is shown only
    ''' in scanner mode and reset to 1.
    ''' </summary>
    Private Sub chekbox_tak_vahed_Checked(sender As Object, e As RoutedEventArgs) Handles chekbox_tak_vahed.Unchecked, chekbox_tak_vahed.Checked
        If Not IsInitialized Then Exit Sub

        tic_scaner = chekbox_tak_vahed.IsChecked
        tedad_barkod_khan.Visibility = IIf(chekbox_tak_vahed.IsChecked = False, Windows.Visibility.Collapsed, Windows.Visibility.Visible)
        tedad_barkod_khan.Text = "1"
        grid.Focus()

    End Sub

    ''' <summary>
    ''' A change that makes the text more than two characters shorter is undone: "1234" to "1" is
    ''' reverted, while "123" to "1" is kept.
    ''' </summary>
    Private Sub tedad_barkod_khan_EditValueChanging(sender As Object, e As EditValueChangingEventArgs) Handles tedad_barkod_khan.EditValueChanging
        If (Len(e.OldValue) - Len(e.NewValue)) > 2 Then
            Me.tedad_barkod_khan.Text = e.OldValue

        End If
    End Sub

    Private Sub tedad_barkod_khan_KeyDown(sender As Object, e As KeyEventArgs) Handles tedad_barkod_khan.KeyDown

        If e.Key = Key.Enter Then
            grid.Focus()
        End If

    End Sub

    ''' <summary>
    ''' ClearControls runs on the page, and the saved content and frosh_kala references are released
    ''' when the page unloads.
    ''' </summary>
    Private Sub jabejaei_anbar_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded

        ClearControls(Me)

        _Content = Nothing
        ff2 = Nothing
    End Sub

    ''' <summary>
    ''' Switches the quantity between whole numbers (n0) and three decimals (n3), keeps the grid
    ''' column format in step and resets the quantity to 0.
    ''' </summary>
    Private Sub group_tedad_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles group_tedad.MouseDown
        If tedad.mask = "n3" Then
            tedad.mask = "n0"

        Else
            tedad.mask = "n3"

        End If

        tedad_format.Mask = tedad.mask
        tedad.text = 0.0
    End Sub

    ''' <summary>
    ''' The price is fetched again on every focus outside scanner mode. In scanner mode it is
    ''' fetched only if it has not been set yet for the current item.
    ''' </summary>
    Private Sub tedad_GotFocus(sender As Object, e As RoutedEventArgs) Handles tedad.GotFocus
        Try
            If taein_nerkh = False Or chekbox_tak_vahed.IsChecked = False Then

                taein_nerkh = True
                Dim nerkh As Double = takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" & sql_matn(combokala.value_combo) & "')")
                fi.EditValue = nerkh
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Typing a decimal point switches to the three-decimal mask and appends ".0", so 2 becomes
    ''' 2.0.
    ''' </summary>
    Private Sub tedad_KeyDown(sender As Object, e As KeyEventArgs) Handles tedad.KeyDown

        If e.Key = Key.Decimal Or e.Key = Key.OemPeriod Then

            tedad.mask = "n3"
            tedad_format.Mask = tedad.mask
            tedad.text = tedad.text & ".0"

        End If

    End Sub

    Private Sub label_kharidar_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles label_kharidar.MouseDown

    End Sub

    Private Sub factor_tasvieh_nashodeh_unload()
        akharin_faktor()
    End Sub
    ''' <summary>
    ''' The tedad and vazn columns are displayed through format_number_ril; null cells keep the
    ''' grid's default text.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If ((e.Column.FieldName = "tedad") Or (e.Column.FieldName = "vazn")) AndAlso Not IsDBNull(e.Value) Then
            e.DisplayText = format_number_ril(CDbl(e.Value))
        End If

    End Sub

    ''' <summary>
    ''' Same stock query as the selection handler but with 1 as the last argument; the result is
    ''' formatted with format_ril and shown in a message.
    ''' </summary>
    Private Sub mandeh_mojodi_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles mandeh_mojodi.MouseDown
        Dim m As Double = takdata_execute_table.tak_Data(" select dbo.darsad_frosh_rozaneh('" & sql_matn(combokala.value_combo) & "','" & sql_matn(combo_noe_anbar_az.SelectedValue) & "','" & Module_dadeha.sal_mali & "','" & sql_matn(tarikh_persianDatePicker.text) & "', 0, 1)")

        Dim m1 As String = format_ril(m)
        payam_msgbox("مانده موجودی " & combokala.Text & " برابر است با  =  " & m1)
    End Sub
    ''' <summary>
    ''' Opens the number list for type 6 at the current number ("0" when empty) and date. A choice
    ''' in the list raises entekhab_Event, which calls faktor_moshakhas, and the invoice is loaded
    ''' once more after the dialog closes.
    ''' </summary>
    Private Sub list_factor_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles list_factor.MouseDown

        If shomareh.Text = "" Then shomareh.Text = "0"
        Dim user_conrol As New shomareh_kharid_frosh(6, shomareh.Text, tarikh_persianDatePicker.text)
        AddHandler user_conrol.entekhab_Event, AddressOf fakor_entekhab

        user_conrol.ShowDialog()
        faktor_moshakhas()


    End Sub
End Class
