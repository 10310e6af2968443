Imports System.Windows
Imports System.Windows.Input

' Handlers the other pieces attach by AddressOf (ostad, jx, jy) and the closure of the
' line-correction dialog (an); their bodies were lost and are written from the call sites.
Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl

#Region "child screens"

    ' Another seller picked in comboashkhas: load the seller's fields.
    Private Sub jx(sender As Object, e As RoutedEventArgs)
        ashkhas_SelectedIndexChanged()
    End Sub

    ' Leaving the stock card (form_kart_anbar): back to the invoice.
    Private Sub jy(sender As Object, e As MouseButtonEventArgs)
        namayesh_menu_asli()
    End Sub

    ' Double click on a past purchase in the item's purchases tab (kharid_kala): its own handler has
    ' set shomareh_factor_kharid and tarikh_factor_kharid, so that invoice is opened here.
    Private Sub ostad(sender As Object, e As MouseButtonEventArgs)
        fakor_entekhab()
    End Sub

    ''' <summary>
    ''' Holds the screen (qn) and the grid row (qm) of a line opened in eslah_kharid_frosh, so that
    ''' when the dialog is confirmed (qo) the invoice lines are reloaded and the same row gets the
    ''' focus again.
    ''' </summary>
    Private Class an
        Public qn As form_kharid_tala
        Public qm As Integer

        Public Sub qo()
            qn.tarikh_shomareh_old = ""
            qn.namayesh_factor()
            qn.view.MoveFocusedRow(qm)
        End Sub
    End Class

#End Region

End Class
