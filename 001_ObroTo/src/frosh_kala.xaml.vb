' Once an item code, a party code and a date are all non-empty, the form loads data: it binds the
' result of dbo.frosh_fi_min_max to the price panel and fills the grid from dbo.frosh_kala_khas.
' Each key setter re-runs the queries, so the keys can be set in any order. Clicking a price text
' stores it in nerkh_kala. Double-clicking a grid row copies its invoice number and date into
' shomareh_factor_frosh and tarikh_factor_frosh.
Imports System.Windows.Controls
Public Class frosh_kala
    Private _kod_kala As String = ""
    Private _kod_ashkhas As String = ""
    Private _tarikh As String = ""
    Private _nerkh_kala As String = ""
    Public Property kod_kala As String
        Get
            Return _kod_kala
        End Get
        Set(ByVal value As String)
            _kod_kala = value
            ' `> ""` holds only for a non-empty string, so the queries wait until the other two
            ' keys are set.
            If _kod_ashkhas > "" And _tarikh > "" Then
                Call data_form()
            End If
        End Set
    End Property
    Public Property kod_ashkhas As String
        Get
            Return _kod_ashkhas
        End Get
        Set(ByVal value As String)
            _kod_ashkhas = value
            If _kod_kala > "" And _tarikh > "" Then
                Call data_form()
            End If
        End Set
    End Property
    Public Property tarikh As String
        Get
            Return _tarikh
        End Get
        Set(ByVal value As String)
            _tarikh = value
            If _kod_kala > "" And _kod_ashkhas > "" Then
                Call data_form()
            End If
        End Set
    End Property

    Private Sub data_form()
        ' Single quotes in each key are doubled before being placed in a SQL literal, so O'Neil
        ' becomes O''Neil.
        stack_nerkh_ha.DataContext = takdata_execute_table.databasetable(" select * from  dbo.frosh_fi_min_max('" & Replace(_kod_kala, "'", "''") & "','" & Replace(_kod_ashkhas, "'", "''") & "','" & Replace(_tarikh, "'", "''") & "')")
        ' When this flag is True, a tedad_kol_joz column computed from ojrat_ril and kod_kala is
        ' added in front of the function's columns.
        If vahed_andazeh_giri_dovom = True Then
            grid.ItemsSource = takdata_execute_table.databasetable("select dbo.tedad_kala_kol_joz(ojrat_ril,kod_kala) as tedad_kol_joz,* from dbo.frosh_kala_khas('" & Replace(_kod_kala, "'", "''") & "')")
        Else
            grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.frosh_kala_khas('" & Replace(_kod_kala, "'", "''") & "')")

        End If
    End Sub

    Private Sub frosh_kala_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The grid takes the frame's width minus the price panel and a 20-unit margin, computed
        ' once at load.
        stak_grid.Width = GroupFrame1.ActualWidth - stack_nerkh_ha.ActualWidth - 20
    End Sub

    Public Property nerkh_kala As String
        Get
            Return _nerkh_kala
        End Get
        Set(value As String)
            _nerkh_kala = value
        End Set
    End Property
    Private Sub stack_nerkh_ha_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles stack_nerkh_ha.MouseDown
        Try
            ' If the clicked element is not a TextBlock, the cast throws and nerkh_kala keeps its
            ' old value.
            _nerkh_kala = CType(e.Source, TextBlock).Text
        Catch ex As Exception

        End Try
    End Sub

    Private Sub grid_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' If reading the date fails, the invoice number has already been overwritten.
            shomareh_factor_frosh = CType(grid.CurrentItem, System.Data.DataRowView)("frosh_shomareh_factor").ToString
            tarikh_factor_frosh = CType(grid.CurrentItem, System.Data.DataRowView)("tarikh_frosh").ToString

        Catch ex As Exception

        End Try
    End Sub

    Private Sub frosh_kala_Unloaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
    End Sub
End Class
