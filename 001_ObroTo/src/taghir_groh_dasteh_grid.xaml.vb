' Shows one set of rows in a grid under a caption, with a transfer button, and keeps a code and a
' selection flag that the hosting window reads after a click. Assigning sql_text runs its query at
' once, and each row's entekhab column holds the 0/1 mark that the host scans.
Imports System.Windows.Controls
Public Class taghir_groh_dasteh_grid

    Dim _sql_text As String = ""
    Dim _kod_groh_dasteh As String = ""
    Dim _me_entekhab As String = ""
    Dim _text_titr As String = ""
    Public Property sql_text As String
        Get

            Return _sql_text
        End Get
        Set(ByVal value As String)
            _sql_text = value
            ' The query runs on every assignment, so setting this property is what loads the grid;
            ' the view of the returned table becomes its row source.
            grid.ItemsSource = takdata_execute_table.databasetable(_sql_text).DefaultView

        End Set
    End Property
    Public Property kod_groh_dasteh As String
        Get

            Return _kod_groh_dasteh
        End Get
        Set(ByVal value As String)
            _kod_groh_dasteh = value

        End Set
    End Property

    Public Property me_entekhab As String
        Get

            Return _me_entekhab
        End Get
        Set(ByVal value As String)
            _me_entekhab = value


        End Set
    End Property
    Public Property text_titr As String
        Get

            Return _text_titr
        End Get
        Set(ByVal value As String)
            _text_titr = value
            nam_groh.Content = _text_titr
        End Set
    End Property
    Private Sub button_enteghal_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_enteghal.Click
        ' The host's transfer handler looks for this flag to find which grid was clicked.
        _me_entekhab = "ok"

    End Sub

    Private Sub grid_MouseEnter(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseEventArgs)
        ' Flips the focused row's mark: "0" becomes 1 and any other value becomes 0, then the row
        ' is redrawn so the change shows.
        If CType(grid.CurrentItem, System.Data.DataRowView)("entekhab").ToString = "0" Then
            grid.SetCellValue(view.FocusedRowHandle, "entekhab", 1)
        Else

            grid.SetCellValue(view.FocusedRowHandle, "entekhab", 0)

        End If
        grid.RefreshRow(view.FocusedRowHandle)
    End Sub


End Class
