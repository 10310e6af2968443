Imports System.Windows
Imports System.Windows.Input

' Handlers the other pieces attach by AddressOf (namayesh_faktor_entekhabi, namayesh_etelaat_ashkhas,
' exit_kart_anbar) and the closure of the line-correction dialog (eslah_ok_closure); their bodies
' were lost and are written from the call sites.
Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl

#Region "child screens"

    ' Another seller picked in comboashkhas: load the seller's fields.
    Private Sub namayesh_etelaat_ashkhas(sender As Object, e As RoutedEventArgs)
        ashkhas_SelectedIndexChanged()
    End Sub

    ' Leaving the stock card (form_kart_anbar): back to the invoice.
    Private Sub exit_kart_anbar(sender As Object, e As MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    ' Double click on a past purchase in the item's purchases tab (kharid_kala): its own handler has
    ' set shomareh_factor_kharid and tarikh_factor_kharid, so that invoice is opened here.
    Private Sub namayesh_faktor_entekhabi(sender As Object, e As MouseButtonEventArgs)
        fakor_entekhab()
    End Sub

    ''' <summary>
    ''' Holds the screen (form) and the grid row (focused_row) of a line opened in eslah_kharid_frosh,
    ''' so that when the dialog is confirmed (namayesh_mojadad) the invoice lines are reloaded and the
    ''' same row gets the focus again.
    ''' </summary>
    Private Class eslah_ok_closure
        Public form As form_kharid_tala
        Public focused_row As Integer

        Public Sub namayesh_mojadad()
            form.tarikh_shomareh_old = ""
            form.namayesh_factor()
            form.view.MoveFocusedRow(focused_row)
        End Sub
    End Class

#End Region

End Class
