Imports System.Windows.Controls
Imports System.Data.SqlClient
Imports DevExpress.Xpf.Grid
Imports System.Management
Imports System.Drawing.Printing
Imports DevExpress.XtraReports.UI
Imports Intek.PcPosLibrary
Imports System.ServiceProcess
Imports TFMCheck.Client
Imports SabteAhvalLibrary


Partial Public Class frosh_restoran
    Inherits UserControl


#Region "Declaration"


    ''' <summary>
    ''' WithEvents lets methods of this class handle this panel's events with Handles clauses, and
    ''' Friend opens it to the whole assembly.
    ''' </summary>
    Friend WithEvents stac_dar_entezar As StackPanel
    Friend WithEvents image_sandogh As Image
    ''' <summary>
    ''' Holds a WPF Label with the same event binding.
    ''' </summary>
    Friend WithEvents label_payam2 As Label
#End Region

End Class
