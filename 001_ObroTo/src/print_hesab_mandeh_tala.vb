''' <summary>
''' Gold statement of a person with the running balance (sorat_hesab_tala).
''' It prints the layout of print_hesab_mandeh, whose constructor builds it.
''' </summary>
Public Class print_hesab_mandeh_tala
    Inherits print_hesab_mandeh

End Class
