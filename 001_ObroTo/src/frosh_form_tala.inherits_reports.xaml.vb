Imports DevExpress.XtraReports.UI
Imports System.Data.SqlClient
Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

End Class
