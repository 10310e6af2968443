Partial Class print_faktor_a3_ofoghi_daraei
    Inherits DevExpress.XtraReports.UI.XtraReport

End Class
