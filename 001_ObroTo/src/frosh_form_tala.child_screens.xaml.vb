Imports System.Windows
Imports System.Windows.Input

' Handlers the other pieces attach by AddressOf (namayesh_etelaat_ashkhas, exit_kart_anbar,
' exit_frosh_sabt_mojadad, exit_frosh_hazf_eslah_shodehha, exit_kala_new_add) and the closure of the
' line-correction dialog (eslah_ok_closure); their bodies were lost and are written from the call sites.
Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

#Region "child screens"

    ' Another buyer picked in comboashkhas: load the buyer's fields.
    Private Sub namayesh_etelaat_ashkhas(sender As Object, e As RoutedEventArgs)
        ashkhas_SelectedIndexChanged()
    End Sub

    ' Leaving the item's stock card (form_kart_anbar_riz): back to the invoice.
    Private Sub exit_kart_anbar(sender As Object, e As MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    ' Leaving the re-registration of invoices opened from the toolbar: back to the invoice, lines reloaded.
    Private Sub exit_frosh_sabt_mojadad(sender As Object, e As MouseButtonEventArgs)
        frosh_sabt_mojadad_exit()
    End Sub

    ' Leaving the re-registration of invoices opened by F6: back to the invoice, and the deleted or
    ' corrected sales may be cleared.
    Private Sub exit_frosh_hazf_eslah_shodehha(sender As Object, e As MouseButtonEventArgs)
        frosh_hazf_eslah_shodehha()
    End Sub

    ' The item-details dialog (kala_new_add) closed: show the item it saved.
    Private Sub exit_kala_new_add(sender As Object, e As RoutedEventArgs)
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
