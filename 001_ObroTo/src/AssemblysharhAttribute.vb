''' <summary>
''' Attribute that stores its single string argument in a private read-only field.
''' </summary>
Friend NotInheritable Class AssemblysharhAttribute
    Inherits System.Attribute

    Private ReadOnly _p1 As String

    Public Sub New(p1 As String)
        _p1 = p1
    End Sub
End Class
