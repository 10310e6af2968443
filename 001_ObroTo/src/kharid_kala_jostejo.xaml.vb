' A WPF view that, once a goods code, a person code and a date are all set, loads purchase min/max
' figures and the goods' purchase rows from database functions. Choosing an item in combokala sets
' those three properties, each setter reloading when the other two are non-empty, then fills
' last-sale and stock text from scalar queries. Clicking a figure keeps its text in _nerkh_kala,
' and double-clicking a grid row copies its invoice number and date into shomareh_factor_kharid
' and tarikh_factor_kharid.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class kharid_kala_jostejo

    Dim _kod_kala As String = ""
    Dim _kod_ashkhas As String = ""
    Dim _tarikh As String = ""
    Dim _nerkh_kala As String = ""

    Public Property kod_kala As String
        Get
            Return _kod_kala
        End Get
        Set(value As String)
            _kod_kala = value
            ' VB string comparison treats Nothing as empty, so `> ""` holds only for non-empty
            ' text and the reload waits until the other two keys exist.
            If _kod_ashkhas > "" And _tarikh > "" Then
                Call data_form()
            End If
        End Set
    End Property

    Public Property kod_ashkhas As String
        Get
            Return _kod_ashkhas
        End Get
        Set(value As String)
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
        Set(value As String)
            _tarikh = value
            If _kod_kala > "" And _kod_ashkhas > "" Then
                Call data_form()
            End If
        End Set
    End Property

    Public Property nerkh_kala As String
        Get
            Return _nerkh_kala
        End Get
        Set(value As String)
            _nerkh_kala = value
        End Set
    End Property

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; Convert.ToString
    ''' turns Nothing into an empty string.
    ''' </summary>
    Private Shared Function sql_matn(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    Private Sub data_form()
        ' Both queries take the goods code from combokala.value_combo, not _kod_kala; the first
        ' result feeds the figure panel's bindings, the second the grid.
        stack_nerkh_ha.DataContext = takdata_execute_table.databasetable(" select * from  dbo.kharid_fi_min_max  ('" & sql_matn(combokala.value_combo) & "','" & sql_matn(_kod_ashkhas) & "','" & sql_matn(_tarikh) & "')")
        grid.ItemsSource = takdata_execute_table.databasetable("select * from dbo.kharid_kala_khas ('" & sql_matn(combokala.value_combo) & "')")

    End Sub

    Private Sub kharid_kala_jostejo_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded

        combo_noe_anbar.ItemsSource = takdata_execute_table.databasetable(" select * from dbo.anbar").DefaultView
        stak_grid.Width = GroupFrame1.ActualWidth - stack_nerkh_ha.ActualWidth - 20

    End Sub

    Private Sub stack_nerkh_ha_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles stack_nerkh_ha.MouseDown
        Try
            ' A click whose source isn't a TextBlock fails the cast, and the swallowed exception
            ' leaves _nerkh_kala unchanged.
            _nerkh_kala = CType(e.Source, TextBlock).Text
        Catch ex As Exception

        End Try
    End Sub


    Private Sub grid_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles grid.MouseDoubleClick
        Try
            ' With no current DataRowView the cast throws and nothing is copied; if only the
            ' second read fails, the invoice number is already stored.
            shomareh_factor_kharid = CType(grid.CurrentItem, DataRowView)("kharid_shomareh_factor").ToString
            tarikh_factor_kharid = CType(grid.CurrentItem, DataRowView)("tarikh_kharid").ToString
            wind_nemoneh_box.Text = "خرید"

        Catch ex As Exception

        End Try

    End Sub

    Private Sub kharid_kala_jostejo_Unloaded(sender As Object, e As RoutedEventArgs) Handles Me.Unloaded

    End Sub

    Private Sub combokala_ProcessNewValue() Handles combokala.ProcessNewValue

    End Sub

    Private Sub combokala_SelectedIndexChanged(sender As Object, e As RoutedEventArgs) Handles combokala.SelectedIndexChanged
        ' After an earlier selection, _tarikh is already set, so each of these three assignments
        ' can call data_form, giving up to three reloads.
        kod_ashkhas = name_hesab_daftar
        kod_kala = combokala.value_combo
        tarikh = tarikh_roz_sal()
        akharin_frosh.Text = format_number(takdata_execute_table.tak_Data(" select dbo.fi_vahed_frosh_new('" & sql_matn(combokala.value_combo) & "')"))
        ' Stock depends on the warehouse chosen in combo_noe_anbar; with none selected, sql_matn
        ' passes an empty string.
        mojodi.Text = format_number(takdata_execute_table.tak_Data(" select dbo.mojodi_kala('" & sql_matn(kod_kala) & "','" & sql_matn(combo_noe_anbar.SelectedValue) & "','" & sql_matn(sal_mali) & "')"))

    End Sub


End Class
