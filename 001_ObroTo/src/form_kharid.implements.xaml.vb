Partial Public Class form_kharid
    Inherits System.Windows.Controls.UserControl
    Implements System.Windows.Markup.IComponentConnector
    Implements System.Windows.Markup.IStyleConnector

    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
    
End Class
