''' <summary>
''' Cold-store card of a person: what came in (debit) and went out (credit) (sorat_hesab, sorat_hesab_tala).
''' </summary>
Public Class print_kart_sardkhaneh

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
