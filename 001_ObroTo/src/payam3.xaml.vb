' Shows a message window with a title, a text and three buttons whose labels the caller passes in.
' The choice comes back through msg: "1" or "2" for the first two buttons, "0" for the third
' button or for Escape. The constructor only stores the texts, and the Loaded handler copies them
' onto the controls. Each choice hides the window instead of closing it, so the caller can still
' read msg afterwards.
Imports System.Windows

Public Class payam3

    Private Const VK_TAB As Byte = &H9
    ''' <summary>
    ''' Declares keybd_event from user32 so the Loaded handler can inject key presses into the input
    ''' stream.
    ''' </summary>
    Private Declare Sub keybd_event Lib "user32.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)


    ''' <summary>
    ''' These fields hold the constructor arguments until Loaded puts them on the controls.
    ''' </summary>
    Private ReadOnly _payam As String
    Private ReadOnly _titl As String
    Private ReadOnly _but1 As String
    Private ReadOnly _but2 As String
    Private ReadOnly _but3 As String
    Private ReadOnly _noe As Integer

    Public Sub New(ByVal payam As String, ByVal noe As Integer, ByVal titl As String, ByVal but1 As String, ByVal but2 As String, ByVal but3 As String)
        ' InitializeComponent() را فراخوانی می کند.
        Me.InitializeComponent()

        ' افزودن هر کد مقداردهی اولیه بعد از فراخوانی InitializeComponent() در اینجا
        _payam = payam
        _titl = titl
        _noe = noe
        _but1 = but1
        _but2 = but2
        _but3 = but3
    End Sub

    ''' <summary>
    ''' Result code that the caller reads once the window hides; it stays Nothing until a button or
    ''' Escape sets it.
    ''' </summary>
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


    Private Sub payam_1_button_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles payam_1.Click
        _msg = "1"
        Me.Hide()
    End Sub
    Private Sub payam_2_button_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles payam_2.Click
        _msg = "2"
        Me.Hide()
    End Sub
    Private Sub payam_3_button_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles payam_3.Click
        _msg = "0"
        Me.Hide()
    End Sub

    Private Sub payam_payam3_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded

        grid_1.Width = main_Width
        ' Focus goes to payam_3 first, so the simulated Tab below starts from that button and
        ' moves focus to the next control in tab order.
        payam_3.Focus()
        keybd_event(VK_TAB, 0, 0, 0)
        ' Flag 2 marks a key-up, so together with the line above this makes one full Tab press and
        ' release.
        keybd_event(VK_TAB, 0, 2, 0)

        text_payam.Text = _payam
        textbox_titl.Text = _titl

        payam_1.Content = _but1
        payam_2.Content = _but2
        payam_3.Content = _but3

    End Sub

    Private Sub payam_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown

        If e.Key = Input.Key.Escape Then
            _msg = "0"
            Me.Hide()
        End If

    End Sub
End Class
