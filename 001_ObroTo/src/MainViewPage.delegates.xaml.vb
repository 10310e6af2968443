' Declares three Public delegate types nested in MainViewPage, each a Sub with no parameters, so
' any handler bound to them takes no arguments and returns nothing.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports sharik_sql.SqlServer
Imports sharik_sql.modules
Imports System.Windows.Threading
Imports System.Windows.Markup
Imports System.Windows
Imports DevExpress.XtraReports.UI
Imports System.Windows.Controls
Imports DevExpress.Xpf.Printing
Imports DevExpress.Xpf.Grid
Imports System.Management
Imports System.ServiceProcess
Imports System.Security.Cryptography

Partial Public Class MainViewPage
    Inherits UserControl

    ''' <summary>
    ''' Being nested, code outside the class names it as MainViewPage.AnEventEventHandler.
    ''' </summary>
    Public Delegate Sub AnEventEventHandler()

    Public Delegate Sub menuEventEventHandler()

    Public Delegate Sub timeEventEventHandler()

End Class
