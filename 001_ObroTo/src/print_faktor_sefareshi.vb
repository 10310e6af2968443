''' <summary>
''' Order-style sales invoice (Class_chap, frosh_form_tala).
''' </summary>
Public Class print_faktor_sefareshi

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
