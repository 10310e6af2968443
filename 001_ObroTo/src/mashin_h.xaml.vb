''' <summary>
''' صفحه کلید عددی روی صفحه. Each key raises UserKeyPressed with its text; "C" means clear.
''' </summary>
Partial Public Class mashin_h

    Public Class KeyboardEventArgs
        Inherits EventArgs
        Public Sub New(klid As String)
            KeyboardKeyPressed = klid
        End Sub
        Public Property KeyboardKeyPressed As String
    End Class

    Public Event UserKeyPressed(sender As Object, e As KeyboardEventArgs)

    Private Sub klid_Click(sender As Object, e As RoutedEventArgs)
        Dim b As Button = TryCast(e.OriginalSource, Button)
        If b Is Nothing Then Return
        RaiseEvent UserKeyPressed(Me, New KeyboardEventArgs(Convert.ToString(b.Content)))
    End Sub
End Class
