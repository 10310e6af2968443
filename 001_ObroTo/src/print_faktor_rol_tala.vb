''' <summary>
''' Roll gold sales invoice: weight, carat, making charge and day price per line (frosh_form_tala).
''' It prints the layout of print_faktor_a5_tala, whose constructor builds it.
''' </summary>
Public Class print_faktor_rol_tala
    Inherits print_faktor_a5_tala

End Class
