''' <summary>
''' Share-fund statement of one investor group: deposits, withdrawals, profit and balance per period (bors).
''' </summary>
Public Class print_bors

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
