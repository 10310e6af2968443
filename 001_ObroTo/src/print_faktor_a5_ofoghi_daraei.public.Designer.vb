Partial Public Class print_faktor_a5_ofoghi_daraei
    Inherits DevExpress.XtraReports.UI.XtraReport

End Class
