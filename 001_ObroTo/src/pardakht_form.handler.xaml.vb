Imports System.Windows
Imports System.Windows.Controls

Partial Public Class pardakht_form
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The grid field last changed through the edit window (eslah_kharid_frosh).
    ''' </summary>
    Private text2 As String

    ''' <summary>
    ''' The payee list's selection changed: the description list follows the payee.
    ''' </summary>
    Private Sub taein_list_sharh(sender As Object, e As RoutedEventArgs)
        combo_daryaftkonandeh1_SelectedIndexChanged()
    End Sub

    ''' <summary>
    ''' A payment was chosen in the list of payments (shomareh_kharid_frosh, noe 4): it has set
    ''' shomareh_factor_pardakht and tarikh_factor_pardakht, and the screen shows that payment.
    ''' </summary>
    Private Sub namayesh_faktor_entekhabi()
        faktor_moshakhas()
    End Sub

    ''' <summary>
    ''' A payee name typed in the list matches no row: the new-person form is offered.
    ''' </summary>
    Private Sub combo_daryaftkonandeh1_NewValue(sender As DependencyObject, e As DevExpress.Xpf.Editors.ProcessNewValueEventArgs) Handles combo_daryaftkonandeh1.ProcessNewValue
        combo_daryaftkonandeh1_ProcessNewValue()
    End Sub

    ''' <summary>
    ''' The payment type column is never edited, and a posted payment is not edited at all.
    ''' </summary>
    Private Sub grid_CurrentColumnChanged(sender As Object, e As DevExpress.Xpf.Grid.CurrentColumnChangedEventArgs)
        If Not Me.IsInitialized Then Exit Sub
        If e.NewColumn IsNot Nothing AndAlso e.NewColumn.FieldName = "noe_pardakht" Then
            view.AllowEditing = False
        Else
            view.AllowEditing = Not sabt.ischecked
        End If
    End Sub

    ''' <summary>
    ''' The text box in focus is shown in white with its text selected, ready to be typed over.
    ''' </summary>
    Private Sub Tb1_GotFocus(sender As Object, e As RoutedEventArgs)
        Dim tb As TextBox = CType(sender, TextBox)
        tb.Background = System.Windows.Media.Brushes.White
        tb.SelectAll()
    End Sub

    ''' <summary>
    ''' Leaving the text box gives it back its own background.
    ''' </summary>
    Private Sub Tb1_LostFocus(sender As Object, e As RoutedEventArgs)
        CType(sender, TextBox).ClearValue(TextBox.BackgroundProperty)
    End Sub

    ''' <summary>
    ''' The number and date dialog (shomareh_tarikh_chang) was confirmed for the payment with
    ''' number shomareh_old and date tarikh_old: its rows move to shomareh_jadid and tarikh_jadid.
    ''' Nothing happens when both are unchanged, when the new date lies outside the fiscal year,
    ''' or when the user does not want to join a payment that already has the new number and date.
    ''' </summary>
    Private Sub update_shomareh_factor(shomareh_jadid As Object, tarikh_old As Object, shomareh_old As Object, tarikh_jadid As Object)
        Dim sh_jadid As Integer = CInt(num(shomareh_jadid))
        Dim tar_jadid As String = Convert.ToString(tarikh_jadid)
        If Not taghir_shomareh_tarikh_ghabz("pardakht", "tarikh", "shomareh", "پرداخت",
                                            CInt(num(shomareh_old)), Convert.ToString(tarikh_old), sh_jadid, tar_jadid) Then Exit Sub

        shomareh.Text = sh_jadid.ToString
        tarikh_persianDatePicker.text = tar_jadid
        tarikh_shomareh_old = ""
        namayesh_factor()
        msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
    End Sub

End Class
