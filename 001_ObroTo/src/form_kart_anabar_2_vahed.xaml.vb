Imports ObroTo.module_payamha
Imports ObroTo.module_form
Imports ObroTo.Module1
Imports ObroTo.Module_dadeha
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Microsoft.Windows.Controls

Public Class form_kart_anabar_2_vahed
    ''' <summary>
    ''' Stays True until either the namayesh_kod setter or the first Loaded event has done the
    ''' setup, so page_Loaded does the setup only when namayesh_kod was not set first, and does it
    ''' only once.
    ''' </summary>
    Dim start As Boolean = True


    ''' <summary>
    ''' Virtual-key code of the Tab key, passed to keybd_event to simulate a Tab press.
    ''' </summary>
    Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' Turns Enter and Escape into a simulated Tab: a key-down, then a key-up (flag 2), so focus
    ''' moves to the next control. Escape also raises _Escape.
    ''' </summary>
    Private Sub form_kart_anabar_2_vahed_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
        If e.Key = Key.Escape Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
            _Escape = True
        End If

    End Sub
    ''' <summary>
    ''' Holds this page's content while another form is shown in its place; namayesh_menu_asli puts
    ''' it back.
    ''' </summary>
    Dim my_Content As Object
    ''' <summary>
    ''' Mirrors checkBox1, which means grid editing is on.
    ''' </summary>
    Private _eslah As Boolean
    ''' <summary>
    ''' When True, the next CellValueChanged is ignored and the flag is cleared, so a value written
    ''' back by code is not saved again.
    ''' </summary>
    Dim _Changing As Boolean
    ''' <summary>
    ''' old_value, new_value, col_chang_name and row_chang are filled by view_CellValueChanged and
    ''' then read by save_chang, or by bargasht_cell when saving fails.
    ''' </summary>
    Dim old_value As String
    Dim new_value As String
    Dim col_chang_name As String
    Dim row_chang As Integer
    Private ReadOnly _id As String
    Private ReadOnly current_item As Object
    ''' <summary>
    ''' The Uid set here is the key that checkBox1_Click passes to dasrasi_sabt_eslah for the
    ''' edit-permission check.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Insert code required on object creation below this point.
        Me.Uid = "کارت کالا"

    End Sub
    ''' <summary>
    ''' Setting the code does the same combo and filter setup as page_Loaded. It clears start so
    ''' Loaded does not redo it, selects the item by code and loads its grid.
    ''' </summary>
    Public Property namayesh_kod() As String
        Get
            Return _namayesh_kod
        End Get
        Set(ByVal Value As String)
            _namayesh_kod = Value

            filter_grid.n_fild = "tarikh"
            filter_grid.n_grid = grid
            combokala.Focus()


            ' Lists the warehouses and selects the first one; namayesh filters by the selected
            ' warehouse's value.
            combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
            combo_noe_anbar.SelectedIndex = 0

            ' combo_ask lists every item code, so namayesh can point it at the resolved code.
            combo_ask.ItemsSource = databasetable("select full_kod ,image_kod  from kala").DefaultView

            tarikh_persianDatePicker.Text = payan_sal
            ' Cleared before the item is selected, so a later Loaded event cannot overwrite this
            ' selection with public_name_kala.
            start = False
            combokala.value_combo = _namayesh_kod
            ' Called directly so the grid is loaded even if setting value_combo does not raise
            ' SelectedIndexChanged.
            combokala_SelectedIndexChanged(Nothing, Nothing)

        End Set
    End Property

    Private _namayesh_kod As String
    ''' <summary>
    ''' Orders pairs by their Integer value: ascending when shouldSelectTopValues is True,
    ''' descending otherwise. For x.Value 3 and y.Value 5 it returns -1 in the first case and 1 in
    ''' the second.
    ''' </summary>
    Private Shared Function Compare(ByVal x As KeyValuePair(Of DevExpress.Xpf.Grid.GridCell, Integer), ByVal y As KeyValuePair(Of DevExpress.Xpf.Grid.GridCell, Integer), ByVal shouldSelectTopValues As Boolean) As Integer
        If shouldSelectTopValues Then
            Return (Comparer(Of Integer).Default.Compare(x.Value, y.Value))
        End If
        Return Comparer(Of Integer).Default.Compare(y.Value, x.Value)
    End Function

    ''' <summary>
    ''' Removes the clicked image's effect, then dispatches on the image's Name. The navigation
    ''' names move through the items of combokala.
    ''' </summary>
    Private Sub Image_MouseDown_1(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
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


    Private Sub faktor_moshakhas()

    End Sub
    ''' <summary>
    ''' Steps to the previous item and clamps at the first. From index 0 the decrement gives -1, and
    ''' the clamp puts it back to 0. Any exception also resets to 0.
    ''' </summary>
    Private Sub faktor_ghabli()
        Try

            combokala.SelectedIndex -= 1
            If combokala.SelectedIndex < 0 Then combokala.SelectedIndex = 0

        Catch ex As Exception
            combokala.SelectedIndex = 0
        End Try
    End Sub
    ''' <summary>
    ''' Steps to the next item and clamps at the last. With 5 items, index 4 becomes 5 and is then
    ''' set back to 4.
    ''' </summary>
    Private Sub faktor_badi()
        Try

            combokala.SelectedIndex += 1

            If combokala.SelectedIndex > combokala.Items.Count - 1 Then combokala.SelectedIndex = combokala.Items.Count - 1

        Catch ex As Exception
            combokala.SelectedIndex = 0
        End Try
    End Sub
    Private Sub avalin_faktor()
        Try


            combokala.SelectedIndex = 0


        Catch ex As Exception
        End Try
    End Sub
    Private Sub akharin_faktor()
        Try

            ' With an empty list this sets index -1, which clears the selection.
            combokala.SelectedIndex = combokala.Items.Count - 1
        Catch ex As Exception
        End Try
    End Sub
    Private Sub factorjadid()

    End Sub


    ''' <summary>
    ''' Runs the setup only when namayesh_kod has not already done it. It preselects the item by the
    ''' shared name public_name_kala, and the warehouse by kod_anbar_kart_anbar when that is
    ''' non-empty. Clearing start stops a later Loaded event from repeating this.
    ''' </summary>
    Private Sub page_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        If start = True Then

            filter_grid.n_fild = "tarikh"
            filter_grid.n_grid = grid
            combokala.Focus()


            combo_noe_anbar.ItemsSource = databasetable(" select * from dbo.anbar").DefaultView
            combo_noe_anbar.SelectedIndex = 0

            combo_ask.ItemsSource = databasetable("select full_kod ,image_kod  from kala").DefaultView

            tarikh_persianDatePicker.Text = payan_sal
            combokala.Text = public_name_kala
            If kod_anbar_kart_anbar <> "" Then
                combo_noe_anbar.SelectedValue = kod_anbar_kart_anbar
            End If
        End If
        start = False


    End Sub

    ''' <summary>
    ''' Hides the fild4 column whenever the grid filter changes.
    ''' </summary>
    Private Sub grid_FilterChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles grid.FilterChanged
        fild4.Visible = False
    End Sub

    ''' <summary>
    ''' Reads type, number and date from the current row. Rows tagged with the incoming label, as
    ''' set by the kharid_tabdil branch of the query, fill the shared purchase variables; all other
    ''' rows fill the sale variables. wind_nemoneh_box is then set to the matching label. With no
    ''' current row the exception is ignored.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try

            Dim noe = CType(grid.CurrentItem, System.Data.DataRowView).Item("noe")
            Dim shomareh = CType(grid.CurrentItem, System.Data.DataRowView).Item("shomareh")
            Dim tarikh = CType(grid.CurrentItem, System.Data.DataRowView).Item("tarikh")


            If noe = "وارده به انبار" Then

                shomareh_factor_kharid = shomareh.ToString
                tarikh_factor_kharid = tarikh.ToString
                wind_nemoneh_box.Text = "خرید"

            Else

                shomareh_factor_frosh = shomareh.ToString
                tarikh_factor_frosh = tarikh.ToString
                wind_nemoneh_box.Text = "فروش"
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Swaps this page's content for form_kart_anbar, but only if the user may open that form. The
    ''' selected item code is handed over through kod_kala_kod_kart_anbar, and that form's exit
    ''' image restores this page.
    ''' </summary>
    Private Sub grid_titl_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid_titl.PreviewMouseDown
        Me.my_Content = Me.Content
        Dim form As New form_kart_anbar
        If Not dasrasi_user.dasrasi_user_form_loaded(form.Uid) Then
            Exit Sub
        End If
        kod_kala_kod_kart_anbar = combokala.value_combo

        AddHandler form.image_exit.MouseDown, AddressOf namayesh_menu_asli
        Me.Content = form

    End Sub

    ''' <summary>
    ''' Exports the grid view to anbar.xls in the current directory. If that throws, it tries
    ''' anbar.xlsx instead, and only the second error is shown to the user.
    ''' </summary>
    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        Try
            view.ExportToXls(CurDir() & "\" & "anbar.xls")
            payam_msgbox("در فهرست جاری به نام انبار ذخیره شد")

        Catch ex As Exception
            Try
                view.ExportToXlsx(CurDir() & "\" & "anbar.xlsx")
                payam_msgbox("در فهرست جاری به نام انبار ذخیره شد")
            Catch ex2 As Exception
                payam_msgbox(ex2.Message)
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Content is cleared first and then set back to the saved content.
    ''' </summary>
    Private Sub namayesh_menu_asli()
        Me.Content = Nothing
        Me.Content = my_Content
    End Sub

    ''' <summary>
    ''' Compares column Names as strings, not numbers, so "3" &gt; "20" is True because '3' sorts
    ''' after '2'. Matching columns show their value through format_number_ril; a value that cannot
    ''' become a Double throws, and its default text is kept.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        Try
            If e.Column.Name > "20" Then
                e.DisplayText = format_number_ril(CType(e.Value, Double))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub combokala_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles combokala.SelectedIndexChanged

        namayesh()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid for the selected item in the selected warehouse. A code of "0" means no
    ''' item is selected, and nothing is loaded.
    ''' </summary>
    Private Sub namayesh()
        Dim kod As String = combokala.value_combo
        If kod = "0" Then
            Exit Sub
        End If
        label_kod_kala.Content = kod
        ' Maps the code through tabdili for the current sal_mali: the kod_kala of the first row
        ' whose kod_tabdili equals the code, or the code itself when there is no such row. All
        ' filtering below uses this resolved code.
        Dim kod_asli As String = tak_Data("select isnull((SELECT TOP(1) kod_kala  FROM tabdili  where bayegani='" & sal_mali & "' and kod_tabdili =" & kod & ")," & kod & ")")
        Dim n_sql As String

        ' The inner query joins incoming rows with outgoing rows whose quantities are negated and
        ' whose ids are offset by 9000000000; save_chang removes that offset again. Rows with a
        ' non-empty tarikh_bargasht are excluded. SUM OVER gives running balances per warehouse
        ' and item, ordered by date, invoice number and id. Each quantity is split into whole
        ' units (kol) and a remainder (joz) by the unit's tedad_kol: 25 with tedad_kol 12 gives
        ' kol 2 and joz 1. nullif avoids division by zero, leaving kol null and joz equal to the
        ' whole quantity. Columns are then split by sign into bed and des/bes.
        n_sql = "select  ROW_NUMBER() OVER (ORDER BY a.kod_anbar,a.kod_kala,a.tarikh,a.shomareh,a.id) as radif, id, noe, tarikh, kod_anbar, " &
                "kod_kala,case when  tedad>0 then tedad else 0 end as tedad_bed,case when  tedad>0 then 0 else -tedad end as tedad_des, " &
                "case when  tedad2>0 then tedad2 else 0 end as tedad2_bed,case when  tedad2>0 then 0 else -tedad2 end as tedad2_des,tedad/ nullif(tedad2,0) as vazn_vahed, " &
                 "name, image_kod, groh_kala_name, dasteh_kala_name, " &
            "weight_name, kod_froshandeh, name_kharidar_froshandeh, vahed_asli, vahed_farei, " &
            " vahed_asli_tedad_kol, isnull(vahed_farei_tedad_kol,0) as vahed_farei_tedad_kol,case when  tedad>0 then meghdar_kol else 0 end as meghdar_kol_bed,case when  tedad>0 then 0 else -meghdar_kol end as meghdar_kol_bes, " &
        "case when  tedad>0 then isnull(meghdar_joz,0) else 0 end as meghdar_joz_bed,case when  tedad>0 then 0 else -isnull(meghdar_joz,0) end as meghdar_joz_bes,case when  tedad>0 then isnull(tedad_kol,0) else 0 end as tedad_kol_bed," &
        " case when  tedad>0 then 0 else -isnull(tedad_kol,0) end as tedad_kol_bes,case when  tedad>0 then isnull(tedad_joz,0) else 0 end as tedad_joz_bed,case when  tedad>0 then 0 else -isnull(tedad_joz,0) end as tedad_joz_bes, tedad_mandeh, tedad2_mandeh,name_vahed2, shomareh,convert(int,((tedad_mandeh) /nullif(CAST(vahed_asli_tedad_kol AS float),0))) as mandeh_meghdar_kol," &
  "(tedad_mandeh)- isnull((convert(int,((tedad_mandeh ) / nullif(CAST(vahed_asli_tedad_kol AS float),0)))* vahed_asli_tedad_kol ),0) as mandeh_meghdar_joz, " &
  "convert(Int, ((tedad2_mandeh) / nullif(CAST(vahed_farei_tedad_kol AS float), 0))) As mandeh_tedad_kol," &
  "(tedad2_mandeh)- isnull((convert(int,((tedad2_mandeh) / nullif(CAST(vahed_farei_tedad_kol AS float),0)))* vahed_farei_tedad_kol ),0) as mandeh_tedad_joz ,fi_frosh from (SELECT  " &
   "  an.id,noe, an.tarikh ,an.kod_anbar, an.kod_kala, an.tedad,an.tedad2 AS tedad2, dbo.kala.name, dbo.kala.image_kod," &
