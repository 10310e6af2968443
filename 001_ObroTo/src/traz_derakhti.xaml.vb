' Shows account balances from hesab_asnad_auto for the current sal_mali in one of two modes,
' chosen by noe. When noe is False, namayesh_1 loads sums per month and account into pivotGrid.
' When noe is True, namayesh_2 loads sums per account, with no month, into grid. The click
' handlers for export, direction and tree all check noe and act only on the control of the active
' mode. tree_1 and tree_2 keep a separate expand or group state for each mode.
Imports DevExpress.Printing.Core.Native
Imports DevExpress.Xpf.PropertyGrid
Imports DevExpress.Xpf.PivotGrid

Public Class traz_derakhti

    ''' <summary>
    ''' نوع نمایش یک یا چند جدولی
    ''' False  = یک جدولی
    ''' True = چند جدولی
    ''' </summary>
    Private noe As Boolean

    ''' <summary>
    ''' Pivot mode expand state: False means the next imag_tree click calls ExpandAll, True means it
    ''' calls CollapseAll.
    ''' </summary>
    Private tree_1 As Boolean
    ''' <summary>
    ''' Grid mode group state: False means the next imag_tree click applies the three-level
    ''' grouping.
    ''' </summary>
    Private tree_2 As Boolean
    Sub New()

        InitializeComponent()
        Me.Uid = "تراز ماهیانه حساب ها"
    End Sub
    ''' <summary>
    ''' Loads pivot mode first, which matches noe starting as False.
    ''' </summary>
    Private Sub traz_derakhti_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        namayesh_1()
    End Sub
    Private Sub image_excel_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        ' In pivot mode, exports to traz_tatbighi.xls under CurDir(), writing over any earlier
        ' export, and then passes the path to Process.Start. In grid mode, it hands grid to
        ' model_print_grid.printgrid.
        If Not noe Then
            Dim add As String
            add = CurDir() & "\traz_tatbighi.xls"
            pivotGrid.ExportToXls(add)
            System.Diagnostics.Process.Start(add)
        Else
            model_print_grid.printgrid(grid, "تراز جدولی ", "")
        End If
    End Sub

    ''' <summary>
    ''' Flips only the active mode's surface: the grid control alone in grid mode, or the whole
    ''' window in pivot mode.
    ''' </summary>
    Private Sub grid_titl_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid_titl.MouseDown
        If noe Then
            If grid.FlowDirection = Windows.FlowDirection.LeftToRight Then
                grid.FlowDirection = Windows.FlowDirection.RightToLeft
            Else
                grid.FlowDirection = Windows.FlowDirection.LeftToRight
            End If
        End If
        If Not noe Then
            If Me.FlowDirection = Windows.FlowDirection.LeftToRight Then

                Me.FlowDirection = Windows.FlowDirection.RightToLeft
            Else
                Me.FlowDirection = Windows.FlowDirection.LeftToRight
            End If

        End If
    End Sub

    Private Sub pivotGrid_CustomCellDisplayText(sender As System.Object, e As DevExpress.Xpf.PivotGrid.PivotCellDisplayTextEventArgs) Handles pivotGrid.CustomCellDisplayText
        ' An exception from CDbl for a value it cannot convert, such as DBNull, is swallowed, so
        ' that cell keeps the pivot's own text.
        Try
            e.DisplayText = format_number_ril(CDbl(e.Value))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As System.Object, e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' Only mandeh is reformatted; debit and credit keep their default text. The DBNull check
        ' guards CDbl, because this handler has no Try.
        If e.Column.FieldName = "mandeh" AndAlso Not IsDBNull(e.Value) Then
            e.DisplayText = format_number_ril(CDbl(e.Value))
        End If

    End Sub

    Private Sub image_noe_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles image_noe.MouseDown
        ' Every switch reruns the chosen query, so changing mode also reloads data from the
        ' database.
        noe = Not noe

        If noe Then
            noe_aval.Visibility = Windows.Visibility.Hidden
            noe_dovam.Visibility = Windows.Visibility.Visible
            namayesh_2()
        Else
            noe_dovam.Visibility = Windows.Visibility.Hidden
            noe_aval.Visibility = Windows.Visibility.Visible
            namayesh_1()
        End If
    End Sub

    Private Sub namayesh_1()
        Dim s As String
        ' The month comes from the characters just before position 8 of tarikh: for a value shaped
        ' "yyyy/mm/dd", LEFT 7 gives "yyyy/mm", RIGHT 2 gives "mm", and that goes to dbo.name_mah.
        ' Accounts chain by prefix: the first 4 characters of hesab_moi.id match hesab_kol.id, and
        ' its first 2 match hesab_groh.id. So kol id "1101" gives the labels "11 - ..." and "1101
        ' - ...". mandeh is debit minus credit per group, for example 500 - 200 = 300. The LEFT
        ' joins keep postings with no matching tafzil or account, and their names come out as
        ' null.
        s = "SELECT  dbo.name_mah(RIGHT(LEFT(dbo.hesab_asnad_auto.tarikh, 7), 2)) AS mah," & _
