''' <summary>
''' Trial balance by detail account (dbo.traz_tafzili) (traz_kol_moein_tafzili).
''' </summary>
Public Class print_traz_tafzili

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
