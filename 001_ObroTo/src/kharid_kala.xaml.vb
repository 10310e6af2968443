' Shows purchase history and price bounds for one item, person and date. Setting any one of the
' three key properties reloads once all three are non-empty. The reload fills the price panel and
' the grid. Clicking a price text keeps it in nerkh_kala, and double-clicking a grid row copies
' that invoice's number and date into shared variables.
Imports DevExpress.Xpf.Charts
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Core
Imports System.Data
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class kharid_kala
#Region "dec"
    Private _kod_kala As String = ""
    Property kod_kala As String
        Get
            Return _kod_kala
        End Get
        Set(ByVal value As String)
            _kod_kala = value
            ' A non-empty string compares greater than "", so this needs the other two keys set.
            ' Setting kod_kala="12" and then kod_ashkhas="5" loads nothing; setting tarikh then
            ' loads. Each later set reloads, even with the same value.
            If _kod_ashkhas > "" And _tarikh > "" Then data_form()
        End Set
    End Property

    Private _kod_ashkhas As String = ""
    Property kod_ashkhas As String
        Get
            Return _kod_ashkhas
        End Get
        Set(ByVal value As String)
            _kod_ashkhas = value
            If _kod_kala > "" And _tarikh > "" Then data_form()
        End Set
    End Property

    Private _tarikh As String = ""
    Property tarikh As String
        Get
            Return _tarikh
        End Get
        Set(ByVal value As String)
            _tarikh = value
            If _kod_kala > "" And _kod_ashkhas > "" Then data_form()
        End Set
    End Property

    ''' <summary>
    ''' Changing the price never triggers a reload; the panel click also writes it.
    ''' </summary>
    Private _nerkh_kala As String = ""
    Property nerkh_kala As String
        Get
            Return _nerkh_kala
        End Get
        Set(ByVal value As String)
            _nerkh_kala = value
        End Set
    End Property

    Private Sub data_form()
        ' Single quotes are doubled so a value like O'Neil stays inside its SQL literal.
        stack_nerkh_ha.DataContext = takdata_execute_table.databasetable(" select * from  dbo.kharid_fi_min_max ('" & Replace(_kod_kala, "'", "''") & "','" & Replace(_kod_ashkhas, "'", "''") & "','" & Replace(_tarikh, "'", "''") & "')")

        ' When this shared flag is True, the grid gains a tedad_kol_joz column computed from
        ' ojrat_ril and kod_kala.
        If vahed_andazeh_giri_dovom = True Then
            grid.ItemsSource = takdata_execute_table.databasetable("select dbo.tedad_kala_kol_joz(ojrat_ril,kod_kala) as tedad_kol_joz,* from dbo.kharid_kala_khas('" & Replace(_kod_kala, "'", "''") & "')")
        Else
            grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.kharid_kala_khas('" & Replace(_kod_kala, "'", "''") & "')")
        End If
    End Sub
#End Region

    Private Sub kharid_kala_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' An 800-wide frame with a 200-wide price panel gives 800-200-20=580. This is computed
        ' only at load, not on resize.
        stak_grid.Width = GroupFrame1.ActualWidth - stack_nerkh_ha.ActualWidth - 20
    End Sub

    Private Sub stack_nerkh_ha_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles stack_nerkh_ha.MouseDown
        Try
            ' If the clicked element is not a TextBlock, the cast throws and the stored price
            ' stays unchanged.
            _nerkh_kala = CType(e.Source, TextBlock).Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' With no current row, both assignments fail silently. If only the date column is
            ' missing, the invoice number is still updated.
            shomareh_factor_kharid = CType(grid.CurrentItem, System.Data.DataRowView).Item("kharid_shomareh_factor").ToString
            tarikh_factor_kharid = CType(grid.CurrentItem, System.Data.DataRowView).Item("tarikh_kharid").ToString
        Catch ex As Exception

        End Try

    End Sub
End Class
