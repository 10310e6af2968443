''' <summary>
''' A5 gold sales invoice (frosh_form_tala).
''' </summary>
Public Class print_faktor_a5_tala

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
