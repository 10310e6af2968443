' Shows a question with two labelled choices and a cancel button, and reports the pick through msg
' as "1", "2" or "0". The constructor fills the controls at once and sets msg to "0", so closing
' the window any other way reads as cancel. Keyboard handling moves focus through the three
' buttons by hand. Each button's GotFocus handler paints that button orange and clears the other
' two, so one button at a time is highlighted. Every choice hides rather than closes the window,
' which leaves msg readable.
Imports System.Windows

Public Class payam_3_item

    Public Sub New(ByVal payam As String, ByVal item1 As String, ByVal item2 As String)
        ' InitializeComponent() را فراخوانی می کند.
        Me.InitializeComponent()

        text_payam.Text = payam

        button_aval.Content = item1
        button_dovom.Content = item2

        msg = "0"

    End Sub

    Private _msg As String
    Public Property msg() As String
        Get
            Return _msg
        End Get
        Set(ByVal value As String)
            _msg = value
        End Set
    End Property

    Private Sub cancel_button_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cancel_button.Click
        _msg = "0"
        Me.Hide()
    End Sub
 
    Private Sub button_aval_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_aval.Click
        _msg = "1"
        Me.Hide()
    End Sub 

    Private Sub button_dovom_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_dovom.Click
        _msg = "2"
        Me.Hide()
    End Sub

    Private Sub payam_3_item_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        ' Focus starts on the first choice, which also fires its GotFocus handler and gives it the
        ' orange highlight.
        button_aval.Focus()

    End Sub

    Private Sub payam_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Input.Key.Escape Then

            _msg = "0"
            Me.Hide()
        End If

        ' Enter and Space are left to the focused button, and Left and Right to default handling.
        ' Escape is not in this list, so after hiding the window it still reaches the focus
        ' cycling below.
        If e.Key = Input.Key.Enter Or e.Key = Input.Key.Space Or e.Key = Input.Key.Left Or e.Key = Input.Key.Right Then

            Return

        ElseIf cancel_button.IsFocused Then
            ' Any other key moves focus one step round the ring. With button_aval focused, one
            ' press goes to button_dovom, the next to cancel_button, and the next back to
            ' button_aval.
            button_aval.Focus()
            Return

        ElseIf button_aval.IsFocused Then
            button_dovom.Focus()
            Return

        ElseIf button_dovom.IsFocused Then
            cancel_button.Focus()
            Return
        End If

    End Sub

    Private Sub button_aval_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_aval.GotFocus
        Dim Brush_orange As New Media.SolidColorBrush
        Brush_orange.Color = System.Windows.Media.Colors.Orange

        button_aval.Background = Brush_orange

        cancel_button.Background = Nothing
        button_dovom.Background = Nothing
    End Sub


    Private Sub button_dovom_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles button_dovom.GotFocus
        Dim Brush_orange As New Media.SolidColorBrush
        Brush_orange.Color = System.Windows.Media.Colors.Orange

        button_dovom.Background = Brush_orange

        button_aval.Background = Nothing
        cancel_button.Background = Nothing

    End Sub

    Private Sub cancel_button_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cancel_button.GotFocus
        Dim Brush_orange As New Media.SolidColorBrush
        Brush_orange.Color = System.Windows.Media.Colors.Orange

        cancel_button.Background = Brush_orange

        button_aval.Background = Nothing
        button_dovom.Background = Nothing

    End Sub


 
End Class
