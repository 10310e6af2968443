''' <summary>
''' Trial balance by subsidiary account (dbo.traz_moein) (traz_kol_moein_tafzili).
''' </summary>
Public Class print_traz_moein

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
