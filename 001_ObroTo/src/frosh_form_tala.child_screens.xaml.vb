Imports System.Windows
Imports System.Windows.Input

' Handlers the other pieces attach by AddressOf (hj, hk, hl, hm, hp) and the closure of the
' line-correction dialog (eslah_ok_closure); their bodies were lost and are written from the call sites.
Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

#Region "child screens"

    ' Another buyer picked in comboashkhas: load the buyer's fields.
    Private Sub hj(sender As Object, e As RoutedEventArgs)
        ashkhas_SelectedIndexChanged()
    End Sub

    ' Leaving the item's stock card (form_kart_anbar_riz): back to the invoice.
    Private Sub hk(sender As Object, e As MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    ' Leaving the re-registration of invoices opened from the toolbar: back to the invoice, lines reloaded.
    Private Sub hl(sender As Object, e As MouseButtonEventArgs)
        frosh_sabt_mojadad_exit()
    End Sub

    ' Leaving the re-registration of invoices opened by F6: back to the invoice, and the deleted or
    ' corrected sales may be cleared.
    Private Sub hm(sender As Object, e As MouseButtonEventArgs)
        frosh_hazf_eslah_shodehha()
    End Sub

    ' The item-details dialog (kala_new_add) closed: show the item it saved.
    Private Sub hp(sender As Object, e As RoutedEventArgs)
        kala_new_add_close()
    End Sub

    ''' <summary>
    ''' Holds the screen and the grid row of a line opened in eslah_kharid_frosh, so that when the
    ''' dialog is confirmed the invoice lines are reloaded and the same row gets the focus again.
    ''' </summary>
    Private Class eslah_ok_closure
        Public form As frosh_form_tala
        Public afected_row As Integer

        Public Sub okE()
            form.tarikh_shomareh_old = ""
            form.namayesh_factor()
            form.view.MoveFocusedRow(afected_row)
        End Sub
    End Class

#End Region

End Class
