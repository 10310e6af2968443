Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports sharik_sql
Imports sharik_sql.takdata_execute_table
Imports sharik_sql.StoredProcedures
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.Xpf
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Editors
Imports DevExpress.Xpf.Grid

Partial Public Class aval_doreh_kala
    ''' <summary>
    ''' Guards the one-time part of page_Loaded. Loaded can be raised again when the page re-enters
    ''' the visual tree, for example after namayesh_menu_asli puts the saved content back. Clearing
    ''' this flag keeps those later loads from resetting the date, the invoice number and the grid.
    ''' </summary>
    Private start As Boolean = True

    ''' <summary>
    ''' Virtual-key code for Tab. view_PreviewKeyDown passes it to keybd_event twice, once as a
    ''' press with flags 0 and once as a release with flags 2, so Enter moves focus like Tab.
    ''' </summary>
    Const VK_TAB As Byte = &H9


    Private _eslah As Boolean
    ''' <summary>
    ''' Edit-tracking state shared by view_CellValueChanged, grid_CurrentColumnChanged and
    ''' save_chang. new_value and col_chang_name describe the last committed cell edit. old_value is
    ''' what grid_CurrentColumnChanged restores when the edit is refused.
    ''' </summary>
    Private old_value, new_value, col_chang_name As String

    ''' <summary>
    ''' Row handle recorded by view_InitNewRow. save_chang and grid_CurrentColumnChanged use it to
    ''' write a cell value back and refresh that row.
    ''' </summary>
    Private row_chang As Integer
    Private other_chang As Boolean
    ''' <summary>
    ''' Id of the grid row whose cell last changed. save_chang places it in the WHERE clause of its
    ''' UPDATE.
    ''' </summary>
    Private _id As String
    Private new_record As Boolean
    ''' <summary>
    ''' It is never assigned here, so buoght_insert receives the Integer default of 0.
    ''' </summary>
    Private ReadOnly Type_tasvieh As Integer


    Private _barcod_kala As String
    ''' <summary>
    ''' _old_kod holds the first two characters of the old cell value, or "00" when that value
    ''' cannot be read as a string. _kod_kala is filled by tabdil_kol_be_vahed.
    ''' </summary>
    Private _old_kod, _kod_kala As String
    ''' <summary>
    ''' When False, the ojrat editor holds an amount per unit of vazn. save_insert multiplies it by
    ''' vazn, and the display code divides the stored ojrat_ril by vazn. When True the value is used
    ''' as entered. GroupFrame_ojrat_MouseDown toggles it.
    ''' </summary>
    Private noe_ojrat As Boolean = False

    ''' <summary>
    ''' Index of the entry tab that selects the save path and the live recalculations.
    ''' tab_control_SelectionChanging sets it, and it is forced to 4 when noe_hesabdari is 1.
    ''' grid_SelectedItemChanged also sets it for tab-4 rows.
    ''' </summary>
    Private tab_index As Integer
    ''' <summary>
    ''' Set True after tab_control_SelectionChanging widens combokala to every kala.
    ''' combokala_GotFocus then reloads the tab-specific list even when the tab has not changed, and
    ''' clears this flag again.
    ''' </summary>
    Private update_combocala As Boolean
    ''' <summary>
    ''' arzesh_EditValueChanged does nothing while this is True. Each handler that writes arzesh
    ''' clears it first, so the reverse calculation of fi still runs.
    ''' </summary>
    Private not_chage As Boolean = False
    ''' <summary>
    ''' When True, the next name-column double-click is consumed and the flag is reset instead of
    ''' opening the card form.
    ''' </summary>
    Private _lookup_kala_PreviewMouseDown As Boolean
    ''' <summary>
    ''' Page content saved by grid_MouseDoubleClick before form_kart_anbar replaces it.
    ''' namayesh_menu_asli puts it back.
    ''' </summary>
    Private my_Content As Object
    Private ReadOnly _Content As Object
    ''' <summary>
    ''' Starts at -1, which no tab index equals, so the first combokala_GotFocus loads a
    ''' tab-specific item list.
    ''' </summary>
    Private old_tab_index As Integer = -1
    ''' <summary>
    ''' kod_kala of the row whose jewel panel is shown. Every javaher_sang query, insert and the
    ''' kala sharh update are keyed on it.
    ''' </summary>
    Private _codjavaher As String = ""
    Private start_javaher As Boolean
    ''' <summary>
    ''' Set True while code writes into grid_sang or grid_ojrat itself, either the new id after an
    ''' insert or an old value after a failed update. This stops the CellValueChanged handlers from
    ''' treating that write as a user edit.
    ''' </summary>
    Private chang_tekrar As Boolean
    Private edit_name_javaher As Boolean = False

#Region "tanzimat avalieh"

    ''' <summary>
    ''' The constructor adapts the form to the accounting mode. With noe_hesabdari 1 it hides the
    ''' gold-specific tabs, button and columns and relabels the ojrat_ril column as a count. In the
    ''' other mode it hides tedad_farei and the fi column. In both modes it then loads the warehouse
    ''' list.
    ''' </summary>
    Public Sub New()

        ' This call is required by design.
        Me.InitializeComponent()
        Uid = "موجودی اول دوره"
        If noe_hesabdari = 1 Then

            tabControl5.Header = "کالای اول دوره"
            tabControl1.Visibility = Windows.Visibility.Collapsed
            tabControl2.Visibility = Windows.Visibility.Collapsed
            bot_javaher.Visibility = Windows.Visibility.Collapsed
            tabControl4.Visibility = Windows.Visibility.Collapsed
            label_rahrama5.Visibility = Windows.Visibility.Hidden
            fild_ayar_tala.Visible = False
            fild_standard_vazn.Visible = False
            fild_ojrat_ril.Header = "تعداد"
            fild_gold.Visible = False
            ' In this mode the ojrat_ril column stays visible only when vahed_andazeh_giri_dovom
            ' is True. grid_SelectedItemChanged then loads that column into tedad_farei, and
            ' save_insert stores tedad_farei there.
            If vahed_andazeh_giri_dovom = False Then
                fild_ojrat_ril.Visible = False
            End If

        Else
            tedad_farei.Visibility = Windows.Visibility.Collapsed
            fild_fi.Visible = False
        End If

        ' Selecting the first warehouse means combo_noe_anbar.SelectedValue, which save_insert
        ' uses as kod_anbar, has a value before the user picks one.
        combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0
    End Sub
#End Region

#Region "Loded"
    ''' <summary>
    ''' The steps before the start check run on every load: wiring the tedad handler, choosing the
    ''' starting tab and resetting the combokala query. The date, the invoice number and the initial
    ''' grid contents are set only on the first load.
    ''' </summary>
    Private Sub page_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        ' tedad_EditValueChanging has no Handles clause. It is attached here to the inner
        ' text_asli editor of the tedad control.
        AddHandler tedad.text_asli.EditValueChanging, AddressOf tedad_EditValueChanging
        If noe_hesabdari = 0 Then
            tab_control.SelectedIndex = 0
        Else
            ' Tab 4 matches tabControl5, the only entry tab the constructor leaves visible when
            ' noe_hesabdari is 1.
            tab_control.SelectedIndex = 4
        End If

        ' The initial item list holds kala whose group's noe_tala is 0, 1 or null.
        ' combokala_GotFocus replaces it according to the tab.
        combokala.sql_data_String = "select name,full_kod as id from kala where groh_kala_id in (select  id from tafzil where isnull(noe_tala,0)  in (0,1) )"
        combokala.SelectedIndex = -1

        If start = False Then Return
        tarikh_persianDatePicker.Text = shoroesal_mali()

        shomareh.Text = "1"

        ' Shows the ten most recent opening-balance rows, newest id first. save_insert reloads the
        ' same query after a successful insert.
        grid.ItemsSource = databasetable("select top(10) * from view_kharid() where  mojodi_aval_doreh=1  ORDER BY id DESC ")

        start = False

    End Sub
#End Region

