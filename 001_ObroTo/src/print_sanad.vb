''' <summary>
''' Accounting voucher: its lines with account, detail account, description, debit and credit (form_sanad, asnad...).
''' </summary>
Public Class print_sanad

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
