Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Printing
Imports System.Windows.Threading
Imports DevExpress.Xpf.Bars


Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

End Class
