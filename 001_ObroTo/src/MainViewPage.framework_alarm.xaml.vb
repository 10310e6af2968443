' Part of the MainViewPage user control, holding one element reference.
Partial Public Class MainViewPage
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this element's events.
    ''' </summary>
    Friend WithEvents Framework_alarm As System.Windows.FrameworkElement

End Class
