''' <summary>
''' Roll sales invoice with each line's turn number (nobat) of the day (Class_chap).
''' </summary>
Public Class print_faktor_rol_nobat

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
