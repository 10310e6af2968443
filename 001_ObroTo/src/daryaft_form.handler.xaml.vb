Imports System.Windows

Partial Public Class daryaft_form
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' The payment screen opened from label_ril (return of an overpayment) was unloaded: the
    ''' invoices' balances have changed, so the invoice list is rebuilt.
    ''' </summary>
    Private Sub exit_pardakht(sender As Object, e As RoutedEventArgs)
        Unloaded_pardakht()
    End Sub

    ''' <summary>
    ''' A receipt was chosen in the list of receipts (shomareh_kharid_frosh, noe 3): it has set
    ''' shomareh_factor_daryaft and tarikh_factor_daryaft, and the screen shows that receipt.
    ''' </summary>
    Private Sub namayesh_faktor_entekhabi()
        faktor_moshakhas()
    End Sub

    ''' <summary>
    ''' The number and date dialog (shomareh_tarikh_chang) was confirmed: the receipt shown moves
    ''' from its number and date on screen to the ones chosen in the dialog. Nothing happens when
    ''' both are unchanged, when the new date lies outside the fiscal year, or when the user does
    ''' not want to join a receipt that already has the new number and date.
    ''' </summary>
    Private Sub ok_tayid(chang As shomareh_tarikh_chang)
        Dim shomareh_jadid As Integer = chang.shomareh
        Dim tarikh_jadid As String = chang.tarikh
        If Not taghir_shomareh_tarikh_ghabz("daryaft", "tarikh_ghabz_daryaft", "shomareh_ghabz_daryaft", "دریافت",
                                            CInt(num(shomareh.Text)), tarikh_persianDatePicker.text, shomareh_jadid, tarikh_jadid) Then Exit Sub

        shomareh.Text = shomareh_jadid.ToString
        tarikh_persianDatePicker.text = tarikh_jadid
        tarikh_shomareh_old = ""
        namayesh_factor()
        msgbox1("تغییرات تاریخ و شماره  انجام شد", "", 0)
    End Sub

    ''' <summary>
    ''' The edit window of one grid cell (eslah_kharid_frosh) for the receipt shown: when it
    ''' closes, the receipt is read again and the row that was edited gets the focus back.
    ''' </summary>
    Private Class eslah_ok_closure
        ''' <summary>The receipt screen.</summary>
        Public form As daryaft_form
        ''' <summary>The focused row handle when the edit began.</summary>
        Public focused_row As Integer

        Public Sub namayesh_mojadad()
            form.tarikh_shomareh_old = ""
            form.namayesh_factor()
            form.view.FocusedRowHandle = focused_row
        End Sub
    End Class

End Class