#Region "grid tanzim new_Row "


    ''' <summary>
    ''' Turns Enter into a synthesized Tab press and release so focus moves to the next field. The
    ''' conversion is skipped while tedad or tedad_farei reports num_focus 2, and when new_record is
    ''' True.
    ''' </summary>
    Private Sub view_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If tedad.num_focus = 2 Then Exit Sub
        If tedad_farei.num_focus = 2 Then Exit Sub

        If e.Key = Key.Enter And new_record = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
#End Region

#Region "delite"

    Private Sub del_record_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles del_record.Click
        _delete()
    End Sub


#End Region

#Region " eslah bad az seda kardan sal moshakhas"

    ''' <summary>
    ''' Grid editing follows the checkbox state. The IsInitialized guard matters because Checked can
    ''' be raised while InitializeComponent is still building the page, before view exists.
    ''' </summary>
    Private Sub checbox_eslah_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Checked, checbox_eslah.Unchecked
        If Not IsInitialized Then Exit Sub
        view.AllowEditing = checbox_eslah.IsChecked
    End Sub
    ''' <summary>
    ''' Click follows the Checked or Unchecked event. When dasrasi_sabt_eslah refuses this date for
    ''' the user, the box is unchecked again, which raises Unchecked and switches grid editing back
    ''' off. Any exception is swallowed.
    ''' </summary>
    Private Sub checbox_eslah_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        Try
            _eslah = checbox_eslah.IsChecked
            If Not dasrasi_user.dasrasi_sabt_eslah(Uid, tarikh_roz, id_user) Then
                Call msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", , 1)
                checbox_eslah.IsChecked = False
            End If
            Return
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region " chang cell "

    ''' <summary>
    ''' Leaving a column is where an edit is either kept or undone. If the value changed on a row
    ''' with handle above 0 while edit mode is off, the old value is written back and editing is
    ''' disabled. Otherwise save_chang runs. Example: handle 3, box unchecked, old "5", new "7", so
    ''' the cell returns to "5". Handle 0 and negative handles go to save_chang.
    ''' </summary>
    Private Sub grid_CurrentColumnChanged(sender As System.Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If old_value = new_value Then
        Else
            If view.FocusedRowHandle > 0 And checbox_eslah.IsChecked.Value = False Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
            Else
                save_chang()
                old_value = new_value

            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes one edited column of kharid directly, using col_chang_name as the column, new_value
    ''' as the value and _id as the row. fi_kharid is left out because save_chang sets it itself
    ''' from arzesh_kol.
    ''' </summary>
    Private Sub save_chang()
        If col_chang_name = "fi_kharid" Then Exit Sub
        Dim new_value_sql As String
        ' Only values whose length is not 10 get "/" turned into ".". So "12/5" becomes 12.5,
        ' while a ten-character value such as 1399/01/01 keeps its slashes.
        If (Len(new_value) <> 10) Then
            new_value_sql = Replace(new_value, "/", ".")
        Else
            new_value_sql = new_value
        End If
        Dim sql_string As String = "update kharid set " & col_chang_name & "='" & Replace(new_value_sql, "'", "''") & "' where id = " & _id
        ' Outside noe_hesabdari 0, a positive arzesh_kol on a row with positive tedad also updates
        ' fi_kharid in the grid as arzesh_kol divided by tedad. Example: 500000 / 4 = 125000.
        If (Not noe_hesabdari = 0) And col_chang_name = "arzesh_kol" And
                (CType(grid.CurrentItem, DataRowView))("tedad") > 0 And (CDbl(new_value_sql) > 0) Then
            grid.SetCellValue(view.FocusedRowHandle, "fi_kharid", new_value_sql / (CType(grid.CurrentItem, DataRowView))("tedad"))
        End If

        Try
            sqlExecute(sql_string)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try
        grid.RefreshRow(row_chang)
    End Sub
#End Region

#Region " namayesh "
    ''' <summary>
    ''' Copies the selected row into the entry editors and into shared variables, then chooses the
    ''' tab that matches the row's kod_noe_kharid. When the jewel grid is visible, the jewel panel
    ''' is reloaded instead. Any exception ends the copy part-way and is swallowed.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(sender As System.Object, e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        Try
            If grid_javaher.Visibility = Windows.Visibility.Visible Then
                namayesh_javaher()
                Exit Sub
            End If
            ' tip_vorod is 1 when arzesh_roz_tala is above 0, and 2 when it is 0 with a positive
            ' tedad. Only 1 changes how ojrat is shown.
            Dim tip_vorod As Integer = 0
            combo_noe_anbar.SelectedValue = (CType(grid.CurrentItem, DataRowView))("kod_anbar")
            fi.EditValue = (CType(grid.CurrentItem, DataRowView))("fi_kharid")
            If (CType(grid.CurrentItem, DataRowView))("arzesh_roz_tala") > 0 Then tip_vorod = 1
            If (CType(grid.CurrentItem, DataRowView))("arzesh_roz_tala") = 0 And (CType(grid.CurrentItem, DataRowView))("tedad") > 0 Then tip_vorod = 2

            combokala.Text = (CType(grid.CurrentItem, DataRowView))("name").ToString
            shomareh.Text = (CType(grid.CurrentItem, DataRowView))("shomareh_factor").ToString
            tarikh_persianDatePicker.Text = (CType(grid.CurrentItem, DataRowView))("tarikh").ToString
            tedad.EditValue = CDbl((CType(grid.CurrentItem, DataRowView))("tedad"))
            vazn.EditValue = (CType(grid.CurrentItem, DataRowView))("vazn").ToString
            ayar.EditValue = (CType(grid.CurrentItem, DataRowView))("ayar_tala").ToString
            ' This is the inverse of the multiplication save_insert does in per-unit mode.
            ' Example: ojrat_ril 300000 and vazn 5 show 60000.
            If Not noe_ojrat And tip_vorod = 1 Then
                ojrat.EditValue = (CType(grid.CurrentItem, DataRowView))("ojrat_ril") / (CType(grid.CurrentItem, DataRowView))("vazn")
            Else
                ojrat.EditValue = (CType(grid.CurrentItem, DataRowView))("ojrat_ril")
            End If
            ' ojrat_darsad_tala is stored as a fraction and shown as a percentage, so 0.07 is
            ' shown as 7. save_insert divides by 100 again.
            ojrat_tala.EditValue = (CType(grid.CurrentItem, DataRowView))("ojrat_darsad_tala") * 100
            arzesh.EditValue = (CType(grid.CurrentItem, DataRowView))("arzesh_kol")
            ang.EditValue = (CType(grid.CurrentItem, DataRowView))("kod_javaher")

            shomareh_factor_kharid = shomareh.Text
            tarikh_factor_kharid = tarikh_persianDatePicker.Text
            ' The shared arzesh_roz_tala is refreshed only from rows with kod_noe_kharid below 3.
            ' save_insert, ojrat_EditValueChanging and nerkh_frosh_javaher all read it.
            If (CType(grid.CurrentItem, DataRowView))("kod_noe_kharid") < 3 Then arzesh_roz_tala = (CType(grid.CurrentItem, DataRowView))("arzesh_roz_tala")

            kod_anbar_kart_anbar = (CType(grid.CurrentItem, DataRowView))("kod_anbar").ToString
            kod_kala_kod_kart_anbar = (CType(grid.CurrentItem, DataRowView))("kod_kala").ToString
            tedad.kod_kala = (CType(grid.CurrentItem, DataRowView))("kod_kala").ToString

            If vahed_andazeh_giri_dovom Then
                tedad_farei.kod_kala = tedad.kod_kala
                tedad_farei.EditValue = CDbl((CType(grid.CurrentItem, DataRowView))("ojrat_ril"))
            End If
            tarikh_kart_anbar = (CType(grid.CurrentItem, DataRowView))("tarikh").ToString
            Dim noe_kharid = (CType(grid.CurrentItem, DataRowView))("kod_noe_kharid")

            ' Maps kod_noe_kharid to a tab index. 0 and 1 give 0, and 2 stays 2. Codes above 2 are
            ' shifted up by one, and 9, 10 and 11 then become 10, 11 and 12, which map to 0. Every
            ' remaining code above 2 becomes tab 3 when the row has weight and tab 4 otherwise.
            ' Example: code 5 becomes 6, then 3 if vazn > 0.
            If noe_kharid = 1 Then noe_kharid = 0
            If noe_kharid > 2 Then noe_kharid += 1
            If noe_kharid = 10 Or noe_kharid = 11 Or noe_kharid = 12 Then noe_kharid = 0

            Dim Vazn_new_record = (CType(grid.CurrentItem, DataRowView))("vazn")
            If noe_kharid > 2 Then
                If Vazn_new_record > 0 Then noe_kharid = 3 Else noe_kharid = 4
            End If

            ' For tab-4 rows, fi is derived as arzesh_kol divided by tedad. The inner Try keeps a
            ' failure here from skipping the tab change below.
            If noe_kharid = 4 Then
                Try
                    tab_index = 4
                    fi.Text = (CType(grid.CurrentItem, DataRowView))("arzesh_kol") / (CType(grid.CurrentItem, DataRowView))("tedad")
                    arzesh.Text = (CType(grid.CurrentItem, DataRowView))("arzesh_kol")
                Catch ex As Exception

                End Try
            End If

            ' Changing SelectedIndex raises tab_control_SelectionChanging, which sets tab_index
            ' and moves the entry panel into the chosen tab.
            If noe_kharid < 5 Then tab_control.SelectedIndex = noe_kharid


        Catch ex As Exception

        End Try

    End Sub
#End Region

    Private Sub view_InitNewRow(sender As System.Object, e As DevExpress.Xpf.Grid.InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle

    End Sub
#Region "insert"

    ''' <summary>
    ''' Saves the entry panel as a new kharid row. It checks permission and that a kala is chosen,
    ''' fills empty fields with defaults, and computes weights and value according to the tab. It
    ''' then calls buoght_insert and reloads the grid. It returns True only when buoght_insert
    ''' returns True.
    ''' </summary>
    Public Function save_insert() As Boolean
        If Not dasrasi_user.dasrasi_sabt_save(Uid, tarikh_roz) Then
            payam_msgbox("این امکان برای شما تعریف نشده")
            Return False
        End If
        If combokala.value_combo = "0" And combokala.Text > "" Then
            combokala.Text = combokala.Text
        End If

        If combokala.value_combo = "0" Then
            Call msgbox1("اطلاعات کامل نیست", , 1)
            combokala.Focus()
            Return False
        End If


        ' Tab 4 is saved as tip 3. tip decides the rules below and is also passed to buoght_insert
        ' as its first argument. Rows with tip above 1 are flagged as opening balance, and
        ' kod_noe_kharid is fixed at 6.
        Dim tip As Integer = tab_index

        If tab_index = 4 Then
            tip = 3
        End If
        new_record = False
        Dim id_kart As String = Convert.ToString(id_user)
        Dim kod_kharid As String = ""
        Dim kod_kart_kharid As String = ""
        Dim kod_kala_kart_anbar As String = ""
        Dim kod_masraf As String = ""
        Dim id As Integer = tip

        If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
        Dim kod_noe_kharid As Integer = 6
        Dim kod_anbar As Integer = combo_noe_anbar.SelectedValue
        Dim kod_kala As String = combokala.value_combo
        Dim name_kala As String = ""
        Dim Bayegani_Saleh As String = ""
        Dim shomareh_factor As String = shomareh.Text
        ' This is a string comparison, so an empty or shorter-sorting date is replaced by
        ' shoroe_sal before str_num converts it.
        If tarikh_persianDatePicker.Text < "1300/01/01" Then
            tarikh_persianDatePicker.Text = shoroe_sal
        End If
        Dim tarikh_kharid As String = str_num(tarikh_persianDatePicker.Text)
        Dim mojodi_aval_doreh As Boolean = False
        If tip > 1 Then mojodi_aval_doreh = True

        Dim kod_shobeh As String = "999"
        ' Blank or "0" fields get defaults of ayar 750, tedad 1 and vazn 1. For tab 4, vazn is
        ' then forced to 0 and ayar is cleared.
        If (LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0") Then ayar.Text = "750"
        If (LTrim(tedad.Text) = "" Or LTrim(tedad.Text) = "0") Then tedad.Text = "1"
        If (LTrim(vazn.Text) = "" Or LTrim(vazn.Text) = "0") Then vazn.Text = "1"
        If tip >= 3 Then
            If tab_index = 4 Then
                vazn.Text = "0"
                ayar.Text = ""
            End If
        End If

        If (LTrim(Ojrat.Text) = "" Or LTrim(Ojrat.Text) = "0") Then Ojrat.Text = "0"
        If (LTrim(arzesh_ezafeh.Text) = "" Or LTrim(arzesh_ezafeh.Text) = "0") Then arzesh_ezafeh.Text = "0"
        If (LTrim(ojrat_tala.Text) = "" Or LTrim(ojrat_tala.Text) = "0") Then ojrat_tala.Text = "0"
        If (LTrim(ojrat_tala2.Text) = "" Or LTrim(ojrat_tala2.Text) = "0") Then ojrat_tala2.Text = "0"
        If (LTrim(arzesh.Text) = "" Or LTrim(arzesh.Text) = "0") Then arzesh.Text = "0"

        Dim ayar_tala As Double = num(ayar.Text)
        Dim tedad_new_record As Double = tedad.EditValue
        Dim vazn_new_record = CDbl(vazn.EditValue)

        ' Converts the weight to its 750-ayar equivalent. Example: vazn 10 at ayar 900 gives 10 ×
        ' 900 / 750 = 12. When ayar reads as 0, the raw weight is used instead.
        Dim vazn_tala As Double = (vazn.EditValue * ayar_tala) / 750
        If ayar_tala = 0 Then
            vazn_tala = vazn_new_record
        End If
        Dim ojrat_new_record = CDbl(Ojrat.EditValue)
        ' In per-unit mode the entered ojrat is multiplied by the weight and truncated. Example:
        ' 60000 × 5 = 300000.
        If Not noe_ojrat Then
            ojrat_new_record = Int(Ojrat.EditValue * vazn_new_record)
        End If
        Dim darsad_ojrat_tala As Double = ojrat_tala.EditValue / 100

        ' A shared price of "0" is replaced by 1000000. The check below then refuses tips 0 to 2
        ' only when the price is under 1000.
        If arzesh_roz_tala = "0" Then arzesh_roz_tala = "1000000"

        Dim arzesh_roz_tala_new_record As Double
        arzesh_roz_tala_new_record = CDbl(arzesh_roz_tala)

        If tip < 3 And arzesh_roz_tala_new_record < 1000 Then
            combo_noe_anbar.Focus()
            payam_msgbox("ارزش روز طلا صحیح نیست")
            Return False

        End If
        Dim kod_javaher As String = num(ang.Text)

        ' tip 1 drops ojrat, and tips 2 and 3 drop the percentage. Tab 3 counts the whole weight
        ' as vazn_tala with no price, ojrat or ayar. Tab 4 zeroes every weight, price, ojrat and
        ' ayar value.
        If tip = 1 Then ojrat_new_record = 0
        If tip = 2 Or tip = 3 Then darsad_ojrat_tala = 0
        If tip >= 3 Then
            If tab_index = 3 Then
                vazn_tala = vazn_new_record
                arzesh_roz_tala_new_record = 0
                ojrat_new_record = 0
                ayar_tala = 0


            End If
            If tab_index = 4 Then
                vazn_new_record = 0
                vazn_tala = 0
                arzesh_roz_tala_new_record = 0
                ojrat_new_record = 0
                ayar_tala = 0
            End If


        End If

        ' Value = ojrat + (vazn_tala + percentage × vazn_tala) × price, truncated and then passed
        ' to round_adad. Example: ojrat 300000, vazn_tala 12, percentage 0.07 and price 1000000
        ' give 300000 + 12.84 × 1000000 = 13140000.
        Dim arzesh_tol_tala As Double = Int(ojrat_new_record + ((vazn_tala + (darsad_ojrat_tala * vazn_tala)) * arzesh_roz_tala_new_record))
        arzesh_tol_tala = round_adad(arzesh_tol_tala)
        ' For tips 0 to 2 a zero value aborts the save without a message, and focus goes back to
        ' the warehouse combo.
        If arzesh_tol_tala = 0 And tip < 3 Then
            combo_noe_anbar.Focus()
            Return False
        End If

        ' For tip 3 the value comes from the arzesh editor as typed. The ojrat argument carries
        ' tedad_farei, which grid_SelectedItemChanged reads back from ojrat_ril.
        If tip >= 3 Then
            arzesh_tol_tala = arzesh.EditValue
            ojrat_new_record = tedad_farei.EditValue
        End If

        Dim shomare_daftar As String = "0"
        Dim shomare_nameh As Integer = 0

        Dim t_input As Boolean = True
        Dim id_kharid As Boolean = False
        ' Any exception from buoght_insert is reported with one generic message and the method
        ' returns False.
        Try
            id_kharid = buoght_insert(id, tarikh_kharid, shomareh_factor, kod_noe_kharid, kod_shobeh, Type_tasvieh, id_user, 0, "01",
                               name_kala, t_input, 0, kod_kharid, kod_kala_kart_anbar, kod_kart_kharid, "", kod_masraf, _
                               kod_anbar, kod_kala, Bayegani_Saleh, vazn_new_record, tedad_new_record, ayar_tala, _
                               vazn_tala, ojrat_new_record, darsad_ojrat_tala, arzesh_roz_tala_new_record, arzesh_tol_tala, kod_javaher, shomare_daftar, shomare_nameh,
                               mojodi_aval_doreh, "0")
        Catch ex As Exception
            payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")
            Return False
        End Try


        If id_kharid Then
            grid.ItemsSource = databasetable("select top(10) * from view_kharid() where  mojodi_aval_doreh=1 ORDER BY id DESC")
            Return True
        Else
            Return False
        End If
    End Function

#End Region


#Region "_delete"
    ''' <summary>
    ''' Checks delete permission and asks for confirmation. It then deletes the kharid row by the id
    ''' of the grid's SelectedItem, removes the focused row from the view and refocuses the editor.
    ''' Errors are shown as messages.
    ''' </summary>
    Private Sub _delete()

        If Not dasrasi_user.dasrasi_sabt_delete(Uid, tarikh_roz, id_user) Then
            payam_msgbox("امکان حذف برای شما تعریف نشده")
            Return
        End If
        If msgbox_hazf("آيا مايليد این  رکورد حذف شود", vbYesNo, "حذف رکورد") = vbYes Then
            Try
                Dim Command As String = "delete  kharid  where id = " & (CType(grid.SelectedItem, DataRowView))("id").ToString
                sqlExecute(Command)
                If grid.IsValidRowHandle(view.FocusedRowHandle) Then
                    view.DeleteRow(view.FocusedRowHandle)
                End If
                view.Focus()
                view.ScrollIntoView(view.FocusedRowHandle)
                view.ShowEditor()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Each committed cell edit is saved at once through save_chang. The old value, id, new value
    ''' and column name recorded here are also what grid_CurrentColumnChanged compares and restores.
    ''' Any failure, for example a null e.Value, is swallowed and nothing is saved.
    ''' </summary>
    Private Sub view_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles view.CellValueChanged
        Try

            Try
                _old_kod = Left(CType(e.OldValue, String), 2)
            Catch ex As Exception
                _old_kod = "00"
            End Try
            _id = (CType(e.Row, DataRowView))("id")
            new_value = DirectCast(e.Value, Object).ToString

            col_chang_name = CType(e.Column, GridColumn).FieldName
            Call save_chang()

            Return

        Catch ex As Exception
        End Try
    End Sub
    Private Sub grid_CurrentItemChanged(sender As System.Object, e As CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged

    End Sub
    ''' <summary>
    ''' Clears the visual effect of the clicked image.
    ''' </summary>
    Private Sub Image_MouseDown_1(sender As System.Object, e As MouseButtonEventArgs)
        Dim img As Image = e.Source
        img.Effect = Nothing
    End Sub

    ''' <summary>
    ''' Runs on Click and also on DragEnter. It refuses dates outside the fiscal year from
    ''' shoroe_sal to payan_sal. Otherwise it calls save_insert, ignores the result and puts focus
    ''' on the warehouse combo for the next entry.
    ''' </summary>
    Private Sub afzodan_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles afzodan.Click, _
        afzodan.DragEnter
        If Not kontrol_tarikh_salmali(tarikh_persianDatePicker.Text) Then
            msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & _
                    "  نمی باشد", "پیام سیستم")
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If

        save_insert()
        combo_noe_anbar.Focus()
    End Sub

#Region "tanzim arrow key "
    ''' <summary>
    ''' Runs the spin command chosen by GetCommand on the editor, which steps the value for the +
    ''' and - keys. Keys without a command are ignored.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey(sender As Object, e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        ' Assign the command to be executed when a key is used to spin the editor value.
        Dim cmd As RoutedCommand = GetCommand(e)
        If cmd Is Nothing Then Return
        cmd.Execute(Nothing, e.EditCore)
    End Sub

    ''' <summary>
    ''' Marks + and -, on the main keyboard or the keypad, as activating keys when pressed with no
    ''' modifier or with Ctrl. Other modifiers leave the key to normal handling.
    ''' </summary>
    Private Sub TextEditSettings_GetIsActivatingKey(sender As Object, e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        ' Define the keys/modifiers used to spin the editor value.
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = (e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control)
        End Select
    End Sub

    ''' <summary>
    ''' Same logic as TextEditSettings_ProcessActivatingKey, for a second set of editor settings.
    ''' </summary>
    Private Sub TextEditSettings_ProcessActivatingKey2(sender As Object, e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs)
        ' Assign the command to be executed when a key is used to spin the editor value.
        Dim cmd As RoutedCommand = GetCommand(e)
        If cmd Is Nothing Then Return
        cmd.Execute(Nothing, e.EditCore)
    End Sub

#End Region
    ''' <summary>
    ''' Same key rules as TextEditSettings_GetIsActivatingKey, for the second set of editor
    ''' settings.
    ''' </summary>
    Private Sub TextEditSettings_GetIsActivatingKey2(sender As Object, e As DevExpress.Xpf.Editors.Settings.GetIsActivatingKeyEventArgs)
        ' Define the keys/modifiers used to spin the editor value.
        Select Case e.Key
            Case Key.Add, Key.Subtract, Key.OemPlus, Key.OemMinus
                e.IsActivatingKey = (e.Modifiers = ModifierKeys.None OrElse e.Modifiers = ModifierKeys.Control)
        End Select
    End Sub
#Region "GetCommand"
    ''' <summary>
    ''' Plus keys map to an increase command and minus keys to a decrease command. A key without a
    ''' modifier takes the small step and Ctrl takes the large one. Example: Ctrl+OemPlus gives
    ''' IncreaseLarge. Any other key returns Nothing.
    ''' </summary>
    Private Function GetCommand(ByVal e As DevExpress.Xpf.Editors.Settings.ProcessActivatingKeyEventArgs) As RoutedCommand
        ' Determine which key is used to spin the editor value.
        Dim spinTypeUp = False, spinTypeDown = False
        Select Case e.Key
            Case Key.Add, Key.OemPlus
                spinTypeUp = True
            Case Key.Subtract, Key.OemMinus
                spinTypeDown = True
        End Select
        If spinTypeUp Then
            ' And which type of spinning (Up/Down) is used.
            Return If(e.Modifiers = ModifierKeys.None, Slider.IncreaseSmall, Slider.IncreaseLarge)
        ElseIf spinTypeDown Then
            Return If(e.Modifiers = ModifierKeys.None, Slider.DecreaseSmall, Slider.DecreaseLarge)
        End If
        Return Nothing
    End Function
#End Region
    ''' <summary>
    ''' Flags values that are 0 or less, or above 999000000000, after converting with the cell's
    ''' culture. Example: 0 and 1000000000000 are both rejected.
    ''' </summary>
    Private Sub col_error_value(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim _value As Double = Convert.ToDouble(DirectCast(e.Value, Object), e.Culture)
        If _value <= 0 OrElse _value > 999000000000 Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد",
                        DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

    ''' <summary>
    ''' Values above 10 are flagged. Exactly 10 passes.
    ''' </summary>
    Private Sub col_error_darsad_sood(sender As Object, e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)

        Dim _value As Double = Convert.ToDouble(DirectCast(e.Value, Object), e.Culture)
        If _value > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ",
                       DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub

#Region " nove ojrat kli ya gerami "

    ''' <summary>
    ''' Switches between per-unit and total ojrat, changes the frame header and redisplays ojrat for
    ''' the current row with the same rule as grid_SelectedItemChanged. Without a current row the
    ''' exception is swallowed and only the mode and header change.
    ''' </summary>
    Private Sub GroupFrame_ojrat_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles GroupFrame_ojrat.MouseDown
        noe_ojrat = Not noe_ojrat

        If noe_ojrat = False Then
            GroupFrame_ojrat.Header = "اجرت گرمی به ریال"
        Else
            GroupFrame_ojrat.Header = "اجرت کل و ارزش سنگ ها"
        End If
        Try
            If Not noe_ojrat And (CType(grid.CurrentItem, DataRowView))("arzesh_roz_tala") > 0 Then
                ojrat.EditValue = (CType(grid.CurrentItem, DataRowView))("ojrat_ril") / (CType(grid.CurrentItem, DataRowView))("vazn")
            Else
                ojrat.EditValue = (CType(grid.CurrentItem, DataRowView))("ojrat_ril")
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Flags as opening balance the kharid rows with kod_noe_kharid 0 to 3, the entered date and
    ''' the entered invoice number, then shows that invoice through kharid_faktor. Non-numeric
    ''' shomareh text makes Convert.ToInt32 throw before the UPDATE is sent.
    ''' </summary>
    Private Sub check_aval_doreh_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        Dim strsql As String = "update  kharid  " & _
                                "set mojodi_aval_doreh ='true' " & _
                                "where kod_noe_kharid in(0,1,2,3) and tarikh =" & _
                                "'" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "'" & _
                                " and  shomareh_factor  = " & Convert.ToInt32(shomareh.Text)
        sqlExecute(strsql)

        grid.ItemsSource = databasetable(" select * from  dbo.kharid_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.Text, "'", "''") & "', 1)")
    End Sub

    ''' <summary>
    ''' Runs before the tab changes. It records the new index, and the first time after a combokala
    ''' refill it switches the item list to all kala and shows the current row's name. It then makes
    ''' every field group visible again and moves the shared group_vorod panel into the target tab,
    ''' hiding the groups that tab does not use.
    ''' </summary>
    Private Sub tab_control_SelectionChanging(sender As Object, e As DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs) Handles tab_control.SelectionChanging
        tab_index = e.NewSelectedIndex
        If update_combocala = False Then
            Try
                combokala.sql_data_String = "select name,full_kod as id from kala "
                combokala.Text = CType(grid.CurrentItem, DataRowView)("name")
                update_combocala = True
            Catch ex As Exception
            End Try
        End If
        ' With noe_hesabdari 1 the tab-4 layout is used whichever tab was chosen.
        If noe_hesabdari = 1 Then tab_index = 4 'khat zir bara'y ine k tadad /ril ezafe shudeh va bayad moghtazayi we
        group_tedad.Visibility = Windows.Visibility.Visible
        group_ang.Visibility = Windows.Visibility.Visible
        group_vazn.Visibility = Windows.Visibility.Visible
        group_ayar.Visibility = Windows.Visibility.Visible
        group_fi.Visibility = Windows.Visibility.Visible
        GroupFrame_ojrat.Visibility = Windows.Visibility.Visible
        group_ojrat_tala.Visibility = Windows.Visibility.Visible
        group_ojrat_tala2.Visibility = Windows.Visibility.Visible
        group_arzesh_ezafeh.Visibility = Windows.Visibility.Visible
        group_arzesh.Visibility = Windows.Visibility.Visible
        group_darsad_sood.Visibility = Windows.Visibility.Visible
        ' group_vorod can have only one parent, so every host tab's Content is cleared before it
        ' is placed into one of them.
        tabControl1.Content = Nothing
        tabControl2.Content = Nothing

        tabControl4.Content = Nothing
        tabControl5.Content = Nothing
        ' Tab 0 hides the fi, value, profit-percent, extra-value and second-ojrat groups.
        If tab_index = 0 Then
            tabControl1.Content = group_vorod
            group_fi.Visibility = Windows.Visibility.Collapsed
            group_arzesh.Visibility = Windows.Visibility.Collapsed
            group_darsad_sood.Visibility = Windows.Visibility.Collapsed
            group_arzesh_ezafeh.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala2.Visibility = Windows.Visibility.Collapsed

        End If

        ' Tab 1 keeps only the count, stone, weight and ayar groups.
        If tab_index = 1 Then
            tabControl2.Content = group_vorod
            group_arzesh.Visibility = Windows.Visibility.Collapsed
            GroupFrame_ojrat.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala2.Visibility = Windows.Visibility.Collapsed
            group_fi.Visibility = Windows.Visibility.Collapsed
            group_darsad_sood.Visibility = Windows.Visibility.Collapsed
            group_arzesh_ezafeh.Visibility = Windows.Visibility.Collapsed
        End If

        ' Tab 3 hides the ojrat, ayar, stone, extra-value and profit groups and keeps weight, fi
        ' and value.
        If tab_index = 3 Then
            tabControl4.Content = group_vorod 'esteke par
            GroupFrame_ojrat.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala2.Visibility = Windows.Visibility.Collapsed
            group_ayar.Visibility = Windows.Visibility.Collapsed
            group_ang.Visibility = Windows.Visibility.Collapsed
            group_arzesh_ezafeh.Visibility = Windows.Visibility.Collapsed

            group_darsad_sood.Visibility = Windows.Visibility.Collapsed
        End If


        ' Tab 4 also hides weight, leaving count, fi and value, which tedad_EditValueChanging and
        ' fi_EditValueChanging connect to each other.
        If tab_index = 4 Then
            tabControl5.Content = group_vorod 'kala 

            GroupFrame_ojrat.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala.Visibility = Windows.Visibility.Collapsed
            group_ojrat_tala2.Visibility = Windows.Visibility.Collapsed
            group_ayar.Visibility = Windows.Visibility.Collapsed
            group_ang.Visibility = Windows.Visibility.Collapsed
            group_arzesh_ezafeh.Visibility = Windows.Visibility.Collapsed
            group_darsad_sood.Visibility = Windows.Visibility.Collapsed
            group_vazn.Visibility = Windows.Visibility.Collapsed

        End If

    End Sub

#Region "chek data mortabet ba hum"
    ''' <summary>
    ''' Only on tab 2, it recalculates arzesh live as the total ojrat plus the shared price times
    ''' the 750-equivalent weight. Example: vazn 10 at ayar 750, per-unit ojrat 50000 and price
    ''' 1000000 give 500000 + 10000000 = 10500000. The percentage term from save_insert is not
    ''' included.
    ''' </summary>
    Private Sub ojrat_EditValueChanging(sender As System.Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles ojrat.EditValueChanging
        Try
            If tab_index <> 2 Then Exit Sub
            If (LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0") Then ayar.Text = "750"
            Dim vazn_tala As Double = (vazn.EditValue / 750) * ayar.EditValue

            Dim ojrat_tala As Double

            ojrat_tala = Convert.ToDouble(e.NewValue)
            If Not noe_ojrat Then
                ojrat_tala = Int(Convert.ToDouble(e.NewValue) * vazn.EditValue)

            End If

            not_chage = False
            arzesh.EditValue = ojrat_tala + (arzesh_roz_tala * vazn_tala)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Derives fi back from arzesh: divided by vazn on tab 3 and by tedad on tab 4. Example:
    ''' 1200000 / 4 = 300000. Nothing happens when the current row has kod_noe_kharid 9, when
    ''' not_chage is set, or when there is no current row, because that exception is swallowed.
    ''' </summary>
    Private Sub arzesh_EditValueChanged(sender As System.Object, e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles arzesh.EditValueChanged
        Try


            If (CType(grid.CurrentItem, DataRowView))("kod_noe_kharid") = 9 Then Exit Sub
            If not_chage Then Exit Sub
            Dim tedad_new_record
            Dim vazn_new_record

            tedad_new_record = (CType(grid.CurrentItem, DataRowView))("kod_noe_kharid")
            vazn_new_record = (CType(grid.CurrentItem, DataRowView))("vazn")
            If tab_index = 3 Then
                Dim vazn_new_record_2 As Double = vazn.EditValue
                fi.EditValue = arzesh.EditValue / vazn_new_record_2
            End If
            If tab_index = 4 Then
                Dim tedad_new_record_2 As Double = tedad.EditValue
                fi.EditValue = arzesh.EditValue / tedad_new_record_2
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The forward direction of arzesh_EditValueChanged: arzesh = new fi × vazn on tab 3, or ×
    ''' tedad on tab 4. Writing arzesh raises arzesh_EditValueChanged, which derives fi from it
    ''' again.
    ''' </summary>
    Private Sub fi_EditValueChanging(sender As System.Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles fi.EditValueChanging
        Try

            Dim tedad_new_record As Double

            If tab_index = 3 Then
                Dim vazn_new_record As Double = vazn.EditValue
                Dim fi_1 As Double = Convert.ToDouble(e.NewValue)
                not_chage = False
                arzesh.EditValue = fi_1 * vazn_new_record
            End If
            If tab_index = 4 Then
                tedad_new_record = tedad.EditValue
                Dim fi_1 As Double = Convert.ToDouble(e.NewValue)
                not_chage = False
                arzesh.EditValue = fi_1 * tedad_new_record

            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' On tab 4 a new count recomputes arzesh as fi times that count. Example: fi 300000 and count
    ''' 3 give 900000.
    ''' </summary>
    Private Sub tedad_EditValueChanging(sender As System.Object, e As DevExpress.Xpf.Editors.EditValueChangingEventArgs)

        Try
            If tab_index = 4 Then
                Dim tedad_new_record As Double = Convert.ToDouble(e.NewValue)

                not_chage = False
                arzesh.Text = (fi.EditValue * tedad_new_record).ToString
            End If

        Catch ex As Exception
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' A double-click on the column whose header matches the name column opens form_kart_anbar in
    ''' place of this page, if the user may load it. Its exit image brings the page back through
    ''' namayesh_menu_asli. The kart_anbar variables it may read were filled from the selected row
    ''' by grid_SelectedItemChanged.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If Not CType(CType(sender, GridControl).CurrentColumn, GridColumn).Header.ToString = "نام کالا" Then Exit Sub
            If _lookup_kala_PreviewMouseDown Then
                _lookup_kala_PreviewMouseDown = False


                Exit Sub

            End If

            my_Content = Content
            Dim aField As New form_kart_anbar

            If Not dasrasi_user.dasrasi_user_form_loaded(aField.Uid) Then
                Exit Sub
            End If

            AddHandler aField.image_exit.MouseDown, AddressOf namayesh_menu_asli
            Content = aField

        Catch ex As Exception
        End Try

    End Sub
    Private Sub namayesh_menu_asli()

        Content = Nothing

        Content = my_Content

    End Sub


    ''' <summary>
    ''' The Delete key deletes only while the del_record button is enabled, so it follows the same
    ''' availability as the button.
    ''' </summary>
    Private Sub group_grid_PreviewKeyDown(sender As System.Object, e As System.Windows.Input.KeyEventArgs) Handles Group_grid.PreviewKeyDown
        If e.Key = Key.Delete And del_record.IsEnabled = True Then
            _delete()
        End If

    End Sub


    Private Sub exit_form(sender As System.Object, e As System.Windows.RoutedEventArgs)
        Content = _Content
    End Sub

#Region "combokala"

    ''' <summary>
    ''' When the typed name matches no item, kala_new is opened with that text. combokala then takes
    ''' public_name_kala as its text.
    ''' </summary>
    Private Sub combokala_ProcessNewValue() Handles combokala.ProcessNewValue

        Dim KalaR As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
        combokala.Text = public_name_kala

    End Sub

    ''' <summary>
    ''' Either Alt key opens the same new-kala dialog as ProcessNewValue, with the text typed so
    ''' far.
    ''' </summary>
    Private Sub combokala_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles combokala.PreviewKeyDown

        If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then
            Dim KalaR As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
            combokala.Text = public_name_kala
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Shows every opening-balance row, with name sorting removed and id sorted descending so the
    ''' newest rows come first.
    ''' </summary>
    Private Sub all_record_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles all_record.Click
        grid.ItemsSource = databasetable("select  * from view_kharid() where  mojodi_aval_doreh=1")
        fild_name.SortOrder = DevExpress.Data.ColumnSortOrder.None
        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.Descending
    End Sub

    ''' <summary>
    ''' Only constructs print_barcode_data with these arguments. The instance is not kept.
    ''' </summary>
    Private Sub button_chap_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles button_chap.Click
        Dim aField As New print_barcode_data("", 0, 2)


    End Sub

    ''' <summary>
    ''' F12 asks for a total sale amount, offering the current pish_farz_1_frosh as the default.
    ''' This is a string comparison, so empty text or text starting with "-" is ignored.
    ''' </summary>
    Private Sub aval_doreh_kala_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles MyBase.PreviewKeyDown

        If e.Key = Key.F12 Then

            Dim ril_kol = inputbox_payam("مبلغ پیش فرض فروش را به صورت کل وارد کنید", "تبدیل مبلغ کل به مبلغ جزء", CType(grid.CurrentItem, DataRowView)("pish_farz_1_frosh").ToString)
            If ril_kol > "0" Then
                tabdil_kol_be_vahed(ril_kol)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Turns a total price into a per-unit price by dividing by the row's standard_vazn and
    ''' truncating. Example: 10000000 / 3 gives 3333333. The result goes into the pish_farz_1_frosh
    ''' cell and focus moves to the next row. col_chang_name is set first, so a following save_chang
    ''' writes that column.
    ''' </summary>
    Private Sub tabdil_kol_be_vahed(ril_kol As String)

        Try
            Dim standard_vazn = CType(grid.CurrentItem, DataRowView)("standard_vazn")


            ' A zero standard_vazn, numeric or stored as "0" or "0.000", ends the method before
            ' the division.
            If Convert.ToDouble(standard_vazn) = 0 Then Exit Sub

            If standard_vazn = "0" Or standard_vazn = "0.000" Then Exit Sub

            col_chang_name = "pish_farz_1_frosh"
            Dim pish_farz_1_ril As Double = Int(ril_kol / standard_vazn).ToString

            _barcod_kala = CType(grid.CurrentItem, DataRowView)("barcode_kala")
            _kod_kala = CType(grid.CurrentItem, DataRowView)("kod_kala").ToString

            grid.SetCellValue(view.FocusedRowHandle, col_chang_name, pish_farz_1_ril)
            view.MoveFocusedRow(view.FocusedRowHandle + 1)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Clicking the count group toggles tedad between three decimals (n3) and whole numbers (n0).
    ''' The value is reset to 0 and the column mask follows.
    ''' </summary>
    Private Sub group_tedad_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles group_tedad.MouseDown
        If tedad.mask = "n3" Then
            tedad.mask = "n0"
        Else
            tedad.mask = "n3"
        End If
        tedad_format.Mask = tedad.mask
        tedad.text = 0
    End Sub

    ''' <summary>
    ''' Typing a decimal point switches tedad to three decimals and appends ".0", so fractional
    ''' counts can be typed even from whole-number mode.
    ''' </summary>
    Private Sub tedad_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles tedad.KeyDown
        If e.Key = Key.OemPeriod Or e.Key = Key.Decimal Then
            tedad.mask = "n3"
            tedad_format.Mask = tedad.mask
            tedad.text = tedad.text & ".0"

        End If
    End Sub

    ''' <summary>
    ''' Shows opening-balance rows whose kod_kala occurs more than once among this sal_mali's
    ''' opening rows. SUM(1) counts the rows. Sorting by name places the duplicates next to each
    ''' other.
    ''' </summary>
    Private Sub record_tekrari_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles record_tekrari.Click
        grid.ItemsSource = databasetable("select  * from view_kharid() where  mojodi_aval_doreh=1  and kod_kala  in " & _
                                         "(SELECT   kod_kala FROM dbo.kharid WHERE   (mojodi_aval_doreh = 1) AND (bayegani = '" & sal_mali & "') GROUP BY kod_kala HAVING        (SUM(1) > 1)) ")

        fild_id.SortOrder = DevExpress.Data.ColumnSortOrder.None
        fild_name.SortOrder = DevExpress.Data.ColumnSortOrder.Descending
    End Sub

    ''' <summary>
    ''' standard_vazn cells are displayed through format_number_ril. Null cells keep their default
    ''' text.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If CType(e.Column, GridColumn).FieldName = "standard_vazn" AndAlso Not IsDBNull(e.Value) Then
            e.DisplayText = format_number_ril(CDbl(e.Value))
        End If
    End Sub

    ''' <summary>
    ''' Closing the jewel panel deletes every javaher_sang row, for any item, whose tedad and ril
    ''' are both zero or null. These include the placeholder rows the CellValueChanged handlers
    ''' insert before their first update.
    ''' </summary>
    Private Sub image_exit_javaher_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit_javaher.MouseDown
        Try
            sqlExecute("delete javaher_sang where isnull(tedad,0)=0 and isnull(ril,0)=0")
        Catch ex As Exception
        End Try


        grid_javaher.Visibility = Windows.Visibility.Collapsed
        start_javaher = False
    End Sub
    ''' <summary>
    ''' Fills the jewel panel for the current row. Rows with arzesh_roz_tala 0 or less only hide the
    ''' group. Otherwise it fills the stone (noe 1) and ojrat (noe 2) grids, each capped at six rows
    ''' and padded with id-0 placeholders, the name lists, the kala description, the totals and the
    ''' three sale-price boxes.
    ''' </summary>
    Private Sub namayesh_javaher()
        chang_tekrar = False
        Try
            _codjavaher = CType(grid.CurrentItem, DataRowView)("kod_kala")

        Catch ex As Exception
        End Try


        ' If reading kod_kala fails, _codjavaher keeps its earlier value. It is "" only before the
        ' first successful read.
        If _codjavaher = "" Then Exit Sub
        Dim ojrat_husab As Double
        Try
            If CType(grid.CurrentItem, DataRowView)("arzesh_roz_tala") > 0 Then
                group_javaher.Visibility = Windows.Visibility.Visible
            Else
                group_javaher.Visibility = Windows.Visibility.Collapsed
                lab_name_javaher.Content = "............"
                textbox_sharh_javaher.Text = ""
                Exit Sub

            End If
            TextBox_nerkh_frosh.Text = CType(grid.CurrentItem, DataRowView)("pish_farz_1_frosh")
            lab_name_javaher.Content = CType(grid.CurrentItem, DataRowView)("name")
            combo_sang.ItemsSource = databasetable("SELECT  name_sang  as نام FROM javaher_sang  where noe=1 and id_kharid='" & CType(grid.CurrentItem, DataRowView)("id") & "'" & _
                                                   "  union select name  from kala   where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )")
            combo_ojrat.ItemsSource = databasetable("select name as name_sang,name as id from kala where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,3) )   union all select '        ','       '  ")

            ' The six id-0 rows give blank lines to type into. view_sang_CellValueChanged inserts
            ' a real javaher_sang row the first time one of them is edited.
            grid_sang.ItemsSource = databasetable("select top(6) * from " & _
                                                  "(select id,id_javaher,name_sang,vazn,tedad,noe,ril from javaher_sang where  id_javaher ='" & _codjavaher & "'   and noe=1  and  id_kharid='" & CType(grid.CurrentItem, DataRowView)("id") & "'  union all " & _
                                                  "select  0,'" & _codjavaher & "','',0,0,0,0 union all " & _
                                                  " select  0,'" & _codjavaher & "','',0,0,0,0 union all " & _
                                                  "select  0,'" & _codjavaher & "','',0,0,0,0 union all " & _
                                                  "select  0,'" & _codjavaher & "','',0,0,0,0 union all " & _
                                                  "select  0,'" & _codjavaher & "','',0,0,0,0 union all " & _
                                                  "select  0,'" & _codjavaher & "','',0,0,0,0 ) a")
            grid_ojrat.ItemsSource = databasetable("select top(6) * from " & _
                                                  "(select id,id_javaher,name_sang,vazn,tedad,noe,ril from javaher_sang where  id_javaher ='" & _codjavaher & "'  and noe=2  and  id_kharid='" & CType(grid.CurrentItem, DataRowView)("id") & "'  union all " & _
                                                  "select  0,'" & _codjavaher & "','',0,0,0,0 union all " & _
                                                  " select  0,'" & _codjavaher & "','',0,0,0,0 union all " & _
                                                  "select  0,'" & _codjavaher & "','',0,0,0,0 union all " & _
                                                  "select  0,'" & _codjavaher & "','',0,0,0,0 union all " & _
                                                  "select  0,'" & _codjavaher & "','',0,0,0,0 union all " & _
                                                  "select  0,'" & _codjavaher & "','',0,0,0,0 ) a")


            textbox_sharh_javaher.Text = tak_Data("select top(1) isnull(sharh,'')  from   kala  where  full_kod= '" & _codjavaher & "'  ")

            If textbox_sharh_javaher.Text > "" Then
                edit_name_javaher = True
            Else
                edit_name_javaher = False
            End If

            start_javaher = True

            ' Total = ril of both grids. The remainder is ojrat_ril minus the total, and the
            ' per-unit figure is the total divided by vazn. Example: 200000 + 100000 = 300000
            ' against ojrat_ril 500000 leaves 200000. With vazn 5 the per-unit figure is 60000.
            ojrat_husab = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")
            jam_sang_ojrat.Content = String.Format("{0:N0}", ojrat_husab) ' ("#,##0")
            mandeh_sang_ojrat.Content = format_number_ril(CType(grid.CurrentItem, DataRowView)("ojrat_ril") - ojrat_husab)
            ght_shodeh_vahed.Content = String.Format("{0:N0}", ojrat_husab / CType(grid.CurrentItem, DataRowView)("vazn"))
            ' Mode 4 fills the three price boxes from the per-unit box without writing to kharid.
            nerkh_frosh_javaher(4)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Edits in the stone grid recompute the totals when ril changes. A placeholder row first gets
    ''' a real javaher_sang row with noe 1 and its new id. The changed column is then updated by id,
    ''' and the old value is restored if that fails. Name edits refresh the stone name list.
    ''' </summary>
    Private Sub view_sang_CellValueChanged(sender As System.Object, e As CellValueChangedEventArgs) Handles view_sang.CellValueChanged
        Dim value = DirectCast(e.Value, Object)
        If chang_tekrar Then Exit Sub
        Dim rowhandle As Integer = e.RowHandle

        If rowhandle < 0 Then Exit Sub

        Try
            If CType(e.Column, GridColumn).FieldName = "ril" Then
                Dim ojrat_husab As Double = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")
                jam_sang_ojrat.Content = String.Format("{0:N0}", ojrat_husab) ' ("#,##0")
                mandeh_sang_ojrat.Content = format_number_ril(CType(grid.CurrentItem, DataRowView)("ojrat_ril") - ojrat_husab)
                ght_shodeh_vahed.Content = String.Format("{0:N0}", ojrat_husab / CType(grid.CurrentItem, DataRowView)("vazn"))
            End If
        Catch ex As Exception

        End Try

        ' A string comparison: "0" and "" count as placeholders, while "10" or "2" do not.
        If CType(grid_sang.CurrentItem, DataRowView)("id").ToString < "1" Then
            If Not dasrasi_user.dasrasi_sabt_save(Uid, tarikh_roz) Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If


            ' SCOPE_IDENTITY returns the id of the inserted row, and it is written into the cell
            ' while chang_tekrar suppresses this handler.
            Dim id = tak_Data("INSERT INTO javaher_sang    (id_javaher,noe,vazn,tedad,ril,id_kharid)  VALUES   " & _
                       "('" & _codjavaher & "',1,0,0,0," & CType(grid.CurrentItem, DataRowView)("id") & ") ; select SCOPE_IDENTITY()").ToString
            chang_tekrar = True
            grid_sang.SetCellValue(rowhandle, "id", id)
            chang_tekrar = False
        End If

        ' The column name comes from the grid's FieldName. The value is sent as a Unicode literal
        ' with single quotes doubled.
        Dim strsvl As String = "update javaher_sang set " & CType(e.Column, GridColumn).FieldName & " = N'" & Replace(Convert.ToString(e.Value), "'", "''") & "' where id = " & _
                            CType(grid_sang.CurrentItem, DataRowView)("id").ToString

        Try
            tak_Data(strsvl)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            chang_tekrar = True
            grid_sang.SetCellValue(rowhandle, CType(e.Column, GridColumn).FieldName, e.OldValue)
            chang_tekrar = False
            Return
        End Try
        ' Editing a stone name refreshes combo_sang, so a name just entered for this purchase is
        ' offered in the list.
        If CType(e.Column, GridColumn).FieldName = "name_sang" Then

            combo_sang.ItemsSource = databasetable("SELECT  name_sang  as نام FROM javaher_sang where noe=1  and  id_kharid='" & CType(grid.CurrentItem, DataRowView)("id") & "'" & _
                                                   "  union select name  from kala   where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )")


        End If
    End Sub

    ''' <summary>
    ''' Same flow as view_sang_CellValueChanged for the ojrat grid, inserting rows with noe 2. No
    ''' name list is refreshed.
    ''' </summary>
    Private Sub view_ojrat_CellValueChanged(sender As System.Object, e As CellValueChangedEventArgs) Handles view_ojrat.CellValueChanged
        If chang_tekrar Then Exit Sub
        Dim rowhandle As Integer = e.RowHandle
        If rowhandle < 0 Then Exit Sub


        Try
            If CType(e.Column, GridColumn).FieldName = "ril" Then
                Dim ojrat_husab As Double = jam_grid_control(grid_sang, "ril") + jam_grid_control(grid_ojrat, "ril")
                jam_sang_ojrat.Content = String.Format("{0:N0}", ojrat_husab) ' ("#,##0")
                mandeh_sang_ojrat.Content = format_number_ril(CType(grid.CurrentItem, DataRowView)("ojrat_ril") - ojrat_husab)
                ght_shodeh_vahed.Content = String.Format("{0:N0}", ojrat_husab / CType(grid.CurrentItem, DataRowView)("vazn"))
            End If
        Catch ex As Exception

        End Try

        If CType(grid_ojrat.CurrentItem, DataRowView)("id").ToString < "1" Then
            If Not dasrasi_user.dasrasi_sabt_save(Uid, tarikh_roz) Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If


            Dim id = tak_Data("INSERT INTO javaher_sang    (id_javaher,noe,vazn,tedad,ril,id_kharid)  VALUES   " & _
                       "('" & _codjavaher & "',2,0,0,0," & CType(grid.CurrentItem, DataRowView)("id") & ") ; select SCOPE_IDENTITY()").ToString
            chang_tekrar = True
            grid_ojrat.SetCellValue(rowhandle, "id", id)
            chang_tekrar = False
        End If

        Dim strsvl As String = "update javaher_sang set " & CType(e.Column, GridColumn).FieldName & " = N'" & Replace(Convert.ToString(e.Value), "'", "''") & "' where id = " & _
                            CType(grid_ojrat.CurrentItem, DataRowView)("id").ToString

        Try
            tak_Data(strsvl)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            chang_tekrar = True
            grid_ojrat.SetCellValue(rowhandle, CType(e.Column, GridColumn).FieldName, e.OldValue)
            chang_tekrar = False
            Return
        End Try
    End Sub
    ''' <summary>
    ''' On leaving the box, the kala description for _codjavaher is saved, cut to its first 30
    ''' characters.
    ''' </summary>
    Private Sub textbox_sharh_javaher_LostFocus(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles textbox_sharh_javaher.LostFocus

        sqlExecute("update kala set sharh = N'" & Replace(Left(textbox_sharh_javaher.Text, 30), "'", "''") & "' where  full_kod= '" & _codjavaher & "'  ")

    End Sub
    ''' <summary>
    ''' Toggles grid_javaher between Visible and Hidden, and reloads the panel only when it becomes
    ''' visible.
    ''' </summary>
    Private Sub namayesh_javaher_form()
        If grid_javaher.Visibility = Windows.Visibility.Visible Then
            grid_javaher.Visibility = Windows.Visibility.Hidden

        Else
            grid_javaher.Visibility = Windows.Visibility.Visible
        End If

        If grid_javaher.Visibility = Windows.Visibility.Visible Then namayesh_javaher()

    End Sub
    ''' <summary>
    ''' group_kaghaz_bad is shown exactly when group_javaher is not visible.
    ''' </summary>
    Private Sub group_javaher_IsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles group_javaher.IsVisibleChanged
        If group_javaher.Visibility = Windows.Visibility.Visible Then
            group_kaghaz_bad.Visibility = Windows.Visibility.Collapsed
        Else
            group_kaghaz_bad.Visibility = Windows.Visibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' Each price box recalculates the other two from its own value when it loses focus: mode 1 per
    ''' unit, mode 2 total, mode 3 with gold.
    ''' </summary>
    Private Sub TextBox_nerkh_frosh_LostFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_nerkh_frosh.LostFocus
        nerkh_frosh_javaher(1)
    End Sub

    Private Sub TextBox_nerkh_frosh_kol_LostFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_nerkh_frosh_kol.LostFocus
        nerkh_frosh_javaher(2)
    End Sub

    Private Sub TextBox_nerkh_frosh_ba_tala_LostFocus(sender As Object, e As RoutedEventArgs) Handles TextBox_nerkh_frosh_ba_tala.LostFocus
        nerkh_frosh_javaher(3)
    End Sub
    ''' <summary>
    ''' Keeps three linked sale prices. Total = per unit × vazn, and with gold = total +
    ''' standard_vazn × shared price. Example: standard_vazn 5 at 1000000 gives 5000000; per unit
    ''' 60000 with vazn 5 gives total 300000 and 5300000 with gold. Except in mode 4, the per-unit
    ''' price is saved to kharid and to the grid cell.
    ''' </summary>
    Private Sub nerkh_frosh_javaher(noe)
        Try
            Dim arzesh_javaher = CType(grid.CurrentItem, DataRowView)("standard_vazn") * arzesh_roz_tala
            Dim vazn_javaher = CType(grid.CurrentItem, DataRowView)("vazn")
            Dim pish_farz_1_1, pish_farz_1_kol, pish_farz_1 As Double
            If noe = 1 Or noe = 4 Then
                pish_farz_1_1 = TextBox_nerkh_frosh.Text
                pish_farz_1_kol = pish_farz_1_1 * vazn_javaher
                pish_farz_1 = pish_farz_1_kol + arzesh_javaher
            End If


            If noe = 2 Then
                pish_farz_1_kol = TextBox_nerkh_frosh_kol.Text
                pish_farz_1_1 = pish_farz_1_kol / vazn_javaher
                pish_farz_1 = pish_farz_1_kol + arzesh_javaher
            End If
            If noe = 3 Then
                pish_farz_1 = TextBox_nerkh_frosh_ba_tala.Text
                pish_farz_1_kol = pish_farz_1 - arzesh_javaher
                pish_farz_1_1 = pish_farz_1_kol / vazn_javaher
            End If
            TextBox_nerkh_frosh.Text = pish_farz_1_1
            TextBox_nerkh_frosh_kol.Text = pish_farz_1_kol
            TextBox_nerkh_frosh_ba_tala.Text = pish_farz_1
            If noe = 4 Then Exit Sub

            Dim strsql As String = "update kharid set pish_farz_1_frosh='" & TextBox_nerkh_frosh.Text & "' where id = " & (CType(grid.CurrentItem, DataRowView))("id")

            Try
                sqlExecute(strsql)

                other_chang = True
                grid.SetCellValue(view.FocusedRowHandle, "pish_farz_1_frosh", TextBox_nerkh_frosh.Text)
                grid.RefreshRow(view.FocusedRowHandle)

            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates a kala from the template chosen in combokala plus the typed suffix. The first three
    ''' code characters give groh_kala_id and the next three give dasteh_kala_id. kala_id is the
    ''' highest kala_id below 999999000 in that pair plus one, or 1 if there is none, and the unit
    ''' is copied from the template.
    ''' </summary>
    Private Sub TextBox_new_kala_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles TextBox_new_kala.LostKeyboardFocus
        If TextBox_new_kala.Text > "" Then
            Dim kod_groh_new_kala = combokala.value_combo
            Dim name_kala = label_new_kala.Content & " " & TextBox_new_kala.Text
            Dim vahed_meghdari As String = tak_Data("select vahed_meghdari from kala where full_kod='" & kod_groh_new_kala & "'")
            ' Permission is checked against the kala definition form name rather than this page's
            ' Uid.
            If Not dasrasi_user.dasrasi_sabt_save("تعریف کالا", tarikh_roz) Then
                payam_msgbox("این امکان برای شما تعریف نشده")
                Exit Sub
            End If
            Dim str_sql = "insert into kala (kala_active, groh_kala_id,dasteh_kala_id,kala_id,vahed_meghdari," & _
            "name)  VALUES ('1','" & Left(kod_groh_new_kala, 3) & "','" & Right(Left(kod_groh_new_kala, 6), 3) & "'," & _
            "(select isnull((select max(convert(int,kala_id))+1 from kala where kala_id<999999000  and  groh_kala_id ='" & Left(kod_groh_new_kala, 3) & "' and " & _
            " dasteh_kala_id ='" & Right(Left(kod_groh_new_kala, 6), 3) & "' ),1))" & _
                   " ,'" & vahed_meghdari & "',N'" & Replace(name_kala, "'", "''") & "')"
            Try
                tak_Data(str_sql)
                ' Builds full_kod for rows that lack one as 3 + 3 + 10 zero-padded digits.
                ' Example: 12, 34 and 57 give 0120340000000057.
                tak_Data("update kala  set full_kod= (CONVERT([nvarchar](16),(format(CONVERT([int],[groh_kala_id]),'000')+format(CONVERT([int],[dasteh_kala_id]),'000'))+format(CONVERT([int],[kala_id]),'0000000000'))) where  isnull(full_kod,'')=''")
            Catch ex As Exception
                payam_msgbox(ex.Message)
                Exit Sub
            End Try
            ' On success the panel closes and combokala is pointed at the new name with name_combo
            ' "sql".
            StackPanel_new_kala.Visibility = Windows.Visibility.Collapsed
            TextBox_new_kala.Text = ""
            combokala.Focus()
            combokala.name_combo = "sql"
            combokala.Text = name_kala
        End If

    End Sub

    ''' <summary>
    ''' Escape and Enter both close the new-kala panel.
    ''' </summary>
    Private Sub TextBox_new_kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles TextBox_new_kala.PreviewKeyDown
        If e.Key = Key.Escape Or e.Key = Key.Enter Then
            StackPanel_new_kala.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    ''' <summary>
    ''' Passes the chosen kala code to both count editors. When the name carries the marker
    ''' combokala_GotFocus appends to kala whose kala_active is '0' or null, the new-kala panel
    ''' opens with the name minus the marker as its label.
    ''' </summary>
    Private Sub tedad_GotFocus(sender As Object, e As RoutedEventArgs) Handles tedad.GotFocus
        If combokala.Text = "" Then Exit Sub
        tedad.kod_kala = combokala.value_combo
        tedad_farei.kod_kala = tedad.kod_kala
        Dim tabtil_arabi_farsi As String = tabtid_arabi_to_farsi("  [مدل جدید]")
        If InStr(combokala.Text, tabtil_arabi_farsi) > 0 Then
            StackPanel_new_kala.Visibility = Windows.Visibility.Visible
            label_new_kala.Content = Replace(combokala.Text, tabtil_arabi_farsi, "")
            TextBox_new_kala.Focus()
        End If


    End Sub

    Private Sub bot_javaher_Click(sender As Object, e As EventArgs) Handles bot_javaher.Click
        namayesh_javaher_form()
    End Sub

    ''' <summary>
    ''' Clears both counts, then reloads the item list when the tab changed or update_combocala is
    ''' set. Tabs 0 and 2 list gold groups (noe_tala 0 or 1), and their union lists inactive kala
    ''' twice, once with the marker. Tab 3 uses noe_tala 0 or 2, tab 4 uses 0 or 3, and tab 1 keeps
    ''' the previous query.
    ''' </summary>
    Private Sub combokala_GotFocus(sender As Object, e As RoutedEventArgs) Handles combokala.GotFocus
        tedad.EditValue = 0
        tedad_farei.EditValue = 0
        If old_tab_index = tab_index Then
            If Not update_combocala Then Exit Sub

        End If

        Try
            If tab_index = 0 Or tab_index = 2 Then
                combokala.sql_data_String = "SELECT  [name]+N'  [مدل جدید]' as name,full_kod as id FROM  kala   where isnull(kala_active,'0')='0'  " & _
                                            " and  groh_kala_id in  (select  id from tafzil where isnull(noe_tala,0)  in (0,1) )  union " & _
                                            " SELECT [name],full_kod as id FROM  kala where   groh_kala_id in (select  id from tafzil where isnull(noe_tala,0)  in (0,1) )"

                combokala.SelectedIndex = -1
            End If
            If tab_index = 3 Then 'esteke

                combokala.sql_data_String = "select name,full_kod as id from kala where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,2) )"
                combokala.SelectedIndex = -1
            End If
            If tab_index = 4 Then 'kolli az kala

                combokala.sql_data_String = "select name,full_kod as id from kala where groh_kala_id in (select  id from tafzil where  isnull(noe_tala,0)  in (0,3))"
                combokala.SelectedIndex = -1
            End If
            ' Clearing the flag lets tab_control_SelectionChanging widen the list again on the
            ' next tab change.
            update_combocala = False

        Catch ex As Exception
        End Try
        old_tab_index = tab_index
    End Sub
End Class
