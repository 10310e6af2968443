Imports DevExpress.Xpf.Grid
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Editors
Imports DevExpress.Data.Filtering
Imports System.Drawing.Printing
Imports System.Windows.Xps
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Core
Imports System.Windows.Controls.Primitives
Imports sharik_sql

Partial Public Class pardakht_form
    Inherits System.Windows.Controls.UserControl

#Region "grouped of"
#End Region
End Class
