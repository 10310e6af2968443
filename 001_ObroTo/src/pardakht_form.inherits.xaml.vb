Imports DevExpress.Xpf.Docking
Imports DevExpress.Xpf.Editors
Imports System.Windows.Media.Animation
Imports System.Data.SqlClient
Imports System.Windows.Threading
Imports DevExpress.Xpf.Printing
Imports System.Windows
Imports DevExpress.Utils
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting

Partial Public Class pardakht_form
    Inherits System.Windows.Controls.UserControl

End Class
