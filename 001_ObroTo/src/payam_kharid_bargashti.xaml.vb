' Prompts for a date for a single named item and returns it in msg, with the same flow as
' payam_frosh_bargashti. payam_1 returns the picker text; payam_2 or Escape returns an empty
' string. Each path hides the window so the caller can read msg afterwards, and closing it any
' other way leaves msg as Nothing. On load, the window sizes grid_1 from main_Width, focuses the
' picker, injects a Tab keystroke, then writes the prompt around the item name.
Imports System.ComponentModel
Imports System.Printing
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports System.Windows
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.LayoutControl
Imports System.Windows.Input
Public Class payam_kharid_bargashti
    Private ReadOnly _name_kala As String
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
    Sub New(name_kala As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' Defaulting to tarikh_roz means payam_1 returns that value unless the user edits the
        ' date.
        tarikh_persianDatePicker.Text = tarikh_roz
        ' Add any initialization after the InitializeComponent() call.
        _name_kala = name_kala
    End Sub

    Private Sub payam_1_button_Click(sender As Object, e As RoutedEventArgs) Handles payam_1.Click
        msg = tarikh_persianDatePicker.Text
        Me.Hide()
    End Sub

    Private Sub payam_2_button_Click(sender As Object, e As RoutedEventArgs) Handles payam_2.Click
        msg = ""
        Me.Hide()
    End Sub

    Private Sub name_kala_name_kala3_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        grid_1.Width = main_Width
        tarikh_persianDatePicker.Focus()
        keybd_event(VK_TAB, 0, 0, 0)
        ' Flag 2 marks key-up, pairing with the key-down sent just before so Tab is not left
        ' pressed.
        keybd_event(VK_TAB, 0, 2, 0)
        text_payam.Text = "تاریخ برگشت  این کالا ( " & _name_kala & " ) را مشخص فرمائید "

    End Sub
    Const VK_TAB As Byte = 9

    <Runtime.InteropServices.DllImport("user32.dll", CharSet:=Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Shared Sub keybd_event(ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)

    End Sub

    Private Sub name_kala_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.PreviewKeyDown

        If e.Key = Key.Escape Then
            ' Escape gives the same empty result as payam_2, so the caller cannot tell the two
            ' apart.
            msg = ""
            Me.Hide()
        End If
    End Sub
End Class
