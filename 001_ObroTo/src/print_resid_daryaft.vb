''' <summary>
''' Receipt voucher: the lines of one receipt (daryaft) with the payer's balance (daryaft_form).
''' </summary>
Public Class print_resid_daryaft

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
