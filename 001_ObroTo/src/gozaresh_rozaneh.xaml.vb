' Runs a report window that reads the frosh, kharid, daryaft, pardakht and hesab_asnad_auto tables
' for one day, one month or a date range, lists the matching rows in a DevExpress grid and shows
' seven period totals in labels. Three fields decide what is shown: _noe picks the source (1 to
' 6), _noe_mah picks the period (1 day, 2 month, 3 range) and _noe_kol picks one row per line or
' one row per party and invoice. Each handler that changes those fields calls namayesh, which
' rebuilds the _where_* filter strings and the grid. Most of them then call jam, which reuses
' those same strings for the totals, so jam has to run after namayesh. Double-clicking a row
' copies its number and date into shared variables and then sets wind_nemoneh_box.Text.
Imports System.Windows.Forms
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Public Class gozaresh_rozaneh

    ''' <summary>
    ''' Backing field for name_ashkhas. It is read only in the Loaded handler, so a caller has to
    ''' set the property before the window loads for it to preselect a party and open the range
    ''' view.
    ''' </summary>
    Private _name_ashkhas As String = ""
    Public Property name_ashkhas() As String
        Get
            Return _name_ashkhas
        End Get
        Set(ByVal value As String)
            _name_ashkhas = value
        End Set
    End Property

    ''' <summary>
    ''' Source selector read by namayesh and grid_MouseDoubleClick: 1 frosh, 2 kharid, 3 daryaft, 4
    ''' pardakht, 5 hesab_asnad_auto rows whose moi_id starts with 6, 7 or 8, and 6 hesab_asnad_auto
    ''' rows for the moi_id returned by the sanad_auto=629 lookup. It starts at 1, so the first
    ''' display lists frosh rows.
    ''' </summary>
    Private _noe As Integer = 1
    ''' <summary>
    ''' Party filter fragments, each starting with " and ". namayesh clears and rebuilds them on
    ''' every call and appends them to its WHERE clauses, and jam appends them to its totals. They
    ''' stay empty whenever no party code is set.
    ''' </summary>
    Private _where_frosh As String = ""
    Private _where_kharid As String = ""
    Private _where_daryaft As String = ""
    Private _where_pardakht As String = ""
    Private _where_sood As String = ""
    ''' <summary>
    ''' Party code taken from comboashkhas.value_combo. It is compared as a string against "0", so
    ''' both "" and "0" mean no party filter. namayesh forces it to "0" for sources 5 and 6.
    ''' </summary>
    Private kod_ashkhas As String = ""
    ''' <summary>
    ''' Period selector: 1 is the single date in tarikh1, 2 is the month held in tarikh_mah, and 3
    ''' is the range az_tarikh..ta_tarikh. titl_bala_PreviewMouseDown cycles it 1, 2, 3, 1; the
    ''' other handlers set it directly.
    ''' </summary>
    Private _noe_mah As Integer = 1
    ''' <summary>
    ''' True selects the grouped queries, which give one row per party name and invoice number with
    ''' summed amounts. False selects one row per line. Only the frosh and kharid branches of
    ''' namayesh read it; jam never does.
    ''' </summary>
    Private _noe_kol As Boolean = True
    ''' <summary>
    ''' The first seven characters of a yyyy/mm/dd date, compared with left(date column,7) in the
    ''' monthly queries and totals. titl_bala_PreviewMouseDown and button_mah_Click set it. Until
    ''' one of them runs it is Nothing, and monthly mode can only be reached through those two.
    ''' </summary>
    Private tarikh_mah As String
    ''' <summary>
    ''' True while image_group_MouseDown has hidden the detail columns; each click flips it.
    ''' </summary>
    Private group_show As Boolean
    ''' <summary>
    ''' Becomes True after the first image_group_MouseDown, so that handler switches to ungrouped
    ''' rows only once.
    ''' </summary>
    Private start_group As Boolean

    ''' <summary>
    ''' Doubles every single quote so that a value can sit inside the '...' or N'...' literals of
    ''' the concatenated SQL without ending them early. For example, a'b becomes a''b, which SQL
    ''' Server reads back as a'b.
    ''' </summary>
    Private Function sql_matn(ByVal matn As String) As String
        Return Replace(matn, "'", "''")
    End Function

    ''' <summary>
    ''' The image and its total label both switch to source 1. Only the grid is rebuilt: jam does
    ''' not read _noe, and with _noe 1 to 4 namayesh leaves kod_ashkhas as it was, so the totals
    ''' already shown still apply.
    ''' </summary>
    Private Sub image_frosh_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_frosh.MouseDown, lab_frosh.MouseDown
        _noe = 1
        namayesh()
    End Sub

    ''' <summary>
    ''' Same pattern as the sale handler, for source 2 (kharid rows).
    ''' </summary>
    Private Sub image_kharid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_kharid.MouseDown, lab_kharid.MouseDown
        _noe = 2
        namayesh()
    End Sub
    ''' <summary>
    ''' Source 3 (daryaft rows); the totals are not recomputed, for the same reason as above.
    ''' </summary>
    Private Sub image_daryaft_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_daryaft.MouseDown, lab_daryaft.MouseDown
        _noe = 3
        namayesh()
    End Sub
    ''' <summary>
    ''' Source 4 (pardakht rows); only the grid changes.
    ''' </summary>
    Private Sub image_pardakht_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_pardakht.MouseDown, lab_pardakht.MouseDown
        _noe = 4
        namayesh()
    End Sub

    ''' <summary>
    ''' For source 5, namayesh sets kod_ashkhas to "0" and empties every _where_* string, so the
    ''' combo text is cleared to match. jam then recomputes all seven totals without a party filter.
    ''' </summary>
    Private Sub buton_hazineh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles buton_hazineh.Click
        _noe = 5
        comboashkhas.Text = ""
        namayesh()
        jam()
    End Sub
    ''' <summary>
    ''' Source 6 behaves the same way: the combo is cleared, namayesh drops the party filter, and
    ''' jam recomputes the totals without it.
    ''' </summary>
    Private Sub buton_daramad_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles buton_daramad.Click
        _noe = 6
        comboashkhas.Text = ""
        namayesh()
        jam()
    End Sub

    Private Sub gozaresh_rozaneh_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Default day is tarikh_roz, clamped to payan_sal_mali by plain string comparison. With
        ' same-width yyyy/mm/dd text the lexical order matches calendar order, so a current date
        ' past that end shows that end date instead.
        Dim tar As String = tarikh_roz
        If tar > payan_sal_mali Then
            tar = payan_sal_mali
        End If
        tarikh1.text = tar

        ' The range view defaults to shoroe_sal..payan_sal until the user edits az_tarikh or
        ' ta_tarikh.
        az_tarikh.text = shoroe_sal
        ta_tarikh.text = payan_sal
        ' Pressing Enter in the year box of tarikh1 refreshes both the grid and the totals through
        ' tarikh_1_t_sal_KeyDown. The handler is attached here in code rather than with a Handles
        ' clause.
        AddHandler tarikh1.t_sal.KeyDown, AddressOf tarikh_1_t_sal_KeyDown

        ' A preset party name is put into the combo and its code is read back into kod_ashkhas.
        ' _noe_mah is set to 2 because titl_bala_PreviewMouseDown adds 1 before acting, so it
        ' lands on 3 and opens the range view with the party panel visible. A name that is Nothing
        ' or "" fails the > "" test and takes the else branch.
        If _name_ashkhas > "" Then
            comboashkhas.Text = _name_ashkhas
            kod_ashkhas = comboashkhas.value_combo
            _noe_mah = 2
            titl_bala_PreviewMouseDown(Nothing, Nothing)
        Else
            ' Without a preset party, the initial daily view (_noe_mah 1) for tarikh1's date is
            ' shown together with its totals.
            namayesh()
            jam()
        End If
    End Sub

    ''' <summary>
    ''' Builds one SELECT for the current _noe, _noe_mah and _noe_kol, binds its rows to the grid,
    ''' then adjusts the columns and the period labels. The _where_* strings it leaves behind are
    ''' what jam filters by, so callers run it before jam.
    ''' </summary>
    Private Sub namayesh(Optional ByVal noe_group As Integer = 1)
        Try
            ' Drops any grouping from the previous result before the bound columns change.
            grid.ClearGrouping()


            ' The filters are reset on every call so that a party code cleared since the last call
            ' does not linger in either the grid or jam's totals.
            _where_frosh = ""
            _where_kharid = ""
            _where_daryaft = ""
            _where_pardakht = ""
            _where_sood = ""

            ' The source 5 and 6 queries append no party filter, and forcing the code to "0" also
            ' keeps jam's totals unfiltered. The "0" stays in kod_ashkhas after switching back to
            ' sources 1 to 4, until button_namayesh_Click or Loaded reads the combo again.
            If _noe = 5 Or _noe = 6 Then
                kod_ashkhas = "0"
            End If
            ' String comparison: "" and "0" are not greater than "0", while a code such as "1005"
            ' is. Only a real code adds the filters, and each fragment targets the party column of
            ' its own table.
            If kod_ashkhas > "0" Then

                _where_frosh = " and dbo.frosh.kod_kharidar ='" & sql_matn(kod_ashkhas) & "'"
                _where_kharid = " and dbo.kharid.kod_froshandeh ='" & sql_matn(kod_ashkhas) & "'"
                _where_daryaft = " and dbo.daryaft.kod_pardakht_konandeh ='" & sql_matn(kod_ashkhas) & "'"
                _where_pardakht = " and dbo.pardakht.kod_daryaft_konandeh ='" & sql_matn(kod_ashkhas) & "'"
                _where_sood = " and dbo.frosh.kod_kharidar ='" & sql_matn(kod_ashkhas) & "'"

            End If


            ' Every combination of _noe 1 to 6 and _noe_mah 1 to 3 has a branch below that assigns
            ' this string.
            Dim sql As String = ""
            Select Case _noe

                Case 1
                    ' Every frosh query keeps only rows with kod_kharidar above 1000, a kod_kala
                    ' whose first three characters are not 999, and a noe_frosh other than 7 or 8.
                    ' The same conditions appear in jam's sale total.
                    lab_titr.Content = "فروش"
                    If _noe_mah = 2 Then
                        If _noe_kol = False Then
                            ' Monthly detail view, one row per frosh line. "فی" is ojrat_ril
                            ' divided by vazn when arzesh_roz_tala is positive, and arzesh_kol
                            ' divided by tedad otherwise. NULLIF turns a zero divisor into NULL,
                            ' so the cell is empty instead of raising a division error. For
                            ' example, ojrat_ril 600000 with vazn 3 gives 200000. "مبلغ" uses the
                            ' same switch between ojrat_ril and arzesh_kol.
                            sql = "SELECT" & "  'فروش' AS نوع,kod_anbar as [کد انبار],dbo.frosh.tarikh_frosh as تاریخ, dbo.tafzil_hesab.name AS [نام خریدار], dbo.frosh.frosh_shomareh_factor AS [شماره فاکتور], dbo.kala.name AS [نام کالا], dbo.frosh.vazn AS وزن, dbo.frosh.tedad AS تعداد,convert(decimal(16,0) ,case when arzesh_roz_tala>0 then dbo.frosh.ojrat_ril / NULLIF (dbo.frosh.vazn, 0)  else  dbo.frosh.arzesh_kol / NULLIF (dbo.frosh.tedad, 0) end ) AS فی,  dbo.frosh.ojrat_ril AS اجرت, " & _
                                                " case when  dbo.frosh.arzesh_roz_tala>0 then   dbo.frosh.ojrat_ril else  dbo.frosh.arzesh_kol end  AS [مبلغ], dbo.frosh.sharh_kala_dar_in_kharid AS [شرح فروش], tafzil_hesab_1.name AS [فروشنده] FROM  " & _
                                                "dbo.frosh LEFT OUTER JOIN " & _
                                                " dbo.tafzil_hesab ON dbo.frosh.kod_kharidar = dbo.tafzil_hesab.id LEFT OUTER JOIN  " & _
                                                " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.frosh.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                                " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod WHERE   " & _
                                                "  dbo.frosh.kod_kharidar>1000 and    (left(dbo.frosh.tarikh_frosh,7) = N'" & sql_matn(tarikh_mah) & "')    " & _
                                                "  and left(dbo.frosh.kod_kala,3)<>999 and not dbo.frosh.noe_frosh in (7,8) " & _where_frosh


                        Else

                            ' Grouped version: GROUP BY party name and invoice number, with the
                            ' other columns wrapped in MAX and the amount in SUM. Two lines of one
                            ' invoice worth 300000 and 500000 therefore become a single row of
                            ' 800000.
                            sql = "SELECT" & "  'فروش' AS نوع,max(kod_anbar) as [کد انبار],max(dbo.frosh.tarikh_frosh) as تاریخ, dbo.tafzil_hesab.name AS [نام خریدار], dbo.frosh.frosh_shomareh_factor AS [شماره فاکتور], SUM(CASE WHEN dbo.frosh.arzesh_roz_tala > 0 THEN dbo.frosh.ojrat_ril ELSE dbo.frosh.arzesh_kol END)  AS مبلغ, MAX(dbo.frosh.sharh_kala_dar_in_kharid) AS [شرح فروش], MAX(tafzil_hesab_1.name) AS [فروشنده] FROM           " & _
                                              " dbo.frosh LEFT OUTER JOIN " & _
                                              " dbo.tafzil_hesab ON dbo.frosh.kod_kharidar = dbo.tafzil_hesab.id LEFT OUTER JOIN " & _
                                              " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.frosh.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                              " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod WHERE  dbo.frosh.kod_kharidar>1000 and     (left(dbo.frosh.tarikh_frosh,7) = N'" & sql_matn(tarikh_mah) & "')  " & _
                                              " AND (LEFT(dbo.frosh.kod_kala, 3) <> 999  and not dbo.frosh.noe_frosh in (7,8) )  " & _where_frosh & _
                                           " GROUP BY dbo.tafzil_hesab.name, dbo.frosh.frosh_shomareh_factor "
                        End If


                    End If
                    If _noe_mah = 3 Then
                        If _noe_kol = False Then
                            ' Range variant: the columns are the same, but the dates are compared
                            ' as text with BETWEEN. Both ends are inclusive, and the ordering
                            ' relies on the fixed yyyy/mm/dd layout.
                            sql = "SELECT  " & " 'فروش' AS نوع,kod_anbar as [کد انبار],dbo.frosh.tarikh_frosh as تاریخ, dbo.tafzil_hesab.name AS [نام خریدار], dbo.frosh.frosh_shomareh_factor AS [شماره فاکتور], dbo.kala.name AS [نام کالا], dbo.frosh.vazn AS وزن, dbo.frosh.tedad AS تعداد,convert(decimal(16,0) ,case when arzesh_roz_tala>0 then dbo.frosh.ojrat_ril / NULLIF (dbo.frosh.vazn, 0)  else  dbo.frosh.arzesh_kol / NULLIF (dbo.frosh.tedad, 0) end ) AS فی,  dbo.frosh.ojrat_ril AS اجرت, " & _
                                             " case when  dbo.frosh.arzesh_roz_tala>0 then   dbo.frosh.ojrat_ril else  dbo.frosh.arzesh_kol end AS [مبلغ], dbo.frosh.sharh_kala_dar_in_kharid AS [شرح فروش], tafzil_hesab_1.name AS [فروشنده] FROM  " & _
                                             " dbo.frosh LEFT OUTER JOIN " & _
                                             " dbo.tafzil_hesab ON dbo.frosh.kod_kharidar = dbo.tafzil_hesab.id LEFT OUTER JOIN  " & _
                                             " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.frosh.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                             " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod WHERE    " & _
                                             " dbo.frosh.kod_kharidar>1000 and     (dbo.frosh.tarikh_frosh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "' )   " & _
                                             "   and left(dbo.frosh.kod_kala,3)<>999   and not dbo.frosh.noe_frosh in (7,8)  " & _where_frosh

                        Else
                            ' Grouped range variant; it is the same grouping as the monthly one,
                            ' with the BETWEEN date test.
                            sql = "SELECT  " & " 'فروش' AS نوع,max(kod_anbar) as [کد انبار],max(dbo.frosh.tarikh_frosh) as تاریخ, dbo.tafzil_hesab.name AS [نام خریدار], dbo.frosh.frosh_shomareh_factor AS [شماره فاکتور], SUM(CASE WHEN dbo.frosh.arzesh_roz_tala > 0 THEN dbo.frosh.ojrat_ril ELSE dbo.frosh.arzesh_kol END)  AS مبلغ, MAX(dbo.frosh.sharh_kala_dar_in_kharid) AS [شرح فروش], MAX(tafzil_hesab_1.name) AS [فروشنده] FROM           " & _
                                             " dbo.frosh LEFT OUTER JOIN " & _
                                             " dbo.tafzil_hesab ON dbo.frosh.kod_kharidar = dbo.tafzil_hesab.id LEFT OUTER JOIN " & _
                                             " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.frosh.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                             " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod WHERE    " & _
                                             " dbo.frosh.kod_kharidar>1000 and     (dbo.frosh.tarikh_frosh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "' )    " & _
                                           " AND (LEFT(dbo.frosh.kod_kala, 3) <> 999  and not dbo.frosh.noe_frosh in (7,8) )  " & _where_frosh & _
                                           " GROUP BY dbo.tafzil_hesab.name, dbo.frosh.frosh_shomareh_factor "
                        End If


                    End If
                    If _noe_mah = 1 Then
                        If _noe_kol = False Then
                            ' Daily detail view. It has no "تاریخ" column, so
                            ' grid_SelectedItemChanged cannot move tarikh1 here. When
                            ' vahed_andazeh_giri_dovom is set, tedad is shown as "مقدار" and
                            ' "تعداد" comes from dbo.tedad_kala_kol_joz(ojrat_ril, kod_kala). The
                            ' alignment and display formatting below cover both captions.
                            If vahed_andazeh_giri_dovom Then
                                sql = "SELECT  " & " 'فروش' AS نوع, kod_anbar as [کد انبار], dbo.tafzil_hesab.name AS [نام خریدار], dbo.frosh.frosh_shomareh_factor AS [شماره فاکتور], dbo.kala.name AS [نام کالا], dbo.frosh.vazn AS وزن, dbo.frosh.tedad AS مقدار, " & _
                                           " dbo.tedad_kala_kol_joz(ojrat_ril,kod_kala) as تعداد,convert(decimal(16,0) ,case when arzesh_roz_tala>0 then dbo.frosh.ojrat_ril / NULLIF (dbo.frosh.vazn, 0)  else  dbo.frosh.arzesh_kol / NULLIF (dbo.frosh.tedad, 0) end ) AS فی,  dbo.frosh.ojrat_ril AS اجرت, " & _
                                           " case when  dbo.frosh.arzesh_roz_tala>0 then   dbo.frosh.ojrat_ril else  dbo.frosh.arzesh_kol end AS [مبلغ], dbo.frosh.sharh_kala_dar_in_kharid AS [شرح فروش], tafzil_hesab_1.name AS [فروشنده] FROM  " & _
                                           " dbo.frosh LEFT OUTER JOIN " & _
                                           " dbo.tafzil_hesab ON dbo.frosh.kod_kharidar = dbo.tafzil_hesab.id LEFT OUTER JOIN  " & _
                                           " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.frosh.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                           " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod WHERE    dbo.frosh.kod_kharidar>1000 and    " & _
                                           "  (dbo.frosh.tarikh_frosh = N'" & sql_matn(tarikh1.text) & "')  " & _
                                           "  and left(dbo.frosh.kod_kala,3)<>999  and not dbo.frosh.noe_frosh in (7,8)  " & _where_frosh
                            Else

                                sql = "SELECT  " & " 'فروش' AS نوع, kod_anbar as [کد انبار], dbo.tafzil_hesab.name AS [نام خریدار], dbo.frosh.frosh_shomareh_factor AS [شماره فاکتور], dbo.kala.name AS [نام کالا], dbo.frosh.vazn AS وزن, dbo.frosh.tedad AS تعداد,convert(decimal(16,0) ,case when arzesh_roz_tala>0 then dbo.frosh.ojrat_ril / NULLIF (dbo.frosh.vazn, 0)  else  dbo.frosh.arzesh_kol / NULLIF (dbo.frosh.tedad, 0) end ) AS فی,  dbo.frosh.ojrat_ril AS اجرت, " & _
                                           " case when  dbo.frosh.arzesh_roz_tala>0 then   dbo.frosh.ojrat_ril else  dbo.frosh.arzesh_kol end AS [مبلغ], dbo.frosh.sharh_kala_dar_in_kharid AS [شرح فروش], tafzil_hesab_1.name AS [فروشنده] FROM  " & _
                                           " dbo.frosh LEFT OUTER JOIN " & _
                                           " dbo.tafzil_hesab ON dbo.frosh.kod_kharidar = dbo.tafzil_hesab.id LEFT OUTER JOIN  " & _
                                           " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.frosh.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                           " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod WHERE    " & _
                                           " dbo.frosh.kod_kharidar>1000 and     " & _
                                           "  (dbo.frosh.tarikh_frosh = N'" & sql_matn(tarikh1.text) & "')  " & _
                                           "  and left(dbo.frosh.kod_kala,3)<>999  and not dbo.frosh.noe_frosh in (7,8)  " & _where_frosh

                            End If
                        Else
                            ' Daily grouped view: one row per party and invoice for tarikh1's
                            ' date, with no date column.
                            sql = "SELECT   " & "      'فروش' AS نوع, max(kod_anbar) as [کد انبار], dbo.tafzil_hesab.name AS [نام خریدار], dbo.frosh.frosh_shomareh_factor AS [شماره فاکتور], SUM(CASE WHEN dbo.frosh.arzesh_roz_tala > 0 THEN dbo.frosh.ojrat_ril ELSE dbo.frosh.arzesh_kol END)  AS مبلغ, MAX(dbo.frosh.sharh_kala_dar_in_kharid) AS [شرح فروش], MAX(tafzil_hesab_1.name) AS [فروشنده] FROM          " & _
                                         "  dbo.frosh LEFT OUTER JOIN " & _
                                         " dbo.tafzil_hesab ON dbo.frosh.kod_kharidar = dbo.tafzil_hesab.id LEFT OUTER JOIN " & _
                                         " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.frosh.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                         " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod WHERE   dbo.frosh.kod_kharidar>1000 and        " & _
                                             "  (dbo.frosh.tarikh_frosh = N'" & sql_matn(tarikh1.text) & "')   AND (LEFT(dbo.frosh.kod_kala, 3) <> 999  and not dbo.frosh.noe_frosh in (7,8) )  " & _where_frosh & _
                                          " GROUP BY dbo.tafzil_hesab.name, dbo.frosh.frosh_shomareh_factor "
                        End If


                    End If

                Case 2
                    ' Every kharid query drops rows with a non-zero mojodi_aval_doreh (NULL counts
                    ' as 0), a kod_kala starting with 999, a kod_froshandeh of 1000 or less, and
                    ' kod_noe_kharid 103.
                    lab_titr.Content = "خرید"
                    If _noe_mah = 2 Then
                        If _noe_kol = False Then
                            ' Monthly kharid detail. "فی" follows the same vazn or tedad division
                            ' as the frosh queries, but it is converted to int rather than to
                            ' decimal(16,0). "مبلغ" switches to ojrat_ril when arzesh_roz_tala is
                            ' positive.
                            sql = "SELECT " & "'خرید' as نوع,kod_anbar as [کد انبار],dbo.kharid.tarikh as تاریخ, dbo.tafzil_hesab.name AS [نام فروشنده], dbo.kharid.shomareh_factor AS [شماره فاکتور], dbo.kharid.vazn AS وزن, dbo.kharid.tedad AS تعداد,case when arzesh_roz_tala>0 then  convert(int,(dbo.kharid.ojrat_ril / NULLIF (dbo.kharid.vazn, 0))) else  convert(int,(dbo.kharid.arzesh_kol / NULLIF (dbo.kharid.tedad, 0))) end AS فی,  dbo.kharid.ojrat_ril AS اجرت, " & _
                                                " case when  dbo.kharid.arzesh_roz_tala>0 then   dbo.kharid.ojrat_ril else  dbo.kharid.arzesh_kol end AS [مبلغ], dbo.kharid.sharh_kala_dar_in_kharid AS [شرح خرید], tafzil_hesab_1.name AS [نام ثبت کننده] FROM  " & _
                                                "dbo.kharid LEFT OUTER JOIN  " & _
                                                " dbo.tafzil_hesab ON dbo.kharid.kod_froshandeh  = dbo.tafzil_hesab.id LEFT OUTER JOIN  " & _
                                                "  dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.kharid.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                                " dbo.kala ON dbo.kharid.kod_kala = dbo.kala.full_kod WHERE  " & _
                                                " (left(dbo.kharid.tarikh,7) =  N'" & sql_matn(tarikh_mah) & "')     and  isnull(mojodi_aval_doreh,0)=0   and left(dbo.kharid.kod_kala,3)<>999 " & _
                                                "and  dbo.kharid.kod_froshandeh>1000 and not dbo.kharid.kod_noe_kharid=103 " & _where_kharid


                        Else
                            ' Grouped kharid also groups by the recorder name
                            ' (tafzil_hesab_1.name), so an invoice whose lines were entered by two
                            ' recorders yields two rows. The amount here is SUM(arzesh_kol) alone.
                            sql = "SELECT " & "'خرید' as نوع,max(kod_anbar) as [کد انبار],max(dbo.kharid.tarikh) as تاریخ, dbo.tafzil_hesab.name AS [نام فروشنده], dbo.kharid.shomareh_factor AS [شماره فاکتور], SUM(dbo.kharid.arzesh_kol) AS مبلغ, MAX(dbo.kharid.sharh_kala_dar_in_kharid) AS [شرح خرید], " & _
                                                " tafzil_hesab_1.name AS [نام ثبت کننده] FROM  " & _
                                                "dbo.kharid LEFT OUTER JOIN  " & _
                                                " dbo.tafzil_hesab ON dbo.kharid.kod_froshandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN  " & _
                                                " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.kharid.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                                " dbo.kala ON dbo.kharid.kod_kala = dbo.kala.full_kod  WHERE  " & _
                                                " (left(dbo.kharid.tarikh,7) =  N'" & sql_matn(tarikh_mah) & "')  and  isnull(mojodi_aval_doreh,0)=0   " & _
                                                " AND (LEFT(dbo.kharid.kod_kala, 3) <> 999  and   dbo.kharid.kod_froshandeh>1000 and not dbo.kharid.kod_noe_kharid=103 )  " & _where_kharid & _
                                                "  GROUP BY dbo.tafzil_hesab.name, dbo.kharid.shomareh_factor, tafzil_hesab_1.name"
                        End If


                    End If

                    If _noe_mah = 3 Then
                        If _noe_kol = False Then
                            ' Range kharid detail. Here "مبلغ" is arzesh_kol as stored, with no
                            ' ojrat_ril switch, and the date uses BETWEEN on text.
                            sql = "SELECT " & "'خرید' as نوع,kod_anbar as [کد انبار],dbo.kharid.tarikh as تاریخ, dbo.tafzil_hesab.name AS [نام فروشنده], dbo.kharid.shomareh_factor AS [شماره فاکتور], dbo.kala.name AS [نام کالا], dbo.kharid.vazn AS وزن, dbo.kharid.tedad AS تعداد,case when arzesh_roz_tala>0 then  convert(int,(dbo.kharid.ojrat_ril / NULLIF (dbo.kharid.vazn, 0))) else  convert(int,(dbo.kharid.arzesh_kol / NULLIF (dbo.kharid.tedad, 0))) end AS فی,  dbo.kharid.ojrat_ril AS اجرت, dbo.kharid.arzesh_kol AS [مبلغ], dbo.kharid.sharh_kala_dar_in_kharid AS [شرح خرید], " & _
                                                "tafzil_hesab_1.name AS [نام ثبت کننده] FROM  " & _
                                                "dbo.kharid LEFT OUTER JOIN  " & _
                                                " dbo.tafzil_hesab ON dbo.kharid.kod_froshandeh  = dbo.tafzil_hesab.id LEFT OUTER JOIN   " & _
                                                "dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.kharid.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                                " dbo.kala ON dbo.kharid.kod_kala = dbo.kala.full_kod WHERE " & _
                                                " (dbo.kharid.tarikh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "')  and  isnull(mojodi_aval_doreh,0)=0  and left(dbo.kharid.kod_kala,3)<>999  and  dbo.kharid.kod_froshandeh>1000 and not dbo.kharid.kod_noe_kharid=103  " & _where_kharid
                        Else
                            ' Grouped range kharid, with the same GROUP BY columns as the monthly
                            ' grouped query.
                            sql = "SELECT " & "'خرید' as نوع,max(kod_anbar) as [کد انبار],max(dbo.kharid.tarikh) as تاریخ, dbo.tafzil_hesab.name AS [نام فروشنده], dbo.kharid.shomareh_factor AS [شماره فاکتور], SUM(dbo.kharid.arzesh_kol) AS مبلغ, MAX(dbo.kharid.sharh_kala_dar_in_kharid) AS [شرح خرید], " & _
                                                " tafzil_hesab_1.name AS [نام ثبت کننده] FROM " & _
                                                " dbo.kharid LEFT OUTER JOIN  " & _
                                                " dbo.tafzil_hesab ON dbo.kharid.kod_froshandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN  " & _
                                                " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.kharid.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                                " dbo.kala ON dbo.kharid.kod_kala = dbo.kala.full_kod  WHERE  " & _
                                                "(dbo.kharid.tarikh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "') " & _
                                                "and  isnull(mojodi_aval_doreh,0)=0  AND (LEFT(dbo.kharid.kod_kala, 3) <> 999  and   dbo.kharid.kod_froshandeh>1000 and not dbo.kharid.kod_noe_kharid=103 ) " & _where_kharid & _
                                                "  GROUP BY dbo.tafzil_hesab.name, dbo.kharid.shomareh_factor, tafzil_hesab_1.name"
                        End If


                    End If
                    If _noe_mah = 1 Then
                        If _noe_kol = False Then
                            ' Daily kharid detail matched on tarikh1's exact date; it has no
                            ' "تاریخ" column.
                            sql = "SELECT " & "'خرید' as نوع,kod_anbar as [کد انبار], dbo.tafzil_hesab.name AS [نام فروشنده], dbo.kharid.shomareh_factor AS [شماره فاکتور], dbo.kala.name AS [نام کالا], dbo.kharid.vazn AS وزن, dbo.kharid.tedad AS تعداد,case when arzesh_roz_tala>0 then  convert(int,(dbo.kharid.ojrat_ril / NULLIF (dbo.kharid.vazn, 0))) else  convert(int,(dbo.kharid.arzesh_kol / NULLIF (dbo.kharid.tedad, 0))) end AS فی,  dbo.kharid.ojrat_ril AS اجرت, dbo.kharid.arzesh_kol AS [مبلغ], dbo.kharid.sharh_kala_dar_in_kharid AS [شرح خرید], " & _
                                                "tafzil_hesab_1.name AS [نام ثبت کننده] FROM  " & _
                                                "dbo.kharid LEFT OUTER JOIN  " & _
                                                " dbo.tafzil_hesab ON dbo.kharid.kod_froshandeh  = dbo.tafzil_hesab.id LEFT OUTER JOIN   " & _
                                                "dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.kharid.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                                " dbo.kala ON dbo.kharid.kod_kala = dbo.kala.full_kod WHERE " & _
                                                " (dbo.kharid.tarikh =  N'" & sql_matn(tarikh1.text) & "')   and  isnull(mojodi_aval_doreh,0)=0    " & _
                                                " and left(dbo.kharid.kod_kala,3)<>999   and  dbo.kharid.kod_froshandeh>1000 and not dbo.kharid.kod_noe_kharid=103 " & _where_kharid

                        Else
                            ' Daily grouped kharid, grouped by party, invoice number and recorder.
                            sql = "SELECT" & " 'خرید' as نوع,max(kod_anbar) as [کد انبار], dbo.tafzil_hesab.name AS [نام فروشنده], dbo.kharid.shomareh_factor AS [شماره فاکتور], SUM(dbo.kharid.arzesh_kol) AS مبلغ, MAX(dbo.kharid.sharh_kala_dar_in_kharid) AS [شرح خرید], " & _
                                                " tafzil_hesab_1.name AS [نام ثبت کننده] FROM  " & _
                                                "dbo.kharid LEFT OUTER JOIN  " & _
                                                " dbo.tafzil_hesab ON dbo.kharid.kod_froshandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN  " & _
                                                " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.kharid.kod_sandoghdar = tafzil_hesab_1.id LEFT OUTER JOIN " & _
                                                " dbo.kala ON dbo.kharid.kod_kala = dbo.kala.full_kod  WHERE " & _
                                                " (dbo.kharid.tarikh =  N'" & sql_matn(tarikh1.text) & "') " & _
                                                " and  isnull(mojodi_aval_doreh,0)=0  AND (LEFT(dbo.kharid.kod_kala, 3) <> 999  and  dbo.kharid.kod_froshandeh>1000 and not dbo.kharid.kod_noe_kharid=103 ) " & _where_kharid & _
                                                "  GROUP BY dbo.tafzil_hesab.name, dbo.kharid.shomareh_factor, tafzil_hesab_1.name"
                        End If


                    End If

                Case 3
                    ' daryaft queries have no exclusion rules: only the date test and the optional
                    ' party filter apply. The column order differs by period, which changes which
                    ' column the Columns(1) sort at the end applies to.
                    lab_titr.Content = "دریافت"

                    If _noe_mah = 2 Then
                        ' Monthly daryaft. "تاریخ" comes first here, so column index 1 is "نوع".
                        sql = "SELECT  dbo.daryaft.tarikh_ghabz_daryaft as تاریخ,'دریافت' AS نوع, dbo.tafzil_hesab.name AS [نام پرداخت کننده], dbo.daryaft.shomareh_ghabz_daryaft AS [شماره دریافت], " & _
                             "dbo.daryaft.shomareh_chek AS [شماره چک], dbo.daryaft.bank_name AS [نام بانک], " & _
                             "dbo.daryaft.ril AS مبلغ, " & _
                             " dbo.daryaft.sharh AS [شرح دریافت], dbo.daryaft.shomareh_frosh AS [ش فاکتور فروش], tafzil_hesab_1.name AS [نام ثبت کننده] FROM      dbo.daryaft LEFT OUTER JOIN" & _
                             " dbo.tafzil_hesab ON dbo.daryaft.kod_pardakht_konandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN" & _
                             "  dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.daryaft.kod_sandoghdar = tafzil_hesab_1.id  WHERE" & _
                             "   (left(dbo.daryaft.tarikh_ghabz_daryaft,7) = N'" & sql_matn(tarikh_mah) & "')" & _where_daryaft
                    End If
                    If _noe_mah = 3 Then
                        ' Range daryaft: "نوع" comes first, then "تاریخ".
                        sql = "SELECT 'دریافت' AS نوع,dbo.daryaft.tarikh_ghabz_daryaft as تاریخ , dbo.tafzil_hesab.name AS [نام پرداخت کننده], dbo.daryaft.shomareh_ghabz_daryaft AS [شماره دریافت], " & _
                            "dbo.daryaft.shomareh_chek AS [شماره چک], dbo.daryaft.bank_name AS [نام بانک], " & _
                            "dbo.daryaft.ril AS مبلغ, " & _
                            " dbo.daryaft.sharh AS [شرح دریافت], dbo.daryaft.shomareh_frosh AS [ش فاکتور فروش], tafzil_hesab_1.name AS [نام ثبت کننده] FROM      dbo.daryaft LEFT OUTER JOIN" & _
                            " dbo.tafzil_hesab ON dbo.daryaft.kod_pardakht_konandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN" & _
                            "  dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.daryaft.kod_sandoghdar = tafzil_hesab_1.id  WHERE" & _
                            "   (dbo.daryaft.tarikh_ghabz_daryaft  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "')" & _where_daryaft
                    End If
                    If _noe_mah = 1 Then
                        ' Daily daryaft has no date column. grid_MouseDoubleClick reads "شماره
                        ' دریافت" from these rows.
                        sql = "SELECT  'دریافت' AS نوع, dbo.tafzil_hesab.name AS [نام پرداخت کننده], dbo.daryaft.shomareh_ghabz_daryaft AS [شماره دریافت], " & _
                           "dbo.daryaft.shomareh_chek AS [شماره چک], dbo.daryaft.bank_name AS [نام بانک], " & _
                           "dbo.daryaft.ril AS مبلغ, " & _
                           " dbo.daryaft.sharh AS [شرح دریافت], dbo.daryaft.shomareh_frosh AS [ش فاکتور فروش], tafzil_hesab_1.name AS [نام ثبت کننده] FROM      dbo.daryaft LEFT OUTER JOIN" & _
                           " dbo.tafzil_hesab ON dbo.daryaft.kod_pardakht_konandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN" & _
                           "  dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.daryaft.kod_sandoghdar = tafzil_hesab_1.id  WHERE" & _
                           "   (dbo.daryaft.tarikh_ghabz_daryaft = N'" & sql_matn(tarikh1.text) & "')" & _where_daryaft
                    End If
                Case 4
                    ' The pardakht queries reuse the caption "شرح دریافت" for their description
                    ' column, so image_group_MouseDown hides it along with the daryaft one.
                    lab_titr.Content = "پرداخت"
                    If _noe_mah = 2 Then
                        ' Monthly pardakht, filtered on left(tarikh,7) and the optional party code
                        ' in kod_daryaft_konandeh.
                        sql = "SELECT  dbo.pardakht.tarikh as تاریخ,'پرداخت' AS نوع, dbo.tafzil_hesab.name AS [نام دریافت کننده], dbo.pardakht.shomareh AS [شماره پرداخت], " & _
                                "dbo.pardakht.shomareh_chek AS [شماره چک], dbo.pardakht.namebank AS [نام بانک], " & _
                                "dbo.pardakht.mablagh AS مبلغ, " & _
                                " dbo.pardakht.sharh AS [شرح دریافت], tafzil_hesab_1.name AS [نام ثبت کننده] FROM            dbo.pardakht LEFT OUTER JOIN" & _
                                " dbo.tafzil_hesab ON dbo.pardakht.kod_daryaft_konandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN" & _
                                " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.pardakht.kod_sandoghdar = tafzil_hesab_1.id  WHERE        (left(dbo.pardakht.tarikh,7) = N'" & sql_matn(tarikh_mah) & "')" & _where_pardakht
                    End If
                    If _noe_mah = 3 Then
                        sql = "SELECT  " & " 'پرداخت' AS نوع, dbo.pardakht.tarikh as تاریخ, dbo.tafzil_hesab.name AS [نام دریافت کننده], dbo.pardakht.shomareh AS [شماره پرداخت], " & _
                                "dbo.pardakht.shomareh_chek AS [شماره چک], dbo.pardakht.namebank AS [نام بانک], " & _
                                "dbo.pardakht.mablagh AS مبلغ, " & _
                                " dbo.pardakht.sharh AS [شرح دریافت], tafzil_hesab_1.name AS [نام ثبت کننده] FROM            dbo.pardakht LEFT OUTER JOIN" & _
                                " dbo.tafzil_hesab ON dbo.pardakht.kod_daryaft_konandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN" & _
                                " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.pardakht.kod_sandoghdar = tafzil_hesab_1.id  WHERE        (dbo.pardakht.tarikh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "')" & _where_pardakht
                    End If
                    If _noe_mah = 1 Then
                        ' Daily pardakht. grid_MouseDoubleClick reads "شماره پرداخت" from these
                        ' rows.
                        sql = "SELECT  " & " 'پرداخت' AS نوع, dbo.tafzil_hesab.name AS [نام دریافت کننده], dbo.pardakht.shomareh AS [شماره پرداخت], " & _
                                "dbo.pardakht.shomareh_chek AS [شماره چک], dbo.pardakht.namebank AS [نام بانک], " & _
                                "dbo.pardakht.mablagh AS مبلغ, " & _
                                " dbo.pardakht.sharh AS [شرح دریافت], tafzil_hesab_1.name AS [نام ثبت کننده] FROM            dbo.pardakht LEFT OUTER JOIN" & _
                                " dbo.tafzil_hesab ON dbo.pardakht.kod_daryaft_konandeh = dbo.tafzil_hesab.id LEFT OUTER JOIN" & _
                                " dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.pardakht.kod_sandoghdar = tafzil_hesab_1.id  WHERE        (dbo.pardakht.tarikh = N'" & sql_matn(tarikh1.text) & "')" & _where_pardakht
                    End If

                Case 5
                    ' Source 5 lists hesab_asnad_auto rows whose moi_id begins with 6, 7 or 8. The
                    ' amount is debit minus credit with NULLs counted as 0: a row with debit
                    ' 500000 and credit 0 shows 500000, and a credit-only row shows a negative
                    ' amount. There is no party filter.
                    lab_titr.Content = "سایر هزینه ها"
                    If _noe_mah = 2 Then
                        sql = "SELECT   'سایرهزینه ها' AS نوع, moi_title AS [معین هزینه ها],tarikh as تاریخ, shomareh_update AS [شماره سند], ISNULL(debit, 0) - ISNULL(credit, 0) AS مبلغ, " & _
                            " sharh AS [شرح هزینه], " & _
                            " dbo.View_hesab_tafzili.name AS تفظیل FROM  " & _
                            " dbo.hesab_asnad_auto LEFT OUTER JOIN  " & _
                            "  dbo.hesab_moi ON moi_id = hesab_moi.id LEFT OUTER JOIN " & _
                            " dbo.View_hesab_tafzili ON tafzil_1 = dbo.View_hesab_tafzili.id WHERE  " & _
                              " (left(tarikh,7) = N'" & sql_matn(tarikh_mah) & "')  AND (LEFT(moi_id, 1)  in (6,7,8)) "

                    End If
                    If _noe_mah = 3 Then
                        sql = "SELECT   'سایرهزینه ها' AS نوع, moi_title AS [معین هزینه ها],tarikh as تاریخ, shomareh_update AS [شماره سند], ISNULL(debit, 0) - ISNULL(credit, 0) AS مبلغ, " & _
                      " sharh AS [شرح هزینه], " & _
                      " dbo.View_hesab_tafzili.name AS تفظیل FROM  " & _
                      " dbo.hesab_asnad_auto LEFT OUTER JOIN  " & _
                      "  dbo.hesab_moi ON moi_id = hesab_moi.id LEFT OUTER JOIN " & _
                      " dbo.View_hesab_tafzili ON tafzil_1 = dbo.View_hesab_tafzili.id WHERE  " & _
                        " (tarikh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "')   AND (LEFT(moi_id, 1)  in (6,7,8)) "
                    End If
                    If _noe_mah = 1 Then
                        ' Daily expense rows still carry "تاریخ", so selecting one sets tarikh1 to
                        ' that same date.
                        sql = "SELECT   'سایرهزینه ها' AS نوع, moi_title AS [معین هزینه ها],tarikh as تاریخ, shomareh_update AS [شماره سند], ISNULL(debit, 0) - ISNULL(credit, 0) AS مبلغ, " & _
                      " sharh AS [شرح هزینه], " & _
                      " dbo.View_hesab_tafzili.name AS تفظیل FROM  " & _
                      " dbo.hesab_asnad_auto LEFT OUTER JOIN  " & _
                      "  dbo.hesab_moi ON moi_id = hesab_moi.id LEFT OUTER JOIN " & _
                      " dbo.View_hesab_tafzili ON tafzil_1 = dbo.View_hesab_tafzili.id WHERE  " & _
                        " (tarikh = N'" & sql_matn(tarikh1.text) & "')  AND (LEFT(moi_id, 1)  in (6,7,8)) "
                    End If

                Case 6
                    ' Source 6 lists hesab_asnad_auto rows for the single moi_id returned below.
                    ' The amount is credit minus debit, the reverse sign of source 5.
                    lab_titr.Content = "سایر درآمدها"

                    ' moin_sod is the id from the first hesab_moi row with sanad_auto 629. It is
                    ' compared as a quoted string with moi_id.
                    Dim moin_sod As String = tak_Data("select TOP 1 id FROM hesab_moi  where sanad_auto=629")

                    If _noe_mah = 2 Then
                        sql = "SELECT   'سایردرآمدها' AS نوع, moi_title AS [معین درآمدها],tarikh as تاریخ, shomareh_update AS [شماره سند], ISNULL(credit, 0) - ISNULL(debit, 0) AS مبلغ, " & _
                            " sharh AS [شرح درآمد], " & _
                            " dbo.View_hesab_tafzili.name AS تفظیل FROM  " & _
                            " dbo.hesab_asnad_auto LEFT OUTER JOIN  " & _
                            "  dbo.hesab_moi ON moi_id = hesab_moi.id LEFT OUTER JOIN " & _
                            " dbo.View_hesab_tafzili ON tafzil_1 = dbo.View_hesab_tafzili.id WHERE  " & _
                            " (left(tarikh,7) = N'" & sql_matn(tarikh_mah) & "') and  moi_id = '" & moin_sod & "'"

                    End If
                    If _noe_mah = 3 Then
                        sql = "SELECT   'سایردرآمدها' AS نوع, moi_title AS [معین درآمدها],tarikh as تاریخ, shomareh_update AS [شماره سند], ISNULL(credit, 0) - ISNULL(debit, 0) AS مبلغ, " & _
                      " sharh AS [شرح درآمد], " & _
                      " dbo.View_hesab_tafzili.name AS تفظیل FROM  " & _
                      " dbo.hesab_asnad_auto LEFT OUTER JOIN  " & _
                      "  dbo.hesab_moi ON moi_id = hesab_moi.id LEFT OUTER JOIN " & _
                      " dbo.View_hesab_tafzili ON tafzil_1 = dbo.View_hesab_tafzili.id WHERE  " & _
                              " (tarikh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "')  and   moi_id = '" & moin_sod & "' "

                    End If
                    If _noe_mah = 1 Then
                        sql = "SELECT   'سایردرآمدها' AS نوع, moi_title AS [معین درآمدها],tarikh as تاریخ, shomareh_update AS [شماره سند], ISNULL(credit, 0) - ISNULL(debit, 0) AS مبلغ, " & _
                      " sharh AS [شرح درآمد], " & _
                      " dbo.View_hesab_tafzili.name AS تفظیل FROM  " & _
                      " dbo.hesab_asnad_auto LEFT OUTER JOIN  " & _
                      "  dbo.hesab_moi ON moi_id = hesab_moi.id LEFT OUTER JOIN " & _
                      " dbo.View_hesab_tafzili ON tafzil_1 = dbo.View_hesab_tafzili.id WHERE  " & _
                        " (tarikh = N'" & sql_matn(tarikh1.text) & "') and   moi_id = '" & moin_sod & "' "

                    End If

            End Select
            ' Binds the rows; their column captions are the SELECT aliases. Every caption string
            ' tested below, in the display-text handler, on double-click, on selection and in
            ' image_group must match an alias exactly.
            grid.ItemsSource = databasetable(sql).DefaultView


            ' Per-column layout pass over whatever columns the new source produced.
            For i As Integer = 0 To grid.Columns.Count - 1
                Dim st = grid.Columns(i).HeaderCaption
                ' The weight and labour columns are hidden whenever noe_hesabdari is non-zero.
                If st = "وزن" And noe_hesabdari <> 0 Then
                    grid.Columns(i).Visible = False
                End If
                If st = "اجرت" And noe_hesabdari <> 0 Then
                    grid.Columns(i).Visible = False
                End If
                ' Wider columns for names and descriptions, and a narrow one for kod_anbar.
                If st = "نام کالا" Then
                    grid.Columns(i).Width = 300
                End If
                If st = "کد انبار" Then
                    grid.Columns(i).Width = 50
                End If
                If st = "شرح درآمد" Then
                    grid.Columns(i).Width = 300
                End If
                If st = "شرح هزینه" Then
                    grid.Columns(i).Width = 300
                End If

                If st = "نام فروشنده" Then
                    grid.Columns(i).Width = 200
                End If

                If st = "نام خریدار" Then
                    grid.Columns(i).Width = 200
                End If

                Dim tx_center As New DevExpress.Xpf.Editors.Settings.TextEditSettings With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Center}
                Dim tx_right As New DevExpress.Xpf.Editors.Settings.TextEditSettings With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Center}

                ' Codes and document numbers are centred; each column gets its own new
                ' TextEditSettings object.
                If st = "کد انبار" Then
                    grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Center}
                End If
                If st = "شماره سند" Then
                    grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Center}
                End If
                If st = "تعداد" Then
                    ' Counts, unit price and amount are left-aligned.
                    grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Left}
                End If

                If st = "مقدار" Then
                    grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Left}
                End If


                If st = "فی" Then
                    grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Left}
                End If
                If st = "مبلغ" Then
                    grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Left}
                End If
                If st = "شماره فاکتور" Then
                    grid.Columns(i).EditSettings = New DevExpress.Xpf.Editors.Settings.TextEditSettings With {.HorizontalContentAlignment = DevExpress.Xpf.Editors.Settings.EditSettingsHorizontalAlignment.Center}
                End If
                ' All headers are centred, whatever their cell alignment.
                grid.Columns(i).HorizontalHeaderContentAlignment = System.Windows.HorizontalAlignment.Center
            Next

            ' Clears any search text so that the new rows are not filtered by a previous search.
            View.SearchString = ""

            ' lab_tarikh always receives tarikh1's text, but it is only visible in daily mode.
            lab_tarikh.Content = tarikh1.text

            If _noe_mah = 1 Then
                lab_dar_tarikh.Content = "درتاریخ"
                lab_tarikh.Visibility = Windows.Visibility.Visible
            End If
            If _noe_mah = 2 Then
                ' The month label comes from mah.index_mah through mah_horof, not from tarikh_mah,
                ' so it follows the mah control.
                lab_dar_tarikh.Content = "در ماه " & mah_horof(Convert.ToInt32(mah.index_mah.ToString()))
                lab_tarikh.Visibility = Windows.Visibility.Collapsed
            End If
            If _noe_mah = 3 Then
                lab_dar_tarikh.Content = "از تاریخ  " & az_tarikh.text & " لغایت تاریخ " & ta_tarikh.text
                lab_tarikh.Visibility = Windows.Visibility.Collapsed
            End If

            ' Sorts by whichever column the chosen SELECT lists second. That is "کد انبار" in
            ' every frosh and kharid query, "نوع" in the monthly daryaft and pardakht queries, and
            ' "تاریخ" in the range ones.
            grid.Columns(1).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Catch ex As Exception
            ' Any exception while building, binding or laying out is shown through payam_msgbox,
            ' and the steps after the failing one are skipped.
            payam_msgbox(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Fills the seven total labels for the current period. It uses the _where_* strings left by
    ''' the last namayesh and the same date fields. Every sum is wrapped in isnull(...,0), so a
    ''' period with no rows gives 0 rather than NULL before CDbl.
    ''' </summary>
    Private Sub jam()
        Try
            ' The moi_id for the income total is looked up here as well, since jam runs for every
            ' source and not only after a source 6 display.
            Dim moin_sod As String = tak_Data("select TOP 1 id FROM hesab_moi  where sanad_auto=629")

            If _noe_mah = 2 Then

                ' Monthly sale total, using the frosh grid's conditions. A row with a positive
                ' arzesh_roz_tala contributes its ojrat_ril, and any other row contributes its
                ' arzesh_kol.
                Dim get1 As String = tak_Data("select isnull(sum( case when  dbo.frosh.arzesh_roz_tala>0 then   dbo.frosh.ojrat_ril else  dbo.frosh.arzesh_kol end),0) from frosh  where   kod_kharidar>1000 and  left(tarikh_frosh,7) ='" & sql_matn(tarikh_mah) & "'  and left(kod_kala,3)<>999  and not noe_frosh in (7,8) " & _where_frosh)
                lab_frosh.Content = format_number_ril_fix(CDbl(get1.ToString)) & " ریال"

                ' The purchase total uses the same ojrat_ril or arzesh_kol switch. Besides the
                ' kharid grid conditions, it also excludes kod_froshandeh 36.
                Dim get2 As String = tak_Data("select isnull(sum( case when  dbo.kharid.arzesh_roz_tala>0 then   dbo.kharid.ojrat_ril else  dbo.kharid.arzesh_kol end),0) from kharid  where  kod_froshandeh>1000 and  left(tarikh,7) ='" & sql_matn(tarikh_mah) & "'  and  isnull(mojodi_aval_doreh,0)=0   and left(kod_kala,3)<>999   and not  kod_froshandeh=36 and not kod_noe_kharid=103 " & _where_kharid)
                lab_kharid.Content = format_number_ril_fix(CDbl(get2.ToString)) & " ریال"

                ' daryaft sums ril and pardakht sums mablagh for the month, each with its party
                ' fragment.
                Dim get3 As String = tak_Data("select isnull(sum(ril),0) from daryaft  where left(tarikh_ghabz_daryaft,7) ='" & sql_matn(tarikh_mah) & "'" & _where_daryaft)
                lab_daryaft.Content = format_number_ril_fix(CDbl(get3.ToString)) & " ریال"
                Dim get4 As String = tak_Data("select isnull(sum(mablagh),0) from pardakht  where left(tarikh,7) ='" & sql_matn(tarikh_mah) & "'" & _where_pardakht)
                lab_pardakht.Content = format_number_ril_fix(CDbl(get4.ToString)) & " ریال"

                ' lab_sod total: arzesh_kol minus ghimat_tamam_shodeh_frosh (NULL as 0) over frosh
                ' rows with an empty or NULL tarikh_bargasht. For example, 1200000 and 900000 add
                ' 300000. Unlike the sale total, it does not test kod_kharidar or noe_frosh.
                Dim get5 As String = tak_Data("select convert(money,isnull(sum(arzesh_kol -isnull(ghimat_tamam_shodeh_frosh,0)),0)) from frosh where left(tarikh_frosh,7) ='" & sql_matn(tarikh_mah) & "'  and isnull(tarikh_bargasht,'')=''  and left(kod_kala,3)<>999 " & _where_frosh)

                lab_sod.Content = format_number_ril_fix(CDbl(get5.ToString)) & " ریال"

                ' The expense total is debit minus credit for moi_id starting with 6, 7 or 8,
                ' matching the source 5 rows. It has no party filter.
                Dim get6 As String = tak_Data("select isnull(sum(isnull(debit,0) -isnull(credit,0)),0) from hesab_asnad_auto  WHERE   (left(tarikh,7) = N'" & sql_matn(tarikh_mah) & "') and  (LEFT(moi_id, 1)  in (6,7,8)) ")
                lab_hazineh.Content = format_number_ril_fix(CDbl(get6.ToString)) & " ریال"

                ' The income total is credit minus debit for moin_sod, matching the source 6 rows.
                Dim get7 As String = tak_Data("select convert(money,isnull(sum(isnull(credit,0) -isnull(debit,0)),0)) from hesab_asnad_auto  WHERE   (left(tarikh,7) = N'" & sql_matn(tarikh_mah) & "') and   moi_id = '" & moin_sod & "' ")
                lab_daramad.Content = format_number_ril_fix(CDbl(get7.ToString)) & " ریال"
            End If
            If _noe_mah = 3 Then

                ' Range versions of the same seven totals, each using BETWEEN az_tarikh and
                ' ta_tarikh with both ends inclusive.
                Dim get1 As String = tak_Data("select isnull(sum( case when  dbo.frosh.arzesh_roz_tala>0 then   dbo.frosh.ojrat_ril else  dbo.frosh.arzesh_kol end),0) from frosh  where   kod_kharidar>1000 and tarikh_frosh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "' and left(kod_kala,3)<>999  and not noe_frosh in (7,8)  " & _where_frosh)
                lab_frosh.Content = format_number_ril_fix(CDbl(get1.ToString)) & " ریال"
                Dim get2 As String = tak_Data("select isnull(sum( case when  dbo.kharid.arzesh_roz_tala>0 then   dbo.kharid.ojrat_ril else  dbo.kharid.arzesh_kol end),0) from kharid  where kod_froshandeh>1000 and tarikh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "'  and  isnull(mojodi_aval_doreh,0)=0   and left(kod_kala,3)<>999  and not kod_froshandeh=36 and not kod_noe_kharid=103 " & _where_kharid)
                lab_kharid.Content = format_number_ril_fix(CDbl(get2.ToString)) & " ریال"
                Dim get3 As String = tak_Data("select isnull(sum(ril),0) from daryaft  where tarikh_ghabz_daryaft  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "'" & _where_daryaft)
                lab_daryaft.Content = format_number_ril_fix(CDbl(get3.ToString)) & " ریال"
                Dim get4 As String = tak_Data("select isnull(sum(mablagh),0) from pardakht  where tarikh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "'" & _where_pardakht)
                lab_pardakht.Content = format_number_ril_fix(CDbl(get4.ToString)) & " ریال"

                Dim get5 As String = tak_Data("select convert(money,isnull(sum(arzesh_kol -isnull(ghimat_tamam_shodeh_frosh,0)),0)) from frosh where tarikh_frosh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "'  and isnull(tarikh_bargasht,'')=''  and left(kod_kala,3)<>999 " & _where_frosh)
                lab_sod.Content = format_number_ril_fix(CDbl(get5.ToString)) & " ریال"
                Dim get6 As String = tak_Data("select isnull(sum(isnull(debit,0) -isnull(credit,0)),0) from hesab_asnad_auto  WHERE   tarikh   between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "' and  (LEFT(moi_id, 1)  in (6,7,8)) ")
                lab_hazineh.Content = format_number_ril_fix(CDbl(get6.ToString)) & " ریال"
                Dim get7 As String = tak_Data("select convert(money,isnull(sum(isnull(credit,0) -isnull(debit,0)),0)) from hesab_asnad_auto  WHERE tarikh  between   N'" & sql_matn(az_tarikh.text) & "' and N'" & sql_matn(ta_tarikh.text) & "' and   moi_id = '" & moin_sod & "' ")
                lab_daramad.Content = format_number_ril_fix(CDbl(get7.ToString)) & " ریال"
            End If
            If _noe_mah = 1 Then
                ' Daily versions, matched on tarikh1's exact text.
                Dim get1 As String = tak_Data("select isnull(sum( case when  dbo.frosh.arzesh_roz_tala>0 then   dbo.frosh.ojrat_ril else  dbo.frosh.arzesh_kol end),0) from frosh  where   kod_kharidar>1000 and  tarikh_frosh ='" & sql_matn(tarikh1.text) & "' and left(kod_kala,3)<>999  and not noe_frosh in (7,8)  " & _where_frosh)
                lab_frosh.Content = format_number_ril_fix(CDbl(get1.ToString)) & " ریال"
                Dim get2 As String = tak_Data("select isnull(sum( case when  dbo.kharid.arzesh_roz_tala>0 then   dbo.kharid.ojrat_ril else  dbo.kharid.arzesh_kol end),0) from kharid  where kod_froshandeh>1000 and tarikh ='" & sql_matn(tarikh1.text) & "'  and  isnull(mojodi_aval_doreh,0)=0  and left(kod_kala,3)<>999  and not  kod_froshandeh=36 and not kod_noe_kharid=103  " & _where_kharid)
                lab_kharid.Content = format_number_ril_fix(CDbl(get2.ToString)) & " ریال"
                Dim get3 As String = tak_Data("select isnull(sum(ril),0) from daryaft  where tarikh_ghabz_daryaft ='" & sql_matn(tarikh1.text) & "'" & _where_daryaft)
                lab_daryaft.Content = format_number_ril_fix(CDbl(get3.ToString)) & " ریال"
                Dim get4 As String = tak_Data("select isnull(sum(mablagh),0) from pardakht  where tarikh ='" & sql_matn(tarikh1.text) & "'" & _where_pardakht)
                lab_pardakht.Content = format_number_ril_fix(CDbl(get4.ToString)) & " ریال"

                Dim get5 As String = tak_Data("select convert(money,isnull(sum(arzesh_kol -isnull(ghimat_tamam_shodeh_frosh,0)),0)) from frosh where tarikh_frosh ='" & sql_matn(tarikh1.text) & "'  and isnull(tarikh_bargasht,'')=''  and left(kod_kala,3)<>999 " & _where_frosh)
                lab_sod.Content = format_number_ril_fix(CDbl(get5.ToString)) & " ریال"

                Dim get6 As String = tak_Data("select isnull(sum(isnull(debit,0) -isnull(credit,0)),0) from hesab_asnad_auto  WHERE   tarikh = N'" & sql_matn(tarikh1.text) & "'  AND (LEFT(moi_id, 1)  in (6,7,8)) ")
                lab_hazineh.Content = format_number_ril_fix(CDbl(get6.ToString)) & " ریال"
                Dim get7 As String = tak_Data("select convert(money,isnull(sum(isnull(credit,0) -isnull(debit,0)),0)) from hesab_asnad_auto  WHERE tarikh = N'" & sql_matn(tarikh1.text) & "'  and   moi_id = '" & moin_sod & "' ")
                lab_daramad.Content = format_number_ril_fix(CDbl(get7.ToString)) & " ریال"
            End If
        Catch ex As Exception
            ' Labels assigned before a failing query keep their new values; later ones keep their
            ' old values.
            payam_msgbox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Attached in Loaded to tarikh1's year box. Only Enter refreshes; other keys pass through
    ''' unchanged.
    ''' </summary>
    Private Sub tarikh_1_t_sal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Return Then
            namayesh()
            jam()
        End If
    End Sub

    ''' <summary>
    ''' Formats amount, labour, unit price, weight and count cells through format_number_ril. DBNull
    ''' cells, such as a "فی" made NULL by NULLIF, keep their default text. FieldName equals the SQL
    ''' alias, so a renamed alias also needs renaming here.
    ''' </summary>
    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        If (e.Column.FieldName = "مبلغ" Or e.Column.FieldName = "اجرت" Or e.Column.FieldName = "فی" Or e.Column.FieldName = "وزن" Or e.Column.FieldName = "تعداد" Or e.Column.FieldName = "مقدار") AndAlso Not IsDBNull(e.Value) Then
            e.DisplayText = format_number_ril(CDbl(e.Value))
        End If

    End Sub

    Private Sub ghbli_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles ghbli.MouseDown
        ' Previous day: forces daily mode and moves tarikh1 back one day with Class_date.date_add,
        ' then refreshes the grid and totals. The stac_* panels are not changed here.
        _noe_mah = 1
        titl_bala_frosh.Text = " خلاصه گزارش عملیات  روزانه"

        Dim tar As New Class_date
        tarikh1.text = tar.date_add(tarikh1.text, -1)
        namayesh()
        jam()
    End Sub

    Private Sub badi_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles badi.MouseDown
        ' Next day: the same as ghbli with +1.
        _noe_mah = 1
        titl_bala_frosh.Text = " خلاصه گزارش عملیات  روزانه"


        Dim tar As New Class_date
        tarikh1.text = tar.date_add(tarikh1.text, 1)
        namayesh()
        jam()
    End Sub

    ''' <summary>
    ''' Copies the selected row's number, chosen by _noe, into shared variables together with
    ''' tarikh1's text, then sets wind_nemoneh_box.Text last. When the row has a "تاريخ" column,
    ''' grid_SelectedItemChanged has already copied that date into tarikh1, so monthly and range
    ''' views pass the row's own date. Daily views pass the day being viewed.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        ' With no selected row or a missing caption the lookup throws, the exception is swallowed,
        ' and nothing is stored.
        Try


            Select Case _noe
                Case Is = 1
                    shomareh_factor_frosh = CType(grid.SelectedItem, DataRowView)("شماره فاکتور").ToString
                    tarikh_factor_frosh = tarikh1.text
                    wind_nemoneh_box.Text = "فروش"
                Case Is = 2
                    shomareh_factor_kharid = CType(grid.SelectedItem, DataRowView)("شماره فاکتور").ToString
                    tarikh_factor_kharid = tarikh1.text
                    wind_nemoneh_box.Text = "خرید"
                Case Is = 3
                    shomareh_factor_daryaft = CType(grid.SelectedItem, DataRowView)("شماره دریافت").ToString
                    tarikh_factor_daryaft = tarikh1.text
                    wind_nemoneh_box.Text = "دریافت ها"
                Case Is = 4
                    shomareh_factor_pardakht = CType(grid.SelectedItem, DataRowView)("شماره پرداخت").ToString
                    tarikh_factor_pardakht = tarikh1.text
                    wind_nemoneh_box.Text = "پرداخت ها"
                ' Expense and income rows both open by their "شماره سند".
                Case 5, 6
                    shomareh_sanad_hesabdari = CType(grid.SelectedItem, DataRowView)("شماره سند").ToString
                    tarikh_sanad_hesabdari = tarikh1.text
                    wind_nemoneh_box.Text = "اسناد حسابداری"
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Advances the period mode and shows its panel. From 3, adding 1 gives 4, which wraps to 1.
    ''' </summary>
    Private Sub titl_bala_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles titl_bala.PreviewMouseDown
        _noe_mah = _noe_mah + 1
        If _noe_mah > 3 Then
            _noe_mah = 1
        End If

        ' All four panels are hidden first, then the one for the new mode is shown. stac_ashkhas,
        ' the party panel, appears only in range mode.
        stac_rozaneh.Visibility = Windows.Visibility.Collapsed
        stac_mah.Visibility = Windows.Visibility.Collapsed
        stac_salaneh.Visibility = Windows.Visibility.Collapsed
        stac_ashkhas.Visibility = Windows.Visibility.Collapsed


        If _noe_mah = 1 Then

            titl_bala_frosh.Text = " خلاصه گزارش عملیات  روزانه"
            stac_rozaneh.Visibility = Windows.Visibility.Visible
        End If
        If _noe_mah = 2 Then

            titl_bala_frosh.Text = " خلاصه گزارش عملیات  ماهیانه"
            stac_mah.Visibility = Windows.Visibility.Visible
        End If
        If _noe_mah = 3 Then
            titl_bala_frosh.Text = " خلاصه گزارش عملیات  سالیانه"
            stac_salaneh.Visibility = Windows.Visibility.Visible
            stac_ashkhas.Visibility = Windows.Visibility.Visible
        End If
        ' tarikh_mah is refreshed from tarikh1 on every cycle, so the month view shows the month
        ' of the date now in tarikh1, which may have been set by the last selected row.
        tarikh_mah = Left(tarikh1.text, 7)
        If _noe_mah = 2 Then
            ' Characters 6 to 7 of yyyy/mm/dd are the month: "07" gives 7, which becomes index 6.
            ' Non-digit text makes Convert.ToInt16 throw, and this handler has no Try.
            mah.Flip_mah.SelectedIndex = Convert.ToInt16(Mid(tarikh1.text, 6, 2).ToString) - 1

        End If
        namayesh()
        jam()
    End Sub

    ''' <summary>
    ''' Copies the selected row's "تاریخ" into tarikh1 and lab_tarikh, which is why ghbli, badi and
    ''' double-click work from the selected row's date.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As Object, ByVal e As SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        If _noe_mah = 0 Then
            Exit Sub
        End If
        ' Rows without a "تاریخ" column, as in the daily source 1 to 4 views, or no selection at
        ' all, throw here and are ignored, leaving tarikh1 unchanged.
        Try
            tarikh1.text = CType(grid.SelectedItem, DataRowView)("تاریخ").ToString
            lab_tarikh.Content = tarikh1.text
        Catch ex As Exception

        End Try

    End Sub

    Private Sub chek_format_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles chek_format.Click
        ' Reads the grouping checkbox into _noe_kol. Only the grid is rebuilt, because none of
        ' jam's queries read _noe_kol.
        _noe_kol = chek_format.IsChecked
        namayesh()

    End Sub

    ''' <summary>
    ''' Monthly mode for the month picked in mah. tarikh_mah joins the first four characters of
    ''' tarikh_roz_sal() with the two-digit month, so an index_mah of 3 gives the yyyy/03 pattern.
    ''' The year comes from tarikh_roz_sal(), not from tarikh1.
    ''' </summary>
    Private Sub button_mah_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_mah.Click
        _noe_mah = 2
        titl_bala_frosh.Text = " خلاصه گزارش عملیات  ماهیانه"
        tarikh_mah = Left(tarikh_roz_sal(), 4) & "/" & Format(mah.index_mah, "00")
        namayesh()
        jam()
    End Sub

    Private Sub button_salaneh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_salaneh.Click
        ' Range mode using az_tarikh and ta_tarikh exactly as currently typed.
        _noe_mah = 3
        titl_bala_frosh.Text = " خلاصه گزارش عملیات  سالیانه"
        namayesh()
        jam()
    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown

        ' Passes the grid with the current title and the period text that namayesh last wrote.
        Dim t1 As String = titl_bala_frosh.Text
        model_print_grid.printgrid(grid, t1, CStr(lab_dar_tarikh.Content))
    End Sub

    Private Sub button_namayesh_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles button_namayesh.Click


        ' Apart from Loaded, this is the only path that reads the combo into kod_ashkhas, so a
        ' party chosen in the combo takes effect only after this button is pressed.
        kod_ashkhas = comboashkhas.value_combo
        namayesh()
        jam()
    End Sub

    Private Sub image_group_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_group.MouseDown

        ' On first use this forces the per-line queries, so that the columns hidden below belong
        ' to line rows. start_group stops later clicks from overriding the checkbox again.
        If start_group = False Then
            chek_format.IsChecked = False
            chek_format_Click(Nothing, Nothing)
            start_group = True
        End If
        ' Each click flips between hiding and restoring the detail columns.
        group_show = Not group_show

        ' Turning the view off rebuilds the grid through namayesh rather than resetting each
        ' column. The totals are not recomputed.
        If group_show = False Then
            namayesh()


            Exit Sub
        End If


        ' Each column is hidden in its own Try, so a caption missing from the current query fails
        ' only that step and the remaining columns are still hidden.
        Try
            grid.Columns("تاریخ").Visible = Not group_show
        Catch ex As Exception

        End Try
        Try
            grid.Columns("نام خریدار").Visible = Not group_show
        Catch ex As Exception

        End Try
        Try
            grid.Columns("شماره فاکتور").Visible = Not group_show
        Catch ex As Exception

        End Try
        Try
            grid.Columns("فی").Visible = Not group_show
        Catch ex As Exception

        End Try
        Try
            grid.Columns("شرح فروش").Visible = Not group_show
        Catch ex As Exception

        End Try

        'خریدها
        Try
            ' kharid columns: the recorder name and the purchase description.
            grid.Columns("نام ثبت کننده").Visible = Not group_show
        Catch ex As Exception

        End Try
        Try
            grid.Columns("شرح خرید").Visible = Not group_show
        Catch ex As Exception

        End Try
        'دریافت ها و پرداخت ها
        Try
            ' daryaft and pardakht columns: document numbers, cheque data, the shared "شرح دریافت"
            ' description, and the linked sale invoice number.
            grid.Columns("شماره دریافت").Visible = Not group_show
        Catch ex As Exception

        End Try
        Try
            grid.Columns("شماره پرداخت").Visible = Not group_show
        Catch ex As Exception

        End Try
        Try
            grid.Columns("شماره چک").Visible = Not group_show
        Catch ex As Exception

        End Try
        Try
            grid.Columns("نام بانک").Visible = Not group_show
        Catch ex As Exception

        End Try
        Try
            grid.Columns("شرح دریافت").Visible = Not group_show
        Catch ex As Exception

        End Try

        Try
            grid.Columns("ش فاکتور فروش").Visible = Not group_show
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Only sets wind_nemoneh_box.Text; unlike a double-click, it stores no row number or date.
    ''' </summary>
    Private Sub image_control_frosh_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_control_frosh.MouseDown
        wind_nemoneh_box.Text = "کنترل فروش"

    End Sub
End Class
