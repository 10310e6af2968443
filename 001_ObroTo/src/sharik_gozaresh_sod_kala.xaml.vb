Partial Public Class sharik_gozaresh_sod_kala
    Inherits UserControl

    Public Sub New()

        ' This call is required by the InitializeComponent method.
        InitializeComponent()

        Me.Uid = "قرارداد های شرکاء"

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Runs again on every Loaded event, so the query and grid binding are refreshed each time the
    ''' control re-enters the visual tree.
    ''' </summary>
    Private Sub sharik_gozaresh_sod_kala_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Dim str As String
        ' The left outer joins keep every profit row even when no warehouse or item-view row
        ' matches, leaving those name columns null, and the filter keeps only rows whose sale
        ' price is nonzero.
        str = "SELECT        dbo._sod_zian_kala.row AS ردیف, dbo.anbar.name AS [نام انبار/فروشگاه], dbo.View_kala.groh_kala_name AS [نام گروه کالا], " _
             & "  dbo._sod_zian_kala.tarikh AS تاریخ, dbo._sod_zian_kala.ril_sader AS [قیمت خرید], dbo._sod_zian_kala.ril_frosh AS [قیمت فروش], dbo._sod_zian_kala.sod_nakhales AS [سود ناخالص], " _
             & "   dbo._sod_zian_kala.sahm_hazineh AS [سهم هزینه], dbo._sod_zian_kala.sod_zian_khales AS [سود خالص] " _
             & " FROM   dbo._sod_zian_kala LEFT OUTER JOIN" _
             & "   dbo.anbar ON dbo._sod_zian_kala.kod_anbar = dbo.anbar.id LEFT OUTER JOIN " _
             & " dbo.View_kala ON dbo._sod_zian_kala.kod_kala = dbo.View_kala.full_kod  where dbo._sod_zian_kala.ril_frosh<>0 "
        ' The grid is bound to the DefaultView of the table returned for this query.
        grid.ItemsSource = takdata_execute_table.databasetable(str).DefaultView
    End Sub
End Class
