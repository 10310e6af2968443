' Tracks which of five title buttons is selected, as an index from 0 to 4, and highlights the
' matching panel. Clicks set the index directly, while Tab and the arrow keys step it with
' wrap-around. Each click and key path ends in Background_color, which repaints the panels and
' then raises AnEvent so listeners can read item.
Imports System.Data.SqlClient
Imports System.Windows.Input
Imports System.Windows.Media

Public Class main_titr
    Private _item As Integer
    Public Property item() As Integer
        Get
            Return _item
        End Get
        Set(ByVal pa As Integer)
            _item = pa
        End Set
    End Property
    Private Sub titl_a1_Click(sender As Object, e As EventArgs) Handles titl_a1.Click
        _item = 0
        Background_color()

    End Sub

    Private Sub titl_a2_Click(sender As Object, e As EventArgs) Handles titl_a2.Click
        _item = 1
        Background_color()

    End Sub

    Private Sub titl_a3_Click(sender As Object, e As EventArgs) Handles titl_a3.Click
        _item = 2
        Background_color()
    End Sub

    Private Sub titl_a4_Click(sender As Object, e As EventArgs) Handles titl_a4.Click
        _item = 3
        Background_color()
    End Sub

    Private Sub titl_a5_Click(sender As Object, e As EventArgs) Handles titl_a5.Click
        _item = 4
        Background_color()
    End Sub
    Private Sub Background_color()
        ' st_6's background serves as the unselected colour, so clearing all five first leaves
        ' only the chosen panel highlighted.
        st_1.Background = st_6.Background
        st_2.Background = st_6.Background
        st_3.Background = st_6.Background
        st_4.Background = st_6.Background
        st_5.Background = st_6.Background

        Dim MyBrush As New SolidColorBrush
        MyBrush.Color = Colors.YellowGreen
        If _item = 0 Then
            st_1.Background = MyBrush
        End If
        If _item = 1 Then
            st_2.Background = MyBrush
        End If
        If _item = 2 Then
            st_3.Background = MyBrush
        End If
        If _item = 3 Then
            st_4.Background = MyBrush
        End If
        If _item = 4 Then
            st_5.Background = MyBrush
        End If
        ' Raised after repainting, so handlers see the updated item.
        CauseTheEvent()

    End Sub

    Private Sub menu_item_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Resets the index without repainting the panels or raising AnEvent.
        _item = 0
        titl_a1.Focus()

    End Sub

    Private Sub me_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        ' Any other key leaves the index unchanged but still repaints and raises AnEvent.
        If e.Key = Key.Tab Or e.Key = Key.Right Or e.Key = Key.Down Then
            _item = _item + 1
        End If
        If e.Key = Key.Left Or e.Key = Key.Up Then
            _item = _item - 1
        End If
        ' Wrap-around: at 4, Right gives 5, which becomes 0; at 0, Up gives -1, which becomes 4.
        If _item > 4 Then
            _item = 0
        End If
        If _item < 0 Then
            _item = 4
        End If
        Background_color()
    End Sub


    Public Event AnEvent()

    Public Sub CauseTheEvent()
        RaiseEvent AnEvent()

    End Sub
End Class
