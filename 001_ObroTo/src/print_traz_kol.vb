''' <summary>
''' Trial balance by general account (dbo.traz_kol) (traz_kol_moein_tafzili).
''' </summary>
Public Class print_traz_kol

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
