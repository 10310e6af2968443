Imports System.Runtime.InteropServices
Imports System.Windows.Input
Imports System.Windows.Threading


Imports System.Data.SqlClient
Imports System.Windows.Media.Animation
Imports System.Data
Imports Microsoft.Win32
Imports System.Windows.Controls
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Editors.Settings
Imports DevExpress.Xpf.Editors



Partial Public Class masraf_tolid
    ''' <summary>
    ''' Stays True until the first Loaded pass finishes its one-time setup. While it is True,
    ''' tedad_EditValueChanging ignores quantity changes, so filling the controls during startup
    ''' does not recompute arzesh.
    ''' </summary>
    Private start As Boolean = True

    ''' <summary>
    ''' Backing field for noe_form. page_Loaded reads it to choose titles, lookup captions and combo
    ''' SQL: value 2, value 3, or any other value.
    ''' </summary>
    Private _noe_form As Integer
    ''' <summary>
    ''' Virtual-key code passed to keybd_event. A press (flag 0) followed by a release (flag 2)
    ''' makes Enter behave like Tab in the key handlers.
    ''' </summary>
    Const VK_TAB As Byte = 9

    ''' <summary>
    ''' Set to False by save_insert. While it is False, Enter in the grid, the grid area and
    ''' shomareh moves focus onward.
    ''' </summary>
    Private new_record As Boolean
    ''' <summary>
    ''' Neither the declaration nor the constructor assigns it, so it keeps the Integer default 0.
    ''' save_insert passes it to mavad_masrafi_insert as the string "0".
    ''' </summary>
    Private ReadOnly noe_tasvieh As Integer
    ''' <summary>
    ''' ReadOnly with the value 4. save_insert maps 4 to start_tolid 7 and model_form "7". The value
    ''' handlers compare it with 2, 3 and 4 to pick their formula.
    ''' </summary>
    Private ReadOnly tab_index As Integer = 4
    ''' <summary>
    ''' Toggled by clicking GroupFrame_ojrat. When False, ojrat shows ojrat_ril divided by vazn for
    ''' rows with a positive arzesh_roz_tala. When True, it shows ojrat_ril unchanged.
    ''' </summary>
    Private noe_ojrat As Boolean = False
    ''' <summary>
    ''' arzesh_EditValueChanged stops early while this is True. The handlers that write arzesh set
    ''' it to False first, so the reverse calculation runs.
    ''' </summary>
    Private not_chage As Boolean = False
    ''' <summary>
    ''' When True, the next grid double-click only clears this flag and does not open the stock-card
    ''' view.
    ''' </summary>
    Private _lookup_kala_PreviewMouseDown As Boolean
    Public tarikh As String
    ''' <summary>
    ''' Date text joined to voucher-number text for the voucher namayesh_factor last loaded, e.g.
    ''' "1402/05/10" &amp; "15". Setting it to "" forces the next namayesh_factor call to reload
    ''' even the same voucher.
    ''' </summary>
    Private tarikh_shomareh_old As String
    Private ReadOnly mScanKeyConverter As Object = New KeyConverter

    ''' <summary>
    ''' Creates WaitWind before InitializeComponent, then hides grid columns by noe_hesabdari. When
    ''' it is 1, the ayar, weight, ojrat, standard_vazn, noe_frosh and sum columns go. Otherwise
    ''' tedad_barkod_khan is collapsed and fild_fi is hidden.
    ''' </summary>
    Public Sub New()
        Dim wait_form As New WaitWind
        InitializeComponent()
        ' This Uid is the key passed to dasrasi_sabt_save, dasrasi_sabt_delete, dasrasi_sabt_eslah
        ' and printgrid, so access checks and printouts are tied to it.
        Me.Uid = "تولید"
        If noe_hesabdari = 1 Then
            fild_ayar_tala.Visible = False
            fild_noe_frosh.Visible = False
            fild_ojrat_darsad_tala.Visible = False
            fild_ojrat_ril.Visible = False
            fild_standard_vazn.Visible = False
            fild_sum_seton.Visible = False
            fild_vazn.Visible = False
        Else
            tedad_barkod_khan.Visibility = Windows.Visibility.Collapsed
            fild_fi.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' page_Loaded reads this, so a caller must set it before the control's Loaded event fires for
    ''' the titles and SQL to match.
    ''' </summary>
    Public Property noe_form() As Integer
        Get
            Return Me._noe_form
        End Get
        Set(ByVal value As Integer)
            Me._noe_form = value
        End Set
    End Property

    ''' <summary>
    ''' Each Loaded pass resets the captions, handler hookups and combo_tafzil1 query. The block
    ''' guarded by start runs only on the first pass and ends by opening either a requested voucher
    ''' or a fresh one.
    ''' </summary>
    Private Sub page_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        If noe_form = 2 Then
            lab_marbot.Visibility = Windows.Visibility.Collapsed
            combo_tafzil1.Visibility = Windows.Visibility.Collapsed
            titl_bala_frosh.Text = "حواله انبار مصرفی "
            group_lookup_kala.Content = " نام مواد و لوازم مصرف شده       *"

        End If
        If noe_form = 3 Then
            titl_bala_frosh.Text = "حواله انبار مصرفی در پروژه ها  "
            group_lookup_kala.Content = " نام مواد و لوازم مصرف شده در پروژه       *"

        End If

        ' Removing before adding keeps one subscription per event when Loaded fires again, e.g.
        ' after a child view restores this content. Without it, Enter would be handled twice.
        RemoveHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        AddHandler tarikh_persianDatePicker.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        tarikh_persianDatePicker.mah_roz = True
        tedad.mask = "n0"
        ' Same remove-then-add pattern, so one quantity edit triggers one arzesh recalculation.
        RemoveHandler tedad.text_asli.EditValueChanging, AddressOf tedad_EditValueChanging
        AddHandler tedad.text_asli.EditValueChanging, AddressOf tedad_EditValueChanging

        ' The grid starts read-only. Edits reach the database only through the pending-edit path
        ' in view_CellValueChanged and save_chang.
        view.AllowEditing = False
        If noe_form = 3 Then
            ' With noe_form 3 the combo lists only tafzil rows of tepe 4. The bargasht_frosh
            ' button is shown only in this mode.
            combo_tafzil1.sql_data_String = "select name ,id from tafzil where tepe in (4)"
            bargasht_frosh.Visibility = Windows.Visibility.Visible
        Else
            ' Builds a name/id list from four unioned sources. First a blank row with id 0, then a
            ' general row with id 3. Next, one row per product code used in tabdili_tolid for the
            ' current sal_mali, keyed by kala.id + 777777, so kala id 5 becomes 777782. Last come
            ' tafzil rows of tepe 12, 4, 6 and 11 except id 999. grid_SelectedItemChanged repeats
            ' this query to turn a stored code back into its name.
            combo_tafzil1.sql_data_String = "select name ,kod_tabdili as id from (" & _
                      "select  0 as noe ,convert(nvarchar(16),0) as kod_tabdili,'' as name " & _
                         " union all " & _
                      "select  1 as noe ,3,N'تولید - عمومی' as name " & _
                         " union all " & _
                         "SELECT  derivedtbl_1.noe, kala.id+777777, CASE WHEN noe = 3 THEN N'تولید - گروه - ' + dbo.kala.name " & _
                         " ELSE N'تولید - مستقیم - '+ dbo.kala.name END AS name   " & _
                        "FROM (SELECT 2 AS noe, kod_tabdili  " & _
                        "FROM dbo.tabdili_tolid where bayegani ='" & sal_mali & "' GROUP BY kod_tabdili ) AS derivedtbl_1  " & _
                        "LEFT OUTER JOIN  " & _
                        "dbo.kala ON derivedtbl_1.kod_tabdili = dbo.kala.full_kod " & _
                    " union all " & _
                      "select  tepe as noe  ,convert(nvarchar(16),id),case when tepe =4 then name when tepe=6 then N'تولید - گروه - '+name  when tepe=11 then N'مرکز - '+name " & _
                       "  else N'سایر تفصیل - '+name end as name  from tafzil where tepe in (12,4,6,11) and id<>999) a "
        End If
        ' Index 0 is the blank union row, whose value is 0.
        combo_tafzil1.SelectedIndex = 0

        If start = True Then

            ' The inner checkbox and label of sabt are wired here. Click and the label's MouseDown
            ' both run sabt_Click, which does the posting. Checked and Unchecked only lock or
            ' unlock the input areas through sabt_Checked.
            RemoveHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
            RemoveHandler sabt.checbax1.Checked, AddressOf sabt_Checked
            RemoveHandler sabt.checbax1.Click, AddressOf sabt_Click
            RemoveHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
            AddHandler sabt.checbax1.Unchecked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Checked, AddressOf sabt_Checked
            AddHandler sabt.checbax1.Click, AddressOf sabt_Click
            AddHandler sabt.label_sabt.MouseDown, AddressOf sabt_Click
            combo_ashkhas.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas").DefaultView

            ' noe_form 2 gets noe_tafzil 61 and a list of tafzil tepe 4 and 5. Every other form
            ' gets 63 and tepe 5 only.
            If noe_form = 2 Then
                combohazineh.noe_tafzil = 61
            Else
                combohazineh.noe_tafzil = 63
            End If
            If noe_form = 2 Then
                combohazineh.sql_data_String = "SELECT [name],[id]  FROM tafzil  where tepe in (4,5)"
            Else
                combohazineh.sql_data_String = "SELECT [name],[id]  FROM tafzil  where tepe=5"
            End If
            combohazineh.SelectedIndex = 0

            combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
            ' A non-empty shomareh_factor_frosh, compared as a string, means another view asked
            ' for a specific voucher. It is opened with the stored number and date. Otherwise a
            ' new voucher number is prepared.
            If shomareh_factor_frosh > "" Then
                faktor_moshakhas()
                start = False
                Try

                Catch ex As Exception

                End Try
            Else
                factorjadid()
                start = False
            End If

        End If

    End Sub


    ''' <summary>
    ''' Enter becomes a synthesized Tab only when not on a new record and chekbox_tak_vahed is
    ''' unchecked. In single-item mode Enter keeps its normal grid meaning.
    ''' </summary>
    Private Sub view_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles view.PreviewKeyDown
        If e.Key = Input.Key.Return And new_record = False And chekbox_tak_vahed.IsChecked = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If


    End Sub
    ''' <summary>
    ''' Passes 0 so _delete asks for confirmation before removing the focused row.
    ''' </summary>
    Private Sub del_record_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles del_record.MouseDown
        _delete(0)
    End Sub

    ''' <summary>
    ''' The IsInitialized guard skips events raised while InitializeComponent sets the initial
    ''' state, before afzodan exists. The afzodan caption follows the box state.
    ''' </summary>
    Private Sub checbox_eslah_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Checked, checbox_eslah.Unchecked
        If Not Me.IsInitialized Then
            Exit Sub
        End If
        If checbox_eslah.IsChecked = True Then
            afzodan.Content = "اصلاح اطلاعات"
        Else
            afzodan.Content = "ذخیره اطلاعات"
        End If
    End Sub
    Private _eslah As Boolean
    ''' <summary>
    ''' Records the new state before the permission check for today's date. If the user may not edit
    ''' on that date, the box is unchecked again, so save_insert will not treat the next save as a
    ''' replacement.
    ''' </summary>
    Private Sub checbox_eslah_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles checbox_eslah.Click
        _eslah = checbox_eslah.IsChecked
        If Not dasrasi_sabt_eslah("تولید", tarikh_roz, id_user.ToString) Then
            msgbox1("امکان اصلاح در این تاریخ برای شما تعریف نشده", , 1)
            checbox_eslah.IsChecked = False
            Exit Sub
        Else

        End If
    End Sub
    Private _Changing As Boolean
    ''' <summary>
    ''' Only records a pending edit: row, column, old and new text, and row id. Nothing is written
    ''' here. grid_CurrentItemChanged and grid_CurrentColumnChanged later call save_chang or roll
    ''' back. Setting other_chang True makes this handler ignore exactly one change.
    ''' </summary>
    Private Sub view_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        Try


            If other_chang = True Then
                other_chang = False
                Exit Sub
            End If

            ' Negative handles belong to the new-item row and group rows, which have no
            ' DataRowView id to update.
            If (e.RowHandle < 0) Then Exit Sub
            Dim sad As String = e.Column.FieldName
            If sad = "name" Then
            End If

            ' __id becomes the WHERE key of the UPDATE built by save_chang, so it must come from
            ' the row that was just edited.
            __id = DirectCast(e.Row, System.Data.DataRowView)("id").ToString()
            Dim c = view.FocusedRowHandle
            ' Both values present: a pending edit is recorded only when their text differs, e.g.
            ' "3" to "4". Old null and new present: old_value is "", so old and new always differ.
            ' New null: nothing is recorded.
            If DBNull.Value.Equals(e.OldValue) = False And DBNull.Value.Equals(e.Value) = False Then

                If e.OldValue.ToString <> e.Value.ToString Then
                    _Changing = True
                    old_value = e.OldValue.ToString
                    new_value = e.Value.ToString
                    row_chang = view.FocusedRowHandle
                    col_chang_name = e.Column.FieldName
                End If
                Exit Sub
            End If
            If DBNull.Value.Equals(e.Value) = False Then
                _Changing = True
                old_value = ""
                new_value = e.Value.ToString
                row_chang = view.FocusedRowHandle
                col_chang_name = e.Column.FieldName
                Exit Sub

            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shared pending-edit state filled by view_CellValueChanged. The focus-change handlers compare
    ''' old_value with new_value to decide whether anything is waiting to be saved.
    ''' </summary>
    Dim old_value, new_value, col_chang_name As String
    Private row_chang As Integer
    Private other_chang As Boolean

    ''' <summary>
    ''' A pending edit is finished when the focused row moves. If the focused handle is above 0 and
    ''' checbox_eslah is unchecked, the cell is rolled back and editing is switched off. Setting
    ''' new_value equal to old_value clears the pending state. Otherwise the edit is saved, and
    ''' old_value = new_value marks it done.
    ''' </summary>
    Private Sub grid_CurrentItemChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CurrentItemChangedEventArgs) Handles grid.CurrentItemChanged
        If old_value <> new_value Then
            If view.FocusedRowHandle > 0 And Not checbox_eslah.IsChecked.Value Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
                Exit Sub
            End If
            save_chang()
            old_value = new_value
        End If
    End Sub
    ''' <summary>
    ''' Same decision as grid_CurrentItemChanged, run when the focused column moves inside the row.
    ''' Either focus change completes a pending edit, whichever comes first.
    ''' </summary>
    Private Sub grid_CurrentColumnChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs) Handles grid.CurrentColumnChanged
        If old_value <> new_value Then
            If view.FocusedRowHandle > 0 And Not checbox_eslah.IsChecked.Value Then
                view.AllowEditing = False
                grid.SetCellValue(row_chang, col_chang_name, old_value)
                grid.RefreshRow(row_chang)
                new_value = old_value
                Exit Sub
            End If
            save_chang()
            old_value = new_value
        End If

    End Sub

    ''' <summary>
    ''' Writes the pending value into the frosh column named by col_chang_name, for the row id kept
    ''' in __id. Single quotes are doubled, so O'Neil is sent as 'O''Neil'. On a database error the
    ''' grid cell is put back to old_value. The row is refreshed in both outcomes.
    ''' </summary>
    Private Sub save_chang()
        Dim sql As String = "update frosh set " & col_chang_name & "='" & Replace(new_value, "'", "''") & "' where id = " & __id
        Try
            takdata_execute_table.sqlExecute(sql)
        Catch ex As Exception
            payam_msgbox(ex.Message)
            grid.SetCellValue(row_chang, col_chang_name, old_value)
            grid.RefreshRow(row_chang)
        End Try

        grid.RefreshRow(row_chang)

    End Sub


    Private __id As String
    ''' <summary>
    ''' Copies the focused row into the entry controls so it can be edited and saved again through
    ''' save_insert. It also sets the module-level values used for stock card, voucher number and
    ''' date. Any failure, such as a null or missing column, is swallowed, leaving the controls
    ''' partly filled.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As Object, ByVal e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged

        If Not Me.IsInitialized Then
            Exit Sub
        End If
        ' With no visible rows there is no focused row to read.
        If grid.VisibleRowCount = 0 Then Exit Sub
        Try
            combo_tafzil1.Text = takdata_execute_table.tak_Data("select name  from (" & _
                      "select  0 as noe ,convert(nvarchar(16),0) as kod_tabdili,'' as name " & _
                         " union all " & _
                      "select  1 as noe ,3,N'تولید - عمومی' as name " & _
                         " union all " & _
                         "SELECT  derivedtbl_1.noe, kala.id+777777, CASE WHEN noe = 3 THEN N'تولید - گروه - ' + dbo.kala.name " & _
                         " ELSE N'تولید - مستقیم - '+ dbo.kala.name END AS name   " & _
                        "FROM (SELECT 2 AS noe, kod_tabdili  " & _
                        "FROM dbo.tabdili_tolid where bayegani =" & sal_mali & " GROUP BY kod_tabdili ) AS derivedtbl_1  " & _
                        "LEFT OUTER JOIN  " & _
                        "dbo.kala ON derivedtbl_1.kod_tabdili = dbo.kala.full_kod " & _
                    " union all " & _
                     "select  tepe as noe  ,convert(nvarchar(16),id),case when tepe =4 then name when tepe=6 then N'تولید - گروه - '+name  when tepe=11 then N'مرکز - '+name " & _
                      "  else N'سایر تفصیل - '+name end as name  from tafzil where tepe in (12,4,6,11) and id<>999) a  " & _
                       "where kod_tabdili ='" & Replace(grid.GetCellValue(view.FocusedRowHandle, "kod_bed_bes_va_raygan").ToString, "'", "''") & "'")
            combo_tafzil1.value_combo = grid.GetCellValue(view.FocusedRowHandle, "kod_bed_bes_va_raygan").ToString

            ' Set to 1 when arzesh_roz_tala is positive, to 2 when it is zero and tedad is
            ' positive, otherwise left at 0. Only the value 1 changes how ojrat is shown below.
            Dim show_mojodi As Integer = 0

            sabt.ischecked = DirectCast(grid.CurrentItem, System.Data.DataRowView)("sabt_hesabdari")
            combo_noe_anbar.SelectedValue = DirectCast(grid.CurrentItem, System.Data.DataRowView)("kod_anbar")
            fi.EditValue = DirectCast(grid.CurrentItem, System.Data.DataRowView)("fi_frosh")
            combohazineh.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("kharidar_name")
            name_hesab_daftar = combohazineh.Text

            combo_ashkhas.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("kharidar_name")
            combo_noe_anbar.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("anbar_name")
            If DirectCast(grid.CurrentItem, System.Data.DataRowView)("arzesh_roz_tala") > 0 Then show_mojodi = 1
            If DirectCast(grid.CurrentItem, System.Data.DataRowView)("arzesh_roz_tala") = 0 And DirectCast(grid.CurrentItem, System.Data.DataRowView)("tedad") > 0 Then show_mojodi = 2

            combokala.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("kala_name").ToString
            shomareh.Text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("frosh_shomareh_factor").ToString
            tarikh_persianDatePicker.text = DirectCast(grid.CurrentItem, System.Data.DataRowView)("tarikh_frosh").ToString
            tedad.EditValue = DirectCast(grid.CurrentItem, System.Data.DataRowView)("tedad")

            ' With a second unit of measure enabled, tedad_farei gets the same product code as
            ' tedad and shows the row's ojrat_ril value.
            If vahed_andazeh_giri_dovom = True Then
                tedad_farei.kod_kala = tedad.kod_kala
                tedad_farei.EditValue = DirectCast(grid.CurrentItem, System.Data.DataRowView)("ojrat_ril")
            End If


            vazn.EditValue = DirectCast(grid.CurrentItem, System.Data.DataRowView)("vazn")
            ayar.EditValue = DirectCast(grid.CurrentItem, System.Data.DataRowView)("ayar_tala")


            ' Per-weight display: ojrat_ril 1,000,000 with vazn 4 shows 250,000. In every other
            ' case the stored ojrat_ril is shown as is.
            If noe_ojrat = False And show_mojodi = 1 Then
                ojrat.EditValue = DirectCast(grid.CurrentItem, System.Data.DataRowView)("ojrat_ril") / (DirectCast(grid.CurrentItem, System.Data.DataRowView)("vazn"))
            Else
                ojrat.EditValue = DirectCast(grid.CurrentItem, System.Data.DataRowView)("ojrat_ril")


            End If
            ' ojrat_darsad_tala is stored as a fraction and shown as a percent, so 0.07 appears as
            ' 7. save_insert divides by 100 on the way back.
            ojrat_tala.EditValue = DirectCast(grid.CurrentItem, System.Data.DataRowView)("ojrat_darsad_tala") * 100

            arzesh.EditValue = DirectCast(grid.CurrentItem, System.Data.DataRowView)("arzesh_kol")

            ' These are module-level values not declared in this class. They are filled here from
            ' the focused row so a later view can read the selected store, product and date.
            kod_anbar_kart_anbar = DirectCast(grid.CurrentItem, System.Data.DataRowView)("kod_anbar").ToString
            kod_kala_kod_kart_anbar = DirectCast(grid.CurrentItem, System.Data.DataRowView)("kod_kala").ToString
            tarikh_kart_anbar = DirectCast(grid.CurrentItem, System.Data.DataRowView)("tarikh_frosh").ToString
            shomareh_factor_frosh = shomareh.Text
            tarikh_factor_frosh = tarikh_persianDatePicker.text

            Dim saaaa = DirectCast(grid.CurrentItem, System.Data.DataRowView)("noe_frosh")

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' NoAction stops the grid from raising its own error dialog or blocking focus when row
    ''' validation fails.
    ''' </summary>
    Private Sub view_InvalidRowException(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.InvalidRowExceptionEventArgs) Handles view.InvalidRowException
        e.ExceptionMode = DevExpress.Xpf.Grid.ExceptionMode.NoAction
    End Sub

    ''' <summary>
    ''' Remembers the handle of a newly added grid row in the same field the pending-edit logic
    ''' uses.
    ''' </summary>
    Private Sub view_InitNewRow(ByVal sender As Object, ByVal e As InitNewRowEventArgs) Handles view.InitNewRow
        row_chang = e.RowHandle

    End Sub
    ''' <summary>
    ''' Saves the entry controls as one new line of the current voucher. The steps are: check access
    ''' and required choices, fill blank fields with defaults, derive weight and price values, check
    ''' stock, merge duplicate lines when start_tolid is 3, insert through mavad_masrafi_insert,
    ''' clear old automatic vouchers, drop the replaced row when editing, and reload the grid. It
    ''' returns True only when the insert reports success and the following steps complete.
    ''' </summary>
    Function save_insert() As Boolean
        If Not dasrasi_sabt_save(Me.Uid, tarikh_persianDatePicker.text) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Return False
        End If
        label_payam.Content = ""
        ' A value_combo of "0" means no product or no cost account is chosen. In both cases
        ' nothing is saved and focus goes to the product box.
        If combokala.value_combo = "0" Or combohazineh.value_combo = "0" Then

            msgbox1("اطلاعات کامل نیست", , 1)
            combokala.Focus()
            Return False

        End If
        Dim fff As Double
        Dim mojodi_kol As Double
        Dim status_show_factor As Boolean
        Dim row_factor_m
        Dim include_factor As Boolean
        Dim dast As Object
        Dim model_form As String
        Dim start_tolid, count_s As Integer
        Dim cod, controls, sal, mah, tarikh As String
        Dim mahsol_name, id_user_sabt, id_user_eslah, id_user_sabte_hesabdari, id_anbaryar As String
        Dim nerkh_frosh As String
        Dim ojrat_arz As Double
        Dim mablq_kol, samanaf As String
        Dim end_tolid, shomareh_factor As String
        Dim mablq_tanzil, tedad_pish_faktor, arzesh_kol, arzesh_tak, mablq_takhfif, kharidar_name, name_anbar As String
        Dim tedad_kol, tedad_baraye_tamam_astaneh As Double
        Dim tedad_kharid_shode, tedad_frosh_shode, tedad_frosh_nashode As String
        Dim kod_hesab_daftar, kod_anbar As Integer
        Dim kod_kala, sharh As String
        Dim ayar_tala, vazn_tala, vazn_fi, standard_vazn, ojrat_darsad_tala, fii, arzesh_roz_tala As Double

        Dim md As Boolean
        Dim __fi As Double
        Dim tedad_mojodi As Double
        Dim merge_del As String = ""

        Try

            ' With tab_index 4, both start_tolid and model_form become 7. Since 7 > 1,
            ' status_show_factor is later set to True.
            start_tolid = tab_index
            If tab_index = 4 Then start_tolid = 7
            model_form = Convert.ToString(tab_index)
            If tab_index = 4 Then model_form = 7
            ' Only when the grid already holds a first row with an id can checbox_eslah mean
            ' "replace the focused row". Confirming sets md, and the old row is deleted after a
            ' successful insert. Declining ends the save.
            If Not (grid.GetCellValue(0, "id") = Nothing) Then
                If checbox_eslah.IsChecked = True Then
                    If msgbox_eslah("آيا مايليد این  رکورد اصلاح شود", 4, "اصلاح رکورد") = 6 Then
                        md = True
                    Else : Return False
                    End If
                End If


                dast = DirectCast(grid.CurrentItem, System.Data.DataRowView)("noe_frosh")

            End If
            new_record = False
            id_user_sabt = Convert.ToString(id_user)
            id_user_eslah = Convert.ToString(id_user)
            id_user_sabte_hesabdari = Convert.ToString(id_user)
            id_anbaryar = Convert.ToString(id_user)
            samanaf = ""
            ' Makes sure a store is selected so combo_noe_anbar.SelectedValue is not Nothing in
            ' the next lines and in the stock query.
            If combo_noe_anbar.SelectedIndex < 0 Then combo_noe_anbar.SelectedIndex = 0
            kod_hesab_daftar = StoredProcedures.num_Integer(combohazineh.value_combo)
            kod_anbar = StoredProcedures.num_Integer(combo_noe_anbar.SelectedValue.ToString)
            kod_kala = combokala.value_combo
            tedad_pish_faktor = ""
            sharh = sharh_kala_dar_in_kharid.Text
            shomareh_factor = shomareh.Text

            ' Dates are yyyy/mm/dd strings, so a plain string comparison orders them. Any blank or
            ' malformed text that sorts before "1300/01/01" is replaced by tarikh_roz_sal() before
            ' it is converted with str_num.
            If tarikh_persianDatePicker.text < "1300/01/01" Then tarikh_persianDatePicker.text = tarikh_roz_sal()
            tarikh = StoredProcedures.str_num(tarikh_persianDatePicker.text)
            status_show_factor = False
            If start_tolid > 1 Then status_show_factor = True


            cod = ""
            ' Blank or zero fields get defaults before parsing: ayar 750, tedad 1, vazn 1, and 0
            ' for the ojrat and value fields. This way StoredProcedures.num never sees an empty
            ' box.
            If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then ayar.Text = "750"
            If LTrim(tedad.text) = "" Or LTrim(tedad.text) = "0" Then tedad.text = "1"

            If LTrim(vazn.Text) = "" Or LTrim(vazn.Text) = "0" Then vazn.Text = "1"
            If start_tolid >= 3 And (LTrim(vazn.Text) = "" Or LTrim(vazn.Text) = "0") Then
                If tab_index = 4 Then
                    vazn.Text = "0"
                End If
            End If
            If LTrim(ojrat.Text) = "" Or LTrim(ojrat.Text) = "0" Then ojrat.Text = "0"
            If LTrim(arzesh_ezafeh.Text) = "" Or LTrim(arzesh_ezafeh.Text) = "0" Then arzesh_ezafeh.Text = "0"
            If LTrim(ojrat_tala.Text) = "" Or LTrim(ojrat_tala.Text) = "0" Then ojrat_tala.Text = "0"
            If LTrim(ojrat_tala2.Text) = "" Or LTrim(ojrat_tala2.Text) = "0" Then ojrat_tala2.Text = "0"

            If LTrim(arzesh.Text) = "" Or LTrim(arzesh.Text) = "0" Then arzesh.Text = "0"

            ayar_tala = StoredProcedures.num(ayar.Text)
            tedad_kol = StoredProcedures.num(tedad.text)

            vazn_tala = StoredProcedures.num(vazn.Text)
            ' Scales weight to the 750 base: vazn 10 at ayar 900 gives 10 × 900 / 750 = 12. When
            ' ayar_tala is 0, the raw weight is used.
            vazn_fi = StoredProcedures.num(vazn.Text) * StoredProcedures.num(ayar_tala.ToString) / 750
            standard_vazn = tedad_farei.EditValue


            If ayar_tala = 0 Then vazn_fi = vazn_tala

            ' Percent to fraction: 7 becomes 0.07, the scale that grid_SelectedItemChanged
            ' multiplies back by 100.
            ojrat_darsad_tala = (StoredProcedures.doub(ojrat_tala.Text) / 100)

            ' The unit price comes from the latest purchase with the darsadsood markup applied. It
            ' is written back into fi so the form shows the price that will be saved.
            fii = fi_akharin_kharid(kod_kala)


            fi.Text = fii.ToString


            arzesh_roz_tala = StoredProcedures.num(ang.Text)

            arzesh_kol = arzesh_roz_tala.ToString

            ' For tab_index 4, all weight values are zeroed. The stock check below then compares
            ' quantities, and mavad_masrafi_insert receives zero weight.
            If start_tolid >= 3 Then
                If tab_index = 3 Then '        گروه 
                    tedad_kol = vazn_tala '  ضریب ملاک 750 
                    vazn_fi = vazn_tala  ' ایار ملاک 750
                    ayar_tala = 0
                End If

                If tab_index = 4 Then ' محصول تولیدی
                    vazn_tala = 0
                    vazn_fi = 0
                    ayar_tala = 0
                End If
            End If

            end_tolid = "0"
            count_s = 0


            ' Stock on hand from dbo.mojodi_kala for this product, the selected store and
            ' sal_mali. The store value is turned into a string and has its quotes doubled like
            ' the product code.
            mojodi_kol = StoredProcedures.num(takdata_execute_table.tak_Data(" select dbo.mojodi_kala('" & _
                                                            Replace(kod_kala, "'", "''") & "','" & Replace(Convert.ToString(combo_noe_anbar.SelectedValue), "'", "''") & "','" & sal_mali & "')").ToString)

            ' Weight-based lines compare stock with vazn_tala; others compare it with tedad_kol.
            ' On a shortage the form beeps and shows the gap: stock 3 against 5 requested shows 2.
            ' The save is refused only when frosh_bishtar_az_mojodi is the text "False".
            If vazn_tala > 0 Then
                If mojodi_kol < vazn_tala Then
                    Console.Beep(2000, 500)
                    label_payam.Content = " موجودی (  " & vazn_tala - mojodi_kol & " ) کمتر است ."
                    If frosh_bishtar_az_mojodi = "False" Then
                        payam_msgbox("در تنظمات سیستم : فروش بیشتر از موجودی غیر فعال است ")
                        Return False
                    End If
                End If
            Else
                If mojodi_kol < tedad_kol Then
                    Console.Beep(2000, 500)
                    label_payam.Content = " موجودی (  " & tedad_kol - mojodi_kol & " ) کمتر است ."
                    If frosh_bishtar_az_mojodi.ToString = "False" Then
                        payam_msgbox("در تنظمات سیستم : فروش بیشتر از موجودی غیر فعال است ")
                        Return False
                    End If

                End If
            End If

            ' Applies when start_tolid is 3, the save is not a replacement and the code does not
            ' start with "999". Existing lines with the same product and store are folded into the
            ' new one: their quantities and values are added, and their delete statements are
            ' collected in merge_del. For example, an existing 2 plus a new 3 gives a single line
            ' of 5.
            If start_tolid = 3 And md = False And Not Left(kod_kala, 3) = "999" Then


                For r = 0 To grid.VisibleRowCount - 1
                    If grid.GetCellValue(r, "kod_kala") = kod_kala And grid.GetCellValue(r, "kod_anbar") = kod_anbar Then
                        tedad_kol = tedad_kol + grid.GetCellValue(r, "tedad")
                        fff = fff + grid.GetCellValue(r, "arzesh_kol")
                        Dim id As Integer = grid.GetCellValue(r, "id")
                        Dim sql = "delete  frosh  where id = " & id.ToString
                        merge_del = merge_del & sql & " "
                    End If
                Next
                ' If the merged total is zero or less, no line is inserted. The collected deletes
                ' run at once, the voucher is reloaded, and the save reports False.
                If tedad_kol <= 0 Then
                    If merge_del <> "" Then takdata_execute_table.sqlExecute(merge_del)

                    grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.tolid_masraf_faktor('" & Convert.ToInt32(shomareh_factor) & "','" & Replace(tarikh, "'", "''") & "')")

                    Return False
                End If


            End If
            ' Cheapest unit purchase price for the product this fiscal year, with zero-quantity
            ' purchases excluded by nullif. A total below price × quantity only shows a warning.
            ' The save still goes on.
            If start_tolid = 3 Then
                tedad_baraye_tamam_astaneh = takdata_execute_table.tak_Data("select convert(money,isnull(min(arzesh_kol /nullif(tedad,0) ),0)) from kharid where bayegani ='" & sal_mali & "' and  kod_kala= '" & Replace(kod_kala, "'", "''") & "'")
                If tedad_baraye_tamam_astaneh > 0 And fff < tedad_baraye_tamam_astaneh * tedad_kol Then

                    msgbox1(" نرخ فروش از کمترین قیمت خرید هم کمتر است  . نرخ فروش را بررسی فرمائید", , 1)
                End If
            End If


            Try
                ' With noe_form 2, the tafzil code is always saved as 0, whatever combo_tafzil1
                ' shows.
                If noe_form = 2 Then combo_tafzil1.value_combo = 0
                ' One call carries the whole line, with every number converted to a string. Its
                ' Boolean result decides whether the merge deletes, voucher cleanup and reload
                ' happen.
                include_factor = StoredProcedures.mavad_masrafi_insert(model_form, tarikh, kod_hesab_daftar.ToString, shomareh_factor, noe_tasvieh.ToString, "0", "0", id_user_sabt, id_user_eslah, id_user_sabte_hesabdari, samanaf, tedad_pish_faktor, kod_anbar.ToString, kod_kala, sharh, vazn_tala.ToString, tedad_kol.ToString, ayar_tala.ToString, vazn_fi.ToString, standard_vazn.ToString, ojrat_darsad_tala.ToString, "0", fff.ToString, "0", status_show_factor.ToString, "0", combo_tafzil1.value_combo.ToString)


            Catch ex As Exception
                payam_msgbox("یکی از فیلد ها  تکمیل  نشده است")

                Return False
            End Try


            If include_factor = True Then
                If merge_del <> "" Then takdata_execute_table.sqlExecute(merge_del)
                ' While factor_new is False, the automatic accounting entries of type 2 and 88 for
                ' this voucher's date, number and fiscal year are removed. The flag is then set
                ' True, so later saves of the same voucher skip this step. namayesh_factor sets
                ' the flag True when it loads an empty voucher.
                If factor_new = False Then
                    takdata_execute_table.sqlExecute(" delete hesab_asnad_auto where bayegani='" & sal_mali & "' and  tarikh_factor ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' " & _
                               " and shomareh_factor=" & StoredProcedures.num(shomareh_factor) & " and (noe IN (2, 88)) ")
                    factor_new = True
                End If


                ' In edit mode, the row that was focused before saving is deleted from frosh and
                ' from the view, so the just-inserted line takes its place.
                If md = True Then
                    Try

                        Dim sql = "delete  frosh  where id = " & grid.CurrentItem("id").ToString
                        takdata_execute_table.sqlExecute(sql)
                        If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
                    Catch ex As Exception
                        msgbox1(ex.Message, "پیام 16 سیستم")
                    End Try
                End If
                Try
                    ' Reloads the voucher from dbo.tolid_masraf_faktor(number, date).
                    ' Convert.ToInt32 throws on non-numeric number text, which shows the reload
                    ' error message instead.
                    grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.tolid_masraf_faktor('" & Convert.ToInt32(shomareh_factor) & "','" & Replace(tarikh, "'", "''") & "')")
                Catch ex As Exception
                    msgbox1("مشکل 2001 - فروش", , 1)
                End Try
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Return False

        End Try
    End Function
    ''' <summary>
    ''' Deletes the focused row from frosh and from the view. Calls are refused while sabt is
    ''' checked. An access-check exception ends the call silently. Only noe 0 shows a confirmation,
    ''' so any other value deletes at once.
    ''' </summary>
    Private Sub _delete(ByVal noe As Integer)
        If sabt.ischecked Then
            Exit Sub
        End If

        Try
            If Not dasrasi_sabt_delete(Me.Uid, tarikh_persianDatePicker.text, id_user.ToString) Then
                payam_msgbox("این امکان  برای شما تعریف نشده")
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub

        End Try
        If noe = 0 Then
            Dim md As Boolean = msgbox_hazf("آيا مايليد این  رکورد حذف شود", 4, "حذف رکورد") = 6
            If Not md Then Exit Sub
        End If
        Try

            ' The database delete uses the current item's id. The view row is removed only when
            ' its handle is valid, so the grid and the table stay in step without a reload.
            Dim sql = "delete  frosh  where id = " & grid.CurrentItem("id").ToString
            takdata_execute_table.sqlExecute(sql)
            If grid.IsValidRowHandle(view.FocusedRowHandle) Then view.DeleteRow(view.FocusedRowHandle)
            If noe = 0 Then view.Focus()
            view.ScrollIntoView(view.FocusedRowHandle)
            view.ShowEditor()

        Catch ex As Exception
            payam_msgbox(ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the whole voucher, meaning every frosh row with this date, noe_frosh 7 and this
    ''' number. It is refused while the voucher is posted, needs delete access and a confirmation,
    ''' then moves to the next voucher with faktor_badi.
    ''' </summary>
    Private Sub _delete_kol_factor()
        If sabt.ischecked Then
            payam_msgbox("فاکتور ثبت شده است . برای حذف بایستی ابتدا فاکتور را ثبت خارج نمائید و سپس حذف کنید.")

            Exit Sub
        End If
        If Not dasrasi_sabt_delete(Me.Uid, tarikh_persianDatePicker.text, id_user.ToString) Then
            payam_msgbox("این امکان  برای شما تعریف نشده")
            Exit Sub
        End If

        Dim md As Boolean = msgbox_hazf("آيا مايليد این  فاکتور حذف شود", 4, "حذف کل فاکتور") = 6
        If Not md Then
            Exit Sub
        End If

        Try
            Dim sql = "delete  frosh  where tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  noe_frosh=7   and " & _
               " frosh_shomareh_factor  = " & Convert.ToInt32(shomareh.Text)

            takdata_execute_table.sqlExecute(sql)
            grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.tolid_masraf_faktor('" & Convert.ToInt32(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')")
        Catch ex As Exception
            payam_msgbox(ex.Message)
            Exit Sub
        End Try
        faktor_badi()
    End Sub


    ''' <summary>
    ''' One handler serves the toolbar images, chosen by Name. Actions that leave or change the
    ''' current voucher first post it when it is unposted. They tick sabt and call sabt_Click with a
    ''' Nothing sender, which skips the confirmation. The navigation images then load the previous,
    ''' next, first or last voucher, a new voucher, or run whole-voucher delete.
    ''' </summary>
    Private Sub Image_MouseDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        CType(e.Source, Image).Effect = Nothing

        If (CType(e.Source, Image).Name.ToString = "factor_jadid" Or CType(e.Source, Image).Name.ToString = "namayesh_sanad" Or _
            CType(e.Source, Image).Name.ToString = "namayesh_daftar" Or CType(e.Source, Image).Name.ToString = "namayesh_motalebat" Or _
            CType(e.Source, Image).Name.ToString = "namayesh_motalebat_tala" Or CType(e.Source, Image).Name.ToString = "image_exit") And _
            sabt.ischecked = False Then
            sabt.ischecked = True


            sabt_Click(Nothing, Nothing)
        End If
        If (CType(e.Source, Image).Name.ToString = "ghbli") Then faktor_ghabli()
        If (CType(e.Source, Image).Name.ToString = "badi") Then faktor_badi()
        If (CType(e.Source, Image).Name.ToString = "factor_jadid") Then factorjadid()
        If (CType(e.Source, Image).Name.ToString = "avalin_factor") Then avalin_faktor()
        If (CType(e.Source, Image).Name.ToString = "akharin_factor") Then akharin_faktor()
        If (CType(e.Source, Image).Name.ToString = "delete_factor") Then _delete_kol_factor()


    End Sub

    ''' <summary>
    ''' Sends the grid to printgrid with a title that includes the current voucher number.
    ''' </summary>
    Private Sub image_excel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        printgrid(grid, Me.Uid, " فاکتور مصرف شماره  " & shomareh.Text)
    End Sub

    ''' <summary>
    ''' Saving is allowed only for a date inside the fiscal year. The save result is not checked,
    ''' and focus returns to the month box for the next line.
    ''' </summary>
    Private Sub afzodan_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles afzodan.Click
        If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then

            msgbox1("تاریخ فوق در محدوده سال مالی  " + shoroe_sal + " تا " + payan_sal + "  نمی باشد", "پیام سیستم", 1)
            tarikh_persianDatePicker.Focus()
            Exit Sub
        End If

        save_insert()
        tarikh_persianDatePicker.t_mah.Focus()
    End Sub

    ''' <summary>
    ''' Cell validation for amounts: the value must be above 0 and at most 999,000,000,000. For
    ''' example, 0 is rejected and 500,000,000,000 passes.
    ''' </summary>
    Private Sub col_error_value(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        If value <= 0 OrElse value > 999000000000 Then
            e.SetError("کاربر محترم  عدد وارد شده نباید از 999000000000  ریال  بیشتر باشد", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)
        End If
    End Sub
    ''' <summary>
    ''' Cell validation for percentages: anything above 10 is rejected.
    ''' </summary>
    Private Sub col_error_darsad_sood(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.GridCellValidationEventArgs)
        Dim value As Double = Convert.ToDouble(e.Value, e.Culture)
        If value > 10 Then
            e.SetError("کاربر محترم  عدد وارد شده  بایستی بر اساس درصد  باشد ", DevExpress.XtraEditors.DXErrorProvider.ErrorType.Default)

        End If
    End Sub

    ''' <summary>
    ''' Reloads the store list from dbo.anbar and selects its first entry.
    ''' </summary>
    Private Sub Image_MouseDown_2(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0

    End Sub

    Private Sub GroupFrame_PreviewKeyDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs)

    End Sub

    ''' <summary>
    ''' Enter is left alone while tedad or tedad_farei reports num_focus 2. Otherwise it follows the
    ''' same Tab rule as view_PreviewKeyDown.
    ''' </summary>
    Private Sub Grid_PreviewKeyDown_1(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs)

        If tedad.num_focus = 2 Then Exit Sub
        If tedad_farei.num_focus = 2 Then
            Exit Sub
        End If
        If e.Key = Input.Key.Return And new_record = False And chekbox_tak_vahed.IsChecked = False Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If

    End Sub

    ''' <summary>
    ''' Posting locks the entry areas, the edit checkbox and row deletion. Unposting unlocks them,
    ''' so a posted voucher cannot be changed from this form.
    ''' </summary>
    Private Sub sabt_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        group_vorod_1.IsHitTestVisible = Not sabt.ischecked
        vrod_etelaat.IsHitTestVisible = Not sabt.ischecked
        checbox_eslah.IsEnabled = Not sabt.ischecked
        del_record.IsEnabled = Not sabt.ischecked
    End Sub

    ''' <summary>
    ''' Marks every line of the voucher (date, number, noe_frosh 7) with the current sabt state,
    ''' written as the Boolean's text. It does nothing without a valid date, a number and at least
    ''' one grid row. The confirmation appears only when msgbox_sabt is True.
    ''' </summary>
    Public Sub sabt_faktor()
        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then Exit Sub
        Try
            Dim sql As String = "update  frosh  set sabt_hesabdari ='" & sabt.ischecked & "' where tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  frosh_shomareh_factor  = " & _
             Convert.ToInt32(shomareh.Text) & "  and noe_frosh=7  "
            takdata_execute_table.sqlExecute(sql)
            If msgbox_sabt = True Then payam_msgbox("فاکتور ثبت شد")
        Catch ex As Exception
            msgbox1(ex.Message, "پیام 17 سیستم")
        End Try
    End Sub
    ''' <summary>
    ''' By the time this runs, the sabt checkbox already shows the requested state. Every refusal
    ''' path flips it back with Not to undo the click. Access is checked against the focused row's
    ''' date and kod_anbardar. Posting calls sabt_faktor. Unposting deletes the automatic entries of
    ''' type 2 and 88 and writes False to the lines. The voucher is then reloaded.
    ''' </summary>
    Private Sub sabt_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        If grid.VisibleRowCount = 0 Then Exit Sub
        Dim sql, sql2 As String
        Dim establish As String
        Try
            If Not dasrasi_sabt_eslah(Me.Uid, DirectCast(grid.CurrentItem, System.Data.DataRowView)("tarikh_frosh"), grid.CurrentItem("kod_anbardar").ToString) Then
                payam_msgbox("امکان برگشت ثبت برای شما تعریف نشده")
                sabt.ischecked = Not sabt.ischecked

                Exit Sub
            End If
        Catch ex As Exception
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End Try

        If tarikh_persianDatePicker.text < "1300/01/01" Or shomareh.Text = "" Or grid.VisibleRowCount = 0 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If

        If sabt.ischecked = False Then
            establish = "آيا مايليد این فاکتور از ثبت خارج شده و سند حسابداری آن نیز حذف  گردد ؟"
        Else : establish = "آيا مايليد این فاکتور ثبت شده و سند حسابداری آن  صادر گردد ؟"
        End If
        ' Only the user's click asks; the posting done by sabt_Click(Nothing, Nothing) goes on unasked.
        If sender IsNot Nothing AndAlso Not msgbox_hazf(establish, 4, "پیام سیستم") = 6 Then
            sabt.ischecked = Not sabt.ischecked
            Exit Sub
        End If

        If sabt.ischecked = True Then
            sabt_faktor()


        End If

        If sabt.ischecked = False Then
            takdata_execute_table.sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "' and   tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and shomareh_factor=" & StoredProcedures.num(shomareh.Text) & "  and (noe IN (2, 88)) ")
            sql = "update  frosh  set sabt_hesabdari ='" & sabt.ischecked & "' where tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and  frosh_shomareh_factor  = " & _
                  Convert.ToInt32(shomareh.Text) & "  and noe_frosh=7   "

            takdata_execute_table.sqlExecute(sql)

        End If

        grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.tolid_masraf_faktor('" & StoredProcedures.num_Integer(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')")

    End Sub

    ''' <summary>
    ''' Switches noe_ojrat and the frame header, then redisplays the focused row's ojrat in the new
    ''' mode using the rule from grid_SelectedItemChanged. With no current row the exception ends
    ''' the handler quietly.
    ''' </summary>
    Private Sub Group_ojrat_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles GroupFrame_ojrat.MouseDown

        noe_ojrat = Not (noe_ojrat)
        If noe_ojrat = False Then
            GroupFrame_ojrat.Header = "اجرت گرمی به ریال"
        Else
            GroupFrame_ojrat.Header = "اجرت کل و ارزش سنگ ها"
        End If
        Try

            If noe_ojrat = False And (CType(grid.CurrentItem, System.Data.DataRowView)("arzesh_roz_tala")) > 0 Then
                ojrat.EditValue = CType(grid.CurrentItem, System.Data.DataRowView)("ojrat_ril") / (CType(grid.CurrentItem, System.Data.DataRowView)("vazn"))
            Else
                ojrat.EditValue = CType(grid.CurrentItem, System.Data.DataRowView)("ojrat_ril")

            End If
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Used only when tab_index is 2. arz_roz_ayar is vazn / 750 × ayar, so vazn 10 at ayar 750
    ''' gives 10. In per-weight mode, an ojrat of 200,000 becomes Int(200,000 × 10) = 2,000,000 and
    ''' is written to arzesh.
    ''' </summary>
    Private Sub ojrat_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles ojrat.EditValueChanging
        Try
            If tab_index <> 2 Then Exit Sub

            Dim vazn_tala, arz_roz_ayar As Double


            If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then ayar.Text = "750"
            arz_roz_ayar = (vazn.EditValue / 750) * ayar.EditValue
            Dim new_value As Double = Convert.ToDouble(e.NewValue)
            If noe_ojrat = False Then
                Dim kol1 As Double = Int(Convert.ToDouble(e.NewValue) * arz_roz_ayar)
                new_value = kol1.ToString
            End If
            not_chage = False
            arzesh.Text = (new_value + (0 * arz_roz_ayar)).ToString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reverse of the ojrat and fi calculations. For tab_index 2, ojrat is rebuilt from arzesh,
    ''' either as a total or divided by arz_roz_ayar. For 3, fi = arzesh / vazn. For 4, fi = arzesh
    ''' / tedad, so 1,200,000 for 4 pieces gives 300,000. Exceptions are swallowed.
    ''' </summary>
    Private Sub arzesh_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles arzesh.EditValueChanged

        Try
            If not_chage = True Then Exit Sub
            If tab_index = 2 Then
                If LTrim(ayar.Text) = "" Or LTrim(ayar.Text) = "0" Then ayar.Text = "750"
                Dim arz_roz_ayar As Double = (vazn.EditValue / 750) * ayar.EditValue
                If noe_ojrat = True Then
                    ojrat.Text = (arzesh.EditValue - ((0) * arz_roz_ayar)).ToString
                Else
                    ojrat.Text = ((arzesh.EditValue - ((0) * arz_roz_ayar)) / arz_roz_ayar).ToString
                End If
            End If
            If tab_index = 3 Then '        گروه 
                Dim A1 As Double = vazn.EditValue
                fi.Text = (arzesh.EditValue / A1).ToString '  ضریب ملاک 750 
            End If

            If tab_index = 4 Then '        تولید
                Dim A1 As Double = tedad.EditValue
                fi.Text = (arzesh.EditValue / A1).ToString '  ضریب ملاک 750 
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' arzesh follows the new unit price times the quantity: 150,000 × 3 gives 450,000. With
    ''' noe_hesabdari 0 this happens only for tab_index 3 and 4. With 1 it happens for every
    ''' tab_index.
    ''' </summary>
    Private Sub fi_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs) Handles fi.EditValueChanging
        Try
            If noe_hesabdari = 0 Then
                If tab_index = 3 Then
                    Dim A1 As Double = tedad.EditValue
                    Dim A2 As Double = Convert.ToDouble(e.NewValue)
                    not_chage = False
                    arzesh.Text = (A2 * A1).ToString
                End If
                If tab_index = 4 Then
                    Dim A1 As Double = tedad.EditValue
                    Dim A2 As Double = Convert.ToDouble(e.NewValue)
                    not_chage = False
                    arzesh.Text = (A2 * A1).ToString
                End If
            End If


            If noe_hesabdari = 1 Then
                Dim A1 As Double = tedad.EditValue
                Dim A2 As Double = Convert.ToDouble(e.NewValue)
                not_chage = False
                arzesh.Text = (A2 * A1).ToString

            End If

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Skipped during the first load and for a new value of "0". For tab_index 4, arzesh becomes fi
    ''' × the new quantity, so 5 pieces at 20,000 gives 100,000.
    ''' </summary>
    Private Sub tedad_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangingEventArgs)
        If start = True Or e.NewValue = "0" Then Exit Sub

        Try

            If tab_index = 4 Then
                Dim A1 As Double = Convert.ToDouble(e.NewValue)
                not_chage = False
                arzesh.EditValue = (fi.EditValue) * A1
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Replaces this view's content with form_kart_anbar_riz after its access check. The lambda on
    ''' its exit image puts the saved content back. form_kart_anbar_riz can read the stock-card
    ''' values set by grid_SelectedItemChanged.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If _lookup_kala_PreviewMouseDown Then
                _lookup_kala_PreviewMouseDown = False
                Exit Sub
            End If
            Dim kh As New WaitWind
            Dim my_Content1 As Object
            my_Content1 = Me.Content
            Dim framkala As New form_kart_anbar_riz
            If Not dasrasi_user_form_loaded(framkala.Uid) Then Exit Sub
            AddHandler framkala.image_exit.MouseDown, Sub() Me.Content = my_Content1
            Me.Content = framkala
            Exit Sub
        Catch ex As Exception

        End Try
    End Sub
    Private my_Content As Object
    ''' <summary>
    ''' Copies the voucher number and date into the shared values when namayesh_sanad loses focus.
    ''' </summary>
    Private Sub namayesh_sanad_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles namayesh_sanad.LostFocus
        shomareh_factor_frosh = shomareh.Text
        tarikh_factor_frosh = tarikh_persianDatePicker.text

    End Sub

    ''' <summary>
    ''' The Delete key removes the focused row through _delete(0), with confirmation. This happens
    ''' only while the voucher is unposted and del_record is enabled.
    ''' </summary>
    Private Sub group_grid_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles group_grid.PreviewKeyDown
        If sabt.ischecked = True Then Exit Sub


        If e.Key = Key.Delete And del_record.IsEnabled = True Then

            _delete(0)
        End If

    End Sub

    Private combo_not_chage As Boolean
    ''' <summary>
    ''' Every time fi gets focus, it is overwritten with the marked-up last purchase price of the
    ''' selected product. Any price typed earlier is replaced.
    ''' </summary>
    Private Sub fi_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles fi.GotFocus
        Dim kod As String
        Dim akharin_kharid_fi As Double
        kod = combokala.value_combo
        akharin_kharid_fi = fi_akharin_kharid(kod)

        fi.Text = akharin_kharid_fi.ToString

    End Sub
    Private factor_new As Boolean
    ''' <summary>
    ''' Takes the newest kharid row for the product by tarikh. If both standard_vazn and ojrat_ril
    ''' are positive, the price is ojrat_ril / standard_vazn. Otherwise it is arzesh_kol / tedad,
    ''' which becomes NULL and then 0 when tedad is 0. With no purchase the result is 0. The
    ''' darsadsood markup follows: 100 with 20 becomes 120.
    ''' </summary>
    Public Function fi_akharin_kharid(ByVal kod As String) As Double

        Dim fi_frosh_akharin As String = takdata_execute_table.tak_Data(" select convert(money, isnull((select top(1) case when  standard_vazn >0 and ojrat_ril>0  then ojrat_ril /standard_vazn " & _
            " else arzesh_kol/nullif(tedad,0) end as fi_akharin_kharid  from   ( select top(1)   * from kharid where  kod_kala='" & Replace(kod, "'", "''") & "'   ORDER BY tarikh  DESC )k),0)) ")
        Return fi_frosh_akharin * ((100 + darsadsood.EditValue) / 100)
    End Function


    Private Sub label_kharidar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles label_kharidar.MouseDown
        Dim s As String = payam_kod_bedehkaran_tala()
        Dim sp As Integer = 0
    End Sub

    ''' <summary>
    ''' Clearing tarikh_shomareh_old makes the next namayesh_factor reload the grid even for the
    ''' same voucher. The person and store lists are fetched again.
    ''' </summary>
    Private Sub image_refresh_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        tarikh_shomareh_old = ""

        combo_ashkhas.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.View_ashkhas").DefaultView
        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        combo_noe_anbar.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' F6 runs sabt_mojadad_gh_t_sh_frosh_ba_kharid_jadid_va_update_sanad and then reloads the
    ''' current voucher so the grid shows its result.
    ''' </summary>
    Private Sub masraf_tolid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown
        If e.Key = Key.F6 Then

            sabt_mojadad_gh_t_sh_frosh_ba_kharid_jadid_va_update_sanad()

            grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.tolid_masraf_faktor('" & StoredProcedures.num_Integer(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')")
        End If
    End Sub

    Private Sub combo_shomareh_SelectionChanged()
        namayesh_factor()
    End Sub
    ''' <summary>
    ''' Opens the voucher named by the shared shomareh_factor_frosh and tarikh_factor_frosh values.
    ''' It is used at startup and after a pick from the voucher list.
    ''' </summary>
    Private Sub faktor_moshakhas()
        shomareh.Text = shomareh_factor_frosh
        tarikh_persianDatePicker.text = tarikh_factor_frosh
        namayesh_factor()
    End Sub
    ''' <summary>
    ''' The previous voucher in (date, number) order within sal_mali and noe_frosh 7: the same date
    ''' with a smaller number, or an earlier date, taken newest first. sha keeps the starting number
    ''' because shomareh.Text is overwritten before the date query. With no earlier voucher it falls
    ''' back to the first one.
    ''' </summary>
    Private Sub faktor_ghabli()
        Dim sha As String = shomareh.Text
        Dim sql = "select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  noe_frosh=7  and ((tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and frosh_shomareh_factor <'" & Replace(shomareh.Text, "'", "''") & "' ) or (tarikh_frosh <'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' ))" & _
                  " order by tarikh_frosh desc ,frosh_shomareh_factor desc "
        shomareh.Text = takdata_execute_table.tak_Data(sql)

        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            avalin_faktor()
            Exit Sub
        End If


        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  noe_frosh=7 and ((tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and frosh_shomareh_factor <'" & Replace(sha, "'", "''") & "' ) or (tarikh_frosh <'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' ))" & _
                  " order by tarikh_frosh desc ,frosh_shomareh_factor desc ")
        combo_shomareh_SelectionChanged()
    End Sub
    ''' <summary>
    ''' Mirror of faktor_ghabli. It takes the same date with a larger number, or a later date,
    ''' oldest first, and falls back to the last voucher when none follows.
    ''' </summary>
    Private Sub faktor_badi()
        Dim sha As String = shomareh.Text
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "' and  noe_frosh=7  and ((tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and frosh_shomareh_factor >'" & Replace(shomareh.Text, "'", "''") & "' ) or (tarikh_frosh >'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' ))" & _
                  " order by tarikh_frosh,frosh_shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            akharin_faktor()
            Exit Sub
        End If
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "' and  noe_frosh=7  and ((tarikh_frosh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "'  and frosh_shomareh_factor >'" & Replace(sha, "'", "''") & "' ) or (tarikh_frosh >'" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' ))" & _
                  " order by tarikh_frosh,frosh_shomareh_factor  ")
        combo_shomareh_SelectionChanged()
    End Sub
    ''' <summary>
    ''' Earliest voucher by date, then number. When the year has none, number 1 with today's date is
    ''' shown, which loads an empty grid.
    ''' </summary>
    Private Sub avalin_faktor()
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  noe_frosh=7  order by tarikh_frosh ,frosh_shomareh_factor ")
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  noe_frosh=7  order by tarikh_frosh ,frosh_shomareh_factor  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If
        combo_shomareh_SelectionChanged()
    End Sub
    ''' <summary>
    ''' Latest voucher by date, then number, with the same fallback to number 1 and today's date.
    ''' </summary>
    Private Sub akharin_faktor()
        shomareh.Text = takdata_execute_table.tak_Data("select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  noe_frosh=7   order by tarikh_frosh desc ,frosh_shomareh_factor desc  ")
        tarikh_persianDatePicker.text = takdata_execute_table.tak_Data("select top(1) tarikh_frosh  from frosh  where bayegani ='" & sal_mali & "'  and  noe_frosh=7  order by tarikh_frosh desc ,frosh_shomareh_factor desc  ")
        If shomareh.Text = Nothing Or shomareh.Text = "" Then
            shomareh.Text = "1"
            tarikh_persianDatePicker.text = tarikh_roz
        End If

        combo_shomareh_SelectionChanged()
    End Sub
    ''' <summary>
    ''' Prepares an empty voucher and stops if active_program is False. The date is tarikh_roz_sal()
    ''' when today is inside the fiscal year. Otherwise it is the latest frosh date in sal_mali, or
    ''' tarikh_roz_sal() when there is none. The number is the highest noe_frosh 7 number plus 1: 41
    ''' gives 42, and none gives 1. Setup errors are swallowed before the store is set to
    ''' control_anbar.
    ''' </summary>
    Private Sub factorjadid()
        If active_program = False Then
            payam_msgbox("زمان استفاده آزمایشی به اتمام رسیده . لطفا نسبت به فعال کردن نرم افزار اقدام بفرمائید ")
            Exit Sub
        End If
        tedad.mask = "n0"
        tedad_format.Mask = tedad.mask
        tedad.text = 0
        checbox_eslah.IsChecked = False

        tarikh_shomareh_old = ""

        combo_not_chage = True

        combo_not_chage = False
        Try

            grid.ItemsSource = Nothing
            If Not kontrol_tarikh_salmali(tarikh_roz) Then
                tarikh = takdata_execute_table.tak_Data("select isnull(max(tarikh_frosh),'" & tarikh_roz_sal() & "') from frosh where bayegani='" & sal_mali & "'")
            Else
                tarikh = tarikh_roz_sal()
            End If

            tarikh_persianDatePicker.text = tarikh

            shomareh.Text = Convert.ToInt32(takdata_execute_table.tak_Data(" select isnull(( select top(1) frosh_shomareh_factor  from frosh  where bayegani ='" & sal_mali & "'  and  noe_frosh=7   order by frosh_shomareh_factor desc ),0) ")) + 1
            sabt.ischecked = False
            If combo_noe_anbar.SelectedIndex < 0 Then
                combo_noe_anbar.SelectedIndex = 0
            End If

        Catch ex As Exception

        End Try
        combo_noe_anbar.SelectedValue = control_anbar
        If chekbox_tak_vahed.IsChecked Then
            grid.Focus()
        Else
            combokala.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Enter on the month box validates the date against the fiscal year. In edit mode it first
    ''' unchecks editing and offers to renumber and redate the shown voucher. It then loads the
    ''' voucher for the date and number now shown.
    ''' </summary>
    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Input.Key.Return Then

            Try

                If kontrol_tarikh_salmali(tarikh_persianDatePicker.text) = False Then
                    msgbox1("تاریخ فوق در محدوده سال مالی  " + shoroe_sal + " تا " + payan_sal + "  نمی باشد", "پیام سیستم", 1)
                    tarikh_persianDatePicker.Focus()
                    Exit Sub
                End If
                If checbox_eslah.IsChecked = True Then
                    checbox_eslah.IsChecked = False
                    tagit_tarikh_shomareh()

                End If

                namayesh_factor()
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enter looks up the number in this fiscal year. If it exists, its stored date is used and
    ''' that voucher is loaded. Otherwise it uses the same path as Enter on the date, with the date
    ''' left as typed. Page Up, Page Down, End and Home move to the previous, next, last and first
    ''' voucher.
    ''' </summary>
    Private Sub shomareh_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles shomareh.KeyDown
        If e.Key = Input.Key.Return And new_record = False Then
            tarikh_persianDatePicker.Focus()
        End If

        Dim tarikh_ As String
        If e.Key = Input.Key.Return Then
            If new_record = False Then tarikh_persianDatePicker.Focus()
            tarikh_ = takdata_execute_table.tak_Data(" select top(1)  tarikh_frosh  from frosh  where  bayegani='" & sal_mali & "' and  noe_frosh=7 and  frosh_shomareh_factor ='" & Replace(shomareh.Text, "'", "''") & "' ")
            If tarikh_ > "" Then
                shomareh_factor_frosh = shomareh.Text
                tarikh_persianDatePicker.text = tarikh_
                namayesh_factor()
                Exit Sub
            End If
        End If

        If e.Key = Input.Key.Return Then
            If checbox_eslah.IsChecked = True Then
                checbox_eslah.IsChecked = False
                tagit_tarikh_shomareh()
            End If

            namayesh_factor()
        End If
        If e.Key = Input.Key.Prior Then
            faktor_ghabli()
        End If
        If e.Key = Input.Key.Next Then
            faktor_badi()
        End If
        If e.Key = Input.Key.End Then
            akharin_faktor()
        End If

        If e.Key = Input.Key.Home Then
            avalin_faktor()
        End If

    End Sub


    ''' <summary>
    ''' Loads the grid for the shown number and date unless the number is blank or the pair equals
    ''' the last loaded one. An empty result sets factor_new True. The pair is stored even after a
    ''' failed load, so the same input is not retried until something clears tarikh_shomareh_old.
    ''' </summary>
    Private Sub namayesh_factor()
        Try
            If shomareh.Text = "" Then Exit Sub
            If tarikh_persianDatePicker.text & shomareh.Text = tarikh_shomareh_old Then Exit Sub
            grid.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.tolid_masraf_faktor('" & StoredProcedures.num_Integer(shomareh.Text) & "','" & Replace(tarikh_persianDatePicker.text, "'", "''") & "')")
            If Not (grid.GetCellValue(0, "id") > 0) Then factor_new = True
            grid.Focus()
        Catch ex As Exception
            msgbox1("مشکل در اطلاعات  فاکتور " & shomareh.Text & " تاریخ " & tarikh, "پیام سیستم", 1)
        End Try
        tarikh_shomareh_old = tarikh_persianDatePicker.text & shomareh.Text
    End Sub
    ''' <summary>
    ''' Moves the focused row's voucher to the date and number now typed, for every noe_frosh 7 row
    ''' with the old date and number. It is refused while posted and needs confirmation. Clearing
    ''' tarikh_shomareh_old lets the next load show the moved voucher.
    ''' </summary>
    Private Sub tagit_tarikh_shomareh()
        If sabt.ischecked = True Then
            msgbox1("در صورت تمایل  به  تغییر تاریخ و شماره  بایستی  فاکتور را از ثبت خارج کنید", , 1)
            Exit Sub
        End If

        Dim md As Boolean = msgbox_hazf("آیا مایلید شماره و تاریخ فاکتور تغییر کند", 4, "تغییر شماره و تاریخ فاکتور") = 6
        If Not md Then

            Exit Sub
        End If
        Dim shomareh_minor, tarikh_minor As Object
        Dim sql_minor As String
        tarikh_minor = grid.CurrentItem("tarikh_frosh")
        shomareh_minor = grid.CurrentItem("frosh_shomareh_factor")
        sql_minor = "update frosh set tarikh_frosh='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "',frosh_shomareh_factor= '" & Replace(shomareh.Text, "'", "''") & "'  where tarikh_frosh='" & Replace(Convert.ToString(tarikh_minor), "'", "''") & "' and frosh_shomareh_factor= '" & Replace(Convert.ToString(shomareh_minor), "'", "''") & "'    and noe_frosh=7   "
        Try

            ' sqlExecute hides every error, so tak_Data runs the update and a failure is shown.
            takdata_execute_table.tak_Data(sql_minor)

        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
            Exit Sub
        End Try

        tarikh_shomareh_old = ""
        msgbox1("تغییرات تاریخ و شماره  انجام شد", , 0)
    End Sub

    ''' <summary>
    ''' Applies only when tab_index is below 3 and the quantity is positive. vazn becomes dbo.vazn
    ''' for sal_mali and the product name, times the quantity.
    ''' </summary>
    Private Sub tedad_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles tedad.LostFocus
        If tab_index >= 3 Then Exit Sub
        If tedad.EditValue > 0 Then
            vazn.Text = takdata_execute_table.tak_Data(" select dbo.vazn('" & sal_mali & "','" & Replace(combokala.Text, "'", "''") & "')") * Convert.ToDouble(tedad.text)
        End If
    End Sub
    ''' <summary>
    ''' Puts back the content saved in _Content before a child view replaced it.
    ''' </summary>
    Private Sub exit_form(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)

        Me.Content = _Content

    End Sub

    ''' <summary>
    ''' Posts the voucher first if needed. It sets name_hesab_daftar from the cost account, then
    ''' shows dafdar_tafzil in place of this content, with its exit image restoring it.
    ''' </summary>
    Private Sub namayesh_daftar_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_daftar.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If

        name_hesab_daftar = combohazineh.Text
        _Content = Me.Content
        Dim fff As New dafdar_tafzil
        If Not dasrasi_user_form_loaded(fff.Uid) Then Exit Sub
        AddHandler fff.image_exit.MouseDown, AddressOf exit_form
        Me.Content = fff

    End Sub
    Private _Content As Object
    ''' <summary>
    ''' Posts the voucher first if needed. It then finds the shomareh_update of the type-2 automatic
    ''' entry for this date and number, and opens form_sanad on it through the shared values.
    ''' </summary>
    Private Sub namayesh_sanad_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles namayesh_sanad.MouseDown
        If sabt.ischecked = False Then
            sabt.ischecked = True
            sabt_Click(Nothing, Nothing)
        End If

        shomareh_sanad_namayesh = StoredProcedures.num_Integer(takdata_execute_table.tak_Data("select top(1) isnull(shomareh_update ,0) from hesab_asnad_auto     where noe in (2) and tarikh ='" & Replace(tarikh_persianDatePicker.text, "'", "''") & "' and shomareh_factor=" & StoredProcedures.num(shomareh.Text)))
        tarikh_sanad_hesabdari = tarikh_persianDatePicker.text
        _Content = Me.Content
        Dim fff As New form_sanad
        If Not dasrasi_user_form_loaded(fff.Uid) Then Exit Sub
        AddHandler fff.image_exit.MouseDown, AddressOf exit_form
        Me.Content = fff

    End Sub

    ''' <summary>
    ''' For a name the combo does not know, a kala_new is created with a message and the typed text.
    ''' Afterwards the combo shows public_name_kala.
    ''' </summary>
    Private Sub combokala_ProcessNewValue() Handles combokala.ProcessNewValue

        Dim nk As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
        combokala.Text = public_name_kala
    End Sub

    ''' <summary>
    ''' Pressing either Alt key takes the same new-product path as an unknown name.
    ''' </summary>
    Private Sub combokala_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles combokala.PreviewKeyDown
        If e.Key = Key.LeftAlt Or e.Key = Key.RightAlt Then

            Dim nk As New kala_new(" این کالا { " & combokala.Text & " } قبلا تعریف نشده است ", combokala.Text, "")
            combokala.Text = public_name_kala
        End If

    End Sub

    Private Sub vazn_EditValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Editors.EditValueChangedEventArgs) Handles vazn.EditValueChanged
        Try
            If tab_index <> 3 Then Exit Sub
            Dim vazn_tala As Double = vazn.EditValue
            tedad.text = vazn.Text
            Dim fi_kol As Double = Convert.ToDouble(e.NewValue)
            not_chage = False
            arzesh.Text = (fi_kol * vazn_tala).ToString

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Looks at sabt_hesabdari of the frosh row with the highest id in the whole table. When it is
    ''' true, the last voucher is loaded and, if shown as unposted, posted without a prompt. Errors
    ''' are ignored.
    ''' </summary>
    Private Sub image_exit_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        Try
            Dim sabt_factor As Boolean = takdata_execute_table.tak_Data("select sabt_hesabdari  from frosh where id in(select max(id) from frosh)")
            If sabt_factor = CType("true", Boolean) Then
                akharin_faktor()
                If sabt.ischecked = False Then

                    sabt.ischecked = True
                    sabt_Click(Nothing, Nothing)
                End If
            End If

        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Clears the controls and drops the held view references when the control is unloaded.
    ''' </summary>
    Private Sub masraf_tolid_Unloaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        ClearControls(Me)
        _Content = Nothing
        ff2 = Nothing
    End Sub
    ''' <summary>
    ''' Toggles the quantity format between whole numbers (n0) and three decimals (n3). The same
    ''' mask goes to the grid column, and the quantity resets to 0.
    ''' </summary>
    Private Sub group_tedad_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles group_tedad.MouseDown
        If tedad.mask = "n3" Then
            tedad.mask = "n0"

        Else
            tedad.mask = "n3"

        End If

        tedad_format.Mask = Me.tedad.mask
        tedad.text = 0.0#
    End Sub

    ''' <summary>
    ''' Enter saves the line through afzodan_Click. A period key switches to three decimals and
    ''' appends ".0", so "12" becomes "12.0" and typing continues after the point.
    ''' </summary>
    Private Sub tedad_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles tedad.KeyDown
        If e.Key = Key.Enter Then afzodan_Click(Nothing, Nothing)
        If e.Key = Key.OemPeriod Or e.Key = Key.Decimal Then
            tedad.mask = "n3"
            tedad_format.Mask = Me.tedad.mask
            tedad.text = tedad.text + ".0"

        End If


    End Sub
    Private ff2 As frosh_kala
    ''' <summary>
    ''' tedad, vazn and fi_frosh cells are displayed through format_number_ril. The stored values
    ''' are unchanged.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If e.Column.FieldName = "tedad" Or e.Column.FieldName = "vazn" Or e.Column.FieldName = "fi_frosh" Then
            e.DisplayText = format_number_ril(e.Value)
        End If

    End Sub
    ''' <summary>
    ''' Choosing a product passes its code to both quantity editors and resets the quantities to 1
    ''' and 0. fi gets the rounded result of fi_frosh_hankar_va_sayer for that code.
    ''' </summary>
    Private Sub combokala_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles combokala.SelectedIndexChanged
        Try
            tedad.kod_kala = combokala.value_combo
            tedad_farei.kod_kala = tedad.kod_kala
            tedad.text = 1
            tedad_farei.EditValue = 0

            Dim fi_ As Double = fi_frosh_hankar_va_sayer(combokala.value_combo, 0)
            fi.EditValue = round_adad(fi_)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Opens the voucher list for type 7 starting at the current number, using "0" when blank.
    ''' Picking raises entekhab_Event, and faktor_moshakhas runs again after the dialog closes.
    ''' namayesh_factor skips a reload when the date and number have not changed.
    ''' </summary>
    Private Sub list_factor_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles list_factor.MouseDown
        If shomareh.Text = "" Then shomareh.Text = "0"
        Dim shomareh_frosh As New shomareh_kharid_frosh(7, shomareh.Text, tarikh_persianDatePicker.text)
        AddHandler shomareh_frosh.entekhab_Event, AddressOf faktor_moshakhas

        shomareh_frosh.ShowDialog()
        faktor_moshakhas()
    End Sub


    ''' <summary>
    ''' Replaces this content with form_tolid after its access check. exit_form on its exit image
    ''' brings this view back.
    ''' </summary>
    Private Sub bargasht_frosh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bargasht_frosh.Click
        _Content = Me.Content
        Dim fff As New form_tolid
        If Not dasrasi_user_form_loaded(fff.Uid) Then Exit Sub
        AddHandler fff.image_exit.MouseDown, AddressOf exit_form
        Me.Content = fff
    End Sub
End Class
