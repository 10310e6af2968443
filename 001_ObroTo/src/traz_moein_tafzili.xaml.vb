' Reports debit, credit and balance totals per account and detail code for the detail id picked in
' comboashkhas, within a date range and the year in sal_mali. namayesh fills the summary grid, and
' each change of its selected row makes namayeshdaftar load that row's voucher lines into grid1
' with a running balance. The flag nemodar_gozaresh, flipped by image_nemodar, decides whether the
' button redraws the grid or the bar chart built by nemodar and namayesh_nemodar. namayeshdaftar
' reads the id and kod_* columns of the current summary row, so both queries must agree on how
' chek_kol splits detail levels.
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Core
Imports System.Runtime.InteropServices
Imports DevExpress.Xpf.Charts
Imports System.Windows.Input

Public Class traz_moein_tafzili
    ''' <summary>
    ''' Windows virtual-key code sent by the Enter handler to move focus as if Tab had been pressed.
    ''' </summary>
    Const VK_TAB As Byte = &H9     'TAB key
    ''' <summary>
    ''' Starts False, so the form opens in table mode; image_nemodar_MouseDown is the only place
    ''' that flips it.
    ''' </summary>
    Dim nemodar_gozaresh As Boolean
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Uid = "تراز ماهیانه حساب ها"
        Dim win As New Win_Nemoneh With {.user_control = Me}
    End Sub
    Private Sub traz_moein_tafzili_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        sabt_automat.sabt_asnad_kharid_frosh_daryaft_pardakht()
        ' The default range runs from the value of shoroesal_mali to that of tarikh_roz_sal, so a
        ' first click on the button covers that whole span.
        tarikh_az.Text = shoroesal_mali()
        tarikh_ta.Text = tarikh_roz_sal()
        comboashkhas.Focus()
        comboashkhas.Focus()
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab press followed by a Tab release (flag 2 marks key-up in
    ''' keybd_event), so Enter moves focus to the next field.
    ''' </summary>
    Private Sub me_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Enter Then
            keybd_event(VK_TAB, 0, 0, 0)
            keybd_event(VK_TAB, 0, 2, 0)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The same button serves both views: in chart mode it rebuilds the chart, otherwise the
    ''' summary grid.
    ''' </summary>
    Private Sub button_namayesh_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles button_namayesh.Click
        If Me.nemodar_gozaresh = True Then
            nemodar()
        Else
            namayesh()
        End If

    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function sql_matn(ByVal value As Object) As String
        Return Replace(CStr(value), "'", "''")
    End Function

    ''' <summary>
    ''' Builds a condition for one column: for a NULL value (a summary row with no such detail)
    ''' the column must hold 0 or NULL, the two ways a voucher line stores "no detail";
    ''' otherwise an equality with a quoted literal.
    ''' </summary>
    Private Function sql_barabar(ByVal sotun As String, ByVal value As Object) As String
        ' Example: kod_tafzil_2 = DBNull gives "isnull(tafzil_2, 0) = 0", while 17 gives "tafzil_2
        ' ='17'".
        If value Is Nothing OrElse IsDBNull(value) Then Return "isnull(" & sotun & ", 0) = 0"
        Return sotun & " ='" & sql_matn(value) & "'"
    End Function

    Private Sub namayesh()
        Try
            Dim sql As String

            ' Checked: the group includes all three detail levels, so each distinct combination of
            ' tafzil_1, tafzil_2 and tafzil_3 gets its own row. Unchecked: rows are grouped only
            ' by account and tafzil_1, and levels 2 and 3 come back as MAX only so the same
            ' columns exist for the detail query.
            If chek_kol.IsChecked = True Then
                ' The WHERE clause matches the chosen id in any of the three detail slots, and
                ' mandeh is debit minus credit summed over the group.
                sql = "SELECT  dbo.hesab_moi.moi_title AS name_moin, dbo.tafzil_hesab.name AS name_tafzil1, tafzil_hesab_1.name AS name_tafzil2, tafzil_hesab_2.name AS name_tafzil3, SUM(dbo.hesab_asnad_auto.debit) AS debit, " & _
               " SUM(dbo.hesab_asnad_auto.credit) AS credit, SUM(dbo.hesab_asnad_auto.debit - dbo.hesab_asnad_auto.credit) AS mandeh, " & _
               "dbo.hesab_moi.id, dbo.tafzil_hesab.id AS kod_tafil_1,   tafzil_hesab_1.id AS kod_tafzil_2, tafzil_hesab_2.id AS kod_tafil_3 FROM  dbo.hesab_asnad_auto LEFT OUTER JOIN " & _
               " dbo.tafzil_hesab AS tafzil_hesab_2 ON dbo.hesab_asnad_auto.tafzil_3 = tafzil_hesab_2.id LEFT OUTER JOIN  dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.hesab_asnad_auto.tafzil_2 = tafzil_hesab_1.id LEFT OUTER JOIN  " & _
               " dbo.tafzil_hesab ON dbo.hesab_asnad_auto.tafzil_1 = dbo.tafzil_hesab.id LEFT OUTER JOIN  " & _
               " dbo.hesab_moi ON dbo.hesab_asnad_auto.moi_id = dbo.hesab_moi.id WHERE " & _
               " (dbo.hesab_asnad_auto.bayegani = N'" & sql_matn(sal_mali) & "') and (dbo.hesab_asnad_auto.tarikh BETWEEN '" & sql_matn(Me.tarikh_az.Text) & "' AND '" & sql_matn(Me.tarikh_ta.Text) & "')  and ((dbo.hesab_asnad_auto.tafzil_1 = '" & sql_matn(Me.comboashkhas.value_combo) & "')  " & _
               "or   (dbo.hesab_asnad_auto.tafzil_2 = '" & sql_matn(Me.comboashkhas.value_combo) & "') Or  (dbo.hesab_asnad_auto.tafzil_3 = '" & sql_matn(Me.comboashkhas.value_combo) & "'))  GROUP BY dbo.hesab_moi.moi_title, dbo.tafzil_hesab.name, tafzil_hesab_1.name, tafzil_hesab_2.name, dbo.hesab_moi.id, tafzil_hesab_1.id, dbo.tafzil_hesab.id, tafzil_hesab_2.id  "

                grid.ItemsSource = takdata_execute_table.databasetable(sql)
            Else
                sql = "SELECT  dbo.hesab_moi.moi_title AS name_moin, dbo.tafzil_hesab.name AS name_tafzil1,  SUM(dbo.hesab_asnad_auto.debit) AS debit, " & _
                " SUM(dbo.hesab_asnad_auto.credit) AS credit, SUM(dbo.hesab_asnad_auto.debit - dbo.hesab_asnad_auto.credit) AS mandeh, " & _
                "dbo.hesab_moi.id, dbo.tafzil_hesab.id AS kod_tafil_1,   max(tafzil_hesab_1.id) AS kod_tafzil_2, max(tafzil_hesab_2.id) AS kod_tafil_3 FROM  dbo.hesab_asnad_auto LEFT OUTER JOIN " & _
                " dbo.tafzil_hesab AS tafzil_hesab_2 ON dbo.hesab_asnad_auto.tafzil_3 = tafzil_hesab_2.id LEFT OUTER JOIN  dbo.tafzil_hesab AS tafzil_hesab_1 ON dbo.hesab_asnad_auto.tafzil_2 = tafzil_hesab_1.id LEFT OUTER JOIN  " & _
                " dbo.tafzil_hesab ON dbo.hesab_asnad_auto.tafzil_1 = dbo.tafzil_hesab.id LEFT OUTER JOIN  " & _
                " dbo.hesab_moi ON dbo.hesab_asnad_auto.moi_id = dbo.hesab_moi.id WHERE " & _
                " (dbo.hesab_asnad_auto.bayegani = N'" & sql_matn(sal_mali) & "') and (dbo.hesab_asnad_auto.tarikh BETWEEN '" & sql_matn(Me.tarikh_az.Text) & "' AND '" & sql_matn(Me.tarikh_ta.Text) & "')  and ((dbo.hesab_asnad_auto.tafzil_1 = '" & sql_matn(Me.comboashkhas.value_combo) & "')  " & _
                "or   (dbo.hesab_asnad_auto.tafzil_2 = '" & sql_matn(Me.comboashkhas.value_combo) & "') Or  (dbo.hesab_asnad_auto.tafzil_3 = '" & sql_matn(Me.comboashkhas.value_combo) & "'))  GROUP BY dbo.hesab_moi.moi_title, dbo.tafzil_hesab.name, dbo.hesab_moi.id, dbo.tafzil_hesab.id  "

                grid.ItemsSource = takdata_execute_table.databasetable(sql)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the voucher lines behind the focused summary row; with no current row it does nothing.
    ''' </summary>
    Private Sub namayeshdaftar()
        Dim sql As String
        Dim dt_sum As Double
        If Me.grid.CurrentItem Is Nothing Then Exit Sub
        ' When chek_kol_rec is unchecked the detail list is capped at the first 1000 lines by TOP;
        ' when checked all lines are returned.
        If Me.chek_kol_rec.IsChecked = False Then
            Try
                Dim k_tafzil As Boolean = True
                ' Only in the split-by-level mode do the summary rows carry real level 2 and 3
                ' codes, so only then are tafzil_2 and tafzil_3 also filtered, through sql_barabar
                ' so a NULL summary level matches lines stored as 0 or NULL.
                If Me.chek_kol.IsChecked = k_tafzil Then
                    ' ROW_NUMBER orders by date, then voucher number, then debits before credits,
                    ' and mandeh is returned as a zero money placeholder that the loop below fills
                    ' in.
                    sql = "SELECT top(1000) ROW_NUMBER() OVER (ORDER BY tarikh, shomareh_update, debit DESC, credit DESC) AS radif,tarikh,convert(char(10),shomareh_update) as shomareh ,sharh,debit,credit,convert(money,0) as mandeh " & _
                    " FROM dbo.hesab_asnad_auto where bayegani ='" & sql_matn(sal_mali) & "' and tarikh BETWEEN '" & sql_matn(Me.tarikh_az.Text) & "' AND '" & sql_matn(Me.tarikh_ta.Text) & "' and moi_id ='" & sql_matn(Me.grid.CurrentItem("id").ToString()) & "' and tafzil_1 ='" & sql_matn(Me.grid.CurrentItem("kod_tafil_1").ToString()) & "' and " & sql_barabar("tafzil_2", Me.grid.CurrentItem("kod_tafzil_2")) & " and " & sql_barabar("tafzil_3", Me.grid.CurrentItem("kod_tafil_3")) & " order by radif"
                    grid1.ItemsSource = takdata_execute_table.databasetable(sql)
                Else
                    sql = "SELECT top(1000) ROW_NUMBER() OVER (ORDER BY tarikh, shomareh_update, debit DESC, credit DESC) AS radif,tarikh,convert(char(10),shomareh_update) as shomareh ,sharh,debit,credit,convert(money,0) as mandeh " & _
                   " FROM dbo.hesab_asnad_auto where bayegani ='" & sql_matn(sal_mali) & "' and tarikh BETWEEN '" & sql_matn(Me.tarikh_az.Text) & "' AND '" & sql_matn(Me.tarikh_ta.Text) & "' and moi_id ='" & sql_matn(Me.grid.CurrentItem("id").ToString()) & "' and tafzil_1 ='" & sql_matn(Me.grid.CurrentItem("kod_tafil_1").ToString()) & "' order by radif"

                    grid1.ItemsSource = takdata_execute_table.databasetable(sql)
                End If
                ' The running balance is built client side, walking row handles 0 to
                ' VisibleRowCount - 1 and adding debit minus credit each step. Example: lines
                ' (500, 0), (0, 200), (100, 0) give mandeh 500, 300, 400.
                dt_sum = 0
                For i As Integer = 0 To Me.grid1.VisibleRowCount - 1
                    dt_sum = dt_sum + StoredProcedures.num(grid1.GetCellValue(i, "debit").ToString()) - StoredProcedures.num(grid1.GetCellValue(i, "credit").ToString())
                    grid1.SetCellValue(i, "mandeh", dt_sum)
                Next
                ' Refreshes the focused row so its recalculated mandeh is redrawn.
                Me.grid1.RefreshRow(Me.view1.FocusedRowHandle)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            Try
                Dim k_tafzil As Boolean = True
                If Me.chek_kol.IsChecked = k_tafzil Then
                    sql = "SELECT  ROW_NUMBER() OVER (ORDER BY tarikh, shomareh_update, debit DESC, credit DESC) AS radif,tarikh,convert(char(10),shomareh_update) as shomareh ,sharh,debit,credit,convert(money,0) as mandeh " & _
                   " FROM dbo.hesab_asnad_auto where bayegani ='" & sql_matn(sal_mali) & "' and tarikh BETWEEN '" & sql_matn(Me.tarikh_az.Text) & "' AND '" & sql_matn(Me.tarikh_ta.Text) & "' and moi_id ='" & sql_matn(Me.grid.CurrentItem("id").ToString()) & "' and tafzil_1 ='" & sql_matn(Me.grid.CurrentItem("kod_tafil_1").ToString()) & "' and " & sql_barabar("tafzil_2", Me.grid.CurrentItem("kod_tafzil_2")) & " and " & sql_barabar("tafzil_3", Me.grid.CurrentItem("kod_tafil_3")) & " order by radif"

                    grid1.ItemsSource = takdata_execute_table.databasetable(sql)
                Else
                    sql = "SELECT  ROW_NUMBER() OVER (ORDER BY tarikh, shomareh_update, debit DESC, credit DESC) AS radif,tarikh,convert(char(10),shomareh_update) as shomareh ,sharh,debit,credit,convert(money,0) as mandeh " & _
                    " FROM dbo.hesab_asnad_auto where bayegani ='" & sql_matn(sal_mali) & "' and tarikh BETWEEN '" & sql_matn(Me.tarikh_az.Text) & "' AND '" & sql_matn(Me.tarikh_ta.Text) & "' and moi_id ='" & sql_matn(Me.grid.CurrentItem("id").ToString()) & "' and tafzil_1 ='" & sql_matn(Me.grid.CurrentItem("kod_tafil_1").ToString()) & "' order by radif"
                    grid1.ItemsSource = takdata_execute_table.databasetable(sql)
                End If
                ' Same running-balance pass as in the capped branch, here over the full result.
                dt_sum = 0
                For i As Integer = 0 To Me.grid1.VisibleRowCount - 1
                    dt_sum = dt_sum + StoredProcedures.num(grid1.GetCellValue(i, "debit").ToString()) - StoredProcedures.num(grid1.GetCellValue(i, "credit").ToString())
                    grid1.SetCellValue(i, "mandeh", dt_sum)
                Next
                Me.grid1.RefreshRow(Me.view1.FocusedRowHandle)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Builds the chart query: for lines whose tafzil_1 is the chosen id, debit minus credit is
    ''' summed per tafzil_2, its name, date and account, and labelled "account(detail name)".
    ''' </summary>
    Private Sub nemodar()


        Try
            Dim sql As String
            ' Because tarikh is in the GROUP BY, the date range can be applied in HAVING, and
            ' TOP(100) caps the number of bars.
            sql = "SELECT top(100)  SUM(dbo.hesab_asnad_auto.debit - dbo.hesab_asnad_auto.credit) AS adad, dbo.hesab_moi.moi_title+'('+ dbo.View_hesab_tafzili.name+')' as name  FROM  dbo.hesab_asnad_auto" & _
            " LEFT OUTER JOIN  dbo.hesab_moi ON dbo.hesab_asnad_auto.moi_id = dbo.hesab_moi.id LEFT OUTER JOIN  dbo.View_hesab_tafzili ON dbo.hesab_asnad_auto.tafzil_2 = dbo.View_hesab_tafzili.id" & _
            " WHERE (dbo.hesab_asnad_auto.tafzil_1 = N'" & sql_matn(Me.comboashkhas.value_combo) & "') GROUP BY dbo.hesab_asnad_auto.tafzil_2, dbo.View_hesab_tafzili.name, dbo.hesab_asnad_auto.tarikh, dbo.hesab_moi.moi_title  HAVING (dbo.hesab_asnad_auto.tarikh BETWEEN '" & sql_matn(Me.tarikh_az.Text) & "' AND '" & sql_matn(Me.tarikh_ta.Text) & "')"
            ''DevExpress نمودار
            namayesh_nemodar(sql)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A new diagram is assigned on every call, so earlier bars are replaced rather than added to.
    ''' </summary>
    Private Sub namayesh_nemodar(ByVal Sql As Object)
        Dim diagram As New XYDiagram2D()
        diagram.Series.Clear()
        chart1.Diagram = diagram

        Dim bar As BarSideBySideSeries2D = New BarSideBySideSeries2D()
        diagram.Series.Add(bar)
        Dim dt As DataTable = takdata_execute_table.databasetable(Sql)

        Dim rows As List(Of DataRow) = dt.Select().ToList()
        For Each row As DataRow In rows
            ' Columns are read by position, so the SELECT order adad then name must be kept:
            ' column 0 is the bar height and column 1 its label.
            Dim argument As String = row.ItemArray(1).ToString()
            ' A NULL sum has no value to plot, so that row is skipped.
            If IsDBNull(row.ItemArray(0)) Then Continue For
            Dim value As Double = Convert.ToDouble(row.ItemArray(0).ToString())
            bar.Points.Add(New SeriesPoint(argument, value))
        Next
    End Sub

    ''' <summary>
    ''' Copies the double-clicked line's voucher number and date into shomareh_sanad_namayesh and
    ''' tarikh_sanad_hesabdari, then sets the text of wind_nemoneh_box. The char(10) number keeps
    ''' trailing spaces, which Convert.ToInt32 accepts; any failure, such as no current row, is
    ''' ignored without a message.
    ''' </summary>
    Private Sub grid1_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid1.MouseDoubleClick
        Try
            shomareh_sanad_namayesh = Convert.ToInt32(Me.grid1.CurrentItem("shomareh").ToString())
            tarikh_sanad_hesabdari = Me.grid1.CurrentItem("tarikh").ToString()
            wind_nemoneh_box.Text = "سند حسابداری"
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Only the balance column gets custom text from format_number_ril; the other columns keep the
    ''' grid's own formatting.
    ''' </summary>
    Private Sub GridView_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText

        If e.Column.FieldName = "mandeh" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid1.CustomColumnDisplayText

        If e.Column.FieldName = "mandeh" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub
    ''' <summary>
    ''' Every change of the selected summary row reloads grid1, so the detail list always follows
    ''' the summary row in focus.
    ''' </summary>
    Private Sub grid_SelectedItemChanged(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.SelectedItemChangedEventArgs) Handles grid.SelectedItemChanged
        namayeshdaftar()
    End Sub

    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' Passes grid1 together with a fixed title and the text shown in comboashkhas to
        ' model_print_grid.printgrid.
        model_print_grid.printgrid(Me.grid1, " صورت حساب تفصیل", Me.comboashkhas.Text)
    End Sub

    Private Sub image_nemodar_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_nemodar.MouseDown
        ' Switching to chart mode hides the two grid groups and shows group3 before drawing;
        ' switching back reverses the visibility and requeries the summary grid.
        Me.nemodar_gozaresh = Not Me.nemodar_gozaresh
        If Me.nemodar_gozaresh = True Then
            Me.group1.Visibility = Windows.Visibility.Collapsed
            Me.group2.Visibility = Windows.Visibility.Collapsed
            group3.Visibility = Windows.Visibility.Visible
            nemodar()
        Else
            Me.group3.Visibility = Windows.Visibility.Collapsed
            Me.group1.Visibility = Windows.Visibility.Visible
            Me.group2.Visibility = Windows.Visibility.Visible

            namayesh()
        End If

    End Sub

End Class
