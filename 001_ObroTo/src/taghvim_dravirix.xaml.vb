Partial Public Class taghvim_dravirix
End Class
