''' <summary>
''' Ledger of an account (dafdar_tafzil, dafdar_moi_tafzil): voucher lines with debit, credit and balance.
''' </summary>
Public Class print_hesab

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
