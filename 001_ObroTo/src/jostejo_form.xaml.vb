' Runs a search window over five kinds of records: purchases, sales, receipts, payments and
' accounting vouchers. The bank_jostejo combo picks the kind, and its change handler reloads
' fild_jostejo with the searchable fields for that kind. jostejo turns the two 1-based positions
' into a column name, builds a SQL query against a view, function or table join, and binds the
' result to the grid. Search text that starts with a comparison operator becomes a comparison
' through sharte_moghayeseh; any other text becomes a LIKE match. Double-clicking a row stores its
' number and date, or an account name, in kind-specific variables such as shomareh_factor_frosh
' and sets wind_nemoneh_box's text.
Imports System.Management
Imports System.Data
Imports System.Globalization
Imports System.Windows.Input
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports DevExpress.Xpf.Editors

Partial Public Class jostejo_form
    ''' <summary>
    ''' Backing value for the noe property; it holds a 0-based index into bank_jostejo, unlike the
    ''' 1-based local noe inside jostejo.
    ''' </summary>
    Dim _noe As Integer

    ''' <summary>
    ''' Enter in the search box runs the same search as the search button.
    ''' </summary>
    Private Sub TextBox_KeyDown_1(sender As Object, e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter Then
            jostejo()
        End If
    End Sub

    ''' <summary>
    ''' Fills both combos from literal SELECT … UNION queries, so no table is read; list positions
    ''' match the 1-based codes jostejo uses (kind 1 purchase through 5 voucher, field 1 item name
    ''' through 7 description).
    ''' </summary>
    Private Sub jostejo_form_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim sql As String = "select 1 as id,'خرید' as name union select 2 as id,'فروش' as name union select 3 as id,'دریافت' as name union select 4 as id,'پرداخت' as name union select 5 as id,'سند حسابداری' as name"
        bank_jostejo.ItemsSource = databasetable(sql)
        ' Only the first SELECT's aliases name the columns of a UNION, so the last entry's "sharh"
        ' alias still lands in the name column.
        sql = "select 1 as id,'نام کالا' as name union select 2 as id,'فروشنده/خریدار' as name union select 3 as id,'مبلغ' as name union select 4 as id,'تاریخ' as name union select 5 as id,'شماره ' as name union select 6 as id,'ثبت نشده ' as name  union select 7 as id,'شرح خرید یا فروش ' as sharh"
        fild_jostejo.ItemsSource = databasetable(sql)
    End Sub

    ''' <summary>
    ''' Kinds 1 and 2 keep the seven-entry default list; kinds 3 to 5 get six entries with no
    ''' description field, and their first two entries name check numbers and payer or payee names,
    ''' or ledger and detail accounts.
    ''' </summary>
    Private Sub bank_jostejo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles bank_jostejo.SelectedIndexChanged
        Dim sql As String = "select 1 as id,'نام کالا' as name union select 2 as id,'فروشنده/خریدار' as name union select 3 as id,'مبلغ' as name union select 4 as id,'تاریخ' as name union select 5 as id,'شماره ' as name union select 6 as id,'ثبت نشده ' as name union select 7 as id,'شرح خرید یا فروش ' as sharh"
        ' SelectedIndex is 0-based, so adding 1 gives the same kind codes that jostejo tests.
        If bank_jostejo.SelectedIndex + 1 = 3 Then
            sql = "select 1 as id,'شماره چک' as name union select 2 as id,'نام دریافت کننده' as name union select 3 as id,'مبلغ' as name union select 4 as id,'تاریخ' as name union select 5 as id,'شماره ' as name union select 6 as id,'ثبت نشده ' as name"

        End If
        If bank_jostejo.SelectedIndex + 1 = 4 Then
            sql = "select 1 as id,'شماره چک' as name union select 2 as id,'نام پرداخت کننده' as name union select 3 as id,'مبلغ' as name union select 4 as id,'تاریخ' as name union select 5 as id,'شماره ' as name union select 6 as id,'ثبت نشده ' as name"

        End If
        If bank_jostejo.SelectedIndex + 1 = 5 Then
            sql = "select 1 as id,'نام معین' as name union select 2 as id,'نام تفصیلی' as name union select 3 as id,'مبلغ' as name union select 4 as id,'تاریخ' as name union select 5 as id,'شماره ' as name union select 6 as id,'ثبت نشده ' as name"

        End If
        fild_jostejo.ItemsSource = databasetable(sql).DefaultView
        ' Selecting the first entry after every rebuild gives jostejo a field position inside the
        ' new list.
        fild_jostejo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Hides rather than closes, so the same window instance can be shown again with its combos and
    ''' grid as they were.
    ''' </summary>
    Private Sub image_exit_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        Me.Hide()
    End Sub

    Private Sub button_jostejo_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles button_jostejo.Click
        jostejo()
    End Sub

    ''' <summary>
    ''' Maps kind noe (1 to 5) and field item (1 to 7) to a column name, then builds one query per
    ''' kind and binds it to the grid. With no field selected, item is 0 and fild keeps its default
    ''' name_kala.
    ''' </summary>
    Private Sub jostejo()
        Dim fild As String = "name_kala"
        Dim noe As Integer = bank_jostejo.SelectedIndex + 1
        Dim item As Integer = fild_jostejo.SelectedIndex + 1
        If item = 1 Then
            If noe = 1 Then
                fild = "name"
            End If
            If noe = 2 Then
                fild = "dbo.kala.name"
            End If
            If noe = 3 Then
                fild = "shomareh_chek"
            End If
            If noe = 4 Then
                fild = "shomareh_chek"
            End If
            If noe = 5 Then
                fild = "moi_title"
            End If
        End If
        If item = 2 Then
            If noe = 1 Then
                fild = "frosher_name"
            End If
            If noe = 2 Then
                ' The buyer's name is the ashkhas name that the sale query joins.
                fild = "dbo.ashkhas.name"
            End If
            If noe = 3 Then
                fild = "pardakht_konandeh_name"
            End If
            If noe = 4 Then
                fild = "name_daryaftkonandeh"
            End If
            If noe = 5 Then
                fild = "tafzil_1_name"
            End If
        End If
        If item = 3 Then
            If noe = 1 Then
                fild = "arzesh_kol"
            End If
            If noe = 2 Then
                fild = "arzesh_kol"
            End If
            If noe = 3 Then
                fild = "ril"
            End If
            If noe = 4 Then
                fild = "mablagh"
            End If
            ' isnull makes a missing debit or credit count as zero, so a row with only one side
            ' still has a comparable amount instead of null.
            If noe = 5 Then
                fild = "(isnull(debit,0)+isnull(credit,0))"
            End If
        End If
        If item = 4 Then
            If noe = 1 Then
                fild = "tarikh"
            End If
            If noe = 2 Then
                fild = "tarikh_frosh"
            End If
            If noe = 3 Then
                fild = "tarikh_ghabz_daryaft"
            End If
            If noe = 4 Then
                fild = "tarikh"
            End If
            If noe = 5 Then
                fild = "tarikh"
            End If
        End If
        If item = 5 Then
            If noe = 1 Then
                fild = "shomareh_factor"
            End If
            If noe = 2 Then
                fild = "frosh_shomareh_factor"
            End If
            If noe = 3 Then
                fild = "shomareh_ghabz_daryaft"
            End If
            If noe = 4 Then
                fild = "shomareh"
            End If
            If noe = 5 Then
                fild = "shomareh_auto"
            End If
        End If
        ' sql stays empty when noe is outside 1 to 5, for example when no kind is selected and
        ' SelectedIndex + 1 is 0.
        Dim sql As String = ""
        ' Field 6 ignores the search text and lists rows whose registration flag is false. The
        ' views are compared with 'false', while the frosh table and vouch() are compared with
        ' '0'. Exit Sub skips the text search below.
        If item = 6 Then
            If noe = 1 Then
                fild = "sabt_hesabdari"
            End If
            If noe = 2 Then
                fild = "sabt_hesabdari"
            End If
            If noe = 3 Then
                fild = "sabt"
            End If
            If noe = 4 Then
                fild = "sabt"
            End If
            If noe = 5 Then
                fild = "sabt"
            End If
            If noe = 1 Then
                sql = "select name as [نام کالا],frosher_name as [نام فروشنده],arzesh_kol  as [مبلغ],tarikh  as [تاریخ],shomareh_factor  as [شماره],kod_noe_kharid as noe  from view_kharid() where  " & fild & "  ='false'"
            End If
            If noe = 2 Then
                ' The LEFT joins keep a sale row even when no matching kala or ashkhas row exists,
                ' leaving those names null. Sales are the only kind limited to bayegani =
                ' sal_mali.
                sql = "SELECT dbo.kala.name AS [نام کالا], dbo.ashkhas.name AS [نام خریدار], dbo.frosh.arzesh_kol AS مبلغ, dbo.frosh.tarikh_frosh AS تاریخ, dbo.frosh.frosh_shomareh_factor AS شماره FROM " & _
                      " dbo.frosh LEFT OUTER JOIN  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN " & _
                         " dbo.ashkhas ON dbo.frosh.kod_kharidar = dbo.ashkhas.id  where bayegani='" & sal_mali & "' and " & fild & "  ='0'"
            End If
            If noe = 3 Then
                sql = "select shomareh_chek as [شماره چک],pardakht_konandeh_name as [دریافت کننده],ril as [مبلغ],tarikh_ghabz_daryaft as  [تاریخ],shomareh_ghabz_daryaft as [شماره] from  view_daryaft() where  " & fild & "  ='false'"
            End If
            If noe = 4 Then
                sql = "select shomareh_chek as [شماره چک],name_daryaftkonandeh as [پرداخت کننده],mablagh as [مبلغ],tarikh  as  [تاریخ],shomareh  as [شماره] from view_pardakht()  where  " & fild & "  ='false'"
            End If
            If noe = 5 Then
                sql = "select moi_title  as [نام معین],tafzil_1_name as [نام تفصیلی],debit+credit  as [مبلغ],tarikh  as  [تاریخ],shomareh  as [شماره] from vouch() where  " & fild & "  ='0'"
            End If

            grid.ItemsSource = databasetable(sql).DefaultView
            Exit Sub
        End If
        ' Field 7 maps kinds 1 and 2 to the purchase description column. Kinds 3 to 5 have only
        ' six list entries, so their mappings here repeat the field-1 columns.
        If item = 7 Then
            If noe = 1 Then
                fild = "sharh_kala_dar_in_kharid"
            End If
            If noe = 2 Then
                fild = "sharh_kala_dar_in_kharid"
            End If
            If noe = 3 Then
                fild = "shomareh_chek"
            End If
            If noe = 4 Then
                fild = "shomareh_chek"
            End If
            If noe = 5 Then
                fild = "moi_title"
            End If
        End If
        ' A < or > anywhere in the text triggers parsing, but sharte_moghayeseh accepts only text
        ' that starts with an operator. Otherwise shart stays Nothing and the text falls through
        ' to the LIKE search, so "a>b" is searched literally.
        Dim shart As String = Nothing
        If InStr(text_jostejo.SearchText, ">") > 0 Or InStr(text_jostejo.SearchText, "<") > 0 Then
            shart = sharte_moghayeseh(text_jostejo.SearchText)
        End If
        If shart IsNot Nothing Then

            If noe = 1 Then
                ' The column comes from the fixed mapping above, and the condition is either a
                ' plain decimal or an N'…' literal with apostrophes doubled.
                sql = "select name as [نام کالا],frosher_name as [نام فروشنده],arzesh_kol  as [مبلغ],tarikh  as [تاریخ],shomareh_factor  as [شماره],kod_noe_kharid as noe  from view_kharid() where  " & fild & "  " & shart
            End If
            If noe = 2 Then
                sql = "SELECT    dbo.kala.name AS [نام کالا], dbo.ashkhas.name AS [نام خریدار], dbo.frosh.arzesh_kol AS مبلغ, dbo.frosh.tarikh_frosh AS تاریخ, dbo.frosh.frosh_shomareh_factor AS شماره FROM " & _
                      " dbo.frosh LEFT OUTER JOIN  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN " & _
                         " dbo.ashkhas ON dbo.frosh.kod_kharidar = dbo.ashkhas.id  where bayegani='" & sal_mali & "' and  " & fild & "  " & shart
            End If
            If noe = 3 Then
                sql = "select shomareh_chek as [شماره چک],pardakht_konandeh_name as [دریافت کننده],ril as [مبلغ],tarikh_ghabz_daryaft as  [تاریخ],shomareh_ghabz_daryaft as [شماره] from  view_daryaft() where  " & fild & "  " & shart
            End If
            If noe = 4 Then
                sql = "select shomareh_chek as [شماره چک],name_daryaftkonandeh as [پرداخت کننده],mablagh as [مبلغ],tarikh  as  [تاریخ],shomareh  as [شماره] from view_pardakht() where  " & fild & "  " & shart
            End If
            If noe = 5 Then
                sql = "select moi_title  as [نام معین],tafzil_1_name as [نام تفصیلی],debit+credit  as [مبلغ],tarikh  as  [تاریخ],shomareh  as [شماره] from vouch() where  " & fild & "  " & shart
            End If
            grid.ItemsSource = databasetable(sql).DefaultView
        Else
            ' Doubling apostrophes keeps a quote typed by the user inside the N'…' literal. The
            ' surrounding % wildcards make this a contains match: "ab" matches "xaby", and any %
            ' or _ in the text also act as wildcards.
            Dim matn As String = Replace(text_jostejo.SearchText, "'", "''")
            If noe = 1 Then
                sql = "select name as [نام کالا],frosher_name as [نام فروشنده],arzesh_kol  as [مبلغ],tarikh  as [تاریخ],shomareh_factor  as [شماره] ,kod_noe_kharid as noe from view_kharid() where  " & fild & "  like  N'%" & matn & "%'  "
            End If
            If noe = 2 Then
                sql = "SELECT    dbo.kala.name AS [نام کالا], dbo.ashkhas.name AS [نام خریدار], dbo.frosh.arzesh_kol AS مبلغ, dbo.frosh.tarikh_frosh AS تاریخ, dbo.frosh.frosh_shomareh_factor AS شماره FROM " & _
                      " dbo.frosh LEFT OUTER JOIN  dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN " & _
                         " dbo.ashkhas ON dbo.frosh.kod_kharidar = dbo.ashkhas.id  where bayegani='" & sal_mali & "' and  " & fild & " Like N'%" & matn & "%'"
            End If
            If noe = 3 Then
                sql = "select shomareh_chek as [شماره چک],pardakht_konandeh_name as [دریافت کننده],ril as [مبلغ],tarikh_ghabz_daryaft as  [تاریخ],shomareh_ghabz_daryaft as [شماره] from  view_daryaft() where  " & fild & "  like  N'%" & matn & "%'"
            End If
            If noe = 4 Then
                sql = "select shomareh_chek as [شماره چک],name_daryaftkonandeh as [پرداخت کننده],mablagh as [مبلغ],tarikh  as  [تاریخ],shomareh  as [شماره] from view_pardakht() where  " & fild & "  like  N'%" & matn & "%'"
            End If
            If noe = 5 Then
                sql = "select moi_title  as [نام معین],tafzil_1_name as [نام تفصیلی],debit+credit  as [مبلغ],tarikh  as  [تاریخ],shomareh  as [شماره] from vouch() where  " & fild & "  like  N'%" & matn & "%'"
            End If
            grid.ItemsSource = databasetable(sql).DefaultView
        End If

    End Sub

    ''' <summary>
    ''' Turns comparison text into a fragment such as "&gt; 100" or "&gt;= N'abc'", or returns
    ''' Nothing when the text does not start with an operator. Two-character operators are tested
    ''' before &gt; and &lt;, so "&gt;=5" gives "&gt;= 5" rather than "&gt;" followed by "=5".
    ''' </summary>
    Private Shared Function sharte_moghayeseh(ByVal matn As String) As String
        Dim t As String = matn.Trim()
        For Each amalgar As String In New String() {"<>", ">=", "<=", ">", "<"}
            If t.StartsWith(amalgar, StringComparison.Ordinal) Then
                Dim meghdar As String = t.Substring(amalgar.Length).Trim()
                Dim adad As Decimal
                ' Invariant culture with only a sign and a decimal point allowed: "-12.5" gives "<
                ' -12.5", while "1,000" fails and is compared as text, N'1,000'.
                If Decimal.TryParse(meghdar, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, adad) Then
                    Return amalgar & " " & adad.ToString(CultureInfo.InvariantCulture)
                End If
                ' Strips one pair of quotes the user may have typed, N'…' or '…', so "<'abc'" and
                ' "<abc" both give "< N'abc'"; "N''" leaves an empty value.
                If meghdar.Length >= 3 AndAlso meghdar.StartsWith("N'", StringComparison.OrdinalIgnoreCase) AndAlso meghdar.EndsWith("'", StringComparison.Ordinal) Then
                    meghdar = meghdar.Substring(2, meghdar.Length - 3)
                ElseIf meghdar.Length >= 2 AndAlso meghdar.StartsWith("'", StringComparison.Ordinal) AndAlso meghdar.EndsWith("'", StringComparison.Ordinal) Then
                    meghdar = meghdar.Substring(1, meghdar.Length - 2)
                End If
                ' Any apostrophes left inside the value are doubled so the literal stays closed.
                Return amalgar & " N'" & meghdar.Replace("'", "''") & "'"
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the 0-based kind index (0 purchase through 4 voucher) and copies the current row's
    ''' شماره and تاریخ columns into that kind's variables before setting the label text. Any
    ''' exception, such as no current row or a missing column, ends the handler silently.
    ''' </summary>
    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            If bank_jostejo.SelectedIndex = 0 Then
                ' The noe column appears only in purchase queries, as an alias of kod_noe_kharid.
                ' Codes below 10 go to the purchase variables and codes 30 and up go to the
                ' jewelry-making variables; codes 10 to 29 change nothing.
                Dim n As Integer = CInt(num(CType(grid.CurrentItem, DataRowView).Item("noe").ToString))

                If n < 10 Then
                    shomareh_factor_kharid = CType(grid.CurrentItem, DataRowView).Item("شماره").ToString
                    tarikh_factor_kharid = CType(grid.CurrentItem, DataRowView).Item("تاریخ").ToString
                    wind_nemoneh_box.Text = "خرید"
                End If
                If n > 9 And n < 30 Then


                End If
                If n > 29 Then
                    shomareh_factor_sakht_javaher = CType(grid.CurrentItem, DataRowView).Item("شماره").ToString
                    tarikh_factor_sakht_javaher = CType(grid.CurrentItem, DataRowView).Item("تاریخ").ToString
                    wind_nemoneh_box.Text = "ساخت جواهر"
                End If
            End If
            If bank_jostejo.SelectedIndex = 1 Then
                shomareh_factor_frosh = CType(grid.CurrentItem, DataRowView).Item("شماره").ToString
                tarikh_factor_frosh = CType(grid.CurrentItem, DataRowView).Item("تاریخ").ToString
                wind_nemoneh_box.Text = "فروش"
            End If
            If bank_jostejo.SelectedIndex = 2 Then
                shomareh_factor_daryaft = CType(grid.CurrentItem, DataRowView).Item("شماره").ToString
                tarikh_factor_daryaft = CType(grid.CurrentItem, DataRowView).Item("تاریخ").ToString
                wind_nemoneh_box.Text = "دریافت ها"
            End If
            If bank_jostejo.SelectedIndex = 3 Then
                shomareh_factor_pardakht = CType(grid.CurrentItem, DataRowView).Item("شماره").ToString
                tarikh_factor_pardakht = CType(grid.CurrentItem, DataRowView).Item("تاریخ").ToString
                wind_nemoneh_box.Text = "پرداخت ها"
            End If
            If bank_jostejo.SelectedIndex = 4 Then
                ' Index 5 is field 6, the unregistered-voucher list, so that row is passed on by
                ' number and date. Any other voucher field passes the row's detail-account name
                ' (نام تفصیلی) instead.
                If fild_jostejo.SelectedIndex = 5 Then
                    shomareh_sanad_hesabdari = CType(grid.CurrentItem, DataRowView).Item("شماره").ToString
                    tarikh_sanad_hesabdari = CType(grid.CurrentItem, DataRowView).Item("تاریخ").ToString
                    wind_nemoneh_box.Text = "اسناد حسابداری"
                Else

                    name_hesab_daftar = CType(grid.CurrentItem, DataRowView).Item("نام تفصیلی").ToString
                    wind_nemoneh_box.Text = "دفتر حساب"
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub exit_form4(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Setting noe selects that 0-based kind in bank_jostejo, which raises SelectedIndexChanged and
    ''' reloads the field list when the index actually changes. The getter returns the stored value,
    ''' not the live selection, so the two can differ after the user picks another kind.
    ''' </summary>
    Public Property noe() As Integer
        Get
            Return _noe
        End Get
        Set(ByVal value As Integer)
            _noe = value
            bank_jostejo.SelectedIndex = noe
        End Set
    End Property

    ''' <summary>
    ''' PreviewKeyDown sees Escape before any child control does, so Escape hides the window from
    ''' any focused field, just like the exit image.
    ''' </summary>
    Private Sub jostejo_form_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Me.Hide()
        End If
    End Sub
End Class
