''' <summary>
''' Sales invoice with the buyer's account: the invoice lines (View_frosh), then the balance before,
''' today's receipts and the balance after (Class_chap, frosh_form_tala).
''' </summary>
Public Class print_faktor_va_daryaft

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
