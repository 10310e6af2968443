Partial Public Class menu_tolid_poshak
    Inherits System.Windows.Controls.UserControl

End Class
