Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.XtraReports.UI
Imports DevExpress.LookAndFeel

''' <summary>
''' Barcode labels of items outside an invoice (the invoices print theirs through the barkod
''' script). The items are listed with a label count each; printing makes one row per label, in
''' the columns of table_barcode, for the print_barcode report. noe 1 lists every active item
''' (the count starts at 0), noe 2 the opening-stock items of the year (the count starts at
''' their quantity). A kod_kala with a count > 0 starts that item at that count. Opens modally
''' from the constructor.
''' </summary>
Public Class print_barcode_data
    ReadOnly _kod_kala As String
    ReadOnly _tedad As Integer
    ReadOnly _noe As Integer
    Dim dt As DataTable

    Sub New(ByVal kod_kala As String, ByVal tedad As Integer, ByVal noe As Integer)
        InitializeComponent()
        Me.Uid = "تعریف کالا"
        _kod_kala = kod_kala
        _tedad = tedad
        _noe = noe
        Me.ShowDialog()
    End Sub

    Private Sub print_barcode_data_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim sql As String
        If _noe = 2 Then
            sql = "SELECT a.full_kod, a.name, COALESCE(NULLIF(LTRIM(RTRIM(a.barcode)), N''), a.full_kod) AS barcode, ISNULL(a.ril, 0) AS ril, a.sharh," &
                  " CONVERT(int, CEILING(SUM(ISNULL(k.tedad, 0)))) AS tedad" &
                  " FROM dbo.kharid k INNER JOIN dbo.kala a ON a.full_kod = k.kod_kala" &
                  " WHERE k.mojodi_aval_doreh = 1 AND k.bayegani = @sal" &
                  " GROUP BY a.full_kod, a.name, a.barcode, a.ril, a.sharh ORDER BY a.name"
        Else
            sql = "SELECT full_kod, name, COALESCE(NULLIF(LTRIM(RTRIM(barcode)), N''), full_kod) AS barcode, ISNULL(ril, 0) AS ril, sharh, 0 AS tedad" &
                  " FROM dbo.kala WHERE ISNULL(kala_active, 1) = 1 AND LEFT(full_kod, 3) <> '999' ORDER BY name"
        End If
        ' @sal is used by the opening-stock list (noe 2) only.
        dt = databasetable(sql, New SqlParameter("@sal", CStr(sal_mali)))
        If _kod_kala > "" AndAlso _tedad > 0 Then
            For Each r As DataRow In dt.Select("full_kod = '" & Replace(_kod_kala, "'", "''") & "'")
                r("tedad") = _tedad
            Next
        End If
        grid.ItemsSource = dt
        jam_tedad()
    End Sub

    Private Sub jam_tedad()
        Dim jam As Integer = 0
        For Each r As DataRow In dt.Rows
            jam += CInt(num(r("tedad").ToString))
        Next
        lab_tedad_kol.Content = "تعداد کل برچسب : " & jam
    End Sub

    Private Sub view_CellValueChanged(sender As Object, e As DevExpress.Xpf.Grid.CellValueChangedEventArgs) Handles view.CellValueChanged
        jam_tedad()
    End Sub

    Private Sub butt_tedad_Click(sender As Object, e As RoutedEventArgs) Handles butt_tedad.Click
        Dim tedad As Integer
        If Not Integer.TryParse(text_tedad.Text, tedad) OrElse tedad < 0 Then
            payam_msgbox("تعداد بایستی عدد باشد")
            Exit Sub
        End If
        For Each r As DataRow In dt.Rows
            r("tedad") = tedad
        Next
        jam_tedad()
    End Sub

    Private Sub butt_chap_Click(sender As Object, e As RoutedEventArgs) Handles butt_chap.Click
        Dim barchasb As New DataTable
        barchasb.Columns.Add("radif", GetType(Integer))
        barchasb.Columns.Add("kod_kala", GetType(String))
        barchasb.Columns.Add("full_kod", GetType(String))
        barchasb.Columns.Add("barcode", GetType(String))
        barchasb.Columns.Add("name", GetType(String))
        barchasb.Columns.Add("ril", GetType(Decimal))
        barchasb.Columns.Add("name_sherkat", GetType(String))
        barchasb.Columns.Add("sharh", GetType(String))
        Dim radif As Integer = 0
        For Each r As DataRow In dt.Rows
            For i As Integer = 1 To CInt(num(r("tedad").ToString))
                radif += 1
                barchasb.Rows.Add(radif, r("full_kod"), r("full_kod"), r("barcode"), r("name"), CDec(num(r("ril").ToString)), name_sherkat, r("sharh"))
            Next
        Next
        If radif = 0 Then
            payam_msgbox("تعداد برچسب کالاها را وارد کنید")
            Exit Sub
        End If
        Dim report As New print_barcode
        report.DataSource = barchasb
        Using tool As New ReportPrintTool(report)
            tool.ShowRibbonPreviewDialog()
        End Using
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub
End Class
