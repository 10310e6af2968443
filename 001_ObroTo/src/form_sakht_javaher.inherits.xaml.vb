Imports System.Data.OleDb
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Printing
Imports sharik_sql
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Editors
Imports DevExpress.Data.Filtering
Imports DevExpress.Xpf.Core
Partial Class form_sakht_javaher

    Inherits System.Windows.Controls.UserControl

End Class
