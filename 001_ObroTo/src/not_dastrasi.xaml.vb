''' <summary>
''' Declares not_dastrasi, which adds no members or behavior in this code.
''' </summary>
Public Class not_dastrasi

End Class
