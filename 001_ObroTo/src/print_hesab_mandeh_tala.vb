''' <summary>
''' Gold statement of a person with the running balance (sorat_hesab_tala).
''' </summary>
Public Class print_hesab_mandeh_tala

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
