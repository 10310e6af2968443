' Asks the user to confirm a delete-style action using a message and title from the caller, and
' reports the choice as a string in msg. hazf_button sets "6", while cancel_button and Escape set
' "0". Because "0" is also the constructor default, closing the window any other way reads as
' cancel. Buttons hide the window instead of closing it, so msg stays readable. Keyboard handling
' moves focus between the two buttons, and the GotFocus handlers repaint their backgrounds so the
' orange highlight follows focus.
Imports System.ComponentModel
Imports System.Printing
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.LayoutControl
Imports System.Windows.Input
Imports System.Windows.Media
Public Class payam_hazf
    Private ReadOnly _payam As String
    Private ReadOnly _titl As String
    Private ReadOnly _noe As Integer
    Private _msgowner As String
    Public Property msg As String
    Public Property msgowner As String
        Get
            Return _msgowner
        End Get
        Set(ByVal value As String)
            _msgowner = value
        End Set
    End Property
    Sub New(payam As String, noe As Integer, titl As String)

        ' This call is required by the designer.
        InitializeComponent()
        _payam = payam
        _titl = titl
        _noe = noe
        ' Add any initialization after the InitializeComponent() call.
        text_payam.Text = _payam
        textbox_titl.Text = _titl
        ' Cancel is the default result, so if the window is closed without a button or Escape, msg
        ' stays "0".
        msg = "0"
    End Sub

    Private Sub cancel_button_Click(sender As Object, e As RoutedEventArgs) Handles cancel_button.Click
        msg = "0"
        Me.Hide()
    End Sub

    Private Sub hazf_button_Click(sender As Object, e As RoutedEventArgs) Handles hazf_button.Click

        ' The confirm result is the string "6", distinct from the "0" shared by every cancel path.
        msg = "6"
        Me.Hide()
    End Sub

    Private Sub payam_hazf_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' Focusing hazf_button on load makes it the first target for Enter or Space and triggers
        ' its orange highlight.
        hazf_button.Focus()
    End Sub

    Private Sub payam_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.PreviewKeyDown
        If e.Key = Key.Escape Then
            msg = "0"
            Me.Hide()
        End If

        ' Enter and Space pass through so they can activate the focused button; Left and Right
        ' also leave focus untouched.
        If e.Key = Key.Enter Or e.Key = Key.Space Or e.Key = Key.Left Or e.Key = Key.Right Then
            Exit Sub
        End If
        ' Any other key swaps focus: if cancel is focused it moves to hazf_button, otherwise (hazf
        ' focused or neither) to cancel_button; e.g. Tab while hazf is highlighted lands on
        ' cancel.
        If cancel_button.IsFocused Then
            hazf_button.Focus()
        Else
            cancel_button.Focus()
        End If
    End Sub

    Private Sub hazf_button_GotFocus(sender As Object, e As RoutedEventArgs) Handles hazf_button.GotFocus
        Dim mySolidColorBrush As New SolidColorBrush()
        mySolidColorBrush.Color = Colors.Orange
        hazf_button.Background = mySolidColorBrush
        ' Clearing the other button's background leaves only the focused one highlighted.
        cancel_button.Background = Nothing
    End Sub

    Private Sub cancel_button_GotFocus(sender As Object, e As RoutedEventArgs) Handles cancel_button.GotFocus
        Dim mySolidColorBrush As New SolidColorBrush()
        mySolidColorBrush.Color = Colors.Orange
        cancel_button.Background = mySolidColorBrush
        hazf_button.Background = Nothing
    End Sub
End Class