"dbo.tafzil.name AS groh_kala_name, tafzil_1.name AS dasteh_kala_name, dbo.vahed_meghdari.name AS weight_name, " &
 "an.kod_froshandeh, dbo.tafzil_hesab.name AS name_kharidar_froshandeh ,dbo.kala.vahed_meghdari AS vahed_asli, " &
 "dbo.kala_sayer.vahed_meghdari AS vahed_farei, dbo.vahed_meghdari.tedad_kol AS vahed_asli_tedad_kol," &
 "vahed_meghdari_1.tedad_kol AS vahed_farei_tedad_kol ," &
" convert(Int, (an.tedad / nullif(CAST(dbo.vahed_meghdari.tedad_kol AS float), 0))) As meghdar_kol," &
"an.tedad- isnull((convert(int,(an.tedad / nullif(CAST(dbo.vahed_meghdari.tedad_kol AS float),0)))* dbo.vahed_meghdari.tedad_kol ),0) as meghdar_joz ," &
" convert(Int, (an.tedad2 / nullif(CAST(vahed_meghdari_1.tedad_kol AS float), 0))) As tedad_kol,an.tedad2- isnull((convert(int,(an.tedad2 / nullif(CAST(vahed_meghdari_1.tedad_kol AS float),0)))* vahed_meghdari_1.tedad_kol ),0) as tedad_joz , " &
"SUM(an.tedad) OVER (PARTITION BY an.kod_anbar,an.kod_kala  ORDER BY an.kod_anbar,an.kod_kala,an.tarikh,an.shomareh_factor,an.id)    AS tedad_mandeh , " &
"SUM(an.tedad2) OVER (PARTITION BY an.kod_anbar,an.kod_kala  ORDER BY an.kod_anbar,an.kod_kala,an.tarikh,an.shomareh_factor,an.id)    AS tedad2_mandeh  ," &
"vahed_meghdari_1.name as name_vahed2,shomareh_factor as shomareh,fi_frosh" &
               " FROM  dbo.vahed_meghdari RIGHT OUTER JOIN " &
                " dbo.kala ON dbo.vahed_meghdari.id = dbo.kala.vahed_meghdari LEFT OUTER JOIN dbo.tafzil AS tafzil_1 ON dbo.kala.dasteh_kala_id = tafzil_1.id LEFT OUTER JOIN " &
                " dbo.tafzil ON dbo.kala.groh_kala_id = dbo.tafzil.id RIGHT OUTER JOIN (SELECT 'وارده به انبار' as noe,  id,  tarikh, kod_anbar, kod_kala, tedad , vazn AS mandeh_vazn, ojrat_ril AS tedad2, kod_froshandeh,shomareh_factor,0 as fi_frosh  FROM " &
                " dbo.kharid_tabdil('" & sal_mali & "') AS kharid_tabdil_1" &
             " WHERE  (bayegani = '" & sal_mali & "') AND (ISNULL(tarikh_bargasht, N'') = '')  AND kod_anbar='" & combo_noe_anbar.SelectedValue & "'  AND kod_kala='" & kod_asli & "'  UNION ALL" &
             " SELECT 'صادره از انبار' as noe, 9000000000+id,  tarikh_frosh, kod_anbar, kod_kala, - tedad , - vazn AS mandeh_vazn, - ojrat_ril AS tedad2, kod_kharidar,frosh_shomareh_factor " &
             " ,convert(int,arzesh_kol/nullif(tedad,0)) as fi_frosh FROM   dbo.frosh_tabdil('" & sal_mali & "') AS frosh_tabdil_1 " &
             " WHERE (bayegani = '" & sal_mali & "') AND (ISNULL(tarikh_bargasht, N'') = '')  AND kod_anbar='" & combo_noe_anbar.SelectedValue & "' and kod_kala='" & kod_asli & "') AS an ON dbo.kala.full_kod = an.kod_kala LEFT OUTER JOIN" &
             " dbo.tafzil_hesab ON an.kod_froshandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN " &
                " dbo.kala_sayer ON dbo.kala.full_kod = dbo.kala_sayer.full_kod LEFT OUTER JOIN" &
                " dbo.vahed_meghdari AS vahed_meghdari_1 ON dbo.kala_sayer.vahed_meghdari = vahed_meghdari_1.id) a ORDER BY a.kod_anbar,a.kod_kala,a.tarikh,a.shomareh,a.id"



        ' Rebinding replaces the whole grid contents, including any edits shown in it.
        grid.ItemsSource = databasetable(n_sql)
        ' Points combo_ask at the resolved code, which may differ from the code in combokala.
        combo_ask.SelectedValue = kod_asli
    End Sub

    ''' <summary>
    ''' Shows the current row's main and secondary unit names. With no rows or no selection it does
    ''' nothing.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As System.Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        If grid.VisibleRowCount = 0 Then
            Exit Sub
        End If
        Try
            If sender.SelectedItem Is Nothing Then
                Exit Sub
            End If

            lab_vahed.Content = CType(grid.CurrentItem, System.Data.DataRowView).Item("weight_name").ToString
            lab_vahed2.Content = CType(grid.CurrentItem, System.Data.DataRowView).Item("name_vahed2").ToString


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Edit mode needs permission for this form, the current date and the user. When permission is
    ''' denied, the box is unchecked again. While editing, navigation moves cell by cell so single
    ''' quantities can be changed; otherwise it moves row by row.
    ''' </summary>
    Private Sub checkBox1_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles checkBox1.Click
        If Not dasrasi_sabt_eslah(Me.Uid, tarikh_roz, id_user) Then
            msgbox1("امکان اصلاح برای شما تعریف نشده")
            checkBox1.IsChecked = False
            Exit Sub
        End If
        view.AllowEditing = checkBox1.IsChecked
        _eslah = checkBox1.IsChecked
        If checkBox1.IsChecked = True Then
            view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Cell
        End If
        If checkBox1.IsChecked = False Then
            view.NavigationStyle = DevExpress.Xpf.Grid.GridViewNavigationStyle.Row
        End If
    End Sub

    ''' <summary>
    ''' Negative row handles are not data rows and are skipped. The change is recorded in the fields
    ''' and saved. If saving throws, the message is shown and bargasht_cell writes the old value
    ''' back into the cell.
    ''' </summary>
    Private Sub view_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        If e.RowHandle < 0 Then
            Exit Sub
        End If
        If _Changing = True Then
            _Changing = False
            Exit Sub
        End If
        row_chang = e.RowHandle
        Try
            old_value = Convert.ToString(e.OldValue)
            new_value = Convert.ToString(e.Value)
            col_chang_name = e.Column.FieldName
            save_chang()

        Catch ex As Exception
            msgbox1(ex.Message)
            bargasht_cell(grid, row_chang, col_chang_name, old_value)
        End Try
    End Sub
    ''' <summary>
    ''' Writes an edited secondary-unit split back to ojrat_ril, which the query exposes as tedad2.
    ''' The total is kol × vahed_farei_tedad_kol + joz: kol 3, a unit of 12 and joz 5 give 41. Only
    ''' the four kol/joz columns are handled; edits to other columns are not stored.
    ''' InvariantCulture keeps the decimal point as '.' in the SQL text.
    ''' </summary>
    Private Sub save_chang()
        If col_chang_name = vbNullString Then
            Exit Sub
        End If

        ' Incoming rows update kharid by the row id as it stands. The other half of the pair is
        ' read from the row's still-current joz cell.
        If col_chang_name = "tedad_kol_bed" And grid.GetCellValue(row_chang, "noe").ToString = "وارده به انبار" Then
            Dim vahed_farei_tedad_kol = grid.GetCellValue(row_chang, "vahed_farei_tedad_kol")
            Dim id = grid.GetCellValue(row_chang, "id")
            Dim new_value_double As Double = CDbl(new_value)
            Dim meghdar_joz As Double = CDbl(grid.GetCellValue(row_chang, "tedad_joz_bed"))
            takdata_execute_table.tak_Data("update kharid set ojrat_ril=" & CDbl((new_value_double * vahed_farei_tedad_kol) + meghdar_joz).ToString(System.Globalization.CultureInfo.InvariantCulture) & " where id=" & id)
        End If

        If col_chang_name = "tedad_joz_bed" And grid.GetCellValue(row_chang, "noe").ToString = "وارده به انبار" Then
            Dim vahed_farei_tedad_kol = grid.GetCellValue(row_chang, "vahed_farei_tedad_kol")
            Dim id = grid.GetCellValue(row_chang, "id")
            Dim meghdar_kol = CDbl(grid.GetCellValue(row_chang, "tedad_kol_bed"))
            Dim new_value_double As Double = CDbl(new_value)
            takdata_execute_table.tak_Data("update kharid set ojrat_ril=" & CDbl(meghdar_kol * vahed_farei_tedad_kol + new_value_double).ToString(System.Globalization.CultureInfo.InvariantCulture) & " where id=" & id)
        End If

        ' Outgoing rows carry ids offset by 9000000000 in the query, so the offset is subtracted
        ' to get the frosh id. The bes columns already show positive amounts.
        If col_chang_name = "tedad_kol_bes" And Not grid.GetCellValue(row_chang, "noe").ToString = "وارده به انبار" Then
            Dim vahed_farei_tedad_kol = grid.GetCellValue(row_chang, "vahed_farei_tedad_kol")
            Dim id = grid.GetCellValue(row_chang, "id") - 9000000000
            Dim new_value_double As Double = CDbl(new_value)
            Dim meghdar_joz As Double = CDbl(grid.GetCellValue(row_chang, "tedad_joz_bes"))
            takdata_execute_table.tak_Data("update frosh set ojrat_ril=" & CDbl((new_value_double * vahed_farei_tedad_kol) + meghdar_joz).ToString(System.Globalization.CultureInfo.InvariantCulture) & " where id=" & id)
        End If

        If col_chang_name = "tedad_joz_bes" And Not grid.GetCellValue(row_chang, "noe").ToString = "وارده به انبار" Then
            Dim vahed_farei_tedad_kol = grid.GetCellValue(row_chang, "vahed_farei_tedad_kol")
            Dim id = grid.GetCellValue(row_chang, "id") - 9000000000
            Dim meghdar_kol = CDbl(grid.GetCellValue(row_chang, "tedad_kol_bes"))
            Dim new_value_double As Double = CDbl(new_value)

            takdata_execute_table.tak_Data("update frosh set ojrat_ril=" & CDbl(meghdar_kol * vahed_farei_tedad_kol + new_value_double).ToString(System.Globalization.CultureInfo.InvariantCulture) & " where id=" & id)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the grid for the current item and warehouse.
    ''' </summary>
    Private Sub image_refresh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_refresh.MouseDown
        combokala_SelectedIndexChanged(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' The first warehouse SelectionChanged, raised while the combo is being filled and set to
    ''' index 0, is skipped. Each later change reloads the grid.
    ''' </summary>
    Dim combo_chang_aval As Boolean
    Private Sub combo_noe_anbar_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles combo_noe_anbar.SelectionChanged
        If combo_chang_aval = False Then
            combo_chang_aval = True
            Exit Sub
        End If
        namayesh()
    End Sub
End Class
