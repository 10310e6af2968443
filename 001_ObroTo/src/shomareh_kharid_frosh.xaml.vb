Imports System.Windows
Imports System.Windows.Controls
Imports sharik_sql.takdata_execute_table
Public Class shomareh_kharid_frosh
    ''' <summary>
    ''' SQL condition appended with "and" to the WHERE clause of every query in update_grid; "1=1"
    ''' adds no restriction, while the search handler replaces it with a product-code or amount
    ''' test.
    ''' </summary>
    Private filter_str As String
    ''' <summary>
    ''' Raised by select_factor only after the current row's number and date have been copied into
    ''' the shared variables, so a handler can read them straight away.
    ''' </summary>
    Public Event entekhab_Event()
    ''' <summary>
    ''' Chooses the document kind (1 to 8), which drives the title, the query, the filter controls
    ''' and which shared variables receive the selection; any other value leaves the grid without a
    ''' data source.
    ''' </summary>
    Private ReadOnly noe As Integer
    ''' <summary>
    ''' Number and date of the record to pre-focus once the grid loads; they are not used to filter
    ''' the rows.
    ''' </summary>
    Private ReadOnly sh As Integer
    Private ReadOnly tar As String

    ''' <summary>
    ''' Closing also stores the current row and raises the event, so the Escape and exit-image
    ''' paths, which call select_factor before Close, raise it a second time.
    ''' </summary>
    Private Sub shomareh_kharid_frosh_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing

        select_factor()

    End Sub
    Private Sub shomareh_kharid_frosh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try

            ' Kinds that list goods documents search by product through the combo box.
            If noe = 1 Or noe = 2 Or noe = 5 Or noe = 6 Or noe = 7 Or noe = 8 Then

                lab_filter.Content = "فیلتر نام کالا - بارکد"
                combokala.SelectedIndex = -1

            End If

            ' Receipts and payments have no goods, so the combo is hidden and the amount text box
            ' is used instead.
            If noe = 3 Or noe = 4 Then

                lab_filter.Content = "فیلتر مبلغ"
                combokala.Visibility = Windows.Visibility.Hidden
                text_jostejo.Visibility = Windows.Visibility.Visible

            End If

            
            filter_str = "1=1"
            Call update_grid()


            ' Scans only the visible rows for the first one whose number equals sh and whose date
            ' equals tar; if none matches, the focus stays wherever the grid put it.
            For i As Integer = 0 To grid.VisibleRowCount - 1
                If grid.GetCellValue(i, "shomareh") = sh And grid.GetCellValue(i, "tarikh") = tar Then
                    view.MoveFocusedRow(i)
                    grid.SelectItem(view.FocusedRowHandle)
                    Exit For
                End If

            Next
            grid.Focus()
        Catch ex As Exception
            payam_msgbox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each query groups by date, number and counterparty name and sums the value column, so a
    ''' document with several lines appears once with its total, newest first.
    ''' </summary>
    Private Sub update_grid()

        ' Kind 1 excludes nahveh_tasvieh 13 and type 333, which kind 5 and kind 6 list separately.
        If noe = 1 Then
            grid.ItemsSource = databasetable("SELECT  dbo.kharid.tarikh AS tarikh, dbo.kharid.shomareh_factor AS shomareh, dbo.ashkhas.name, SUM(dbo.kharid.arzesh_kol) AS ril  FROM  dbo.kharid LEFT OUTER JOIN   dbo.ashkhas ON dbo.kharid.kod_froshandeh = dbo.ashkhas.id WHERE  (dbo.kharid.kod_noe_kharid IN (9, 3)) AND (dbo.kharid.bayegani = N'" & sal_mali & "')  and  kod_froshandeh>1000 and  isnull(nahveh_tasvieh,0)<>13  and kod_noe_kharid<>'333' and " & filter_str & "  GROUP BY dbo.kharid.tarikh, dbo.kharid.shomareh_factor, dbo.ashkhas.name ORDER BY tarikh DESC, shomareh DESC")
        End If

        If noe = 2 Then
            grid.ItemsSource = databasetable("SELECT  dbo.frosh.tarikh_frosh AS tarikh, dbo.frosh.frosh_shomareh_factor AS shomareh, dbo.ashkhas.name, SUM(dbo.frosh.arzesh_kol) AS ril  FROM  dbo.frosh LEFT OUTER JOIN   dbo.ashkhas ON dbo.frosh.kod_kharidar = dbo.ashkhas.id WHERE  (dbo.frosh.noe_frosh IN (9, 3)) AND (dbo.frosh.bayegani = N'" & sal_mali & "') and " & filter_str & "   GROUP BY dbo.frosh.tarikh_frosh, dbo.frosh.frosh_shomareh_factor, dbo.ashkhas.name ORDER BY tarikh DESC, shomareh DESC")
        End If

        If noe = 3 Then
            grid.ItemsSource = databasetable("SELECT tarikh_ghabz_daryaft AS tarikh, shomareh_ghabz_daryaft AS shomareh, dbo.ashkhas.name, SUM(ril) AS ril  FROM  dbo.daryaft LEFT OUTER JOIN  dbo.ashkhas ON dbo.daryaft.kod_pardakht_konandeh = dbo.ashkhas.id WHERE  (bayegani = N'" & sal_mali & "') and " & filter_str & "  GROUP BY shomareh_ghabz_daryaft, tarikh_ghabz_daryaft, dbo.ashkhas.name ORDER BY tarikh DESC, shomareh DESC")
        End If

        If noe = 4 Then
            grid.ItemsSource = databasetable("SELECT tarikh AS tarikh, shomareh, dbo.tafzil_hesab.name, SUM(mablagh) AS ril FROM  dbo.pardakht LEFT OUTER JOIN  dbo.tafzil_hesab ON dbo.pardakht.kod_daryaft_konandeh = dbo.tafzil_hesab.id WHERE (bayegani =N'" & sal_mali & "') and " & filter_str & "  GROUP BY shomareh,tarikh, dbo.tafzil_hesab.name  ORDER BY tarikh DESC, shomareh DESC")
        End If

        If noe = 5 Then
            grid.ItemsSource = databasetable("SELECT  dbo.kharid.tarikh AS tarikh, dbo.kharid.shomareh_factor AS shomareh, dbo.ashkhas.name, SUM(dbo.kharid.arzesh_kol) AS ril  FROM  dbo.kharid LEFT OUTER JOIN   dbo.ashkhas ON dbo.kharid.kod_froshandeh = dbo.ashkhas.id WHERE  isnull(nahveh_tasvieh,0)=13 AND (dbo.kharid.bayegani = N'" & sal_mali & "') and " & filter_str & "   GROUP BY dbo.kharid.tarikh, dbo.kharid.shomareh_factor, dbo.ashkhas.name ORDER BY tarikh DESC, shomareh DESC")
        End If

        ' Unlike the other sales kinds, this joins tafzil_hesab for the name and keeps only type
        ' 333 rows whose noe_ashkhas is not 71.
        If noe = 6 Then
            grid.ItemsSource = databasetable("SELECT  dbo.frosh.tarikh_frosh AS tarikh, dbo.frosh.frosh_shomareh_factor AS shomareh, dbo.tafzil_hesab.name, SUM(dbo.frosh.arzesh_kol) AS ril  FROM  dbo.frosh LEFT OUTER JOIN   dbo.tafzil_hesab ON dbo.frosh.kod_kharidar = dbo.tafzil_hesab.id WHERE  ( not isnull(dbo.frosh.noe_ashkhas,0) =71 and dbo.frosh.noe_frosh='333') AND (dbo.frosh.bayegani = N'" & sal_mali & "') and " & filter_str & "  GROUP BY dbo.frosh.tarikh_frosh, dbo.frosh.frosh_shomareh_factor, dbo.tafzil_hesab.name ORDER BY tarikh DESC, shomareh DESC")
        End If

        If noe = 7 Then
            grid.ItemsSource = databasetable("SELECT  dbo.frosh.tarikh_frosh AS tarikh, dbo.frosh.frosh_shomareh_factor AS shomareh, dbo.ashkhas.name, SUM(dbo.frosh.arzesh_kol) AS ril  FROM  dbo.frosh LEFT OUTER JOIN   dbo.ashkhas ON dbo.frosh.kod_kharidar = dbo.ashkhas.id WHERE  (dbo.frosh.noe_frosh IN (7)) AND (dbo.frosh.bayegani = N'" & sal_mali & "') and " & filter_str & "   GROUP BY dbo.frosh.tarikh_frosh, dbo.frosh.frosh_shomareh_factor, dbo.ashkhas.name ORDER BY tarikh DESC, shomareh DESC")

        End If

        If noe = 8 Then
            grid.ItemsSource = databasetable("SELECT  dbo.kharid.tarikh AS tarikh, dbo.kharid.shomareh_factor AS shomareh, dbo.ashkhas.name, SUM(dbo.kharid.arzesh_kol) AS ril  FROM  dbo.kharid LEFT OUTER JOIN   dbo.ashkhas ON dbo.kharid.kod_froshandeh = dbo.ashkhas.id WHERE    isnull(tolidi,'False')='true'  and  kod_noe_kharid  in(0,1,2,3) AND (dbo.kharid.bayegani = N'" & sal_mali & "')  and  " & filter_str & "  GROUP BY dbo.kharid.tarikh, dbo.kharid.shomareh_factor, dbo.ashkhas.name ORDER BY tarikh DESC, shomareh DESC")
        End If
    End Sub

    ''' <summary>
    ''' Enter selects only when the view's incremental search string is empty, so pressing Enter
    ''' while typing a search does not pick a row.
    ''' </summary>
    Private Sub grid_KeyDown(sender As Object, e As Input.KeyEventArgs) Handles grid.KeyDown
        If e.Key = Input.Key.Enter And view.SearchString = "" Then
            select_factor()
        End If


    End Sub
    Private Sub grid_PreviewMouseDoubleClick(sender As Object, e As Input.MouseButtonEventArgs) Handles grid.PreviewMouseDoubleClick
        select_factor()
    End Sub
    ''' <summary>
    ''' Copies the current row's number and date into the shared variables for the document family,
    ''' then raises the event; an empty grid, an empty number or any exception returns without
    ''' raising it.
    ''' </summary>
    Private Sub select_factor()

        Dim tempSh As String
        Dim tempTar As String

        Try
            If grid.VisibleRowCount = 0 Then Exit Sub
            tempSh = CType(grid.CurrentItem, DataRowView)("shomareh").ToString
            tempTar = CType(grid.CurrentItem, DataRowView)("tarikh").ToString


            If tempSh = "" Then Exit Sub

            ' Kinds 1, 5 and 8 read from the kharid table, so they share the purchase variables.
            If noe = 1 Or noe = 5 Or noe = 8 Then
                shomareh_factor_kharid = tempSh
                tarikh_factor_kharid = tempTar

            End If

            ' Kinds 2, 6 and 7 read from the frosh table and share the sales variables.
            If noe = 2 Or noe = 6 Or noe = 7 Then
                shomareh_factor_frosh = tempSh
                tarikh_factor_frosh = tempTar

            End If

            If noe = 3 Then
                shomareh_factor_daryaft = tempSh
                tarikh_factor_daryaft = tempTar

            End If

            If noe = 4 Then
                shomareh_factor_pardakht = tempSh
                tarikh_factor_pardakht = tempTar
            End If

        Catch ex As Exception
            Exit Sub
        End Try

        entekhabEvent()

    End Sub
    Public Sub entekhabEvent()
        RaiseEvent entekhab_Event()
    End Sub
    ''' <summary>
    ''' Only stores the arguments and sets the title; the grid is filled later in the Loaded
    ''' handler.
    ''' </summary>
    Sub New(ByVal noe_form As Integer, ByVal shomareh_form As Integer, ByVal tarikh_form As String)
        InitializeComponent()
        noe = noe_form
        sh = shomareh_form
        tar = tarikh_form

        If noe = 1 Then Me.Title = "لیست فاکتور های خرید"
        If noe = 2 Then Me.Title = "لیست فاکتور های فروش"
        If noe = 3 Then Me.Title = "لیست قبوض دریافت"
        If noe = 4 Then Me.Title = "لیست قبوض پرداخت"
        If noe = 5 Then Me.Title = "لیست قبوض مرجویی"
        If noe = 6 Then Me.Title = "لیست حواله های بین انبارها"
        If noe = 7 Then Me.Title = "لیست حواله ها"
        If noe = 8 Then Me.Title = "لیست قبض ها"


    End Sub

    ''' <summary>
    ''' Escape keeps the highlighted row as the selection before closing, rather than discarding it.
    ''' </summary>
    Private Sub shomareh_kharid_frosh_PreviewKeyDown(sender As Object, e As Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Input.Key.Escape Then

            select_factor()
           Me.Close()
        End If


    End Sub

  
    ''' <summary>
    ''' Handles both the amount box and the combo box, so Enter in either runs the same search as
    ''' the button; the button handler ignores its arguments, so passing Nothing is harmless.
    ''' </summary>
    Private Sub text_jostejo_KeyDown(sender As Object, e As Input.KeyEventArgs) Handles text_jostejo.KeyDown, combokala.KeyDown

        If e.Key = Input.Key.Enter Then
            but_jostejo_MouseDown(Nothing, Nothing)
        End If

    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_exit.MouseDown
        select_factor()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the unfiltered list, but leaves the search controls' text as it was.
    ''' </summary>
    Private Sub image_refresh_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles image_refresh.MouseDown

        filter_str = " 1=1 "
        Call update_grid()

    End Sub

    Private Sub but_jostejo_MouseDown(sender As Object, e As Input.MouseButtonEventArgs) Handles but_jostejo.MouseDown


        ' For amounts, "*" or an empty box means "show everything" and skips the amount check
        ' below.
        If (noe = 3 Or noe = 4) And (text_jostejo.Text = "*" Or text_jostejo.Text = "") Then
            filter_str = " 1=1 "
            Call update_grid()
            Exit Sub
        End If


        If noe = 1 Or noe = 2 Or noe = 5 Or noe = 6 Or noe = 7 Or noe = 8 Then

            ' The initial value is always overwritten by one of the two branches below.
            Dim test_kala As String = text_jostejo.Text
            ' When text_add_ok is False for the combo text, the combo's own value is used as the
            ' code; otherwise the typed text is matched against codes and barcodes in both product
            ' tables and tak_Data supplies the code.
            If text_add_ok(combokala.Text) = False Then
                test_kala = combokala.value_combo
            Else

                test_kala = tak_Data("SELECT full_kod FROM (SELECT full_kod, barcode FROM dbo.kala  UNION ALL  SELECT full_kod, barcode FROM  dbo.kala_new_barcode) AS a  WHERE (barcode like N'%" & Replace(combokala.Text, "'", "''") & "%') OR (full_kod like N'%" & Replace(combokala.Text, "'", "''") & "%')")
            End If

            ' The product filter is a substring match on kod_kala; for example code X with kind 1
            ' gives " ( dbo.kharid.kod_kala like N'%X%' ) ".
            If noe = 1 Or noe = 5 Or noe = 8 Then
                filter_str = " ( dbo.kharid.kod_kala like N'%" & Replace(test_kala, "'", "''") & "%' ) "
            End If

            If noe = 2 Or noe = 6 Or noe = 7 Then
                filter_str = " ( dbo.frosh.kod_kala like N'%" & Replace(test_kala, "'", "''") & "%' ) "
            End If

        Else

            ' An amount the text_add_ok check rejects shows a message and leaves both the filter
            ' and the grid unchanged.
            If text_add_ok(text_jostejo.Text) = False Then
                payam_msgbox("لطفا مبلغ را جستجو کنید")
                Exit Sub
            End If

            If noe = 3 Then
                ' Exact match written as a quoted literal, with quotes doubled; for example 5000
                ' gives " dbo.daryaft.ril ='5000' ".
                filter_str = " dbo.daryaft.ril ='" & Replace(text_jostejo.Text, "'", "''") & "' "
            End If


            If noe = 4 Then
                filter_str = " dbo.pardakht.mablagh ='" & Replace(text_jostejo.Text, "'", "''") & "' "
            End If

        End If

        ' The grid is queried again only after filter_str has been built; if neither kind branch
        ' sets it, the previous filter is reused.
        Call update_grid()

    End Sub
End Class
