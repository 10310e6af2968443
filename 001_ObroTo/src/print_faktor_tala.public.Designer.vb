Partial Public Class print_faktor_tala
    Inherits DevExpress.XtraReports.UI.XtraReport

End Class
