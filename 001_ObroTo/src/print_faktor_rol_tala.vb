''' <summary>
''' Roll gold sales invoice: weight, carat, making charge and day price per line (frosh_form_tala).
''' </summary>
Public Class print_faktor_rol_tala

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
