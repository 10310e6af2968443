''' <summary>
''' Roll (receipt printer) sales invoice: lines of View_frosh with the total count, the total in words
''' and what the buyer saved (Class_chap).
''' </summary>
Public Class print_faktor_rol

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
