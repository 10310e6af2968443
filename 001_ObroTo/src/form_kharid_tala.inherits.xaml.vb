Partial Public Class form_kharid_tala
    Inherits System.Windows.Controls.UserControl

End Class
