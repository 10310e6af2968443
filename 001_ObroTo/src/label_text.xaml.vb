''' <summary>
''' کاشی یک کالا در فهرست کالاهای فروش: titl is shown, Tag holds the item code. noe 0 is the
''' "new item" tile, noe 1 an item. Pressing the tile with the right button sets meghdar_ok, so
''' the screen asks for the quantity and price.
''' </summary>
Partial Public Class label_text

    Private _noe As Integer = 1

    Public Event Preview_Mouse_Down(sender As Object, e As MouseButtonEventArgs)

    Public Property meghdar_ok As Boolean

    Public Property noe As Integer
        Get
            Return _noe
        End Get
        Set(value As Integer)
            _noe = value
            If _noe = 0 Then
                border_1.Background = Brushes.LightGreen
            Else
                border_1.Background = New SolidColorBrush(Color.FromRgb(&HF5, &HF5, &HF5))
            End If
        End Set
    End Property

    Public Property titl As String
        Get
            Return Convert.ToString(lab_name.Content)
        End Get
        Set(value As String)
            lab_name.Content = value
        End Set
    End Property

    Private Sub border_1_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles border_1.PreviewMouseDown
        meghdar_ok = (e.ChangedButton = MouseButton.Right)
        RaiseEvent Preview_Mouse_Down(Me, e)
    End Sub
End Class
