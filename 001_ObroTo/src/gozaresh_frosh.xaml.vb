Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Data
Imports DevExpress.Xpf.Charts

''' <summary>
''' Shows sales charts for the date in tarikh1. Any change of chart choice or date goes through
''' sql_update, which builds the query for the chosen index and passes it to namayesh to redraw
''' chart1.
''' </summary>
Public Class gozaresh_frosh
    Private ReadOnly _noe As Int32
    Private ReadOnly ww As New Win_Nemoneh
    Public Sub New(ByVal noe As Int32)
        InitializeComponent()
        _noe = noe
        Me.Uid = "سند حسابداری"
        ww.user_control = Me


    End Sub

    Private Sub gozaresh_frosh_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Key = Key.Escape Then
            ww.Close()
        End If
    End Sub

    Private Sub gozaresh_frosh_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The date is set before the index, so the query run by the index change uses it.
        tarikh1.text = tarikh_roz_sal()
        ' Setting index 1 raises SelectionChanged, which calls sql_update(1). The first chart
        ' shown is therefore the top 50 goods by quantity sold on today's date.
        entekhab.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Each query must return the value in column 0 and the label in column 1. Each call builds a
    ''' new diagram, so the previous chart is replaced, not added to.
    ''' </summary>
    Private Sub namayesh(ByVal sql As String)
        Dim diagram As New XYDiagram2D
        diagram.Series.Clear()
        ' The new diagram is attached to chart1 before any series or points exist, so an empty
        ' result still clears the old bars.
        chart1.Diagram = diagram
        Dim series As New BarSideBySideSeries2D()
        diagram.Series.Add(series)
        Dim dt As DataTable = databasetable(sql)

        ' Select() with no filter returns every row in table order, so the bars follow the query's
        ' ORDER BY.
        Dim Rows As List(Of DataRow) = dt.Select().ToList()
        ' A goods or cashier name missing from the LEFT JOIN reaches here as DBNull and becomes an
        ' empty label.
        For Each R As DataRow In Rows
            Dim name As String = R.ItemArray(1).ToString()
            Dim teedad As Double = Convert.ToDouble(R.ItemArray(0).ToString())
            series.Points.Add(New SeriesPoint(name, teedad))
        Next
    End Sub

    Private Sub image_telegram_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_telegram.MouseDown
        image_telegram.ToolTip = ""
        telegram_safheh()
    End Sub

    Private Sub entekhab_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles entekhab.SelectionChanged
        Dim Index As Int32 = entekhab.SelectedIndex
        sql_update(Index)
    End Sub

    ''' <summary>
    ''' Quotes in the date are doubled so the text can sit inside the SQL string literals below.
    ''' Index 0 has no query and gets an empty string.
    ''' </summary>
    Private Sub sql_update(index As Int32)
        Dim sql As String
        ' For example, "a'b" becomes "a''b", while a date without quotes passes through unchanged.
        Dim tarikh As String = Replace(tarikh1.text, "'", "''")
        Select Case index
            Case 1
                ' Totals tedad per good for the single day. Grouping by kod_kala keeps two goods
                ' that share a name as separate bars.
                sql = "SELECT TOP (50) SUM(dbo.frosh.tedad) AS adad, dbo.kala.name FROM dbo.frosh LEFT OUTER JOIN " _
             & " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod WHERE (dbo.frosh.tarikh_frosh = '" & tarikh & "') " _
             & " GROUP BY dbo.frosh.kod_kala, dbo.frosh.tarikh_frosh, dbo.kala.name ORDER BY adad DESC"
            Case 2
                ' Uses the same rows as case 1, but totals and ranks by arzesh_kol instead of
                ' quantity.
                sql = "SELECT TOP (50) SUM(dbo.frosh.arzesh_kol) AS adad, dbo.kala.name FROM dbo.frosh LEFT OUTER JOIN " _
             & " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod WHERE (dbo.frosh.tarikh_frosh = '" & tarikh & "') " _
             & " GROUP BY dbo.frosh.kod_kala, dbo.frosh.tarikh_frosh, dbo.kala.name ORDER BY SUM(dbo.frosh.arzesh_kol) DESC"
            Case 3
                ' DATEADD with y (dayofyear) subtracts days, so the window runs from 30 days
                ' before the date up to the date. There is one bar per day, labelled with the
                ' month name in brackets plus the last two characters of the date. ORDER BY name
                ' sorts by this label text, not by date.
                sql = "SELECT SUM(arzesh_kol) AS adad, '['+dbo.name_mah(tarikh_frosh)+']' + right(tarikh_frosh,2) AS name FROM dbo.frosh" _
         & " WHERE (tarikh_frosh BETWEEN dbo.Fardate(DATEADD(y, - 30, dbo.ENGDATE(N'" & tarikh & "'))) AND '" & tarikh & "')" _
         & " GROUP BY tarikh_frosh ORDER BY name DESC"
            Case 4
                ' Over a 365-day window, all days with the same month name share one bar.
                sql = "SELECT TOP (100) PERCENT SUM(arzesh_kol) AS adad, '['+dbo.name_mah(tarikh_frosh)+']' AS name " _
                    & " FROM dbo.frosh " _
                    & " WHERE (tarikh_frosh BETWEEN dbo.Fardate(DATEADD(y, - 365, dbo.ENGDATE(N'" & tarikh & "'))) AND '" & tarikh & "') " _
                    & " GROUP BY dbo.name_mah(tarikh_frosh) ORDER BY name DESC"
            Case 5
                ' Cases 5 and 6 repeat the windows of cases 3 and 4, but total arzesh_kol minus
                ' ghimat_tamam_shodeh_frosh rather than arzesh_kol alone.
                sql = "SELECT TOP (100) PERCENT SUM(arzesh_kol - ghimat_tamam_shodeh_frosh) AS adad,'['+dbo.name_mah(tarikh_frosh)+']' + right(tarikh_frosh,2)  AS name " _
             & " FROM dbo.frosh WHERE (tarikh_frosh BETWEEN dbo.Fardate(DATEADD(y, - 30, dbo.ENGDATE(N'" & tarikh & "'))) AND N'" & tarikh & "')" _
             & " GROUP BY tarikh_frosh ORDER BY name DESC"
            Case 6
                sql = "SELECT TOP (100) PERCENT SUM(arzesh_kol - ghimat_tamam_shodeh_frosh) AS adad, '['+dbo.name_mah(tarikh_frosh)+']' AS name " _
                & " FROM dbo.frosh WHERE (tarikh_frosh BETWEEN dbo.Fardate(DATEADD(y, - 365, dbo.ENGDATE(N'" & tarikh & "'))) AND '" & tarikh & "') " _
                & " GROUP BY dbo.name_mah(tarikh_frosh) ORDER BY name DESC"

            Case 7
                ' Gives one bar per cashier, joined through kod_sandoghdar to ashkhas.id. The
                ' match is on the first 7 characters of the date, so "1402/05/17" selects every
                ' row starting "1402/05".
                sql = "SELECT TOP (100) PERCENT SUM(dbo.frosh.arzesh_kol) AS adad, dbo.ashkhas.name FROM dbo.frosh LEFT OUTER JOIN " _
                         & " dbo.ashkhas ON dbo.frosh.kod_sandoghdar = dbo.ashkhas.id WHERE (LEFT(dbo.frosh.tarikh_frosh, 7) = LEFT(N'" & tarikh & "', 7)) " _
            & " GROUP BY dbo.ashkhas.name ORDER BY adad DESC"

            Case 8
                ' Gives one bar per cashier over every row whose bayegani equals sal_mali,
                ' whatever the date.
                sql = "SELECT TOP (100) PERCENT SUM(dbo.frosh.arzesh_kol) AS adad, dbo.ashkhas.name FROM  dbo.frosh LEFT OUTER JOIN " _
                             & " dbo.ashkhas ON dbo.frosh.kod_sandoghdar = dbo.ashkhas.id WHERE (dbo.frosh.bayegani = N'" & sal_mali & "') " _
             & " GROUP BY dbo.ashkhas.name ORDER BY adad DESC"
            Case Else
                sql = ""
        End Select
        namayesh(sql)
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        ww.Close()
    End Sub

    Private Sub tarikh_persianDatePicker_ChangedEvent() Handles tarikh1.ChangedEvent
        ' Redraws the current chart with the newly picked date.
        sql_update(entekhab.SelectedIndex)
    End Sub

    Private Sub ghbli_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles ghbli.MouseDown
        Dim d As New Class_date()
        ' Passes -1 to date_add on the current text, then rebuilds the chart for the same index.
        tarikh1.text = d.date_add(tarikh1.text, -1)
        sql_update(entekhab.SelectedIndex)
    End Sub

    Private Sub badi_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles badi.MouseDown
        Dim d As New Class_date()
        ' Same as the previous button, but passes +1 to date_add.
        tarikh1.text = d.date_add(tarikh1.text, 1)
        sql_update(entekhab.SelectedIndex)
    End Sub

    Private Sub chart1_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles chart1.PreviewMouseDown
        ' A click moves to the next chart, 1 to 8 and then back to 1. It never stays on index 0.
        If entekhab.SelectedIndex = 8 Then
            ' Going from 8, this assignment raises SelectionChanged with index 0, which runs
            ' namayesh with an empty query before the next line moves to 1. From 3, only the move
            ' to 4 happens.
            entekhab.SelectedIndex = 0
        End If

        entekhab.SelectedIndex = entekhab.SelectedIndex + 1
    End Sub


End Class
