Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.LayoutControl
''' <summary>
''' Form behind the production cost screen. Grid2 holds per-product cost coefficients, grid4 holds
''' computed costs per product and party, grid5 lists finished productions, grid6 shows the
''' breakdown of one production, and LayoutControl_1 holds one tile per product. Most actions
''' rebuild the server-side calculation tables first and then reload the grids and tiles that read
''' them.
''' </summary>
Public Class tolid_gozaresh_poshak_form
    ''' <summary>
    ''' Set to False after zarib_hazineh_tolid finishes configuring the grid2 columns.
    ''' </summary>
    Dim start As Boolean = True
    ''' <summary>
    ''' Windows virtual-key code for Tab, passed to keybd_event in view2_PreviewKeyDown.
    ''' </summary>
    Private Const VK_TAB As Byte = 9
    ''' <summary>
    ''' Context of the last edited grid2 cell. view2_CellValueChanged fills these and then calls
    ''' save_chang2, which takes no parameters and reads them, so they must be set before that call.
    ''' </summary>
    Dim kod_kala2, kod_hazineh2, new_value2, col_chang_name2 As String
    ''' <summary>
    ''' Party of the edited grid2 row, used in save_chang2's WHERE clause.
    ''' combo_sakhteh_SelectedIndexChanged declares a local with the same name that hides this
    ''' field.
    ''' </summary>
    Dim party2 As String
    ''' <summary>
    ''' grid_ril_zarib picks which temp table grid2 shows: False means editable coefficients, True
    ''' means read-only amounts. refresh_data gates the coefficient insert in zarib_hazineh_tolid
    ''' and the whole of sakht_label_frosh_rafteh. It is True only while butt_mohasebeh_Click runs.
    ''' </summary>
    Dim grid_ril_zarib, refresh_data As Boolean
    ''' <summary>
    ''' Uid is the key passed to dasrasi_user.dasrasi_sabt_eslah, so every edit permission check on
    ''' this form uses this value.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Uid = "تولید"
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' or N'...' SQL literal. For
    ''' example, a'b becomes a''b. Convert.ToString turns Nothing into an empty string instead of
    ''' throwing.
    ''' </summary>
    Private Function sql_matn(value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Runs once when the form loads. It runs the automatic posting, prunes stale production parts
    ''' and coefficients, and then builds the calculation table before anything reads it.
    ''' </summary>
    Private Sub tolid_gozaresh_form_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Both flags are cleared before sabt_asnad_kharid_frosh_daryaft_pardakht runs. Every later
        ' call to that routine in this class first clears update_frosh_ok.
        update_frosh_ok = False
        update_kharid_ok = False
        sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
        ' Removes parts whose product code joined with the year does not match any tabdili_tolid
        ' row, so only products that have a conversion formula remain.
        sqlExecute("delete tolid_part  where kod_kala_tolidi +bayegani not in (select kod_tabdili+bayegani  FROM tabdili_tolid)")
        ' Drops coefficient rows whose cost code no longer appears as tafzil_1 among the current
        ' year's auto vouchers for the hesab_moi row marked sanad_auto = 700, filtered by the same
        ' tafzil_2 conditions that zarib_hazineh_tolid uses for its inserts.
        sqlExecute("delete zarib_hazineh_in_kala  where kod_hazineh not in (select distinct tafzil_1  from hesab_asnad_auto  where bayegani = N'" & sal_mali & "' AND  moi_id = (SELECT  TOP (1) id  FROM dbo.hesab_moi WHERE (sanad_auto = 700))  AND  tafzil_1<>3  and (tafzil_2  >'777777' or tafzil_2='3' or tafzil_2 in(SELECT id FROM tafzil where tepe =6)) )")
        ' Same stored procedure call as mohasebeh_ght_tolid, made here so the first tab switch
        ' already finds the calculation table built.
        sqlExecute("exec dbo.sakht_table_mohasebat_tolid_ght '" & sal_mali & "',0")
        ' refresh_data is still False at this point, so this call returns at once and the tiles
        ' first appear after butt_mohasebeh_Click.
        sakht_label_frosh_rafteh(0)
    End Sub

    ''' <summary>
    ''' Each tab loads its data only when it is selected. Index 1 reloads the coefficients and
    ''' recalculates, 2 loads grid4, 3 loads grid5, and 4 sets the query behind combo_sakhteh.
    ''' </summary>
    Private Sub tab_control_bala_SelectionChanged(sender As Object, e As DevExpress.Xpf.Core.TabControlSelectionChangedEventArgs) Handles tab_control_bala.SelectionChanged
        If tab_control_bala.SelectedIndex = 1 Then

            ' refresh_data is False here, so no rows are inserted and grid2 is only rebuilt from
            ' the current table.
            zarib_hazineh_tolid(1)
            mohasebeh_ght_tolid()
        End If
        If tab_control_bala.SelectedIndex = 2 Then
            ght_gozaresh()
        End If
        If tab_control_bala.SelectedIndex = 3 Then
            gozaresh_sakhteh()
        End If
        If tab_control_bala.SelectedIndex = 4 Then
            ' Each item shows the product name with its party in parentheses and a status that
            ' depends on whether tolid_id > 0. The item value is tolid_part.id, which
            ' combo_sakhteh_SelectedIndexChanged reads back through value_combo.
            combo_sakhteh.sql_data_String = "SELECT dbo.kala.name + ' ( ' + dbo.tolid_part.name_party + ' )' +case when dbo.tolid_part.tolid_id > 0 then ' ساخته شده ' else ' در جریان ساخت' end AS name , dbo.tolid_part.id AS id " & _
                                            " FROM  dbo.tolid_part LEFT OUTER JOIN " & _
                                            " dbo.kala ON dbo.tolid_part.kod_kala_tolidi = dbo.kala.full_kod WHERE (dbo.tolid_part.bayegani = '" & sal_mali & "') "
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds and rebinds grid2. With noe = 1 and refresh_data True, it first adds missing
    ''' coefficient rows. The grid then shows either coefficients or amounts, and columns from index
    ''' 4 onward get numeric editors and footer totals. Any exception is caught and ignored, so a
    ''' failure part way leaves grid2 partly configured.
    ''' </summary>
    Sub zarib_hazineh_tolid(noe As Integer)
        Try

            If noe = 1 And refresh_data = True Then
                ' For each open part (tolid_id null or 0) crossed with each cost code from this
                ' year's 700 vouchers, inserts a row with coefficient 99999 and the current year.
                ' The final NOT IN compares the key convert(char(10),tafzil_1)+product+party on
                ' both sides, so pairs that already exist are never duplicated.
                sqlExecute("insert  zarib_hazineh_in_kala  select * from ( SELECT  kod_kala_tolidi, name_party, tafzil_1,99999 as ril,'" & sal_mali & "' as sal" & _
                                                     "  FROM (SELECT DISTINCT dbo.hesab_asnad_auto.tafzil_1,dbo.hesab_asnad_auto.tafzil_2, tt1.kod_kala_tolidi, tt1.name_party" & _
                                                     "  FROM  dbo.hesab_asnad_auto CROSS JOIN" & _
                                                     "  (SELECT id, kod_kala_tolidi, tedad_tolid, bayegani, tarikh_az, tarikh_ta, name_party" & _
                                                     " FROM  dbo.tolid_part  where isnull(tolid_id,0) =0) AS tt1  WHERE (dbo.hesab_asnad_auto.moi_id = (SELECT  TOP (1) id  FROM dbo.hesab_moi WHERE (sanad_auto = 700))) AND (dbo.hesab_asnad_auto.bayegani = N'" & sal_mali & "') AND (tt1.bayegani = N'" & sal_mali & "')) AS aa " & _
                                                     " where  tafzil_1<>3  and tafzil_2  >'777777' or tafzil_2='3' or tafzil_2 in(SELECT id FROM tafzil where tepe =6)) bb where  convert(char(10),tafzil_1)+kod_kala_tolidi  + name_party " &
                                                     " not in (SELECT convert(char(10),kod_hazineh)+kod_kala + party FROM dbo.zarib_hazineh_in_kala WHERE (bayegani = '" & sal_mali & "'))")
            End If
            ' True shows the amount view, which is rebuilt by sakht_table_ril_hazineh_in_kala and
            ' is read-only. False shows the coefficient view, which is rebuilt by
            ' sakht_table_zarib_hazineh_in_kala and can be edited.
            If grid_ril_zarib = True Then
                sqlExecute("exec sakht_table_ril_hazineh_in_kala '" & sal_mali & "'")
                ' The group name comes from tafzil by the first three characters of kod_kala. Rows
                ' whose party and code match a finished part (tolid_id > 0) are left out, so only
                ' productions still in progress can be edited.
                grid2.ItemsSource = (databasetable("SELECT  dbo.tafzil.name AS گروه , dbo._temp_ril_hazineh_in_kala.* FROM  dbo._temp_ril_hazineh_in_kala LEFT OUTER JOIN  dbo.tafzil ON LEFT(dbo._temp_ril_hazineh_in_kala.kod_kala, 3) = dbo.tafzil.id  WHERE ((ISNULL(dbo._temp_ril_hazineh_in_kala.[پارتی / سری تولید], N'') + ISNULL(dbo._temp_ril_hazineh_in_kala.kod_kala, N'')) NOT IN " &
                                                   " (SELECT ISNULL(name_party, '') + ISNULL(kod_kala_tolidi, '') AS Expr1 FROM dbo.tolid_part  WHERE        (bayegani = '" & sal_mali & "') AND (tolid_id > 0)))"))

                view2.AllowEditing = False
            Else
                sqlExecute("exec sakht_table_zarib_hazineh_in_kala '" & sal_mali & "'")
                grid2.ItemsSource = (databasetable("SELECT  dbo.tafzil.name AS گروه , dbo._temp_zarib_hazineh_in_kala.* FROM  dbo._temp_zarib_hazineh_in_kala LEFT OUTER JOIN  dbo.tafzil ON LEFT(dbo._temp_zarib_hazineh_in_kala.kod_kala, 3) = dbo.tafzil.id  WHERE ((ISNULL(dbo._temp_zarib_hazineh_in_kala.[پارتی / سری تولید], N'') + ISNULL(dbo._temp_zarib_hazineh_in_kala.kod_kala, N'')) NOT IN " &
                                                   " (SELECT ISNULL(name_party, '') + ISNULL(kod_kala_tolidi, '') AS Expr1 FROM dbo.tolid_part  WHERE        (bayegani = '" & sal_mali & "') AND (tolid_id > 0)))"))

                view2.AllowEditing = True
            End If
            ' Stops before any column formatting when the bound table has no visible rows.
            If grid2.VisibleRowCount = 0 Then
                Exit Sub
            End If

            ' These column names must match the temp table's output. A missing name throws, and
            ' the Catch below then skips all remaining setup.
            grid2.Columns("kod_kala").Header = "کد تولید"
            grid2.Columns("نام کالای تولیدی").Fixed = FixedStyle.Left
            grid2.Columns("پارتی / سری تولید").Fixed = FixedStyle.Left
            grid2.Columns("گروه").Fixed = FixedStyle.Left
            If True Then
                ' Starts at index 4, after the fixed descriptive columns. Stops past index 20
                ' because footer summaries exist only for jam4 through jam20. Each column gets its
                ' own SpinEditSettings with an n0 mask, which shows whole numbers with group
                ' separators.
                For i As Integer = 4 To grid2.Columns.Count
                    If i > 20 Then Exit For
                    Dim set_props = New DevExpress.Xpf.Editors.Settings.SpinEditSettings
                    set_props.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Default
                    set_props.Mask = "n0"
                    set_props.MaskUseAsDisplayFormat = "True"
                    Dim settt As DevExpress.Xpf.Editors.Settings.SpinEditSettings = set_props
                    grid2.Columns(i).EditSettings = settt
                    ' Summary item jamN is bound to, and shown under, the column at index N. With
                    ' 7 columns, for example, only jam4 to jam6 are rebound and the rest keep
                    ' their old field names.
                    If i = 4 Then
                        jam4.ShowInColumn = grid2.Columns(i).FieldName
                        jam4.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 5 Then
                        jam5.ShowInColumn = grid2.Columns(i).FieldName
                        jam5.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 6 Then
                        jam6.ShowInColumn = grid2.Columns(i).FieldName
                        jam6.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 7 Then
                        jam7.ShowInColumn = grid2.Columns(i).FieldName
                        jam7.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 8 Then
                        jam8.ShowInColumn = grid2.Columns(i).FieldName
                        jam8.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 9 Then
                        jam9.ShowInColumn = grid2.Columns(i).FieldName
                        jam9.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 10 Then
                        jam10.ShowInColumn = grid2.Columns(i).FieldName
                        jam10.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 11 Then
                        jam11.ShowInColumn = grid2.Columns(i).FieldName
                        jam11.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 12 Then
                        jam12.ShowInColumn = grid2.Columns(i).FieldName
                        jam12.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 13 Then
                        jam13.ShowInColumn = grid2.Columns(i).FieldName
                        jam13.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 14 Then
                        jam14.ShowInColumn = grid2.Columns(i).FieldName
                        jam14.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 15 Then
                        jam15.ShowInColumn = grid2.Columns(i).FieldName
                        jam15.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 16 Then
                        jam16.ShowInColumn = grid2.Columns(i).FieldName
                        jam16.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 17 Then
                        jam17.ShowInColumn = grid2.Columns(i).FieldName
                        jam17.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 18 Then
                        jam18.ShowInColumn = grid2.Columns(i).FieldName
                        jam18.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 19 Then
                        jam19.ShowInColumn = grid2.Columns(i).FieldName
                        jam19.FieldName = grid2.Columns(i).FieldName
                    End If
                    If i = 20 Then
                        jam20.ShowInColumn = grid2.Columns(i).FieldName
                        jam20.FieldName = grid2.Columns(i).FieldName
                    End If
                Next
                start = False

            End If


        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Reruns the calculation stored procedure for the current year. Callers in this class run it
    ''' before ght_gozaresh and sakht_label_frosh_rafteh, which read dbo.__temp_tolid_hazineh_kol.
    ''' </summary>
    Sub mohasebeh_ght_tolid()
        sqlExecute("exec dbo.sakht_table_mohasebat_tolid_ght '" & sal_mali & "',0")
    End Sub

    ''' <summary>
    ''' Fills grid4 with one row per product and party. The quantity is MAX(tedad_tolid) and the
    ''' three cost kinds are summed. fi_mavad is the unit material price at the latest tarikh_ta.
    ''' For example, costs of 1000+200+300 with fi_mavad 50 and tedad 10 give mavad 500, a total of
    ''' 2000, ght_vahed 200 and hazineh_vahed 150. A quantity of zero gives NULL unit values through
    ''' NULLIF. serial_tolid comes from the current year's tolid_part and is later read by
    ''' sanad_enteghal_be_tolid.
    ''' </summary>
    Private Sub ght_gozaresh()
        grid4.ItemsSource = databasetable("SELECT case when tolid_part.noe_standard=1 then N'استاندارد' else N'سفارشی' end as noe_tolid, aa.kod_kala, dbo.kala.name, aa.party, aa.tedad_tolid, aa.hazineh_mostaghim, aa.hazineh_takmili, aa.hazineh_omomi, aa.jam_sakhteh_shodeh, aa.fi_mavad, aa.fi_mavad * ISNULL(aa.tedad_tolid, 0) AS mavad," & _
                                      "   (aa.hazineh_mostaghim + aa.hazineh_takmili + aa.hazineh_omomi) + aa.fi_mavad * ISNULL(aa.tedad_tolid, 0) AS jam_mavad_kar_sarbar, ((aa.hazineh_mostaghim + aa.hazineh_takmili + aa.hazineh_omomi)  " & _
                                      " + aa.fi_mavad * ISNULL(aa.tedad_tolid, 0)) / NULLIF (aa.tedad_tolid, 0) AS ght_vahed, aa.tarikh_az, aa.tarikh_ta,(aa.hazineh_mostaghim + aa.hazineh_takmili + aa.hazineh_omomi) as jam_hazineh_tolid,((aa.hazineh_mostaghim + aa.hazineh_takmili + aa.hazineh_omomi)  " & _
                                      " ) / NULLIF (aa.tedad_tolid, 0) AS hazineh_vahed,tolid_part.serial_tolid as serial_tolid  " & _
                                      " FROM  (SELECT kod_kala, party, isnull(MAX(tedad_tolid),0) AS tedad_tolid, isnull(SUM(hazineh_mostaghim),0) AS hazineh_mostaghim, isnull(SUM(hazineh_takmili),0) AS hazineh_takmili, isnull(SUM(hazineh_omomi),0) AS hazineh_omomi,  " & _
                                      " isnull(SUM(hazineh_mostaghim),0) + isnull(SUM(hazineh_takmili),0) + isnull(SUM(hazineh_omomi),0) AS jam_sakhteh_shodeh, dbo.fi_vahed_mavad_masrafi_tolid(N'" & sal_mali & "', MAX(tarikh_ta), kod_kala) AS fi_mavad,  " & _
                                      " MIN(tarikh_az) AS tarikh_az, MAX(tarikh_ta) AS tarikh_ta " & _
                                      " FROM dbo.__temp_tolid_hazineh_kol " & _
                                      " GROUP BY kod_kala, party) AS aa LEFT OUTER JOIN  dbo.kala ON aa.kod_kala = dbo.kala.full_kod " & _
                                      " LEFT OUTER JOIN  (select * from tolid_part where bayegani='" & sal_mali & "') " & _
                                      " as tolid_part   ON aa.kod_kala = tolid_part.kod_kala_tolidi  and  aa.party = tolid_part.name_party  " & _
                                      " order by aa.kod_kala, aa.party")


    End Sub

    ''' <summary>
    ''' Builds the product tiles in LayoutControl_1 from the same aggregation as grid4. noe = 0
    ''' discards and recreates every tile. noe = 1 updates tiles in place and appends tiles for new
    ''' rows. Any other value queries the data but changes nothing.
    ''' </summary>
    Private Sub sakht_label_frosh_rafteh(noe As Integer)


        ' Without refresh_data, the query and tile work are skipped entirely.
        If refresh_data = False Then
            Exit Sub
        End If
        Dim ds As String


        ' Column order matters because tiles read by position: 0 is the code, 1 is the name with
        ' party, 2 is the unit cost, 3 is materials, 4 is labour plus overhead, and 5 is the
        ' total. The name column has no alias.
        ds = "SELECT aa.kod_kala, dbo.kala.name + '('+ aa.party + ')',isnull( ((aa.hazineh_mostaghim + aa.hazineh_takmili + aa.hazineh_omomi)  " & _
               " + aa.fi_mavad * ISNULL(aa.tedad_tolid, 0)) / NULLIF (aa.tedad_tolid, 0),0) AS ght_vahed , aa.fi_mavad * ISNULL(aa.tedad_tolid, 0) AS mavad, " & _
               " isnull((aa.hazineh_mostaghim + aa.hazineh_takmili + aa.hazineh_omomi),0)  AS kar_sarbar , isnull((aa.hazineh_mostaghim + aa.hazineh_takmili + aa.hazineh_omomi) + aa.fi_mavad * ISNULL(aa.tedad_tolid, 0),0) AS jam_mavad_kar_sarbar " & _
               " FROM  (SELECT kod_kala, party, isnull(MAX(tedad_tolid),0) AS tedad_tolid, isnull(SUM(hazineh_mostaghim),0) AS hazineh_mostaghim, isnull(SUM(hazineh_takmili),0) AS hazineh_takmili, isnull(SUM(hazineh_omomi),0) AS hazineh_omomi,  " & _
               " isnull(SUM(hazineh_mostaghim),0) + isnull(SUM(hazineh_takmili),0) + isnull(SUM(hazineh_omomi),0) AS jam_sakhteh_shodeh, dbo.fi_vahed_mavad_masrafi_tolid(N'" & sal_mali & "', MAX(tarikh_ta), kod_kala) AS fi_mavad,  " & _
               " MIN(tarikh_az) AS tarikh_az, MAX(tarikh_ta) AS tarikh_ta " & _
               " FROM dbo.__temp_tolid_hazineh_kol " & _
               " GROUP BY kod_kala, party) AS aa LEFT OUTER JOIN  dbo.kala ON aa.kod_kala = dbo.kala.full_kod " & _
               " order by aa.kod_kala, aa.party"

        Dim ds2 = databasetable(ds)

        Dim li = ds2.Select.ToList

        If noe = 0 Then
            ' Clearing the children and re-adding tolidtext1 keeps that element first and drops
            ' every tile generated earlier.
            LayoutControl_1.Children.Clear()
            LayoutControl_1.Children.Add(tolidtext1)
            For Each row In li

                Dim tx2 As New tolid_text
                tx2.kod = row.ItemArray(0).ToString
                tx2.nam = row.ItemArray(1).ToString
                tx2.ril = format_ril(Convert.ToDouble(row.ItemArray(2).ToString))
                tx2.frosh_rafteh = format_ril(Convert.ToDouble(row.ItemArray(3).ToString))
                tx2.payan_doreh = format_ril(Convert.ToDouble(row.ItemArray(4).ToString))
                tx2.jam_ril = format_ril(Convert.ToDouble(row.ItemArray(5).ToString))
                tx2.Width = 150
                Dim tx As tolid_text = tx2
                ' Double-clicking a generated tile collapses it through
                ' tolid_text1_PreviewMouseDoubleClick.
                AddHandler tx.PreviewMouseDoubleClick, AddressOf tolid_text1_PreviewMouseDoubleClick
                LayoutControl_1.Children.Add(tx)
            Next
        End If


        If noe = 1 Then

            For Each row In li
                Dim ok As Boolean = False
                ' A linear search matches a tile on both nam and kod. Only the first match is
                ' updated, and tiles that match no row keep their old values.
                For Each ob In LayoutControl_1.Children

                    ' Tiles are recognised by type name, so other children of LayoutControl_1 are
                    ' passed over.
                    If ob.GetType.Name = "tolid_text" Then
                        If DirectCast(ob, tolid_text).nam = row.ItemArray(1).ToString And DirectCast(ob, tolid_text).kod = row.ItemArray(0).ToString Then
                            DirectCast(ob, tolid_text).ril = format_ril(Convert.ToDouble(row.ItemArray(2).ToString))
                            DirectCast(ob, tolid_text).frosh_rafteh = format_ril(Convert.ToDouble(row.ItemArray(3).ToString))
                            DirectCast(ob, tolid_text).payan_doreh = format_ril(Convert.ToDouble(row.ItemArray(4).ToString))
                            DirectCast(ob, tolid_text).jam_ril = format_ril(Convert.ToDouble(row.ItemArray(5).ToString))
                            ok = True
                            Exit For
                        End If
                    End If
                Next
                ' A row that matches no tile gets a new tile, built the same way as in the noe = 0
                ' branch.
                If ok = False Then
                    Dim tx2 As New tolid_text
                    tx2.kod = row.ItemArray(0).ToString
                    tx2.nam = row.ItemArray(1).ToString
                    tx2.ril = format_ril(Convert.ToDouble(row.ItemArray(2).ToString))
                    tx2.frosh_rafteh = format_ril(Convert.ToDouble(row.ItemArray(3).ToString))
                    tx2.payan_doreh = format_ril(Convert.ToDouble(row.ItemArray(4).ToString))
                    tx2.jam_ril = format_ril(Convert.ToDouble(row.ItemArray(5).ToString))
                    tx2.Width = 150
                    Dim tx As tolid_text = tx2
                    AddHandler tx.PreviewMouseDoubleClick, AddressOf tolid_text1_PreviewMouseDoubleClick
                    LayoutControl_1.Children.Add(tx)

                End If


            Next


        End If

    End Sub
    ''' <summary>
    ''' Collapses the tile but leaves it in Children. A noe = 1 update still refreshes it, and only
    ''' a noe = 0 rebuild makes it visible again.
    ''' </summary>
    Private Sub tolid_text1_PreviewMouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        DirectCast(e.Source, tolid_text).Visibility = Visibility.Collapsed

    End Sub
    ''' <summary>
    ''' Turns Enter into a simulated Tab press and release (flag 2 is key-up), so focus moves to the
    ''' next cell. e.Handled is not set, so the grid also receives the Enter key.
    ''' </summary>
    Private Sub view2_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles view2.PreviewKeyDown
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
        End If
    End Sub
    ''' <summary>
    ''' Saves each edited coefficient cell straight to zarib_hazineh_in_kala through save_chang2.
    ''' </summary>
    Private Sub view2_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles view2.CellValueChanged

        ' Negative row handles are not data rows, so edits in them are ignored.
        If e.RowHandle < 0 Then
            Exit Sub
        End If
        kod_kala2 = CType(e.Row, DataRowView)("kod_kala").ToString
        party2 = CType(e.Row, DataRowView)("پارتی / سری تولید").ToString
        ' The edited column's field name is looked up as a tepe = 5 account name to get the cost
        ' code. Coefficient column headers must therefore equal those account names.
        kod_hazineh2 = tak_Data("select top(1) id from View_hesab_tafzili where tepe=5 and name=N'" & sql_matn(e.Column.FieldName) & "'")

        Try

            Try
                ' On a conversion failure, new_value2 becomes empty and col_chang_name2 is still
                ' set below.
                new_value2 = StoredProcedures.num(e.Value.ToString)

            Catch ex As Exception
                new_value2 = ""
            End Try
            col_chang_name2 = e.Column.FieldName
            ' Any exception thrown while saving is caught here and discarded.
            save_chang2()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Checks edit permission, then writes one coefficient, keyed by year, product, cost code and
    ''' party. After that it reruns the calculation. grid2 itself is not reloaded.
    ''' </summary>
    Private Sub save_chang2()
        If dasrasi_user.dasrasi_sabt_eslah(Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان تغییر برای شما تعریف نشده")

            Exit Sub
        End If
        ' String > "" is True for any non-empty text, so the update only runs after a column name
        ' has been recorded.
        If col_chang_name2 > "" Then

            Try
                ' new_value2 is concatenated without quotes, so it must already be numeric text.
                sqlExecute(" update zarib_hazineh_in_kala set zarib_hazineh =" & new_value2 & " where bayegani='" & sal_mali & "' and kod_kala='" & sql_matn(kod_kala2) & "' and kod_hazineh ='" & sql_matn(kod_hazineh2) & "' and party=N'" & sql_matn(party2) & "'")
                mohasebeh_ght_tolid()
            Catch ex As Exception
                payam_msgbox(ex.Message)
            End Try


        End If


    End Sub

    Private Sub image_excel_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Exports the coefficient grid and the cost grid, each with its own title.
        printgrid(grid2, "گزارش بهای تمام شده ", " جدول - تسهیم هزینه های مشترک  بین گروها")
        printgrid(grid4, "گزارش بهای تمام شده ", " جدول - بهای تمام شده")

    End Sub

    ''' <summary>
    ''' After a date or balance change, recalculates, rebinds grid2 without inserting rows, and
    ''' updates the tiles in place so collapsed tiles stay hidden.
    ''' </summary>
    Private Sub form_tarikh_mizan_tolid_part1_changh_Event() Handles form_tarikh_mizan_tolid_part1.changh_Event
        mohasebeh_ght_tolid()
        zarib_hazineh_tolid(0)
        sakht_label_frosh_rafteh(1)
    End Sub

    ''' <summary>
    ''' After parts are added or removed, tries the coefficient insert (effective only when
    ''' refresh_data is True), recalculates, rebinds grid2, and rebuilds the tiles (which also need
    ''' refresh_data).
    ''' </summary>
    Private Sub form_tarikh_mizan_tolid_part1_delete_insert_Event() Handles form_tarikh_mizan_tolid_part1.delete_insert_Event
        zarib_hazineh_tolid(1)
        mohasebeh_ght_tolid()
        zarib_hazineh_tolid(0)
        sakht_label_frosh_rafteh(0)
    End Sub

    ''' <summary>
    ''' Switches grid2 between coefficients and amounts. It saves the focused row handle and current
    ''' column name before the rebind and restores them afterwards. If there is no current column,
    ''' the exception is thrown after the toggle and the reload is skipped.
    ''' </summary>
    Private Sub image_grid2_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_grid2.MouseDown
        Try
            grid_ril_zarib = Not grid_ril_zarib
            Dim row As Integer = view2.FocusedRowHandle
            Dim col As String = grid2.CurrentColumn.FieldName
            Dim cu_row As Object = grid2.CurrentItem
            zarib_hazineh_tolid(0)
            grid2.Focus()
            grid2.CurrentColumn = grid2.Columns(col)
            view2.MoveFocusedRow(row)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Full recalculation. refresh_data is True only inside this method, so the gated coefficient
    ''' insert and tile building run here. Posting and recalculation come before the tiles and grid2
    ''' because both read the rebuilt tables.
    ''' </summary>
    Private Sub butt_mohasebeh_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles butt_mohasebeh.Click
        ' This is a single-line If, so only refresh() depends on the answer and every following
        ' line always runs.
        If msgbox_eslah("آيا مايليد ضریب های مصرف را که قبلا حذف یا صفر شده را با کد 99999 شناسایی کنید ؟", MsgBoxStyle.YesNo, "شناسایی ضریب های حذف شده") = Windows.MessageBoxResult.Yes Then refresh()
        refresh_data = True
        update_frosh_ok = False
        sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
        mohasebeh_ght_tolid()
        sakht_label_frosh_rafteh(0)
        ' Forces the coefficient view so the rebuilt grid2 can be edited.
        grid_ril_zarib = False
        zarib_hazineh_tolid(1)
        refresh_data = False
    End Sub
    ''' <summary>
    ''' Cleans and flags coefficients in two steps. It first deletes rows whose product and party no
    ''' longer exist in this year's tolid_part.
    ''' </summary>
    Private Sub refresh()
        sqlExecute("delete zarib_hazineh_in_kala where kod_kala+party not in (select kod_kala_tolidi +name_party from tolid_part where bayegani ='" & sal_mali & "' ) and bayegani ='" & sal_mali & "'")
        ' Sets 99999 on coefficient rows whose summed coefficient is 0 for a cost that has ril > 0
        ' in the matching period. In the case expression, noe 2 matches on the exact product code,
        ' noe 4 matches every product, and noe 3 goes through a prefix comparison.
        sqlExecute("update  zarib_hazineh_in_kala  set zarib_hazineh =99999  from (SELECT dbo.__temp_tolid_hazineh_kol.kod_kala, SUM(dbo.__temp_tolid_hazineh_kol.zarib_hazineh) AS Expr2, dbo.__temp_tolid_hazineh.ril, dbo.__temp_tolid_hazineh.full_kod,  " & _
                   " dbo.__temp_tolid_hazineh_kol.kod_hazineh, MIN(dbo.__temp_tolid_hazineh_kol.id) AS id,max(dbo.__temp_tolid_hazineh_kol.party) as party FROM  dbo.__temp_tolid_hazineh_kol LEFT OUTER JOIN  dbo.__temp_tolid_hazineh ON dbo.__temp_tolid_hazineh.tarikh BETWEEN dbo.__temp_tolid_hazineh_kol.tarikh_az AND dbo.__temp_tolid_hazineh_kol.tarikh_ta AND  " & _
             " (case when dbo.__temp_tolid_hazineh.noe=2 and  dbo.__temp_tolid_hazineh_kol.kod_kala = dbo.__temp_tolid_hazineh.full_kod then 1    when dbo.__temp_tolid_hazineh.noe=3 and  left(dbo.__temp_tolid_hazineh_kol.kod_kala,0) = left(dbo.__temp_tolid_hazineh.full_kod,3) then 1 " &
             " when dbo.__temp_tolid_hazineh.noe=4 then 1 else 0 end )=1 and dbo.__temp_tolid_hazineh_kol.kod_hazineh = dbo.__temp_tolid_hazineh.tafzil_1 " &
             " GROUP BY dbo.__temp_tolid_hazineh_kol.kod_kala, dbo.__temp_tolid_hazineh.ril, dbo.__temp_tolid_hazineh.full_kod,dbo.__temp_tolid_hazineh.noe,dbo.__temp_tolid_hazineh_kol.party, dbo.__temp_tolid_hazineh_kol.kod_hazineh, dbo.__temp_tolid_hazineh.tafzil_1, " & _
                   " dbo.__temp_tolid_hazineh_kol.tarikh_az, dbo.__temp_tolid_hazineh.tarikh HAVING (dbo.__temp_tolid_hazineh.ril > 0) AND (SUM(dbo.__temp_tolid_hazineh_kol.zarib_hazineh) = 0)) a  where zarib_hazineh_in_kala.bayegani='" & sal_mali & "' and zarib_hazineh_in_kala.kod_kala =a.kod_kala  and zarib_hazineh_in_kala.kod_hazineh =a.kod_hazineh  and zarib_hazineh_in_kala.party=a.party")
    End Sub

    ''' <summary>
    ''' A double-click only acts in the tarikh_ta column of grid4, and that row's date becomes the
    ''' transfer date.
    ''' </summary>
    Private Sub grid4_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid4.MouseDoubleClick
        Try


            If CType(e.Source, GridControl).CurrentColumn.FieldName = "tarikh_ta" Then

                Dim tt2 = CType(grid4.CurrentItem, DataRowView)("tarikh_ta")
                sanad_enteghal_be_tolid(tt2)
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Turns an in-progress production into finished goods. It checks permission, asks for
    ''' confirmation, and validates the date and cost, then allocates costs. Custom productions also
    ''' get a purchase row and material consumption rows. All views are refreshed at the end.
    ''' </summary>
    Private Sub sanad_enteghal_be_tolid(tarikh As String)
        If dasrasi_user.dasrasi_sabt_eslah(Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان تغییر برای شما تعریف نشده")
            Exit Sub
        End If
        If msgbox_eslah("آيا مايليد این تولید به کالای ساخته شده منتقل شود ؟", MsgBoxStyle.YesNo, "انتقال به کالای ساخته شده") <> Windows.MessageBoxResult.Yes Then
            Exit Sub
        End If
        Dim noe_standard As Integer = 0
        ' The production kind is read from the display text that ght_gozaresh produced from
        ' noe_standard.
        If CType(grid4.CurrentItem, DataRowView)("noe_tolid").ToString = "استاندارد" Then
            noe_standard = 1
        End If
        If ok_tarikh(tarikh) = False Then
            payam_msgbox("تاریخ را کنترل کنید")
            Exit Sub
        End If

        ' A zero sum of the three cost kinds stops the transfer.
        If CType(grid4.CurrentItem, DataRowView)("jam_sakhteh_shodeh") = 0 Then
            payam_msgbox("برای این تولید هزینه ای  ثبت نشده است")
            Exit Sub
        End If
        ' Dates are compared as strings, so both must share a fixed-width format for a later date
        ' to compare greater. A later date is pulled back to today.
        If tarikh > tarikh_roz Then tarikh = tarikh_roz
        ' The cost-share procedure runs before the formula check below, so it has already run if
        ' that check exits.
        sqlExecute("exec tolid_sahm_hazineh_kalay_tolidi '" & sal_mali & "' ,0,'" & sql_matn(CType(grid4.CurrentItem, DataRowView)("kod_kala")) & "',N'" & sql_matn(CType(grid4.CurrentItem, DataRowView)("party")) & "'")
        If noe_standard = 0 Then
            Dim kod_kala_anbar As String = tak_Data("SELECT kod_anbar  FROM tabdili_tolid where bayegani='" & sal_mali & "' and  kod_tabdili ='" & sql_matn(CType(grid4.CurrentItem, DataRowView)("kod_kala")) & "'")
            If kod_kala_anbar.ToString = "" Then
                payam_msgbox("فرمول مواد در جدول تبدیلات تعریف نشده است")
                Exit Sub
            End If
            ' The next invoice number among production purchases is the current maximum plus 1.
            ' For example, 41 gives 42, and no rows gives 1.
            Dim shomareh_factor As String = tak_Data("SELECT isnull(max(shomareh_factor),0)+1   FROM kharid where bayegani='" & sal_mali & "' and  tolidi =1")
            ' tolid_id is read as serial_tolid and used as the description suffix and the fild_baz
            ' value.
            Dim serial_tolid As String = tak_Data("SELECT tolid_id FROM tolid_part  where bayegani ='" & sal_mali & "' and kod_kala_tolidi='" & sql_matn(CType(grid4.CurrentItem, DataRowView)("kod_kala")) & "' and name_party =N'" & sql_matn(CType(grid4.CurrentItem, DataRowView)("party")) & "'")
            ' Finished goods enter as a purchase with tolidi = 1. The quantity is tedad_tolid and
            ' arzesh_kol is the full cost. kod_javaher holds the grid's serial_tolid, which
            ' hazf_tolid later uses to find this row.
            sqlExecute("insert kharid (kod_noe_kharid, tarikh, shomareh_factor, kod_froshandeh, shomareh_factor_froshandeh, nahveh_tasvieh, shomareh_sanad, sabt_hesabdari, bayegani, barcode_froshandeh, barcode_kala, " & _
                                                  "  mojodi_aval_doreh, maliat, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah, kod_eslah_konandeh, kod_anbar, kod_kala, sharh_kala_dar_in_kharid, vazn, tedad, ayar_tala, standard_vazn, ojrat_ril, " & _
                                                  "  ojrat_darsad_tala, arzesh_roz_tala, arzesh_kol, kod_javaher, darsad_sood, pish_farz_1_frosh, kharid_ba_tala, tarikh_bargasht, darsad_arzesh_amani, arzesh_bargashti, sahm_digaran, tolidi, kodjavaher, " & _
                                                  " darsad_takhfif, kod_bed_bes_va_raygan, noe_ashkhas, fild_baz)  " & _
                                                  " VALUES ( 3, '" & sql_matn(tarikh) & "', '" & sql_matn(shomareh_factor) & "', 3, 0, 0," & id_user & ",1,'" & sal_mali & "',0,'',  " & _
                                                  " 0,0," & id_user & "," & id_user & "," & id_user & ",'','','" & sql_matn(kod_kala_anbar) & "','" & sql_matn(CType(grid4.CurrentItem, DataRowView)("kod_kala")) & "',N'" & sql_matn(CType(grid4.CurrentItem, DataRowView)("party")) & sql_matn(serial_tolid) & "' , 0," & CType(grid4.CurrentItem, DataRowView)("tedad_tolid") & ",0,0,0,  " & _
                                                  " 0, 0, " & CType(grid4.CurrentItem, DataRowView)("jam_mavad_kar_sarbar") & ",'" & sql_matn(CType(grid4.CurrentItem, DataRowView)("serial_tolid")) & "', 0, 0, 1, '',0,0,0,1,0,0,0,0,'" & sql_matn(serial_tolid) & "')")
            sqlExecute("exec dbo.update_asnad_kharid_kol 2,'" & sql_matn(tarikh) & "','" & sql_matn(shomareh_factor) & "'")
            ' Consumption per material is tedad_tolid / tedad_tabdil × tedad. For example, 50 / 10
            ' × 3 = 15. A tedad_tabdil of 0 gives NULL through NULLIF.
            Dim sql_frosh_khodkar = "select kod_kala,kod_anbar,(isnull(" & CType(grid4.CurrentItem, DataRowView)("tedad_tolid") & ",0)/nullif(tedad_tabdil,0))*isnull(tedad,0) as tedad from tabdili_tolid where bayegani='" & sal_mali & "' and kod_tabdili ='" & sql_matn(CType(grid4.CurrentItem, DataRowView)("kod_kala")) & "'"
            Dim li2 = databasetable(sql_frosh_khodkar).Select.ToList
            For Each row In li2
                Dim kod_kala As String = row.ItemArray(0).ToString
                Dim kod_anbardar As String = row.ItemArray(1).ToString
                Dim tedad As Double = StoredProcedures.num(row.ItemArray(2).ToString)
                Dim vahed_frosh As Double = 1
                ' Each material is issued as a sale with noe_frosh = 7 and fild_baz set to the
                ' serial. gozaresh_sakhteh and hazf_tolid find these rows by that pair.
                sqlExecute("INSERT INTO [dbo].[frosh] ([noe_frosh],[tarikh_frosh],[kod_kharidar],[frosh_shomareh_factor],[vaziat_tasvieh], " & _
                          "[shomareh_sanad],[sabt_hesabdari] , [kod_anbardar],[kod_sandoghdar], [kod_hesabdar],[tarikh_eslah],[kod_eslah_konandeh],[kod_anbar],[kod_kala],[sharh_kala_dar_in_kharid] , " & _
                          "[vazn],[tedad],[ayar_tala],[standard_vazn],[ojrat_ril],[ojrat_darsad_tala], " & _
                          "[arzesh_roz_tala],[arzesh_kol],[javaher_ril] , " & _
                          "[frosh_ba_tala],[bayegani],[noe_ashkhas],[kod_bed_bes_va_raygan],[ghimat_tamam_shodeh_frosh],[fild_baz])  " & _
                          " VALUES ( '7','" & sql_matn(tarikh) & "','3','2','0','0','0','" & id_user & "','" & id_user & "','" & id_user & "','','','" & sql_matn(kod_anbardar) & "','" & sql_matn(kod_kala) & "'," & " N'تولید '+N'" & sql_matn(CType(grid4.CurrentItem, DataRowView)("party")) & sql_matn(serial_tolid) & "','0','" & tedad & "','0','0','0','0','0','" & vahed_frosh & "','0','True', " &
                          " '" & sal_mali & "','0','91','" & vahed_frosh & "','" & sql_matn(CType(grid4.CurrentItem, DataRowView)("serial_tolid")) & "' )")
            Next
        End If
        ' After saving, the calculations, tiles, coefficients and grid4 are rebuilt, and posting
        ' is rerun.
        payam_msgbox("سند تولید ثبت شد")
        mohasebeh_ght_tolid()
        sakht_label_frosh_rafteh(0)
        zarib_hazineh_tolid(1)
        ght_gozaresh()
        update_frosh_ok = False
        sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
    End Sub
    ''' <summary>
    ''' Lists finished productions. Costs are summed from tolid_hazineh per id_tolid. Materials are
    ''' the sum of arzesh_kol from noe_frosh 7 sales whose fild_baz equals the part's serial_tolid.
    ''' For example, materials 600 plus costs 400 over 20 units give a jam of 1000 and a fi_vahed of
    ''' 50.
    ''' </summary>
    Private Sub gozaresh_sakhteh()
        grid5.ItemsSource = databasetable("SELECT case when noe_standard=1 then N'استاندارد' else N'سفارشی' end as noe_tolid, id_tolid, kod_kala, party, bayegani, tarikh_az, tarikh_ta, tedad_tolid,serial_tolid,mavad,mavad /nullif(tedad_tolid, 0) as fi_mavad, hazineh, " & _
                                        " ISNULL(mavad, 0) + ISNULL(hazineh, 0) AS jam, (ISNULL(mavad , 0) + isnull(hazineh,0)) / NULLIF (tedad_tolid, 0)  " & _
                                        " AS fi_vahed,dbo.kala.name  " & _
                                        " FROM (SELECT dbo.tolid_hazineh.id_tolid, dbo.tolid_hazineh.kod_kala, dbo.tolid_hazineh.party, SUM(dbo.tolid_hazineh.ril_hazineh) AS hazineh, dbo.tolid_hazineh.bayegani, dbo.tolid_part.tarikh_az,  " & _
                                        " dbo.tolid_part.tarikh_ta, dbo.tolid_part.tedad_tolid,dbo.tolid_part.noe_standard,dbo.tolid_part.serial_tolid, (select sum(arzesh_kol) from frosh where bayegani='" & sal_mali & "' and  noe_frosh =7 and fild_baz = dbo.tolid_part.serial_tolid) AS mavad " & _
                                        " FROM  dbo.tolid_hazineh LEFT OUTER JOIN  dbo.tolid_part ON dbo.tolid_hazineh.bayegani = dbo.tolid_part.bayegani AND dbo.tolid_hazineh.party = dbo.tolid_part.name_party AND " & _
                                        " dbo.tolid_hazineh.kod_kala = dbo.tolid_part.kod_kala_tolidi GROUP BY dbo.tolid_hazineh.id_tolid, dbo.tolid_hazineh.kod_kala, dbo.tolid_hazineh.party, dbo.tolid_hazineh.bayegani, dbo.tolid_part.tarikh_az, " & _
                                        " dbo.tolid_part.tarikh_ta, dbo.tolid_part.bayegani,dbo.tolid_part.tedad_tolid,dbo.tolid_part.noe_standard,dbo.tolid_part.serial_tolid HAVING  (dbo.tolid_part.bayegani = N'" & sal_mali & "')) AS aa  LEFT OUTER JOIN" & _
                                        " dbo.kala ON aa.kod_kala = dbo.kala.full_kod   ")

    End Sub

    Private Sub grid5_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid5.MouseDoubleClick

    End Sub

    ''' <summary>
    ''' Reverses a finished production from grid5. For custom productions, it removes the purchase,
    ''' the consumption sales and their vouchers, then puts the part back in progress and deletes
    ''' its cost rows.
    ''' </summary>
    Private Sub hazf_tolid()

        If dasrasi_user.dasrasi_sabt_eslah(Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان تغییر برای شما تعریف نشده")

            Exit Sub
        End If
        If msgbox_eslah("آيا مايليد این  رکورد برگشت شود ؟", MsgBoxStyle.YesNo, "برگشت تولید") <> Windows.MessageBoxResult.Yes Then Exit Sub
        Dim noe_standard As Integer = 0
        ' The grid value is compared with the display text produced in gozaresh_sakhteh.
        If CType(grid5.CurrentItem, DataRowView)("noe_tolid") = "استاندارد" Then
            noe_standard = 1
        End If
        If noe_standard = 0 Then

            Dim tarikh_ta As Object = CType(grid5.CurrentItem, DataRowView)("tarikh_ta")
            ' The purchase id is read before the purchase is deleted because the noe = 1 voucher
            ' delete further down needs it.
            Dim asn_id As String = tak_Data("select id from  kharid  where bayegani ='" & sal_mali & "'  and tolidi=1  and kod_kala='" & sql_matn(CType(grid5.CurrentItem, DataRowView)("kod_kala")) & "' and  kod_javaher>'0' and  kod_javaher='" & sql_matn(CType(grid5.CurrentItem, DataRowView)("serial_tolid")) & "'")
            sqlExecute("delete  kharid  where bayegani ='" & sal_mali & "'  and tolidi=1  and kod_kala='" & sql_matn(CType(grid5.CurrentItem, DataRowView)("kod_kala")) & "' and  kod_javaher>'0' and  kod_javaher='" & sql_matn(CType(grid5.CurrentItem, DataRowView)("serial_tolid")) & "'")
            ' The consumption date is read before the sales are deleted. Both voucher deletes
            ' filter by it.
            Dim tarikh_frosh As String = tak_Data("select tarikh_frosh from frosh  where bayegani ='" & sal_mali & "' and noe_frosh=7 and fild_baz ='" & sql_matn(CType(grid5.CurrentItem, DataRowView)("serial_tolid")) & "'")
            ' This must run before the sales delete, since its subquery reads the invoice numbers
            ' from those frosh rows.
            sqlExecute("delete hesab_asnad_auto where  bayegani='" & sal_mali & "' and   tarikh_factor ='" & sql_matn(tarikh_frosh) & "'  and shomareh_factor in (select frosh_shomareh_factor from frosh where bayegani ='" & sal_mali & "' and noe_frosh=7 and fild_baz ='" & sql_matn(CType(grid5.CurrentItem, DataRowView)("serial_tolid")) & "')  and (noe IN (2, 88)) ")
            sqlExecute("delete  frosh  where bayegani ='" & sal_mali & "' and noe_frosh=7 and fild_baz ='" & sql_matn(CType(grid5.CurrentItem, DataRowView)("serial_tolid")) & "'")
            sqlExecute("delete hesab_asnad_auto where bayegani ='" & sal_mali & "' and noe=1 and id_other>0 and  id_other ='" & sql_matn(asn_id) & "' and   tarikh ='" & sql_matn(tarikh_frosh) & "'")

        End If
        ' Setting tolid_id back to 0 makes the part count as in progress again for grid2, the
        ' coefficient insert and the combo status text.
        sqlExecute("update tolid_part set tolid_id =0  where tolid_id='" & sql_matn(CType(grid5.CurrentItem, DataRowView)("id_tolid")) & "'")
        sqlExecute("delete tolid_hazineh where id_tolid ='" & sql_matn(CType(grid5.CurrentItem, DataRowView)("id_tolid")) & "'")
        update_frosh_ok = False
        sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
        mohasebeh_ght_tolid()
        sakht_label_frosh_rafteh(0)
        zarib_hazineh_tolid(1)
        gozaresh_sakhteh()
    End Sub

    ''' <summary>
    ''' Delete on grid5 reverses the current production unless the focused column has the transfer
    ''' header text. Errors are ignored.
    ''' </summary>
    Private Sub grid5_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles grid5.PreviewKeyDown
        Try
            If e.Key = Key.Delete Then
                If CType(sender, GridControl).CurrentColumn.Header <> "انتقال تولید به انبار" Then
                    hazf_tolid()
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Resets the year's coefficients. It deletes them all, removes parts that have no formula,
    ''' runs refresh(), posts, and recalculates. refresh_data stays False here, so the
    ''' zarib_hazineh_tolid(1) calls only rebind grid2 and the tile call returns at once.
    ''' </summary>
    Private Sub image_hazf_kol_zarib_MouseDown(sender As Object, e As MouseButtonEventArgs)
        If dasrasi_user.dasrasi_sabt_eslah(Uid, tarikh_roz, id_user) = False Then
            payam_msgbox("امکان تغییر برای شما تعریف نشده")

            Exit Sub
        End If
        If msgbox_eslah("آيا مايليد کل ضریب ها حذف و تمام ضریب ها یکسان شود ؟", vbYesNo, "یکسان نمودن ضریب ها") <> vbYes Then Exit Sub
        sqlExecute("delete zarib_hazineh_in_kala where bayegani='" & sal_mali & "'")
        sqlExecute("delete tolid_part where bayegani='" & sal_mali & "' and kod_kala_tolidi not in (select kod_tabdili   from tabdili_tolid where bayegani='" & sal_mali & "')")
        grid_ril_zarib = False
        zarib_hazineh_tolid(1)
        refresh()
        update_frosh_ok = False
        sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
        mohasebeh_ght_tolid()
        sakht_label_frosh_rafteh(0)
        grid_ril_zarib = False
        zarib_hazineh_tolid(1)

    End Sub

    ''' <summary>
    ''' Breakdown of a finished production in grid6. Material rows (noe 0) come from noe_frosh 7
    ''' sales with fild_baz = serial_tolid, and cost rows (noe 1) come from tolid_hazineh with
    ''' id_tolid = kod_sakhteh. Ordering puts materials first. Material arzesh_joz is divided by
    ''' tedad.Text, so that box must be filled first.
    ''' </summary>
    Private Sub data_grid6(kod_sakhteh As Double, serial_tolid As Double)
        grid6.ItemsSource = databasetable("SELECT  0 as noe,  'مواد مصرفی' as name_hazineh, dbo.frosh.id, dbo.frosh.frosh_shomareh_factor, dbo.frosh.tarikh_frosh, dbo.kala.name, 'مواد مصرفی = به مقدار '+dbo.format_number(dbo.frosh.tedad) + ' فی ' + dbo.format_number((isnull(dbo.frosh.arzesh_kol,0)/nullif(dbo.frosh.tedad,0))) as sharh,dbo.frosh.arzesh_kol as debit, dbo.frosh.arzesh_kol ,  case when dbo.mandeh_kala_ta_tarikh(dbo.frosh.bayegani,dbo.frosh.kod_kala,dbo.frosh.tarikh_frosh)<0 then 'کسری مواد مصرفی ='+dbo.format_number(-dbo.mandeh_kala_ta_tarikh(dbo.frosh.bayegani,dbo.frosh.kod_kala,dbo.frosh.tarikh_frosh)) else '' end  as sharh_tashim,arzesh_kol /nullif(" & tedad.Text & ",0) as arzesh_joz  FROM  dbo.frosh LEFT OUTER JOIN  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod " & _
                                    "WHERE  (dbo.frosh.bayegani = '" & sal_mali & "') AND (dbo.frosh.noe_frosh = 7) AND (dbo.frosh.fild_baz = " & serial_tolid & ") " & _
                                    " union all SELECT  1 as noe,'هزینه های تکمیلی' as name_hazineh,dbo.tolid_hazineh.id_tolid, dbo.tolid_hazineh.shomareh_sanad, dbo.tolid_hazineh.tarikh_sanad,  dbo.tafzil.name,isnull(hesab.sharh,'شماره این سند عوض شده است '),    hesab.debit, dbo.tolid_hazineh.ril_hazineh,case when dbo.tolid_hazineh.noe=2  and dbo.tolid_hazineh.ril_hazineh <0 then 'اشتباه تاریخ' when  dbo.tolid_hazineh.noe=2 then 'هزینه مستقیم'  when dbo.tolid_hazineh.noe=3 then 'مشترک گروه' else 'مشترک کل' end as noe_hazineh,dbo.tolid_hazineh.ril_hazineh/nullif(dbo.tolid_part.tedad_tolid,0) as arzesh_joz " & _
                                    " FROM  dbo.tolid_hazineh LEFT OUTER JOIN  dbo.kala ON dbo.tolid_hazineh.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN dbo.tolid_part ON dbo.tolid_hazineh.id_tolid  = dbo.tolid_part.tolid_id and dbo.tolid_hazineh.party  = dbo.tolid_part.name_party LEFT OUTER JOIN " & _
                                    " dbo.tafzil ON dbo.tolid_hazineh.kod_hazineh = dbo.tafzil.id LEFT OUTER JOIN  (SELECT  id, id_other, tarikh, shomareh, shomareh_auto, moi_id, tafzil_1, tafzil_2, tafzil_3, modir_id, noe, shomareh_factor, tarikh_factor, kod_hesabdar, sabt, tarikh_eslah_sanad, kod_eslah_konandeh,  " & _
                                    " sharh, debit, credit, vazn, vazn_darsadi, tedad, ojrat, atf, bayegani, shomareh_update, sabt_kol FROM dbo.hesab_asnad_auto WHERE  (bayegani = '" & sal_mali & "') " & _
                                    " and noe <>10 and (moi_id = (SELECT  TOP (1) id  FROM dbo.hesab_moi WHERE (sanad_auto = 700)))) AS hesab  ON dbo.tolid_hazineh.kod_tafzil = hesab.tafzil_2 AND dbo.tolid_hazineh.shomareh_sanad = hesab.id " & _
                                    "WHERE (dbo.tolid_hazineh.bayegani = N'" & sal_mali & "'    AND dbo.tolid_hazineh.id_tolid=" & kod_sakhteh & ") order by noe,tarikh_frosh")
    End Sub

    ''' <summary>
    ''' Breakdown of an in-progress production. Materials are estimated from the formula at today's
    ''' unit price: price 25 with tedad_tabdil 10 and tedad 4 gives mavad_vahed 10, and 50 units
    ''' give a debit of 500. Cost rows come from the table function and keep only non-zero amounts
    ''' with id_tolid = 1. Each cost is divided by tedad.
    ''' </summary>
    Private Sub data_grid6_darjarian(kod_tabdili As String, party As String, tedad As Integer)
        grid6.ItemsSource = databasetable("SELECT 0 as noe,  'مواد مصرفی' as name_hazineh, 0 as id, 0 as frosh_shomareh_factor, '" & tarikh_roz_sal() & "' as tarikh_frosh, tabdili.name,'مصرف ' + dbo.format_number(dbo.tolid_part.tedad_tolid /nullif( tabdili.tedad_tabdil,0)* tabdili.tedad)+ ' ' + tabdili.name as sharh,tabdili.mavad_vahed * dbo.tolid_part.tedad_tolid AS debit, " & _
                                          "tabdili.mavad_vahed * dbo.tolid_part.tedad_tolid AS arzesh_kol,'هزینه مستقیم' as sharh_tashim,tabdili.mavad_vahed as arzesh_joz FROM  dbo.tolid_part LEFT OUTER JOIN (SELECT        dbo.tabdili_tolid.id, dbo.tabdili_tolid.kod_tabdili, dbo.tabdili_tolid.kod_kala, dbo.tabdili_tolid.kod_anbar, dbo.tabdili_tolid.tedad_tabdil, dbo.tabdili_tolid.tedad, dbo.tabdili_tolid.bayegani, " & _
                                          " dbo.tabdili_tolid.sahm_ril, dbo.fi_vahed_mavad_masrafi(dbo.tabdili_tolid.bayegani, N'" & tarikh_roz_sal() & "', dbo.tabdili_tolid.kod_kala) / NULLIF (dbo.tabdili_tolid.tedad_tabdil, 0)  * dbo.tabdili_tolid.tedad AS mavad_vahed, dbo.kala.name  FROM  dbo.tabdili_tolid LEFT OUTER JOIN  dbo.kala ON dbo.tabdili_tolid.kod_kala = dbo.kala.full_kod " & _
                                          " WHERE        (dbo.tabdili_tolid.kod_tabdili = N'" & sql_matn(kod_tabdili) & "')) AS tabdili ON dbo.tolid_part.bayegani = tabdili.bayegani AND dbo.tolid_part.kod_kala_tolidi = tabdili.kod_tabdili  WHERE  (dbo.tolid_part.kod_kala_tolidi = N'" & sql_matn(kod_tabdili) & "') AND (dbo.tolid_part.name_party = N'" & sql_matn(party) & "') AND (dbo.tolid_part.bayegani = N'" & sal_mali & "')  union all SELECT  1 as noe,    'هزینه های تکمیلی' as name_hazineh,    tolid_hazineh.id_tolid, tolid_hazineh.shomareh_sanad, tolid_hazineh.tarikh_sanad,  dbo.tafzil.name,isnull(tolid_hazineh.sharh,'شماره این سند عوض شده است '),    tolid_hazineh.debit, tolid_hazineh.ril_hazineh,case when tolid_hazineh.noe=2  and tolid_hazineh.ril_hazineh <0 then 'اشتباه تاریخ' when  tolid_hazineh.noe=2 then 'هزینه مستقیم'  when tolid_hazineh.noe=3 then 'مشترک گروه' else 'مشترک کل' end as noe_hazineh,tolid_hazineh.ril_hazineh /" & tedad & " as arzesh_joz " & _
                                          " FROM  dbo.sahm_hazineh_kalay_tolidi_dar_jarian('" & sal_mali & "','" & sql_matn(kod_tabdili) & "',N'" & sql_matn(party) & "') as   tolid_hazineh LEFT OUTER JOIN   dbo.kala ON tolid_hazineh.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN  dbo.tolid_part ON tolid_hazineh.id_tolid  = dbo.tolid_part.tolid_id  LEFT OUTER JOIN " & _
                                          " dbo.tafzil ON tolid_hazineh.kod_hazineh = dbo.tafzil.id  WHERE (tolid_hazineh.bayegani = N'" & sal_mali & "'    AND tolid_hazineh.id_tolid=1  and tolid_hazineh.ril_hazineh<>0) ")

    End Sub

    ''' <summary>
    ''' Loads the selected part's fields one query at a time. tedad.Text is set before data_grid6
    ''' reads it.
    ''' </summary>
    Private Sub combo_sakhteh_SelectedIndexChanged(sender As Object, e As System.Windows.RoutedEventArgs) Handles combo_sakhteh.SelectedIndexChanged
        If combo_sakhteh.SelectedIndex < 0 Then Exit Sub
        tedad.Text = tak_Data("select tedad_tolid from tolid_part where bayegani ='" & sal_mali & "' and id=" & combo_sakhteh.value_combo)
        az_tarikh.Text = tak_Data("select tarikh_az from tolid_part where bayegani ='" & sal_mali & "' and id=" & combo_sakhteh.value_combo)
        ta_tarikh.Text = tak_Data("select tarikh_ta from tolid_part where bayegani ='" & sal_mali & "' and id=" & combo_sakhteh.value_combo)
        Dim kod_sakhteh As String = tak_Data("select tolid_id from tolid_part where bayegani ='" & sal_mali & "' and id=" & combo_sakhteh.value_combo)
        Dim serial_tolid As String = tak_Data("select serial_tolid from tolid_part where bayegani ='" & sal_mali & "' and id=" & combo_sakhteh.value_combo)

        Dim kod_tabdili As String = tak_Data("select kod_kala_tolidi from tolid_part where bayegani ='" & sal_mali & "' and id=" & combo_sakhteh.value_combo)
        Dim party2 As String = tak_Data("select name_party from tolid_part where bayegani ='" & sal_mali & "' and id=" & combo_sakhteh.value_combo)

        ' The comparison is on text, so "12" > "0" is True while "0" is not. A finished part goes
        ' to data_grid6 and an in-progress part goes to data_grid6_darjarian.
        If kod_sakhteh > "0" Then
            data_grid6(kod_sakhteh, serial_tolid)
        Else
            ' tedad.EditValue is converted to Integer for the per-unit division.
            data_grid6_darjarian(kod_tabdili, party2, tedad.EditValue)
        End If
    End Sub

    ''' <summary>
    ''' For cost rows (noe = 1), builds a daryaft_sayer control at the row's date and the form's
    ''' size and assigns it to a Win_Nemoneh. Material rows only create a tabdili_tolid instance.
    ''' Errors are ignored.
    ''' </summary>
    Private Sub grid6_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid6.MouseDoubleClick
        Try


            If CType(grid6.CurrentItem, DataRowView)("noe") = 1 Then
                Dim rir As New daryaft_sayer
                rir.tarikh_persianDatePicker.text = (CType(grid6.CurrentItem, DataRowView)("tarikh_frosh"))
                rir.noe = 0
                rir.Height = Me.Height
                rir.Width = Me.Width
                Dim det As New Win_Nemoneh
                det.user_control = rir
            Else
                Dim myform As New tabdili_tolid
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Toggles grouping by drag on grid6.
    ''' </summary>
    Private Sub image_filter_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_filter.MouseDown
        If view6.ShowGroupPanel = True Then
            view6.ShowGroupPanel = False
        Else
            view6.ShowGroupPanel = True
        End If
    End Sub

    ''' <summary>
    ''' F8 copies the value in column index 4, the first coefficient column, into the current column
    ''' for every visible row, after a confirmation. It walks visible row handles 0 through
    ''' VisibleRowCount − 1.
    ''' </summary>
    Private Sub grid2_KeyDown(sender As Object, e As KeyEventArgs) Handles grid2.KeyDown
        If e.Key = Key.F8 Then
            If msgbox_eslah("آيا مايليد کل ضریب هااین ستون مشابه با ضریب های ستون اول شود ؟", MsgBoxStyle.YesNo, "یکسان نمودن ضریب های این ستون با ستون اول") <> Windows.MessageBoxResult.Yes Then Exit Sub

            For k As Integer = 0 To grid2.VisibleRowCount - 1

                grid2.SetCellValue(k, grid2.CurrentColumn.FieldName, grid2.GetCellValue(k, grid2.Columns(4).FieldName).ToString)
            Next
        End If
    End Sub
End Class
