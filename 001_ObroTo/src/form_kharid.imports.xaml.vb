Imports DevExpress.Xpf.Core
Imports Intek.PcPosLibrary
Imports System.Management
Imports DevExpress.Xpf.Editors
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports DevExpress.Xpf.Grid
Imports System.Windows.Controls

#Region "kharid.xaml"
Partial Public Class form_kharid

End Class
#End Region

Partial Public Class form_kharid
    Inherits System.Windows.Controls.UserControl

End Class
