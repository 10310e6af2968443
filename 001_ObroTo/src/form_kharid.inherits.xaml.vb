Partial Public Class form_kharid
    Inherits System.Windows.Controls.UserControl

End Class
