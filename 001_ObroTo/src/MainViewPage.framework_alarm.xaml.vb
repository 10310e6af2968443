Partial Public Class MainViewPage
    Inherits System.Windows.Controls.UserControl

    Friend WithEvents Framework_alarm As DevExpress.Xpf.Core.FrameworkElements

End Class
