Partial Public Class taghvim

End Class
