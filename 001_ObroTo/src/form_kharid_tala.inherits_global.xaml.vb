Partial Public Class form_kharid_tala
    Inherits Global.System.Windows.Controls.UserControl

End Class
