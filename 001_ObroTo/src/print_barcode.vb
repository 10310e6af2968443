''' <summary>
''' Barcode labels of a purchase: one label per row of table_barcode (script barkod) (form_kharid, form_tolid...).
''' </summary>
Public Class print_barcode

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
