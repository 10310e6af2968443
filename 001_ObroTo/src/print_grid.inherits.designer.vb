Partial Class print_grid
    Inherits DevExpress.XtraReports.UI.XtraReport


End Class
