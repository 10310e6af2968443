''' <summary>
''' Declares a public class; this declaration adds no fields, methods or behavior of its own.
''' </summary>
Public Class print_gharardad

End Class
