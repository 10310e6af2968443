Partial Public Class daryaft_form
    Inherits System.Windows.Controls.UserControl

End Class
