Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Editors
Imports System.Windows.Controls
Imports System.Windows.Markup

Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl
    Implements IComponentConnector

End Class
