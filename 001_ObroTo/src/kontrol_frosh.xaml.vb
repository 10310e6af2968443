' Lists unsettled sales rows for the current fiscal year in a DevExpress grid, lets a double-click
' choose an invoice, exports the grid to Excel and formats numeric columns. On load it gives
' filter_grid the grid and its date field, fills the grid through namayesh, then focuses the grid.
Imports DevExpress.Xpf.Grid
Public Class kontrol_frosh
    Inherits UserControl

    Public Sub New()

        ' آغاز فراخوانی الزامی طراحیگر.
        InitializeComponent()
        Me.Uid = "فروش"
        ' افزودن کدهای آغازین در زیر فراخوانی InitializeComponent().

    End Sub

    Private Sub kontrol_frosh_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        filter_grid.n_fild = "tarikh"
        filter_grid.n_grid = grid
        namayesh()


        grid.Focus()
    End Sub

    Private Sub namayesh()
        ' Left joins keep each sales row even when buyer, cashier or item is missing, so those
        ' names come back null. Rows must match sal_mali, have vaziat_tasvieh null or 0, and have
        ' item codes whose first three characters sort below '999' as text. sood is arzesh_kol
        ' minus ghimat_tamam_shodeh_frosh, e.g. 1000 - 700 = 300.
        grid.ItemsSource = databasetable("SELECT   CONVERT(bit, 0) AS control, dbo.frosh.tarikh_frosh AS tarikh, dbo.name_mah(dbo.frosh.tarikh_frosh) AS mah, dbo.frosh.frosh_shomareh_factor AS shomareh, dbo.ashkhas.name AS kharidar, dbo.frosh.kod_anbar, dbo.kala.name, " _
                   & " dbo.frosh.tedad, dbo.frosh.arzesh_kol, dbo.frosh.ghimat_tamam_shodeh_frosh, dbo.frosh.arzesh_kol - dbo.frosh.ghimat_tamam_shodeh_frosh AS sood, ashkhas_1.name AS froshandeh " _
                   & " FROM   dbo.frosh LEFT OUTER JOIN " _
                   & " dbo.ashkhas AS ashkhas_1 ON dbo.frosh.kod_sandoghdar = ashkhas_1.id LEFT OUTER JOIN " _
                   & " dbo.kala ON dbo.frosh.kod_kala = dbo.kala.full_kod LEFT OUTER JOIN " _
                   & " dbo.ashkhas ON dbo.frosh.kod_kharidar = dbo.ashkhas.id WHERE (dbo.frosh.bayegani = N'" & sal_mali & "' and isnull(dbo.frosh.vaziat_tasvieh,0)=0 and left( dbo.frosh.kod_kala,3)<'999') ORDER BY tarikh DESC, shomareh DESC ")


    End Sub

    Private Sub grid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick

        Try

            ' With no current row, the cast yields Nothing and reading Item throws; the empty
            ' Catch then leaves both shared values unchanged.
            shomareh_factor_frosh = CType(grid.CurrentItem, System.Data.DataRowView).Item("shomareh").ToString
            tarikh_factor_frosh = CType(grid.CurrentItem, System.Data.DataRowView).Item("tarikh").ToString
            wind_nemoneh_box.Text = "فروش"
        Catch ex As Exception

        End Try


    End Sub

    Private Sub image_excel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles image_excel.MouseDown
        Try
            Dim waiting As New WaitWind
            ' The file goes to the process's current directory, and any failure shows the same
            ' message.
            view.ExportToXls(CurDir() & "\" & "کنترل فروش" & ".xls")
            payam_msgbox("اطلاعات به فایل اکسل به نام (کنترل فروش) و در فهرست جاری ذخیره شد")

        Catch ex As Exception
            payam_msgbox("مشکل در ارسال اطلاعات . فایل اکسل باز است یا اکسل نصب نیست")
        End Try

    End Sub

    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.Xpf.Grid.CustomColumnDisplayTextEventArgs) Handles grid.CustomColumnDisplayText
        ' Only these four columns get the rial formatting; all others keep their default text.
        If e.Column.FieldName = "tedad" Or e.Column.FieldName = "arzesh_kol" Or e.Column.FieldName = "ghimat_tamam_shodeh_frosh" Or e.Column.FieldName = "sood" Then
            e.DisplayText = format_number_ril(e.Value)
        End If
    End Sub
End Class
