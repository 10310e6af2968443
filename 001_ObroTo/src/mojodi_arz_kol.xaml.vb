Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Balance of each currency (tafzil type 12): the amounts received (daryaft rows whose
''' noe_daryaft is the currency's code) less those paid (pardakht rows whose noe_pardakht is the
''' code), up to the working date. The receipt and payment screens keep the currency amount in
''' shomareh_chek and its rial value in ril / mablagh. Opens modally from the constructor.
''' </summary>
Public Class mojodi_arz_kol

    Sub New()
        InitializeComponent()
        Me.Uid = "موجودی ارز"
        Me.ShowDialog()
    End Sub

    Private Sub mojodi_arz_kol_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Dim tarikh As String = tarikh_roz_sal()
        lab_tarikh.Content = tarikh
        Try
            grid.ItemsSource = databasetable(
                "SELECT t.id, t.name, ISNULL(d.tedad, 0) AS tedad_daryaft, ISNULL(p.tedad, 0) AS tedad_pardakht," &
                " ISNULL(d.tedad, 0) - ISNULL(p.tedad, 0) AS mandeh, ISNULL(d.ril, 0) AS ril_daryaft, ISNULL(p.ril, 0) AS ril_pardakht" &
                " FROM dbo.tafzil t" &
                " LEFT OUTER JOIN (SELECT noe_daryaft AS kod, SUM(ISNULL(TRY_CONVERT(float, shomareh_chek), 0)) AS tedad, SUM(ISNULL(ril, 0)) AS ril FROM dbo.daryaft" &
                "   WHERE ISNULL(NULLIF(tarikh_ghabz_daryaft, N''), tarikh) <= @tarikh GROUP BY noe_daryaft) d ON d.kod = t.id" &
                " LEFT OUTER JOIN (SELECT noe_pardakht AS kod, SUM(ISNULL(TRY_CONVERT(float, shomareh_chek), 0)) AS tedad, SUM(ISNULL(mablagh, 0)) AS ril FROM dbo.pardakht" &
                "   WHERE tarikh <= @tarikh GROUP BY noe_pardakht) p ON p.kod = t.id" &
                " WHERE t.tepe = 12 ORDER BY t.id", New SqlParameter("@tarikh", tarikh))
        Catch ex As Exception
            msgbox1(ex.Message, "پیام سیستم", 1)
        End Try
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub
End Class
