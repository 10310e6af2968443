Imports System.Windows
Imports System.Windows.Controls

Public Class kol_moein_form
    Public f_kol_form As New kol_form
    Public f_moein_form As New moein_form
    Public f_sanad_auto_form As New sanad_auto_form
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Uid = "سرفصل های حساب ها"

        ' Each panel goes into its own grid column.
        stack_kol.Children.Add(f_kol_form)
        stack_moein.Children.Add(f_moein_form)
        stack_sanad_auto.Children.Add(f_sanad_auto_form)
    End Sub

    Private Sub kol_moein_form_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        ' Done in Loaded because the grid cannot take focus before it is displayed.
        f_kol_form.grid.Focus()
    End Sub
End Class
