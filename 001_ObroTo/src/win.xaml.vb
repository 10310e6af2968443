''' <summary>
''' Declares public class win with an empty body, adding no fields, methods or handlers.
''' </summary>
Public Class win

End Class
