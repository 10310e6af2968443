Imports sharik_sql
Imports Intek.PcPosLibrary
Imports POS_PC
Imports TFMCheck.common
Imports System.Drawing
Imports System.Windows.Markup
Imports System.Windows.Controls
Partial Public Class form_sakht_javaher
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector

End Class
