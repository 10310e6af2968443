' Drives a row of record-navigation buttons and a row-number text box for a DevExpress grid whose
' control and table view are assigned from outside. Each button click moves the view's focused
' row, then select_recoed selects that row and enables or disables the buttons from its position.
' When the grid's selection changes, _grid_name_SelectedItemChanged writes the 1-based row number
' into the text box and recomputes the same button states. grid_name and view_name must both be
' set before the control loads, because Loaded subscribes to the grid's events.
Imports System.Windows
Imports DevExpress.Xpf.Grid
Partial Public Class data_navigator
    Inherits System.Windows.Controls.UserControl

    Private _grid_name As DevExpress.Xpf.Grid.GridControl
    ''' <summary>
    ''' The grid whose SelectedItemChanged and ItemsSourceChanged events feed this navigator;
    ''' view_name is expected to be the table view belonging to this same grid.
    ''' </summary>
    Public Property grid_name As DevExpress.Xpf.Grid.GridControl
        Get
            Return _grid_name
        End Get
        Set(ByVal value As DevExpress.Xpf.Grid.GridControl)
            _grid_name = value
            GC.Collect()
        End Set
    End Property
    Public Property view_name As DevExpress.Xpf.Grid.TableView
    ''' <summary>
    ''' Page size used only to decide when the page-previous and page-next buttons are enabled; the
    ''' view's own page moves do not read it.
    ''' </summary>
    Public Property tedad_radif As Integer = 5

    Private Sub goToFirstButton_Click(ByVal sender As Object, _
                                      ByVal e As System.Windows.RoutedEventArgs)
        view_name.MoveFirstRow()
        select_recoed()
    End Sub
    Private Sub goTopagePreviousButton_Click(ByVal sender As Object, _
                                             ByVal e As System.Windows.RoutedEventArgs)
        view_name.MovePrevPage()
        select_recoed()

    End Sub
    Private Sub goToPreviousButton_Click(ByVal sender As Object, _
                                         ByVal e As System.Windows.RoutedEventArgs)
        view_name.MovePrevRow()
        select_recoed()
    End Sub
    Private Sub goToNextButton_Click(ByVal sender As Object, _
                                     ByVal e As System.Windows.RoutedEventArgs)
        view_name.MoveNextRow()
        select_recoed()

    End Sub
    Private Sub goTopageNextButton_Click(ByVal sender As Object, _
                                          ByVal e As System.Windows.RoutedEventArgs)
        view_name.MoveNextPage()
        select_recoed()
    End Sub
    Private Sub goToLastButton_Click(ByVal sender As Object, _
                                     ByVal e As System.Windows.RoutedEventArgs)
        view_name.MoveLastRow()
        select_recoed()
    End Sub
    Private Sub goTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles goTextBox.KeyDown
        Try
            ' A non-numeric entry makes Convert.ToInt32 throw, and the catch below drops it, so
            ' the focus stays where it was.
            If e.Key = System.Windows.Input.Key.Enter And goTextBox.Text > "" Then
                ' The box holds a 1-based row number. Values above VisibleRowCount are
                ' rewritten to that value before the -1 below.
                If Convert.ToInt32(goTextBox.Text) > grid_name.VisibleRowCount Then
                    goTextBox.Text = Convert.ToInt32(grid_name.VisibleRowCount).ToString
                End If
                ' Converts the 1-based entry to a 0-based row handle, so typing 5 focuses handle
                ' 4.
                view_name.MoveFocusedRow(Convert.ToInt32(goTextBox.Text) - 1)
                select_recoed()
            End If
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Selects the focused row and sets all six buttons from its handle; the text box is updated
    ''' only by _grid_name_SelectedItemChanged.
    ''' </summary>
    Private Sub select_recoed()
        Try
            ' Clears the current selection so that only the focused row is selected afterwards.
            grid_name.SelectedItem = DBNull.Value
            grid_name.SelectItem(view_name.FocusedRowHandle)
            If view_name.FocusedRowHandle = 0 Then
                goToFirstButton.IsEnabled = False
            Else
                goToFirstButton.IsEnabled = True
            End If
            ' With tedad_radif 5, handles 0 to 4 disable page-previous, because less than a full
            ' page lies above them.
            If view_name.FocusedRowHandle < tedad_radif Then
                goTopagePreviousButton.IsEnabled = False
            Else
                goTopagePreviousButton.IsEnabled = True
            End If
            If view_name.FocusedRowHandle = 0 Then
                goToPreviousButton.IsEnabled = False
            Else
                goToPreviousButton.IsEnabled = True
            End If
            If view_name.FocusedRowHandle = grid_name.VisibleRowCount - 1 Then
                goToNextButton.IsEnabled = False
            Else
                goToNextButton.IsEnabled = True
            End If
            ' With 20 visible rows and tedad_radif 5, the limit is 14, so handles 15 to 19 disable
            ' page-next.
            If view_name.FocusedRowHandle > grid_name.VisibleRowCount - (tedad_radif + 1) Then
                goTopageNextButton.IsEnabled = False
            Else
                goTopageNextButton.IsEnabled = True
            End If
            If view_name.FocusedRowHandle = grid_name.VisibleRowCount - 1 Then
                goToLastButton.IsEnabled = False
            Else
                goToLastButton.IsEnabled = True
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs with no null check, so an unset grid_name fails here rather than when a button is
    ''' clicked.
    ''' </summary>
    Private Sub data_navigator_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The handlers match the event signatures exactly, so that Unloaded can remove them.
        AddHandler _grid_name.SelectedItemChanged, AddressOf _grid_name_SelectedItemChanged
        AddHandler _grid_name.ItemsSourceChanged, AddressOf _grid_name_ItemsSourceChanged
    End Sub

    ''' <summary>
    ''' Removing the handlers on unload stops the grid from keeping this control reachable through
    ''' its events.
    ''' </summary>
    Private Sub data_navigator_Unloaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        If _grid_name IsNot Nothing Then
            RemoveHandler _grid_name.SelectedItemChanged, AddressOf _grid_name_SelectedItemChanged
            RemoveHandler _grid_name.ItemsSourceChanged, AddressOf _grid_name_ItemsSourceChanged
        End If
    End Sub


    ''' <summary>
    ''' After any new data source is bound, the focus moves to the last row and the buttons are
    ''' reset for that position.
    ''' </summary>
    Private Sub _grid_name_ItemsSourceChanged(ByVal sender As Object, ByVal e As ItemsSourceChangedEventArgs)
        view_name.MoveLastRow()
        select_recoed()
    End Sub

    ''' <summary>
    ''' Repeats the button rules of select_recoed from the focused handle and the visible row count,
    ''' and also shows the position in the text box.
    ''' </summary>
    Private Sub _grid_name_SelectedItemChanged(ByVal sender As Object, ByVal e As SelectedItemChangedEventArgs)
        Try
            Dim selectedIndex As Integer = view_name.FocusedRowHandle
            Dim res As Integer = grid_name.VisibleRowCount
            Dim selectedRowsCount As Integer = selectedIndex + 1
            ' A negative handle would give 0 or less, for example -1 gives 0, so the box shows 1
            ' instead.
            If selectedRowsCount < 1 Then selectedRowsCount = 1
            goTextBox.Text = selectedRowsCount.ToString()
            If selectedIndex = 0 Then
                goToFirstButton.IsEnabled = False
            Else
                goToFirstButton.IsEnabled = True
            End If
            If selectedIndex < tedad_radif Then
                goTopagePreviousButton.IsEnabled = False
            Else
                goTopagePreviousButton.IsEnabled = True
            End If
            If selectedIndex = 0 Then
                goToPreviousButton.IsEnabled = False
            Else
                goToPreviousButton.IsEnabled = True
            End If
            If selectedIndex = res - 1 Then
                goToNextButton.IsEnabled = False
            Else
                goToNextButton.IsEnabled = True
            End If
            If selectedIndex > res - (tedad_radif + 1) Then
                goTopageNextButton.IsEnabled = False
            Else
                goTopageNextButton.IsEnabled = True
            End If
            If selectedIndex = res - 1 Then
                goToLastButton.IsEnabled = False
            Else
                goToLastButton.IsEnabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
