''' <summary>
''' Gold statement of a person (sorat_hesab_tala).
''' </summary>
Public Class print_hesab_tala

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
