''' <summary>
''' Declares a public class that has no fields, methods or behavior of its own.
''' </summary>
Public Class print_faktor_rol_resid_nan

End Class
