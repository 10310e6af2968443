''' <summary>
''' Statement of a person with the running balance (sorat_hesab).
''' </summary>
Public Class print_hesab_mandeh

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
