''' <summary>
''' Declares the Form_win class, with no members of its own here.
''' </summary>
Public Class Form_win

End Class
