Imports System.Data.SqlClient
Imports DevExpress.Xpf.Charts
Imports DevExpress.Xpf.Grid
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid.Native
Imports DevExpress.Xpf.Editors

Partial Public Class frosh_form_tala
    Inherits System.Windows.Controls.UserControl

End Class