"convert(char(2),LEFT(max(dbo.hesab_kol.id), 2))+' - '+ dbo.hesab_groh.group_title as group_title," & _
"convert(char(4),LEFT(max(dbo.hesab_kol.id), 4))+' - '+   dbo.hesab_kol.kol_title as kol_title," & _
" convert(char(7),max(dbo.hesab_kol.id))+' - '+  dbo.hesab_moi.moi_title as moi_title , " & _
"View_hesab_tafzili_1.name AS tafzil1,  dbo.View_hesab_tafzili.name AS tafzil2, " & _
"View_hesab_tafzili_2.name AS tafzil3, SUM(dbo.hesab_asnad_auto.debit) AS debit, " & _
"SUM(dbo.hesab_asnad_auto.credit) AS credit, " & _
" SUM(dbo.hesab_asnad_auto.debit - dbo.hesab_asnad_auto.credit) AS mandeh  " & _
"FROM  dbo.hesab_asnad_auto LEFT OUTER JOIN " & _
 " dbo.View_hesab_tafzili AS View_hesab_tafzili_2 ON dbo.hesab_asnad_auto.tafzil_3 = View_hesab_tafzili_2.id LEFT OUTER JOIN " & _
" dbo.View_hesab_tafzili ON dbo.hesab_asnad_auto.tafzil_2 = dbo.View_hesab_tafzili.id LEFT OUTER JOIN " & _
  " dbo.View_hesab_tafzili AS View_hesab_tafzili_1 ON dbo.hesab_asnad_auto.tafzil_1 = View_hesab_tafzili_1.id LEFT OUTER JOIN " & _
  " dbo.hesab_moi ON dbo.hesab_asnad_auto.moi_id = dbo.hesab_moi.id LEFT OUTER JOIN " & _
  " dbo.hesab_kol ON LEFT(dbo.hesab_moi.id, 4) = dbo.hesab_kol.id LEFT OUTER JOIN " & _
  " dbo.hesab_groh ON LEFT(dbo.hesab_kol.id, 2) = dbo.hesab_groh.id  " & _
