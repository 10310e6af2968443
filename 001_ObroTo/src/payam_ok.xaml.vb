' Shows the given message text in a window that hides itself through its button or Escape, while
' key handling keeps focus on that button, which turns orange once focused.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media

Public Class payam_ok
    Private ReadOnly _payam As Object
    Public Sub New(payam As String)

        ' This call is required by the designer.
        InitializeComponent()
        _payam = payam
        text_payam.Text = _payam
        ' Add any initialization after the InitializeComponent() call.

    End Sub


    Private Sub hazf_button_Click(sender As Object, e As RoutedEventArgs) Handles hazf_button.Click
        ' Hide rather than Close keeps this window instance reusable after dismissal.
        Hide()
    End Sub

    Private Sub payam_ok_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        hazf_button.Focus()
    End Sub

    Private Sub payam_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then
            Hide()
        End If
        ' Enter, Space, Left and Right are passed through untouched; any other key, Escape
        ' included, pulls focus back to the button.
        If e.Key = Key.Enter Or e.Key = Key.Space Or e.Key = Key.Left Or e.Key = Key.Right Then
        Else
            hazf_button.Focus()
        End If
    End Sub

    Private Sub hazf_button_GotFocus(sender As Object, e As RoutedEventArgs) Handles hazf_button.GotFocus
        ' Nothing here restores the old background when focus leaves, so the button stays orange.
        Dim sc As New SolidColorBrush
        sc.Color = Colors.Orange
        hazf_button.Background = sc
    End Sub
End Class
