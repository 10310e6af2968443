' Builds a reporting view that shows one result at a time: six bar charts, each filled from a
' database function returning value and label rows, and two grids filled from queries keyed on the
' current sal_mali value. Every handler first calls not_active to collapse all eight controls,
' then fills and reveals only its own target. On load, both grids take their width from
' Module_dadeha.main_Width and the first chart is drawn at once. Pressing P on either grid exports
' it to an .xls file in the current directory.
Imports DevExpress.Xpf.Charts
Imports System.Windows
Imports System.Windows.Controls

Public Class chart_report

    ''' <summary>
    ''' Any exception from sizing the grids or drawing the first chart is swallowed here, so loading
    ''' always completes.
    ''' </summary>
    Private Sub chart_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Call not_active()
        Try

            grid1.Width = ObroTo.Module_dadeha.main_Width
            grid2.Width = ObroTo.Module_dadeha.main_Width
            ' Passes Nothing for both arguments so the first chart appears without a click;
            ' Button_Click_1 checks e before using it.
            Button_Click_1(Nothing, Nothing)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds chart1 from a fresh diagram and a single bar series. Errors are caught and reported
    ''' through msgbox1, and the chart then stays collapsed.
    ''' </summary>
    Private Sub Button_Click_1(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Try
            Call not_active()


            ' A new diagram replaces the previous one on each call, so repeated clicks never stack
            ' series. The Clear on the fresh diagram has nothing to remove.
            Dim diagram1 As New XYDiagram2D()


            diagram1.Series.Clear()
            chart1.Diagram = diagram1
            Dim series As New BarSideBySideSeries2D()

            diagram1.Series.Add(series)
            ' Sorting on adad descending makes the largest value the first bar.
            Dim data As DataTable = takdata_execute_table.databasetable("select * from bishtarin_kala_tedad() order by  adad DESC")
            Dim dr1 = data.Select()
            Dim dr As List(Of DataRow) = dr1.ToList
            For Each row As DataRow In dr
                ' Columns are read by position, not by name: column 1 is the bar label and column
                ' 0 its numeric value. A row {"12", "A"} becomes SeriesPoint("A", 12.0). A value
                ' that does not parse as a number throws, and no further rows are added.
                Dim name As String = row.ItemArray(1).ToString
                Dim adad As Double = Convert.ToDouble(row.ItemArray(0).ToString)
                series.Points.Add(New SeriesPoint(name, adad))

            Next
            Me.chart1.Visibility = Windows.Visibility.Visible
        Catch x As Exception
            msgbox1(x.Message, "پیام سیستم", 0)
        End Try
        ' This guard is needed because chart_Loaded calls this method with e set to Nothing.
        If e IsNot Nothing Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Follows the same steps as Button_Click_1 for chart2, but has no Try block, and it reads
    ''' e.Handled first, so e must not be Nothing.
    ''' </summary>
    Private Sub Button_Click_2(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        e.Handled = True
        Call not_active()

        Dim diagram1 As New XYDiagram2D()


        diagram1.Series.Clear()
        chart2.Diagram = diagram1
        Dim series As New BarSideBySideSeries2D()

        diagram1.Series.Add(series)
        Dim data As DataTable = takdata_execute_table.databasetable("select * from bishtarin_kala_ril() order by  adad DESC")
        Dim dr = data.Select()
        Dim dr1 As List(Of DataRow) = dr.ToList
        For Each row As DataRow In dr1
            Dim name As String = row.ItemArray(1).ToString
            Dim adad As Double = Convert.ToDouble(row.ItemArray(0).ToString)
            series.Points.Add(New SeriesPoint(name, adad))


        Next
        Me.chart2.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' Follows the same pattern for chart3, with a different source function.
    ''' </summary>
    Private Sub Button_Click_3(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        e.Handled = True
        Call not_active()

        Dim diagram1 As New XYDiagram2D()


        diagram1.Series.Clear()
        chart3.Diagram = diagram1
        Dim series As New BarSideBySideSeries2D()

        diagram1.Series.Add(series)
        Dim data As DataTable = takdata_execute_table.databasetable("select * from bishtarin_kala_kharidar() order by  adad DESC")
        Dim dr = data.Select()
        Dim dr1 As List(Of DataRow) = dr.ToList
        For Each row As DataRow In dr1
            Dim name As String = row.ItemArray(1).ToString
            Dim adad As Double = Convert.ToDouble(row.ItemArray(0).ToString)
            series.Points.Add(New SeriesPoint(name, adad))

        Next
        Me.chart3.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' Follows the same pattern for chart4, with a different source function.
    ''' </summary>
    Private Sub Button_Click_4(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        e.Handled = True
        Call not_active()

        Dim diagram1 As New XYDiagram2D()


        diagram1.Series.Clear()
        chart4.Diagram = diagram1
        Dim series As New BarSideBySideSeries2D()

        diagram1.Series.Add(series)
        Dim data As DataTable = takdata_execute_table.databasetable("select * from bishtarin_kala_sood() order by  adad DESC")
        Dim dr = data.Select()
        Dim dr1 As List(Of DataRow) = dr.ToList
        For Each row As DataRow In dr1
            Dim name As String = row.ItemArray(1).ToString
            Dim adad As Double = Convert.ToDouble(row.ItemArray(0).ToString)
            series.Points.Add(New SeriesPoint(name, adad))

        Next
        Me.chart4.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' Follows the same pattern for chart5, but sorts ascending, so the smallest value becomes the
    ''' first bar.
    ''' </summary>
    Private Sub Button_Click_5(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        e.Handled = True
        Call not_active()

        Dim diagram1 As New XYDiagram2D()


        diagram1.Series.Clear()
        chart5.Diagram = diagram1
        Dim series As New BarSideBySideSeries2D()

        diagram1.Series.Add(series)
        Dim data As DataTable = takdata_execute_table.databasetable("select * from kamtarin_kala_tedad() order by  adad ")
        Dim dr = data.Select()
        Dim dr1 As List(Of DataRow) = dr.ToList
        For Each row As DataRow In dr1
            Dim name As String = row.ItemArray(1).ToString
            Dim adad As Double = Convert.ToDouble(row.ItemArray(0).ToString)
            series.Points.Add(New SeriesPoint(name, adad))


        Next
        Me.chart5.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' Follows the same pattern for chart6, also sorted ascending.
    ''' </summary>
    Private Sub Button_Click_6(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        e.Handled = True
        Call not_active()

        Dim diagram1 As New XYDiagram2D()


        diagram1.Series.Clear()
        chart6.Diagram = diagram1
        Dim series As New BarSideBySideSeries2D()

        diagram1.Series.Add(series)
        Dim data As DataTable = takdata_execute_table.databasetable("select * from kamtarin_kala_sood() order by  adad ")
        Dim dr = data.Select()
        Dim dr1 As List(Of DataRow) = dr.ToList
        For Each row As DataRow In dr1
            Dim name As String = row.ItemArray(1).ToString
            Dim adad As Double = Convert.ToDouble(row.ItemArray(0).ToString)
            series.Points.Add(New SeriesPoint(name, adad))

        Next
        Me.chart6.Visibility = Windows.Visibility.Visible
    End Sub

    Private Sub Button_Click_7(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        e.Handled = True
        Call not_active()

        ' sal_mali is placed inside a quoted literal with each single quote doubled, so the value
        ' stays within the quotes. mandeh_tedad is aliased to adad, and only rows where it equals
        ' 0 are returned.
        Dim mytable As DataTable = takdata_execute_table.databasetable("select mandeh_tedad as adad,name from mohasebat_anbar_new('" & Replace(CStr(ObroTo.Module_dadeha.sal_mali), "'", "''") & "') where mandeh_tedad =0")

        grid1.ItemsSource = mytable
        grid1.Visibility = Windows.Visibility.Visible
    End Sub

    Private Sub Button_Click_8(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        e.Handled = True
        Call not_active()

        ' Lists each distinct kharid item code that is not among the codes both in kharid and in
        ' frosh for bayegani equal to sal_mali. For example, a code bought but never sold under
        ' that value is listed, while a code bought and sold is dropped. The LEFT OUTER JOIN keeps
        ' codes that have no matching kala row, with name and image_kod empty.
        Dim mytable As DataTable = takdata_execute_table.databasetable("SELECT DISTINCT dbo.kharid.kod_kala, dbo.kala.name, dbo.kala.image_kod " & _
"  FROM " & _
"  dbo.kharid LEFT OUTER JOIN " & _
"  dbo.kala ON dbo.kharid.kod_kala = dbo.kala.full_kod " & _
"WHERE        (dbo.kharid.kod_kala NOT IN " & _
" (SELECT " & _
" kod_kala " & _
" FROM " & _
" (SELECT DISTINCT kod_kala " & _
"    FROM            dbo.kharid AS kharid_1 " & _
"  WHERE (bayegani = '" & Replace(CStr(ObroTo.Module_dadeha.sal_mali), "'", "''") & "') AND (kod_kala IN " & _
"  (SELECT DISTINCT kod_kala " & _
"   FROM dbo.frosh " & _
"  WHERE  (bayegani = '" & Replace(CStr(ObroTo.Module_dadeha.sal_mali), "'", "''") & "')))) AS a))")

        grid2.ItemsSource = mytable
        grid2.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' Collapsed rather than Hidden, so the hidden controls take no layout space and the visible
    ''' one can fill the area.
    ''' </summary>
    Private Sub not_active()
        Me.chart1.Visibility = Windows.Visibility.Collapsed
        Me.chart2.Visibility = Windows.Visibility.Collapsed
        Me.chart3.Visibility = Windows.Visibility.Collapsed
        Me.chart4.Visibility = Windows.Visibility.Collapsed
        Me.chart5.Visibility = Windows.Visibility.Collapsed
        Me.chart6.Visibility = Windows.Visibility.Collapsed
        Me.grid1.Visibility = Windows.Visibility.Collapsed
        Me.grid2.Visibility = Windows.Visibility.Collapsed
    End Sub

    Private Sub grid1_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles grid1.KeyDown
        ' Every key is marked as handled, not only P.
        e.Handled = True
        If e.Key = Windows.Input.Key.P Then
            ' The path is built from the current directory at the moment of the key press, so the
            ' file is written wherever CurDir points then.
            view1.ExportToXls(CurDir() & "\sefaresh_kala.xls")
            msgbox1("اطلاعات به فایل سفارش کالا در فهرست جاری ذخیره شد", "پیام سیستم", 0)
        End If

    End Sub

    Private Sub grid2_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles grid2.KeyDown
        e.Handled = True
        If e.Key = Windows.Input.Key.P Then
            ' Uses the same export step as grid1, through view2 and a different file name.
            view2.ExportToXls(CurDir() & "\kalaye_raked.xls")
            msgbox1("اطلاعات به فایل کالای راکد در فهرست جاری ذخیره شد", "پیام سیستم", 0)
        End If

    End Sub

    ''' <summary>
    ''' Uid is assigned after InitializeComponent, so it replaces any value set in markup.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        Me.Uid = "گزارش های جامع مدیریتی"
    End Sub
End Class
