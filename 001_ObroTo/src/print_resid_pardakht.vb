''' <summary>
''' Payment voucher: the lines of one payment (pardakht) (pardakht_form).
''' </summary>
Public Class print_resid_pardakht

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