"WHERE (dbo.hesab_asnad_auto.bayegani = N'" & sal_mali & "')  " & _
"GROUP BY dbo.name_mah(RIGHT(LEFT(dbo.hesab_asnad_auto.tarikh, 7), 2)), " & _
"dbo.hesab_groh.group_title, dbo.hesab_kol.kol_title, " & _
"dbo.hesab_moi.moi_title, View_hesab_tafzili_1.name, " & _
"dbo.View_hesab_tafzili.name, View_hesab_tafzili_2.name "

        ' CollapseAll runs after the new data is bound, so each load starts fully collapsed.
        pivotGrid.DataSource = takdata_execute_table.databasetable(s).DefaultView
        pivotGrid.CollapseAll()
        pivotGrid.RowTreeWidth = 350
    End Sub

    Private Sub namayesh_2()
        Dim s As String
        ' Uses the same joins, filter and labels as namayesh_1, but without the mah column.
        s = "SELECT  convert(char(2),LEFT(max(dbo.hesab_kol.id), 2))+' - '+ dbo.hesab_groh.group_title as group_title," & _
         "convert(char(4),LEFT(max(dbo.hesab_kol.id), 4))+' - '+   dbo.hesab_kol.kol_title as kol_title," & _
         " convert(char(7),max(dbo.hesab_kol.id))+' - '+  dbo.hesab_moi.moi_title as moi_title , " & _
         "View_hesab_tafzili_1.name AS tafzil1,  dbo.View_hesab_tafzili.name AS tafzil2, " & _
         "View_hesab_tafzili_2.name AS tafzil3, SUM(dbo.hesab_asnad_auto.debit) AS debit, " & _
         "SUM(dbo.hesab_asnad_auto.credit) AS credit, " & _
         " SUM(dbo.hesab_asnad_auto.debit - dbo.hesab_asnad_auto.credit) AS mandeh  " & _
         "FROM  dbo.hesab_asnad_auto LEFT OUTER JOIN " & _
          " dbo.View_hesab_tafzili AS View_hesab_tafzili_2 ON dbo.hesab_asnad_auto.tafzil_3 = View_hesab_tafzili_2.id LEFT OUTER JOIN " & _
         " dbo.View_hesab_tafzili ON dbo.hesab_asnad_auto.tafzil_2 = dbo.View_hesab_tafzili.id LEFT OUTER JOIN " & _
           " dbo.View_hesab_tafzili AS View_hesab_tafzili_1 ON dbo.hesab_asnad_auto.tafzil_1 = View_hesab_tafzili_1.id LEFT OUTER JOIN " & _
           " dbo.hesab_moi ON dbo.hesab_asnad_auto.moi_id = dbo.hesab_moi.id LEFT OUTER JOIN " & _
           " dbo.hesab_kol ON LEFT(dbo.hesab_moi.id, 4) = dbo.hesab_kol.id LEFT OUTER JOIN " & _
           " dbo.hesab_groh ON LEFT(dbo.hesab_kol.id, 2) = dbo.hesab_groh.id  " & _
         "WHERE (dbo.hesab_asnad_auto.bayegani = N'" & sal_mali & "')  " & _
         "GROUP BY " & _
         "dbo.hesab_groh.group_title, dbo.hesab_kol.kol_title, " & _
         "dbo.hesab_moi.moi_title, View_hesab_tafzili_1.name, " & _
         "dbo.View_hesab_tafzili.name, View_hesab_tafzili_2.name "


        ' The GROUP BY leaves out the month, so each account gives one row for the whole
        ' sal_mali, and there is no month column.
        grid.ItemsSource = takdata_execute_table.databasetable(s).DefaultView
    End Sub

    Private Sub imag_tree_MouseDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles imag_tree.MouseDown
        Try
            ' Errors from GroupBy, ExpandAll or CollapseAll are swallowed below, and the state
            ' flag is then left unchanged.
            If noe Then
                If Not tree_2 Then
                    ' The call order sets the nesting: group_title is outermost, then kol_title,
                    ' then moi_title.
                    grid.GroupBy("group_title")
                    grid.GroupBy("kol_title")
                    grid.GroupBy("moi_title")
                Else
                End If
                ' The flag flips on every click, but grouping is applied only while it is False.
                tree_2 = Not tree_2
            End If
            If Not noe Then
                If Not tree_1 Then
                    pivotGrid.ExpandAll()
                Else
                    pivotGrid.CollapseAll()
                End If
                ' The flag flips after each action, so clicks alternate between expanding and
                ' collapsing.
                tree_1 = Not tree_1
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
