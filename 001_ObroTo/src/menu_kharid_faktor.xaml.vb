Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input

''' <summary>
''' The gold purchase sub-menu: each button names a menu title, which is written into
''' wind_nemoneh_box (the main window opens that title in a Win_Nemoneh pop-up) once the menu has
''' closed. Shown with ShowDialog.
''' </summary>
Public Class menu_kharid_faktor
    Dim entekhab As String = ""

    Sub New()
        InitializeComponent()
        Me.Uid = "خرید"
        stack_menu.AddHandler(ButtonBase.ClickEvent, New RoutedEventHandler(AddressOf menu_Click))
    End Sub

    Private Sub menu_Click(sender As Object, e As RoutedEventArgs)
        Dim butt As Button = TryCast(e.OriginalSource, Button)
        If butt Is Nothing Then Exit Sub
        entekhab = butt.Content.ToString
        Close()
    End Sub

    Private Sub menu_kharid_faktor_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Written after the dialog is gone, so the pop-up opens over the purchase screen.
        If entekhab > "" Then wind_nemoneh_box.Text = entekhab
    End Sub

    Private Sub image_exit_MouseDown(sender As Object, e As MouseButtonEventArgs) Handles image_exit.MouseDown
        Close()
    End Sub

    Private Sub menu_kharid_faktor_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        If e.Key = Key.Escape Then Close()
    End Sub
End Class
