Imports DevExpress.Xpf.Core

Partial Public Class frosh_form


    Inherits System.Windows.Controls.UserControl
#Region "fields"


#End Region
#Region "Properties"
#End Region
End Class
