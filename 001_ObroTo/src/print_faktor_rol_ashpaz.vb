''' <summary>
''' Kitchen/warehouse slip of a sale on the roll printer: item and quantity only (Class_chap).
''' </summary>
Public Class print_faktor_rol_ashpaz

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
