''' <summary>
''' Receivables of every person: code, name, balance and address (motalebat_ril, motalebat_tala).
''' </summary>
Public Class print_motalebat_kol

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
