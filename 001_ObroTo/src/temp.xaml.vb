''' <summary>
''' Declares public class temp with an empty body, adding no fields, methods or handlers.
''' </summary>
Public Class temp

End Class
