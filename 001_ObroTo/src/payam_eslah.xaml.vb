' Shows a message and title with hazf_button and cancel_button, and reports the pick through msg:
' "6" for hazf_button, or "0" for cancel or Escape. The constructor fills the text controls
' itself, and Loaded puts focus on hazf_button. Any other key toggles focus between the two
' buttons. Each GotFocus handler paints its own button orange and clears the other, so only the
' focused button is highlighted. Choices hide the window so msg stays readable.
Imports System.Windows

Public Class payam_eslah

    Private ReadOnly _payam As String
    Private ReadOnly _titl As String

    Private ReadOnly _noe As Integer

    Public Sub New(ByVal payam As String, ByVal noe As Integer, ByVal titl As String)
        ' InitializeComponent() را فراخوانی می کند.
        Me.InitializeComponent()

        ' افزودن هر کد مقداردهی اولیه بعد از فراخوانی InitializeComponent() در اینجا
        _payam = payam
        _titl = titl
        _noe = noe
        text_payam.Text = _payam
        textbox_titl.Text = _titl
        ' This default equals the cancel code, so closing the window without pressing a
        ' button reads the same as cancelling.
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

    Private _msgowner As String
    Public Property msgowner() As String
        Get
            Return _msgowner
        End Get
        Set(ByVal value As String)
            _msgowner = value
        End Set
    End Property


    Private Sub cancel_button_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cancel_button.Click
        _msg = "0"
        Me.Hide()
    End Sub

    Private Sub hazf_button_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles hazf_button.Click
        ' The code for hazf_button is "6"; "0" is shared by cancel, Escape and the constructor
        ' default.
        _msg = "6"
        Me.Hide()
    End Sub

    Private Sub payam_eslah_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        ' Focus starts on hazf_button, so pressing Enter or Space right away activates it.
        hazf_button.Focus()

    End Sub

    Private Sub payam_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Input.Key.Escape Then

            _msg = "0"
            Me.Hide()
        End If

        ' Escape is not listed here, so after hiding the window it also falls through and moves
        ' focus.
        If e.Key = Input.Key.Enter Or e.Key = Input.Key.Space Or e.Key = Input.Key.Left Or e.Key = Input.Key.Right Then

            Return

        ElseIf cancel_button.IsFocused Then
            hazf_button.Focus()
            Return

        Else
            ' This branch runs when hazf_button has focus or when neither button does, so the key
            ' press lands focus on cancel_button. From cancel_button, the next key goes back to
            ' hazf_button.
            cancel_button.Focus()
            Return

        End If

    End Sub

    Private Sub hazf_button_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles hazf_button.GotFocus
        Dim Brush_orange As New Media.SolidColorBrush
        Brush_orange.Color = System.Windows.Media.Colors.Orange

        hazf_button.Background = Brush_orange

        cancel_button.Background = Nothing
    End Sub

    Private Sub cancel_button_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cancel_button.GotFocus
        Dim Brush_orange As New Media.SolidColorBrush
        Brush_orange.Color = System.Windows.Media.Colors.Orange

        cancel_button.Background = Brush_orange

        hazf_button.Background = Nothing

    End Sub

End Class
