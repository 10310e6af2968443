''' <summary>
''' Cold-store card of a person: what came in (debit) and went out (credit) (sorat_hesab, sorat_hesab_tala).
''' It prints the layout of print_hesab_mandeh, whose constructor builds it.
''' </summary>
Public Class print_kart_sardkhaneh
    Inherits print_hesab_mandeh

End Class
