' Filters a host-supplied DevExpress grid to rows whose named column lies between the texts of two
' date pickers. The host must set n_grid and n_fild before filtering. The start and end properties
' also write into the pickers. Clicking the search element toggles a popup, and closing it applies
' the filter. Pressing Enter in either picker's month box runs kontrol_tarikh_salmali and reports
' a rejected date.
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class filter_grid
    Inherits UserControl
    Dim _n_grid As DevExpress.Xpf.Grid.GridControl
    Dim _n_fild As String
    Dim _shoroe_sal_filter As String
    Dim _payan_sal_filter As String
    Private Sub filter_grid_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' The handlers go on each picker's month text box, so pressing Enter there is what
        ' triggers the range check.
        AddHandler az_tarikh.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_a_sal_KeyDown
        az_tarikh.mah_roz = True
        AddHandler ta_tarikh.t_mah.KeyDown, AddressOf tarikh_persianDatePicker_t_sal_KeyDown
        ta_tarikh.mah_roz = True
    End Sub


    Private Sub tarikh_persianDatePicker_a_sal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter Then
            Try
                ' A False result shows a message that includes shoroe_sal and payan_sal, then
                ' returns focus to the picker. Any exception is swallowed, so a bad entry never
                ' breaks input.
                If kontrol_tarikh_salmali(az_tarikh.text) = False Then
                    module_payamha.msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                    az_tarikh.Focus()
                    Exit Sub
                End If


            Catch ex As Exception

            End Try

        End If
    End Sub

    Private Sub tarikh_persianDatePicker_t_sal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
        If e.Key = Key.Enter Then
            Try
                ' The end picker gets the same check as the start picker.
                If kontrol_tarikh_salmali(ta_tarikh.text) = False Then
                    module_payamha.msgbox1("تاریخ فوق در محدوده سال مالی  " & shoroe_sal & " تا " & payan_sal & "  نمی باشد", "پیام سیستم", 1)
                    ta_tarikh.Focus()
                    Exit Sub
                End If

            Catch ex As Exception

            End Try

        End If
    End Sub
    Public Property n_grid As DevExpress.Xpf.Grid.GridControl
        Get
            Return _n_grid
        End Get
        Set(ByVal value As DevExpress.Xpf.Grid.GridControl)
            _n_grid = value
        End Set
    End Property
    Public Property n_fild As String
        Get
            Return _n_fild
        End Get
        Set(ByVal value As String)
            _n_fild = value
        End Set
    End Property
    Public Property shoroe_sal_filter As String
        Get
            Return _shoroe_sal_filter
        End Get
        Set(ByVal value As String)
            _shoroe_sal_filter = value
            ' The setter also pushes the value into the start picker, so it becomes the filter's
            ' lower bound.
            Me.az_tarikh.text = _shoroe_sal_filter
        End Set
    End Property
    Public Property payan_sal_filter As String
        Get
            Return _payan_sal_filter
        End Get
        Set(ByVal value As String)
            _payan_sal_filter = value
            ' The setter also pushes the value into the end picker, which is the filter's upper
            ' bound.
            Me.ta_tarikh.text = _payan_sal_filter
        End Set
    End Property

    Private Sub filter_search_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles filter_search.MouseDown
        ' The filter is applied only when this click closes the popup, so opening it just shows
        ' the pickers.
        stac_az_ta.IsOpen = Not (stac_az_ta.IsOpen)
        If stac_az_ta.IsOpen = False Then
            _filter()
        End If
    End Sub
    Private Sub _filter()

        Me.Margin = New Thickness(0, 0, 0, 0)
        Dim query As String = ""

        ' Both texts fill the ? placeholders, making an inclusive range on the column named by
        ' _n_fild. If _n_grid is Nothing, this line throws.
        _n_grid.FilterCriteria = DevExpress.Data.Filtering.CriteriaOperator.Parse(query & " [" & _n_fild & "]  >= ? And  [" & _n_fild & "] <= ?", az_tarikh.text, ta_tarikh.text)


    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.az_tarikh.text = shoroe_sal
        ' The pickers start at shoroe_sal and payan_sal until the host sets the filter properties.
        Me.ta_tarikh.text = payan_sal
    End Sub
End Class
