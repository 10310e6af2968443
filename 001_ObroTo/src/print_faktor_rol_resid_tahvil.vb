''' <summary>
''' Roll delivery receipt of one weighing-station part of a sale (Class_chap).
''' </summary>
Public Class print_faktor_rol_resid_tahvil

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
